// Stand-in part of Microsoft.Reporting.WinForms (Report Viewer): reads what the plain renderer needs
// from an RDL/RDLC report definition: its parameters, page settings, static text, subreports and
// drillthrough actions. Expressions are not evaluated beyond =Parameters!X.Value and =Fields!X.Value.
using System;
using System.Collections.Generic;
using System.Drawing.Printing;
using System.Globalization;
using System.IO;
using System.Text.RegularExpressions;
using System.Xml;

namespace Microsoft.Reporting.WinForms
{
    internal sealed class ReportDefinition
    {
        internal sealed class ParameterDefinition
        {
            public string Name;
            public string Prompt;
            public ParameterDataType DataType;
            public bool MultiValue;
            public bool AllowBlank;
            public bool Nullable;
            public List<string> DefaultValues;
            public List<ValidValue> ValidValues;
            public List<string> DependencyNames = new List<string>();
        }

        private ReportDefinition(XmlDocument document)
        {
            Document = document;
            Ns = new XmlNamespaceManager(document.NameTable);
            Ns.AddNamespace("ns", document.DocumentElement.NamespaceURI);
            Parameters = ParseParameters();
            PageSettings = ParsePageSettings();
        }

        public XmlDocument Document { get; private set; }
        public XmlNamespaceManager Ns { get; private set; }
        public List<ParameterDefinition> Parameters { get; private set; }
        public ReportPageSettings PageSettings { get; private set; }

        public static ReportDefinition Load(Stream stream)
        {
            return Load(doc => doc.Load(stream));
        }

        public static ReportDefinition Load(TextReader reader)
        {
            return Load(doc => doc.Load(reader));
        }

        private static ReportDefinition Load(Action<XmlDocument> load)
        {
            var doc = new XmlDocument();
            doc.XmlResolver = null;
            try
            {
                load(doc);
            }
            catch (XmlException ex)
            {
                throw new LocalProcessingException("An error occurred during local report processing.",
                    new InvalidOperationException("The definition of the report is invalid.", ex));
            }
            // Only the root element's local name is checked, and no schema validation is done.
            // Report Viewer rejects a definition that does not conform to a supported RDL schema.
            if (doc.DocumentElement == null || doc.DocumentElement.LocalName != "Report")
            {
                throw new LocalProcessingException("An error occurred during local report processing.",
                    new InvalidOperationException("The definition of the report is invalid: the root element is not Report."));
            }
            return new ReportDefinition(doc);
        }

        public ParameterDefinition FindParameter(string name)
        {
            return Parameters.Find(p => string.Equals(p.Name, name, StringComparison.OrdinalIgnoreCase));
        }

        private string ChildText(XmlNode node, string name)
        {
            XmlNode child = node.SelectSingleNode("ns:" + name, Ns);
            return child == null ? null : child.InnerText;
        }

        private bool ChildBool(XmlNode node, string name)
        {
            string text = ChildText(node, name);
            return text != null && string.Equals(text.Trim(), "true", StringComparison.OrdinalIgnoreCase);
        }

        private static bool IsNil(XmlNode node)
        {
            XmlAttribute nil = node.Attributes == null ? null : node.Attributes["nil", "http://www.w3.org/2001/XMLSchema-instance"];
            return nil != null && nil.Value == "true";
        }

