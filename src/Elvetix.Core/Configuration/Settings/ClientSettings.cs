/*
 * Exposes one client profile's configuration as typed properties, sorted into six groups by screen
 * or area. ClientSettings hands its constructor arguments (profile id, desktop setting
 * descriptions, a DataTable and three fixed names) to a keyed settings base, and each nested group
 * class keeps only a reference back to that parent. Group properties read and write through the
 * parent's indexer with a ClientSettingsKey, and the item-variable methods add a number as a
 * second index. The group wrappers are built lazily on first access and then reused, so all groups
 * share the parent's single store. A few getters add logic on top of the stored value: screen-name
 * and caption fallbacks, replacing "%clientname%" with the host name, and parsing tablet bounds
 * into a Rectangle.
 */
using Newtonsoft.Json;
using System;
using System.Configuration;
using System.Data;
using System.Drawing;
using System.Net;
using System.Text.RegularExpressions;
using Elvetix.Core.Configuration.Descriptions;
using Elvetix.Core.Configuration.Providers;

namespace Elvetix.Core.Configuration.Settings
{
	/// <summary>
	/// Typed front over the base's ClientSettingsKey-indexed store for one profile. The only state
	/// it adds is the six cached group wrappers; every value a wrapper exposes is fetched from, or
	/// written to, this object's indexer at the moment of the call.
	/// </summary>
	public class ClientSettings : ZenneRixSettingsBase<ClientSettingsKey>
	{
		/// <summary>
		/// Passes the profile id, the descriptions from
		/// SettingHelper.GetDesktopSettingDescriptions(), the client configuration table and three
		/// string literals straight to the base constructor, with no checks of its own. No group
		/// wrapper exists right after construction; each one is created the first time its property
		/// is read.
		/// </summary>
		public ClientSettings(int profileID, DataTable dtClientConfig) : base(profileID, SettingHelper.GetDesktopSettingDescriptions(), dtClientConfig, "Client_Setting", "Client_Value", "Setting_VarId") { }

		#region Setting Groups 

		/// <summary>
		/// Stays null until Main is first read. Nothing ever resets it, so once it is filled the
		/// same wrapper instance is returned for the lifetime of this ClientSettings.
		/// </summary>
		private MainClientSettings _mainSettings = null;
		public MainClientSettings Main
		{
			get
			{
				// The wrapper holds nothing but this parent reference, so caching it saves an
				// allocation per access rather than keeping state; a fresh instance would read and
				// write exactly the same values.
				if (_mainSettings == null) { _mainSettings = new MainClientSettings(this); }
				return _mainSettings;
			}
		}

		/// <summary>
		/// Cached Receive wrapper, filled on first access. It follows the same rule as
		/// _mainSettings: it is created at most once per ClientSettings and never cleared.
		/// </summary>
		private ReceiveClientSettings _receiveSettings = null;
		public ReceiveClientSettings Receive
		{
			get
			{
				// Same lazy pattern as Main. Callers may keep the returned wrapper, because it
				// reads through the parent on every access and never goes stale.
				if (_receiveSettings == null) { _receiveSettings = new ReceiveClientSettings(this); }
				return _receiveSettings;
			}
		}

		private SortClientSettings _sortSettings = null;
		[SettingsGroup]
		public SortClientSettings Sort
		{
			get
			{
				// Builds the Sort wrapper on the first read and returns the cached one after that.
				// Any number of callers share the one instance.
				if (_sortSettings == null) { _sortSettings = new SortClientSettings(this); }
				return _sortSettings;
			}
		}

		private ToDoClientSettings _todoSettings = null;
		[SettingsGroup]
		public ToDoClientSettings ToDo
		{
			get
			{
				// Lazily created To-Do wrapper. Like the others it is bound to this parent for
				// good, because its constructor stores the reference and never replaces it.
				if (_todoSettings == null) { _todoSettings = new ToDoClientSettings(this); }
				return _todoSettings;
			}
		}

		private DesignerClientSettings _designerSettings = null;
		[SettingsGroup]
		public DesignerClientSettings Designer
		{
			get
			{
				// Designer wrapper, made on demand. It exposes only four values, and all of them
				// forward to this parent's indexer.
				if (_designerSettings == null) { _designerSettings = new DesignerClientSettings(this); }
				return _designerSettings;
			}
		}

		private MiscClientSettings _miscSettings = null;
		[SettingsGroup]
		public MiscClientSettings Misc
		{
			get
			{
				// Misc wrapper, made on demand and cached. Its GetSignatureTopazTabletBounds
				// method reads through the wrapper's own property, which again goes through this
				// parent.
				if (_miscSettings == null) { _miscSettings = new MiscClientSettings(this); }
				return _miscSettings;
			}
		}

		#endregion

		#region Uncategorized

		/// <summary>
		/// Sort-screen view onto the parent store, and one of the three IClientPerScreenSettings
		/// groups. Most members forward to a Sort-specific key. Three getters (ScreenName,
		/// DefaultCurrentId, CurrentIdText) adjust the stored value before returning it, and the
		/// item-variable methods address the parent with a key plus a number.
		/// </summary>
		public class SortClientSettings : IClientPerScreenSettings
		{
			/// <summary>
			/// The wrapper's only field. Nothing is cached here, so each read returns whatever the
			/// parent indexer gives at that moment, including changes made through another wrapper
			/// or on the parent itself.
			/// </summary>
			private ClientSettings _parentSettings;

			/// <summary>
			/// Stores the reference without a null check. A null parent is accepted here and only
			/// fails with NullReferenceException on the first property access.
			/// </summary>
			public SortClientSettings(ClientSettings parentSettings)
			{
				_parentSettings = parentSettings;
			}

			/// <summary>
			/// This has only a Setting attribute and no ZenneRixSetting key or default. It
			/// still reads and writes MainDefaultSortStatus through the parent indexer.
			/// </summary>
			[System.Configuration.Setting]
			public string DefaultStatus
			{
				// A string cast lets a null stored value through unchanged. A stored object of
				// another type throws InvalidCastException at this cast.
				get { return (string)_parentSettings[ClientSettingsKey.MainDefaultSortStatus]; }
				set { _parentSettings[ClientSettingsKey.MainDefaultSortStatus] = value; }
			}

			/// <summary>
			/// The default is written as the text "1", yet the getter unboxes an int. The value
			/// must therefore already be a boxed int when it reaches this cast; a string or a null
			/// entry throws here.
			/// </summary>
			[ZenneRixSetting(ClientSettingsKey.PostSortLabelCopies)]
			[System.Configuration.DefaultSettingValue("1")]
			[System.Configuration.Setting]
			public int NumberOfLabelCopies
			{
				// Negative or zero counts are not rejected on either path; the setter stores any
				// int it is given.
				get { return (int)_parentSettings[ClientSettingsKey.PostSortLabelCopies]; }
				set { _parentSettings[ClientSettingsKey.PostSortLabelCopies] = value; }
			}

			/// <summary>
			/// Boolean members unbox straight to bool. A null entry from the indexer throws
			/// NullReferenceException, so each bool key needs a non-null value, and "false" in the
			/// attribute is only its text form.
			/// </summary>
			[ZenneRixSetting(ClientSettingsKey.PostSortLabelEnabled)]
			[System.Configuration.DefaultSettingValue("false")]
			[System.Configuration.Setting]
			public bool PrintLabelEnabled
			{
				get { return (bool)_parentSettings[ClientSettingsKey.PostSortLabelEnabled]; }
				set { _parentSettings[ClientSettingsKey.PostSortLabelEnabled] = value; }
			}

			/// <summary>
			/// The default here is an empty string rather than null. Both pass the string cast, and
			/// unlike ScreenName this getter applies no fallback, so callers must treat empty and
			/// null themselves.
			/// </summary>
			[ZenneRixSetting(ClientSettingsKey.PostSortLabelPrinter)]
			[System.Configuration.DefaultSettingValue("")]
			[System.Configuration.Setting]
			public string LabelPrinter
			{
				get { return (string)_parentSettings[ClientSettingsKey.PostSortLabelPrinter]; }
				set { _parentSettings[ClientSettingsKey.PostSortLabelPrinter] = value; }
			}

			/// <summary>
			/// Casting object to int? yields null for a null entry and the number for a boxed int.
			/// An unset label therefore stays distinct from label id 0, matching the null default.
			/// </summary>
			[ZenneRixSetting(ClientSettingsKey.PostSortLabelId)]
			[System.Configuration.DefaultSettingValue(null)]
			[System.Configuration.Setting]
			public int? LabelId
			{
				get { return (int?)_parentSettings[ClientSettingsKey.PostSortLabelId]; }
				set { _parentSettings[ClientSettingsKey.PostSortLabelId] = value; }
			}

			/// <summary>
			/// Header label id under a Sort-prefixed key. It follows the same nullable rules as
			/// LabelId, and it is independent of the Receive and To-Do header ids.
			/// </summary>
			[ZenneRixSetting(ClientSettingsKey.SortHeaderLabelId)]
			[System.Configuration.DefaultSettingValue(null)]
			[System.Configuration.Setting]
			public int? HeaderLabelId
			{
				get { return (int?)_parentSettings[ClientSettingsKey.SortHeaderLabelId]; }
				set { _parentSettings[ClientSettingsKey.SortHeaderLabelId] = value; }
			}

			/// <summary>
			/// Footer label id; null means no footer label is stored. A boxed value of any type
			/// other than int throws InvalidCastException at the int? cast.
			/// </summary>
			[ZenneRixSetting(ClientSettingsKey.SortFooterLabelId)]
			[System.Configuration.DefaultSettingValue(null)]
			[System.Configuration.Setting]
			public int? FooterLabelId
			{
				get { return (int?)_parentSettings[ClientSettingsKey.SortFooterLabelId]; }
				set { _parentSettings[ClientSettingsKey.SortFooterLabelId] = value; }
			}

			/// <summary>
			/// Declared int? even though it has a non-null default. The cast still admits null, so
			/// readers must handle a missing value despite the default.
			/// </summary>
			[ZenneRixSetting(ClientSettingsKey.RecipientFilterType)]
			[System.Configuration.DefaultSettingValue("14")]
			[System.Configuration.Setting]
			public int? RecipientFilterType
			{
				// Setting null is allowed and stored as is; a later read then returns null rather
				// than the attribute default.
				get { return (int?)_parentSettings[ClientSettingsKey.RecipientFilterType]; }
				set { _parentSettings[ClientSettingsKey.RecipientFilterType] = value; }
			}

			/// <summary>
			/// Stored as free text with a null default. The getter neither trims nor falls back, so
			/// null reaches the caller unchanged.
			/// </summary>
			[ZenneRixSetting(ClientSettingsKey.RecipientFilterInitialFocus)]
			[System.Configuration.DefaultSettingValue(null)]
			[System.Configuration.Setting]
			public string RecipientFilterInitialFocus
			{
				get { return (string)_parentSettings[ClientSettingsKey.RecipientFilterInitialFocus]; }
				set { _parentSettings[ClientSettingsKey.RecipientFilterInitialFocus] = value; }
			}

			/// <summary>
			/// Sort-only flag; neither Receive nor To-Do has a lazy-load member.
			/// </summary>
			[ZenneRixSetting(ClientSettingsKey.RecipientLazyLoadEnabled)]
			[System.Configuration.DefaultSettingValue("false")]
			[System.Configuration.Setting]
			public bool RecipientLazyLoadEnabled
			{
				get { return (bool)_parentSettings[ClientSettingsKey.RecipientLazyLoadEnabled]; }
				set { _parentSettings[ClientSettingsKey.RecipientLazyLoadEnabled] = value; }
			}

			/// <summary>
			/// Unboxing to the SortMode enum works for a boxed SortMode or a boxed value of its
			/// underlying integer type, and fails for strings. Sort defaults to 0 here, while the
			/// To-Do group's SortMode defaults to 1.
			/// </summary>
			[ZenneRixSetting(ClientSettingsKey.SortMode)]
			[System.Configuration.DefaultSettingValue("0")]
			[System.Configuration.Setting]
			public SortMode SortMode
			{
				get { return (SortMode)_parentSettings[ClientSettingsKey.SortMode]; }
				set { _parentSettings[ClientSettingsKey.SortMode] = value; }
			}

