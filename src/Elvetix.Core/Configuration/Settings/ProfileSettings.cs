/*
 * Exposes one profile's configuration as typed properties over a keyed store kept by the
 * ZenneRixSettingsBase base class. That store is built from the profile id, the descriptions
 * returned by SettingHelper.GetProfileSettingDescriptions and the supplied DataTable. The values
 * are split across five nested group classes: email, speed console, management client, web and
 * system. ProfileSettings creates each group lazily, and each group holds only a back reference to
 * its parent. Every group property reads through the parent's indexer with a ProfileSettingsKey
 * and casts the returned object to its own type. All but one setter write back the same way, so
 * the groups share a single store and keep no values of their own.
 */
using System.Configuration;
using System.Data;
using Elvetix.Core.Configuration.Descriptions;
using Elvetix.Core.Configuration.Providers;

namespace Elvetix.Core.Configuration.Settings
{
    /// <summary>
    /// ProfileSettings
    /// </summary>
    public class ProfileSettings : ZenneRixSettingsBase<ProfileSettingsKey>
    {
        #region Fields

        /// <summary>
        /// The same DataTable reference that the constructor also passes to the base class.
        /// </summary>
        private DataTable _dtProfileConfig;

        /// <summary>
        /// The profile id this instance was built for, which is also handed to the base
        /// constructor.
        /// </summary>
        private int _profileID;

        /// <summary>
        /// These cached group instances stay null until their property is first read. From then on
        /// each holds the one instance that property returns for the lifetime of this
        /// ProfileSettings.
        /// </summary>
        private EmailProfileSettings _emailSettings;

        private SpeedConsoleProfileSettings _consoleSettings;

        private WebProfileSettings _webSettings;

        private ManagementClientProfileSettings _managementSettings;

        private SystemProfileSettings _systemSettings;

        #endregion Fields

        /// <summary>
        /// Constructor
        /// </summary>
        public ProfileSettings(int profileID, DataTable dtProfileConfig)
            : base(profileID, SettingHelper.GetProfileSettingDescriptions(), dtProfileConfig, "Profile_Setting", "Profile_Value", null)
        {
            // The base constructor runs before this body, so the base is already initialized with
            // the same id and table when these fields are assigned.
            _dtProfileConfig = dtProfileConfig;
            _profileID = profileID;
        }

        /// <summary>
        /// The Email group is created on first read and cached in _emailSettings. Unlike
        /// SpeedConsole, ManagementConsole, Web and System, this property carries no SettingsGroup
        /// attribute.
        /// </summary>
        public EmailProfileSettings Email
        {
            get
            {
                // The null check means the group object is built at most once per ProfileSettings
                // on a single thread. Its constructor only stores the back reference, so creating
                // it reads no setting values.
                if (_emailSettings == null)
                {
                    _emailSettings = new EmailProfileSettings(this);
                }
                return _emailSettings;
            }
        }

        /// <summary>
        /// Uses the same lazy pattern as Email. The first read builds the group around this
        /// instance, and later reads return the cached object.
        /// </summary>
        [SettingsGroup]
        public SpeedConsoleProfileSettings SpeedConsole
        {
            get
            {
                if (_consoleSettings == null)
                {
                    _consoleSettings = new SpeedConsoleProfileSettings(this);
                }
                return _consoleSettings;
            }
        }

        /// <summary>
        /// The property name ManagementConsole differs from its type name,
        /// ManagementClientProfileSettings, so callers reach the management client values through
        /// this name.
        /// </summary>
        [SettingsGroup]
        public ManagementClientProfileSettings ManagementConsole
        {
            get
            {
                if (_managementSettings == null)
                {
                    _managementSettings = new ManagementClientProfileSettings(this);
                }
                return _managementSettings;
            }
        }

