/*
 * Wraps a Microsoft.Reporting.WinForms LocalReport so that the report's datasets are filled
 * through the caller's DataSetRequired callback rather than being bound by hand. Each definition
 * is loaded twice: once into LocalReport and once into an XmlDocument. Init then reads the
 * parameters, datasets, subreports, drillthrough targets and embedded code from these. Queries for
 * main-report datasets, parameter value lists and subreports all go through OnDataSetRequired,
 * which passes the callback the generated query and the current parameter values. Rendering either
 * hands the refreshed data sources to LocalReport or, for Csv and PeopleSoft, writes one dataset's
 * table itself. A definition must be loaded before parameters, data or rendering are used.
 */
using Elvetix.Contracts.Data.Reports;
using System;
using System.Collections;
using System.Collections.Generic;
using System.Data;
using System.IO;
using System.Security.Permissions;
using System.Linq;
using System.Reflection;
using System.Security;
using System.Xml;
using Microsoft.Reporting.WinForms;
using DataTable = System.Data.DataTable;

namespace TalriTia.Reports.Sql
{
	public class Report : IReport, IDisposable
	{
		/// <summary>
		/// Snapshot of parameter names and values taken by SaveParameterValues and written back by
		/// RestoreParameterValues; it stays null until the first save.
		/// </summary>
		private List<ReportParameter> _savedParameters;

		/// <summary>
		/// Event occurs when a report needs a new dataset in order to proceed to the next stage of processing
		/// <para/>Note: This is a wrapper for LocalReport.SubreportProcessing to enable queries to be modified using report parameterss
		/// </summary>
		public DataSetRequiredHandler DataSetRequired { get; set; }

		/// <summary>
		/// Whether this instance owns and is responsible for the LocalReport.
		/// </summary>
		private bool IsLocalReportOwnedByMe { get; set; }

		#region special constructors

		/// <summary>
		/// Constructs an instance of Report with a new LocalReport
		/// </summary>
		public Report() : this(new LocalReport())
		{
			// Runs after the chained constructor, so ownership is recorded only when this instance
			// created the LocalReport itself; Dispose relies on this flag.
			IsLocalReportOwnedByMe = true;
		}

		/// <summary>
		/// Constructs an instance of Report from the specified LocalReport
		/// </summary>
		/// <param name="localReport">a LocalReport instance</param>
		public Report(LocalReport localReport)
		{
			// No definition is loaded here, so Parameters, DataSets and the other parsed
			// properties stay null until a LoadReportDefinition overload runs.
			LocalReport = localReport;
		}

		/// <summary>
		/// Constructs an instance of Report from a report file
		/// </summary>
		/// <param name="localReport">a LocalReport instance</param>
		/// <param name="reportPath">path of report file</param>
		public Report(LocalReport localReport, string reportPath)
		{
			LocalReport = localReport;
			// Loading through the path overload sets ReportPath, which EnsureSubreportsLoaded
			// needs to find subreport files beside the report.
			LoadReportDefinition(reportPath);
		}

		/// <summary>
		/// Constructs and instance of Report from a Stream
		/// </summary>
		/// <param name="localReport">a LocalReport instance</param>
		/// <param name="stream">a stream containing report definition data</param>
		public Report(LocalReport localReport, Stream stream)
		{
			LocalReport = localReport;
			// The stream overload leaves ReportPath unset, so subreports are not loaded from disk
			// automatically and must be supplied through LoadSubreportDefinition.
			LoadReportDefinition(stream);
		}

		/// <summary>
		/// Constructs an instance of Report from a report file
		/// </summary>
		/// <param name="reportPath">path of report file</param>
		public Report(string reportPath) : this(new LocalReport(), reportPath)
		{
			IsLocalReportOwnedByMe = true;
		}

		/// <summary>
		/// Constructs and instance of Report from a Stream
		/// </summary>
		/// <param name="stream">a stream containing report definition data</param>
		public Report(Stream stream) : this(new LocalReport(), stream)
		{
			IsLocalReportOwnedByMe = true;
		}

		/// <summary>
		/// Constructs an instance of Report from report data
		/// </summary>
		/// <param name="localReport">a LocalReport instance</param>
		/// <param name="reportData">report data</param>
		public static Report LoadLocalReport(LocalReport localReport, byte[] reportData)
		{
			// The memory stream can be disposed on return because the constructor has already read
			// the whole definition into LocalReport and the XmlDocument.
			using (var memoryStream = new MemoryStream(reportData))
			{
				return new Report(localReport, memoryStream);
			}
		}

		/// <summary>
		/// Constructs an instance of Report from report data
		/// </summary>
		/// <param name="reportData">report data</param>
		public static Report LoadReport(byte[] reportData)
		{
			Report report = LoadLocalReport(new LocalReport(), reportData);
			// Set after construction because the static path goes through the borrowing
			// constructor; without it Dispose would leave the internally created LocalReport
			// undisposed.
			report.IsLocalReportOwnedByMe = true;
			return report;
		}

		#endregion

		#region report definition methods

		/// <summary>
		/// Loads a report from a report file.
		/// </summary>
		/// <param name="reportFilepath">path of report file</param>
		public void LoadReportDefinition(string reportFilepath)
		{
			// Assigned before loading so that Init, through EnsureSubreportsLoaded, can resolve
			// subreport files relative to this file's folder.
			ReportPath = reportFilepath;
			using (FileStream fileStream = File.OpenRead(reportFilepath))
				LoadReportDefinition(fileStream);
		}

		/// <summary>
		/// Loads a report from report data.
		/// </summary>
		/// <param name="reportData">report data</param>
		public void LoadReportDefinition(byte[] reportData)
		{
			using (var memoryStream = new MemoryStream(reportData))
			{
				LoadReportDefinition(memoryStream);
			}
		}

