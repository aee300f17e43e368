/*
 * Builds an ItemVar description from a data row, reading its number, enabled flag, name and value
 * type columns.
 */
namespace Elvetix.Core.Vars
{
	using System.Data;

	public static class ElvetixVarHelper
	{
		/// <summary>
		/// Creates an ElvetixVarDescription based on a row in a database table.
		/// </summary>
		/// <returns>A populated ElvetixVarDescription object.</returns>
		public static ElvetixVarDescription CreateVarDescriptionFromItemVarDataRow(DataRow drItemVarName)
		{
			int varId = System.Convert.ToInt32(drItemVarName["ItemVarNumber"]);
			bool bEnabled = System.Convert.ToBoolean(drItemVarName["Enabled"]);
			string varName = System.Convert.ToString(drItemVarName["ItemVarName"]);
			int? valueListId = null;
			// The value list column is optional. When it is absent or holds DBNull, ValueListId
			// stays null.
			if (drItemVarName.Table.Columns.Contains("DesktopClientValueListId"))
			{
				object tempValueListId = drItemVarName["DesktopClientValueListId"];

				if (!System.Convert.IsDBNull(tempValueListId))
				{
					valueListId = System.Convert.ToInt32(tempValueListId);
				}
			}
			ElvetixVarDescription desc = new ElvetixVarDescription(ElvetixVarType.ItemVar, varId, varName, bEnabled);
			// The result of SetValueType is ignored, so an unrecognised type name leaves the
			// default String type.
			desc.SetValueType(System.Convert.ToString(drItemVarName["ValueType"]));
			desc.ValueListId = valueListId;

			return desc;
		}
	}
}
