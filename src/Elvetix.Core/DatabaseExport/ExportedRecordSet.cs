/*
 * Holds just a table name for a set of exported records.
 */
namespace Elvetix.Core.DatabaseExport
{
	public class ExportedRecordSet
	{
		public string TableName {get;set;}
	}
}