		/// <summary>
		/// Loads a report from a Stream.
		/// </summary>
		/// <param name="stream">a stream containing report definition data</param>
		public void LoadReportDefinition(Stream stream)
		{
			// The stream is read twice: LocalReport consumes it first, then it is rewound to the
			// saved position and parsed again as XML. It must therefore be seekable.
			long position = stream.Position;
			LocalReport.LoadReportDefinition(stream);

			stream.Position = position;
			ReportDocument = new XmlDocument();
			// With no resolver, the XmlDocument does not fetch external DTDs or entities
			// referenced by the definition.
			ReportDocument.XmlResolver = null;
			ReportDocument.Load(stream);

			Init();
		}

		/// <summary>
		/// Loads a report from a TextReader.
		/// </summary>
		/// <param name="reader">a TextReader containing report definition data</param>
		public void LoadReportDefinition(TextReader reader)
		{
			// A TextReader cannot be rewound, so the text is read once into a string and then
			// handed separately to LocalReport and to the XmlDocument.
			string definition = reader.ReadToEnd();
			LocalReport.LoadReportDefinition(new StringReader(definition));

			ReportDocument = new XmlDocument();
			ReportDocument.XmlResolver = null;
			ReportDocument.LoadXml(definition);

			Init();
		}

		/// <summary>
		/// The order matters. Parameters must exist before ParseDataSets, which reads them to
		/// record parameter references. Subreports must be parsed before EnsureSubreportsLoaded
		/// walks them. The SubreportProcessing handler is attached so that subreport data goes
		/// through OnDataSetRequired.
		/// </summary>
		private void Init()
		{
			SetRuntimePermissions();
			ReportParameterInfoCollection localParameters = LocalReport.GetParameters();
			Parameters = new ReportParameterInfoExCollection();
			HasVisibleParameters = false;
			foreach (ReportParameterInfo localParameter in localParameters)
			{
				var parameter = new ReportParameterInfoEx(this, localParameter);
				if (!parameter.Hidden)
				{
					// True as soon as one parameter is not Hidden; a report whose parameters are
					// all hidden, or that has none, reports false.
					HasVisibleParameters = true;
				}
				Parameters.Add(parameter);
			}

			DataSets = ParseDataSets(this, null);
			Subreports = ParseSubreports(ReportDocument);
			DrillthroughReports = ParseDrillthroughSubreports(ReportDocument);

			EnsureSubreportsLoaded();

			LocalReport.SubreportProcessing += LocalReport_SubreportProcessing;

			Code = ParseCode(ReportDocument);
			CodeModules = ParseCodeModules(ReportDocument);
		}

		/// <summary>
		/// Enables hyperlinks and external images, then applies the default permission set from
		/// ReportCodeExecutionEngine. On a runtime whose major version is below 4, report execution
		/// is first moved into a sandbox AppDomain.
		/// </summary>
		public void SetRuntimePermissions()
		{
			LocalReport.EnableHyperlinks = true;
			LocalReport.EnableExternalImages = true;
			var permissionSet = ReportCodeExecutionEngine.GetDefaultPermissions();

			if (Environment.Version.Major < 4)
			{
				LocalReport.ExecuteReportInSandboxAppDomain();
				LocalReport.SetBasePermissionsForSandboxAppDomain(permissionSet);
			}
			else
			{
				LocalReport.SetBasePermissionsForSandboxAppDomain(permissionSet);
			}
		}

		/// <summary>
		/// ReportPath is set only by the file-path overload of LoadReportDefinition; the other
		/// properties are replaced each time Init runs.
		/// </summary>
		public string ReportPath { get; private set; }
		public XmlDocument ReportDocument { get; private set; }
		public ReportDataSetInfoCollection DataSets { get; private set; }
		public SubreportCollection Subreports { get; private set; }
		public SubreportCollection DrillthroughReports { get; private set; }
		public ReportParameterInfoExCollection Parameters { get; private set; }
		public LocalReport LocalReport { get; private set; }
		public string Code { get; private set; }
		public string[] CodeModules { get; private set; }
		public bool HasVisibleParameters { get; private set; }

		#endregion

		#region parameter methods

		/// <summary>
		/// Sets multiple report parameters
		/// </summary>
		/// <param name="parameterValues"></param>
		public void SetReportParameters(IEnumerable<ReportParameterInputValue> parameterValues)
		{
			// A null sequence is a no-op. Entries whose name the Parameters lookup cannot resolve
			// are skipped silently rather than reported.
			if (parameterValues == null)
			{
				return;
			}

			foreach (var inputValue in parameterValues)
			{
				if (Parameters[inputValue.Name] != null)
				{
					SetReportParameter(inputValue);
				}
			}
		}

		/// <summary>
		/// Sets a single report parameter
		/// </summary>
		/// <param name="inputValue">input value</param>
		/// <returns>Returns false if the named parameter could not be found.</returns>
		public bool SetReportParameter(ReportParameterInputValue inputValue)
		{
			if (inputValue == null)
			{
				return false;
			}

			ReportParameterInfoEx parameter = Parameters[inputValue.Name];
			if (parameter == null)
			{
				return false;
			}

			// A null Values list produces a ReportParameter with no values rather than an empty
			// array.
			if (inputValue.Values != null)
			{
				LocalReport.SetParameters(new ReportParameter(parameter.Name, inputValue.Values.ToArray()));
			}
			else
			{
				LocalReport.SetParameters(new ReportParameter(parameter.Name));
			}
			return true;
		}

		/// <summary>
		/// Maps a LocalReport data type to the contract's value type, for example Float to Double
		/// and Integer to Int. For any other data type it returns false and leaves value at String.
		/// </summary>
		public static bool TryGetValueType(ParameterDataType dataType, out ReportParameterValueType value)
		{
			value = ReportParameterValueType.String;
			switch (dataType)
			{
				case ParameterDataType.Boolean:
					value = ReportParameterValueType.Boolean;
					break;
				case ParameterDataType.DateTime:
					value = ReportParameterValueType.DateTime;
					break;
				case ParameterDataType.Float:
					value = ReportParameterValueType.Double;
					break;
				case ParameterDataType.Integer:
					value = ReportParameterValueType.Int;
					break;
				case ParameterDataType.String:
					value = ReportParameterValueType.String;
					break;
				default:
					return false;
			}
			return true;
		}