        /// <summary>
        /// Web values are reached through this cached group, which is built on first read like the
        /// others.
        /// </summary>
        [SettingsGroup]
        public WebProfileSettings Web
        {
            get
            {
                if (_webSettings == null)
                {
                    _webSettings = new WebProfileSettings(this);
                }
                return _webSettings;
            }
        }

        /// <summary>
        /// A property named System inside ProfileSettings hides the System namespace for code in
        /// this class and its nested classes. Any reference to a type in that namespace from here
        /// must start at global::.
        /// </summary>
        [SettingsGroup]
        public SystemProfileSettings System
        {
            get
            {
                if (_systemSettings == null)
                {
                    _systemSettings = new SystemProfileSettings(this);
                }
                return _systemSettings;
            }
        }

        #region Profile Settings Groups

        /// <summary>
        /// Holds profile-wide options. Each property is a thin typed view over the parent's keyed
        /// values, paired with its key and a string default through attributes.
        /// </summary>
        public class SystemProfileSettings
        {
            /// <summary>
            /// Takes the owning ProfileSettings and stores nothing else. Each read or write
            /// therefore goes straight to the parent's indexer at the moment of the call.
            /// </summary>
            public SystemProfileSettings(ProfileSettings parentSettings)
            {
                _parentSettings = parentSettings;
            }

            private ProfileSettings _parentSettings;

            /// <summary>
            /// Each property carries the key it maps to, a default written as a string, and a
            /// Setting marker.
            /// </summary>
            [ZenneRixSetting(ProfileSettingsKey.RecipientHistoryEnabled)]
            [DefaultSettingValue("false")]
            [Setting]
            public bool RecipientHistoryEnabled
            {
                // The getter unboxes whatever object the parent returns, so that value must
                // already be a boxed bool. A null would throw NullReferenceException, and a string
                // such as "false" would throw InvalidCastException.
                get { return (bool)_parentSettings[ProfileSettingsKey.RecipientHistoryEnabled]; }
                // Setting boxes the bool and passes it to the parent's indexer. This class does no
                // validation and no change check of its own.
                set { _parentSettings[ProfileSettingsKey.RecipientHistoryEnabled] = value; }
            }

            [ZenneRixSetting(ProfileSettingsKey.RecipientAutoUpdateImportField)]
            [DefaultSettingValue("true")]
            [Setting]
            public bool RecipientAutoUpdateImportField
            {
                get { return (bool)_parentSettings[ProfileSettingsKey.RecipientAutoUpdateImportField]; }
                set { _parentSettings[ProfileSettingsKey.RecipientAutoUpdateImportField] = value; }
            }

            [ZenneRixSetting(ProfileSettingsKey.ItemVarHistoryEnabled)]
            [DefaultSettingValue("false")]
            [Setting]
            public bool ItemVarHistoryEnabled
            {
                get { return (bool)_parentSettings[ProfileSettingsKey.ItemVarHistoryEnabled]; }
                set { _parentSettings[ProfileSettingsKey.ItemVarHistoryEnabled] = value; }
            }

            /// <summary>
            /// The default is null, and a string cast passes null through unchanged, so callers
            /// must allow a missing time zone.
            /// </summary>
            [ZenneRixSetting(ProfileSettingsKey.DefaultTimeZone)]
            [DefaultSettingValue(null)]
            [Setting]
            public string DefaultTimeZone
            {
                get { return (string)_parentSettings[ProfileSettingsKey.DefaultTimeZone]; }
                set { _parentSettings[ProfileSettingsKey.DefaultTimeZone] = value; }
            }

            /// <summary>
            /// The int cast only succeeds if the parent returns a boxed int. The string default "6"
            /// therefore has to be converted before it reaches this getter.
            /// </summary>
            [ZenneRixSetting(ProfileSettingsKey.WebVersion)]
            [DefaultSettingValue("6")]
            [Setting]
            public int WebVersion
            {
                get { return (int)_parentSettings[ProfileSettingsKey.WebVersion]; }
                set { _parentSettings[ProfileSettingsKey.WebVersion] = value; }
            }

