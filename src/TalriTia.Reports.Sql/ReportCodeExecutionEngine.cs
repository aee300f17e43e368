/*
 * Compiles a Visual Basic expression into a class that implements IExpression, optionally together
 * with report code and referenced assemblies, and returns the value of its Execute call. Execute
 * builds the source text and references and compiles them with VBCodeProvider. It then either runs
 * the class in a new restricted AppDomain from a temporary DLL or, when UseSeparateAppDomain is
 * false, creates it from the in-memory assembly. ExecutionAppDomain and OutputAssemblyPath carry
 * one run's state from Execute to UnloadAppDomain, which runs in a finally block after each
 * separated run. GetDefaultPermissions decides what the separated code may touch.
 */
using System;
using System.Collections.Generic;
using System.CodeDom.Compiler;
using System.Reflection;
using Microsoft.VisualBasic;
using System.IO;
using Microsoft.Reporting.WinForms;
using System.Security.Permissions;
using System.Security;
using System.Security.Policy;
using System.Text;
using System.Collections;
using System.Web;
using RemoteLoader;

namespace TalriTia.Reports.Sql
{
	public class ReportCodeExecutionEngine
	{
		/// <summary>
		/// VB literal written in place of a parameter reference whose parameter has no value.
		/// </summary>
		private const string VB_NULL = "Nothing";
		/// <summary>
		/// The generated class is declared with no namespace, so this bare name is enough to find
		/// it in the compiled assembly.
		/// </summary>
		private const string CLASS_NAME = "MyExpression";

		public ReportCodeExecutionEngine()
		{
			this.Assemblies = new List<string>();
			// Separate-domain execution is the default; set it to false to run the compiled code
			// in the caller's domain.
			this.UseSeparateAppDomain = true;
		}

		public string Code { get; set; }

		public List<string> Assemblies { get; private set; }

		/// <summary>
		/// Set only when a compile fails, so a later successful compile leaves the previous errors
		/// in place.
		/// </summary>
		public CompilerErrorCollection LastCompileErrors { get; private set; }

		public bool UseSeparateAppDomain { get; set; }

		/// <summary>
		/// Compiles and runs an expression with no report parameters, code or extra assemblies; for
		/// example, Test("1 + 2") returns 3.
		/// </summary>
		public static object Test(string expression)
		{
			var engine = new ReportCodeExecutionEngine();
			return engine.Execute(null, expression);
		}

		/// <summary>
		/// The expression becomes the operand of a single VB Return statement, so it must be one VB
		/// expression. Empty or null input returns null without compiling, and compile errors throw
		/// an Exception that lists each error as "number: text".
		/// </summary>
		public object Execute(ReportParameterInfoCollection reportParameters, string expression)
		{
			if (string.IsNullOrEmpty(expression))
				return null;

			var compilerOptions = new Dictionary<string, string>();
			// On a runtime whose major version is below 4, the provider is asked for the v3.5
			// compiler and System.Core.dll is referenced too.
			var isDotNet35Used = Environment.Version.Major < 4;
			if (isDotNet35Used)
				compilerOptions.Add("CompilerVersion", "v3.5");