		/// <summary>
		/// Creates a parameter definition for the specified report parameter.
		/// </summary>
		/// <param name="reportParameterName">report parameter name</param>
		/// <returns>returns null if the parameter was not found</returns>
		public ReportParameterFieldDefinition CreateReportParameterDefinition(string reportParameterName)
		{
			// Returns null when the name is not among the parsed parameters, so callers can tell
			// an unknown name from a parameter that has no definition data.
			ReportParameterInfoEx reportParameter = Parameters[reportParameterName];
			if (reportParameter != null)
			{
				return CreateReportParameterDefinition(reportParameter);
			}
			return null;
		}

		/// <summary>
		/// Produces one definition per parsed parameter, in Parameters order.
		/// </summary>
		public ReportParameterFieldDefinition[] CreateReportParameterDefinitions()
		{
			var list = new List<ReportParameterFieldDefinition>();
			foreach (ReportParameterInfoEx parameter in Parameters)
			{
				list.Add(CreateReportParameterDefinition(parameter));
			}
			return list.ToArray();
		}

		/// <summary>
		/// Builds a field definition from LocalReport metadata plus the dataset references parsed
		/// from the XML. Internal parameters are both hidden and read-only. The prompt falls back
		/// to the parameter name when empty. ValueType is left at its default when TryGetValueType
		/// has no mapping.
		/// </summary>
		private ReportParameterFieldDefinition CreateReportParameterDefinition(ReportParameterInfoEx parameter)
		{
			if (parameter == null)
			{
				return null;
			}

			var parameterFieldDefinition = new ReportParameterFieldDefinition();
			ReportParameterInfo parameterInfo = parameter.Parameter;
			parameterFieldDefinition.Hidden = parameter.Hidden || parameter.Internal;
			parameterFieldDefinition.Readonly = parameter.Internal;
			parameterFieldDefinition.ParameterFieldName = parameterInfo.Name;
			parameterFieldDefinition.PromptText = string.IsNullOrEmpty(parameterInfo.Prompt) ? parameterInfo.Name : parameterInfo.Prompt;
			parameterFieldDefinition.AllowMultipleValues = parameterInfo.MultiValue;
			parameterFieldDefinition.AllowBlank = parameterInfo.AllowBlank;
			parameterFieldDefinition.AllowNull = parameterInfo.Nullable;

			ReportParameterValueType valueType;
			if (TryGetValueType(parameterInfo.DataType, out valueType))
			{
				parameterFieldDefinition.ValueType = valueType;
			}

			var dependencies = new List<string>();
			// Dependencies and Dependents are assigned only when non-empty, so an unrelated
			// parameter keeps whatever default those properties have.
			if (parameterInfo.Dependencies != null && parameterInfo.Dependencies.Count > 0)
			{
				foreach (var dependentParameter in parameterInfo.Dependencies)
				{
					dependencies.Add(dependentParameter.Name);
				}

				parameterFieldDefinition.Dependencies = dependencies.ToArray();
			}

			var dependents = new List<string>();
			if (parameterInfo.Dependents != null && parameterInfo.Dependents.Count > 0)
			{
				foreach (var dependentParameter in parameterInfo.Dependents)
				{
					dependents.Add(dependentParameter.Name);
				}

				parameterFieldDefinition.Dependents = dependents.ToArray();
			}

			// Literal default values take priority. The default-values dataset is queried only
			// when LocalReport has no current values, and its values are serialized with the
			// definition's own ValueType.
			if (parameterInfo.Values != null && parameterInfo.Values.Count > 0)
			{
				var defaultValues = new List<string>();
				foreach (var defaultValue in parameterInfo.Values)
				{
					defaultValues.Add(defaultValue);
				}
				parameterFieldDefinition.DefaultValues = defaultValues.ToArray();
			}
			else if (parameter.HasDefaultValuesDataSetReference)
			{
				List<ReportParameterValue> values = GetParameterValuesForDefinition(
					parameter.DefaultValuesDataSetReference, parameterFieldDefinition.ValueType);

				if (values != null && values.Count > 0)
				{
					var defaultValues = new List<string>();
					foreach (var item in values)
					{
						defaultValues.Add(parameterFieldDefinition.SerializeValue(item.Value));
					}
					parameterFieldDefinition.DefaultValues = defaultValues.ToArray();
				}
			}

			// Static valid values are copied as value/label pairs. Otherwise the valid-values
			// dataset is queried, and MustChooseFromExistingValue is set even when that query
			// returns no rows.
			if (parameterInfo.ValidValues != null && parameterInfo.ValidValues.Count > 0)
			{
				var validValues = new List<ReportParameterValue>();
				foreach (ValidValue value in parameterInfo.ValidValues)
				{
					validValues.Add(new ReportParameterValue(value.Value, value.Label));
				}
				parameterFieldDefinition.ValidValues = validValues.ToArray();
				parameterFieldDefinition.MustChooseFromExistingValue = true;
			}
			else if (parameter.HasValidValuesDataSetReference)
			{
				List<ReportParameterValue> values = GetParameterValuesForDefinition(
					parameter.ValidValuesDataSetReference, parameterFieldDefinition.ValueType);

				if (values != null && values.Count > 0)
				{
					parameterFieldDefinition.ValidValues = values.ToArray();
				}
				parameterFieldDefinition.MustChooseFromExistingValue = true;
			}
			return parameterFieldDefinition;
		}

