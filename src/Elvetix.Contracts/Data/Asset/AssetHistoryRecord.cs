using System;
using System.Linq;
using Elvetix.Core.Vars;
using System.Runtime.Serialization;

namespace Elvetix.Contracts.Data.Asset
{
    /// <summary>
    /// Asset history data.
    /// Note that some elements used to be protected used public properties, but have been changed 
    /// because of the current version 1.xx deserialization architecture.
    /// </summary>
    [Serializable()]
    [System.Runtime.Serialization.DataContract]
    public class AssetHistoryRecord
    {
        #region Internal fields

        /// <summary>
        /// Most fields travel through their properties. Only _date and _historyVars are data
        /// members themselves, under the names Date and HistoryVars. [Serializable] also lets
        /// field-based serializers write every field.
        /// </summary>
        internal string _originalAssetID = null;
        internal string _currentID = null;
        internal string _destinationID = null;
        internal string _ownerID = null;
        internal string _elvetixUsername = null;
        internal string _clientName = null;
        internal int? _clientId = null;
        /// <summary>
        /// Serialized straight from this field, so a received date skips the UTC conversion in the
        /// Date setter and is taken as sent.
        /// </summary>
        [System.Runtime.Serialization.DataMemberAttribute(Name = "Date")]
        internal DateTime _date;
        internal string _externalCarrier = null;
        internal string _externalCarrierCode = null;
        internal string _status = null;
        internal string _parentID = null;
        internal string _signatureID = null;
        internal string _imageID = null;
        internal byte[] _imageData = null;
        internal byte[] _signatureData = null;
        internal string _manifestID = null;
        /// <summary>
        /// HistoryVars has no setter, so deserialization fills the collection only through this
        /// field.
        /// </summary>
        [System.Runtime.Serialization.DataMemberAttribute(Name="HistoryVars")]
        internal ElvetixVarValueCollection _historyVars = null;
        #endregion

        /// <summary>
        /// Starts with an empty collection. DataContractSerializer does not call constructors, so a
        /// received record whose message lacks HistoryVars has it null.
        /// </summary>
        public AssetHistoryRecord()
        {
            _historyVars = new ElvetixVarValueCollection();
        }
        /// <summary>
        /// Gets and sets the ID field in the AssetHistory table.
        /// </summary>
        [System.Runtime.Serialization.DataMemberAttribute]
        [DataColumnAttribute("ID")]
        public int AhId { get; set; }

        /// <summary>
        /// Gets and sets the CurrentID field in the AssetHistory table.
        /// </summary>
        [System.Runtime.Serialization.DataMemberAttribute]
        [DataColumnAttribute("CurrentID")]
        public string CurrentID
        {
            get
            {
                return _currentID;
            }
            set
            {
                _currentID = value;
            }
        }

        /// <summary>
        /// Gets and sets the Destination ID field in the AssetHistory table.
        /// </summary>
        [System.Runtime.Serialization.DataMemberAttribute]
        [DataColumnAttribute("DestinationID")]
        public string DestinationID
        {
            get
            {
                return _destinationID;
            }
            set
            {
                _destinationID = value;
            }
        }

        /// <summary>
        /// Gets and sets the OwnerID field in the AssetHistory table.
        /// </summary>
        [System.Runtime.Serialization.DataMemberAttribute]
        [DataColumnAttribute("OwnerID")]
        public string OwnerID
        {
            get
            {
                return _ownerID;
            }
            set
            {
                _ownerID = value;
            }
        }

        /// <summary>
        /// Gets and sets the ElvetixUsername field in the AssetHistory table.
        /// </summary>
        [System.Runtime.Serialization.DataMemberAttribute]
        [DataColumnAttribute("ElvetixUsername")]
        public string ElvetixUsername
        {
            get
            {
                return _elvetixUsername;
            }
            set
            {
                _elvetixUsername = value;
            }
        }

        /// <summary>Old name of ElvetixUsername (not a data member of its own).</summary>
        public string IntraUsername
        {
            get { return ElvetixUsername; }
            set { ElvetixUsername = value; }
        }

        /// <summary>
        /// Gets and sets the ClientName field in the AssetHistory table.
        /// </summary>
        [System.Runtime.Serialization.DataMemberAttribute]
        [DataColumnAttribute("ClientName")]
        public string ClientName
        {
            get
            {
                return _clientName;
            }
            set
            {
                _clientName = value;
            }
        }

        /// <summary>
        /// Gets and sets the ClientId field in the AssetHistory table.
        /// </summary>
        [System.Runtime.Serialization.DataMemberAttribute]
        [DataColumnAttribute("ClientId")]
        public int? ClientId
        {
            get
            {
                return _clientId;
            }
            set
            {
                _clientId = value;
            }
        }

        /// <summary>
        /// Gets and sets the Date field in the AssetHistory table.
        /// The DataContract naming pattern causes this value to be transmitted as a NAME of Date
        /// The computer imediately treats this value as UTC
        /// </summary>
        [DataColumnAttribute("HDate")]
        public DateTime Date
        {
            get
            {
                return _date;
            }
            set
            {
                // ToUniversalTime treats an Unspecified kind as local time and leaves Utc
                // unchanged, so a value that is already UTC is not shifted again.
                _date = value.ToUniversalTime();
            }
        }

        /// <summary>
        /// Reads the _date element as Local, which differes from the Date which is set to UTC
        /// </summary>
        public DateTime DateLocal
        {
            get
            {
                // Converted from the stored UTC value on every read.
                return _date.ToLocalTime();
            }
        }