			/// <summary>
			/// Held as a string although its default is numeric text. The getter returns it as
			/// text, so any numeric meaning is applied by the reader, not here.
			/// </summary>
			[ZenneRixSetting(ClientSettingsKey.SortInitialFocusField)]
			[System.Configuration.DefaultSettingValue("1")]
			[System.Configuration.Setting]
			public string InitialFocusField
			{
				get { return (string)_parentSettings[ClientSettingsKey.SortInitialFocusField]; }
				set { _parentSettings[ClientSettingsKey.SortInitialFocusField] = value; }
			}

			/// <summary>
			/// Nullable layout id. A null result means no default layout is stored for Sort.
			/// </summary>
			[ZenneRixSetting(ClientSettingsKey.SortDefaultLayout)]
			[System.Configuration.DefaultSettingValue(null)]
			[System.Configuration.Setting]
			public int? DefaultScreenLayout
			{
				get { return (int?)_parentSettings[ClientSettingsKey.SortDefaultLayout]; }
				set { _parentSettings[ClientSettingsKey.SortDefaultLayout] = value; }
			}

			/// <summary>
			/// Defaults to true, unlike most flags in this group. The value still has to be a boxed
			/// bool when it reaches the getter.
			/// </summary>
			[ZenneRixSetting(ClientSettingsKey.SortApplyItemVarsToAll)]
			[System.Configuration.DefaultSettingValue("true")]
			[System.Configuration.Setting]
			public bool ApplyItemVarsToAllItems
			{
				get { return (bool)_parentSettings[ClientSettingsKey.SortApplyItemVarsToAll]; }
				set { _parentSettings[ClientSettingsKey.SortApplyItemVarsToAll] = value; }
			}

			/// <summary>
			/// Sort-specific lookup flag. Each per-screen group uses its own key for the same idea,
			/// so changing it here affects only Sort.
			/// </summary>
			[ZenneRixSetting(ClientSettingsKey.SortItemVarLookupEnabled)]
			[System.Configuration.DefaultSettingValue("false")]
			[System.Configuration.Setting]
			public bool LookupItemVarValuesEnabled
			{
				get { return (bool)_parentSettings[ClientSettingsKey.SortItemVarLookupEnabled]; }
				set { _parentSettings[ClientSettingsKey.SortItemVarLookupEnabled] = value; }
			}

			/// <summary>
			/// Enum read by unboxing, with "0" as the default text. A stored int of the underlying
			/// type unboxes cleanly even if no named member has that value.
			/// </summary>
			[ZenneRixSetting(ClientSettingsKey.SortCarrierRelRequirement)]
			[System.Configuration.DefaultSettingValue("0")]
			[System.Configuration.Setting]
			public CarrierRelRequirementType CarrierRelRequirement
			{
				get { return (CarrierRelRequirementType)_parentSettings[ClientSettingsKey.SortCarrierRelRequirement]; }
				set { _parentSettings[ClientSettingsKey.SortCarrierRelRequirement] = value; }
			}

			/// <summary>
			/// Boolean under a Sort-prefixed key. The same null-entry rule as the other bool
			/// members applies.
			/// </summary>
			[ZenneRixSetting(ClientSettingsKey.SortAssetAutoGenOnTabPress)]
			[System.Configuration.DefaultSettingValue("false")]
			[System.Configuration.Setting]
			public bool AutoGenerateAssetOnTabPress
			{
				get { return (bool)_parentSettings[ClientSettingsKey.SortAssetAutoGenOnTabPress]; }
				set { _parentSettings[ClientSettingsKey.SortAssetAutoGenOnTabPress] = value; }
			}

			/// <summary>
			/// Sort reads this from storage, but the To-Do group returns a fixed value instead.
			/// Code handling IClientPerScreenSettings cannot assume that a write always sticks.
			/// </summary>
			[ZenneRixSetting(ClientSettingsKey.SortProhibitAssets)]
			[System.Configuration.DefaultSettingValue("0")]
			[System.Configuration.Setting]
			public ProhibitAssetType ProhibitAssets
			{
				get { return (ProhibitAssetType)_parentSettings[ClientSettingsKey.SortProhibitAssets]; }
				set { _parentSettings[ClientSettingsKey.SortProhibitAssets] = value; }
			}

			/// <summary>
			/// Plain stored flag for Sort with a "false" default.
			/// </summary>
			[ZenneRixSetting(ClientSettingsKey.SortLookupDestination)]
			[System.Configuration.DefaultSettingValue("false")]
			[System.Configuration.Setting]
			public bool LookupDestinationEnabled
			{
				get { return (bool)_parentSettings[ClientSettingsKey.SortLookupDestination]; }
				set { _parentSettings[ClientSettingsKey.SortLookupDestination] = value; }
			}

			[ZenneRixSetting(ClientSettingsKey.SortScreenName)]
			[System.Configuration.DefaultSettingValue(null)]
			[System.Configuration.Setting]
			public string ScreenName
			{
				get
				{
					// Null and empty both fall back to "Sort", while a whitespace-only name is
					// returned as stored. Setting null or "" stores that value, yet readers keep
					// seeing "Sort".
					var screenName = (string)_parentSettings[ClientSettingsKey.SortScreenName];
					if (string.IsNullOrEmpty(screenName))
					{
						screenName = "Sort";
					}
					return screenName;
				}
				set { _parentSettings[ClientSettingsKey.SortScreenName] = value; }
			}

			[ZenneRixSetting(ClientSettingsKey.SortDefaultCurrentId)]
			[System.Configuration.DefaultSettingValue("%clientname%")]
			[System.Configuration.Setting]
			public string DefaultCurrentId
			{
				get
				{
					var val = (string)_parentSettings[ClientSettingsKey.SortDefaultCurrentId];
					// The placeholder matches ordinally and ignores case, so "%ClientName%" is
					// replaced too, but only when it is the whole value: "x%clientname%" comes
					// back unchanged. A null value falls through as null.
					if (string.Equals("%clientname%", val, StringComparison.OrdinalIgnoreCase))
					{
						// The host name is looked up on every read and never written back. A
						// caller that reads this property and then saves it stores the host name
						// instead of the placeholder.
						val = Dns.GetHostName();
					}
					return val;
				}
				// The setter stores the raw text, placeholder included. The substitution happens
				// only on the way out.
				set { _parentSettings[ClientSettingsKey.SortDefaultCurrentId] = value; }
			}

			[ZenneRixSetting(ClientSettingsKey.SortCurrentIdText)]
			[System.Configuration.DefaultSettingValue(null)]
			[System.Configuration.Setting]
			public string CurrentIdText
			{
				get
				{
					var val = (string)_parentSettings[ClientSettingsKey.SortCurrentIdText];
					// Null and empty both become "Location"; any other text, including spaces, is
					// returned unchanged.
					if (string.IsNullOrEmpty(val))
					{
						val = "Location";
					}
					return val;
				}
				set { _parentSettings[ClientSettingsKey.SortCurrentIdText] = value; }
			}

			/// <summary>
			/// Unboxed as int, so the stored entry must be a boxed int. A report format of 0 and a
			/// missing entry cannot both be represented, because a null entry throws.
			/// </summary>
			[ZenneRixSetting(ClientSettingsKey.SortManifestReportFormat)]
			[System.Configuration.DefaultSettingValue("5")]
			[System.Configuration.Setting]
			public int ManifestReportFormat
			{
				get { return (int)_parentSettings[ClientSettingsKey.SortManifestReportFormat]; }
				set { _parentSettings[ClientSettingsKey.SortManifestReportFormat] = value; }
			}

			/// <summary>
			/// Uses the parent's two-argument indexer, pairing the key with the item-variable
			/// number. No range check is made, so 0 or a negative number goes through to the parent
			/// as given.
			/// </summary>
			public string GetDefaultItemVarValue(int itemVarNum) { return (string)_parentSettings[ClientSettingsKey.SortItemVarDefaultValue, itemVarNum]; }
			public void SetDefaultItemVarValue(int itemVarNum, string value) { _parentSettings[ClientSettingsKey.SortItemVarDefaultValue, itemVarNum] = value; }

			/// <summary>
			/// Numbers of zero or below short-circuit to false without touching the parent. For
			/// example, GetRequiredItemVar(0) is false whatever is stored, while
			/// GetRequiredItemVar(3) unboxes the stored bool and throws if that entry is null.
			/// </summary>
			public bool GetRequiredItemVar(int itemVarNum) { return itemVarNum <= 0 ? false : (bool)_parentSettings[ClientSettingsKey.SortItemVarRequired, itemVarNum]; }
			/// <summary>
			/// Has no matching guard: a call with 0 still writes to the parent, yet
			/// GetRequiredItemVar(0) keeps returning false.
			/// </summary>
			public void SetRequiredItemVar(int itemVarNum, bool bRequired) { _parentSettings[ClientSettingsKey.SortItemVarRequired, itemVarNum] = bRequired; }

			[ZenneRixSetting(ClientSettingsKey.SortRecipHighlightRules)]
			[System.Configuration.DefaultSettingValue(null)]
			[System.Configuration.Setting]
			public string RecipientHighlightRules
			{
				// Rules text is passed through as an opaque string; this getter does no parsing or
				// validation.
				get { return (string)_parentSettings[ClientSettingsKey.SortRecipHighlightRules]; }
				set { _parentSettings[ClientSettingsKey.SortRecipHighlightRules] = value; }
			}

			[ZenneRixSetting(ClientSettingsKey.ParentIdEnabled_Sort)]
			[System.Configuration.DefaultSettingValue("false")]
			[System.Configuration.Setting]
			public bool ParentIdEnabled
			{
				// Each screen has its own ParentIdEnabled key (_Sort, _RecUpd, _ToDo), so the
				// three flags change independently.
				get { return (bool)_parentSettings[ClientSettingsKey.ParentIdEnabled_Sort]; }
				set { _parentSettings[ClientSettingsKey.ParentIdEnabled_Sort] = value; }
			}

			[ZenneRixSetting(ClientSettingsKey.ManifestReportsEnabled_Sort)]
			[System.Configuration.DefaultSettingValue("false")]
			[System.Configuration.Setting]
			public bool ManifestReportEnabled
			{
				// Sort-specific manifest switch. It works together with ManifestReportFormat and
				// AlternateManifestReportId, but the getter reads only this one key.
				get { return (bool)_parentSettings[ClientSettingsKey.ManifestReportsEnabled_Sort]; }
				set { _parentSettings[ClientSettingsKey.ManifestReportsEnabled_Sort] = value; }
			}

			[ZenneRixSetting(ClientSettingsKey.ManifestAlternateReportId_Sort)]
			[System.Configuration.DefaultSettingValue(null)]
			[System.Configuration.Setting]
			public int? AlternateManifestReportId
			{
				// Null means no alternate report id is stored; a boxed int gives the id.
				get { return (int?)_parentSettings[ClientSettingsKey.ManifestAlternateReportId_Sort]; }
				set { _parentSettings[ClientSettingsKey.ManifestAlternateReportId_Sort] = value; }
			}

			[ZenneRixSetting(ClientSettingsKey.SortStatusList)]
			[System.Configuration.DefaultSettingValue(null)]
			[System.Configuration.Setting]
			public int[] StatusIdList
			{
				// The array is cast straight from the parent's object and returned without
				// copying, so any changes a caller makes to its elements go to whatever array the
				// parent handed back. A null entry gives a null array, not an empty one.
				get { return (int[])_parentSettings[ClientSettingsKey.SortStatusList]; }
				set { _parentSettings[ClientSettingsKey.SortStatusList] = value; }
			}

			[ZenneRixSetting(ClientSettingsKey.SortSignatureRequired)]
			[System.Configuration.DefaultSettingValue("false")]
			[System.Configuration.Setting]
			public bool SignatureRequired
			{
				// Sort's own signature requirement, separate from Misc.SignatureEnabled, which is
				// a different key.
				get { return (bool)_parentSettings[ClientSettingsKey.SortSignatureRequired]; }
				set { _parentSettings[ClientSettingsKey.SortSignatureRequired] = value; }
			}