		/// <summary>
		/// Returns null for a null reference, and an empty list when the dataset name is unknown,
		/// the query cannot be generated, or the callback returns neither a DataTable nor another
		/// enumerable. The DataTable case is tested first because DataTable is not itself
		/// IEnumerable; its Rows collection is enumerated instead.
		/// </summary>
		private List<ReportParameterValue> GetParameterValuesForDefinition(ReportParameterInfoEx.DataSetReference dsref, ReportParameterValueType valueType)
		{
			List<ReportParameterValue> values = null;

			if (dsref == null)
			{
				return values;
			}

			ReportDataSetInfo datasetInfo = DataSets[dsref.DataSetName];
			values = new List<ReportParameterValue>();
			if (datasetInfo != null)
			{
				string query;
				var reportParameters = LocalReport.GetParameters();
				// The query is built from LocalReport's current parameter values, so a dependent
				// parameter's list reflects whatever its parent parameters hold at this moment.
				if (datasetInfo.TryGenerateQuery(reportParameters, out query))
				{
					var result = OnDataSetRequired(reportParameters, datasetInfo, query);

					if (result is DataTable dt)
					{
						values = GetParameterValuesForDefinition(dt.Rows, valueType, dsref.LabelField, dsref.ValueField);
					}
					else if (result is IEnumerable enumerable)
					{
						values = GetParameterValuesForDefinition(enumerable, valueType, dsref.LabelField, dsref.ValueField);
					}
				}
				else
				{
					Console.Error.WriteLine("An error occurred while attempting to generate a query for the report parameters. DataSetName: " + dsref.DataSetName);
				}
			}
			return values;
		}

		/// <summary>
		/// Items lacking the value field, or lacking the label field when one is named, are
		/// skipped. With a null labelField the label is serialized from null. Note that the
		/// ReportParameterValue constructor takes the value first and the label second.
		/// </summary>
		private List<ReportParameterValue> GetParameterValuesForDefinition(IEnumerable enumerable, ReportParameterValueType valueType, string labelField, string valueField)
		{
			var values = new List<ReportParameterValue>();
			foreach (var item in enumerable)
			{
				object labelValue = null;
				if (labelField == null || TryGetPropertyValue(item, labelField, out labelValue))
				{
					if (TryGetPropertyValue(item, valueField, out object fieldValue))
					{
						values.Add(new ReportParameterValue(
									ReportHelper.SerializeValue(valueType, fieldValue),
									ReportHelper.SerializeValue(valueType, labelValue)));
					}
				}
			}
			return values;
		}

		/// <summary>
		/// Replacement for the PropertyInfo.GetValue method.  It performs some QA checks to prevent exceptions from value and value types.
		/// </summary>
		/// <param name="source">this paramater can be either a DataRow or an object instance containing properties</param>
		/// <param name="propertyName">the name of the property</param>
		/// <param name="value">output property value</param>
		/// <returns>returns false if the source is not found</returns>
		private bool TryGetPropertyValue(object source, string propertyName, out object value)
		{
			// DataRow sources are read by column name and may return DBNull. Other objects are
			// read through a public instance property matched case-insensitively, so "name" finds
			// a property Name.
			value = null;
			if (source == null || Convert.IsDBNull(source))
			{
				return false;
			}

			if (source is DataRow row)
			{
				if (!row.Table.Columns.Contains(propertyName))
				{
					return false;
				}

				value = row[propertyName];
				return true;
			}
			else
			{
				PropertyInfo info = source.GetType().GetProperty(propertyName,
					BindingFlags.GetProperty | BindingFlags.IgnoreCase | BindingFlags.Public | BindingFlags.Instance);
				if (info == null)
				{
					return false;
				}
				value = info.GetValue(source, null);
				return true;
			}
		}

		/// <summary>
		/// This function sets common SSRS parameters used by reports, which allows us to have a common parameter language that all reports can use.
		/// </summary>
		/// <param name="standardParameters">ssrs standard parameter object (not custom)</param>
		public void SetParametersFromStandard(IntraStandardReportParameters standardParameters)
		{
			// Only report parameters for which the standard set supplies a value are changed. A
			// sequence of strings becomes a multi-value parameter. Any other object is converted
			// to a single string; a plain string also lands here because it is IEnumerable of
			// char, not of string.
			foreach (ReportParameterInfoEx reportParameter in Parameters)
			{
				object valueObject;
				if (standardParameters.TryGetParameterValue(reportParameter.Name, out valueObject))
				{
					string parameterName = reportParameter.Name;
					if (valueObject is IEnumerable<string> items)
					{
						string[] values = items.ToArray();
						LocalReport.SetParameters(new ReportParameter(parameterName, values));
					}
					else
					{
						string value = Convert.ToString(valueObject);
						LocalReport.SetParameters(new ReportParameter(parameterName, value));
					}
				}
			}
		}

		#endregion

		#region subreport methods

		/// <summary>
		/// Loads the drillthrough target with this name from the stream, then merges any subreports
		/// and drillthroughs found inside it into this report's collections. That merging lets
		/// nested targets be loaded later by name.
		/// </summary>
		private void LoadDrillthroughReportDefinition(string name, Stream stream)
		{
			long position = stream.Position;
			Subreport reference = DrillthroughReports[name];
			if (reference != null)
			{
				stream.Position = position;
				reference.LoadDefinition(stream);

				if (reference.Subreports != null && reference.Subreports.Count > 0)
				{
					Subreports.AddRange(reference.Subreports);
				}

				if (reference.DrillthroughReports != null && reference.DrillthroughReports.Count > 0)
				{
					DrillthroughReports.AddRange(reference.DrillthroughReports);
				}
			}
		}

		/// <summary>
		/// The same bytes serve up to three consumers: LocalReport, the matching Subreport entry,
		/// and a drillthrough entry of the same name. That is why the stream is rewound to the
		/// saved position before each read.
		/// </summary>
		public void LoadSubreportDefinition(string name, Stream stream)
		{
			long position = stream.Position;
			LocalReport.LoadSubreportDefinition(name, stream);

			stream.Position = position;
			Subreport reference = Subreports[name];
			if (reference != null)
			{
				reference.LoadDefinition(stream);

				if (reference.Subreports != null && reference.Subreports.Count > 0)
				{
					// Nested subreports are appended to this report's own collection, so
					// LocalReport_SubreportProcessing can find them by name when they render.
					Subreports.AddRange(reference.Subreports);
				}

				if (reference.DrillthroughReports != null && reference.DrillthroughReports.Count > 0)
				{
					DrillthroughReports.AddRange(reference.DrillthroughReports);
				}
			}

			stream.Position = position;
			LoadDrillthroughReportDefinition(name, stream);
		}