            [ZenneRixSetting(ProfileSettingsKey.ExportSignaturesEnabled)]
            [DefaultSettingValue("true")]
            [Setting]
            public bool ExportSignaturesEnabled
            {
                get { return (bool)_parentSettings[ProfileSettingsKey.ExportSignaturesEnabled]; }
                set { _parentSettings[ProfileSettingsKey.ExportSignaturesEnabled] = value; }
            }

            [ZenneRixSetting(ProfileSettingsKey.ForgotMyPasswordEnabled)]
            [DefaultSettingValue("false")]
            [Setting]
            public bool ForgotMyPasswordEnabled
            {
                get { return (bool)_parentSettings[ProfileSettingsKey.ForgotMyPasswordEnabled]; }
                set { _parentSettings[ProfileSettingsKey.ForgotMyPasswordEnabled] = value; }
            }

            /// <summary>
            /// No NumericRange attribute is attached here, unlike Email.SendInterval. Nothing in
            /// this class rejects zero or negative durations, and the same holds for
            /// ClaimUserAccountValidDuration.
            /// </summary>
            [ZenneRixSetting(ProfileSettingsKey.ForgotMyPasswordValidDuration)]
            [DefaultSettingValue("30")]
            [Setting]
            public int ForgotMyPasswordValidDuration
            {
                get { return (int)_parentSettings[ProfileSettingsKey.ForgotMyPasswordValidDuration]; }
                set { _parentSettings[ProfileSettingsKey.ForgotMyPasswordValidDuration] = value; }
            }

            [ZenneRixSetting(ProfileSettingsKey.ClaimUserAccountEnabled)]
            [DefaultSettingValue("false")]
            [Setting]
            public bool ClaimUserAccountEnabled
            {
                get { return (bool)_parentSettings[ProfileSettingsKey.ClaimUserAccountEnabled]; }
                set { _parentSettings[ProfileSettingsKey.ClaimUserAccountEnabled] = value; }
            }

            [ZenneRixSetting(ProfileSettingsKey.ClaimUserAccountValidDuration)]
            [DefaultSettingValue("30")]
            [Setting]
            public int ClaimUserAccountValidDuration
            {
                get { return (int)_parentSettings[ProfileSettingsKey.ClaimUserAccountValidDuration]; }
                set { _parentSettings[ProfileSettingsKey.ClaimUserAccountValidDuration] = value; }
            }

            /// <summary>
            /// The nullable int cast turns a null from the parent into null instead of throwing,
            /// which keeps the null default representable. A boxed int is also accepted; for
            /// example, a stored 4 reads back as 4.
            /// </summary>
            [ZenneRixSetting(ProfileSettingsKey.ClaimUserDefaultUserGroup)]
            [DefaultSettingValue(null)]
            [Setting]
            public int? ClaimUserDefaultUserGroup
            {
                get { return (int?)_parentSettings[ProfileSettingsKey.ClaimUserDefaultUserGroup]; }
                set { _parentSettings[ProfileSettingsKey.ClaimUserDefaultUserGroup] = value; }
            }

            [ZenneRixSetting(ProfileSettingsKey.ParentChildEnabled)]
            [DefaultSettingValue("false")]
            [Setting]
            public bool ParentChildEnabled
            {
                get { return (bool)_parentSettings[ProfileSettingsKey.ParentChildEnabled]; }
                set { _parentSettings[ProfileSettingsKey.ParentChildEnabled] = value; }
            }
        }

        /// <summary>
        /// Holds email delivery options for the profile. SendInterval is the only property in this
        /// file that carries a NumericRange attribute.
        /// </summary>
        public class EmailProfileSettings
        {
            public EmailProfileSettings(ProfileSettings parentSettings)
            {
                _parentSettings = parentSettings;
            }

            private ProfileSettings _parentSettings;