			[ZenneRixSetting(ClientSettingsKey.SortPhotoRequired)]
			[System.Configuration.DefaultSettingValue("false")]
			[System.Configuration.Setting]
			public bool PhotoRequired
			{
				get { return (bool)_parentSettings[ClientSettingsKey.SortPhotoRequired]; }
				set { _parentSettings[ClientSettingsKey.SortPhotoRequired] = value; }
			}

			[ZenneRixSetting(ClientSettingsKey.SortSingleItemModeEnabled)]
			[System.Configuration.DefaultSettingValue("false")]
			[System.Configuration.Setting]
			public bool SingleItemModeEnabled
			{
				// Stored and writable for Sort. The To-Do group returns a constant for the same
				// member.
				get { return (bool)_parentSettings[ClientSettingsKey.SortSingleItemModeEnabled]; }
				set { _parentSettings[ClientSettingsKey.SortSingleItemModeEnabled] = value; }
			}

			[ZenneRixSetting(ClientSettingsKey.SortPrintManifestSilentlyEnabled)]
			[System.Configuration.DefaultSettingValue("false")]
			[System.Configuration.Setting]
			public bool PrintManifestSilentlyEnabled
			{
				// Plain bool under a Sort key. The printer and copy count used with it are stored
				// under separate keys below.
				get { return (bool)_parentSettings[ClientSettingsKey.SortPrintManifestSilentlyEnabled]; }
				set { _parentSettings[ClientSettingsKey.SortPrintManifestSilentlyEnabled] = value; }
			}

			[ZenneRixSetting(ClientSettingsKey.SortManifestPrinterName)]
			[System.Configuration.DefaultSettingValue(null)]
			[System.Configuration.Setting]
			public string ManifestPrinterName
			{
				// Null default, and no fallback to LabelPrinter or any other printer setting is
				// applied here.
				get { return (string)_parentSettings[ClientSettingsKey.SortManifestPrinterName]; }
				set { _parentSettings[ClientSettingsKey.SortManifestPrinterName] = value; }
			}

			[ZenneRixSetting(ClientSettingsKey.SortPrintManifestCopies)]
			[System.Configuration.DefaultSettingValue("1")]
			[System.Configuration.Setting]
			public int PrintManifestCopies
			{
				// Unboxed as int with a "1" default text; any int, including zero or negative, is
				// stored by the setter.
				get { return (int)_parentSettings[ClientSettingsKey.SortPrintManifestCopies]; }
				set { _parentSettings[ClientSettingsKey.SortPrintManifestCopies] = value; }
			}
		}

		/// <summary>
		/// Receive-screen counterpart of SortClientSettings. It shares most members, but its keys
		/// are mostly RecUpd- or Receive-prefixed, it has LabelNormalEnabled, and it lacks the
		/// recipient-filter, SortMode and highlight-rule members. Its DefaultStatus carries a
		/// ZenneRixSetting attribute for MainDefaultReceiveStatus.
		/// </summary>
		public class ReceiveClientSettings : IClientPerScreenSettings
		{
			/// <summary>
			/// Sole field; every property below reads through it without caching.
			/// </summary>
			private ClientSettings _parentSettings;

			public ReceiveClientSettings(ClientSettings parentSettings)
			{
				_parentSettings = parentSettings;
			}

			[ZenneRixSetting(ClientSettingsKey.MainDefaultReceiveStatus)]
			[System.Configuration.DefaultSettingValue(null)]
			[System.Configuration.Setting]
			public string DefaultStatus
			{
				// Null default, string cast, no fallback. A stored non-string object throws
				// InvalidCastException.
				get { return (string)_parentSettings[ClientSettingsKey.MainDefaultReceiveStatus]; }
				set { _parentSettings[ClientSettingsKey.MainDefaultReceiveStatus] = value; }
			}

			[ZenneRixSetting(ClientSettingsKey.PostReceiveLabelEnabled)]
			[System.Configuration.DefaultSettingValue("false")]
			[System.Configuration.Setting]
			public bool PrintLabelEnabled
			{
				// Receive's post-label switch; it is separate from LabelNormalEnabled, and each
				// has its own key.
				get { return (bool)_parentSettings[ClientSettingsKey.PostReceiveLabelEnabled]; }
				set { _parentSettings[ClientSettingsKey.PostReceiveLabelEnabled] = value; }
			}

			[ZenneRixSetting(ClientSettingsKey.PostReceiveLabelId)]
			[System.Configuration.DefaultSettingValue(null)]
			[System.Configuration.Setting]
			public int? LabelId
			{
				// Nullable label id under PostReceiveLabelId; null means no label is stored.
				get { return (int?)_parentSettings[ClientSettingsKey.PostReceiveLabelId]; }
				set { _parentSettings[ClientSettingsKey.PostReceiveLabelId] = value; }
			}

			[ZenneRixSetting(ClientSettingsKey.RecUpdHeaderLabelId)]
			[System.Configuration.DefaultSettingValue(null)]
			[System.Configuration.Setting]
			public int? HeaderLabelId
			{
				// RecUpd-prefixed header label id, independent of the Sort and To-Do header ids.
				get { return (int?)_parentSettings[ClientSettingsKey.RecUpdHeaderLabelId]; }
				set { _parentSettings[ClientSettingsKey.RecUpdHeaderLabelId] = value; }
			}

			[ZenneRixSetting(ClientSettingsKey.RecUpdFooterLabelId)]
			[System.Configuration.DefaultSettingValue(null)]
			[System.Configuration.Setting]
			public int? FooterLabelId
			{
				get { return (int?)_parentSettings[ClientSettingsKey.RecUpdFooterLabelId]; }
				set { _parentSettings[ClientSettingsKey.RecUpdFooterLabelId] = value; }
			}

			[ZenneRixSetting(ClientSettingsKey.PostReceiveLabelNormalEnabled)]
			[System.Configuration.DefaultSettingValue("false")]
			[System.Configuration.Setting]
			public bool LabelNormalEnabled
			{
				// Present only in the Receive group. It is a boxed-bool read like the others, with
				// a "false" default.
				get { return (bool)_parentSettings[ClientSettingsKey.PostReceiveLabelNormalEnabled]; }
				set { _parentSettings[ClientSettingsKey.PostReceiveLabelNormalEnabled] = value; }
			}

			[ZenneRixSetting(ClientSettingsKey.PostReceiveLabelPrinter)]
			[System.Configuration.DefaultSettingValue("")]
			[System.Configuration.Setting]
			public string LabelPrinter
			{
				// Empty-string default, returned as stored; callers see "" rather than null until
				// something else is written.
				get { return (string)_parentSettings[ClientSettingsKey.PostReceiveLabelPrinter]; }
				set { _parentSettings[ClientSettingsKey.PostReceiveLabelPrinter] = value; }
			}

			[ZenneRixSetting(ClientSettingsKey.PostReceiveLabelCopies)]
			[System.Configuration.DefaultSettingValue("1")]
			[System.Configuration.Setting]
			public int NumberOfLabelCopies
			{
				// Copy count as an int. The attribute text "1" must be turned into a boxed int
				// before this unbox can succeed.
				get { return (int)_parentSettings[ClientSettingsKey.PostReceiveLabelCopies]; }
				set { _parentSettings[ClientSettingsKey.PostReceiveLabelCopies] = value; }
			}

			[ZenneRixSetting(ClientSettingsKey.ReceiveInitialFocusField)]
			[System.Configuration.DefaultSettingValue("1")]
			[System.Configuration.Setting]
			public string InitialFocusField
			{
				// Focus field held as text with a numeric-looking default, and returned unchanged.
				get { return (string)_parentSettings[ClientSettingsKey.ReceiveInitialFocusField]; }
				set { _parentSettings[ClientSettingsKey.ReceiveInitialFocusField] = value; }
			}

			[ZenneRixSetting(ClientSettingsKey.ReceiveDefaultLayout)]
			[System.Configuration.DefaultSettingValue(null)]
			[System.Configuration.Setting]
			public int? DefaultScreenLayout
			{
				// Nullable layout id for the Receive screen.
				get { return (int?)_parentSettings[ClientSettingsKey.ReceiveDefaultLayout]; }
				set { _parentSettings[ClientSettingsKey.ReceiveDefaultLayout] = value; }
			}

			[ZenneRixSetting(ClientSettingsKey.ReceiveApplyItemVarsToAll)]
			[System.Configuration.DefaultSettingValue("true")]
			[System.Configuration.Setting]
			public bool ApplyItemVarsToAllItems
			{
				// Defaults to true. The value is read from the Receive-specific key only.
				get { return (bool)_parentSettings[ClientSettingsKey.ReceiveApplyItemVarsToAll]; }
				set { _parentSettings[ClientSettingsKey.ReceiveApplyItemVarsToAll] = value; }
			}

			[ZenneRixSetting(ClientSettingsKey.ReceiveItemVarLookupEnabled)]
			[System.Configuration.DefaultSettingValue("false")]
			[System.Configuration.Setting]
			public bool LookupItemVarValuesEnabled
			{
				get { return (bool)_parentSettings[ClientSettingsKey.ReceiveItemVarLookupEnabled]; }
				set { _parentSettings[ClientSettingsKey.ReceiveItemVarLookupEnabled] = value; }
			}

			[ZenneRixSetting(ClientSettingsKey.RecUpdCarrierRelRequirement)]
			[System.Configuration.DefaultSettingValue("0")]
			[System.Configuration.Setting]
			public CarrierRelRequirementType CarrierRelRequirement
			{
				// Enum unboxed from a RecUpd key. A boxed value of the underlying integer type
				// also unboxes.
				get { return (CarrierRelRequirementType)_parentSettings[ClientSettingsKey.RecUpdCarrierRelRequirement]; }
				set { _parentSettings[ClientSettingsKey.RecUpdCarrierRelRequirement] = value; }
			}

			[ZenneRixSetting(ClientSettingsKey.RecUpdAssetAutoGenOnTabPress)]
			[System.Configuration.DefaultSettingValue("false")]
			[System.Configuration.Setting]
			public bool AutoGenerateAssetOnTabPress
			{
				// Receive flag, separate from the Sort and To-Do keys of the same name.
				get { return (bool)_parentSettings[ClientSettingsKey.RecUpdAssetAutoGenOnTabPress]; }
				set { _parentSettings[ClientSettingsKey.RecUpdAssetAutoGenOnTabPress] = value; }
			}

			[ZenneRixSetting(ClientSettingsKey.RecUpdProhibitAssets)]
			[System.Configuration.DefaultSettingValue("0")]
			[System.Configuration.Setting]
			public ProhibitAssetType ProhibitAssets
			{
				// Stored for Receive. A boxed int or a boxed ProhibitAssetType both unbox to the
				// enum.
				get { return (ProhibitAssetType)_parentSettings[ClientSettingsKey.RecUpdProhibitAssets]; }
				set { _parentSettings[ClientSettingsKey.RecUpdProhibitAssets] = value; }
			}

			[ZenneRixSetting(ClientSettingsKey.RecUpdCurrentIdText)]
			[System.Configuration.DefaultSettingValue(null)]
			[System.Configuration.Setting]
			public string CurrentIdText
			{
				get
				{
					// Same fallback as Sort: null or empty gives "Location".
					var val = (string)_parentSettings[ClientSettingsKey.RecUpdCurrentIdText];
					if (string.IsNullOrEmpty(val))
					{
						val = "Location";
					}
					return val;
				}
				set { _parentSettings[ClientSettingsKey.RecUpdCurrentIdText] = value; }
			}

			[ZenneRixSetting(ClientSettingsKey.ReceiveManifestReportFormat)]
			[System.Configuration.DefaultSettingValue("5")]
			[System.Configuration.Setting]
			public int ManifestReportFormat
			{
				// Receive's own report format, unboxed as int; a null entry throws.
				get { return (int)_parentSettings[ClientSettingsKey.ReceiveManifestReportFormat]; }
				set { _parentSettings[ClientSettingsKey.ReceiveManifestReportFormat] = value; }
			}