		public void LoadSubreportDefinition(string name, byte[] reportData)
		{
			using (var memoryStream = new MemoryStream(reportData))
			{
				LoadSubreportDefinition(name, memoryStream);
			}
		}

		public void LoadSubreportDefinition(string name, string path)
		{
			using (FileStream fileStream = File.OpenRead(path))
			{
				LoadSubreportDefinition(name, fileStream);
			}
		}

		#endregion

		#region report utility methods

		/// <summary>
		/// Save all the parameter values
		/// </summary>
		private void SaveParameterValues()
		{
			// Copies the current values of every LocalReport parameter into a fresh list,
			// replacing any earlier snapshot.
			_savedParameters = new List<ReportParameter>();
			foreach (ReportParameterInfo localParameter in LocalReport.GetParameters())
			{
				_savedParameters.Add(new ReportParameter(localParameter.Name, localParameter.Values.ToArray()));
			}
		}

		/// <summary>
		/// Restores all the saved parameter values
		/// </summary>
		private void RestoreParameterValues()
		{
			// Needs SaveParameterValues to have run first so that the snapshot exists.
			LocalReport.SetParameters(_savedParameters);
		}

		/// <summary>
		/// XPath 1.0 has no default namespace, so the root element's namespace is bound to the
		/// prefix "ns". Every query in this class therefore writes element names as ns:Name.
		/// </summary>
		public static XmlNamespaceManager CreateRootNamespaceManager(XmlDocument doc)
		{
			var manager = new XmlNamespaceManager(doc.NameTable);
			manager.AddNamespace("ns", doc.DocumentElement.NamespaceURI);
			return manager;
		}

		public static string ParseCode(XmlDocument doc)
		{
			var manager = CreateRootNamespaceManager(doc);
			XmlNode element = doc.SelectSingleNode("ns:Report/ns:Code", manager);
			if (element != null)
			{
				return element.InnerText;
			}
			return null;
		}

		/// <summary>
		/// Returns null rather than an empty array when the definition has no CodeModule elements.
		/// </summary>
		public static string[] ParseCodeModules(XmlDocument doc)
		{
			var manager = CreateRootNamespaceManager(doc);
			XmlNodeList elements = doc.SelectNodes("ns:Report/ns:CodeModules/ns:CodeModule", manager);
			if (elements == null)
			{
				return null;
			}

			var modules = new List<string>();
			foreach (XmlNode element in elements)
			{
				modules.Add(element.InnerText);
			}
			if (modules.Count > 0)
			{
				return modules.ToArray();
			}
			return null;
		}

		/// <summary>
		/// Returns the Name attributes of every Tablix bound to the dataset. For dataset Sales the
		/// query becomes //ns:Tablix[ns:DataSetName[text()='Sales']].
		/// </summary>
		public static List<string> GetDataSetTableReferences(IReport report, string datasetName)
		{
			string xpath = string.Format("//ns:Tablix[ns:DataSetName[text()='{0}']]", datasetName);
			var manager = CreateRootNamespaceManager(report.ReportDocument);
			XmlNodeList elements = report.ReportDocument.SelectNodes(xpath, manager);

			var references = new List<string>();
			if (elements != null)
			{
				foreach (XmlNode element in elements)
				{
					references.Add(element.Attributes["Name"].Value);
				}
			}

			return references;
		}

		/// <summary>
		/// The same lookup as for tables, but over Chart elements; RefreshDataSets and
		/// RenderCsvDataFile use the result to decide which datasets need data.
		/// </summary>
		public static List<string> GetDataSetChartReferences(IReport report, string datasetName)
		{
			string xpath = string.Format("//ns:Chart[ns:DataSetName[text()='{0}']]", datasetName);
			var manager = CreateRootNamespaceManager(report.ReportDocument);
			XmlNodeList elements = report.ReportDocument.SelectNodes(xpath, manager);

			var references = new List<string>();
			if (elements != null)
			{
				foreach (XmlNode element in elements)
				{
					references.Add(element.Attributes["Name"].Value);
				}
			}

			return references;
		}

		/// <summary>
		/// Needs report.Parameters to be filled first, because each dataset records which
		/// parameters draw their default or valid values from it. The query text and each query
		/// parameter's Value expression are copied as raw text for later query generation.
		/// </summary>
		public static ReportDataSetInfoCollection ParseDataSets(IReport report, string reportName)
		{
			var manager = CreateRootNamespaceManager(report.ReportDocument);
			XmlNodeList elements = report.ReportDocument.SelectNodes("//ns:DataSets/ns:DataSet", manager);

			var valueItems = new ReportDataSetInfoCollection();

			if (elements == null)
			{
				return valueItems;
			}

			foreach (XmlNode element in elements)
			{
				var item = new ReportDataSetInfo(report, reportName);
				item.Name = element.Attributes["Name"].Value;

				foreach (ReportParameterInfoEx parameter in report.Parameters)
				{
					if (parameter.HasDefaultValuesDataSetReference &&
						string.Equals(parameter.DefaultValuesDataSetReference.DataSetName, item.Name))
					{
						item.ReferencedByDefaultValues.Add(item.Name);
					}

					if (parameter.HasValidValuesDataSetReference &&
						string.Equals(parameter.ValidValuesDataSetReference.DataSetName, item.Name))
					{
						item.ReferencedByValidValues.Add(item.Name);
					}
				}

				item.ReferencedByTables.AddRange(GetDataSetTableReferences(report, item.Name));
				item.ReferencedByCharts.AddRange(GetDataSetChartReferences(report, item.Name));

				XmlNode queryElement = element.SelectSingleNode("ns:Query", manager);
				// The Query element is read without a null check, so each DataSet element is
				// expected to contain one.
				XmlNode elementQuery = queryElement.SelectSingleNode("ns:CommandText", manager);
				if (elementQuery != null)
				{
					item.Query = elementQuery.InnerText;
				}

				XmlNodeList queryParameters = queryElement.SelectNodes("ns:QueryParameters/ns:QueryParameter", manager);
				if (queryParameters != null)
				{
					foreach (XmlNode queryParameterElement in queryParameters)
					{
						var queryParameter = new ReportDataSetInfo.QueryParameter();
						queryParameter.Name = queryParameterElement.Attributes["Name"].Value;

						XmlNode valueElement = queryParameterElement.SelectSingleNode("ns:Value", manager);
						if (valueElement != null)
						{
							queryParameter.Value = valueElement.InnerText;
						}

						item.QueryParameters.Add(queryParameter);
					}
				}

				valueItems.Add(item);
			}
			return valueItems;
		}

