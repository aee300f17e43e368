/*
 * Holds the setting descriptions loaded from one XML source in file order, with case-insensitive
 * lookup by key and lookup by numeric ID. Each constructor runs SettingDescriptionXmlReader over
 * its input and passes every description to Add. Add either appends the description to the list
 * and both dictionaries, or, for an override whose key already exists, copies its values onto the
 * earlier setting. Because an override merges only into settings read before it, it must come
 * after the setting it changes. ToDataTable and GetSettingsInGroup export or filter the list.
 */
using System;
using System.Collections.Generic;
using System.Data;
using System.IO;

namespace Elvetix.Core.Configuration.Descriptions
{
    public class SettingDescriptionsMap : IList<SettingDescription>
    {
        /// <summary>
        /// Starting capacity for the list and both dictionaries, which grow past it as needed.
        /// </summary>
        private const int INITIAL_NUMSETTINGS = 120;

        private List<SettingDescription> _lsSettings;
        /// <summary>
        /// Key lookups ignore case, so "Timeout" and "TIMEOUT" name the same setting and count as
        /// duplicates in Add.
        /// </summary>
        private Dictionary<string, SettingDescription> _hshKeyNameSetting;
        private Dictionary<int, SettingDescription> _hshIdSetting;

        private string _parentElementName;
        public string ParentElementName
        {
            get { return this._parentElementName; }
            internal set { this._parentElementName = value; }
        }
        public const string DEFAULT_PARENTELEMENTNAME = "clientSettings";

        /// <summary>
        /// Creates the empty collections and sets the default root element name, which the public
        /// constructors then replace with their own argument.
        /// </summary>
        internal SettingDescriptionsMap()
        {
            this.ParentElementName = SettingDescriptionsMap.DEFAULT_PARENTELEMENTNAME;
            this._lsSettings = new List<SettingDescription>(SettingDescriptionsMap.INITIAL_NUMSETTINGS);
            this._hshKeyNameSetting = new Dictionary<string, SettingDescription>(SettingDescriptionsMap.INITIAL_NUMSETTINGS, StringComparer.OrdinalIgnoreCase);
            this._hshIdSetting = new Dictionary<int, SettingDescription>(SettingDescriptionsMap.INITIAL_NUMSETTINGS);
        }
        #region Construction...
        public SettingDescriptionsMap(string filepath) : this(filepath, DEFAULT_PARENTELEMENTNAME) {}

        public SettingDescriptionsMap(string filepath, string parentElementName)
            : this()
        {
            this.ParentElementName = parentElementName;
            using (SettingDescriptionXmlReader m = new SettingDescriptionXmlReader(filepath))
            {
                m.ParentElementName = this.ParentElementName;
                while (m.MoveNext())
                {
                    this.Add(m.Current);
                }
            }
        }

        public SettingDescriptionsMap(TextReader settingsMapReader) : 
            this(settingsMapReader, SettingDescriptionsMap.DEFAULT_PARENTELEMENTNAME, null) {}

        /// <summary>
        /// With a clientType, only descriptions whose SupportedClients include it are added. A null
        /// or empty clientType keeps all of them, which is what the single-argument TextReader
        /// constructor passes.
        /// </summary>
        public SettingDescriptionsMap(TextReader settingsMapReader, string parentElementName, string clientType) : this()
        {
            this.ParentElementName = parentElementName;
            using (SettingDescriptionXmlReader m = new SettingDescriptionXmlReader(settingsMapReader))
            {
                m.ParentElementName = this.ParentElementName;
                while (m.MoveNext())
                {
                    SettingDescription desc = m.Current;
                    if (string.IsNullOrEmpty(clientType) || desc.SupportsClient(clientType))
                    {
                        this.Add(desc);
                    }
                }
            }
        }

        public SettingDescriptionsMap(Stream settingsMapStream) : 
            this(settingsMapStream, SettingDescriptionsMap.DEFAULT_PARENTELEMENTNAME) {}

        public SettingDescriptionsMap(Stream settingsMapStream, string parentElementName)
            : this()
        {
            this.ParentElementName = parentElementName;

            // Disposing the reader closes the stream passed in, so that stream can't be used after
            // this constructor returns.
            using (SettingDescriptionXmlReader m = new SettingDescriptionXmlReader(settingsMapStream))
            {
                m.ParentElementName = this.ParentElementName;
                while (m.MoveNext())
                {
                    this.Add(m.Current);
                }
            }
        }

        public SettingDescriptionsMap(byte[] settingsMapBuffer) : this(settingsMapBuffer, SettingDescriptionsMap.DEFAULT_PARENTELEMENTNAME) {}

        public SettingDescriptionsMap(byte[] settingsMapBuffer, string parentElementName)
            : this()
        {
            this.ParentElementName = parentElementName;

            using (SettingDescriptionXmlReader m = new SettingDescriptionXmlReader(settingsMapBuffer))
            {
                m.ParentElementName = this.ParentElementName;
                while (m.MoveNext())
                {
                    this.Add(m.Current);
                }
            }
        }
        #endregion Construction...

        #region IList<SettingDescription> Members...
        
        public int IndexOf(SettingDescription item)
        {
            return _lsSettings.IndexOf(item);
        }

        public void Insert(int index, SettingDescription item)
        {
            _lsSettings.Insert(index, item);
        }

        public void RemoveAt(int index)
        {
            _lsSettings.RemoveAt(index);
        }

        public SettingDescription this[int index]
        {
            get
            {
                return _lsSettings[index];
            }
            set
            {
                _lsSettings[index] = value;
            }
        }

