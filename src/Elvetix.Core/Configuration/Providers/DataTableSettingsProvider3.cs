/*
 * Loads settings from a DataTable into an in-memory dictionary keyed by IntraField<TSettingKeys>,
 * and writes changed values back into the table on Save. The constructor stores the table, the
 * column names and the SettingDescriptionsMap, then calls Initialize. Initialize runs
 * GetPropertyValues, which pairs each description key with the TSettingKeys member whose
 * ZenneRixSettingsKeyAttribute has that key and turns every matching row into a value through
 * CreateSetting. When VarIdColumn is set, rows with the same key are told apart by their var id,
 * so one setting can hold several values. AddSetting adds values that have no row yet, and
 * SetPropertyValues later inserts or updates rows for dirty values.
 */
using System;
using System.Collections.Generic;
using System.Collections.Specialized;
using System.Configuration;
using System.Data;
using System.Linq;
using System.Reflection;
using Elvetix.Core.Configuration.Descriptions;
using Elvetix.Core.Vars;

namespace Elvetix.Core.Configuration.Providers {

	/// <summary>
	/// TSettingKeys must be an enum type, because GetPropertyValues calls Enum.GetValues on it.
	/// </summary>
	public class DataTableSettingsProvider3<TSettingKeys> where TSettingKeys: struct, IComparable, IFormattable, IConvertible 
		
	{
		/// <summary>
		/// settingDescriptions and dt must not be null. Loading happens inside the constructor, so
		/// the table must already hold its rows.
		/// </summary>
		public DataTableSettingsProvider3(int? profileId, SettingDescriptionsMap settingDescriptions, DataTable dt, string keyColumn, string valueColumn, string varIdColumn)
		{
			if (settingDescriptions == null)
			{
				throw new ArgumentNullException("settingDescriptions");
			}

			if (dt == null)
			{
				throw new ArgumentNullException("dt");
			}

			this.SettingDescriptions = settingDescriptions;
			Table = dt;
			this.ProfileID = profileId;
			this.KeyColumn = keyColumn;
			this.ValueColumn = valueColumn;
			this.VarIdColumn = varIdColumn;

			Initialize(); 
		}

		/// <summary>
		/// Keyed by enum member plus an optional var id. SettingValuesList holds the same value
		/// objects in the order they were loaded or added.
		/// </summary>
		protected Dictionary<IntraField<TSettingKeys>, ZenneRixSettingsPropertyValue> SettingValues { get; private set; }

		protected List<ZenneRixSettingsPropertyValue> SettingValuesList { get; private set; }

		protected SettingDescriptionsMap SettingDescriptions { get; private set; }

		
		/// <summary>
		/// The constructor calls this virtual method, so an override runs before a derived class's
		/// constructor body.
		/// </summary>
		protected virtual void Initialize()
		{
			SettingValuesList = new List<ZenneRixSettingsPropertyValue>();
			this.SettingValues = GetPropertyValues(SettingDescriptions);
		}

		protected int? ProfileID { get; set; }

		public void Save()
		{
			this.SetPropertyValues(SettingValues);
		}

		/// <summary>
		/// The old dictionary and list are emptied, then Initialize replaces them with new
		/// instances. Any references taken earlier stay empty and no longer follow the current
		/// values.
		/// </summary>
		public void Reload()
		{
			this.SettingValues.Clear();
			SettingValuesList.Clear();
			
			this.Initialize(); 
		}

		public string KeyColumn { get; private set; }

		public string ValueColumn { get; private set; }

		public string VarIdColumn { get; private set; }

		public DataTable Table { get; private set; }

		protected virtual void Initialize(string name, NameValueCollection config)
		{
		}


		protected virtual string ApplicationName
		{
			get { return System.Reflection.Assembly.GetEntryAssembly().GetName().Name; }
			set { }
		}


