using System;
using System.Data;
using System.Runtime.Serialization;

namespace Elvetix.Contracts.Data.Recipient
{
    /// <summary>
    /// A person or place that items are owned by or sent to. The DataColumn names are those of the
    /// server's recipient table; the type travels in its "Dynamic" column and recipient variable n
    /// in "RecipVar" + n.
    /// </summary>
    [Serializable]
    [DataContract]
    public class RecipientRecord
    {
        const string RecipVarColumnPrefix = "RecipVar";

        public RecipientRecord()
        {
            RecipVars = new IntraVarValueCollection();
        }

        /// <summary>
        /// Reads a row of the recipient table; recipient variables come from the RecipVar columns
        /// that hold a value.
        /// </summary>
        public RecipientRecord(DataRow row)
            : this()
        {
            DataColumnAttribute.SetObject(this, row);
            foreach (DataColumn col in row.Table.Columns)
            {
                int varId;
                if (col.ColumnName.StartsWith(RecipVarColumnPrefix, StringComparison.OrdinalIgnoreCase)
                    && int.TryParse(col.ColumnName.Substring(RecipVarColumnPrefix.Length), out varId)
                    && !row.IsNull(col))
                    RecipVars.SetValue(varId, row[col]);
            }
        }

        [DataMember]
        [DataColumn("EmpID")]
        public string EmpId { get; set; }

        [DataMember]
        [DataColumn("FullName")]
        public string FullName { get; set; }

        [DataMember]
        [DataColumn("FirstName")]
        public string FirstName { get; set; }

        [DataMember]
        [DataColumn("LastName")]
        public string LastName { get; set; }

        [DataMember]
        [DataColumn("EmailAddress")]
        public string EmailAddress { get; set; }

        [DataMember]
        [DataColumn("Dynamic")]
        public RecipientType RecipientType { get; set; }

        [DataMember]
        [DataColumn("TimeZone")]
        public string TimeZone { get; set; }

        [DataMember]
        [DataColumn("Download")]
        public int Download { get; set; }

        [DataMember]
        [DataColumn("Status")]
        public int Status { get; set; }

        [DataMember]
        public IntraVarValueCollection RecipVars { get; set; }
    }
}
