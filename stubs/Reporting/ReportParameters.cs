// Stand-in for the report parameter types of Microsoft.Reporting.WinForms (Report Viewer):
// ParameterDataType, ReportParameter, ReportParameterInfo, ReportParameterInfoCollection, ValidValue.
using System;
using System.Collections.Generic;
using System.Collections.ObjectModel;

namespace Microsoft.Reporting.WinForms
{
    public enum ParameterDataType
    {
        Boolean,
        DateTime,
        Integer,
        Float,
        String
    }

    /// <summary>A parameter value to set on a report.</summary>
    public sealed class ReportParameter
    {
        public ReportParameter(string name)
            : this(name, new string[0])
        {
        }

        public ReportParameter(string name, string value)
            : this(name, new[] { value })
        {
        }

        public ReportParameter(string name, string[] values)
        {
            Name = name;
            Values = new List<string>(values ?? new string[0]);
        }

        public string Name { get; set; }

        public IList<string> Values { get; private set; }
    }

    /// <summary>A parameter of a report definition with its current values.</summary>
    public sealed class ReportParameterInfo
    {
        internal ReportParameterInfo()
        {
        }

        public string Name { get; internal set; }
        public string Prompt { get; internal set; }
        public ParameterDataType DataType { get; internal set; }
        public bool MultiValue { get; internal set; }
        public bool AllowBlank { get; internal set; }
        public bool Nullable { get; internal set; }
        public IList<string> Values { get; internal set; }

        /// <summary>The literal valid values of the definition; null when the definition lists none.</summary>
        public IList<ValidValue> ValidValues { get; internal set; }

        /// <summary>The parameters whose values this parameter's default or valid values refer to.</summary>
        public ReportParameterInfoCollection Dependencies { get; internal set; }

        /// <summary>The parameters that refer to this one.</summary>
        public ReportParameterInfoCollection Dependents { get; internal set; }
    }

    public sealed class ReportParameterInfoCollection : ReadOnlyCollection<ReportParameterInfo>
    {
        internal ReportParameterInfoCollection(IList<ReportParameterInfo> list)
            : base(list)
        {
        }

        /// <summary>The parameter of that name (ignoring case), or null.</summary>
        public ReportParameterInfo this[string name]
        {
            get
            {
                foreach (ReportParameterInfo info in this)
                {
                    if (string.Equals(info.Name, name, StringComparison.OrdinalIgnoreCase))
                        return info;
                }
                return null;
            }
        }
    }

    public sealed class ValidValue
    {
        internal ValidValue(string label, string value)
        {
            Label = label;
            Value = value;
        }

        public string Label { get; private set; }

        public string Value { get; private set; }
    }
}
