using System;
using System.Data;
using System.Globalization;
using System.Security.Cryptography;
using System.Text;
using Elvetix.Core.AdvancedRelationships.Desktop;
using Elvetix.Core.AdvancedRelationships.Mobile;
using Elvetix.Core.ObjectSerializer;
using Elvetix.Core.Utilities;
using Elvetix.Core.Vars;

namespace Elvetix.Core.AdvancedRelationships.ActionType
{
    /// <summary>
    /// Reads a field of the screen into a token: Misc1 the field key, Misc2 the token name (the
    /// field's name when empty).
    /// </summary>
    [AdvRelAction(AdvRelsActionType.GetDesktopField, "Get Field", "Gets the value of the specified field into a token.")]
    [DesktopAdvRelAction(AdvRelsDesktopScreenContexts.Any)]
    [SerializableObject]
    public class GetDesktopFieldAction : AdvRelAction
    {
        [SerializableProperty]
        public AdvRelsDesktopGetField Field
        {
            get { return string.IsNullOrEmpty(this.Misc1) ? null : new AdvRelsDesktopGetField(this.Misc1); }
            set { this.Misc1 = value == null ? null : value.ToStringKey(); }
        }

        [SerializableProperty]
        public string TokenName
        {
            get { return string.IsNullOrEmpty(this.Misc2) ? Convert.ToString(Field) : this.Misc2; }
            set { this.Misc2 = value; }
        }

        public override string[] TokenNames
        {
            get { return new[] { TokenName }; }
        }

        /// <summary>Stores the value the screen gave for the field.</summary>
        public void SetFieldValue(string value)
        {
            AddTokenValue(TokenName, value);
        }
    }

    /// <summary>Moves the focus to a field: Misc1 the field key, Misc2 how its text is selected.</summary>
    [AdvRelAction(AdvRelsActionType.FocusDesktopField, "Focus Field", "Sets the focus to the specified field.")]
    [DesktopAdvRelAction(AdvRelsDesktopScreenContexts.Any)]
    [SerializableObject]
    public class FocusDesktopFieldAction : AdvRelAction
    {
        public enum FocusFields
        {
            Asset,
            CurrentId,
            Status,
            ParentId,
            Carrier,
            ItemDescription,
            PermId,
            ItemVarStart,
            HistoryVarStart,
            RecipName,
            RecipSpeedCode,
            RecipVar
        }

        public enum SelectionType
        {
            SelectAll,
            Home,
            End
        }

        [SerializableProperty]
        public ElvetixField<FocusFields> Field
        {
            get { return string.IsNullOrEmpty(this.Misc1) ? null : new ElvetixField<FocusFields>(this.Misc1); }
            set { this.Misc1 = value == null ? null : value.ToStringKey(); }
        }

        [SerializableProperty]
        public SelectionType Selection
        {
            get { return string.IsNullOrEmpty(this.Misc2) ? SelectionType.SelectAll : (SelectionType)Convert.ToInt32(this.Misc2); }
            set { this.Misc2 = ((int)value).ToString(); }
        }
    }

    /// <summary>
    /// Runs a query on the server (Misc1) and takes the columns of its first row as tokens;
    /// Misc4 "1" stops the relationship when the query finds nothing.
    /// </summary>
    [AdvRelAction(AdvRelsActionType.GetValuesFromDb, "Get Values From Database", "Runs a query on the server and sets its columns as tokens.")]
    [DesktopAdvRelAction(AdvRelsDesktopScreenContexts.Any)]
    [MobileAdvRelAction(AdvRelsMobileScreenContexts.Any)]
    [SerializableObject]
    public class GetDbValueAction : AdvRelAction
    {
        [SerializableProperty]
        public string SqlQuery
        {
            get { return this.Misc1; }
            set { this.Misc1 = value; }
        }

        [SerializableProperty]
        public bool CancelRelationIfNoResults
        {
            get { return !string.IsNullOrEmpty(this.Misc4) && Convert2.ToBoolean(this.Misc4); }
            set { this.Misc4 = Convert.ToInt32(value).ToString(); }
        }

        public void SetQueryResults(DataTable results)
        {
            this.SetStateFromServer(results);
        }
    }

