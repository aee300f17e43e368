/*
 * One named report parameter value sent to a report host. It holds a list of string values plus a
 * template value and a type, and offers single-value views over that list. Value reads or replaces
 * only the first element, and IsBlank and IsNull are both worked out from it.
 */
using System;
using System.Collections.Generic;
using System.Linq;
using System.Runtime.Serialization;
using System.ServiceModel;

namespace Elvetix.Contracts.Data.Reports
{
    [DataContract]
    public class ReportParameterInputValue
    {
        public ReportParameterInputValue()
        {
            this.Values = new List<string>();
        }

        #region Members
        [DataMember]
        public string Name
        {
            get; 
            set;
        }

        /// <summary>
        /// The constructor starts this as an empty list, but DataContractSerializer does not run
        /// constructors, so a deserialized instance may hold null here. That is why Value and
        /// ToString check for null.
        /// </summary>
        [DataMember]
        public List<string> Values
        {
            get;
            private set;
        }

        [DataMember]
        public string TemplateValue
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

        /// <summary>
        /// Looks only at the first element. For example, Values of "" and "x" is blank, while an
        /// empty list is null rather than blank.
        /// </summary>
        public bool IsBlank
        {
            get { return (this.Value == string.Empty); }
        }

        public bool IsNull
        {
            get { return (this.Value == null); }
        }

        /// <summary>
        /// Returns the first element, or null when the list is null or empty. Any further elements
        /// are ignored.
        /// </summary>
        public string Value
        {
            get
            {
                if (this.Values == null || this.Values.Count <= 0)
                {
                    return null;
                }

                return this.Values[0];
            }
            // Replaces the whole list with a new one-element list, so setting Value drops any
            // earlier multiple values. Setting null leaves one null element.
            set
            {
                this.Values = new List<string>();
                this.Values.Add(value);
            }
        }
        #endregion Members

        #region Methods
        /// <summary>
        /// For example, Name "AssetId" with values "1" and "2" prints as "AssetId: 1, 2". A null
        /// list prints the name, a colon and a space.
        /// </summary>
        public override string ToString()
        {
            return this.Name + ": " + (this.Values != null ? String.Join(", ", this.Values.ToArray<string>()) : "");
        }
        #endregion Methods
    }
}