			using (var codeDomProvider = new VBCodeProvider(compilerOptions))
			{
				var compilerParams = new System.CodeDom.Compiler.CompilerParameters();
				compilerParams.ReferencedAssemblies.Add("System.dll");
				if (isDotNet35Used)
				{
					compilerParams.ReferencedAssemblies.Add("System.Core.dll");
				}

				// Entries may be full assembly names. Everything from the first comma on is
				// dropped and .dll is appended, so "System.Data, Version=..." becomes
				// System.Data.dll, and two specific assemblies are taken from PrivateBinPath.
				foreach (var assembly in this.Assemblies)
				{
					string assemblyFile = assembly;

					int index = assemblyFile.IndexOf(",");
					if (index >= 0)
						assemblyFile = assemblyFile.Substring(0, index);

					if (!assemblyFile.EndsWith(".dll", StringComparison.OrdinalIgnoreCase))
						assemblyFile += ".dll";

					if (assemblyFile.Equals("IntraReportCode.dll", StringComparison.OrdinalIgnoreCase) || assemblyFile.Equals("zxing.dll", StringComparison.OrdinalIgnoreCase))
						assemblyFile = Path.Combine(PrivateBinPath, assemblyFile);

					compilerParams.ReferencedAssemblies.Add(assemblyFile);
				}

				// RemoteLoader.dll is always referenced because the generated class implements its
				// IExpression interface.
				compilerParams.ReferencedAssemblies.Add(RemoteLoaderDllPath);

				List<string> sourceCodes = new List<string>();

				// Report code, when present, is compiled into the same assembly, so the expression
				// can call its members through the Code module.
				string reportCode = GenerateReportCodeString();
				if (!string.IsNullOrEmpty(reportCode))
					sourceCodes.Add(reportCode);

				// Parameter values are substituted as literals before compiling, so each distinct
				// set of values produces a different assembly.
				string expressionMethodCode = ReplaceExpressionParameters(reportParameters, expression);
				string classCode = GenerateExpressionCodeClass(CLASS_NAME, expressionMethodCode);
				sourceCodes.Add(classCode);

				if (this.UseSeparateAppDomain)
				{
					// Generate exe or dll in filesystem
					compilerParams.GenerateInMemory = false;
					compilerParams.GenerateExecutable = false;

					// Each compile gets a GUID-named file in a fixed folder under the temp path,
					// where the sandbox has file access and from which UnloadAppDomain deletes it
					// afterwards.
					var folder = Path.Combine(Path.Combine(Path.GetTempPath(), "GarteTec"), "ReportCode");
					if (!Directory.Exists(folder))
						Directory.CreateDirectory(folder);

					OutputAssembly = "ReportExpression_" + Guid.NewGuid().ToString() + ".dll";
					OutputAssemblyPath = Path.Combine(folder, OutputAssembly);

					// The output path is quoted so that a temp path containing spaces stays a
					// single compiler argument.
					compilerParams.CompilerOptions = " /out:" + $"\"{OutputAssemblyPath}\"";
				}
				else
				{
					compilerParams.GenerateInMemory = true;
					compilerParams.GenerateExecutable = false;
				}

				CompilerResults results = codeDomProvider.CompileAssemblyFromSource(compilerParams, sourceCodes.ToArray());
				if (results.Errors.HasErrors)
				{
					LastCompileErrors = results.Errors;

					string errorText = "Failed to compile expression.";
					foreach (CompilerError error in results.Errors)
					{
						errorText += Environment.NewLine;
						errorText += $"{error.ErrorNumber}: {error.ErrorText}";
					}
					throw new Exception(errorText);
				}

				object output = null;
				if (this.UseSeparateAppDomain)
				{
					try
					{
						// The sandbox must exist before the factory can be created inside it, and
						// CreateAppDomain stores it in ExecutionAppDomain for later unloading.
						CreateAppDomain();

						string name = typeof(RemoteLoaderFactory).FullName;
						// The factory is created in the sandbox domain from RemoteLoader.dll and
						// is then asked for the expression object, given the compiled file path
						// and the class name.
						RemoteLoaderFactory factory = (RemoteLoaderFactory)ExecutionAppDomain.CreateInstanceFrom(RemoteLoaderDllPath, name).Unwrap();

						IExpression evaluator = factory.Create(OutputAssemblyPath, CLASS_NAME, null);
						output = evaluator.Execute();
					}
					finally
					{
						// Runs whether execution succeeds or throws, so the domain is unloaded and
						// the temporary DLL removed in both cases.
						UnloadAppDomain();
					}
				}
				else
				{
					// In-memory mode loads the compiled assembly into the current domain, where it
					// stays for the lifetime of that domain.
					IExpression evaluator = ((IExpression)results.CompiledAssembly.CreateInstance(CLASS_NAME));
					output = evaluator.Execute();
				}

				return output;
			}
		}

		private AppDomain ExecutionAppDomain { get; set; }

		private string OutputAssembly { get; set; }

		private string OutputAssemblyPath { get; set; }

		/// <summary>
		/// Builds the sandbox with the caller's base directory and private bin path, so it resolves
		/// the same assemblies. It gets only the GetDefaultPermissions set, and full trust goes
		/// solely to the assembly holding RemoteLoaderFactory, identified by its strong name.
		/// </summary>
		private AppDomain CreateAppDomain()
		{
			AppDomainSetup setup = new AppDomainSetup();
			setup.ApplicationBase = AppDomain.CurrentDomain.BaseDirectory;
			setup.PrivateBinPath = AppDomain.CurrentDomain.SetupInformation.PrivateBinPath;

			PermissionSet permissions = GetDefaultPermissions();

			List<StrongName> fullTrustAssemblies = new List<StrongName>();
			fullTrustAssemblies.Add(GetStrongName(typeof(RemoteLoaderFactory).Assembly));

			Evidence evidence = new Evidence();
			AppDomain newDomain = AppDomain.CreateDomain("ReportAppDomain_" + Guid.NewGuid().ToString(), evidence, setup, permissions, fullTrustAssemblies.ToArray());
			this.ExecutionAppDomain = newDomain;
			return this.ExecutionAppDomain;
		}