			/// <summary>
			/// Two-argument indexer lookup under the Receive item-var key. The number is not
			/// range-checked.
			/// </summary>
			public string GetDefaultItemVarValue(int itemVarNum) { return (string)_parentSettings[ClientSettingsKey.ReceiveItemVarDefaultValue, itemVarNum]; }
			public void SetDefaultItemVarValue(int itemVarNum, string value) { _parentSettings[ClientSettingsKey.ReceiveItemVarDefaultValue, itemVarNum] = value; }

			/// <summary>
			/// Receive keeps the same guard as Sort: numbers of 0 or below return false without
			/// reading the parent.
			/// </summary>
			public bool GetRequiredItemVar(int itemVarNum) { return itemVarNum <= 0 ? false : (bool)_parentSettings[ClientSettingsKey.ReceiveItemVarRequired, itemVarNum]; }
			/// <summary>
			/// Writes for any number, including those the getter never reads back.
			/// </summary>
			public void SetRequiredItemVar(int itemVarNum, bool bRequired) { _parentSettings[ClientSettingsKey.ReceiveItemVarRequired, itemVarNum] = bRequired; }

			[ZenneRixSetting(ClientSettingsKey.RecUpdLookupDestination)]
			[System.Configuration.DefaultSettingValue("false")]
			[System.Configuration.Setting]
			public bool LookupDestinationEnabled
			{
				// Stored bool under a RecUpd key, with a "false" default.
				get { return (bool)_parentSettings[ClientSettingsKey.RecUpdLookupDestination]; }
				set { _parentSettings[ClientSettingsKey.RecUpdLookupDestination] = value; }
			}

			[ZenneRixSetting(ClientSettingsKey.RecUpdScreenName)]
			[System.Configuration.DefaultSettingValue(null)]
			[System.Configuration.Setting]
			public string ScreenName
			{
				get
				{
					// Null or empty falls back to "Receive and Verify"; the stored value is left
					// as it is.
					var screenName = (string)_parentSettings[ClientSettingsKey.RecUpdScreenName];
					if (string.IsNullOrEmpty(screenName))
					{
						screenName = "Receive and Verify";
					}
					return screenName;
				}
				set { _parentSettings[ClientSettingsKey.RecUpdScreenName] = value; }
			}

			[ZenneRixSetting(ClientSettingsKey.RecUpdDefaultCurrentId)]
			[System.Configuration.DefaultSettingValue("%clientname%")]
			[System.Configuration.Setting]
			public string DefaultCurrentId
			{
				get
				{
					var val = (string)_parentSettings[ClientSettingsKey.RecUpdDefaultCurrentId];
					// Case-insensitive whole-value match on the placeholder; only an exact
					// "%clientname%" in any casing becomes the host name.
					if (string.Equals("%clientname%", val, StringComparison.OrdinalIgnoreCase))
					{
						// Resolved on each read from the machine's host name; nothing is saved.
						val = Dns.GetHostName();
					}
					return val;
				}
				// Stores the raw value, so the placeholder survives a save if it was set directly.
				set { _parentSettings[ClientSettingsKey.RecUpdDefaultCurrentId] = value; }
			}

			[ZenneRixSetting(ClientSettingsKey.ParentIdEnabled_RecUpd)]
			[System.Configuration.DefaultSettingValue("false")]
			[System.Configuration.Setting]
			public bool ParentIdEnabled
			{
				// Receive's own parent-id flag.
				get { return (bool)_parentSettings[ClientSettingsKey.ParentIdEnabled_RecUpd]; }
				set { _parentSettings[ClientSettingsKey.ParentIdEnabled_RecUpd] = value; }
			}

			[ZenneRixSetting(ClientSettingsKey.ManifestReportsEnabled_RecUpd)]
			[System.Configuration.DefaultSettingValue("false")]
			[System.Configuration.Setting]
			public bool ManifestReportEnabled
			{
				// Manifest switch for Receive.
				get { return (bool)_parentSettings[ClientSettingsKey.ManifestReportsEnabled_RecUpd]; }
				set { _parentSettings[ClientSettingsKey.ManifestReportsEnabled_RecUpd] = value; }
			}

			[ZenneRixSetting(ClientSettingsKey.ManifestAlternateReportId_RecUpd)]
			[System.Configuration.DefaultSettingValue(null)]
			[System.Configuration.Setting]
			public int? AlternateManifestReportId
			{
				// Nullable alternate report id; null when unset.
				get { return (int?)_parentSettings[ClientSettingsKey.ManifestAlternateReportId_RecUpd]; }
				set { _parentSettings[ClientSettingsKey.ManifestAlternateReportId_RecUpd] = value; }
			}

			[ZenneRixSetting(ClientSettingsKey.RecUpdStatusList)]
			[System.Configuration.DefaultSettingValue(null)]
			[System.Configuration.Setting]
			public int[] StatusIdList
			{
				// Array returned as the parent's object, not copied; null passes through.
				get { return (int[])_parentSettings[ClientSettingsKey.RecUpdStatusList]; }
				set { _parentSettings[ClientSettingsKey.RecUpdStatusList] = value; }
			}

			[ZenneRixSetting(ClientSettingsKey.RecUpdSignatureRequired)]
			[System.Configuration.DefaultSettingValue("false")]
			[System.Configuration.Setting]
			public bool SignatureRequired
			{
				get { return (bool)_parentSettings[ClientSettingsKey.RecUpdSignatureRequired]; }
				set { _parentSettings[ClientSettingsKey.RecUpdSignatureRequired] = value; }
			}

			[ZenneRixSetting(ClientSettingsKey.RecUpdPhotoRequired)]
			[System.Configuration.DefaultSettingValue("false")]
			[System.Configuration.Setting]
			public bool PhotoRequired
			{
				get { return (bool)_parentSettings[ClientSettingsKey.RecUpdPhotoRequired]; }
				set { _parentSettings[ClientSettingsKey.RecUpdPhotoRequired] = value; }
			}

			[ZenneRixSetting(ClientSettingsKey.ReceiveSingleItemModeEnabled)]
			[System.Configuration.DefaultSettingValue("false")]
			[System.Configuration.Setting]
			public bool SingleItemModeEnabled
			{
				// Stored for Receive, unlike the constant To-Do member.
				get { return (bool)_parentSettings[ClientSettingsKey.ReceiveSingleItemModeEnabled]; }
				set { _parentSettings[ClientSettingsKey.ReceiveSingleItemModeEnabled] = value; }
			}

			[ZenneRixSetting(ClientSettingsKey.RecUpdPrintManifestSilentlyEnabled)]
			[System.Configuration.DefaultSettingValue("false")]
			[System.Configuration.Setting]
			public bool PrintManifestSilentlyEnabled
			{
				// Silent manifest printing flag for Receive.
				get { return (bool)_parentSettings[ClientSettingsKey.RecUpdPrintManifestSilentlyEnabled]; }
				set { _parentSettings[ClientSettingsKey.RecUpdPrintManifestSilentlyEnabled] = value; }
			}

			[ZenneRixSetting(ClientSettingsKey.RecUpdManifestPrinterName)]
			[System.Configuration.DefaultSettingValue(null)]
			[System.Configuration.Setting]
			public string ManifestPrinterName
			{
				// Printer name with a null default and no fallback.
				get { return (string)_parentSettings[ClientSettingsKey.RecUpdManifestPrinterName]; }
				set { _parentSettings[ClientSettingsKey.RecUpdManifestPrinterName] = value; }
			}

			[ZenneRixSetting(ClientSettingsKey.RecUpdPrintManifestCopies)]
			[System.Configuration.DefaultSettingValue("1")]
			[System.Configuration.Setting]
			public int PrintManifestCopies
			{
				// Copy count unboxed as int.
				get { return (int)_parentSettings[ClientSettingsKey.RecUpdPrintManifestCopies]; }
				set { _parentSettings[ClientSettingsKey.RecUpdPrintManifestCopies] = value; }
			}
		}

		/// <summary>
		/// To-Do screen group, the third IClientPerScreenSettings implementation. Besides stored
		/// keys it has two members that never reach the parent, ProhibitAssets and
		/// SingleItemModeEnabled. Unlike Sort and Receive, its item-variable "required" getter has
		/// no guard on the number, and it adds view columns, alert and not-found behaviour, plus an
		/// add-to-manifest switch.
		/// </summary>
		public class ToDoClientSettings : IClientPerScreenSettings
		{
			private ClientSettings _parentSettings;

			public ToDoClientSettings(ClientSettings parentSettings)
			{
				_parentSettings = parentSettings;
			}

			[ZenneRixSetting(ClientSettingsKey.ToDoViewColumns)]
			[System.Configuration.DefaultSettingValue(null)]
			[System.Configuration.Setting]
			public string[] ViewColumns
			{
				// Cast to string[] with no copy; a null entry yields null. A stored single string
				// instead of an array throws InvalidCastException.
				get { return (string[])_parentSettings[ClientSettingsKey.ToDoViewColumns]; }
				set { _parentSettings[ClientSettingsKey.ToDoViewColumns] = value; }
			}

			[ZenneRixSetting(ClientSettingsKey.ToDoAssetNotInToDoListAction)]
			[System.Configuration.DefaultSettingValue("0")]
			[System.Configuration.Setting]
			public ToDoItemNotFoundAction AssetNotInToDoListAction
			{
				// Enum for the not-found action, unboxed with a "0" default text.
				get { return (ToDoItemNotFoundAction)_parentSettings[ClientSettingsKey.ToDoAssetNotInToDoListAction]; }
				set { _parentSettings[ClientSettingsKey.ToDoAssetNotInToDoListAction] = value; }
			}

			[ZenneRixSetting(ClientSettingsKey.ToDoAlertType)]
			[System.Configuration.DefaultSettingValue("0")]
			[System.Configuration.Setting]
			public AlertType AlertType
			{
				// AlertType unboxed the same way; 0 is the default value.
				get { return (AlertType)_parentSettings[ClientSettingsKey.ToDoAlertType]; }
				set { _parentSettings[ClientSettingsKey.ToDoAlertType] = value; }
			}

			[ZenneRixSetting(ClientSettingsKey.ToDoPrinterName)]
			[System.Configuration.DefaultSettingValue(null)]
			[System.Configuration.Setting]
			public string PrinterName
			{
				// Printer name with a null default.
				get { return (string)_parentSettings[ClientSettingsKey.ToDoPrinterName]; }
				set { _parentSettings[ClientSettingsKey.ToDoPrinterName] = value; }
			}

			[ZenneRixSetting(ClientSettingsKey.ToDoSearchLookupField)]
			[System.Configuration.DefaultSettingValue(null)]
			[System.Configuration.Setting]
			public string SearchLookupField
			{
				// Lookup field name kept as text; null when unset.
				get { return (string)_parentSettings[ClientSettingsKey.ToDoSearchLookupField]; }
				set { _parentSettings[ClientSettingsKey.ToDoSearchLookupField] = value; }
			}

			/// <summary>
			/// Its default is written "True" with a capital letter, unlike the other boolean
			/// defaults, but the getter still needs a boxed bool.
			/// </summary>
			[ZenneRixSetting(ClientSettingsKey.ToDoEnabled)]
			[System.Configuration.DefaultSettingValue("True")]
			[System.Configuration.Setting]
			public bool Enabled
			{
				// Defaults on, so To-Do is active unless the stored value says otherwise.
				get { return (bool)_parentSettings[ClientSettingsKey.ToDoEnabled]; }
				set { _parentSettings[ClientSettingsKey.ToDoEnabled] = value; }
			}

			[ZenneRixSetting(ClientSettingsKey.PostToDoLabelCopies)]
			[System.Configuration.DefaultSettingValue("1")]
			[System.Configuration.Setting]
			public int NumberOfLabelCopies
			{
				get { return (int)_parentSettings[ClientSettingsKey.PostToDoLabelCopies]; }
				// Copy count under a PostToDo key, separate from the Sort and Receive counts.
				set { _parentSettings[ClientSettingsKey.PostToDoLabelCopies] = value; }
			}

			[ZenneRixSetting(ClientSettingsKey.PostToDoLabelEnabled)]
			[System.Configuration.DefaultSettingValue("false")]
			[System.Configuration.Setting]
			public bool PrintLabelEnabled
			{
				get { return (bool)_parentSettings[ClientSettingsKey.PostToDoLabelEnabled]; }
				set { _parentSettings[ClientSettingsKey.PostToDoLabelEnabled] = value; }
			}