            [Setting]
            [ZenneRixSetting(ProfileSettingsKey.EmailEnabled)]
            [DefaultSettingValue("False")]
            public bool Enabled
            {
                get { return (bool)_parentSettings[ProfileSettingsKey.EmailEnabled]; }
                set { _parentSettings[ProfileSettingsKey.EmailEnabled] = value; }
            }

            [Setting]
            [ZenneRixSetting(ProfileSettingsKey.MailboxEmailEnabled)]
            [DefaultSettingValue("False")]
            public bool MailboxEmailEnabled
            {
                get { return (bool)_parentSettings[ProfileSettingsKey.MailboxEmailEnabled]; }
                set { _parentSettings[ProfileSettingsKey.MailboxEmailEnabled] = value; }
            }

            /// <summary>
            /// NumericRange declares a minimum of 1 for this value. The setter does not check it,
            /// so assigning 0 reaches the parent's indexer unchanged.
            /// </summary>
            [Setting]
            [ZenneRixSetting(ProfileSettingsKey.EmailSendInterval)]
            [DefaultSettingValue("15")]
            [NumericRange(Min = 1, Max = 2.996155224770526e+303)]
            public int SendInterval
            {
                get { return (int)_parentSettings[ProfileSettingsKey.EmailSendInterval]; }
                set { _parentSettings[ProfileSettingsKey.EmailSendInterval] = value; }
            }

            /// <summary>
            /// Cc, Bcc and ToSuffix default to null, so code reading them has to handle null
            /// strings rather than empty ones.
            /// </summary>
            [Setting]
            [ZenneRixSetting(ProfileSettingsKey.EmailCc)]
            [DefaultSettingValue(null)]
            public string Cc
            {
                get { return (string)_parentSettings[ProfileSettingsKey.EmailCc]; }
                set { _parentSettings[ProfileSettingsKey.EmailCc] = value; }
            }

            [Setting]
            [ZenneRixSetting(ProfileSettingsKey.EmailBcc)]
            [DefaultSettingValue(null)]
            public string Bcc
            {
                get { return (string)_parentSettings[ProfileSettingsKey.EmailBcc]; }
                set { _parentSettings[ProfileSettingsKey.EmailBcc] = value; }
            }

            [Setting]
            [ZenneRixSetting(ProfileSettingsKey.EmailToSuffix)]
            [DefaultSettingValue(null)]
            public string ToSuffix
            {
                get { return (string)_parentSettings[ProfileSettingsKey.EmailToSuffix]; }
                set { _parentSettings[ProfileSettingsKey.EmailToSuffix] = value; }
            }

            /// <summary>
            /// This property maps to the EmailLogsKeep key even though its own name differs. The
            /// key in the attribute and the indexer call decides which stored value is used, not
            /// the property name.
            /// </summary>
            [Setting]
            [ZenneRixSetting(ProfileSettingsKey.EmailLogsKeep)]
            [DefaultSettingValue("10")]
            public int KeepLogsForDays
            {
                get { return (int)_parentSettings[ProfileSettingsKey.EmailLogsKeep]; }
                set { _parentSettings[ProfileSettingsKey.EmailLogsKeep] = value; }
            }

            /// <summary>
            /// SendType is a bool despite its name, so only two send modes can be represented
            /// through this property.
            /// </summary>
            [Setting]
            [ZenneRixSetting(ProfileSettingsKey.EmailSendType)]
            [DefaultSettingValue("False")]
            public bool SendType
            {
                get { return (bool)_parentSettings[ProfileSettingsKey.EmailSendType]; }
                set { _parentSettings[ProfileSettingsKey.EmailSendType] = value; }
            }

            [Setting]
            [ZenneRixSetting(ProfileSettingsKey.EmailLogVerbose)]
            [DefaultSettingValue("False")]
            public bool LogVerboseEnabled
            {
                get { return (bool)_parentSettings[ProfileSettingsKey.EmailLogVerbose]; }
                set { _parentSettings[ProfileSettingsKey.EmailLogVerbose] = value; }
            }

