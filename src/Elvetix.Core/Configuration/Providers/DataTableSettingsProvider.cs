/*
 * A SettingsProvider that keeps settings as rows of a DataTable handed in through the
 * SettingsContext. GetPropertyValues and SetPropertyValues both call SetContextVars first, which
 * copies the table, the key and value column names and an optional ProfileID from the context into
 * properties. Every context passed in must therefore carry those entries. Each property maps to a
 * row key through its ZenneRixSettingAttribute. Reads convert the row's text to the property type;
 * writes update the last matching row or append a new one. All changes stay in the in-memory
 * DataTable.
 */
using Elvetix.Core.Configuration.Descriptions;
using System;
using System.Collections.Specialized;
using System.Configuration;
using System.Data;
using System.Linq;
using System.Reflection;

namespace Elvetix.Core.Configuration.Providers {


	public class DataTableSettingsProvider : SettingsProvider
	{
		public DataTableSettingsProvider()
		{

		}

		/// <summary>
		/// Reset on every call from the context's "ProfileID" entry. When it is non-null and the
		/// table has a ProfileID column, new rows are stamped with it.
		/// </summary>
		protected int? ProfileID { get; set; }


		public DataTableSettingsProvider(string keyColumn, string valueColumn)
		{
			this.KeyColumn = keyColumn;
			this.ValueColumn = valueColumn;
		}

		public string KeyColumn { get; private set; }

		public string ValueColumn { get; private set; }

		public DataTable Table { get; private set; }

		/// <summary>
		/// The name argument is ignored, and the provider always initialises under its runtime type
		/// name, so a subclass uses the subclass name.
		/// </summary>
		public override void Initialize(string name, NameValueCollection config)
		{
			base.Initialize(this.GetType().Name, config);
		}

		
		public override string ApplicationName
		{
            get { return System.Reflection.Assembly.GetEntryAssembly().GetName().Name; }
            set { }
		}

		/// <summary>
		/// SettingsContext is a Hashtable, so a missing DataTable, KeyColumn or ValueColumn entry
		/// leaves that property null. A ProfileID entry that is not an int? also becomes null
		/// through the as cast.
		/// </summary>
		void SetContextVars(SettingsContext context)
		{
			DataTable table = context["DataTable"] as DataTable;
			KeyColumn = context["KeyColumn"] as string;
			ValueColumn = context["ValueColumn"] as string;

			if (context.ContainsKey("ProfileID"))
			{
				ProfileID = context["ProfileID"] as int?;
			}
			else
			{
				ProfileID = null;
			}
			Table = table;
		}


		/// <summary>
		/// Returns an empty array for a null or empty key. Otherwise single quotes are doubled, as
		/// DataTable filter syntax requires. For a non-string key column the key is inserted
		/// unquoted, so it must be a literal that column accepts; for example, key "42" on an int
		/// column gives the filter KeyColumn = 42.
		/// </summary>
		private DataRow[] FindDataRow(string key)
		{
			if (string.IsNullOrEmpty(key))
			{
				return (new DataRow[] { });
			}
			else
			{
				key  = key.Replace("'", "''");

				string whereClause = null;
				if (Table.Columns[KeyColumn].DataType == typeof(string))
				{
					whereClause = string.Format("{0} = '{1}'", KeyColumn, key);
				}
				else
				{
					whereClause = string.Format("{0} = {1}", KeyColumn, key);
				}
				return Table.Select(whereClause);
			}
        }
        
        /// <summary>
        /// The row key comes from the Key of the property's ZenneRixSettingAttribute, cast to Enum
        /// and passed to SettingsHelper.GetZenneRixSettingsKey; property.Name plays no part. Every
        /// property handled here must carry that attribute.
        /// </summary>
        string GetRealSettingPropertyName(SettingsProperty property)
        {
            return SettingsHelper.GetZenneRixSettingsKey((Enum)((ZenneRixSettingAttribute)property.Attributes[typeof(ZenneRixSettingAttribute)]).Key);                                  
        }