        private List<ParameterDefinition> ParseParameters()
        {
            var list = new List<ParameterDefinition>();
            foreach (XmlElement element in Document.SelectNodes("/ns:Report/ns:ReportParameters/ns:ReportParameter", Ns))
            {
                var p = new ParameterDefinition();
                p.Name = element.GetAttribute("Name");
                p.Prompt = ChildText(element, "Prompt") ?? "";
                ParameterDataType dataType;
                p.DataType = Enum.TryParse(ChildText(element, "DataType"), true, out dataType) ? dataType : ParameterDataType.String;
                p.MultiValue = ChildBool(element, "MultiValue");
                p.AllowBlank = ChildBool(element, "AllowBlank");
                p.Nullable = ChildBool(element, "Nullable");

                // Literal default values only; an expression default is left for the caller to set.
                XmlNodeList defaults = element.SelectNodes("ns:DefaultValue/ns:Values/ns:Value", Ns);
                if (defaults.Count > 0)
                {
                    p.DefaultValues = new List<string>();
                    foreach (XmlNode value in defaults)
                    {
                        if (IsNil(value))
                            p.DefaultValues.Add(null);
                        else if (value.InnerText.StartsWith("="))
                        {
                            p.DefaultValues = null;
                            break;
                        }
                        else
                            p.DefaultValues.Add(value.InnerText);
                    }
                }

                // Only literal valid values are read: expression values are skipped and values
                // from a DataSetReference are not queried, so such a parameter gets no list.
                // Report Viewer evaluates both kinds.
                XmlNodeList validValues = element.SelectNodes("ns:ValidValues/ns:ParameterValues/ns:ParameterValue", Ns);
                if (validValues.Count > 0)
                {
                    p.ValidValues = new List<ValidValue>();
                    foreach (XmlNode validValue in validValues)
                    {
                        XmlNode valueNode = validValue.SelectSingleNode("ns:Value", Ns);
                        string value = valueNode == null || IsNil(valueNode) ? null : valueNode.InnerText;
                        if (value != null && value.StartsWith("="))
                            continue;
                        string label = ChildText(validValue, "Label") ?? value;
                        p.ValidValues.Add(new ValidValue(label, value));
                    }
                }

                // A parameter depends on the earlier parameters its own values, or the queries of
                // the datasets it reads them from, refer to.
                string references = element.OuterXml;
                foreach (XmlNode dataSetName in element.SelectNodes(".//ns:DataSetReference/ns:DataSetName", Ns))
                {
                    foreach (XmlElement dataSet in Document.SelectNodes("//ns:DataSets/ns:DataSet", Ns))
                    {
                        if (dataSet.GetAttribute("Name") == dataSetName.InnerText)
                            references += dataSet.OuterXml;
                    }
                }
                foreach (Match match in Regex.Matches(references, @"Parameters!(\w+)"))
                {
                    string name = match.Groups[1].Value;
                    if (list.Exists(earlier => string.Equals(earlier.Name, name, StringComparison.OrdinalIgnoreCase))
                        && !p.DependencyNames.Contains(name))
                        p.DependencyNames.Add(name);
                }
                list.Add(p);
            }
            return list;
        }

        /// <summary>Builds the parameter infos with the given current values; a parameter not in values has its defaults.</summary>
        public ReportParameterInfoCollection CreateParameterInfos(IDictionary<string, string[]> values)
        {
            var infos = new List<ReportParameterInfo>();
            foreach (ParameterDefinition p in Parameters)
            {
                string[] current;
                if (!values.TryGetValue(p.Name, out current))
                    current = p.DefaultValues == null ? new string[0] : p.DefaultValues.ToArray();
                infos.Add(new ReportParameterInfo
                {
                    Name = p.Name,
                    Prompt = p.Prompt,
                    DataType = p.DataType,
                    MultiValue = p.MultiValue,
                    AllowBlank = p.AllowBlank,
                    Nullable = p.Nullable,
                    Values = new List<string>(current).AsReadOnly(),
                    ValidValues = p.ValidValues == null ? null : p.ValidValues.AsReadOnly()
                });
            }
            for (int i = 0; i < infos.Count; i++)
            {
                var dependencies = new List<ReportParameterInfo>();
                var dependents = new List<ReportParameterInfo>();
                for (int j = 0; j < infos.Count; j++)
                {
                    if (Parameters[i].DependencyNames.Exists(n => string.Equals(n, infos[j].Name, StringComparison.OrdinalIgnoreCase)))
                        dependencies.Add(infos[j]);
                    if (Parameters[j].DependencyNames.Exists(n => string.Equals(n, infos[i].Name, StringComparison.OrdinalIgnoreCase)))
                        dependents.Add(infos[j]);
                }
                infos[i].Dependencies = new ReportParameterInfoCollection(dependencies);
                infos[i].Dependents = new ReportParameterInfoCollection(dependents);
            }
            return new ReportParameterInfoCollection(infos);
        }