		/// <summary>
		/// Returns an empty array for a null or empty key. Otherwise quotes are doubled, and the
		/// key is quoted only for a string key column, so key "7" on an int column gives the filter
		/// KeyColumn = 7.
		/// </summary>
		private DataRow[] FindDataRow(string key)
		{
			if (string.IsNullOrEmpty(key))
			{
				return (new DataRow[] { });
			}
			else
			{
				key = key.Replace("'", "''");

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
		/// Returns null for a DBNull cell. Any other cell is converted to int, so it must hold a
		/// numeric value.
		/// </summary>
		private int? GetRowVarId(DataRow row)
		{
			object varIdObj = row[VarIdColumn];
			if (varIdObj == null || Convert.IsDBNull(varIdObj))
			{
				return null;
			}
			return Convert.ToInt32(varIdObj);
		}

		/// <summary>
		/// Throws ArgumentException from Dictionary.Add when SettingValues already holds the key.
		/// </summary>
		protected ZenneRixSettingsPropertyValue AddSetting(IntraField<TSettingKeys> key, object initialValue)
		{
			var val = this.CreateSetting(key, initialValue);

			SettingValuesList.Add(val);
			SettingValues.Add(key, val);
			return val;
		}

		/// <summary>
		/// Turns a raw value into a typed setting in two steps. First the value is reduced to text:
		/// null and DBNull stay null, non-string enumerables go through the description's
		/// SerializeValue, and other values use Convert.ToString. Then the description found
		/// through the key's attribute converts the text back to a typed value. If that fails, the
		/// description's DefaultValue text is tried, and FormatException is thrown only when both
		/// fail. Assigning PropertyValue marks the result dirty.
		/// </summary>
		protected ZenneRixSettingsPropertyValue CreateSetting(IntraField<TSettingKeys> key, object initialValue)
		{
			
			string initalFieldValue = null;
			if (initialValue != null && !System.Convert.IsDBNull(initialValue))
			{
				if (initialValue.GetType().IsEnum)
				{
					// Enums are stored as their Int32 number, so a member whose value is 2 becomes
					// "2".
					initalFieldValue = Convert.ToInt32(initialValue).ToString();
				}
				else if (initialValue is System.Collections.IEnumerable && !(initialValue is string))
				{
					// A list (e.g. string[]) is written in its setting's own text form, not as its type name.
					initalFieldValue = this.SettingDescriptions[ZenneRixSettingsKeyAttribute.GetAttribute(key.Field).Key].SerializeValue(initialValue);
				}
				else
				{
					initalFieldValue = Convert.ToString(initialValue);
				}
			}

			var att = ZenneRixSettingsKeyAttribute.GetAttribute(key.Field);
            if (att == null)
            {
                throw new ArgumentException("Invalid setting: " + key.Field.ToString());
            }


			var desc = this.SettingDescriptions[att.Key];
            if (desc == null)
            {
                throw new ArgumentException("This is not a valid setting key: " + key.ToString());
            }

			// PropertyName is the IntraField's string form, while the description is looked up by
			// the attribute key alone, so every var id of one setting shares the same description.
			var val = new ZenneRixSettingsPropertyValue(key.ToStringKey(), desc);

			object convertedValue;
			if (!desc.TryConvertValue(initalFieldValue, out convertedValue))
			{
				// try conversion with default value
                if (!desc.TryConvertValue((string)desc.DefaultValue, out convertedValue))
				{
					throw new System.FormatException("Could not convert property: " + desc.Key + " with default value: " + Convert.ToString(desc.DefaultValue));
				}
			}


			switch (desc.ValueType)
			{
				case SettingValueType.List:
					{
						
						var lt = desc.TypeInfo.ListType;
                        switch (lt.ValueType)
                        {
							case SettingValueType.Enumeration:
								break;
                         	default:
                                //do nothing, the convert worked above
                                break;
                        }
                        
					}
					break;
				case SettingValueType.Int32:
                     //do nothing, the convert worked above
                    break;
				case SettingValueType.String:
					 //do nothing, the convert worked above
                    break;
				case SettingValueType.Boolean:
					 //do nothing, the convert worked above
                    break;
                default:
                    break;
            }

			
			val.PropertyValue = convertedValue;			
			return val;
		}

		/// <summary>
		/// Enum members without a ZenneRixSettingsKeyAttribute are ignored, and so are descriptions
		/// whose key has no enum member. Two members with the same attribute key make keysDict.Add
		/// throw. Each matching row becomes its own entry, so two rows with the same key and the
		/// same var id, or both without one, make values.Add throw.
		/// </summary>
		protected virtual Dictionary<IntraField<TSettingKeys>, ZenneRixSettingsPropertyValue> GetPropertyValues(SettingDescriptionsMap collection)
		{
			
			Dictionary<IntraField<TSettingKeys>, ZenneRixSettingsPropertyValue> values = new Dictionary<IntraField<TSettingKeys>, ZenneRixSettingsPropertyValue>();

			// Distinct collapses enum aliases that share a value, so A = 1 and B = 1 yield a
			// single entry.
			TSettingKeys[] keys = ((TSettingKeys[])Enum.GetValues(typeof(TSettingKeys))).Distinct().ToArray();

			Dictionary<string, TSettingKeys> keysDict = new Dictionary<string, TSettingKeys>();

			foreach (TSettingKeys key in keys)
			{
				var sattr = ZenneRixSettingsKeyAttribute.GetAttribute(key);
				if (sattr != null)
				{
					keysDict.Add(sattr.Key, key);
				}

			}


			foreach (SettingDescription desc in collection)
			{
				if (keysDict.ContainsKey(desc.Key))
				{
					TSettingKeys enumkey = keysDict[desc.Key];
					DataRow[] rows = FindDataRow(desc.Key);
					if (rows.Length > 0)
					{
						for (int i = 0; i < rows.Length; i++)
						{
							DataRow row = rows[i];
							object dbVal = row[ValueColumn];
							int? varId = null;

							if (!string.IsNullOrEmpty(VarIdColumn))
							{
								varId = GetRowVarId(row);
							}
							
							if (Convert.IsDBNull(dbVal))
							{
								dbVal = null;
							}

							IntraField<TSettingKeys> ikey = null;

							if (varId.HasValue)
							{
								ikey = new IntraField<TSettingKeys>(enumkey, varId.Value);
							}
							else
							{
								ikey = new IntraField<TSettingKeys>(enumkey);
							}

							// The cell is cast to string, so the value column must hold text or
							// DBNull.
							ZenneRixSettingsPropertyValue val = CreateSetting(ikey, (string)dbVal);

							// Reset because the PropertyValue assignment inside CreateSetting
							// marked the value dirty.
							val.IsDirty = false;
							values.Add(ikey, val);
							this.SettingValuesList.Add(val);
						}
					}
				}
			}

			return values;
		}


		/// <summary>
		/// Writes only dirty values. The last row whose key and var id match is updated; when
		/// VarIdColumn is empty, every row with the key counts. With no such row, a new row is
		/// appended holding the key, the ProfileID when both the ID and the column exist, the
		/// serialized value, and the var id.
		/// </summary>
		protected virtual void SetPropertyValues(Dictionary<IntraField<TSettingKeys>, ZenneRixSettingsPropertyValue> collection)
		{
			foreach (KeyValuePair<IntraField<TSettingKeys>, ZenneRixSettingsPropertyValue> pair in collection)
			{
				IntraField<TSettingKeys> key = pair.Key;
				ZenneRixSettingsPropertyValue value = pair.Value;
				if (value.IsDirty)
				{
					string fieldKey = value.Description.Key;

					// Rows are looked up by key and then narrowed to the row whose var id matches
					// the setting's var id.
					DataRow[] rows = FindDataRow(fieldKey).Where(r => string.IsNullOrEmpty(VarIdColumn) || GetRowVarId(r) == key.VarId).ToArray();
					SettingDescription desc = value.Description;

					if (rows.Length > 0)
					{
						DataRow row = rows.Last();
						string propertyVal = null;

						propertyVal = desc.SerializeValue(value.PropertyValue); 

						// The write is skipped when the new text is empty and the cell is DBNull,
						// or when the cell already equals the text. IsDirty stays set in both
						// skipped cases.
						if (!string.IsNullOrEmpty(propertyVal) || !Convert.IsDBNull(row[ValueColumn]))
						{
							if (!object.Equals(propertyVal, row[ValueColumn]))
							{
								row[ValueColumn] = propertyVal;

								value.IsDirty = false;
							}
						}
					}
					else
					{
						DataRow row = Table.NewRow();
						row[KeyColumn] = fieldKey;

						if (this.ProfileID != null && Table.Columns.Contains("ProfileID"))
						{
							row["ProfileID"] = this.ProfileID;
						}


						string propertyVal = null;
						propertyVal = desc.SerializeValue(value.PropertyValue);

						
						row[ValueColumn] = propertyVal;
						// A key that carries a var id requires VarIdColumn to name an existing
						// column of the table.
						if (key.VarId != null)
						{
							row[VarIdColumn] = key.VarId.Value;
						}
	
						row.Table.Rows.Add(row);

						value.IsDirty = false;
					}
				}
			}
		}


		/// <summary>
		/// Holds one setting's typed value together with its description. Every assignment to
		/// PropertyValue sets IsDirty, even when the new value equals the old one.
		/// </summary>
		public class ZenneRixSettingsPropertyValue {

			private object _value;

			public ZenneRixSettingsPropertyValue(string propertyName, SettingDescription description)
			{
				this.PropertyName = propertyName;
				this.Description = description;
			}

			public string PropertyName { get; internal set; }

			public object DefaultValue { get; set; }

			public SettingDescription Description { get; internal set; }	

			public object PropertyValue
			{
				get
				{
					return _value;
				}
				set
				{
					_value = value;
					this.IsDirty = true;
				}
			}


			/// <summary>
			/// For an enum value the text depends on the description's ValueType. Int32 gives the
			/// number, for example "3"; Boolean gives "True" for a non-zero value and "False" for
			/// zero; String gives the member name. Any other ValueType, and every non-enum value,
			/// goes through Convert.ToString, which turns null into an empty string.
			/// </summary>
			public string SerializedValue
			{
				get
				{
					//convert the property value into a string value that can be saved in the configuration source
	
					if (this.PropertyValue != null)
					{
						if (this.PropertyValue.GetType().IsEnum)
						{
							switch (Description.ValueType)
							{
								case SettingValueType.Int32:
									return Convert.ToInt32(this.PropertyValue).ToString();
								case SettingValueType.Boolean:
									return Convert.ToBoolean(this.PropertyValue).ToString();
								case SettingValueType.String:
									return this.PropertyValue.ToString();

							}
						}
						
					}
					return Convert.ToString(this.PropertyValue);
				}
			}

			public bool IsDirty { get; set; }
		}
	}


	


}
