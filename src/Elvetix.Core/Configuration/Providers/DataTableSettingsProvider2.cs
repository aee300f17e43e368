/*
 * Looks up one setting row by key in Table and wraps its value column in a
 * ZenneRixSettingPropertyValue. Table must be assigned before any lookup, because the constructor
 * only records the column names, the profile ID and the AddSettingIfNotExists flag.
 */
using System;
using System.Configuration;
using System.Data;
using System.Linq;

namespace Elvetix.Core.Configuration.Providers {
	public class DataTableSettingsProvider2 {
		

		public DataTableSettingsProvider2(int profileID, string keyColumn, string valueColumn)
		{
			
			this.KeyColumn = keyColumn;
			this.ValueColumn = valueColumn;
			this.ProfileID = profileID;
			this.AddSettingIfNotExists = false;
		}

		public string KeyColumn { get; private set; }

		public string ValueColumn { get; private set; }

		public int ProfileID { get; private set; }

		public bool AddSettingIfNotExists { get; set; }

		public DataTable Table { get; set; }


		/// <summary>
		/// The key is always quoted, so the key column must compare as text. A null key produces
		/// KeyColumn = '' and therefore matches empty-string keys. When several rows match, the
		/// first one is returned.
		/// </summary>
		private DataRow FindRow(string key)
		{
			string query = this.KeyColumn + " = '" + (key != null ? key.Replace("'", "''") : key) + "'";
			DataRow[] rows = this.Table.Select(query);
			if (rows == null || rows.Length == 0)
			{
				return null;
			}

			return rows[0];			
		}

		/// <summary>
		/// Returns null when no row matches. A DBNull cell gives a value object whose Value is
		/// null.
		/// </summary>
		public ZenneRixSettingPropertyValue GetValue(string key)
		{
			DataRow row = FindRow(key);
			if (row == null)
			{
				return null;
			}

			object val = row[this.ValueColumn];
			if (Convert.IsDBNull(val))
			{
				val = null;
			}

			return new ZenneRixSettingPropertyValue(key)
			{
				Value = val
			};
		}

		public void SetValue(string key, string value)
		{
			FindRow(key);
		}
	}
}