        /// <summary>
        /// Returns null rather than throwing when the key is absent, and the match ignores case.
        /// </summary>
        public SettingDescription this[string key]
        {
            get
            {
                if (this._hshKeyNameSetting.ContainsKey(key))
                {
                    return this._hshKeyNameSetting[key];
                }
                return null;

            }
        }

        /// <summary>
        /// An override whose key is already present changes that setting in place and is not stored
        /// itself. DefaultValue, PreDefinedValueList and FriendlyName are copied only when set on
        /// the override, but Hidden is always copied, so an override that leaves Hidden false
        /// unhides the setting. An override with a new key is stored like any other description.
        /// </summary>
        public void Add(SettingDescription item)
        {
            if (item is SettingDescriptionOverride)
            {
                var existingSetting = this[item.Key];
                if (existingSetting != null)
                {
                    // override it
                    if (item.DefaultValue != null)
                    {
                        existingSetting.DefaultValue = item.DefaultValue;
                    }
                    if (item.PreDefinedValueList != null)
                    {
                        existingSetting.PreDefinedValueList = item.PreDefinedValueList;
                    }
                    if (item.FriendlyName != null)
                    {
                        existingSetting.FriendlyName = item.FriendlyName;
                    }
                    existingSetting.Hidden = item.Hidden;
                    return;
                }
            }
            // add the item
            this._lsSettings.Add(item);
            try
            {
                // The key is added before the ID, and a setting without an ID gets no entry in the
                // ID lookup. A repeated key or ID surfaces as an ArgumentException naming both.
                this._hshKeyNameSetting.Add(item.Key, item);
                if (item.ID.HasValue) { this._hshIdSetting.Add(item.ID.Value, item); }
            }
            catch (ArgumentException e)
            {
                throw new ArgumentException("Duplicate key inserted: " + item.Key + ", " + item.ID.ToString(), e);
            } catch (Exception)
            {
                throw;
            }
        }

        /// <summary>
        /// Goes through Add, so overrides in the sequence are merged the same way as during
        /// loading.
        /// </summary>
        public void AddRange(IEnumerable<SettingDescription> settings)
        {
            foreach (SettingDescription setting in settings)
            {
                this.Add(setting);
            }
        }

        public void Clear()
        {
            throw new NotSupportedException();
        }

        public bool Contains(SettingDescription item)
        {
            return _lsSettings.Contains(item);
        }

        public void CopyTo(SettingDescription[] array, int arrayIndex)
        {
            _lsSettings.CopyTo(array, arrayIndex);
        }

        public int Count
        {
            get { return _lsSettings.Count; }
        }

        public bool IsReadOnly
        {
            get { return true; }
        }

        public bool Remove(SettingDescription item)
        {
            throw new NotSupportedException();
        }

        #endregion

        #region IEnumerable<SettingDescription> Members...

        public IEnumerator<SettingDescription> GetEnumerator()
        {
            return this._lsSettings.GetEnumerator();
        }

        #endregion

        #region IEnumerable Members...

        System.Collections.IEnumerator System.Collections.IEnumerable.GetEnumerator()
        {
            return this.GetEnumerator();
        }

        #endregion

        #region Public Methods...

        /// <summary>
        /// Returns null when no setting carries this ID.
        /// </summary>
        public SettingDescription FindSettingByID(int id)
        {
            if (this._hshIdSetting.ContainsKey(id))
            {
                return this._hshIdSetting[id];
            }
            return null;
        }

        public SettingDescription FindSettingByKeyName(string key)
        {
            if (this._hshKeyNameSetting.ContainsKey(key))
            {
                return this._hshKeyNameSetting[key];
            }
            return null;
        }

        /// <summary>
        /// Builds one row per setting, with Export false and Value holding the converted default.
        /// Id is the primary key, so every setting needs a distinct, non-null ID here. DefaultValue
        /// must be a string or null, and a null default on a non-nullable Int32 or Boolean setting
        /// makes ConvertValue throw.
        /// </summary>
        public System.Data.DataTable ToDataTable()
        {
            DataTable table = new DataTable("ZenneRixMobileSettings");

            // add columns to the table
            table.Columns.Add("Export", typeof(bool));
            table.Columns.Add("Id", typeof(int)).Unique = true;
            table.Columns.Add("GroupName", typeof(string));
            table.Columns.Add("FriendlyName", typeof(string));
            table.Columns.Add("KeyName", typeof(string));
            table.Columns.Add("Value", typeof(object));
            table.PrimaryKey = new DataColumn[] { table.Columns["Id"] };

            foreach (SettingDescription setting in this._lsSettings)
            {
                DataRow row = table.NewRow();
                // The order of columns added below must match the order of columns added in the preceeding calls to Table.Columns.Add.
                // Or the optinal structure of Rows.Add(obj,obj,...) can be used to add values to specific columns in the row.
                row[0] = false;
                row[1] = setting.ID;
                row[2] = setting.GroupName;
                row[3] = setting.FriendlyName;
                row[4] = setting.Key;
                // The default is parsed with ConvertValue, so List defaults land in the Value
                // column as int[] or string[].
                row[5] = setting.ConvertValue((string)setting.DefaultValue);
                // Add the row back to the table.
                table.Rows.Add(row);
            }

            return table;
        }
        /// <summary>
        /// Matching ignores case, and a null groupName returns the settings whose GroupName is
        /// null. Results keep list order.
        /// </summary>
        public SettingDescription[] GetSettingsInGroup(string groupName)
        {
            return this._lsSettings.FindAll(delegate(SettingDescription s) { return String.Equals(s.GroupName, groupName, StringComparison.OrdinalIgnoreCase); }).ToArray();
        }
        #endregion Public Methods...
    }
}