			[ZenneRixSetting(ClientSettingsKey.PostToDoLabelPrinter)]
			[System.Configuration.DefaultSettingValue("")]
			[System.Configuration.Setting]
			public string LabelPrinter
			{
				// Empty-string default returned as stored.
				get { return (string)_parentSettings[ClientSettingsKey.PostToDoLabelPrinter]; }
				set { _parentSettings[ClientSettingsKey.PostToDoLabelPrinter] = value; }
			}

			[ZenneRixSetting(ClientSettingsKey.PostToDoLabelId)]
			[System.Configuration.DefaultSettingValue(null)]
			[System.Configuration.Setting]
			public int? LabelId
			{
				// Nullable label id for To-Do.
				get { return (int?)_parentSettings[ClientSettingsKey.PostToDoLabelId]; }
				set { _parentSettings[ClientSettingsKey.PostToDoLabelId] = value; }
			}

			[ZenneRixSetting(ClientSettingsKey.ToDoHeaderLabelId)]
			[System.Configuration.DefaultSettingValue(null)]
			[System.Configuration.Setting]
			public int? HeaderLabelId
			{
				// To-Do header label id; null when unset.
				get { return (int?)_parentSettings[ClientSettingsKey.ToDoHeaderLabelId]; }
				set { _parentSettings[ClientSettingsKey.ToDoHeaderLabelId] = value; }
			}

			[ZenneRixSetting(ClientSettingsKey.ToDoFooterLabelId)]
			[System.Configuration.DefaultSettingValue(null)]
			[System.Configuration.Setting]
			public int? FooterLabelId
			{
				// To-Do footer label id; null when unset.
				get { return (int?)_parentSettings[ClientSettingsKey.ToDoFooterLabelId]; }
				set { _parentSettings[ClientSettingsKey.ToDoFooterLabelId] = value; }
			}

			[ZenneRixSetting(ClientSettingsKey.ToDoSortMode)]
			[System.Configuration.DefaultSettingValue("1")]
			[System.Configuration.Setting]
			public SortMode SortMode
			{
				// Defaults to 1 here, whereas Sort's SortMode defaults to 0.
				get { return (SortMode)_parentSettings[ClientSettingsKey.ToDoSortMode]; }
				set { _parentSettings[ClientSettingsKey.ToDoSortMode] = value; }
			}

			[ZenneRixSetting(ClientSettingsKey.ToDoDefaultLayout)]
			[System.Configuration.DefaultSettingValue(null)]
			[System.Configuration.Setting]
			public int? DefaultScreenLayout
			{
				// Nullable default layout for To-Do.
				get { return (int?)_parentSettings[ClientSettingsKey.ToDoDefaultLayout]; }
				set { _parentSettings[ClientSettingsKey.ToDoDefaultLayout] = value; }
			}

			[ZenneRixSetting(ClientSettingsKey.ToDoDefaultStatus)]
			[System.Configuration.DefaultSettingValue(null)]
			[System.Configuration.Setting]
			public string DefaultStatus
			{
				get { return (string)_parentSettings[ClientSettingsKey.ToDoDefaultStatus]; }
				set { _parentSettings[ClientSettingsKey.ToDoDefaultStatus] = value; }
			}

			[ZenneRixSetting(ClientSettingsKey.ToDoInitialFocusField)]
			[System.Configuration.DefaultSettingValue("1")]
			[System.Configuration.Setting]
			public string InitialFocusField
			{
				// Focus field as text with a "1" default.
				get { return (string)_parentSettings[ClientSettingsKey.ToDoInitialFocusField]; }
				set { _parentSettings[ClientSettingsKey.ToDoInitialFocusField] = value; }
			}

			[ZenneRixSetting(ClientSettingsKey.ToDoApplyItemVarsToAll)]
			[System.Configuration.DefaultSettingValue("true")]
			[System.Configuration.Setting]
			public bool ApplyItemVarsToAllItems
			{
				// Defaults to true for To-Do as well.
				get { return (bool)_parentSettings[ClientSettingsKey.ToDoApplyItemVarsToAll]; }
				set { _parentSettings[ClientSettingsKey.ToDoApplyItemVarsToAll] = value; }
			}

			[ZenneRixSetting(ClientSettingsKey.ToDoItemVarLookupEnabled)]
			[System.Configuration.DefaultSettingValue("false")]
			[System.Configuration.Setting]
			public bool LookupItemVarValuesEnabled
			{
				// To-Do's own lookup flag.
				get { return (bool)_parentSettings[ClientSettingsKey.ToDoItemVarLookupEnabled]; }
				set { _parentSettings[ClientSettingsKey.ToDoItemVarLookupEnabled] = value; }
			}

			[ZenneRixSetting(ClientSettingsKey.ToDoCarrierRelRequirement)]
			[System.Configuration.DefaultSettingValue("0")]
			[System.Configuration.Setting]
			public CarrierRelRequirementType CarrierRelRequirement
			{
				// Enum under a To-Do key.
				get { return (CarrierRelRequirementType)_parentSettings[ClientSettingsKey.ToDoCarrierRelRequirement]; }
				set { _parentSettings[ClientSettingsKey.ToDoCarrierRelRequirement] = value; }
			}

			[ZenneRixSetting(ClientSettingsKey.ToDoAssetAutoGenOnTabPress)]
			[System.Configuration.DefaultSettingValue("false")]
			[System.Configuration.Setting]
			public bool AutoGenerateAssetOnTabPress
			{
				// To-Do flag with a "false" default.
				get { return (bool)_parentSettings[ClientSettingsKey.ToDoAssetAutoGenOnTabPress]; }
				set { _parentSettings[ClientSettingsKey.ToDoAssetAutoGenOnTabPress] = value; }
			}

			/// <summary>
			/// Has no setting attributes and no key. Reads always give ProhibitAssetType.None and
			/// the empty setter discards assignments, so To-Do never prohibits assets whatever
			/// value is assigned.
			/// </summary>
			public ProhibitAssetType ProhibitAssets
			{
				get { return ProhibitAssetType.None; }
				set { }
			}

			[ZenneRixSetting(ClientSettingsKey.ToDoLookupDestination)]
			[System.Configuration.DefaultSettingValue("false")]
			[System.Configuration.Setting]
			public bool LookupDestinationEnabled
			{
				// Stored flag for To-Do.
				get { return (bool)_parentSettings[ClientSettingsKey.ToDoLookupDestination]; }
				set { _parentSettings[ClientSettingsKey.ToDoLookupDestination] = value; }
			}

			[ZenneRixSetting(ClientSettingsKey.ToDoScreenName)]
			[System.Configuration.DefaultSettingValue(null)]
			[System.Configuration.Setting]
			public string ScreenName
			{
				get
				{
					var screenName = (string)_parentSettings[ClientSettingsKey.ToDoScreenName];
					// Null or empty falls back to "To-Do".
					if (string.IsNullOrEmpty(screenName))
					{
						screenName = "To-Do";
					}
					return screenName;
				}
				set { _parentSettings[ClientSettingsKey.ToDoScreenName] = value; }
			}

			[ZenneRixSetting(ClientSettingsKey.ToDoDefaultCurrentId)]
			[System.Configuration.DefaultSettingValue("%clientname%")]
			[System.Configuration.Setting]
			public string DefaultCurrentId
			{
				get
				{
					var val = (string)_parentSettings[ClientSettingsKey.ToDoDefaultCurrentId];
					// Same ordinal, case-insensitive whole-value placeholder check as the other
					// groups.
					if (string.Equals("%clientname%", val, StringComparison.OrdinalIgnoreCase))
					{
						// Host name resolved per read and never persisted.
						val = Dns.GetHostName();
					}
					return val;
				}
				set { _parentSettings[ClientSettingsKey.ToDoDefaultCurrentId] = value; }
			}

			[ZenneRixSetting(ClientSettingsKey.ToDoCurrentIdText)]
			[System.Configuration.DefaultSettingValue(null)]
			[System.Configuration.Setting]
			public string CurrentIdText
			{
				get
				{
					var val = (string)_parentSettings[ClientSettingsKey.ToDoCurrentIdText];
					// Null or empty becomes "Location".
					if (string.IsNullOrEmpty(val))
					{
						val = "Location";
					}
					return val;
				}
				set { _parentSettings[ClientSettingsKey.ToDoCurrentIdText] = value; }
			}

			[ZenneRixSetting(ClientSettingsKey.ParentIdEnabled_ToDo)]
			[System.Configuration.DefaultSettingValue("false")]
			[System.Configuration.Setting]
			public bool ParentIdEnabled
			{
				// To-Do parent-id flag under its own key.
				get { return (bool)_parentSettings[ClientSettingsKey.ParentIdEnabled_ToDo]; }
				set { _parentSettings[ClientSettingsKey.ParentIdEnabled_ToDo] = value; }
			}

			[ZenneRixSetting(ClientSettingsKey.ToDoManifestReportFormat)]
			[System.Configuration.DefaultSettingValue("5")]
			[System.Configuration.Setting]
			public int ManifestReportFormat
			{
				// Report format unboxed as int.
				get { return (int)_parentSettings[ClientSettingsKey.ToDoManifestReportFormat]; }
				set { _parentSettings[ClientSettingsKey.ToDoManifestReportFormat] = value; }
			}

			/// <summary>
			/// Uses the two-argument indexer with the To-Do item-var key; the number is not
			/// range-checked.
			/// </summary>
			public string GetDefaultItemVarValue(int itemVarNum) { return (string)_parentSettings[ClientSettingsKey.ToDoItemVarDefaultValue, itemVarNum]; }
			public void SetDefaultItemVarValue(int itemVarNum, string value) { _parentSettings[ClientSettingsKey.ToDoItemVarDefaultValue, itemVarNum] = value; }

			/// <summary>
			/// Unlike the Sort and Receive versions, there is no check for itemVarNum &lt;= 0:
			/// every number, including 0, reaches the parent, and the result is unboxed as bool, so
			/// a null entry throws NullReferenceException.
			/// </summary>
			public bool GetRequiredItemVar(int itemVarNum) { return (bool)_parentSettings[ClientSettingsKey.ToDoItemVarRequired, itemVarNum]; }
			/// <summary>
			/// Writes for any number; the getter reads back the same entry.
			/// </summary>
			public void SetRequiredItemVar(int itemVarNum, bool bRequired) { _parentSettings[ClientSettingsKey.ToDoItemVarRequired, itemVarNum] = bRequired; }

			[ZenneRixSetting(ClientSettingsKey.ManifestReportsEnabled_ToDo)]
			[System.Configuration.DefaultSettingValue("false")]
			[System.Configuration.Setting]
			public bool ManifestReportEnabled
			{
				// Manifest switch for To-Do.
				get { return (bool)_parentSettings[ClientSettingsKey.ManifestReportsEnabled_ToDo]; }
				set { _parentSettings[ClientSettingsKey.ManifestReportsEnabled_ToDo] = value; }
			}

			[ZenneRixSetting(ClientSettingsKey.ManifestAlternateReportId_ToDo)]
			[System.Configuration.DefaultSettingValue(null)]
			[System.Configuration.Setting]
			public int? AlternateManifestReportId
			{
				// Nullable alternate manifest report id.
				get { return (int?)_parentSettings[ClientSettingsKey.ManifestAlternateReportId_ToDo]; }
				set { _parentSettings[ClientSettingsKey.ManifestAlternateReportId_ToDo] = value; }
			}

			[ZenneRixSetting(ClientSettingsKey.ToDoStatusList)]
			[System.Configuration.DefaultSettingValue(null)]
			[System.Configuration.Setting]
			public int[] StatusIdList
			{
				// Array passed through uncopied; null when unset.
				get { return (int[])_parentSettings[ClientSettingsKey.ToDoStatusList]; }
				set { _parentSettings[ClientSettingsKey.ToDoStatusList] = value; }
			}