		/// <summary>
		/// Finds Subreport elements anywhere in the document and keeps each element's Name
		/// attribute and its ReportName child.
		/// </summary>
		internal static SubreportCollection ParseSubreports(XmlDocument doc)
		{
			var manager = CreateRootNamespaceManager(doc);
			var valueItems = new SubreportCollection();

			XmlNodeList elements = doc.SelectNodes("//ns:Subreport", manager);
			foreach (XmlNode element in elements)
			{
				var item = new Subreport();
				item.Name = element.Attributes["Name"].Value;
				item.ReportName = element.SelectSingleNode("ns:ReportName", manager).InnerText;
				valueItems.Add(item);
			}

			return valueItems;
		}

		/// <summary>
		/// Each Drillthrough action becomes an entry whose Name equals its ReportName, so
		/// LoadSubreportDefinition can find the entry under the target report's name.
		/// </summary>
		internal static SubreportCollection ParseDrillthroughSubreports(XmlDocument doc)
		{
			var manager = CreateRootNamespaceManager(doc);
			var valueItems = new SubreportCollection();

			XmlNodeList elements = doc.SelectNodes("//ns:Action/ns:Drillthrough", manager);
			foreach (XmlNode element in elements)
			{
				var item = new Subreport();
				item.ReportName = element.SelectSingleNode("ns:ReportName", manager).InnerText;
				item.Name = item.ReportName;
				valueItems.Add(item);
			}

			return valueItems;
		}

		internal static Stream GetFileStream(string filepath)
		{
			// FileShare.ReadWrite lets the file be read while another process holds it open for
			// writing.
			return new FileStream(filepath, FileMode.Open, FileAccess.Read, FileShare.ReadWrite);
		}

		internal static XmlDocument LoadXmlDocument(string filepath)
		{
			var doc = new XmlDocument();
			using (Stream stream = GetFileStream(filepath))
			{
				doc.Load(stream);
			}
			return doc;
		}

		/// <summary>
		/// Works from the file alone, without a Report instance, and returns subreport targets
		/// followed by drillthrough targets.
		/// </summary>
		public static string[] GetSubreportNamesFromReportFile(string filepath)
		{
			XmlDocument doc = LoadXmlDocument(filepath);
			SubreportCollection subreports = ParseSubreports(doc);
			subreports.AddRange(ParseDrillthroughSubreports(doc));
			var names = new List<string>(subreports.Count);
			foreach (var item in subreports)
			{
				names.Add(item.ReportName);
			}
			return names.ToArray();
		}

		#endregion

		#region ReportViewer callback handlers

		/// <summary>
		/// LocalReport raises this event when a subreport needs data. Each dataset's query is
		/// generated from the subreport's own parameters, e.Parameters. A data source is added
		/// under the dataset name whenever a query is generated, even if the callback returns null.
		/// </summary>
		private void LocalReport_SubreportProcessing(object sender, SubreportProcessingEventArgs e)
		{
			string subreportName = e.ReportPath;
			Subreport subreportItem = Subreports[subreportName];
			if (subreportItem != null)
			{
				foreach (var dataset in subreportItem.DataSets)
				{
					string query;
					if (dataset.TryGenerateQuery(e.Parameters, out query))
					{
						var dataObject = OnDataSetRequired(e.Parameters, dataset, query);
						e.DataSources.Add(new ReportDataSource(dataset.Name, dataObject));
					}
					else
					{
						Console.Error.WriteLine("An error occurred while attempting to generate a query for the subreport. Subreport: " + subreportName + ", DataSetName: " + dataset.Name);
					}
				}
			}
			else
			{
				Console.Error.WriteLine("Could not find subreport: " + subreportName);
			}
		}

		/// <summary>
		/// For each subreport not yet loaded, looks for ReportName.rdl and then ReportName.rdlc in
		/// the folder of ReportPath. Count is read on every pass, so entries that
		/// LoadSubreportDefinition appends to this collection during the loop are visited too.
		/// Without a ReportPath nothing is loaded. The result is true only if every entry ends up
		/// loaded.
		/// </summary>
		private bool EnsureSubreportsLoaded()
		{
			SubreportCollection subreports = Subreports;
			string reportFolderName = Path.GetDirectoryName(ReportPath);

			bool hasAllSubreports = true;
			if (subreports != null && subreports.Count > 0)
			{
				for (int i = 0; i < subreports.Count; i++)
				{
					Subreport subreport = subreports[i];
					if (!string.IsNullOrEmpty(ReportPath))
					{
						if (!subreport.DefinitionLoaded)
						{
							string filename = Path.Combine(reportFolderName, subreport.ReportName + ".rdl");
							if (File.Exists(filename) == false)
							{
								filename = Path.Combine(reportFolderName, subreport.ReportName + ".rdlc");
								if (File.Exists(filename))
								{
									LoadSubreportDefinition(subreport.ReportName, filename);
								}
							}
							else
							{
								LoadSubreportDefinition(subreport.ReportName, filename);
							}
						}
					}

					if (!subreport.DefinitionLoaded)
					{
						hasAllSubreports = false;
					}
				}
			}
			return hasAllSubreports;
		}

