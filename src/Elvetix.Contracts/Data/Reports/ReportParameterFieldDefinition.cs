/*
 * Describes one report parameter as a prompt: its name and text, whether blank, null or multiple
 * values are allowed, limits, allowed values, defaults, visibility and links to other parameters.
 * Helper members answer questions about these arrays without the caller checking for null, and
 * SerializeValue turns a raw value into the string form chosen by ValueType through ReportHelper.
 */
using System;
using System.Runtime.Serialization;
using System.ServiceModel;

namespace Elvetix.Contracts.Data.Reports
{
    [DataContract]
    public class ReportParameterFieldDefinition
    {
        /// <summary>
        /// AllowNull, Hidden and Readonly are not set here, so they start false; every array member
        /// starts null.
        /// </summary>
        public ReportParameterFieldDefinition()
        {
            // Default to type string
            this.ValueType = ReportParameterValueType.String;
            // Allow blank and multiple values by default
            this.AllowBlank = true;
            this.AllowMultipleValues = true;
            this.MustChooseFromExistingValue = false;
        }

        #region Members
        [DataMember]
        public string ParameterFieldName
        {
            get; 
            set;
        }

        [DataMember]
        public string PromptText
        {
            get; 
            set;
        }

        [DataMember]
        public bool AllowBlank
        {
            get; 
            set;
        }

        /// <summary>
        /// Unlike AllowBlank, this flag is not turned on by the constructor, so a new definition
        /// rejects null unless a caller enables it.
        /// </summary>
        [DataMember]
        public bool AllowNull
        {
            get; 
            set;
        }

        [DataMember]
        public bool AllowMultipleValues
        {
            get; 
            set;
        }

        [DataMember]
        public object MinimumValue
        {
            get; 
            set;
        }

        [DataMember]
        public object MaximumValue
        {
            get; 
            set;
        }

        [DataMember]
        public bool MustChooseFromExistingValue
        {
            get;
            set;
        }

        [DataMember]
        public ReportParameterValueType ValueType
        {
            get; 
            set;
        }

        [DataMember]
        public ReportParameterValue[] ValidValues
        {
            get; 
            set;
        }

        /// <summary>
        /// True only for a non-null array with at least one entry, so a null array and an empty
        /// array read the same.
        /// </summary>
        public bool HasValidValues
        {
            get { return (this.ValidValues != null && this.ValidValues.Length > 0); }
        }

        [DataMember]
        public String[] DefaultValues
        {
            get; 
            set;
        }

        /// <summary>
        /// Compares using the current culture and ignoring case, unlike HasDependency, which
        /// compares ordinally. For example, "yes" matches a default of "YES".
        /// </summary>
        public bool ContainsDefaultValue(string defaultValue)
        {
            return this.ContainsDefaultValue(defaultValue, StringComparison.CurrentCultureIgnoreCase);
        }

        /// <summary>
        /// Returns false when DefaultValues is null. Otherwise it stops at the first element that
        /// equals the given string under the chosen comparison. A null argument matches only a null
        /// element.
        /// </summary>
        public bool ContainsDefaultValue(string defaultValue, StringComparison stringComparison)
        {
            if (this.DefaultValues == null)
            {
                return false;
            }

            for (int i = 0; i < this.DefaultValues.Length; i++)
            {
                if (String.Equals(defaultValue, this.DefaultValues[i], stringComparison))
                {
                    return true;
                }
            }

            return false;
        }

        [DataMember]
        public bool Hidden
        {
            get; 
            set;
        }

        /// <summary>
        /// This defines the parameter as read-only only if not hidden
        /// </summary>
        [DataMember]
        public bool Readonly
        {
            get; 
            set;
        }

        [DataMember]
        public string[] Dependencies
        {
            get;
            set;
        }

        public bool HasDependencies
        {
            get { return (this.Dependencies != null && this.Dependencies.Length > 0); }
        }

        [DataMember]
        public string[] Dependents
        {
            get;
            set;
        }

        public bool HasDependents
        {
            get { return (this.Dependents != null && this.Dependents.Length > 0); }
        }

        /// <summary>
        /// Compares ordinally and ignoring case, so "ProfileId" matches a dependency listed as
        /// "PROFILEID". A null or empty Dependencies array returns false.
        /// </summary>
        public bool HasDependency(string parameterName)
        {
            if (this.Dependencies == null || this.Dependencies.Length == 0)
            {
                return false;
            }

            foreach (string dependency in this.Dependencies)
            {
                if (String.Equals(dependency, parameterName, StringComparison.OrdinalIgnoreCase))
                {
                    return true;
                }
            }

            return false;
        }
        #endregion Members

        #region Methods
        /// <summary>
        /// Uses this definition's ValueType to pick the format. For example, with ValueType Date, a
        /// value of 2 p.m. on some day becomes just "yyyy-MM-dd" for that day. Null, DBNull and
        /// empty strings come back as null.
        /// </summary>
        public string SerializeValue(object value)
        {
            return ReportHelper.SerializeValue(this.ValueType, value);
        }

        public override string ToString()
        {
            return this.ParameterFieldName;
        }
        #endregion Methods
    }
}
