/*
 * Holds one asset's record as a data contract: its ID, asset ID, profile, UTC date, item vars and
 * property flags, on top of the inherited history record. The ID setter keeps
 * Properties.IsExisting in step with the ID, and the constructor starts each new record at ID -1,
 * so a new record counts as not existing. Clone makes a deep copy through a binary serialization
 * round trip.
 */
using System;
using System.IO;
using System.Runtime.Serialization;
using System.Runtime.Serialization.Formatters.Binary;
using Elvetix.Core.Vars;

namespace Elvetix.Contracts.Data.Asset
{
    /// <summary>
    /// BinaryFormatter in Clone needs this attribute, and every type the record refers to must
    /// carry it as well.
    /// </summary>
    [Serializable]
    [DataContract]
    public class AssetRecord : AssetHistoryRecord, ICloneable
    {
        #region Private Fields

        /// <summary>
        /// A data member on the field, so the ID setter is not run on deserialization; it also
        /// travels through the ID property's DataColumn mapping and the binary clone.
        /// </summary>
        [DataMember(Name = "ID")]
        internal int _id;
        internal string _assetID;
        [DataMember(Name = "CurrentDate")]
        internal DateTime _currentDate;
        internal int _profileID;
        [DataMember(Name = "ItemVars")]
        internal IntraVarValueCollection _itemVars;
        [DataMember(Name = "Properties")]
        internal AssetProperties _properties;
        /// <summary>
        /// DO NOT USE! This is for legacy serialization.
        /// </summary>
        [DataMember(Name ="History")]
        internal AssetHistoryRecord[] _history;

        #endregion

        #region Constructors

        /// <summary>
        /// DataContractSerializer does not call constructors, so a deserialized record gets its
        /// fields only from the serialized data.
        /// </summary>
        public AssetRecord()
            : base()
        {
            // Properties must exist before SetAssetDoesNotAlreadyExist runs, because the ID setter
            // writes Properties.IsExisting and would throw on null.
            _properties = new AssetProperties();
            _itemVars = new IntraVarValueCollection();
            SetAssetDoesNotAlreadyExist();
        }

        public void SetAssetDoesNotAlreadyExist()
        {
            ID = -1;
        }

        #endregion

        #region Public Properties

        [DataMember]
        [DataColumn("AssetID")]
        public string AssetID { get { return _assetID; } set { _assetID = value; } }

        [DataMember]
        [DataColumn("ProfileID")]
        public int ProfileID { get { return _profileID; } set { _profileID = value; } }

        public IntraVarValueCollection ItemVars
        {
            get { return _itemVars; }
        }

        [DataColumn("AssetDate")]
        public DateTime CurrentDate
        {
            get { return _currentDate; }
            // Stored as UTC, and ToUniversalTime treats an Unspecified kind as local time. The
            // field's DataMember skips this conversion on deserialization.
            set { _currentDate = value.ToUniversalTime(); }
        }

        /// <summary>
        /// Gets the <see cref="CurrentDate"/> converted to the local time zone.
        /// </summary>
        /// <returns>Returns <see cref="CurrentDate"/> as a local time zone datetime.</returns>
        public DateTime CurrentDateLocal
        {
            get { return _currentDate.ToLocalTime(); }
        }

        public AssetHistoryRecord[] History { get { return _history; } }

        /// <summary>
        /// Keeps the given array reference as it is. History stays null until this call or
        /// deserialization sets it.
        /// </summary>
        public void SetHistory(AssetHistoryRecord[] history)
        {
            _history = history;
        }

        [DataColumn("ID")]
        public int ID { get { return _id; } set 
            {
                // Any ID above zero marks the asset as existing: -1 or 0 gives false, and 42 gives
                // true.
                Properties.IsExisting = value > 0;
                _id = value; } }

        public AssetProperties Properties { get { return _properties; } }

        public static class PropNames
        {
            public const string AssetID = "AssetID";
            public const string CurrentDate = "CurrentDate";
            public const string ProfileID = "ProfileID";
            public const string ItemVars = "ItemVars";
            public const string History = "History";
            public const string Properties = "Properties";
            public const string CurrentDateLocal = "CurrentDateLocal";
        }

        #endregion

        #region Overrides

        public override string ToString()
        {
            // For example, AssetID "A1" with ProfileID 3 gives "A1 (3)".
            return string.Format("{0} ({1})", AssetID, ProfileID);
        }

        public object Clone()
        {
            BinaryFormatter bf = new BinaryFormatter();
            using (MemoryStream ms = new MemoryStream())
            {
                bf.Serialize(ms, this);
                ms.Flush();
                // Rewinds the stream so that Deserialize reads from the start of what Serialize
                // wrote.
                ms.Position = 0;
                return bf.Deserialize(ms);
            }
        }
        #endregion
    }
}
