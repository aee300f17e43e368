/*
 * Holds one pair of column names: a parent table's column and the matching child table column.
 */
namespace Elvetix.Core.DatabaseExport
{
	public class ColumnMap
	{
		public ColumnMap(string parentColumnName, string childColumnName)
		{
			ParentColumnName = parentColumnName;
			ChildColumnName = childColumnName;
		}


		public string ParentColumnName { get; set; }
		public string ChildColumnName { get; set; }
	}
}