            [Setting]
            [ZenneRixSetting(ProfileSettingsKey.EmailQueueAmount)]
            [DefaultSettingValue("35")]
            public int QueueAmount
            {
                get { return (int)_parentSettings[ProfileSettingsKey.EmailQueueAmount]; }
                set { _parentSettings[ProfileSettingsKey.EmailQueueAmount] = value; }
            }

            [Setting]
            [ZenneRixSetting(ProfileSettingsKey.EmailMaxRetry)]
            [DefaultSettingValue("3")]
            public int MaxRetries
            {
                get { return (int)_parentSettings[ProfileSettingsKey.EmailMaxRetry]; }
                set { _parentSettings[ProfileSettingsKey.EmailMaxRetry] = value; }
            }

            [Setting]
            [ZenneRixSetting(ProfileSettingsKey.EmailLogsOnErrorEnabled)]
            [DefaultSettingValue("false")]
            public bool EmailLogsOnError
            {
                get { return (bool)_parentSettings[ProfileSettingsKey.EmailLogsOnErrorEnabled]; }
                set { _parentSettings[ProfileSettingsKey.EmailLogsOnErrorEnabled] = value; }
            }

            /// <summary>
            /// The default is an empty string rather than null, but the getter adds no fallback. A
            /// null held by the parent still comes back as null.
            /// </summary>
            [Setting]
            [ZenneRixSetting(ProfileSettingsKey.EmailAdministratorAddress)]
            [DefaultSettingValue("")]
            public string AdministratorEmailAddress
            {
                get { return (string)_parentSettings[ProfileSettingsKey.EmailAdministratorAddress]; }
                set { _parentSettings[ProfileSettingsKey.EmailAdministratorAddress] = value; }
            }

            [Setting]
            [ZenneRixSetting(ProfileSettingsKey.EmailRetainEmailsInOutboxForDays)]
            [DefaultSettingValue("60")]
            public int NumberOfDaysToRetainEmailsInOutbox
            {
                get { return (int)_parentSettings[ProfileSettingsKey.EmailRetainEmailsInOutboxForDays]; }
                set { _parentSettings[ProfileSettingsKey.EmailRetainEmailsInOutboxForDays] = value; }
            }

            [Setting]
            [ZenneRixSetting(ProfileSettingsKey.EmailSuppressConsecutiveStatusSend)]
            [DefaultSettingValue("false")]
            public bool SuppressConsecutiveStatusSend
            {
                get { return (bool)_parentSettings[ProfileSettingsKey.EmailSuppressConsecutiveStatusSend]; }
                set { _parentSettings[ProfileSettingsKey.EmailSuppressConsecutiveStatusSend] = value; }
            }

            /// <summary>
            /// Both service account ids are nullable ints with a null default, so each reads as
            /// null whenever the parent holds null.
            /// </summary>
            [Setting]
            [ZenneRixSetting(ProfileSettingsKey.DefaultEmailServiceAccount)]
            [DefaultSettingValue(null)]
            public int? DefaultEmailServiceAccount
            {
                get { return (int?)_parentSettings[ProfileSettingsKey.DefaultEmailServiceAccount]; }
                set { _parentSettings[ProfileSettingsKey.DefaultEmailServiceAccount] = value; }
            }

            [Setting]
            [ZenneRixSetting(ProfileSettingsKey.DefaultSmsServiceAccount)]
            [DefaultSettingValue(null)]
            public int? DefaultSmsServiceAccount
            {
                get { return (int?)_parentSettings[ProfileSettingsKey.DefaultSmsServiceAccount]; }
                set { _parentSettings[ProfileSettingsKey.DefaultSmsServiceAccount] = value; }
            }
        }

