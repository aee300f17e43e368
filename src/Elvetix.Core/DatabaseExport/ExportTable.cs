/*
 * Describes one table to export. It holds the table name and schema, which column is the identity
 * and whether to include it, which columns to skip, and which column holds the profile id. Two
 * dictionaries, keyed by name, hold the child-table and child-record maps. The defaults are dbo,
 * Id and ProfileId, with ts and ts_long skipped.
 */
using System.Collections.Generic;

namespace Elvetix.Core.DatabaseExport
{
    public class ExportTable
    {
        public string IdentityColumn { get; set; } = "Id";
        public bool ExportIdentityColumn { get; set; } = true;
        public string Schema { get; set; } = "dbo";
        public string[] IgnoreColumns { get; set; } = new string[] { "ts", "ts_long" };
        public string ProfileIdColumn { get; set; } = "ProfileId";
        /// <summary>
        /// The dictionaries start empty and their setters are private, so callers add entries but
        /// cannot replace the dictionaries.
        /// </summary>
        public Dictionary<string, ColumnMap[]> ChildTables { get; private set; } = new Dictionary<string, ColumnMap[]>();
        public Dictionary<string, RecordMap[]> ChildRecords { get; private set; } = new Dictionary<string, RecordMap[]>();

        public ExportTable(string tableName)
        {
            this.TableName = tableName;
        }

        public string TableName { get; set; }
    }
}