		/// <summary>
		/// Builds one value for each property in the collection. A property with no matching row is
		/// added with PropertyValue never assigned. When several rows match, the last one is used.
		/// </summary>
		public override SettingsPropertyValueCollection GetPropertyValues(SettingsContext context, SettingsPropertyCollection collection)
		{
			SetContextVars(context);

			SettingsPropertyValueCollection values = new SettingsPropertyValueCollection();

			foreach (SettingsProperty property in collection)
			{
				string key = property.Name;
				object defaultValue = property.DefaultValue;
				SettingsPropertyValue value = new SettingsPropertyValue(property);
                key = GetRealSettingPropertyName(property);
                DataRow[] rows = FindDataRow(key);
                if (rows.Length > 0)
				{
                    // The cell is read as text, and DBNull is turned into null before conversion.
                    object dbVal = rows.Last()[ValueColumn];
                    if (Convert.IsDBNull(dbVal))
                    {
                        dbVal = null;
                    }

                    object convertedValue;
                    // If the stored text does not convert to the property type, the property's
                    // DefaultValue text is tried instead. FormatException is thrown only when both
                    // conversions fail.
                    if (!ValueConverter.TryConvert(value.Property.PropertyType, (string)dbVal, out convertedValue))
                    {
                        // try conversion with default value
                        if (!ValueConverter.TryConvert(value.Property.PropertyType, (string)property.DefaultValue, out convertedValue))
                        {
                            throw new System.FormatException("Could not convert property: " + property.Name + " with default value: " + (string)property.DefaultValue);
                        }
                    }
					
					value.PropertyValue = convertedValue;
				}

				// Assigning PropertyValue marks a SettingsPropertyValue dirty, so loaded values
				// are reset to clean here. Otherwise a later save would write them back unchanged.
				value.IsDirty = false;
				values.Add(value);
			}
			return values;

		}
		

		/// <summary>
		/// Writes only dirty values. Enum values are stored as their Int64 number, so a member
		/// whose value is 3 becomes "3". Other types are stored as SerializedValue converted to
		/// string.
		/// </summary>
		public override void SetPropertyValues(SettingsContext context, SettingsPropertyValueCollection collection)
		{

			SetContextVars(context);

			foreach (SettingsPropertyValue value in collection)
			{

				if (value.IsDirty)
				{
					string key = value.Property.Name;

                    key = GetRealSettingPropertyName(value.Property);
                    
                    DataRow[] rows = FindDataRow(key);
                    if (rows.Length > 0)
					{
						DataRow row = rows.Last();
                        string saveVal = null;
                        if (value.Property.PropertyType.IsEnum)
                        {
                            saveVal = Convert.ToInt64(value.PropertyValue).ToString();
                        }
                        else
                        {
                            saveVal = Convert.ToString(value.SerializedValue);
                        }


						// The write is skipped when the new text is empty and the cell is DBNull,
						// and also when the cell already equals the text. IsDirty is cleared only
						// when the cell actually changes, so in both skipped cases the value stays
						// dirty.
						if (!string.IsNullOrEmpty(saveVal) || !Convert.IsDBNull(row[ValueColumn]))
						{
							if (!object.Equals(saveVal, row[ValueColumn]))
							{
								row[ValueColumn] = saveVal;

								value.IsDirty = false;
							}
						}
					}
					else
					{
						// No row exists for the key, so a new row is appended with the key, the
						// ProfileID when both the ID and the column exist, and the text value.
						DataRow row = Table.NewRow();
						row[KeyColumn] = key;

                        if (this.ProfileID != null && Table.Columns.Contains("ProfileID"))
                        {
                            row["ProfileID"] = this.ProfileID;
                        }


                        string saveVal = null;
                        if (value.Property.PropertyType.IsEnum)
                        {
                            saveVal = Convert.ToInt64(value.PropertyValue).ToString();
                        }
                        else
                        {
                            saveVal = Convert.ToString(value.SerializedValue);
                        }
                        row[ValueColumn] = saveVal;
						row.Table.Rows.Add(row);

						value.IsDirty = false;
					}
				}
			}            
		}
	}
}