		/// <summary>
		/// Clears and rebuilds LocalReport's data sources. Only datasets bound to a table or chart
		/// are fetched; datasets used only for parameter lists are queried separately when
		/// definitions are built.
		/// </summary>
		public void RefreshDataSets()
		{
			LocalReport.DataSources.Clear();
			foreach (ReportDataSetInfo datasetInfo in this.DataSets)
			{
				string query = null;
				if (datasetInfo.IsReferencedByTable || datasetInfo.IsReferencedByChart)
				{
					var reportParameters = LocalReport.GetParameters();
					if (datasetInfo.TryGenerateQuery(reportParameters, out query))
					{
						object dataObject = OnDataSetRequired(reportParameters, datasetInfo, query);
						LocalReport.DataSources.Add(new ReportDataSource(datasetInfo.Name, dataObject));
					}
				}
			}
		}

		#endregion

		#region rendering methods

		/// <summary>
		/// Lives in RenderContext only while Render runs, so a DataSetRequired handler, which
		/// receives this Report, can see which export format is being produced.
		/// </summary>
		public class ReportRenderContext
		{
			public ReportRenderContext(ReportExportFormatType exportFormat)
			{
				this.ExportFormat = exportFormat;
			}

			public ReportExportFormatType ExportFormat { get; private set; }
		}

		public ReportRenderContext RenderContext { get; private set; }

		/// <summary>
		/// Because exportFormat is passed by reference, an unsupported format comes back as Pdf
		/// after the call.
		/// </summary>
		public byte[] RenderInMemory(ref ReportExportFormatType exportFormat)
		{
			using (var stream = new MemoryStream())
			{
				Render(ref exportFormat, stream);
				return stream.ToArray();
			}
		}

		public void Render(ref ReportExportFormatType exportFormat, string filepath)
		{
			using (FileStream stream = File.Create(filepath))
			{
				Render(ref exportFormat, stream);
			}
		}

		/// <summary>
		/// Excel, ExcelCsv and Xml all use LocalReport's Excel renderer. Csv and PeopleSoft skip
		/// LocalReport and write table data directly. Any other format is rendered as PDF, and the
		/// caller's variable is rewritten to Pdf to match.
		/// </summary>
		public void Render(ref ReportExportFormatType exportFormat, Stream stream)
		{
			RenderContext = new ReportRenderContext(exportFormat);

			try
			{
				Warning[] warnings;
				string reportFormat = null;
				switch (exportFormat)
				{
					case ReportExportFormatType.Excel:
					case ReportExportFormatType.ExcelCsv:
					case ReportExportFormatType.Xml:
						reportFormat = "Excel";
						break;

					case ReportExportFormatType.Word:
						reportFormat = "Word";
						break;

					case ReportExportFormatType.PeopleSoft:
						RenderPeopleSoftDataFile(stream);
						stream.Flush();
						return;

					case ReportExportFormatType.Csv:
						RenderCsvDataFile(stream);
						stream.Flush();
						return;

					default:
						reportFormat = "PDF";
						exportFormat = ReportExportFormatType.Pdf;
						break;
				}

				RefreshDataSets();
				// The stream callback hands LocalReport the caller's stream for every stream it
				// requests, so the output goes straight into that stream.
				LocalReport.Render(
					reportFormat,
					null,
					(name, extension, encoding, mimeType, willSeek) => stream,
					out warnings);

				stream.Flush();
			}
			catch (LocalProcessingException)
			{

				throw;
			}
			finally
			{
				// Cleared in finally so RenderContext is null again after both success and
				// failure.
				RenderContext = null;
			}
		}

		/// <summary>
		/// Refreshes the data sources first and then passes the device info and stream callback
		/// straight to LocalReport's IMAGE renderer.
		/// </summary>
		public void RenderImage(string deviceInfo, CreateStreamCallback createStream, out Warning[] warnings)
		{
			RefreshDataSets();
			LocalReport.Render("IMAGE", deviceInfo, createStream, out warnings);
		}

		#endregion

		#region render csv methods

		/// <summary>
		/// A null table writes nothing. The encoding writes no byte-order mark and throws on
		/// characters it cannot encode.
		/// </summary>
		private static void WriteCsvDataFile(Stream outputStream, DataTable dt, bool includeHeaders)
		{
			if (dt == null)
			{
				return;
			}

			// The writer leaves outputStream open; it belongs to the caller.
			using (StreamWriter streamWriter = new StreamWriter(outputStream, new System.Text.UTF8Encoding(false, true), 1024, true))
			{
				if (includeHeaders)
				{
					// Headers and non-null values are always quoted, with inner quotes doubled: He
					// said "hi" is written as "He said ""hi""". DBNull becomes an empty field
					// between the commas.
					var columns = dt.Columns.Cast<DataColumn>()
						.Select(column => "\"" + column.ColumnName.Replace("\"", "\"\"") + "\"")
						.ToArray();

					streamWriter.WriteLine(string.Join(",", columns));
				}

				foreach (DataRow dr in dt.Rows)
				{
					for (int i = 0; i < dt.Columns.Count; i++)
					{
						object value = dr[i];
						if (!Convert.IsDBNull(value))
						{
							streamWriter.Write("\"" + value.ToString().Replace("\"", "\"\"") + "\"");
						}

						if (i < dt.Columns.Count - 1)
						{
							streamWriter.Write(",");
						}
					}

					streamWriter.WriteLine();
				}
				streamWriter.Flush();
			}
		}