			[ZenneRixSetting(ClientSettingsKey.ToDoSignatureRequired)]
			[System.Configuration.DefaultSettingValue("false")]
			[System.Configuration.Setting]
			public bool SignatureRequired
			{
				// Signature requirement for To-Do.
				get { return (bool)_parentSettings[ClientSettingsKey.ToDoSignatureRequired]; }
				set { _parentSettings[ClientSettingsKey.ToDoSignatureRequired] = value; }
			}

			[ZenneRixSetting(ClientSettingsKey.ToDoPhotoRequired)]
			[System.Configuration.DefaultSettingValue("false")]
			[System.Configuration.Setting]
			public bool PhotoRequired
			{
				// Photo requirement for To-Do.
				get { return (bool)_parentSettings[ClientSettingsKey.ToDoPhotoRequired]; }
				set { _parentSettings[ClientSettingsKey.ToDoPhotoRequired] = value; }
			}

			/// <summary>
			/// This carries default and Setting attributes but no ZenneRixSetting key. The
			/// getter is fixed to false and the setter ignores writes, so single-item mode never
			/// turns on for To-Do.
			/// </summary>
			[System.Configuration.DefaultSettingValue("false")]
			[System.Configuration.Setting]
			public bool SingleItemModeEnabled
			{
				get { return false; }
				set { }
			}

			[ZenneRixSetting(ClientSettingsKey.ToDoPrintManifestSilentlyEnabled)]
			[System.Configuration.DefaultSettingValue("false")]
			[System.Configuration.Setting]
			public bool PrintManifestSilentlyEnabled
			{
				// Silent manifest flag for To-Do.
				get { return (bool)_parentSettings[ClientSettingsKey.ToDoPrintManifestSilentlyEnabled]; }
				set { _parentSettings[ClientSettingsKey.ToDoPrintManifestSilentlyEnabled] = value; }
			}

			[ZenneRixSetting(ClientSettingsKey.ToDoManifestPrinterName)]
			[System.Configuration.DefaultSettingValue(null)]
			[System.Configuration.Setting]
			public string ManifestPrinterName
			{
				// Manifest printer name, null by default.
				get { return (string)_parentSettings[ClientSettingsKey.ToDoManifestPrinterName]; }
				set { _parentSettings[ClientSettingsKey.ToDoManifestPrinterName] = value; }
			}

			[ZenneRixSetting(ClientSettingsKey.ToDoPrintManifestCopies)]
			[System.Configuration.DefaultSettingValue("1")]
			[System.Configuration.Setting]
			public int PrintManifestCopies
			{
				// Copy count unboxed as int.
				get { return (int)_parentSettings[ClientSettingsKey.ToDoPrintManifestCopies]; }
				set { _parentSettings[ClientSettingsKey.ToDoPrintManifestCopies] = value; }
			}

			[ZenneRixSetting(ClientSettingsKey.ToDoAllowAddToManifestEnabled)]
			[System.Configuration.DefaultSettingValue("true")]
			[System.Configuration.Setting]
			public bool ToDoAllowAddToManifestEnabled
			{
				// Defaults to true; this member exists only in the To-Do group.
				get { return (bool)_parentSettings[ClientSettingsKey.ToDoAllowAddToManifestEnabled]; }
				set { _parentSettings[ClientSettingsKey.ToDoAllowAddToManifestEnabled] = value; }
			}
		}

		/// <summary>
		/// Profile-wide settings that are not tied to one screen; this class does not implement
		/// IClientPerScreenSettings. Three members, TouchMode, FullScreenModeEnabled and
		/// PoPromptWhenNoItemsReceived, carry no DefaultSettingValue, so no attribute default is
		/// declared for them.
		/// </summary>
		public class MainClientSettings
		{
			/// <summary>
			/// The only field. Nothing is cached, so each property access is a fresh indexer call
			/// on the parent.
			/// </summary>
			private ClientSettings _parentSettings;

			public MainClientSettings(ClientSettings parentSettings)
			{
				_parentSettings = parentSettings;
			}

			/// <summary>
			/// Screen name as text, with "Receive" as the default. No check ties it to a known
			/// screen.
			/// </summary>
			[ZenneRixSetting(ClientSettingsKey.MainDefaultScreen)]
			[System.Configuration.DefaultSettingValue("Receive")]
			[System.Configuration.Setting]
			public string DefaultScreen
			{
				get { return (string)_parentSettings[ClientSettingsKey.MainDefaultScreen]; }
				set { _parentSettings[ClientSettingsKey.MainDefaultScreen] = value; }
			}

			/// <summary>
			/// Shortcut kept as text; turning it into a key is up to the reader.
			/// </summary>
			[ZenneRixSetting(ClientSettingsKey.MainSubmitShortcut)]
			[System.Configuration.DefaultSettingValue("F5")]
			[System.Configuration.Setting]
			public string SubmitShortcut
			{
				get { return (string)_parentSettings[ClientSettingsKey.MainSubmitShortcut]; }
				set { _parentSettings[ClientSettingsKey.MainSubmitShortcut] = value; }
			}

			/// <summary>
			/// Plain bool with a "false" default.
			/// </summary>
			[ZenneRixSetting(ClientSettingsKey.MainCarrierEnabled)]
			[System.Configuration.DefaultSettingValue("false")]
			[System.Configuration.Setting]
			public bool CarrierEnabled
			{
				get { return (bool)_parentSettings[ClientSettingsKey.MainCarrierEnabled]; }
				set { _parentSettings[ClientSettingsKey.MainCarrierEnabled] = value; }
			}

			/// <summary>
			/// The property name differs from its key, MainShowNullHistoryVarEnabled; the key, not
			/// the name, decides what is stored.
			/// </summary>
			[ZenneRixSetting(ClientSettingsKey.MainShowNullHistoryVarEnabled)]
			[System.Configuration.DefaultSettingValue("false")]
			[System.Configuration.Setting]
			public bool ShowDisabledHistoryVars
			{
				get { return (bool)_parentSettings[ClientSettingsKey.MainShowNullHistoryVarEnabled]; }
				set { _parentSettings[ClientSettingsKey.MainShowNullHistoryVarEnabled] = value; }
			}

			/// <summary>
			/// Maps to MainShowNulItemVarEnabled, spelled as the key stands.
			/// </summary>
			[ZenneRixSetting(ClientSettingsKey.MainShowNulItemVarEnabled)]
			[System.Configuration.DefaultSettingValue("false")]
			[System.Configuration.Setting]
			public bool ShowDisabledItemVars
			{
				get { return (bool)_parentSettings[ClientSettingsKey.MainShowNulItemVarEnabled]; }
				set { _parentSettings[ClientSettingsKey.MainShowNulItemVarEnabled] = value; }
			}

			/// <summary>
			/// Defaults to true, like the menu and font flags below.
			/// </summary>
			[ZenneRixSetting(ClientSettingsKey.MainLargeIconToolbar)]
			[System.Configuration.DefaultSettingValue("true")]
			[System.Configuration.Setting]
			public bool LargeIconToolbarEnabled
			{
				get { return (bool)_parentSettings[ClientSettingsKey.MainLargeIconToolbar]; }
				set { _parentSettings[ClientSettingsKey.MainLargeIconToolbar] = value; }
			}

			[ZenneRixSetting(ClientSettingsKey.MainLargeIconMenu)]
			[System.Configuration.DefaultSettingValue("true")]
			[System.Configuration.Setting]
			public bool LargeIconMenuEnabled
			{
				get { return (bool)_parentSettings[ClientSettingsKey.MainLargeIconMenu]; }
				set { _parentSettings[ClientSettingsKey.MainLargeIconMenu] = value; }
			}

			[ZenneRixSetting(ClientSettingsKey.MainLargeFontEnabled)]
			[System.Configuration.DefaultSettingValue("true")]
			[System.Configuration.Setting]
			public bool LargeFontEnabled
			{
				get { return (bool)_parentSettings[ClientSettingsKey.MainLargeFontEnabled]; }
				set { _parentSettings[ClientSettingsKey.MainLargeFontEnabled] = value; }
			}

			/// <summary>
			/// Has no DefaultSettingValue, so the getter relies entirely on the parent holding a
			/// value for this key.
			/// </summary>
			[ZenneRixSetting(ClientSettingsKey.TouchMode)]
			[System.Configuration.Setting]
			public DefaultableBoolean TouchMode
			{
				// The unbox to DefaultableBoolean succeeds for a boxed enum or a boxed value of
				// its underlying integer type. A null entry throws NullReferenceException.
				get { return (DefaultableBoolean)_parentSettings[ClientSettingsKey.TouchMode]; }
				// Stores the enum's integer value as an int rather than the enum itself; the
				// getter turns that boxed int back into DefaultableBoolean when it unboxes.
				set { _parentSettings[ClientSettingsKey.TouchMode] = (int)value; }
			}

			[ZenneRixSetting(ClientSettingsKey.AssetPrefix)]
			[System.Configuration.DefaultSettingValue("brivobex")]
			[System.Configuration.Setting]
			public string AssetPrefix
			{
				// Prefix text returned as stored, with no fallback.
				get { return (string)_parentSettings[ClientSettingsKey.AssetPrefix]; }
				set { _parentSettings[ClientSettingsKey.AssetPrefix] = value; }
			}

			[ZenneRixSetting(ClientSettingsKey.AssetUniqueGenerationMethod)]
			[System.Configuration.DefaultSettingValue("0")]
			[System.Configuration.Setting]
			public int UniqueAssetGenerationMethod
			{
				// Generation method as a raw int; the values are not checked here.
				get { return (int)_parentSettings[ClientSettingsKey.AssetUniqueGenerationMethod]; }
				set { _parentSettings[ClientSettingsKey.AssetUniqueGenerationMethod] = value; }
			}

			[ZenneRixSetting(ClientSettingsKey.AssetUniqueLength)]
			[System.Configuration.DefaultSettingValue("12")]
			[System.Configuration.Setting]
			public int UniqueAssetLength
			{
				// Length as an int with a "12" default; any int, including zero or negative, is
				// stored by the setter.
				get { return (int)_parentSettings[ClientSettingsKey.AssetUniqueLength]; }
				set { _parentSettings[ClientSettingsKey.AssetUniqueLength] = value; }
			}

			[ZenneRixSetting(ClientSettingsKey.ScanHistoryScreenEnabled)]
			[System.Configuration.DefaultSettingValue("false")]
			[System.Configuration.Setting]
			public bool ScanHistoryEnabled
			{
				get { return (bool)_parentSettings[ClientSettingsKey.ScanHistoryScreenEnabled]; }
				set { _parentSettings[ClientSettingsKey.ScanHistoryScreenEnabled] = value; }
			}

			[ZenneRixSetting(ClientSettingsKey.AssetAttachmentsEnabled)]
			[System.Configuration.DefaultSettingValue("false")]
			[System.Configuration.Setting]
			public bool AssetAttachmentsEnabled
			{
				// Stored flag with a "false" default.
				get { return (bool)_parentSettings[ClientSettingsKey.AssetAttachmentsEnabled]; }
				set { _parentSettings[ClientSettingsKey.AssetAttachmentsEnabled] = value; }
			}

			[ZenneRixSetting(ClientSettingsKey.FlagIntrusiveEnabled)]
			[System.Configuration.DefaultSettingValue("false")]
			[System.Configuration.Setting]
			public bool AreFlagsIntrusive
			{
				get { return (bool)_parentSettings[ClientSettingsKey.FlagIntrusiveEnabled]; }
				set { _parentSettings[ClientSettingsKey.FlagIntrusiveEnabled] = value; }
			}

			[ZenneRixSetting(ClientSettingsKey.DefaultReportFormat)]
			[System.Configuration.DefaultSettingValue("5")]
			[System.Configuration.Setting]
			public int ReportExportFormat
			{
				// Report format as a raw int, the shared default that the screen groups' own
				// formats sit beside.
				get { return (int)_parentSettings[ClientSettingsKey.DefaultReportFormat]; }
				set { _parentSettings[ClientSettingsKey.DefaultReportFormat] = value; }
			}

			[ZenneRixSetting(ClientSettingsKey.AdvancedRelationshipsEnabled)]
			[System.Configuration.DefaultSettingValue("false")]
			[System.Configuration.Setting]
			public bool AdvancedRelationshipsEnabled
			{
				get { return (bool)_parentSettings[ClientSettingsKey.AdvancedRelationshipsEnabled]; }
				set { _parentSettings[ClientSettingsKey.AdvancedRelationshipsEnabled] = value; }
			}