        private ReportPageSettings ParsePageSettings()
        {
            int width = ReadSize("PageWidth", 850);
            int height = ReadSize("PageHeight", 1100);
            var margins = new Margins(ReadSize("LeftMargin", 0), ReadSize("RightMargin", 0), ReadSize("TopMargin", 0), ReadSize("BottomMargin", 0));
            return new ReportPageSettings(new PaperSize("Custom", width, height), margins);
        }

        /// <summary>Reads an RDL size such as "8.5in" or "2cm" in hundredths of an inch.</summary>
        private int ReadSize(string elementName, int defaultValue)
        {
            XmlNode node = Document.SelectSingleNode("//ns:" + elementName, Ns);
            if (node == null)
                return defaultValue;
            Match match = Regex.Match(node.InnerText.Trim(), @"^([0-9.]+)\s*(in|cm|mm|pt|pc)$");
            double number;
            if (!match.Success || !double.TryParse(match.Groups[1].Value, NumberStyles.Float, CultureInfo.InvariantCulture, out number))
                return defaultValue;
            switch (match.Groups[2].Value)
            {
                case "cm": number /= 2.54; break;
                case "mm": number /= 25.4; break;
                case "pt": number /= 72; break;
                case "pc": number /= 6; break;
            }
            return (int)Math.Round(number * 100);
        }

        /// <summary>The literal text of the text boxes outside data regions, such as the title.</summary>
        public List<string> GetStaticTexts()
        {
            var texts = new List<string>();
            XmlNodeList boxes = Document.SelectNodes("//ns:Textbox[not(ancestor::ns:Tablix) and not(ancestor::ns:Table) and not(ancestor::ns:Matrix) and not(ancestor::ns:List)]", Ns);
            foreach (XmlNode box in boxes)
            {
                foreach (XmlNode value in box.SelectNodes(".//ns:TextRun/ns:Value | ns:Value", Ns))
                {
                    string text = value.InnerText.Trim();
                    if (text.Length > 0 && !text.StartsWith("="))
                        texts.Add(text);
                }
            }
            return texts;
        }

        /// <summary>The drillthrough action of the data region that shows the named dataset, or null.</summary>
        public XmlElement FindDrillthrough(string dataSetName)
        {
            foreach (XmlNode name in Document.SelectNodes("//ns:DataSetName", Ns))
            {
                if (name.InnerText != dataSetName || name.ParentNode.LocalName == "DataSetReference" || name.ParentNode.LocalName == "Query")
                    continue;
                var drillthrough = name.ParentNode.SelectSingleNode(".//ns:Drillthrough", Ns) as XmlElement;
                if (drillthrough != null)
                    return drillthrough;
            }
            return null;
        }

        /// <summary>
        /// Evaluates a parameter value: a literal, =Parameters!X.Value or =Fields!X.Value. Returns
        /// false for any other expression or a field that is not there.
        /// </summary>
        public static bool TryEvaluate(string expression, Func<string, object> fields, IDictionary<string, string[]> parameters, out string[] result)
        {
            result = null;
            if (!expression.StartsWith("="))
            {
                result = new[] { expression };
                return true;
            }
            Match match = Regex.Match(expression, @"^=\s*(Parameters|Fields)!(\w+)\.Value\s*$", RegexOptions.IgnoreCase);
            if (!match.Success)
                return false;
            string name = match.Groups[2].Value;
            if (match.Groups[1].Value.Equals("Parameters", StringComparison.OrdinalIgnoreCase))
                return parameters.TryGetValue(name, out result);

            object value = fields == null ? null : fields(name);
            if (value == null)
                return false;
            result = new[] { Convert.IsDBNull(value) ? null : value is DateTime ? ((DateTime)value).ToString("s") : Convert.ToString(value, CultureInfo.InvariantCulture) };
            return true;
        }

        public string GetText(XmlNode node, string childName)
        {
            return ChildText(node, childName);
        }
    }
}