		/// <summary>
		/// Writes rows with no header line. DateTime values use the round-trip "o" format. Other
		/// values go through Convert.ToString, which turns DBNull into an empty string.
		/// </summary>
		private static void WritePeopleSoftDataFile(Stream outputStream, DataTable dt)
		{
			using (StreamWriter streamWriter = new StreamWriter(outputStream, new System.Text.UTF8Encoding(false, true), 1024, true))
			{
				foreach (DataRow dr in dt.Rows)
				{
					for (int i = 0; i < dt.Columns.Count; i++)
					{
						if (i > 0)
						{
							streamWriter.Write(",");
						}

						object value = dr[i];
						string strValue = "";
						if (value is DateTime)
						{
							strValue = ((DateTime)value).ToString("o");
						}
						else if (value is byte[])
						{
							//convert a byte[] to a hex string for better binary data integrity and ensure proper SSRS PeopleSoft formatting.
							byte[] bytes = (byte[])value;
							// Bytes 0x0A and 0xFF give "0x0AFF", since BitConverter separates
							// bytes with hyphens that are stripped here.
							strValue = "0x" + BitConverter.ToString(bytes).Replace("-", string.Empty);
						}
						else
						{
							strValue = Convert.ToString(value);
						}

						if (strValue == null)
						{
							strValue = "";
						}

						// Only values containing a comma are quoted and have their quotes doubled:
						// a,"b" becomes "a,""b""". A value with quotes but no comma is written as
						// it is.
						if (strValue.Contains(","))
						{
							if (strValue.Contains("\""))
							{
								strValue = strValue.Replace("\"", "\"\"");
							}

							//quote the value
							strValue = "\"" + strValue + "\"";
						}

						streamWriter.Write(strValue);
					}

					streamWriter.WriteLine();
				}
				streamWriter.Flush();
			}
		}

		/// <summary>
		/// Writes only the first dataset bound to a table; charts are not considered. If that
		/// dataset's query cannot be generated or its result is not a DataTable, the loop stops and
		/// nothing is written.
		/// </summary>
		private void RenderPeopleSoftDataFile(Stream outputStream)
		{
			LocalReport.DataSources.Clear();
			foreach (ReportDataSetInfo datasetInfo in this.DataSets)
			{
				string query = null;
				if (datasetInfo.IsReferencedByTable)
				{
					var reportParameters = LocalReport.GetParameters();
					if (!datasetInfo.TryGenerateQuery(reportParameters, out query))
					{
						break;
					}

					object dataObject = OnDataSetRequired(reportParameters, datasetInfo, query);

					if (!(dataObject is DataTable))
					{
						break;
					}

					DataTable dt = (DataTable)dataObject;

					WritePeopleSoftDataFile(outputStream, dt);
					return;
				}
			}
		}

		/// <summary>
		/// Like the PeopleSoft path, but a dataset bound to a chart also qualifies, and a header
		/// row is written.
		/// </summary>
		private void RenderCsvDataFile(Stream outputStream)
		{
			LocalReport.DataSources.Clear();
			foreach (ReportDataSetInfo datasetInfo in this.DataSets)
			{
				string query = null;
				if (datasetInfo.IsReferencedByTable || datasetInfo.IsReferencedByChart)
				{
					var reportParameters = LocalReport.GetParameters();
					if (!datasetInfo.TryGenerateQuery(reportParameters, out query))
					{
						break;
					}

					object dataObject = OnDataSetRequired(reportParameters, datasetInfo, query);

					if (!(dataObject is DataTable))
					{
						break;
					}

					DataTable dt = (DataTable)dataObject;

					WriteCsvDataFile(outputStream, dt, true);
					return;
				}
			}
		}

		#endregion

		public delegate object DataSetRequiredHandler(Report report, ReportDataSetRequiredEventArgs args);

		/// <summary>
		/// With no handler attached this returns null. Otherwise it builds the arguments from the
		/// query and every current report parameter. An empty or null query is flagged through
		/// IsQueryValid rather than skipped.
		/// </summary>
		public object OnDataSetRequired(
			ReportParameterInfoCollection reportParameters,
			ReportDataSetInfo datasetInfo,
			string query)
		{
			if (DataSetRequired != null)
			{
				var args = new ReportDataSetRequiredEventArgs();
				args.Query = query;
				args.DataSetInfo = datasetInfo;
				args.IsQueryValid = true;
				if (string.IsNullOrEmpty(query))
				{
					args.IsQueryValid = false;
				}

				var parameterValues = new List<ReportParameterInputValue>();
				foreach (ReportParameterInfo parameterInfo in reportParameters)
				{
					var inputValue = new ReportParameterInputValue();
					inputValue.Name = parameterInfo.Name;
					// A parameter whose data type has no mapping keeps the input value's default
					// ValueType.
					if (TryGetValueType(parameterInfo.DataType, out ReportParameterValueType valueType))
					{
						inputValue.ValueType = valueType;
					}
					if (parameterInfo.Values != null)
					{
						inputValue.Values.AddRange(parameterInfo.Values);
					}
					parameterValues.Add(inputValue);
				}
				args.ParameterValues = parameterValues.ToArray();

				object dataObject = DataSetRequired(this, args);
				// A DataSet result is reduced to its first table, or to null when it has no
				// tables. Any other result is returned unchanged.
				if (dataObject is DataSet ds)
				{
					if (ds.Tables.Count > 0)
					{
						dataObject = ds.Tables[0];
					}
					else
					{
						dataObject = null;
					}
				}

				return dataObject;
			}
			return null;
		}

		/// <summary>
		/// Detaches the callback and the subreport handler in every case. The sandbox is released
		/// and the LocalReport disposed only when this instance created it; a borrowed LocalReport
		/// is left to its owner.
		/// </summary>
		public void Dispose()
		{
			DataSetRequired = null;
			LocalReport.SubreportProcessing -= LocalReport_SubreportProcessing;
			if (IsLocalReportOwnedByMe)
			{
				LocalReport.ReleaseSandboxAppDomain();
				LocalReport.Dispose();
				LocalReport = null;
			}
		}
	}
}