    /// <summary>Gives the current photo to assets: Misc1 which ones (a ValueAssignmentOptions number).</summary>
    [AdvRelAction(AdvRelsActionType.ApplyAssetPhoto, "Apply Asset Photo", "Applies the current photo to the asset or to the assets of the source asset.")]
    [DesktopAdvRelAction(AdvRelsDesktopScreenContexts.ManifestScreens)]
    [SerializableObject]
    public class ApplyAssetPhotoAction : AdvRelAction
    {
        [SerializableProperty]
        public ValueAssignmentOptions ApplyTo
        {
            get { return string.IsNullOrEmpty(this.Misc1) ? ValueAssignmentOptions.None : (ValueAssignmentOptions)Convert.ToInt32(this.Misc1); }
            set { this.Misc1 = ((int)value).ToString(); }
        }
    }

    /// <summary>
    /// Looks a recipient up on the server by a name that may be misspelt; the active asset's id
    /// and date go along as the tokens AssetID and AssetDate.
    /// </summary>
    [AdvRelAction(AdvRelsActionType.FuzzyRecipientNameLookupAction, "Fuzzy Recipient Name Lookup", "Finds the recipient whose name is closest to the given name.")]
    [DesktopAdvRelAction(AdvRelsDesktopScreenContexts.ManifestScreens)]
    [MobileAdvRelAction(AdvRelsMobileScreenContexts.ManifestScreens)]
    [SerializableObject]
    public class FuzzyRecipientNameLookupAction : AdvRelAction
    {
        public void SetAssetTokens(string assetId, DateTime date)
        {
            AddTokenValue("AssetID", assetId);
            AddTokenValue("AssetDate", date.ToString("yyyy-MM-dd HH:mm:ss", CultureInfo.InvariantCulture));
        }
    }

    /// <summary>Adds the current asset id to the manifest: Misc1 the decoding to apply (flags).</summary>
    [AdvRelAction(AdvRelsActionType.AddItemToManifest, "Add Item To Manifest", "Adds the current asset to the manifest.")]
    [DesktopAdvRelAction(AdvRelsDesktopScreenContexts.ManifestScreens)]
    [SerializableObject]
    public class AddItemToManifestAction : AdvRelAction
    {
        [Flags]
        public enum DecodeOptionTypes
        {
            None = 0,
            DecodeExtCarrier = 1 << 0,
            DecodePurolator = 1 << 1
        }

        [SerializableProperty]
        public DecodeOptionTypes DecodeOptions
        {
            get { return string.IsNullOrEmpty(this.Misc1) ? DecodeOptionTypes.None : (DecodeOptionTypes)Convert.ToInt32(this.Misc1); }
            set { this.Misc1 = ((int)value).ToString(); }
        }
    }

    /// <summary>
    /// Makes a random string of digits and capital letters into a token: Misc1 the token name,
    /// Misc2 the length (10 when empty), Misc3 and Misc4 a prefix and a suffix.
    /// </summary>
    [AdvRelAction(AdvRelsActionType.GenerateRandomString, "Generate Random String", "Generates a random string into a token.")]
    [DesktopAdvRelAction(AdvRelsDesktopScreenContexts.Any)]
    [MobileAdvRelAction(AdvRelsMobileScreenContexts.Any)]
    [SerializableObject]
    public class GenerateRandomStringAction : AdvRelAction
    {
        private const string CHARACTERS = "0123456789ABCDEFGHIJKLMNOPQRSTUVWXYZ";

        [SerializableProperty]
        public string TokenName
        {
            get { return this.Misc1; }
            set { this.Misc1 = value; }
        }

        [SerializableProperty]
        public int RandomLength
        {
            get { return string.IsNullOrEmpty(this.Misc2) ? 10 : Convert.ToInt32(this.Misc2); }
            set { this.Misc2 = value.ToString(); }
        }

        [SerializableProperty]
        public string Prefix
        {
            get { return this.Misc3; }
            set { this.Misc3 = value; }
        }

        [SerializableProperty]
        public string Suffix
        {
            get { return this.Misc4; }
            set { this.Misc4 = value; }
        }

        public string GenerateRandomString()
        {
            var bytes = new byte[RandomLength];
            using (var rng = RandomNumberGenerator.Create())
                rng.GetBytes(bytes);
            var sb = new StringBuilder(Prefix);
            foreach (byte b in bytes)
                sb.Append(CHARACTERS[b % CHARACTERS.Length]);
            sb.Append(Suffix);
            string value = sb.ToString();
            AddTokenValue(TokenName, value);
            return value;
        }
    }
}