			[ZenneRixSetting(ClientSettingsKey.PreferredLabelPrintMethod)]
			[System.Configuration.DefaultSettingValue("0")]
			[System.Configuration.Setting]
			public int PreferredLabelPrintMethod
			{
				// Print method kept as a raw int; "0" is the default text.
				get { return (int)_parentSettings[ClientSettingsKey.PreferredLabelPrintMethod]; }
				set { _parentSettings[ClientSettingsKey.PreferredLabelPrintMethod] = value; }
			}

			[ZenneRixSetting(ClientSettingsKey.MainCacheVars)]
			[System.Configuration.DefaultSettingValue("true")]
			[System.Configuration.Setting]
			public bool CacheInfoVarsEnabled
			{
				// Defaults to true.
				get { return (bool)_parentSettings[ClientSettingsKey.MainCacheVars]; }
				set { _parentSettings[ClientSettingsKey.MainCacheVars] = value; }
			}

			[ZenneRixSetting(ClientSettingsKey.ClearRecipientsAfterSubmitManifest)]
			[System.Configuration.DefaultSettingValue("true")]
			[System.Configuration.Setting]
			public bool ClearRecipientsAfterSubmitManifest
			{
				// Defaults to true, so recipients are cleared unless a stored false says
				// otherwise.
				get { return (bool)_parentSettings[ClientSettingsKey.ClearRecipientsAfterSubmitManifest]; }
				set { _parentSettings[ClientSettingsKey.ClearRecipientsAfterSubmitManifest] = value; }
			}

			[ZenneRixSetting(ClientSettingsKey.DefaultSearchType)]
			[System.Configuration.DefaultSettingValue("0")]
			[System.Configuration.Setting]
			public int DefaultSearchType
			{
				// Search type as a raw int.
				get { return (int)_parentSettings[ClientSettingsKey.DefaultSearchType]; }
				set { _parentSettings[ClientSettingsKey.DefaultSearchType] = value; }
			}

			[ZenneRixSetting(ClientSettingsKey.AssetHistoryMaxNumRecords)]
			[System.Configuration.DefaultSettingValue("-1")]
			[System.Configuration.Setting]
			public int AssetHistoryMaxNumRecords
			{
				// Defaults to a negative number; the getter passes values through unchanged, so
				// readers must cope with values below zero.
				get { return (int)_parentSettings[ClientSettingsKey.AssetHistoryMaxNumRecords]; }
				set { _parentSettings[ClientSettingsKey.AssetHistoryMaxNumRecords] = value; }
			}

			/// <summary>
			/// No attribute default here either; a null entry makes the bool unbox throw.
			/// </summary>
			[ZenneRixSetting(ClientSettingsKey.FullScreenModeEnabled)]
			[System.Configuration.Setting]
			public bool FullScreenModeEnabled
			{
				get { return (bool)_parentSettings[ClientSettingsKey.FullScreenModeEnabled]; }
				set { _parentSettings[ClientSettingsKey.FullScreenModeEnabled] = value; }
			}

			/// <summary>
			/// Same rule as FullScreenModeEnabled: it needs a stored non-null bool.
			/// </summary>
			[ZenneRixSetting(ClientSettingsKey.PoPromptWhenNoItemsReceived)]
			[System.Configuration.Setting]
			public bool PoPromptWhenNoItemsReceived
			{
				get { return (bool)_parentSettings[ClientSettingsKey.PoPromptWhenNoItemsReceived]; }
				set { _parentSettings[ClientSettingsKey.PoPromptWhenNoItemsReceived] = value; }
			}

			[ZenneRixSetting(ClientSettingsKey.Theme)]
			[System.Configuration.DefaultSettingValue("0")]
			[System.Configuration.Setting]
			public ThemeColor Theme
			{
				// Theme enum unboxed from the stored value, with "0" as the default.
				get { return (ThemeColor)_parentSettings[ClientSettingsKey.Theme]; }
				set { _parentSettings[ClientSettingsKey.Theme] = value; }
			}

			[ZenneRixSetting(ClientSettingsKey.AssetDetailsReport)]
			[System.Configuration.DefaultSettingValue(null)]
			[System.Configuration.Setting]
			public int? AssetDetailsReport
			{
				// Nullable report id; null when unset.
				get { return (int?)_parentSettings[ClientSettingsKey.AssetDetailsReport]; }
				set { _parentSettings[ClientSettingsKey.AssetDetailsReport] = value; }
			}

			[ZenneRixSetting(ClientSettingsKey.SearchExportReport)]
			[System.Configuration.DefaultSettingValue(null)]
			[System.Configuration.Setting]
			public int? SearchExportReport
			{
				get { return (int?)_parentSettings[ClientSettingsKey.SearchExportReport]; }
				set { _parentSettings[ClientSettingsKey.SearchExportReport] = value; }
			}

			[ZenneRixSetting(ClientSettingsKey.SearchExportReportFormat)]
			[System.Configuration.DefaultSettingValue("5")]
			[System.Configuration.Setting]
			public int SearchExportReportFormat
			{
				// Format as an int, separate from AssetDetailsReportFormat.
				get { return (int)_parentSettings[ClientSettingsKey.SearchExportReportFormat]; }
				set { _parentSettings[ClientSettingsKey.SearchExportReportFormat] = value; }
			}

			[ZenneRixSetting(ClientSettingsKey.AssetDetailsReportFormat)]
			[System.Configuration.DefaultSettingValue("5")]
			[System.Configuration.Setting]
			public int AssetDetailsReportFormat
			{
				get { return (int)_parentSettings[ClientSettingsKey.AssetDetailsReportFormat]; }
				set { _parentSettings[ClientSettingsKey.AssetDetailsReportFormat] = value; }
			}

			[ZenneRixSetting(ClientSettingsKey.Tag)]
			[System.Configuration.DefaultSettingValue(null)]
			[System.Configuration.Setting]
			public string Tag
			{
				// Free-text tag returned as stored.
				get { return (string)_parentSettings[ClientSettingsKey.Tag]; }
				set { _parentSettings[ClientSettingsKey.Tag] = value; }
			}

			[ZenneRixSetting(ClientSettingsKey.AdvRelEnabledList)]
			[System.Configuration.DefaultSettingValue(null)]
			[System.Configuration.Setting]
			public int[] AdvRelEnabledList
			{
				// Array returned uncopied; null when unset.
				get { return (int[])_parentSettings[ClientSettingsKey.AdvRelEnabledList]; }
				set { _parentSettings[ClientSettingsKey.AdvRelEnabledList] = value; }
			}

			[ZenneRixSetting(ClientSettingsKey.RecipientCustomViewEnabled)]
			[System.Configuration.DefaultSettingValue("false")]
			[System.Configuration.Setting]
			public bool RecipientCustomViewEnabled
			{
				get { return (bool)_parentSettings[ClientSettingsKey.RecipientCustomViewEnabled]; }
				set { _parentSettings[ClientSettingsKey.RecipientCustomViewEnabled] = value; }
			}

			[ZenneRixSetting(ClientSettingsKey.RecipientCustomViewConfigurationSet)]
			[System.Configuration.DefaultSettingValue(null)]
			[System.Configuration.Setting]
			public int? RecipientCustomViewConfigurationSet
			{
				// Nullable configuration set id.
				get { return (int?)_parentSettings[ClientSettingsKey.RecipientCustomViewConfigurationSet]; }
				set { _parentSettings[ClientSettingsKey.RecipientCustomViewConfigurationSet] = value; }
			}

			[ZenneRixSetting(ClientSettingsKey.RecipientCustomViewCaption)]
			[System.Configuration.DefaultSettingValue(null)]
			[System.Configuration.Setting]
			public string RecipientCustomViewCaption
			{
				// Caption with a null default and no fallback.
				get { return (string)_parentSettings[ClientSettingsKey.RecipientCustomViewCaption]; }
				set { _parentSettings[ClientSettingsKey.RecipientCustomViewCaption] = value; }
			}

			[ZenneRixSetting(ClientSettingsKey.RecipientViewDefault)]
			[System.Configuration.DefaultSettingValue("all")]
			[System.Configuration.Setting]
			public string RecipientViewDefault
			{
				// Text default "all", returned as stored.
				get { return (string)_parentSettings[ClientSettingsKey.RecipientViewDefault]; }
				set { _parentSettings[ClientSettingsKey.RecipientViewDefault] = value; }
			}

			[ZenneRixSetting(ClientSettingsKey.PoQuantityEditButtonEnabled)]
			[System.Configuration.DefaultSettingValue("true")]
			[System.Configuration.Setting]
			public bool PoQuantityEditButtonEnabled
			{
				// Defaults to true.
				get { return (bool)_parentSettings[ClientSettingsKey.PoQuantityEditButtonEnabled]; }
				set { _parentSettings[ClientSettingsKey.PoQuantityEditButtonEnabled] = value; }
			}
		}

		/// <summary>
		/// Device, search and miscellaneous client values. GetSignatureTopazTabletBounds is the
		/// only member here that parses a stored string into a structured value; everything else
		/// forwards to the parent indexer.
		/// </summary>
		public class MiscClientSettings
		{
			/// <summary>
			/// The only field; every read goes back through the parent.
			/// </summary>
			private ClientSettings _parentSettings;

			public MiscClientSettings(ClientSettings parentSettings)
			{
				_parentSettings = parentSettings;
			}

			[ZenneRixSetting(ClientSettingsKey.SignatureEnabled)]
			[System.Configuration.DefaultSettingValue("false")]
			[System.Configuration.Setting]
			public bool SignatureEnabled
			{
				// Global signature switch, separate from the per-screen SignatureRequired flags.
				get { return (bool)_parentSettings[ClientSettingsKey.SignatureEnabled]; }
				set { _parentSettings[ClientSettingsKey.SignatureEnabled] = value; }
			}

			[ZenneRixSetting(ClientSettingsKey.SignaturePort)]
			[System.Configuration.DefaultSettingValue("hsb")]
			[System.Configuration.Setting]
			public string SignaturePort
			{
				// Port kept as text; no parsing here.
				get { return (string)_parentSettings[ClientSettingsKey.SignaturePort]; }
				set { _parentSettings[ClientSettingsKey.SignaturePort] = value; }
			}

			[ZenneRixSetting(ClientSettingsKey.SignatureSensitivity)]
			[System.Configuration.DefaultSettingValue("0")]
			[System.Configuration.Setting]
			public int SignatureSensitivity
			{
				// Sensitivity as a raw int.
				get { return (int)_parentSettings[ClientSettingsKey.SignatureSensitivity]; }
				set { _parentSettings[ClientSettingsKey.SignatureSensitivity] = value; }
			}

			[ZenneRixSetting(ClientSettingsKey.SignatureType)]
			[System.Configuration.DefaultSettingValue("topaz")]
			[System.Configuration.Setting]
			public string SignatureType
			{
				// Type kept as text; nothing here compares it against known values.
				get { return (string)_parentSettings[ClientSettingsKey.SignatureType]; }
				set { _parentSettings[ClientSettingsKey.SignatureType] = value; }
			}

			[ZenneRixSetting(ClientSettingsKey.SignatureTopazTabletBounds)]
			[System.Configuration.DefaultSettingValue("500,250;2250,1100")]
			[System.Configuration.Setting]
			public string SignatureTopazTabletBounds
			{
				// Stored as text in the form "x1,y1;x2,y2", which GetSignatureTopazTabletBounds
				// parses. Writing any other shape is accepted here, but the parser then returns
				// Rectangle.Empty.
				get { return (string)_parentSettings[ClientSettingsKey.SignatureTopazTabletBounds]; }
				set { _parentSettings[ClientSettingsKey.SignatureTopazTabletBounds] = value; }
			}

			[ZenneRixSetting(ClientSettingsKey.SignatureTopazTabletType)]
			[System.Configuration.DefaultSettingValue("hsb")]
			[System.Configuration.Setting]
			public string SignatureTopazTabletType
			{
				get { return (string)_parentSettings[ClientSettingsKey.SignatureTopazTabletType]; }
				set { _parentSettings[ClientSettingsKey.SignatureTopazTabletType] = value; }
			}