		Assembly RuntimeDomain_AssemblyResolve(Object sender, ResolveEventArgs args)
		{
			return null;
		}

		/// <summary>
		/// Treats a non-empty HttpRuntime.AppDomainAppVirtualPath as running under ASP.NET.
		/// </summary>
		public static bool IsRunningUnderAspNet
		{
			get
			{
				return !string.IsNullOrEmpty(HttpRuntime.AppDomainAppVirtualPath);
			}
		}

		/// <summary>
		/// Folder holding RemoteLoader.dll and the other private assemblies; the base directory is
		/// used when the domain has no private bin path configured.
		/// </summary>
		private static string PrivateBinPath
		{
			get
			{
				string path = AppDomain.CurrentDomain.SetupInformation.PrivateBinPath;
				if (path == null) // Console host
					path = AppDomain.CurrentDomain.BaseDirectory;
				return path;
			}
		}

		private static string RemoteLoaderDllPath
		{
			get
			{
				return Path.Combine(PrivateBinPath, "RemoteLoader.dll");
			}
		}

		/// <summary>
		/// The three assembly files the sandbox may read, in addition to the Windows assembly
		/// folder and the temp path.
		/// </summary>
		public static string[] GetPrivateAssemblies()
		{
			string path = PrivateBinPath;

			return new string[]
			{
				RemoteLoaderDllPath,
				Path.Combine(path, "IntraReportCode.dll"),
				Path.Combine(path, "zxing.dll"),
			};
		}

		public static PermissionSet GetUnrestrictedPermissions()
		{
			return new PermissionSet(PermissionState.Unrestricted);
		}

		/// <summary>
		/// Builds the sandbox grant starting from no permissions. It adds read and path discovery
		/// on the Windows assembly folder and on the private assemblies, full file access to the
		/// temp path where compiled DLLs are written, and execution plus serialization-formatter
		/// rights.
		/// </summary>
		public static PermissionSet GetDefaultPermissions()
		{
			PermissionSet permissions = new PermissionSet(null); // NULL means PermissionState.None
			var fileIoPermission = new FileIOPermission(PermissionState.None);
			// Windows assembly folder
			fileIoPermission.AddPathList(FileIOPermissionAccess.Read | FileIOPermissionAccess.PathDiscovery, Path.Combine(Environment.GetEnvironmentVariable("windir") ?? System.Runtime.InteropServices.RuntimeEnvironment.GetRuntimeDirectory(), "assembly"));
			// Assemblies
			foreach (var assemblyPath in GetPrivateAssemblies())
			{
				fileIoPermission.AddPathList(FileIOPermissionAccess.Read | FileIOPermissionAccess.PathDiscovery, assemblyPath);
			}
			// Temporary path
			fileIoPermission.AddPathList(FileIOPermissionAccess.AllAccess, Path.GetTempPath());

			permissions.AddPermission(fileIoPermission);
			permissions.AddPermission(new SecurityPermission(SecurityPermissionFlag.Execution | SecurityPermissionFlag.SerializationFormatter));
			return permissions;
		}

		/// <summary>
		/// Any failure to delete the file is swallowed so that it cannot replace the result or the
		/// exception being propagated. The path fields are cleared in every case.
		/// </summary>
		private void UnloadAppDomain()
		{
			if (this.ExecutionAppDomain != null)
				AppDomain.Unload(this.ExecutionAppDomain);

			// Cleared so that a repeat call skips the unload.
			this.ExecutionAppDomain = null;

			if (!string.IsNullOrEmpty(this.OutputAssemblyPath))
			{
				try
				{
					File.Delete(this.OutputAssemblyPath);
				}
				catch (Exception)
				{
				}
				finally
				{
					this.OutputAssembly = null;
					this.OutputAssemblyPath = null;
				}
			}
		}

		/// <summary>
		/// Reads the assembly name from the file without loading the assembly.
		/// </summary>
		public static StrongName GetStrongName(String assemblyPath)
		{
			return GetStrongName(AssemblyName.GetAssemblyName(assemblyPath));
		}

		public static StrongName GetStrongName(Assembly assembly)
		{
			if (assembly == null) throw new ArgumentNullException("assembly");
			return GetStrongName(assembly.GetName());
		}

		/// <summary>
		/// Builds a StrongName from the public key, simple name and version; an assembly without a
		/// public key throws InvalidOperationException, because full trust is granted by strong
		/// name.
		/// </summary>
		public static StrongName GetStrongName(AssemblyName assemblyName)
		{
			byte[] blob = assemblyName.GetPublicKey();
			if (blob == null || blob.Length == 0) throw new InvalidOperationException("Assembly is not strongly named");
			return new StrongName(new System.Security.Permissions.StrongNamePublicKeyBlob(blob), assemblyName.Name, assemblyName.Version);
		}