        /// <summary>
        /// Holds the speed console options. This group contains the only getter in the file with a
        /// fallback and the only setter that refuses assignment.
        /// </summary>
        public class SpeedConsoleProfileSettings
        {
            public SpeedConsoleProfileSettings(ProfileSettings parentSettings)
            {
                _parentSettings = parentSettings;
            }

            private ProfileSettings _parentSettings;

            /// <summary>
            /// This is the only property in the file marked UserScopedSetting; every other property
            /// uses Setting.
            /// </summary>
            [UserScopedSetting]
            [ZenneRixSetting(ProfileSettingsKey.ConsoleAssetName)]
            [DefaultSettingValue("")]
            public string AssetName
            {
                get
                {
                    // Null and empty both read as "Item", so the empty-string default shows as
                    // "Item". For example, storing "" and reading back returns "Item", while
                    // storing "Crate" returns "Crate". Because the setter writes the raw value, a
                    // read after setting "" does not return what was set.
                    string val = (string)_parentSettings[ProfileSettingsKey.ConsoleAssetName];
                    return string.IsNullOrEmpty(val) ? "Item" : val;
                }
                set { _parentSettings[ProfileSettingsKey.ConsoleAssetName] = value; }
            }

            [Setting]
            [ZenneRixSetting(ProfileSettingsKey.ConsoleRecipientPrefix)]
            [DefaultSettingValue(null)]
            public string RecipientPrefix
            {
                get { return (string)_parentSettings[ProfileSettingsKey.ConsoleRecipientPrefix]; }
                set { _parentSettings[ProfileSettingsKey.ConsoleRecipientPrefix] = value; }
            }

            /// <summary>
            /// The default is the string "12582912", so the int cast needs the parent to have
            /// converted it to a boxed int first.
            /// </summary>
            [Setting]
            [ZenneRixSetting(ProfileSettingsKey.ConsoleMaxAttachmentSize)]
            [DefaultSettingValue("12582912")]
            public int MaxAttachmentSize
            {
                get { return (int)_parentSettings[ProfileSettingsKey.ConsoleMaxAttachmentSize]; }
                set { _parentSettings[ProfileSettingsKey.ConsoleMaxAttachmentSize] = value; }
            }

            [Setting]
            [ZenneRixSetting(ProfileSettingsKey.ConsoleEnterpriseEnabled)]
            [DefaultSettingValue("True")]
            public bool EnterpriseVersionEnabled
            {
                get { return (bool)_parentSettings[ProfileSettingsKey.ConsoleEnterpriseEnabled]; }
                // Every assignment throws NotSupportedException, so this value cannot be changed
                // through the property. The global:: prefix is required because the System
                // property of ProfileSettings shadows the namespace name here.
                set { throw new global::System.NotSupportedException(); }
            }

            [Setting]
            [ZenneRixSetting(ProfileSettingsKey.DecodePurolatoreEnabled)]
            [DefaultSettingValue("False")]
            public bool DecodePurolator
            {
                // The property name differs from its key, so renaming either one does not change
                // which stored value it reads.
                get { return (bool)_parentSettings[ProfileSettingsKey.DecodePurolatoreEnabled]; }
                set { _parentSettings[ProfileSettingsKey.DecodePurolatoreEnabled] = value; }
            }

            [Setting]
            [ZenneRixSetting(ProfileSettingsKey.DesktopUsesWebReportsEnabled)]
            [DefaultSettingValue("False")]
            public bool UseWebReports
            {
                get { return (bool)_parentSettings[ProfileSettingsKey.DesktopUsesWebReportsEnabled]; }
                set { _parentSettings[ProfileSettingsKey.DesktopUsesWebReportsEnabled] = value; }
            }
        }

        /// <summary>
        /// Holds the web front-end options. CrossProfileSearchProfiles is the only array-typed
        /// value in the file.
        /// </summary>
        public class WebProfileSettings
        {
            public WebProfileSettings(ProfileSettings parentSettings)
            {
                _parentSettings = parentSettings;
            }

            private ProfileSettings _parentSettings;


