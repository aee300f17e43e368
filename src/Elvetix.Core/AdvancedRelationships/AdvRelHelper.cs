/*
 * Finds every AdvRelAction type, reports which desktop and mobile action attributes a type
 * carries, and loads data-table values into an action's tokens. SetStateFromServer hands the first
 * row of a server result to the DataRow overload of AddTokenValue, which passes each column name
 * with its value as text; an empty result instead passes each column name with a null value.
 */
using System;
using System.Data;

using Elvetix.Core.AdvancedRelationships.ActionType;

namespace Elvetix.Core.AdvancedRelationships
{
    public static class AdvRelHelper
	{
        public static Type[] GetAllAdvRelActions()
        {
            return SharedUtils.GetAllTypesOf<AdvRelAction>();
        }

        /// <summary>
        /// A type supports mobile only when GetSingleAttribute finds a MobileAdvRelActionAttribute
        /// on it; SupportsDesktop does the same for the desktop attribute.
        /// </summary>
        public static bool SupportsMobile(Type type)
        {
            return (SharedUtils.GetSingleAttribute<MobileAdvRelActionAttribute>(type) != null);
        }

        public static bool SupportsDesktop(Type type)
        {
            return (SharedUtils.GetSingleAttribute<DesktopAdvRelActionAttribute>(type) != null);
        }

        public static AdvRelActionAttribute GetActionAttribute(Type type)
        {
            return SharedUtils.GetSingleAttribute<AdvRelActionAttribute>(type);
        }

        public static DesktopAdvRelActionAttribute GetDesktopActionAttribute(Type type)
        {
            return SharedUtils.GetSingleAttribute<DesktopAdvRelActionAttribute>(type);
        }

        public static MobileAdvRelActionAttribute GetMobileActionAttribute(Type type)
        {
            return SharedUtils.GetSingleAttribute<MobileAdvRelActionAttribute>(type);
        }

        public static void AddTokenValue(this AdvRelAction advRel, DataRow dr)
        {
            for (int i = 0; i < dr.Table.Columns.Count; i++)
            {
                string key = dr.Table.Columns[i].ColumnName;
                string value = null;
                // Convert.ToString turns DBNull into an empty string, so a null database column
                // arrives here as "", unlike the null sent for every column of an empty table.
                value = Convert.ToString(dr[i]);
                advRel.AddTokenValue(key, value);
            }
        }

        public static void SetStateFromServer(this AdvRelAction advRel, DataTable dt)
        {
            // Only row 0 is read; any further rows are ignored.
            if (dt.Rows.Count > 0)
            {
                DataRow dr = dt.Rows[0];
                advRel.AddTokenValue(dr);
            }
            else
            {
                for (int i = 0; i < dt.Columns.Count; i++)
                {
                    string key = dt.Columns[i].ColumnName;
                    advRel.AddTokenValue(key, null);
                }
            }
        }
    }
}