			/// <summary>
			/// Turns the stored corner pair into a Rectangle whose width and height are the
			/// coordinate differences. With the default "500,250;2250,1100" it gives x 500, y 250,
			/// width 1750 (2250 - 500) and height 850 (1100 - 250).
			/// </summary>
			public Rectangle GetSignatureTopazTabletBounds()
			{
				string bounds = SignatureTopazTabletBounds;
				// The pattern is not anchored, so it matches the first such corner pair anywhere
				// in the text; extra characters around it are ignored. Signs and decimals do not
				// match \d+, so "-5,0;10,10" fails as a whole.
				Regex reBounds = new Regex(@"(?<x1>\d+),(?<y1>\d+);(?<x2>\d+),(?<y2>\d+)");
				// A null stored value makes Regex.Match throw ArgumentNullException rather than
				// return Rectangle.Empty; an empty string simply fails to match.
				Match m = reBounds.Match(bounds);
				if (m.Success)
				{
					// Convert.ToInt32 throws OverflowException when a digit run is too long for an
					// int, so a matched but oversized number does not fall back to Empty.
					int x1 = Convert.ToInt32(m.Groups["x1"].Value);
					int y1 = Convert.ToInt32(m.Groups["y1"].Value);
					int x2 = Convert.ToInt32(m.Groups["x2"].Value);
					int y2 = Convert.ToInt32(m.Groups["y2"].Value);

					// The second corner is not required to lie below and to the right of the
					// first: "100,100;50,50" yields width -50 and height -50.
					return new Rectangle(x1, y1, x2 - x1, y2 - y1);
				}
				else
				{
					// Returned whenever the pattern is not found, so callers cannot tell an unset
					// value from a malformed one.
					return Rectangle.Empty;
				}
			}

			[ZenneRixSetting(ClientSettingsKey.SignatureCaptureType)]
			[System.Configuration.DefaultSettingValue("0")]
			[System.Configuration.Setting]
			public SignatureCaptureType SignatureCaptureType
			{
				// Enum unboxed with "0" as the default text.
				get { return (SignatureCaptureType)_parentSettings[ClientSettingsKey.SignatureCaptureType]; }
				set { _parentSettings[ClientSettingsKey.SignatureCaptureType] = value; }
			}

			[ZenneRixSetting(ClientSettingsKey.SystemVersion)]
			[System.Configuration.DefaultSettingValue("6.5")]
			[System.Configuration.Setting]
			public string SystemVersion
			{
				// Version held as text and returned unchanged.
				get { return (string)_parentSettings[ClientSettingsKey.SystemVersion]; }
				set { _parentSettings[ClientSettingsKey.SystemVersion] = value; }
			}

			[ZenneRixSetting(ClientSettingsKey.WebCameraEnabled)]
			[System.Configuration.DefaultSettingValue("false")]
			[System.Configuration.Setting]
			public bool WebCameraEnabled
			{
				// Camera switch with a "false" default.
				get { return (bool)_parentSettings[ClientSettingsKey.WebCameraEnabled]; }
				set { _parentSettings[ClientSettingsKey.WebCameraEnabled] = value; }
			}

			[ZenneRixSetting(ClientSettingsKey.WebCameraId)]
			[System.Configuration.DefaultSettingValue(null)]
			[System.Configuration.Setting]
			public int? WebCameraId
			{
				// Nullable camera id; null when unset.
				get { return (int?)_parentSettings[ClientSettingsKey.WebCameraId]; }
				set { _parentSettings[ClientSettingsKey.WebCameraId] = value; }
			}

			[ZenneRixSetting(ClientSettingsKey.WebCameraType)]
			[System.Configuration.DefaultSettingValue("0")]
			[System.Configuration.Setting]
			public WebCameraType WebCameraType
			{
				// Camera type enum read by unboxing.
				get { return (WebCameraType)_parentSettings[ClientSettingsKey.WebCameraType]; }
				set { _parentSettings[ClientSettingsKey.WebCameraType] = value; }
			}

			[ZenneRixSetting(ClientSettingsKey.FileQuickAttachFolder)]
			[System.Configuration.DefaultSettingValue("")]
			[System.Configuration.Setting]
			public string FileQuickAttachFolder
			{
				// Empty-string default; no path checks are made here.
				get { return (string)_parentSettings[ClientSettingsKey.FileQuickAttachFolder]; }
				set { _parentSettings[ClientSettingsKey.FileQuickAttachFolder] = value; }
			}

			[ZenneRixSetting(ClientSettingsKey.FileQuickAttachFileType)]
			[System.Configuration.DefaultSettingValue("")]
			[System.Configuration.Setting]
			public string FileQuickAttachFileType
			{
				// File type text with an empty default.
				get { return (string)_parentSettings[ClientSettingsKey.FileQuickAttachFileType]; }
				set { _parentSettings[ClientSettingsKey.FileQuickAttachFileType] = value; }
			}

			/// <summary>
			/// The default is one pipe-separated string, but the getter casts to string[], so the
			/// stored object must already be an array; a raw string would throw
			/// InvalidCastException.
			/// </summary>
			[ZenneRixSetting(ClientSettingsKey.SearchDefaultOutputs)]
			[System.Configuration.DefaultSettingValue("1|2|3|12|5|6|7|80_1|81_1")]
			[System.Configuration.Setting]
			public string[] SearchDefaultOutputs
			{
				// Returned without copying; null passes through.
				get { return (string[])_parentSettings[ClientSettingsKey.SearchDefaultOutputs]; }
				set { _parentSettings[ClientSettingsKey.SearchDefaultOutputs] = value; }
			}

			[ZenneRixSetting(ClientSettingsKey.SearchDefaultNumRecords)]
			[System.Configuration.DefaultSettingValue("200")]
			[System.Configuration.Setting]
			public int SearchDefaultNumRecords
			{
				// Record count as an int with a "200" default; the setter does not bound it.
				get { return (int)_parentSettings[ClientSettingsKey.SearchDefaultNumRecords]; }
				set { _parentSettings[ClientSettingsKey.SearchDefaultNumRecords] = value; }
			}

			[ZenneRixSetting(ClientSettingsKey.SearchProcessCarrierRelationship)]
			[System.Configuration.DefaultSettingValue("true")]
			[System.Configuration.Setting]
			public bool SearchProcessCarrierRelationship
			{
				// Defaults to true.
				get { return (bool)_parentSettings[ClientSettingsKey.SearchProcessCarrierRelationship]; }
				set { _parentSettings[ClientSettingsKey.SearchProcessCarrierRelationship] = value; }
			}

			[ZenneRixSetting(ClientSettingsKey.RecipientLabelId)]
			[System.Configuration.DefaultSettingValue(null)]
			[System.Configuration.Setting]
			public int? RecipientLabelId
			{
				// Nullable label id used for recipients.
				get { return (int?)_parentSettings[ClientSettingsKey.RecipientLabelId]; }
				set { _parentSettings[ClientSettingsKey.RecipientLabelId] = value; }
			}

			/// <summary>
			/// The property name says LabelPrinter but the key is RecipientPrinterName; the key
			/// decides where the value is stored.
			/// </summary>
			[ZenneRixSetting(ClientSettingsKey.RecipientPrinterName)]
			[System.Configuration.DefaultSettingValue("")]
			[System.Configuration.Setting]
			public string RecipientLabelPrinter
			{
				get { return (string)_parentSettings[ClientSettingsKey.RecipientPrinterName]; }
				set { _parentSettings[ClientSettingsKey.RecipientPrinterName] = value; }
			}

			[ZenneRixSetting(ClientSettingsKey.WeightScaleType)]
			[System.Configuration.DefaultSettingValue("0")]
			[System.Configuration.Setting]
			public WeightScaleType WeightScaleType
			{
				// Scale type enum with "0" as the default text.
				get { return (WeightScaleType)_parentSettings[ClientSettingsKey.WeightScaleType]; }
				set { _parentSettings[ClientSettingsKey.WeightScaleType] = value; }
			}

			[ZenneRixSetting(ClientSettingsKey.WeightScaleComPort)]
			[System.Configuration.DefaultSettingValue("COM1")]
			[System.Configuration.Setting]
			public string WeightScaleComPort
			{
				// Port name as text, "COM1" by default; it is not checked against the available
				// ports.
				get { return (string)_parentSettings[ClientSettingsKey.WeightScaleComPort]; }
				set { _parentSettings[ClientSettingsKey.WeightScaleComPort] = value; }
			}

			[ZenneRixSetting(ClientSettingsKey.AllowConfigureItemVarsApplyToAll)]
			[System.Configuration.DefaultSettingValue("true")]
			[System.Configuration.Setting]
			public bool AllowConfigureItemVarsApplyToAll
			{
				// Defaults to true; this is a Misc-level flag, separate from the per-screen
				// ApplyItemVarsToAllItems values.
				get { return (bool)_parentSettings[ClientSettingsKey.AllowConfigureItemVarsApplyToAll]; }
				set { _parentSettings[ClientSettingsKey.AllowConfigureItemVarsApplyToAll] = value; }
			}

			[ZenneRixSetting(ClientSettingsKey.AllowConfigureItemVarLookup)]
			[System.Configuration.DefaultSettingValue("true")]
			[System.Configuration.Setting]
			public bool AllowConfigureItemVarLookup
			{
				// Defaults to true; separate from the per-screen LookupItemVarValuesEnabled flags.
				get { return (bool)_parentSettings[ClientSettingsKey.AllowConfigureItemVarLookup]; }
				set { _parentSettings[ClientSettingsKey.AllowConfigureItemVarLookup] = value; }
			}
		}

		/// <summary>
		/// Label-designer values: default label height and width as ints, plus two display flags.
		/// There is no parsing or validation; every member forwards to the parent.
		/// </summary>
		public class DesignerClientSettings
		{
			/// <summary>
			/// Only field; reads are never cached.
			/// </summary>
			private ClientSettings _parentSettings;

			public DesignerClientSettings(ClientSettings parentSettings)
			{
				_parentSettings = parentSettings;
			}

			/// <summary>
			/// The height default is "300" and the width default "400"; the getters unbox ints, and
			/// the units are not set anywhere in this class.
			/// </summary>
			[ZenneRixSetting(ClientSettingsKey.DesignerDefaultLabelHeight)]
			[System.Configuration.DefaultSettingValue("300")]
			[System.Configuration.Setting]
			public int DefaultLabelHeight
			{
				get { return (int)_parentSettings[ClientSettingsKey.DesignerDefaultLabelHeight]; }
				set { _parentSettings[ClientSettingsKey.DesignerDefaultLabelHeight] = value; }
			}

			[ZenneRixSetting(ClientSettingsKey.DesignerDefaultLabelWidth)]
			[System.Configuration.DefaultSettingValue("400")]
			[System.Configuration.Setting]
			public int DefaultLabelWidth
			{
				get { return (int)_parentSettings[ClientSettingsKey.DesignerDefaultLabelWidth]; }
				set { _parentSettings[ClientSettingsKey.DesignerDefaultLabelWidth] = value; }
			}

			[ZenneRixSetting(ClientSettingsKey.DesignerLoadTemplateEnabled)]
			[System.Configuration.DefaultSettingValue("false")]
			[System.Configuration.Setting]
			public bool LoadTemplateEnabled
			{
				// Template-loading flag with a "false" default.
				get { return (bool)_parentSettings[ClientSettingsKey.DesignerLoadTemplateEnabled]; }
				set { _parentSettings[ClientSettingsKey.DesignerLoadTemplateEnabled] = value; }
			}

			[ZenneRixSetting(ClientSettingsKey.DesignerShowGridlines)]
			[System.Configuration.DefaultSettingValue("true")]
			[System.Configuration.Setting]
			public bool ShowGridlines
			{
				// Gridline flag, defaulting to true.
				get { return (bool)_parentSettings[ClientSettingsKey.DesignerShowGridlines]; }
				set { _parentSettings[ClientSettingsKey.DesignerShowGridlines] = value; }
			}
		}
		#endregion

	}
}
