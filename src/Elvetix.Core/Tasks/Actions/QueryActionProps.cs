/*
 * Settings for a database query action whose required Query text produces a data table, and whose
 * ToString shows the raw query.
 */
using System;
using System.Runtime.Serialization;

namespace Elvetix.Core.Tasks.Actions
{
    [Serializable]
    [DataContract]
    [ZenneRixTaskAction("DbQuery", "Database Query",
        GroupName = "Actions",
        DefaultOutputVarPrefix = "query",
        SupportedOutput = ActionDataTypes.DataTable)]
    public class QueryActionProps : TaskActionPropertiesBase
    {
        /// <summary>
        /// Sets a timeout of 30 on construction, so new actions carry it unless it is changed.
        /// </summary>
        public QueryActionProps()
        {
            QueryTimeout = 30;
        }

        [DataMember]
        [TaskProperty("Query", true)]
        public string Query { get; set; }

        [DataMember]
        [TaskProperty("QueryTimeout", false)]
        public int QueryTimeout { get; set; }

        public override string ToString()
        {
            return Query;
        }
    }
}
