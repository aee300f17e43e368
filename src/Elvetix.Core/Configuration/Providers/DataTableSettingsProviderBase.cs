/*
 * Key/value access to a DataTable in which subclasses decide how a key finds its row, which column
 * holds the value, and how a missing key is added. SetValue and GetValue both lock on the
 * instance, so the two methods never run at the same time on one object.
 */
using System;
using System.Data;

namespace Elvetix.Core.Configuration.Providers {


	public abstract class DataTableSettingsProviderBase {



		public DataTableSettingsProviderBase()
		{

		}

		public DataTable Table { get; set; }

		/// <summary>
		/// A key with no row is handed to AddValue. A null value is stored as DBNull.
		/// </summary>
		public void SetValue(string key, string value)
		{
			lock (this)
			{
				DataRow row = FindRow(key);
				if (row == null)
				{
					AddValue(key, value);
					return;
				}

				object val = value;
				if (value == null)
				{
					val = System.DBNull.Value;
				}

				row[this.ValueColumn] = val;
			}
		}

		/// <summary>
		/// Returns null when no row matches. A DBNull cell gives a Value of null.
		/// </summary>
		public ZenneRixSettingPropertyValue GetValue(string key)
		{
			lock (this)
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
		}

		public abstract DataRow FindRow(string key);


		protected abstract string ValueColumn { get; }

		public abstract void AddValue(string key, string value);
	}



}