        /// <summary>
        /// Gets and sets the Carrier field in the AssetHistory table.
        /// </summary>
        [System.Runtime.Serialization.DataMemberAttribute]
        [DataColumnAttribute("Carrier")]
        public string ExternalCarrier
        {
            get
            {
                return _externalCarrier;
            }
            set
            {
                _externalCarrier = value;
            }
        }

        /// <summary>
        /// Gets and sets the ExternalCarrierCode field, which is the carrier reference code that maps to the DESTINATION field.
        /// </summary>
        [System.Runtime.Serialization.DataMemberAttribute]
        public string ExternalCarrierCode
        {
            // Carries no DataColumnAttribute, unlike the table-backed properties around it.
            get
            {
                return _externalCarrierCode;
            }
            set
            {
                _externalCarrierCode = value;
            }
        }

        /// <summary>
        /// Gets and sets the Status field in the AssetHistory table.
        /// </summary>
        [System.Runtime.Serialization.DataMemberAttribute]
        [DataColumnAttribute("HStatus")]
        public virtual string Status
        {
            // Virtual, so a subclass may change how Status is read and written.
            get
            {
                return _status;
            }
            set
            {
                _status = value;
            }
        }

        /// <summary>
        /// Gets and sets the ParentID field in the AssetHistory table, which is the parent of this item.
        /// </summary>
        [DataMemberAttribute]
        [DataColumnAttribute("HParent")]
        public string ParentID
        {
            get
            {
                return _parentID;
            }
            set
            {
                _parentID = value;
            }
        }

        /// <summary>
        /// Gets and sets the SignatureID field in the AssetHistory table.
        /// </summary>
        [System.Runtime.Serialization.DataMemberAttribute]
        [DataColumnAttribute("SignatureID")]
        public string SignatureID
        {
            get
            {
                return _signatureID;
            }
            set
            {
                _signatureID = value;
            }
        }

        /// <summary>
        /// Gets and sets the ImageID field in the AssetHistory table.
        /// </summary>
        [System.Runtime.Serialization.DataMemberAttribute]
        [DataColumnAttribute("ImageID")]
        public string ImageID
        {
            get
            {
                return _imageID;
            }
            set
            {
                _imageID = value;
            }
        }

        /// <summary>
        /// Gets and sets the ManifestId field in the AssetHistory table.
        /// </summary>
        [DataMemberAttribute]
        [DataColumnAttribute("ManifestId")]
        public string ManifestID
        {
            get
            {
                return _manifestID;
            }
            set
            {
                _manifestID = value;
            }
        }

        /// <summary>
        /// Gets and sets the OriginalAssetID field in the AssetHistory table.
        /// </summary>
        [DataMemberAttribute]
        [DataColumnAttribute("OriginalAssetID")]
        public string OriginalAssetId
        {
            get
            {
                return _originalAssetID;
            }
            set
            {
                _originalAssetID = value;
            }
        }

        /// <summary>
        /// Not part of the history table, this is the photo data.
        /// </summary>
        [System.Runtime.Serialization.DataMemberAttribute]
        public byte[] ImageData
        {
            // These raw bytes travel with the record, but HasSigOrPhoto does not look at them.
            get
            {
                return _imageData;
            }
            set
            {
                _imageData = value;
            }
        }

        /// <summary>
        /// Gets and sets the Hand Signature data. Not part of the history table
        /// </summary>
        [System.Runtime.Serialization.DataMemberAttribute]
        public byte[] SignatureData
        {
            get
            {
                return _signatureData;
            }
            set
            {
                _signatureData = value;
            }
        }

        /// <summary>
        /// Returns the ImageLink data. Not part of the history table
        /// </summary>
        [System.Runtime.Serialization.DataMemberAttribute]
        public string ImageLink { get; set; }

        /// <summary>
        /// Returns the SignatureLink data. Not part of the history table
        /// </summary>
        [System.Runtime.Serialization.DataMemberAttribute]
        public string SignatureLink { get; set; }

        /// <summary>
        /// Checks if this history record has either a signature or a photo.
        /// </summary>
        public bool HasSigOrPhoto
        {
            get
            {
                // Only the IDs count. ImageData, SignatureData and the link properties are not
                // checked.
                return !String.IsNullOrEmpty(SignatureID) || !String.IsNullOrEmpty(ImageID);
            }
        }

        /// <summary>
        /// Gets all the item variables for this history record. (Not a db column)
        /// </summary>
        public ElvetixVarValueCollection HistoryVars
        {
            get
            {
                // Read-only: callers change the contents of the collection, not the reference.
                return _historyVars;
            }
        }

        /// <summary>
        /// Gets info on the attached files
        /// </summary>
        [DataMemberAttribute]
        public AssetAttachmentRecord[] Attachments { get; set; }

        [DataMember]
        public string ProcessType { get; set; }
        [DataMember]
        public int? AssetType { get; set; }
        [DataMember]
        public int? AssetSourceId { get; set; }
        /// <summary>
        /// Member names as strings. Keep each in step with the member it names when renaming,
        /// because the compiler does not check them.
        /// </summary>
        public static class PropNames
        {
            public const string CurrentID = "CurrentID";
            public const string DestinationID = "DestinationID";
            public const string OwnerID = "OwnerID";
            public const string ExternalCarrier = "ExternalCarrier";
            public const string ElvetixUsername = "ElvetixUsername";
            public const string Date = "Date";
            public const string DateLocal = "DateLocal";
            public const string ParentID = "ParentID";
            public const string Status = "Status";
            public const string SignatureID = "SignatureID";
            public const string ImageID = "ImageID";
            public const string ManifestID = "ManifestID";
            public const string HistoryVars = "HistoryVars";
            public const string OriginalAssetID = "OriginalAssetId";
        }
    }
}