		/// <summary>
		/// Emits a VB class derived from MarshalByRefObject, so an instance can be called from
		/// another domain by reference, whose Execute body is "Return " + methodCode; for
		/// methodCode 1 + 2 the body reads Return 1 + 2.
		/// </summary>
		private string GenerateExpressionCodeClass(string name, string methodCode)
		{
			StringBuilder sb = new StringBuilder();
			sb.AppendLine("Imports System");
			sb.AppendLine("");
			sb.AppendLine("Public Class " + name);
			sb.AppendLine("\tInherits " + typeof(System.MarshalByRefObject).FullName);
			sb.AppendLine("\tImplements " + typeof(RemoteLoader.IExpression).FullName);
			sb.Append("");
			sb.AppendLine("Public Function Execute() As Object Implements " + typeof(RemoteLoader.IExpression).FullName + ".Execute");
			sb.AppendLine("\tReturn " + methodCode);
			sb.AppendLine("End Function");
			sb.Append("");
			sb.AppendLine("End Class");

			return sb.ToString();
		}

		/// <summary>
		/// Inlines each value by plain, case-sensitive replacement of the exact text
		/// Parameters!Name.Value. Because the search text ends in .Value, Parameters!Id.Value never
		/// matches inside Parameters!Id2.Value. A null collection leaves the expression unchanged.
		/// </summary>
		private string ReplaceExpressionParameters(ReportParameterInfoCollection reportParameters, string expression)
		{
			if (reportParameters == null)
				return expression;

			foreach (ReportParameterInfo reportParameter in reportParameters)
			{
				string paramExpression = "Parameters!" + reportParameter.Name + ".Value";
				if (expression.Contains(paramExpression))
				{
					if (reportParameter.Values != null && reportParameter.Values.Count > 0)
					{
						string replacementText = null;
						string value = reportParameter.Values[0];

						switch (reportParameter.DataType)
						{
							case ParameterDataType.String:
							{
								if (reportParameter.Values.Count > 1)
								{
										replacementText = ConvertToObjectArray(reportParameter.Values);
								}
								else
								{
									// A single string is quoted with any embedded quotes doubled,
									// so a"b becomes "a""b", and a null value yields an empty
									// string literal.
									replacementText = "\"" + value?.Replace("\"", "\"\"") + "\"";
								}
								
								break;
							}
							case ParameterDataType.DateTime:
							{
								// The raw parameter text is parsed by DateTimeOffset.Parse when
								// the compiled code runs.
								replacementText = "DateTimeOffset.Parse(\"" + value?.Replace("\"", "\"\"") + "\")";
								break;
							}
							case ParameterDataType.Boolean:
							case ParameterDataType.Float:
							{
								// Boolean and numeric values are pasted as their raw text, so text
								// such as True or 12.5 must already be a valid VB literal.
								replacementText = value ?? VB_NULL;
								break;
							}
							case ParameterDataType.Integer:
							{
								replacementText = value ?? VB_NULL;
								break;
							}
						}

						expression = expression.Replace(paramExpression, replacementText);
					}
					else
					{
						expression = expression.Replace(paramExpression, VB_NULL);
					}
				}
			}

			return expression;
		}

		/// <summary>
		/// Produces a VB array literal of quoted strings; for example, values a and b give New
		/// Object(){"a", "b" }, and null entries become empty strings.
		/// </summary>
		private static string ConvertToObjectArray(IEnumerable<string> values)
		{
			string result = "New Object(){";
			int index = 0;
				foreach (var value in values)
			{

					if (index > 0)
					{
						result += ", ";
					}
					
					result += "\"" + value?.Replace("\"", "\"\"") + "\"";
					
					index++;
			}

			result += " }";
			return result;
		}

		/// <summary>
		/// Wraps the report's Code text in a module named Code, so expressions can call its members
		/// in the form Code.Member. Returns null when there is no code, so that only the expression
		/// class is compiled.
		/// </summary>
		private string GenerateReportCodeString()
		{
			if (string.IsNullOrEmpty(this.Code))
				return null;

			var sb = new System.Text.StringBuilder();
			sb.AppendLine("Imports System");
			sb.AppendLine("");
			sb.AppendLine("Public Module Code");
			sb.AppendLine(this.Code);
			sb.AppendLine("End Module");

			return sb.ToString();
		}
	}
}