            [Setting]
            [ZenneRixSetting(ProfileSettingsKey.WebsiteAddress)]
            [DefaultSettingValue("")]
            public string WebsiteAddress
            {
                get { return (string)_parentSettings[ProfileSettingsKey.WebsiteAddress]; }
                set { _parentSettings[ProfileSettingsKey.WebsiteAddress] = value; }
            }

            [Setting]
            [ZenneRixSetting(ProfileSettingsKey.WebCrossProfileSearchAnonymousEnabled)]
            [DefaultSettingValue("false")]
            public bool CrossProfileSearchAnonymousEnabled
            {
                get { return (bool)_parentSettings[ProfileSettingsKey.WebCrossProfileSearchAnonymousEnabled]; }
                set { _parentSettings[ProfileSettingsKey.WebCrossProfileSearchAnonymousEnabled] = value; }
            }

            [Setting]
            [ZenneRixSetting(ProfileSettingsKey.WebCrossProfileSearchProfiles)]
            [DefaultSettingValue(null)]
            public int[] CrossProfileSearchProfiles
            {
                // The array cast does no copying of its own, and the null default reads as null,
                // so callers must check for null before iterating.
                get { return (int[])_parentSettings[ProfileSettingsKey.WebCrossProfileSearchProfiles]; }
                set { _parentSettings[ProfileSettingsKey.WebCrossProfileSearchProfiles] = value; }
            }

            [Setting]
            [ZenneRixSetting(ProfileSettingsKey.WebAnonymousAdvSearchEnabled)]
            [DefaultSettingValue("false")]
            public bool AnonymousAdvSearchEnabled
            {
                get { return (bool)_parentSettings[ProfileSettingsKey.WebAnonymousAdvSearchEnabled]; }
                set { _parentSettings[ProfileSettingsKey.WebAnonymousAdvSearchEnabled] = value; }
            }

            [Setting]
            [ZenneRixSetting(ProfileSettingsKey.WebTermsAndConditionsEnabled)]
            [DefaultSettingValue("false")]
            public bool TermsAndConditionsEnabled
            {
                get { return (bool)_parentSettings[ProfileSettingsKey.WebTermsAndConditionsEnabled]; }
                set { _parentSettings[ProfileSettingsKey.WebTermsAndConditionsEnabled] = value; }
            }

            [Setting]
            [ZenneRixSetting(ProfileSettingsKey.WebTermsAndConditionsMessage)]
            [DefaultSettingValue(null)]
            public string TermsAndConditionsMessage
            {
                // The default is null even when TermsAndConditionsEnabled is true; nothing in this
                // class ties the two values together.
                get { return (string)_parentSettings[ProfileSettingsKey.WebTermsAndConditionsMessage]; }
                set { _parentSettings[ProfileSettingsKey.WebTermsAndConditionsMessage] = value; }
            }
        }

        /// <summary>
        /// Holds a single management client value and is exposed through the ManagementConsole
        /// property of ProfileSettings.
        /// </summary>
        public class ManagementClientProfileSettings
        {
            public ManagementClientProfileSettings(ProfileSettings parentSettings)
            {
                _parentSettings = parentSettings;
            }

            private ProfileSettings _parentSettings;

            [ZenneRixSetting(ProfileSettingsKey.ManagementRecipientLazyLoadEnabled)]
            [DefaultSettingValue("false")]
            [Setting]
            public bool RecipientLazyLoadEnabled
            {
                // Follows the same pattern as the other bool properties: it unboxes on read and
                // boxes on write through the parent's indexer, so a stored non-bool makes the
                // getter throw.
                get { return (bool)_parentSettings[ProfileSettingsKey.ManagementRecipientLazyLoadEnabled]; }
                set { _parentSettings[ProfileSettingsKey.ManagementRecipientLazyLoadEnabled] = value; }
            }
        }

        #endregion Profile Settings Groups
    }
}
