using System;
using System.Linq;

namespace Elvetix.Core {
    public static partial class ZenneRixDbSchema {
        public static partial class Tables {
            public static partial class Reports {
                /// <summary>
                /// The name of the database table and DataSet Table for {Schema}.{Table}.
                /// </summary>
                public const string Name = "Reports";

                /// <summary>
                /// These report area names are what IsInArea matches after trimming, ignoring case.
                /// Being const, each value is copied into every calling assembly at compile time. A
                /// changed value takes effect elsewhere only after those assemblies are rebuilt. No
                /// name may contain a comma, since ParseReportAreas splits on it.
                /// </summary>
                public const string REPORT_AREA_STANDARD = "Standard";
                public const string REPORT_AREA_MANIFEST = "Manifest";
                /// <summary>
                /// The inner single space must match exactly, because trimming touches only the
                /// ends. A stored "Asset  Details" with two spaces would not match.
                /// </summary>
                public const string REPORT_AREA_ASSET_DETAILS = "Asset Details";
                public const string REPORT_AREA_SEARCH_EXPORT = "Search Export";
                /// <summary>
                /// Matching ignores case, so a stored "srf receipt" still counts as this area.
                /// </summary>
                public const string REPORT_AREA_SRF_RECEIPT = "SRF Receipt";

                /// <summary>
                /// Splits a comma-separated list of report areas into trimmed names. For example,
                /// "Standard, Manifest" gives ["Standard", "Manifest"]. Null or an empty string
                /// returns null rather than an empty array, so callers must test for null before
                /// indexing; IsInArea does.
                /// </summary>
                public static string[] ParseReportAreas(string areas) {
                    // This check does not catch a string of spaces. That input goes on to Split
                    // and comes back as a one-element array holding "" after trimming.
                    if (String.IsNullOrEmpty(areas)) return null;
                    // RemoveEmptyEntries runs before trimming, so it drops only zero-length
                    // pieces. "Standard,,Manifest" loses its middle entry, but "Standard,
                    // ,Manifest" keeps a piece that the next line turns into "". Duplicates and
                    // the original order are kept. A name containing a comma can never come back
                    // whole, because it is split here.
                    string[] split = areas.Split(new char[] { ',' }, StringSplitOptions.RemoveEmptyEntries);
                    // Trim removes white space only at the ends, so the inner space in names such
                    // as "Asset Details" survives. Split returned a new array, so overwriting its
                    // slots in place changes nothing outside this method.
                    for (int x = 0; x < split.Length; x++) split[x] = split[x].Trim();
                    return split;
                }
                /// <summary>
                /// Returns true only when one trimmed entry equals specificArea as a whole string,
                /// ignoring case. For example, areas "Standard, Manifest" with "manifest" gives
                /// true, while "Man" gives false because parts of an entry are never matched.
                /// </summary>
                public static bool IsInArea(string areas, string specificArea) {
                    string[] split = ParseReportAreas(areas);
                    // Null or empty areas give false through the null check. OrdinalIgnoreCase
                    // compares character by character with no culture rules. A null specificArea
                    // never matches, since every parsed entry is a non-null string. An empty
                    // specificArea can match the blank entry left by input such as "Standard,
                    // ,Manifest".
                    return split != null && split.Contains(specificArea, StringComparer.OrdinalIgnoreCase);
                }
                /// <summary>
                /// Defines constants for columns of {Schema}.{Table}.
                /// </summary>
                public static partial class Cols {
                    /// <summary>
                    /// The column name for {Schema}.{Table}.{ColumnName}.
                    /// </summary>
                    public const string Id = "ID";

                    /// <summary>
                    /// The column name for {Schema}.{Table}.{ColumnName}.
                    /// </summary>
                    public const string ReportName = "ReportName";

                    /// <summary>
                    /// The column name for {Schema}.{Table}.{ColumnName}.
                    /// </summary>
                    public const string ReportDescripion = "ReportDescription";

                    /// <summary>
                    /// The column name for {Schema}.{Table}.{ColumnName}.
                    /// </summary>
                    public const string LastModified = "LastModified";

                    /// <summary>
                    /// The column name for {Schema}.{Table}.{ColumnName}.
                    /// </summary>
                    public const string ReportData = "ReportData";

                    /// <summary>
                    /// The column name for {Schema}.{Table}.{ColumnName}.
                    /// </summary>
                    public const string ReportType = "ReportType";

                    /// <summary>
                    /// The column name for {Schema}.{Table}.{ColumnName}.
                    /// </summary>
                    public const string ReportArea = "ReportArea";

                    /// <summary>
                    /// The column name for {Schema}.{Table}.{ColumnName}.
                    /// </summary>
                    public const string ProfileID = "ProfileID";
                }
            }
            public static partial class Status {
                /// <summary>
                /// The name of the database table and DataSet Table for {Schema}.{Table}.
                /// </summary>
                public const string Name = "Status";
                /// <summary>
                /// Arrays cannot be const, so this list is a static readonly field built once when
                /// the type initializes. The four names keep the order listed, Start first and End
                /// last, for any code that iterates them.
                /// </summary>
                public static readonly string[] AvailableCategories = new[] { "Start", "Hold", "In Progress", "End" };
                /// <summary>
                /// Defines constants for columns of {Schema}.{Table}.
                /// </summary>
                public static partial class Cols {
                    /// <summary>
                    /// The column name for {Schema}.{Table}.{ColumnName}.
                    /// </summary>
                    public const string Id = "ID";

                    /// <summary>
                    /// The column name for {Schema}.{Table}.{ColumnName}.
                    /// </summary>
                    public const string StatusName = "StatusName";

                    /// <summary>
                    /// The column name for {Schema}.{Table}.{ColumnName}.
                    /// </summary>
                    public const string Color = "Color";

                    /// <summary>
                    /// The column name for {Schema}.{Table}.{ColumnName}.
                    /// </summary>
                    public const string Category = "Category";

                    /// <summary>
                    /// The column name for {Schema}.{Table}.{ColumnName}.
                    /// </summary>
                    public const string HotSyncAction = "HotSyncAction";

                    /// <summary>
                    /// The column name for {Schema}.{Table}.{ColumnName}.
                    /// </summary>
                    public const string Email = "Email";

                    /// <summary>
                    /// The column name for {Schema}.{Table}.{ColumnName}.
                    /// </summary>
                    public const string EmailSubject = "EmailSubject";

                    /// <summary>
                    /// The column name for {Schema}.{Table}.{ColumnName}.
                    /// </summary>
                    public const string EmailBody = "EmailBody";

                    /// <summary>
                    /// The column name for {Schema}.{Table}.{ColumnName}.
                    /// </summary>
                    public const string EmailBodyType = "EmailBodyType";

                    /// <summary>
                    /// The column name for {Schema}.{Table}.{ColumnName}.
                    /// </summary>
                    public const string EmailAttachAssetFiles = "EmailAttachAssetFiles";

                    /// <summary>
                    /// The column name for {Schema}.{Table}.{ColumnName}.
                    /// </summary>
                    public const string SmsEnabled = "SmsEnabled";

                    /// <summary>
                    /// The column name for {Schema}.{Table}.{ColumnName}.
                    /// </summary>
                    public const string SmsMessage = "SmsMessage";

                    /// <summary>
                    /// The column name for {Schema}.{Table}.{ColumnName}.
                    /// </summary>
                    public const string EmailSendDelay = "EmailSendDelay";

                    /// <summary>
                    /// The column name for {Schema}.{Table}.{ColumnName}.
                    /// </summary>
                    public const string EmailAddressField = "EmailAddressField";

                    /// <summary>
                    /// The column name for {Schema}.{Table}.{ColumnName}.
                    /// </summary>
                    public const string EmailCcAddress = "EmailCcAddress";

                    /// <summary>
                    /// The column name for {Schema}.{Table}.{ColumnName}.
                    /// </summary>
                    public const string EmailCcAddressField = "EmailCcAddressField";

                    /// <summary>
                    /// The column name for {Schema}.{Table}.{ColumnName}.
                    /// </summary>
                    public const string Enabled = "Enabled";

                    /// <summary>
                    /// The column name for {Schema}.{Table}.{ColumnName}.
                    /// </summary>
                    public const string ProfileId = "ProfileID";
                }
            }
            public static partial class ServiceAccount {
                /// <summary>
                /// The name of the database table and DataSet Table for {Schema}.{Table}.
                /// </summary>
                public const string Name = "ServiceAccount";
                /// <summary>
                /// ToString on an enum value gives the member's name, so this holds "Email" only
                /// while the member keeps that name. Renaming the member changes this text, and
                /// anything compared against the old text stops matching. It is static readonly,
                /// not const, because the value is computed when the type initializes. For the same
                /// reason it cannot serve as a switch case label or an attribute argument.
                /// </summary>
                public static readonly string SERVICE_TYPE_EMAIL = ServiceAccounts.ServiceType.Email.ToString();
                /// <summary>
                /// The same rule applies here: this holds "Sms" only while the enum member keeps
                /// that name.
                /// </summary>
                public static readonly string SERVICE_TYPE_SMS = ServiceAccounts.ServiceType.Sms.ToString();
                /// <summary>
                /// Defines constants for columns of {Schema}.{Table}.
                /// </summary>
                public static partial class Cols {
                    /// <summary>
                    /// The column name for {Schema}.{Table}.{ColumnName}.
                    /// </summary>
                    public const string Id = "Id";

                    /// <summary>
                    /// The column name for {Schema}.{Table}.{ColumnName}.
                    /// </summary>
                    public const string AccountType = "AccountType";

                    /// <summary>
                    /// The column name for {Schema}.{Table}.{ColumnName}.
                    /// </summary>
                    public const string ServiceType = "ServiceType";

                    /// <summary>
                    /// The column name for {Schema}.{Table}.{ColumnName}.
                    /// </summary>
                    public const string Name = "Name";

                    /// <summary>
                    /// The column name for {Schema}.{Table}.{ColumnName}.
                    /// </summary>
                    public const string CreatedUtc = "CreatedUtc";

                    /// <summary>
                    /// The column name for {Schema}.{Table}.{ColumnName}.
                    /// </summary>
                    public const string ProfileId = "ProfileId";
                }
            }
            public static partial class AdvRelActionsDesktop {
                /// <summary>
                /// The name of the database table and DataSet Table for {Schema}.{Table}.
                /// </summary>
                public const string Name = "AdvRelActionsDesktop";
                /// <summary>
                /// Defines constants for columns of {Schema}.{Table}.
                /// </summary>
                public static partial class Cols {
                    /// <summary>
                    /// The column name for {Schema}.{Table}.{ColumnName}.
                    /// </summary>
                    public const string ID = "ID";

                    /// <summary>
                    /// The column name for {Schema}.{Table}.{ColumnName}.
                    /// </summary>
                    public const string RelationID = "RelationID";

                    /// <summary>
                    /// The column name for {Schema}.{Table}.{ColumnName}.
                    /// </summary>
                    public const string Priority = "Priority";

                    /// <summary>
                    /// The column name for {Schema}.{Table}.{ColumnName}.
                    /// </summary>
                    public const string ActionType = "ActionType";

                    /// <summary>
                    /// The column name for {Schema}.{Table}.{ColumnName}.
                    /// </summary>
                    public const string Misc1 = "Misc1";

                    /// <summary>
                    /// The column name for {Schema}.{Table}.{ColumnName}.
                    /// </summary>
                    public const string Misc2 = "Misc2";

                    /// <summary>
                    /// The column name for {Schema}.{Table}.{ColumnName}.
                    /// </summary>
                    public const string Misc3 = "Misc3";

                    /// <summary>
                    /// The column name for {Schema}.{Table}.{ColumnName}.
                    /// </summary>
                    public const string Misc4 = "Misc4";

                    /// <summary>
                    /// The column name for {Schema}.{Table}.{ColumnName}.
                    /// </summary>
                    public const string Misc5 = "Misc5";

                    /// <summary>
                    /// The column name for {Schema}.{Table}.{ColumnName}.
                    /// </summary>
                    public const string Condition = "Condition";
                }
            }
            public static partial class AdvRelTriggerConditions {
                /// <summary>
                /// The name of the database table and DataSet Table for {Schema}.{Table}.
                /// </summary>
                public const string Name = "AdvRelTriggerConditions";
                /// <summary>
                /// Defines constants for columns of {Schema}.{Table}.
                /// </summary>
                public static partial class Cols {
                    /// <summary>
                    /// The column name for {Schema}.{Table}.{ColumnName}.
                    /// </summary>
                    public const string ID = "ID";

                    /// <summary>
                    /// The column name for {Schema}.{Table}.{ColumnName}.
                    /// </summary>
                    public const string RelationID = "RelationID";

                    /// <summary>
                    /// The column name for {Schema}.{Table}.{ColumnName}.
                    /// </summary>
                    public const string ConditionType = "ConditionType";

                    /// <summary>
                    /// The column name for {Schema}.{Table}.{ColumnName}.
                    /// </summary>
                    public const string Misc1 = "Misc1";

                    /// <summary>
                    /// The column name for {Schema}.{Table}.{ColumnName}.
                    /// </summary>
                    public const string Misc2 = "Misc2";

                    /// <summary>
                    /// The column name for {Schema}.{Table}.{ColumnName}.
                    /// </summary>
                    public const string Misc3 = "Misc3";

                    /// <summary>
                    /// The column name for {Schema}.{Table}.{ColumnName}.
                    /// </summary>
                    public const string Misc4 = "Misc4";

                    /// <summary>
                    /// The column name for {Schema}.{Table}.{ColumnName}.
                    /// </summary>
                    public const string Misc5 = "Misc5";
                }
            }
            public static partial class AdvRelsDesktop {
                /// <summary>
                /// The name of the database table and DataSet Table for {Schema}.{Table}.
                /// </summary>
                public const string Name = "AdvRelsDesktop";
                /// <summary>
                /// Defines constants for columns of {Schema}.{Table}.
                /// </summary>
                public static partial class Cols {
                    /// <summary>
                    /// The column name for {Schema}.{Table}.{ColumnName}.
                    /// </summary>
                    public const string RelationID = "RelationID";

                    /// <summary>
                    /// The column name for {Schema}.{Table}.{ColumnName}.
                    /// </summary>
                    public const string RelationName = "RelationName";

                    /// <summary>
                    /// The column name for {Schema}.{Table}.{ColumnName}.
                    /// </summary>
                    public const string ScreenContext = "ScreenContext";

                    /// <summary>
                    /// The column name for {Schema}.{Table}.{ColumnName}.
                    /// </summary>
                    public const string TriggerType = "TriggerType";

                    /// <summary>
                    /// The column name for {Schema}.{Table}.{ColumnName}.
                    /// </summary>
                    public const string Enabled = "Enabled";

                    /// <summary>
                    /// The column name for {Schema}.{Table}.{ColumnName}.
                    /// </summary>
                    public const string ProfileID = "ProfileID";
                }
            }
            public static partial class AdvancedRelationships {
                /// <summary>
                /// The name of the database table and DataSet Table for {Schema}.{Table}.
                /// </summary>
                public const string Name = "AdvancedRelationships";
                /// <summary>
                /// Defines constants for columns of {Schema}.{Table}.
                /// </summary>
                public static partial class Cols {
                    /// <summary>
                    /// The column name for {Schema}.{Table}.{ColumnName}.
                    /// </summary>
                    public const string RelationId = "RelationID";

                    /// <summary>
                    /// The column name for {Schema}.{Table}.{ColumnName}.
                    /// </summary>
                    public const string RelationName = "RelationName";

                    /// <summary>
                    /// The column name for {Schema}.{Table}.{ColumnName}.
                    /// </summary>
                    public const string TrackLayout = "TrackLayout";

                    /// <summary>
                    /// The column name for {Schema}.{Table}.{ColumnName}.
                    /// </summary>
                    public const string MatchPattern = "MatchPattern";

                    /// <summary>
                    /// The column name for {Schema}.{Table}.{ColumnName}.
                    /// </summary>
                    public const string MatchOptions = "MatchOptions";

                    /// <summary>
                    /// The column name for {Schema}.{Table}.{ColumnName}.
                    /// </summary>
                    public const string ParsePattern = "ParsePattern";

                    /// <summary>
                    /// The column name for {Schema}.{Table}.{ColumnName}.
                    /// </summary>
                    public const string ParseOptions = "ParseOptions";

                    /// <summary>
                    /// The column name for {Schema}.{Table}.{ColumnName}.
                    /// </summary>
                    public const string ReaderSourceType = "ReaderSourceType";

                    /// <summary>
                    /// The column name for {Schema}.{Table}.{ColumnName}.
                    /// </summary>
                    public const string InputContext = "InputContext";

                    /// <summary>
                    /// The column name for {Schema}.{Table}.{ColumnName}.
                    /// </summary>
                    public const string ScreenContext = "ScreenContext";

                    /// <summary>
                    /// The column name for {Schema}.{Table}.{ColumnName}.
                    /// </summary>
                    public const string ProfileId = "ProfileID";
                }
            }
            public static partial class AdvancedRelationshipsOutput {
                /// <summary>
                /// The name of the database table and DataSet Table for {Schema}.{Table}.
                /// </summary>
                public const string Name = "AdvancedRelationshipsOutput";
                /// <summary>
                /// Defines constants for columns of {Schema}.{Table}.
                /// </summary>
                public static partial class Cols {
                    /// <summary>
                    /// The column name for {Schema}.{Table}.{ColumnName}.
                    /// </summary>
                    public const string Id = "ID";

                    /// <summary>
                    /// The column name for {Schema}.{Table}.{ColumnName}.
                    /// </summary>
                    public const string RelationId = "RelationID";

                    /// <summary>
                    /// The column name for {Schema}.{Table}.{ColumnName}.
                    /// </summary>
                    public const string Priority = "Priority";

                    /// <summary>
                    /// The column name for {Schema}.{Table}.{ColumnName}.
                    /// </summary>
                    public const string ActionType = "ActionType";

                    /// <summary>
                    /// The column name for {Schema}.{Table}.{ColumnName}.
                    /// </summary>
                    public const string Misc1 = "Misc1";

                    /// <summary>
                    /// The column name for {Schema}.{Table}.{ColumnName}.
                    /// </summary>
                    public const string Misc2 = "Misc2";

                    /// <summary>
                    /// The column name for {Schema}.{Table}.{ColumnName}.
                    /// </summary>
                    public const string Misc3 = "Misc3";

                    /// <summary>
                    /// The column name for {Schema}.{Table}.{ColumnName}.
                    /// </summary>
                    public const string Misc4 = "Misc4";

                    /// <summary>
                    /// The column name for {Schema}.{Table}.{ColumnName}.
                    /// </summary>
                    public const string Misc5 = "Misc5";
                }
            }
            public static partial class AppInstance {
                /// <summary>
                /// The name of the database table and DataSet Table for {Schema}.{Table}.
                /// </summary>
                public const string Name = "AppInstance";
                /// <summary>
                /// Defines constants for columns of {Schema}.{Table}.
                /// </summary>
                public static partial class Cols {
                    /// <summary>
                    /// The column name for {Schema}.{Table}.{ColumnName}.
                    /// </summary>
                    public const string Id = "Id";

                    /// <summary>
                    /// The column name for {Schema}.{Table}.{ColumnName}.
                    /// </summary>
                    public const string ClientDeviceId = "ClientDeviceId";

                    /// <summary>
                    /// The column name for {Schema}.{Table}.{ColumnName}.
                    /// </summary>
                    public const string AppType = "AppType";

                    /// <summary>
                    /// The column name for {Schema}.{Table}.{ColumnName}.
                    /// </summary>
                    public const string InstanceId = "InstanceId";

                    /// <summary>
                    /// The column name for {Schema}.{Table}.{ColumnName}.
                    /// </summary>
                    public const string AppName = "AppName";

                    /// <summary>
                    /// The column name for {Schema}.{Table}.{ColumnName}.
                    /// </summary>
                    public const string Details = "Details";

                    /// <summary>
                    /// The column name for {Schema}.{Table}.{ColumnName}.
                    /// </summary>
                    public const string FriendlyName = "FriendlyName";

                    /// <summary>
                    /// The column name for {Schema}.{Table}.{ColumnName}.
                    /// </summary>
                    public const string SoftwareVersion = "SoftwareVersion";

                    /// <summary>
                    /// The column name for {Schema}.{Table}.{ColumnName}.
                    /// </summary>
                    public const string PreviousSoftwareVersion = "PreviousSoftwareVersion";

                    /// <summary>
                    /// The column name for {Schema}.{Table}.{ColumnName}.
                    /// </summary>
                    public const string LastSyncId = "LastSyncId";

                    /// <summary>
                    /// The column name for {Schema}.{Table}.{ColumnName}.
                    /// </summary>
                    public const string LastConnectionUtc = "LastConnectionUtc";

                    /// <summary>
                    /// The column name for {Schema}.{Table}.{ColumnName}.
                    /// </summary>
                    public const string LastModifiedUtc = "LastModifiedUtc";

                    /// <summary>
                    /// The column name for {Schema}.{Table}.{ColumnName}.
                    /// </summary>
                    public const string InstallDateUtc = "InstallDateUtc";

                    /// <summary>
                    /// The column name for {Schema}.{Table}.{ColumnName}.
                    /// </summary>
                    public const string UpgradeDateUtc = "UpgradeDateUtc";

                    /// <summary>
                    /// The column name for {Schema}.{Table}.{ColumnName}.
                    /// </summary>
                    public const string LastReportedURI = "LastReportedURI";
                }
            }
            public static partial class AppInstanceAuthentication {
                /// <summary>
                /// The name of the database table and DataSet Table for {Schema}.{Table}.
                /// </summary>
                public const string Name = "AppInstanceAuthentication";
                /// <summary>
                /// Defines constants for columns of {Schema}.{Table}.
                /// </summary>
                public static partial class Cols {
                    /// <summary>
                    /// The column name for {Schema}.{Table}.{ColumnName}.
                    /// </summary>
                    public const string Id = "Id";

                    /// <summary>
                    /// The column name for {Schema}.{Table}.{ColumnName}.
                    /// </summary>
                    public const string AppInstanceId = "AppInstanceId";

                    /// <summary>
                    /// The column name for {Schema}.{Table}.{ColumnName}.
                    /// </summary>
                    public const string AuthToken = "AuthToken";

                    /// <summary>
                    /// The column name for {Schema}.{Table}.{ColumnName}.
                    /// </summary>
                    public const string SyncUsername = "SyncUsername";

                    /// <summary>
                    /// The column name for {Schema}.{Table}.{ColumnName}.
                    /// </summary>
                    public const string ExpiresUtc = "ExpiresUtc";

                    /// <summary>
                    /// The column name for {Schema}.{Table}.{ColumnName}.
                    /// </summary>
                    public const string CreatedUtc = "CreatedUtc";

                    /// <summary>
                    /// The column name for {Schema}.{Table}.{ColumnName}.
                    /// </summary>
                    public const string AuthTokenModifiedUtc = "AuthTokenModifiedUtc";

                    /// <summary>
                    /// The column name for {Schema}.{Table}.{ColumnName}.
                    /// </summary>
                    public const string LastModifiedUtc = "LastModifiedUtc";

                    /// <summary>
                    /// The column name for {Schema}.{Table}.{ColumnName}.
                    /// </summary>
                    public const string Revoked = "Revoked";
                }
            }
            public static partial class ApplicationError {
                /// <summary>
                /// The name of the database table and DataSet Table for {Schema}.{Table}.
                /// </summary>
                public const string Name = "ApplicationError";
                /// <summary>
                /// Defines constants for columns of {Schema}.{Table}.
                /// </summary>
                public static partial class Cols {
                    /// <summary>
                    /// The column name for {Schema}.{Table}.{ColumnName}.
                    /// </summary>
                    public const string Sequence = "ID";

                    /// <summary>
                    /// The column name for {Schema}.{Table}.{ColumnName}.
                    /// </summary>
                    public const string ErrorId = "ErrorId";

                    /// <summary>
                    /// The column name for {Schema}.{Table}.{ColumnName}.
                    /// </summary>
                    public const string AppName = "AppName";

                    /// <summary>
                    /// The column name for {Schema}.{Table}.{ColumnName}.
                    /// </summary>
                    public const string AppType = "AppType";

                    /// <summary>
                    /// The column name for {Schema}.{Table}.{ColumnName}.
                    /// </summary>
                    public const string AppVersion = "AppVersion";

                    /// <summary>
                    /// The column name for {Schema}.{Table}.{ColumnName}.
                    /// </summary>
                    public const string ClientName = "ClientName";

                    /// <summary>
                    /// The column name for {Schema}.{Table}.{ColumnName}.
                    /// </summary>
                    public const string Source = "Source";

                    /// <summary>
                    /// The column name for {Schema}.{Table}.{ColumnName}.
                    /// </summary>
                    public const string ErrorCode = "ErrorCode";

                    /// <summary>
                    /// The column name for {Schema}.{Table}.{ColumnName}.
                    /// </summary>
                    public const string ErrorType = "ErrorType";

                    /// <summary>
                    /// The column name for {Schema}.{Table}.{ColumnName}.
                    /// </summary>
                    public const string ErrorMessage = "ErrorMessage";

                    /// <summary>
                    /// The column name for {Schema}.{Table}.{ColumnName}.
                    /// </summary>
                    public const string ErrorDetails = "ErrorDetails";

                    /// <summary>
                    /// The column name for {Schema}.{Table}.{ColumnName}.
                    /// </summary>
                    public const string PlatformDetails = "PlatformDetails";

                    /// <summary>
                    /// The column name for {Schema}.{Table}.{ColumnName}.
                    /// </summary>
                    public const string IntraUsername = "IntraUsername";

                    /// <summary>
                    /// The column name for {Schema}.{Table}.{ColumnName}.
                    /// </summary>
                    public const string User = "User";

                    /// <summary>
                    /// The column name for {Schema}.{Table}.{ColumnName}.
                    /// </summary>
                    public const string TimeUtc = "TimeUtc";

                    /// <summary>
                    /// The column name for {Schema}.{Table}.{ColumnName}.
                    /// </summary>
                    public const string ProfileId = "ProfileId";

                    /// <summary>
                    /// The column name for {Schema}.{Table}.{ColumnName}.
                    /// </summary>
                    public const string AppName2 = "AppName2";

                    /// <summary>
                    /// The column name for {Schema}.{Table}.{ColumnName}.
                    /// </summary>
                    public const string AppType2 = "AppType2";

                    /// <summary>
                    /// The column name for {Schema}.{Table}.{ColumnName}.
                    /// </summary>
                    public const string AppVersion2 = "AppVersion2";

                    /// <summary>
                    /// The column name for {Schema}.{Table}.{ColumnName}.
                    /// </summary>
                    public const string ClientName2 = "ClientName2";
                }
            }
            public static partial class Asset {
                /// <summary>
                /// The name of the database table and DataSet Table for {Schema}.{Table}.
                /// </summary>
                public const string Name = "Asset";
                /// <summary>
                /// Each item variable column is this prefix plus an unpadded number from 1 to 20.
                /// For example, "ItemVar" + 7 gives "ItemVar7", which equals Cols.ItemVar7.
                /// Renaming the prefix without renaming the columns, or the reverse, breaks that
                /// pairing.
                /// </summary>
                public const string ColNamePrefix_ItemVar = "ItemVar";
                /// <summary>
                /// Defines constants for columns of {Schema}.{Table}.
                /// </summary>
                public static partial class Cols {
                    /// <summary>
                    /// The column name for {Schema}.{Table}.{ColumnName}.
                    /// </summary>
                    public const string Id = "ID";

                    /// <summary>
                    /// The column name for {Schema}.{Table}.{ColumnName}.
                    /// </summary>
                    public const string AssetId = "AssetID";

                    /// <summary>
                    /// The column name for {Schema}.{Table}.{ColumnName}.
                    /// </summary>
                    public const string ItemVar1 = "ItemVar1";

                    /// <summary>
                    /// The column name for {Schema}.{Table}.{ColumnName}.
                    /// </summary>
                    public const string ItemVar2 = "ItemVar2";

                    /// <summary>
                    /// The column name for {Schema}.{Table}.{ColumnName}.
                    /// </summary>
                    public const string ItemVar3 = "ItemVar3";

                    /// <summary>
                    /// The column name for {Schema}.{Table}.{ColumnName}.
                    /// </summary>
                    public const string ItemVar4 = "ItemVar4";

                    /// <summary>
                    /// The column name for {Schema}.{Table}.{ColumnName}.
                    /// </summary>
                    public const string ItemVar5 = "ItemVar5";

                    /// <summary>
                    /// The column name for {Schema}.{Table}.{ColumnName}.
                    /// </summary>
                    public const string ItemVar6 = "ItemVar6";

                    /// <summary>
                    /// The column name for {Schema}.{Table}.{ColumnName}.
                    /// </summary>
                    public const string ItemVar7 = "ItemVar7";

                    /// <summary>
                    /// The column name for {Schema}.{Table}.{ColumnName}.
                    /// </summary>
                    public const string ItemVar8 = "ItemVar8";

                    /// <summary>
                    /// The column name for {Schema}.{Table}.{ColumnName}.
                    /// </summary>
                    public const string ItemVar9 = "ItemVar9";

                    /// <summary>
                    /// The column name for {Schema}.{Table}.{ColumnName}.
                    /// </summary>
                    public const string ItemVar10 = "ItemVar10";

                    /// <summary>
                    /// The column name for {Schema}.{Table}.{ColumnName}.
                    /// </summary>
                    public const string ItemVar11 = "ItemVar11";

                    /// <summary>
                    /// The column name for {Schema}.{Table}.{ColumnName}.
                    /// </summary>
                    public const string ItemVar12 = "ItemVar12";

                    /// <summary>
                    /// The column name for {Schema}.{Table}.{ColumnName}.
                    /// </summary>
                    public const string ItemVar13 = "ItemVar13";

                    /// <summary>
                    /// The column name for {Schema}.{Table}.{ColumnName}.
                    /// </summary>
                    public const string ItemVar14 = "ItemVar14";

                    /// <summary>
                    /// The column name for {Schema}.{Table}.{ColumnName}.
                    /// </summary>
                    public const string ItemVar15 = "ItemVar15";

                    /// <summary>
                    /// The column name for {Schema}.{Table}.{ColumnName}.
                    /// </summary>
                    public const string ItemVar16 = "ItemVar16";

                    /// <summary>
                    /// The column name for {Schema}.{Table}.{ColumnName}.
                    /// </summary>
                    public const string ItemVar17 = "ItemVar17";

                    /// <summary>
                    /// The column name for {Schema}.{Table}.{ColumnName}.
                    /// </summary>
                    public const string ItemVar18 = "ItemVar18";

                    /// <summary>
                    /// The column name for {Schema}.{Table}.{ColumnName}.
                    /// </summary>
                    public const string ItemVar19 = "ItemVar19";

                    /// <summary>
                    /// The column name for {Schema}.{Table}.{ColumnName}.
                    /// </summary>
                    public const string ItemVar20 = "ItemVar20";

                    /// <summary>
                    /// The column name for {Schema}.{Table}.{ColumnName}.
                    /// </summary>
                    public const string AssetDate = "AssetDate";

                    /// <summary>
                    /// The column name for {Schema}.{Table}.{ColumnName}.
                    /// </summary>
                    public const string ProfileId = "ProfileID";
                }
            }
            public static partial class AssetFileReferences {
                /// <summary>
                /// The name of the database table and DataSet Table for {Schema}.{Table}.
                /// </summary>
                public const string Name = "AssetFileReferences";
                /// <summary>
                /// Defines constants for columns of {Schema}.{Table}.
                /// </summary>
                public static partial class Cols {
                    /// <summary>
                    /// The column name for {Schema}.{Table}.{ColumnName}.
                    /// </summary>
                    public const string AhId = "AH_ID";

                    /// <summary>
                    /// The column name for {Schema}.{Table}.{ColumnName}.
                    /// </summary>
                    public const string FileId = "FileId";

                    /// <summary>
                    /// The column name for {Schema}.{Table}.{ColumnName}.
                    /// </summary>
                    public const string AssetId = "AssetId";

                    /// <summary>
                    /// The column name for {Schema}.{Table}.{ColumnName}.
                    /// </summary>
                    public const string ProfileId = "ProfileId";

                    /// <summary>
                    /// The column name for {Schema}.{Table}.{ColumnName}.
                    /// </summary>
                    public const string OriginalAhId = "OriginalAhId";

                    /// <summary>
                    /// The column name for {Schema}.{Table}.{ColumnName}.
                    /// </summary>
                    public const string FileName = "FileName";

                    /// <summary>
                    /// The column name for {Schema}.{Table}.{ColumnName}.
                    /// </summary>
                    public const string FileGuid = "FileGuid";
                }
            }
            public static partial class AssetFiles {
                /// <summary>
                /// The name of the database table and DataSet Table for {Schema}.{Table}.
                /// </summary>
                public const string Name = "AssetFiles";
                /// <summary>
                /// Defines constants for columns of {Schema}.{Table}.
                /// </summary>
                public static partial class Cols {
                    /// <summary>
                    /// The column name for {Schema}.{Table}.{ColumnName}.
                    /// </summary>
                    public const string FileId = "FileId";

                    /// <summary>
                    /// The column name for {Schema}.{Table}.{ColumnName}.
                    /// </summary>
                    public const string FileHash = "FileHash";

                    /// <summary>
                    /// The column name for {Schema}.{Table}.{ColumnName}.
                    /// </summary>
                    public const string FileSize = "FileSize";

                    /// <summary>
                    /// The column name for {Schema}.{Table}.{ColumnName}.
                    /// </summary>
                    public const string FileGUID = "FileGUID";

                    /// <summary>
                    /// The column name for {Schema}.{Table}.{ColumnName}.
                    /// </summary>
                    public const string MimeType = "MimeType";

                    /// <summary>
                    /// The column name for {Schema}.{Table}.{ColumnName}.
                    /// </summary>
                    public const string FileData = "FileData";

                    /// <summary>
                    /// The column name for {Schema}.{Table}.{ColumnName}.
                    /// </summary>
                    public const string FileOriginalPath = "FileOriginalPath";

                    /// <summary>
                    /// The column name for {Schema}.{Table}.{ColumnName}.
                    /// </summary>
                    public const string FileLastModifiedUtc = "FileLastModifiedUtc";

                    /// <summary>
                    /// The column name for {Schema}.{Table}.{ColumnName}.
                    /// </summary>
                    public const string FileName = "FileName";

                    /// <summary>
                    /// The column name for {Schema}.{Table}.{ColumnName}.
                    /// </summary>
                    public const string FileExtension = "FileExtension";

                    /// <summary>
                    /// The column name for {Schema}.{Table}.{ColumnName}.
                    /// </summary>
                    public const string FileDescription = "FileDescription";
                }
            }
            public static partial class AssetHistory {
                /// <summary>
                /// The name of the database table and DataSet Table for {Schema}.{Table}.
                /// </summary>
                public const string Name = "AssetHistory";
                /// <summary>
                /// History variable columns are this prefix plus a number from 1 to 10, for example
                /// "HVar" + 10 = "HVar10". HDate, HStatus and HParent share the leading H but not
                /// this prefix, so a test on "HVar" leaves them out.
                /// </summary>
                public const string ColNamePrefix_HistoryVar = "HVar";
                /// <summary>
                /// Defines constants for columns of {Schema}.{Table}.
                /// </summary>
                public static partial class Cols {
                    /// <summary>
                    /// The column name for {Schema}.{Table}.{ColumnName}.
                    /// </summary>
                    public const string Id = "ID";

                    /// <summary>
                    /// The column name for {Schema}.{Table}.{ColumnName}.
                    /// </summary>
                    public const string AssetId = "AssetID";

                    /// <summary>
                    /// The column name for {Schema}.{Table}.{ColumnName}.
                    /// </summary>
                    public const string Carrier = "Carrier";

                    /// <summary>
                    /// The column name for {Schema}.{Table}.{ColumnName}.
                    /// </summary>
                    public const string CurrentId = "CurrentID";

                    /// <summary>
                    /// The column name for {Schema}.{Table}.{ColumnName}.
                    /// </summary>
                    public const string DestinationId = "DestinationID";

                    /// <summary>
                    /// The column name for {Schema}.{Table}.{ColumnName}.
                    /// </summary>
                    public const string OwnerId = "OwnerID";

                    /// <summary>
                    /// The column name for {Schema}.{Table}.{ColumnName}.
                    /// </summary>
                    public const string IntraUserName = "IntraUsername";

                    /// <summary>
                    /// The column name for {Schema}.{Table}.{ColumnName}.
                    /// </summary>
                    public const string ClientName = "ClientName";

                    /// <summary>
                    /// The column name for {Schema}.{Table}.{ColumnName}.
                    /// </summary>
                    public const string ClientId = "ClientId";

                    /// <summary>
                    /// The column name for {Schema}.{Table}.{ColumnName}.
                    /// </summary>
                    public const string HDate = "HDate";

                    /// <summary>
                    /// The column name for {Schema}.{Table}.{ColumnName}.
                    /// </summary>
                    public const string HStatus = "HStatus";

                    /// <summary>
                    /// The column name for {Schema}.{Table}.{ColumnName}.
                    /// </summary>
                    public const string HParent = "HParent";

                    /// <summary>
                    /// The column name for {Schema}.{Table}.{ColumnName}.
                    /// </summary>
                    public const string HVar1 = "HVar1";

                    /// <summary>
                    /// The column name for {Schema}.{Table}.{ColumnName}.
                    /// </summary>
                    public const string HVar2 = "HVar2";

                    /// <summary>
                    /// The column name for {Schema}.{Table}.{ColumnName}.
                    /// </summary>
                    public const string HVar3 = "HVar3";

                    /// <summary>
                    /// The column name for {Schema}.{Table}.{ColumnName}.
                    /// </summary>
                    public const string HVar4 = "HVar4";

                    /// <summary>
                    /// The column name for {Schema}.{Table}.{ColumnName}.
                    /// </summary>
                    public const string HVar5 = "HVar5";

                    /// <summary>
                    /// The column name for {Schema}.{Table}.{ColumnName}.
                    /// </summary>
                    public const string HVar6 = "HVar6";

                    /// <summary>
                    /// The column name for {Schema}.{Table}.{ColumnName}.
                    /// </summary>
                    public const string HVar7 = "HVar7";

                    /// <summary>
                    /// The column name for {Schema}.{Table}.{ColumnName}.
                    /// </summary>
                    public const string HVar8 = "HVar8";

                    /// <summary>
                    /// The column name for {Schema}.{Table}.{ColumnName}.
                    /// </summary>
                    public const string HVar9 = "HVar9";

                    /// <summary>
                    /// The column name for {Schema}.{Table}.{ColumnName}.
                    /// </summary>
                    public const string HVar10 = "HVar10";

                    /// <summary>
                    /// The column name for {Schema}.{Table}.{ColumnName}.
                    /// </summary>
                    public const string SignatureId = "SignatureID";

                    /// <summary>
                    /// The column name for {Schema}.{Table}.{ColumnName}.
                    /// </summary>
                    public const string ImageId = "ImageID";

                    /// <summary>
                    /// The column name for {Schema}.{Table}.{ColumnName}.
                    /// </summary>
                    public const string UpdatedByParent = "UpdatedByParent";

                    /// <summary>
                    /// The column name for {Schema}.{Table}.{ColumnName}.
                    /// </summary>
                    public const string ExplicitOwnerId = "ExplicitOwnerId";

                    /// <summary>
                    /// The column name for {Schema}.{Table}.{ColumnName}.
                    /// </summary>
                    public const string ExplicitDestId = "ExplicitDestId";

                    /// <summary>
                    /// The column name for {Schema}.{Table}.{ColumnName}.
                    /// </summary>
                    public const string ProfileId = "ProfileId";

                    /// <summary>
                    /// The column name for {Schema}.{Table}.{ColumnName}.
                    /// </summary>
                    public const string ManifestId = "ManifestId";

                    /// <summary>
                    /// The column name for {Schema}.{Table}.{ColumnName}.
                    /// </summary>
                    public const string OriginalAssetID = "OriginalAssetID";

                    /// <summary>
                    /// The column name for {Schema}.{Table}.{ColumnName}.
                    /// </summary>
                    public const string AssetSourceId = "AssetSourceId";

                    /// <summary>
                    /// The column name for {Schema}.{Table}.{ColumnName}.
                    /// </summary>
                    public const string AssetType = "AssetType";

                    /// <summary>
                    /// The column name for {Schema}.{Table}.{ColumnName}.
                    /// </summary>
                    public const string InsertDate = "InsertDate";
                }
            }
            public static partial class AssetHistoryLocation {
                /// <summary>
                /// The name of the database table and DataSet Table for {Schema}.{Table}.
                /// </summary>
                public const string Name = "AssetHistoryLocation";
                /// <summary>
                /// Defines constants for columns of {Schema}.{Table}.
                /// </summary>
                public static partial class Cols {
                    /// <summary>
                    /// The column name for {Schema}.{Table}.{ColumnName}.
                    /// </summary>
                    public const string Id = "ID";

                    /// <summary>
                    /// The column name for {Schema}.{Table}.{ColumnName}.
                    /// </summary>
                    public const string AhId = "AhId";

                    /// <summary>
                    /// The column name for {Schema}.{Table}.{ColumnName}.
                    /// </summary>
                    public const string Latitude = "Latitude";

                    /// <summary>
                    /// The column name for {Schema}.{Table}.{ColumnName}.
                    /// </summary>
                    public const string Longitude = "Longitude";

                    /// <summary>
                    /// The column name for {Schema}.{Table}.{ColumnName}.
                    /// </summary>
                    public const string Altitude = "Altitude";

                    /// <summary>
                    /// The column name for {Schema}.{Table}.{ColumnName}.
                    /// </summary>
                    public const string Accuracy = "Accuracy";

                    /// <summary>
                    /// The column name for {Schema}.{Table}.{ColumnName}.
                    /// </summary>
                    public const string Speed = "Speed";

                    /// <summary>
                    /// The column name for {Schema}.{Table}.{ColumnName}.
                    /// </summary>
                    public const string LocationUtcTime = "LocationUtcTime";
                }
            }
            public static partial class AssetItemVars {
                /// <summary>
                /// The name of the database table and DataSet Table for {Schema}.{Table}.
                /// </summary>
                public const string Name = "AssetItemVars";
                /// <summary>
                /// Defines constants for columns of {Schema}.{Table}.
                /// </summary>
                public static partial class Cols {
                    /// <summary>
                    /// The column name for {Schema}.{Table}.{ColumnName}.
                    /// </summary>
                    public const string ID = "ID";

                    /// <summary>
                    /// The column name for {Schema}.{Table}.{ColumnName}.
                    /// </summary>
                    public const string Asset_ID = "Asset_ID";

                    /// <summary>
                    /// The column name for {Schema}.{Table}.{ColumnName}.
                    /// </summary>
                    public const string AssetID = "AssetID";

                    /// <summary>
                    /// The column name for {Schema}.{Table}.{ColumnName}.
                    /// </summary>
                    public const string ItemVarID = "ItemVarID";

                    /// <summary>
                    /// The column name for {Schema}.{Table}.{ColumnName}.
                    /// </summary>
                    public const string ItemVarValue = "ItemVarValue";

                    /// <summary>
                    /// The column name for {Schema}.{Table}.{ColumnName}.
                    /// </summary>
                    public const string ItemVarValue_INT = "ItemVarValue_INT";

                    /// <summary>
                    /// The column name for {Schema}.{Table}.{ColumnName}.
                    /// </summary>
                    public const string ItemVarValue_DATETIME = "ItemVarValue_DATETIME";

                    /// <summary>
                    /// The column name for {Schema}.{Table}.{ColumnName}.
                    /// </summary>
                    public const string ItemVarValue_BLOB = "ItemVarValue_BLOB";

                    /// <summary>
                    /// The column name for {Schema}.{Table}.{ColumnName}.
                    /// </summary>
                    public const string ItemVarValue_TEXT = "ItemVarValue_TEXT";

                    /// <summary>
                    /// The column name for {Schema}.{Table}.{ColumnName}.
                    /// </summary>
                    public const string ProfileID = "ProfileID";
                }
            }
            public static partial class AuditLog {
                /// <summary>
                /// The name of the database table and DataSet Table for {Schema}.{Table}.
                /// </summary>
                public const string Name = "AuditLog";
                /// <summary>
                /// Defines constants for columns of {Schema}.{Table}.
                /// </summary>
                public static partial class Cols {
                    /// <summary>
                    /// The column name for {Schema}.{Table}.{ColumnName}.
                    /// </summary>
                    public const string Id = "Id";

                    /// <summary>
                    /// The column name for {Schema}.{Table}.{ColumnName}.
                    /// </summary>
                    public const string TableName = "TableName";

                    /// <summary>
                    /// The column name for {Schema}.{Table}.{ColumnName}.
                    /// </summary>
                    public const string Username = "Username";

                    /// <summary>
                    /// The column name for {Schema}.{Table}.{ColumnName}.
                    /// </summary>
                    public const string ClientName = "ClientName";

                    /// <summary>
                    /// The column name for {Schema}.{Table}.{ColumnName}.
                    /// </summary>
                    public const string ClientType = "ClientType";

                    /// <summary>
                    /// The column name for {Schema}.{Table}.{ColumnName}.
                    /// </summary>
                    public const string DbOperation = "DbOperation";

                    /// <summary>
                    /// The column name for {Schema}.{Table}.{ColumnName}.
                    /// </summary>
                    public const string ClientIpAddress = "ClientIpAddress";

                    /// <summary>
                    /// The column name for {Schema}.{Table}.{ColumnName}.
                    /// </summary>
                    public const string OperationName = "OperationName";

                    /// <summary>
                    /// The column name for {Schema}.{Table}.{ColumnName}.
                    /// </summary>
                    public const string OperationId = "OperationId";

                    /// <summary>
                    /// The column name for {Schema}.{Table}.{ColumnName}.
                    /// </summary>
                    public const string EventDateUtc = "EventDateUtc";

                    /// <summary>
                    /// The column name for {Schema}.{Table}.{ColumnName}.
                    /// </summary>
                    public const string OldData = "OldData";

                    /// <summary>
                    /// The column name for {Schema}.{Table}.{ColumnName}.
                    /// </summary>
                    public const string NewData = "NewData";

                    /// <summary>
                    /// The column name for {Schema}.{Table}.{ColumnName}.
                    /// </summary>
                    public const string ClientVersion = "ClientVersion";

                    /// <summary>
                    /// The column name for {Schema}.{Table}.{ColumnName}.
                    /// </summary>
                    public const string ServerVersion = "ServerVersion";

                    /// <summary>
                    /// The column name for {Schema}.{Table}.{ColumnName}.
                    /// </summary>
                    public const string ProfileId = "ProfileId";
                }
            }
            public static partial class BadPasswords {
                /// <summary>
                /// The name of the database table and DataSet Table for {Schema}.{Table}.
                /// </summary>
                public const string Name = "BadPasswords";
                /// <summary>
                /// Defines constants for columns of {Schema}.{Table}.
                /// </summary>
                public static partial class Cols {
                    /// <summary>
                    /// The column name for {Schema}.{Table}.{ColumnName}.
                    /// </summary>
                    public const string Id = "Id";

                    /// <summary>
                    /// The column name for {Schema}.{Table}.{ColumnName}.
                    /// </summary>
                    public const string PasswordText = "PasswordText";

                    /// <summary>
                    /// The column name for {Schema}.{Table}.{ColumnName}.
                    /// </summary>
                    public const string ProfileId = "ProfileId";
                }
            }
            public static partial class BarcodeWhitelist {
                /// <summary>
                /// The name of the database table and DataSet Table for {Schema}.{Table}.
                /// </summary>
                public const string Name = "BarcodeWhitelist";
                /// <summary>
                /// Defines constants for columns of {Schema}.{Table}.
                /// </summary>
                public static partial class Cols {
                    /// <summary>
                    /// The column name for {Schema}.{Table}.{ColumnName}.
                    /// </summary>
                    public const string Id = "Id";

                    /// <summary>
                    /// The column name for {Schema}.{Table}.{ColumnName}.
                    /// </summary>
                    public const string Name = "Name";

                    /// <summary>
                    /// The column name for {Schema}.{Table}.{ColumnName}.
                    /// </summary>
                    public const string RegexPattern = "RegexPattern";

                    /// <summary>
                    /// The column name for {Schema}.{Table}.{ColumnName}.
                    /// </summary>
                    public const string RegexOptions = "RegexOptions";

                    /// <summary>
                    /// The column name for {Schema}.{Table}.{ColumnName}.
                    /// </summary>
                    public const string BuiltInId = "BuiltInId";

                    /// <summary>
                    /// The column name for {Schema}.{Table}.{ColumnName}.
                    /// </summary>
                    public const string LastModifiedUtc = "LastModifiedUtc";

                    /// <summary>
                    /// The column name for {Schema}.{Table}.{ColumnName}.
                    /// </summary>
                    public const string ts = "ts";

                    /// <summary>
                    /// The column name for {Schema}.{Table}.{ColumnName}.
                    /// </summary>
                    public const string ts_long = "ts_long";

                    /// <summary>
                    /// The column name for {Schema}.{Table}.{ColumnName}.
                    /// </summary>
                    public const string Enabled = "Enabled";

                    /// <summary>
                    /// The column name for {Schema}.{Table}.{ColumnName}.
                    /// </summary>
                    public const string ProfileId = "ProfileId";
                }
            }
            public static partial class BusinessCalendar {
                /// <summary>
                /// The name of the database table and DataSet Table for {Schema}.{Table}.
                /// </summary>
                public const string Name = "BusinessCalendar";
                /// <summary>
                /// Defines constants for columns of {Schema}.{Table}.
                /// </summary>
                public static partial class Cols {
                    /// <summary>
                    /// The column name for {Schema}.{Table}.{ColumnName}.
                    /// </summary>
                    public const string CalendarDate = "CalendarDate";

                    /// <summary>
                    /// The column name for {Schema}.{Table}.{ColumnName}.
                    /// </summary>
                    public const string StartTime = "StartTime";

                    /// <summary>
                    /// The column name for {Schema}.{Table}.{ColumnName}.
                    /// </summary>
                    public const string EndTime = "EndTime";

                    /// <summary>
                    /// The column name for {Schema}.{Table}.{ColumnName}.
                    /// </summary>
                    public const string Name = "Name";

                    /// <summary>
                    /// The column name for {Schema}.{Table}.{ColumnName}.
                    /// </summary>
                    public const string Description = "Description";

                    /// <summary>
                    /// The column name for {Schema}.{Table}.{ColumnName}.
                    /// </summary>
                    public const string IsAutoGenerated = "IsAutoGenerated";

                    /// <summary>
                    /// The column name for {Schema}.{Table}.{ColumnName}.
                    /// </summary>
                    public const string DayType = "DayType";

                    /// <summary>
                    /// The column name for {Schema}.{Table}.{ColumnName}.
                    /// </summary>
                    public const string ProfileID = "ProfileID";
                }
            }
            public static partial class CarrierServicesRels {
                /// <summary>
                /// The name of the database table and DataSet Table for {Schema}.{Table}.
                /// </summary>
                public const string Name = "CarrierServicesRels";
                /// <summary>
                /// Defines constants for columns of {Schema}.{Table}.
                /// </summary>
                public static partial class Cols {
                    /// <summary>
                    /// The column name for {Schema}.{Table}.{ColumnName}.
                    /// </summary>
                    public const string Id = "ID";

                    /// <summary>
                    /// The column name for {Schema}.{Table}.{ColumnName}.
                    /// </summary>
                    public const string BuiltInId = "BuiltInId";

                    /// <summary>
                    /// The column name for {Schema}.{Table}.{ColumnName}.
                    /// </summary>
                    public const string CarrierCode = "CarrierCode";

                    /// <summary>
                    /// The column name for {Schema}.{Table}.{ColumnName}.
                    /// </summary>
                    public const string CarrierName = "CarrierName";

                    /// <summary>
                    /// The column name for {Schema}.{Table}.{ColumnName}.
                    /// </summary>
                    public const string IdSize = "IDSize";

                    /// <summary>
                    /// The column name for {Schema}.{Table}.{ColumnName}.
                    /// </summary>
                    public const string ServiceStart = "ServiceStart";

                    /// <summary>
                    /// The column name for {Schema}.{Table}.{ColumnName}.
                    /// </summary>
                    public const string ServiceLength = "ServiceLength";

                    /// <summary>
                    /// The column name for {Schema}.{Table}.{ColumnName}.
                    /// </summary>
                    public const string ServiceValue = "ServiceValue";

                    /// <summary>
                    /// The column name for {Schema}.{Table}.{ColumnName}.
                    /// </summary>
                    public const string MaskStart = "MaskStart";

                    /// <summary>
                    /// The column name for {Schema}.{Table}.{ColumnName}.
                    /// </summary>
                    public const string MaskLength = "MaskLength";

                    /// <summary>
                    /// The column name for {Schema}.{Table}.{ColumnName}.
                    /// </summary>
                    public const string MaskValue = "MaskValue";

                    /// <summary>
                    /// The column name for {Schema}.{Table}.{ColumnName}.
                    /// </summary>
                    public const string TruncStart = "TruncStart";

                    /// <summary>
                    /// The column name for {Schema}.{Table}.{ColumnName}.
                    /// </summary>
                    public const string TruncEnd = "TruncEnd";

                    /// <summary>
                    /// The column name for {Schema}.{Table}.{ColumnName}.
                    /// </summary>
                    public const string TruncType = "TruncType";

                    /// <summary>
                    /// The column name for {Schema}.{Table}.{ColumnName}.
                    /// </summary>
                    public const string ServiceDescription = "ServiceDescription";

                    /// <summary>
                    /// The column name for {Schema}.{Table}.{ColumnName}.
                    /// </summary>
                    public const string SenderAccountStart = "SenderAccountStart";

                    /// <summary>
                    /// The column name for {Schema}.{Table}.{ColumnName}.
                    /// </summary>
                    public const string SenderAccountLength = "SenderAccountLength";

                    /// <summary>
                    /// The column name for {Schema}.{Table}.{ColumnName}.
                    /// </summary>
                    public const string SystemServices = "SystemServices";

                    /// <summary>
                    /// The column name for {Schema}.{Table}.{ColumnName}.
                    /// </summary>
                    public const string DateTimeModified = "DateTimeModified";

                    /// <summary>
                    /// The column name for {Schema}.{Table}.{ColumnName}.
                    /// </summary>
                    public const string LogoFilename = "LogoFilename";

                    /// <summary>
                    /// The column name for {Schema}.{Table}.{ColumnName}.
                    /// </summary>
                    public const string ProfileId = "ProfileID";
                }
            }
            public static partial class ClientConfig {
                /// <summary>
                /// The name of the database table and DataSet Table for {Schema}.{Table}.
                /// </summary>
                public const string Name = "ClientConfig";
                /// <summary>
                /// Defines constants for columns of {Schema}.{Table}.
                /// </summary>
                public static partial class Cols {
                    /// <summary>
                    /// The column name for {Schema}.{Table}.{ColumnName}.
                    /// </summary>
                    public const string Id = "ID";

                    /// <summary>
                    /// The column name for {Schema}.{Table}.{ColumnName}.
                    /// </summary>
                    public const string Client_Id = "Client_ID";

                    /// <summary>
                    /// The column name for {Schema}.{Table}.{ColumnName}.
                    /// </summary>
                    public const string Client_Section = "Client_Section";

                    /// <summary>
                    /// The column name for {Schema}.{Table}.{ColumnName}.
                    /// </summary>
                    public const string Client_Setting = "Client_Setting";

                    /// <summary>
                    /// The column name for {Schema}.{Table}.{ColumnName}.
                    /// </summary>
                    public const string Setting_VarId = "Setting_VarId";

                    /// <summary>
                    /// The column name for {Schema}.{Table}.{ColumnName}.
                    /// </summary>
                    public const string Client_Value = "Client_Value";

                    /// <summary>
                    /// The column name for {Schema}.{Table}.{ColumnName}.
                    /// </summary>
                    public const string AllowClientToModify = "AllowClientToModify";

                    /// <summary>
                    /// The column name for {Schema}.{Table}.{ColumnName}.
                    /// </summary>
                    public const string LastModifiedUtc = "LastModifiedUtc";

                    /// <summary>
                    /// The column name for {Schema}.{Table}.{ColumnName}.
                    /// </summary>
                    public const string ts = "ts";

                    /// <summary>
                    /// The column name for {Schema}.{Table}.{ColumnName}.
                    /// </summary>
                    public const string ts_long = "ts_long";
                }
            }
            public static partial class ClientDevice {
                /// <summary>
                /// The name of the database table and DataSet Table for {Schema}.{Table}.
                /// </summary>
                public const string Name = "ClientDevice";
                /// <summary>
                /// Defines constants for columns of {Schema}.{Table}.
                /// </summary>
                public static partial class Cols {
                    /// <summary>
                    /// The column name for {Schema}.{Table}.{ColumnName}.
                    /// </summary>
                    public const string Id = "Id";

                    /// <summary>
                    /// The column name for {Schema}.{Table}.{ColumnName}.
                    /// </summary>
                    public const string Name = "Name";

                    /// <summary>
                    /// The column name for {Schema}.{Table}.{ColumnName}.
                    /// </summary>
                    public const string ComputerType = "ComputerType";

                    /// <summary>
                    /// The column name for {Schema}.{Table}.{ColumnName}.
                    /// </summary>
                    public const string FingerPrint = "FingerPrint";

                    /// <summary>
                    /// The column name for {Schema}.{Table}.{ColumnName}.
                    /// </summary>
                    public const string FriendlyName = "FriendlyName";

                    /// <summary>
                    /// The column name for {Schema}.{Table}.{ColumnName}.
                    /// </summary>
                    public const string OsType = "OsType";

                    /// <summary>
                    /// The column name for {Schema}.{Table}.{ColumnName}.
                    /// </summary>
                    public const string LastReportedURI = "LastReportedURI";

                    /// <summary>
                    /// The column name for {Schema}.{Table}.{ColumnName}.
                    /// </summary>
                    public const string LastModifiedUtc = "LastModifiedUtc";
                }
            }
            public static partial class ClientDeviceDetails {
                /// <summary>
                /// The name of the database table and DataSet Table for {Schema}.{Table}.
                /// </summary>
                public const string Name = "ClientDeviceDetails";
                /// <summary>
                /// Defines constants for columns of {Schema}.{Table}.
                /// </summary>
                public static partial class Cols {
                    /// <summary>
                    /// The column name for {Schema}.{Table}.{ColumnName}.
                    /// </summary>
                    public const string Id = "Id";

                    /// <summary>
                    /// The column name for {Schema}.{Table}.{ColumnName}.
                    /// </summary>
                    public const string ClientDeviceId = "ClientDeviceId";

                    /// <summary>
                    /// The column name for {Schema}.{Table}.{ColumnName}.
                    /// </summary>
                    public const string Key = "Key";

                    /// <summary>
                    /// The column name for {Schema}.{Table}.{ColumnName}.
                    /// </summary>
                    public const string Value = "Value";

                    /// <summary>
                    /// The column name for {Schema}.{Table}.{ColumnName}.
                    /// </summary>
                    public const string LastModifiedUtc = "LastModifiedUtc";
                }
            }
            public static partial class ClientGlobalConfig {
                /// <summary>
                /// The name of the database table and DataSet Table for {Schema}.{Table}.
                /// </summary>
                public const string Name = "ClientGlobalConfig";
                /// <summary>
                /// Defines constants for columns of {Schema}.{Table}.
                /// </summary>
                public static partial class Cols {
                    /// <summary>
                    /// The column name for {Schema}.{Table}.{ColumnName}.
                    /// </summary>
                    public const string Id = "ID";

                    /// <summary>
                    /// The column name for {Schema}.{Table}.{ColumnName}.
                    /// </summary>
                    public const string ClientName = "ClientName";

                    /// <summary>
                    /// The column name for {Schema}.{Table}.{ColumnName}.
                    /// </summary>
                    public const string ClientType = "ClientType";

                    /// <summary>
                    /// The column name for {Schema}.{Table}.{ColumnName}.
                    /// </summary>
                    public const string Key = "Key";

                    /// <summary>
                    /// The column name for {Schema}.{Table}.{ColumnName}.
                    /// </summary>
                    public const string Value = "Value";

                    /// <summary>
                    /// The column name for {Schema}.{Table}.{ColumnName}.
                    /// </summary>
                    public const string LastModifiedUtc = "LastModifiedUtc";

                    /// <summary>
                    /// The column name for {Schema}.{Table}.{ColumnName}.
                    /// </summary>
                    public const string ts = "ts";

                    /// <summary>
                    /// The column name for {Schema}.{Table}.{ColumnName}.
                    /// </summary>
                    public const string ts_long = "ts_long";
                }
            }
            public static partial class ClientList {
                /// <summary>
                /// The name of the database table and DataSet Table for {Schema}.{Table}.
                /// </summary>
                public const string Name = "ClientList";
                /// <summary>
                /// Defines constants for columns of {Schema}.{Table}.
                /// </summary>
                public static partial class Cols {
                    /// <summary>
                    /// The column name for {Schema}.{Table}.{ColumnName}.
                    /// </summary>
                    public const string Id = "ID";

                    /// <summary>
                    /// The column name for {Schema}.{Table}.{ColumnName}.
                    /// </summary>
                    public const string Client_Id = "Client_ID";

                    /// <summary>
                    /// The column name for {Schema}.{Table}.{ColumnName}.
                    /// </summary>
                    public const string Client_Name = "Client_Name";

                    /// <summary>
                    /// The column name for {Schema}.{Table}.{ColumnName}.
                    /// </summary>
                    public const string Client_Type = "Client_Type";

                    /// <summary>
                    /// The column name for {Schema}.{Table}.{ColumnName}.
                    /// </summary>
                    public const string Client_Description = "Client_Description";

                    /// <summary>
                    /// The column name for {Schema}.{Table}.{ColumnName}.
                    /// </summary>
                    public const string Client_Version = "Client_Version";

                    /// <summary>
                    /// The column name for {Schema}.{Table}.{ColumnName}.
                    /// </summary>
                    public const string Client_ProfileId = "Client_ProfileId";
                }
            }
            public static partial class ClientProcess {
                /// <summary>
                /// The name of the database table and DataSet Table for {Schema}.{Table}.
                /// </summary>
                public const string Name = "ClientProcess";
                /// <summary>
                /// Defines constants for columns of {Schema}.{Table}.
                /// </summary>
                public static partial class Cols {
                    /// <summary>
                    /// The column name for {Schema}.{Table}.{ColumnName}.
                    /// </summary>
                    public const string Id = "Id";

                    /// <summary>
                    /// The column name for {Schema}.{Table}.{ColumnName}.
                    /// </summary>
                    public const string ClientId = "ClientId";

                    /// <summary>
                    /// The column name for {Schema}.{Table}.{ColumnName}.
                    /// </summary>
                    public const string Name = "Name";

                    /// <summary>
                    /// The column name for {Schema}.{Table}.{ColumnName}.
                    /// </summary>
                    public const string Description = "Description";

                    /// <summary>
                    /// The column name for {Schema}.{Table}.{ColumnName}.
                    /// </summary>
                    public const string Type = "Type";

                    /// <summary>
                    /// The column name for {Schema}.{Table}.{ColumnName}.
                    /// </summary>
                    public const string Disabled = "Disabled";

                    /// <summary>
                    /// The column name for {Schema}.{Table}.{ColumnName}.
                    /// </summary>
                    public const string DisplayOrder = "DisplayOrder";

                    /// <summary>
                    /// The column name for {Schema}.{Table}.{ColumnName}.
                    /// </summary>
                    public const string ProfileId = "ProfileId";

                    /// <summary>
                    /// The column name for {Schema}.{Table}.{ColumnName}.
                    /// </summary>
                    public const string LastModifiedUtc = "LastModifiedUtc";

                    /// <summary>
                    /// The column name for {Schema}.{Table}.{ColumnName}.
                    /// </summary>
                    public const string ts = "ts";

                    /// <summary>
                    /// The column name for {Schema}.{Table}.{ColumnName}.
                    /// </summary>
                    public const string ts_long = "ts_long";
                }
            }
            public static partial class ClientProcessAutomationLog {
                /// <summary>
                /// The name of the database table and DataSet Table for {Schema}.{Table}.
                /// </summary>
                public const string Name = "ClientProcessAutomationLog";
                /// <summary>
                /// Defines constants for columns of {Schema}.{Table}.
                /// </summary>
                public static partial class Cols {
                    /// <summary>
                    /// The column name for {Schema}.{Table}.{ColumnName}.
                    /// </summary>
                    public const string ID = "ID";

                    /// <summary>
                    /// The column name for {Schema}.{Table}.{ColumnName}.
                    /// </summary>
                    public const string RuleId = "RuleId";

                    /// <summary>
                    /// The column name for {Schema}.{Table}.{ColumnName}.
                    /// </summary>
                    public const string ExecutionId = "ExecutionId";

                    /// <summary>
                    /// The column name for {Schema}.{Table}.{ColumnName}.
                    /// </summary>
                    public const string EventDate = "EventDate";

                    /// <summary>
                    /// The column name for {Schema}.{Table}.{ColumnName}.
                    /// </summary>
                    public const string ClientName = "ClientName";

                    /// <summary>
                    /// The column name for {Schema}.{Table}.{ColumnName}.
                    /// </summary>
                    public const string ClientType = "ClientType";

                    /// <summary>
                    /// The column name for {Schema}.{Table}.{ColumnName}.
                    /// </summary>
                    public const string Username = "Username";

                    /// <summary>
                    /// The column name for {Schema}.{Table}.{ColumnName}.
                    /// </summary>
                    public const string TriggerSource = "TriggerSource";

                    /// <summary>
                    /// The column name for {Schema}.{Table}.{ColumnName}.
                    /// </summary>
                    public const string AppVersion = "AppVersion";

                    /// <summary>
                    /// The column name for {Schema}.{Table}.{ColumnName}.
                    /// </summary>
                    public const string RuleVersion = "RuleVersion";
                }
            }
            public static partial class ClientProcessAutomationLogDetails {
                /// <summary>
                /// The name of the database table and DataSet Table for {Schema}.{Table}.
                /// </summary>
                public const string Name = "ClientProcessAutomationLogDetails";
                /// <summary>
                /// Defines constants for columns of {Schema}.{Table}.
                /// </summary>
                public static partial class Cols {
                    /// <summary>
                    /// The column name for {Schema}.{Table}.{ColumnName}.
                    /// </summary>
                    public const string ID = "ID";

                    /// <summary>
                    /// The column name for {Schema}.{Table}.{ColumnName}.
                    /// </summary>
                    public const string GUID = "GUID";

                    /// <summary>
                    /// The column name for {Schema}.{Table}.{ColumnName}.
                    /// </summary>
                    public const string ExecutionId = "ExecutionId";

                    /// <summary>
                    /// The column name for {Schema}.{Table}.{ColumnName}.
                    /// </summary>
                    public const string SourceType = "SourceType";

                    /// <summary>
                    /// The column name for {Schema}.{Table}.{ColumnName}.
                    /// </summary>
                    public const string SourceId = "SourceId";

                    /// <summary>
                    /// The column name for {Schema}.{Table}.{ColumnName}.
                    /// </summary>
                    public const string EventType = "EventType";

                    /// <summary>
                    /// The column name for {Schema}.{Table}.{ColumnName}.
                    /// </summary>
                    public const string EventDate = "EventDate";

                    /// <summary>
                    /// The column name for {Schema}.{Table}.{ColumnName}.
                    /// </summary>
                    public const string Message = "Message";
                }
            }
            public static partial class ClientProcessAutomationRules {
                /// <summary>
                /// The name of the database table and DataSet Table for {Schema}.{Table}.
                /// </summary>
                public const string Name = "ClientProcessAutomationRules";
                /// <summary>
                /// Defines constants for columns of {Schema}.{Table}.
                /// </summary>
                public static partial class Cols {
                    /// <summary>
                    /// The column name for {Schema}.{Table}.{ColumnName}.
                    /// </summary>
                    public const string ID = "ID";

                    /// <summary>
                    /// The column name for {Schema}.{Table}.{ColumnName}.
                    /// </summary>
                    public const string Name = "Name";

                    /// <summary>
                    /// The column name for {Schema}.{Table}.{ColumnName}.
                    /// </summary>
                    public const string ClientProcessId = "ClientProcessId";

                    /// <summary>
                    /// The column name for {Schema}.{Table}.{ColumnName}.
                    /// </summary>
                    public const string Description = "Description";

                    /// <summary>
                    /// The column name for {Schema}.{Table}.{ColumnName}.
                    /// </summary>
                    public const string Data = "Data";

                    /// <summary>
                    /// The column name for {Schema}.{Table}.{ColumnName}.
                    /// </summary>
                    public const string TriggerType = "TriggerType";

                    /// <summary>
                    /// The column name for {Schema}.{Table}.{ColumnName}.
                    /// </summary>
                    public const string ConfigSetReference = "ConfigSetReference";

                    /// <summary>
                    /// The column name for {Schema}.{Table}.{ColumnName}.
                    /// </summary>
                    public const string Disabled = "Disabled";

                    /// <summary>
                    /// The column name for {Schema}.{Table}.{ColumnName}.
                    /// </summary>
                    public const string Priority = "Priority";

                    /// <summary>
                    /// The column name for {Schema}.{Table}.{ColumnName}.
                    /// </summary>
                    public const string Version = "Version";

                    /// <summary>
                    /// The column name for {Schema}.{Table}.{ColumnName}.
                    /// </summary>
                    public const string LogLevel = "LogLevel";

                    /// <summary>
                    /// The column name for {Schema}.{Table}.{ColumnName}.
                    /// </summary>
                    public const string LastModifiedUtc = "LastModifiedUtc";

                    /// <summary>
                    /// The column name for {Schema}.{Table}.{ColumnName}.
                    /// </summary>
                    public const string ts = "ts";

                    /// <summary>
                    /// The column name for {Schema}.{Table}.{ColumnName}.
                    /// </summary>
                    public const string ts_long = "ts_long";
                }
            }
            public static partial class ClientProcessAutomationRulesHistory {
                /// <summary>
                /// The name of the database table and DataSet Table for {Schema}.{Table}.
                /// </summary>
                public const string Name = "ClientProcessAutomationRulesHistory";
                /// <summary>
                /// Defines constants for columns of {Schema}.{Table}.
                /// </summary>
                public static partial class Cols {
                    /// <summary>
                    /// The column name for {Schema}.{Table}.{ColumnName}.
                    /// </summary>
                    public const string ID = "ID";

                    /// <summary>
                    /// The column name for {Schema}.{Table}.{ColumnName}.
                    /// </summary>
                    public const string RuleId = "RuleId";

                    /// <summary>
                    /// The column name for {Schema}.{Table}.{ColumnName}.
                    /// </summary>
                    public const string Version = "Version";

                    /// <summary>
                    /// The column name for {Schema}.{Table}.{ColumnName}.
                    /// </summary>
                    public const string Data = "Data";

                    /// <summary>
                    /// The column name for {Schema}.{Table}.{ColumnName}.
                    /// </summary>
                    public const string LastModifiedUtc = "LastModifiedUtc";
                }
            }
            public static partial class ClientProcessConfig {
                /// <summary>
                /// The name of the database table and DataSet Table for {Schema}.{Table}.
                /// </summary>
                public const string Name = "ClientProcessConfig";
                /// <summary>
                /// Defines constants for columns of {Schema}.{Table}.
                /// </summary>
                public static partial class Cols {
                    /// <summary>
                    /// The column name for {Schema}.{Table}.{ColumnName}.
                    /// </summary>
                    public const string Id = "Id";

                    /// <summary>
                    /// The column name for {Schema}.{Table}.{ColumnName}.
                    /// </summary>
                    public const string ClientProcessId = "ClientProcessId";

                    /// <summary>
                    /// The column name for {Schema}.{Table}.{ColumnName}.
                    /// </summary>
                    public const string Key = "Key";

                    /// <summary>
                    /// The column name for {Schema}.{Table}.{ColumnName}.
                    /// </summary>
                    public const string Value = "Value";

                    /// <summary>
                    /// The column name for {Schema}.{Table}.{ColumnName}.
                    /// </summary>
                    public const string VarId = "VarId";

                    /// <summary>
                    /// The column name for {Schema}.{Table}.{ColumnName}.
                    /// </summary>
                    public const string LastModifiedUtc = "LastModifiedUtc";

                    /// <summary>
                    /// The column name for {Schema}.{Table}.{ColumnName}.
                    /// </summary>
                    public const string ts = "ts";

                    /// <summary>
                    /// The column name for {Schema}.{Table}.{ColumnName}.
                    /// </summary>
                    public const string ts_long = "ts_long";
                }
            }
            public static partial class ConfigurationSet {
                /// <summary>
                /// The name of the database table and DataSet Table for {Schema}.{Table}.
                /// </summary>
                public const string Name = "ConfigurationSet";
                /// <summary>
                /// Defines constants for columns of {Schema}.{Table}.
                /// </summary>
                public static partial class Cols {
                    /// <summary>
                    /// The column name for {Schema}.{Table}.{ColumnName}.
                    /// </summary>
                    public const string Id = "ID";

                    /// <summary>
                    /// The column name for {Schema}.{Table}.{ColumnName}.
                    /// </summary>
                    public const string ConfigType = "ConfigType";

                    /// <summary>
                    /// The column name for {Schema}.{Table}.{ColumnName}.
                    /// </summary>
                    public const string Name = "Name";

                    /// <summary>
                    /// The column name for {Schema}.{Table}.{ColumnName}.
                    /// </summary>
                    public const string Description = "Description";

                    /// <summary>
                    /// The column name for {Schema}.{Table}.{ColumnName}.
                    /// </summary>
                    public const string ConfigData = "ConfigData";

                    /// <summary>
                    /// The column name for {Schema}.{Table}.{ColumnName}.
                    /// </summary>
                    public const string Extra1 = "Extra1";

                    /// <summary>
                    /// The column name for {Schema}.{Table}.{ColumnName}.
                    /// </summary>
                    public const string Version = "Version";

                    /// <summary>
                    /// The column name for {Schema}.{Table}.{ColumnName}.
                    /// </summary>
                    public const string ProfileId = "ProfileId";

                    /// <summary>
                    /// The column name for {Schema}.{Table}.{ColumnName}.
                    /// </summary>
                    public const string LastModifiedUtc = "LastModifiedUtc";

                    /// <summary>
                    /// The column name for {Schema}.{Table}.{ColumnName}.
                    /// </summary>
                    public const string ts = "ts";

                    /// <summary>
                    /// The column name for {Schema}.{Table}.{ColumnName}.
                    /// </summary>
                    public const string ts_long = "ts_long";
                }
            }
            public static partial class DesktopLabels {
                /// <summary>
                /// The name of the database table and DataSet Table for {Schema}.{Table}.
                /// </summary>
                public const string Name = "Labels";
                /// <summary>
                /// Defines constants for columns of {Schema}.{Table}.
                /// </summary>
                public static partial class Cols {
                    /// <summary>
                    /// The column name for {Schema}.{Table}.{ColumnName}.
                    /// </summary>
                    public const string LabelId = "Label_ID";

                    /// <summary>
                    /// The column name for {Schema}.{Table}.{ColumnName}.
                    /// </summary>
                    public const string LabelName = "Label_Name";

                    /// <summary>
                    /// The column name for {Schema}.{Table}.{ColumnName}.
                    /// </summary>
                    public const string LabelDescription = "Label_Description";

                    /// <summary>
                    /// The column name for {Schema}.{Table}.{ColumnName}.
                    /// </summary>
                    public const string LabelData = "Label_Data";

                    /// <summary>
                    /// The column name for {Schema}.{Table}.{ColumnName}.
                    /// </summary>
                    public const string ProfileId = "ProfileID";
                }
            }
            public static partial class EmailOutboxAttachments {
                /// <summary>
                /// The name of the database table and DataSet Table for {Schema}.{Table}.
                /// </summary>
                public const string Name = "EmailOutboxAttachments";
                /// <summary>
                /// Defines constants for columns of {Schema}.{Table}.
                /// </summary>
                public static partial class Cols {
                    /// <summary>
                    /// The column name for {Schema}.{Table}.{ColumnName}.
                    /// </summary>
                    public const string Id = "ID";

                    /// <summary>
                    /// The column name for {Schema}.{Table}.{ColumnName}.
                    /// </summary>
                    public const string Email_QueueId = "Email_QueueId";

                    /// <summary>
                    /// The column name for {Schema}.{Table}.{ColumnName}.
                    /// </summary>
                    public const string AttachmentType = "AttachmentType";

                    /// <summary>
                    /// The column name for {Schema}.{Table}.{ColumnName}.
                    /// </summary>
                    public const string DisplayName = "DisplayName";

                    /// <summary>
                    /// The column name for {Schema}.{Table}.{ColumnName}.
                    /// </summary>
                    public const string IntraFileType = "IntraFileType";

                    /// <summary>
                    /// The column name for {Schema}.{Table}.{ColumnName}.
                    /// </summary>
                    public const string IntraFileId = "IntraFileId";

                    /// <summary>
                    /// The column name for {Schema}.{Table}.{ColumnName}.
                    /// </summary>
                    public const string AttachmentData = "AttachmentData";
                }
            }
            public static partial class Email_Queue {
                /// <summary>
                /// The name of the database table and DataSet Table for {Schema}.{Table}.
                /// </summary>
                public const string Name = "Email_Queue";
                /// <summary>
                /// Defines constants for columns of {Schema}.{Table}.
                /// </summary>
                public static partial class Cols {
                    /// <summary>
                    /// The column name for {Schema}.{Table}.{ColumnName}.
                    /// </summary>
                    public const string Id = "Email_QueueId";

                    /// <summary>
                    /// The column name for {Schema}.{Table}.{ColumnName}.
                    /// </summary>
                    public const string AH_Id = "AH_ID";

                    /// <summary>
                    /// The column name for {Schema}.{Table}.{ColumnName}.
                    /// </summary>
                    public const string To = "Email_To";

                    /// <summary>
                    /// The column name for {Schema}.{Table}.{ColumnName}.
                    /// </summary>
                    public const string Cc = "Email_Cc";

                    /// <summary>
                    /// The column name for {Schema}.{Table}.{ColumnName}.
                    /// </summary>
                    public const string Bcc = "Email_Bcc";

                    /// <summary>
                    /// The column name for {Schema}.{Table}.{ColumnName}.
                    /// </summary>
                    public const string Subject = "Email_Subject";

                    /// <summary>
                    /// The column name for {Schema}.{Table}.{ColumnName}.
                    /// </summary>
                    public const string Body = "Email_Body";

                    /// <summary>
                    /// The column name for {Schema}.{Table}.{ColumnName}.
                    /// </summary>
                    public const string Attachments = "Email_Attachments";

                    /// <summary>
                    /// The column name for {Schema}.{Table}.{ColumnName}.
                    /// </summary>
                    public const string SignatureId = "Email_SigImageID";

                    /// <summary>
                    /// The column name for {Schema}.{Table}.{ColumnName}.
                    /// </summary>
                    public const string ImageId = "Email_HImageID";

                    /// <summary>
                    /// The column name for {Schema}.{Table}.{ColumnName}.
                    /// </summary>
                    public const string QueueDate = "Email_QueueDate";

                    /// <summary>
                    /// The column name for {Schema}.{Table}.{ColumnName}.
                    /// </summary>
                    public const string QueueRetries = "Email_QueueRetries";

                    /// <summary>
                    /// The column name for {Schema}.{Table}.{ColumnName}.
                    /// </summary>
                    public const string QueueStatus = "Email_QueueStatus";

                    /// <summary>
                    /// The column name for {Schema}.{Table}.{ColumnName}.
                    /// </summary>
                    public const string QueueStatusCode = "QueueStatusCode";

                    /// <summary>
                    /// The column name for {Schema}.{Table}.{ColumnName}.
                    /// </summary>
                    public const string IgnoreGroupSetting = "IgnoreGroupSetting";

                    /// <summary>
                    /// The column name for {Schema}.{Table}.{ColumnName}.
                    /// </summary>
                    public const string SendDate = "Email_SendDate";

                    /// <summary>
                    /// The column name for {Schema}.{Table}.{ColumnName}.
                    /// </summary>
                    public const string BodyType = "Email_BodyType";

                    /// <summary>
                    /// The column name for {Schema}.{Table}.{ColumnName}.
                    /// </summary>
                    public const string EmailType = "EmailType";

                    /// <summary>
                    /// The column name for {Schema}.{Table}.{ColumnName}.
                    /// </summary>
                    public const string DelayUntil = "DelayUntil";

                    /// <summary>
                    /// The column name for {Schema}.{Table}.{ColumnName}.
                    /// </summary>
                    public const string BatchId = "BatchID";

                    /// <summary>
                    /// The column name for {Schema}.{Table}.{ColumnName}.
                    /// </summary>
                    public const string ServiceId = "ServiceId";

                    /// <summary>
                    /// The column name for {Schema}.{Table}.{ColumnName}.
                    /// </summary>
                    public const string ServiceMsgStatus = "ServiceMsgStatus";

                    /// <summary>
                    /// The column name for {Schema}.{Table}.{ColumnName}.
                    /// </summary>
                    public const string ErrorMessage = "ErrorMessage";

                    /// <summary>
                    /// The column name for {Schema}.{Table}.{ColumnName}.
                    /// </summary>
                    public const string ProfileId = "ProfileID";
                }
            }
            public static partial class EmailsToProcess {
                /// <summary>
                /// The name of the database table and DataSet Table for {Schema}.{Table}.
                /// </summary>
                public const string Name = "EmailsToProcess";
                /// <summary>
                /// Defines constants for columns of {Schema}.{Table}.
                /// </summary>
                public static partial class Cols {
                    /// <summary>
                    /// The column name for {Schema}.{Table}.{ColumnName}.
                    /// </summary>
                    public const string AssetHistory_Id = "AssetHistory_ID";
                }
            }
            public static partial class Flags {
                /// <summary>
                /// The name of the database table and DataSet Table for {Schema}.{Table}.
                /// </summary>
                public const string Name = "Flags";
                /// <summary>
                /// Defines constants for columns of {Schema}.{Table}.
                /// </summary>
                public static partial class Cols {
                    /// <summary>
                    /// The column name for {Schema}.{Table}.{ColumnName}.
                    /// </summary>
                    public const string Id = "ID";

                    /// <summary>
                    /// The column name for {Schema}.{Table}.{ColumnName}.
                    /// </summary>
                    public const string FlagType = "FlagType";

                    /// <summary>
                    /// The column name for {Schema}.{Table}.{ColumnName}.
                    /// </summary>
                    public const string FlagRefId = "FlagRefID";

                    /// <summary>
                    /// The column name for {Schema}.{Table}.{ColumnName}.
                    /// </summary>
                    public const string FlagDescription = "FlagDescription";

                    /// <summary>
                    /// The column name for {Schema}.{Table}.{ColumnName}.
                    /// </summary>
                    public const string FlagActive = "FlagActive";

                    /// <summary>
                    /// The column name for {Schema}.{Table}.{ColumnName}.
                    /// </summary>
                    public const string FlagAdder = "FlagAdder";

                    /// <summary>
                    /// The column name for {Schema}.{Table}.{ColumnName}.
                    /// </summary>
                    public const string FlagStartDate = "FlagStartDate";

                    /// <summary>
                    /// The column name for {Schema}.{Table}.{ColumnName}.
                    /// </summary>
                    public const string FlagEndDate = "FlagEndDate";

                    /// <summary>
                    /// The column name for {Schema}.{Table}.{ColumnName}.
                    /// </summary>
                    public const string ProfileId = "ProfileID";

                    /// <summary>
                    /// The column name for {Schema}.{Table}.{ColumnName}.
                    /// </summary>
                    public const string LastModified = "LastModified";
                }

                /// <summary>
                /// This enum sits beside Cols, so Flags.FlagType is the enum while
                /// Flags.Cols.FlagType is the column-name string. No values are given, so Asset is
                /// 0 and Recipient is 1. Inserting or reordering members shifts those numbers, and
                /// renaming a member changes its ToString text.
                /// </summary>
                public enum FlagType {
                    Asset,
                    Recipient,
                }

            }
            public static partial class FunctionId {
                /// <summary>
                /// The name of the database table and DataSet Table for {Schema}.{Table}.
                /// </summary>
                public const string Name = "FunctionID";
                /// <summary>
                /// Defines constants for columns of {Schema}.{Table}.
                /// </summary>
                public static partial class Cols {
                    /// <summary>
                    /// The column name for {Schema}.{Table}.{ColumnName}.
                    /// </summary>
                    public const string Id = "ID";

                    /// <summary>
                    /// The column name for {Schema}.{Table}.{ColumnName}.
                    /// </summary>
                    public const string FunctionName = "FunctionName";

                    /// <summary>
                    /// The column name for {Schema}.{Table}.{ColumnName}.
                    /// </summary>
                    public const string FunctionDescription = "FunctionDescription";

                    /// <summary>
                    /// The column name for {Schema}.{Table}.{ColumnName}.
                    /// </summary>
                    public const string ProfileId = "ProfileID";

                    /// <summary>
                    /// The column name for {Schema}.{Table}.{ColumnName}.
                    /// </summary>
                    public const string ts = "ts";

                    /// <summary>
                    /// The column name for {Schema}.{Table}.{ColumnName}.
                    /// </summary>
                    public const string ts_long = "ts_long";
                }
            }
            public static partial class GlobalConfig {
                /// <summary>
                /// The name of the database table and DataSet Table for {Schema}.{Table}.
                /// </summary>
                public const string Name = "GlobalConfig";
                /// <summary>
                /// Defines constants for columns of {Schema}.{Table}.
                /// </summary>
                public static partial class Cols {
                    /// <summary>
                    /// The column name for {Schema}.{Table}.{ColumnName}.
                    /// </summary>
                    public const string Key = "Setting_Key";

                    /// <summary>
                    /// The column name for {Schema}.{Table}.{ColumnName}.
                    /// </summary>
                    public const string Setting_Key_String = "Setting_Key_String";

                    /// <summary>
                    /// The column name for {Schema}.{Table}.{ColumnName}.
                    /// </summary>
                    public const string Value = "Setting_Value";
                }
            }
            public static partial class GroupAccess {
                /// <summary>
                /// The name of the database table and DataSet Table for {Schema}.{Table}.
                /// </summary>
                public const string Name = "GroupAccess";
                /// <summary>
                /// Defines constants for columns of {Schema}.{Table}.
                /// </summary>
                public static partial class Cols {
                    /// <summary>
                    /// The column name for {Schema}.{Table}.{ColumnName}.
                    /// </summary>
                    public const string Id = "ID";

                    /// <summary>
                    /// The column name for {Schema}.{Table}.{ColumnName}.
                    /// </summary>
                    public const string GroupId = "GroupID";

                    /// <summary>
                    /// The column name for {Schema}.{Table}.{ColumnName}.
                    /// </summary>
                    public const string FunctionName = "FunctionName";

                    /// <summary>
                    /// The column name for {Schema}.{Table}.{ColumnName}.
                    /// </summary>
                    public const string ProfileId = "ProfileID";
                }
            }
            public static partial class GroupMembers {
                /// <summary>
                /// The name of the database table and DataSet Table for {Schema}.{Table}.
                /// </summary>
                public const string Name = "GroupMembers";
                /// <summary>
                /// Defines constants for columns of {Schema}.{Table}.
                /// </summary>
                public static partial class Cols {
                    /// <summary>
                    /// The column name for {Schema}.{Table}.{ColumnName}.
                    /// </summary>
                    public const string Id = "ID";

                    /// <summary>
                    /// The column name for {Schema}.{Table}.{ColumnName}.
                    /// </summary>
                    public const string GroupId = "GroupID";

                    /// <summary>
                    /// The column name for {Schema}.{Table}.{ColumnName}.
                    /// </summary>
                    public const string GroupUsersId = "GroupUsersID";

                    /// <summary>
                    /// The column name for {Schema}.{Table}.{ColumnName}.
                    /// </summary>
                    public const string ProfileId = "ProfileID";
                }
            }
            public static partial class GroupUserPasswordHistory {
                /// <summary>
                /// The name of the database table and DataSet Table for {Schema}.{Table}.
                /// </summary>
                public const string Name = "GroupUserPasswordHistory";
                /// <summary>
                /// Defines constants for columns of {Schema}.{Table}.
                /// </summary>
                public static partial class Cols {
                    /// <summary>
                    /// The column name for {Schema}.{Table}.{ColumnName}.
                    /// </summary>
                    public const string Id = "Id";

                    /// <summary>
                    /// The column name for {Schema}.{Table}.{ColumnName}.
                    /// </summary>
                    public const string UserId = "UserId";

                    /// <summary>
                    /// The column name for {Schema}.{Table}.{ColumnName}.
                    /// </summary>
                    public const string Username = "Username";

                    /// <summary>
                    /// The column name for {Schema}.{Table}.{ColumnName}.
                    /// </summary>
                    public const string Password = "Password";

                    /// <summary>
                    /// The column name for {Schema}.{Table}.{ColumnName}.
                    /// </summary>
                    public const string LastModifiedUtc = "LastModifiedUtc";
                }
            }
            public static partial class GroupUsers {
                /// <summary>
                /// The name of the database table and DataSet Table for {Schema}.{Table}.
                /// </summary>
                public const string Name = "GroupUsers";
                /// <summary>
                /// This has the same text, "Intra", as Groups.GROUP_TYPE_INTRA, but it is a
                /// separate constant. Changing one leaves the other as it was.
                /// </summary>
                public const string ACCOUNT_TYPE_INTRA = "Intra";
                /// <summary>
                /// Defines constants for columns of {Schema}.{Table}.
                /// </summary>
                public static partial class Cols {
                    /// <summary>
                    /// The column name for {Schema}.{Table}.{ColumnName}.
                    /// </summary>
                    public const string Id = "ID";

                    /// <summary>
                    /// The column name for {Schema}.{Table}.{ColumnName}.
                    /// </summary>
                    public const string Username = "Username";

                    /// <summary>
                    /// The column name for {Schema}.{Table}.{ColumnName}.
                    /// </summary>
                    public const string Password = "Password";

                    /// <summary>
                    /// The column name for {Schema}.{Table}.{ColumnName}.
                    /// </summary>
                    public const string LastModTime = "LastModTime";

                    /// <summary>
                    /// The column name for {Schema}.{Table}.{ColumnName}.
                    /// </summary>
                    public const string LastLoginTime = "LastLoginTime";

                    /// <summary>
                    /// The column name for {Schema}.{Table}.{ColumnName}.
                    /// </summary>
                    public const string FirstName = "FirstName";

                    /// <summary>
                    /// The column name for {Schema}.{Table}.{ColumnName}.
                    /// </summary>
                    public const string LastName = "LastName";

                    /// <summary>
                    /// The column name for {Schema}.{Table}.{ColumnName}.
                    /// </summary>
                    public const string PhoneNumber = "PhoneNumber";

                    /// <summary>
                    /// The column name for {Schema}.{Table}.{ColumnName}.
                    /// </summary>
                    public const string Email = "Email";

                    /// <summary>
                    /// The column name for {Schema}.{Table}.{ColumnName}.
                    /// </summary>
                    public const string Department = "Department";

                    /// <summary>
                    /// The column name for {Schema}.{Table}.{ColumnName}.
                    /// </summary>
                    public const string Note = "Note";

                    /// <summary>
                    /// The column name for {Schema}.{Table}.{ColumnName}.
                    /// </summary>
                    public const string ChangePassword = "ChangePassword";

                    /// <summary>
                    /// The column name for {Schema}.{Table}.{ColumnName}.
                    /// </summary>
                    public const string AllowChangePassword = "AllowChangePassword";

                    /// <summary>
                    /// The column name for {Schema}.{Table}.{ColumnName}.
                    /// </summary>
                    public const string PasswordModTime = "PasswordModTime";

                    /// <summary>
                    /// The column name for {Schema}.{Table}.{ColumnName}.
                    /// </summary>
                    public const string Enabled = "Enabled";

                    /// <summary>
                    /// The column name for {Schema}.{Table}.{ColumnName}.
                    /// </summary>
                    public const string BadLogins = "BadLogins";

                    /// <summary>
                    /// The column name for {Schema}.{Table}.{ColumnName}.
                    /// </summary>
                    public const string ProfileId = "ProfileID";

                    /// <summary>
                    /// The column name for {Schema}.{Table}.{ColumnName}.
                    /// </summary>
                    public const string EmpId = "EmpID";

                    /// <summary>
                    /// The column name for {Schema}.{Table}.{ColumnName}.
                    /// </summary>
                    public const string EnabledModTime = "EnabledModTime";

                    /// <summary>
                    /// The column name for {Schema}.{Table}.{ColumnName}.
                    /// </summary>
                    public const string ts = "ts";

                    /// <summary>
                    /// The column name for {Schema}.{Table}.{ColumnName}.
                    /// </summary>
                    public const string ts_long = "ts_long";

                    /// <summary>
                    /// The column name for {Schema}.{Table}.{ColumnName}.
                    /// </summary>
                    public const string LockoutUntil = "LockoutUntilUtc";

                    /// <summary>
                    /// The column name for {Schema}.{Table}.{ColumnName}.
                    /// </summary>
                    public const string ExpiresUtc = "ExpiresUtc";

                    /// <summary>
                    /// The column name for {Schema}.{Table}.{ColumnName}.
                    /// </summary>
                    public const string AccountType = "AccountType";
                }
            }
            public static partial class Groups {
                /// <summary>
                /// The name of the database table and DataSet Table for {Schema}.{Table}.
                /// </summary>
                public const string Name = "Groups";
                /// <summary>
                /// The value matches GroupUsers.ACCOUNT_TYPE_INTRA, but the two are kept as
                /// separate constants.
                /// </summary>
                public const string GROUP_TYPE_INTRA = "Intra";
                /// <summary>
                /// The constant's name says Windows, but its value is "NTLM". Code must compare
                /// against this constant rather than the word "Windows".
                /// </summary>
                public const string GROUP_TYPE_WINDOWS = "NTLM";
                /// <summary>
                /// Defines constants for columns of {Schema}.{Table}.
                /// </summary>
                public static partial class Cols {
                    /// <summary>
                    /// The column name for {Schema}.{Table}.{ColumnName}.
                    /// </summary>
                    public const string Id = "ID";

                    /// <summary>
                    /// The column name for {Schema}.{Table}.{ColumnName}.
                    /// </summary>
                    public const string GroupName = "GroupName";

                    /// <summary>
                    /// The column name for {Schema}.{Table}.{ColumnName}.
                    /// </summary>
                    public const string GroupDescription = "GroupDescription";

                    /// <summary>
                    /// The column name for {Schema}.{Table}.{ColumnName}.
                    /// </summary>
                    public const string LastModTime = "LastModTime";

                    /// <summary>
                    /// The column name for {Schema}.{Table}.{ColumnName}.
                    /// </summary>
                    public const string CreationTime = "CreationTime";

                    /// <summary>
                    /// The column name for {Schema}.{Table}.{ColumnName}.
                    /// </summary>
                    public const string GroupType = "GroupType";

                    /// <summary>
                    /// The column name for {Schema}.{Table}.{ColumnName}.
                    /// </summary>
                    public const string IsAdmin = "IsAdmin";

                    /// <summary>
                    /// The column name for {Schema}.{Table}.{ColumnName}.
                    /// </summary>
                    public const string ProfileId = "ProfileID";

                    /// <summary>
                    /// The column name for {Schema}.{Table}.{ColumnName}.
                    /// </summary>
                    public const string ts = "ts";

                    /// <summary>
                    /// The column name for {Schema}.{Table}.{ColumnName}.
                    /// </summary>
                    public const string ts_long = "ts_long";
                }
            }
            public static partial class HistoryVarValues {
                /// <summary>
                /// The name of the database table and DataSet Table for {Schema}.{Table}.
                /// </summary>
                public const string Name = "HistoryVarValues";
                /// <summary>
                /// Defines constants for columns of {Schema}.{Table}.
                /// </summary>
                public static partial class Cols {
                    /// <summary>
                    /// The column name for {Schema}.{Table}.{ColumnName}.
                    /// </summary>
                    public const string Id = "ID";

                    /// <summary>
                    /// The column name for {Schema}.{Table}.{ColumnName}.
                    /// </summary>
                    public const string HistoryVarId = "HistoryVarID";

                    /// <summary>
                    /// The column name for {Schema}.{Table}.{ColumnName}.
                    /// </summary>
                    public const string HistoryVarValueName = "HistoryVarValueName";

                    /// <summary>
                    /// The column name for {Schema}.{Table}.{ColumnName}.
                    /// </summary>
                    public const string ProfileId = "ProfileID";
                }
            }
            public static partial class HistoryVars {
                /// <summary>
                /// The name of the database table and DataSet Table for {Schema}.{Table}.
                /// </summary>
                public const string Name = "HistoryVars";
                /// <summary>
                /// Defines constants for columns of {Schema}.{Table}.
                /// </summary>
                public static partial class Cols {
                    /// <summary>
                    /// The column name for {Schema}.{Table}.{ColumnName}.
                    /// </summary>
                    public const string Id = "ID";

                    /// <summary>
                    /// The column name for {Schema}.{Table}.{ColumnName}.
                    /// </summary>
                    public const string HistoryVarNumber = "HistoryVarNumber";

                    /// <summary>
                    /// The column name for {Schema}.{Table}.{ColumnName}.
                    /// </summary>
                    public const string HistoryVarName = "HistoryVarName";

                    /// <summary>
                    /// The column name for {Schema}.{Table}.{ColumnName}.
                    /// </summary>
                    public const string ProfileId = "ProfileID";

                    /// <summary>
                    /// The column name for {Schema}.{Table}.{ColumnName}.
                    /// </summary>
                    public const string Enabled = "Enabled";
                }
            }
            public static partial class Images {
                /// <summary>
                /// The name of the database table and DataSet Table for {Schema}.{Table}.
                /// </summary>
                public const string Name = "Images";
                /// <summary>
                /// Defines constants for columns of {Schema}.{Table}.
                /// </summary>
                public static partial class Cols {
                    /// <summary>
                    /// The column name for {Schema}.{Table}.{ColumnName}.
                    /// </summary>
                    public const string Id = "Id";

                    /// <summary>
                    /// The column name for {Schema}.{Table}.{ColumnName}.
                    /// </summary>
                    public const string ImgId = "Img_ID";

                    /// <summary>
                    /// The column name for {Schema}.{Table}.{ColumnName}.
                    /// </summary>
                    public const string ImgData = "Img_Data";

                    /// <summary>
                    /// The column name for {Schema}.{Table}.{ColumnName}.
                    /// </summary>
                    public const string ImgDataFullRes = "Img_Data_Full_Res";

                    /// <summary>
                    /// The column name for {Schema}.{Table}.{ColumnName}.
                    /// </summary>
                    public const string Date = "Img_Date";

                    /// <summary>
                    /// The column name for {Schema}.{Table}.{ColumnName}.
                    /// </summary>
                    public const string ProfileId = "ProfileId";
                }
            }
            public static partial class IntraSystemUsers {
                /// <summary>
                /// The name of the database table and DataSet Table for {Schema}.{Table}.
                /// </summary>
                public const string Name = "IntraSystemUsers";
                /// <summary>
                /// Defines constants for columns of {Schema}.{Table}.
                /// </summary>
                public static partial class Cols {
                    /// <summary>
                    /// The column name for {Schema}.{Table}.{ColumnName}.
                    /// </summary>
                    public const string Id = "ID";

                    /// <summary>
                    /// The column name for {Schema}.{Table}.{ColumnName}.
                    /// </summary>
                    public const string Username = "Username";

                    /// <summary>
                    /// The column name for {Schema}.{Table}.{ColumnName}.
                    /// </summary>
                    public const string Password = "Password";

                    /// <summary>
                    /// The column name for {Schema}.{Table}.{ColumnName}.
                    /// </summary>
                    public const string SystemUserType = "SystemUserType";

                    /// <summary>
                    /// The column name for {Schema}.{Table}.{ColumnName}.
                    /// </summary>
                    public const string LastModTime = "LastModTime";

                    /// <summary>
                    /// The column name for {Schema}.{Table}.{ColumnName}.
                    /// </summary>
                    public const string LastLoginTime = "LastLoginTime";
                }
            }
            public static partial class ItemVars {
                /// <summary>
                /// The name of the database table and DataSet Table for {Schema}.{Table}.
                /// </summary>
                public const string Name = "ItemVars";
                /// <summary>
                /// Defines constants for columns of {Schema}.{Table}.
                /// </summary>
                public static partial class Cols {
                    /// <summary>
                    /// The column name for {Schema}.{Table}.{ColumnName}.
                    /// </summary>
                    public const string Id = "ID";

                    /// <summary>
                    /// The column name for {Schema}.{Table}.{ColumnName}.
                    /// </summary>
                    public const string ItemVarNumber = "ItemVarNumber";

                    /// <summary>
                    /// The column name for {Schema}.{Table}.{ColumnName}.
                    /// </summary>
                    public const string ItemVarName = "ItemVarName";

                    /// <summary>
                    /// The column name for {Schema}.{Table}.{ColumnName}.
                    /// </summary>
                    public const string GroupName = "GroupName";

                    /// <summary>
                    /// The column name for {Schema}.{Table}.{ColumnName}.
                    /// </summary>
                    public const string Description = "Description";

                    /// <summary>
                    /// The column name for {Schema}.{Table}.{ColumnName}.
                    /// </summary>
                    public const string ProfileId = "ProfileID";

                    /// <summary>
                    /// The column name for {Schema}.{Table}.{ColumnName}.
                    /// </summary>
                    public const string Enabled = "Enabled";

                    /// <summary>
                    /// The column name for {Schema}.{Table}.{ColumnName}.
                    /// </summary>
                    public const string ValueType = "ValueType";

                    /// <summary>
                    /// The column name for {Schema}.{Table}.{ColumnName}.
                    /// </summary>
                    public const string DesktopClientValueListId = "DesktopClientValueListId";

                    /// <summary>
                    /// The column name for {Schema}.{Table}.{ColumnName}.
                    /// </summary>
                    public const string MobileClientValueListId = "MobileClientValueListId";
                }
            }
            public static partial class KioskPrintLog {
                /// <summary>
                /// The name of the database table and DataSet Table for {Schema}.{Table}.
                /// </summary>
                public const string Name = "KioskPrintLog";
                /// <summary>
                /// Defines constants for columns of {Schema}.{Table}.
                /// </summary>
                public static partial class Cols {
                    /// <summary>
                    /// The column name for {Schema}.{Table}.{ColumnName}.
                    /// </summary>
                    public const string ID = "ID";

                    /// <summary>
                    /// The column name for {Schema}.{Table}.{ColumnName}.
                    /// </summary>
                    public const string EventDate = "EventDate";

                    /// <summary>
                    /// The column name for {Schema}.{Table}.{ColumnName}.
                    /// </summary>
                    public const string EventDateUtc = "EventDateUtc";

                    /// <summary>
                    /// The column name for {Schema}.{Table}.{ColumnName}.
                    /// </summary>
                    public const string ClientId = "ClientId";

                    /// <summary>
                    /// The column name for {Schema}.{Table}.{ColumnName}.
                    /// </summary>
                    public const string ClientName = "ClientName";

                    /// <summary>
                    /// The column name for {Schema}.{Table}.{ColumnName}.
                    /// </summary>
                    public const string LogType = "LogType";

                    /// <summary>
                    /// The column name for {Schema}.{Table}.{ColumnName}.
                    /// </summary>
                    public const string ProfileID = "ProfileID";
                }
            }
            public static partial class KioskPrintLogDetails {
                /// <summary>
                /// The name of the database table and DataSet Table for {Schema}.{Table}.
                /// </summary>
                public const string Name = "KioskPrintLogDetails";
                /// <summary>
                /// Defines constants for columns of {Schema}.{Table}.
                /// </summary>
                public static partial class Cols {
                    /// <summary>
                    /// The column name for {Schema}.{Table}.{ColumnName}.
                    /// </summary>
                    public const string ID = "ID";

                    /// <summary>
                    /// The column name for {Schema}.{Table}.{ColumnName}.
                    /// </summary>
                    public const string LogID = "LogID";

                    /// <summary>
                    /// The column name for {Schema}.{Table}.{ColumnName}.
                    /// </summary>
                    public const string EventDate = "EventDate";

                    /// <summary>
                    /// The column name for {Schema}.{Table}.{ColumnName}.
                    /// </summary>
                    public const string EventDateUtc = "EventDateUtc";

                    /// <summary>
                    /// The column name for {Schema}.{Table}.{ColumnName}.
                    /// </summary>
                    public const string SourceName = "SourceName";

                    /// <summary>
                    /// The column name for {Schema}.{Table}.{ColumnName}.
                    /// </summary>
                    public const string Status = "Status";

                    /// <summary>
                    /// The column name for {Schema}.{Table}.{ColumnName}.
                    /// </summary>
                    public const string Message = "Message";
                }
            }
            public static partial class KioskPrintQueue {
                /// <summary>
                /// The name of the database table and DataSet Table for {Schema}.{Table}.
                /// </summary>
                public const string Name = "KioskPrintQueue";
                /// <summary>
                /// Defines constants for columns of {Schema}.{Table}.
                /// </summary>
                public static partial class Cols {
                    /// <summary>
                    /// The column name for {Schema}.{Table}.{ColumnName}.
                    /// </summary>
                    public const string ID = "ID";

                    /// <summary>
                    /// The column name for {Schema}.{Table}.{ColumnName}.
                    /// </summary>
                    public const string AhId = "AhId";

                    /// <summary>
                    /// The column name for {Schema}.{Table}.{ColumnName}.
                    /// </summary>
                    public const string BatchId = "BatchId";

                    /// <summary>
                    /// The column name for {Schema}.{Table}.{ColumnName}.
                    /// </summary>
                    public const string ClientId = "ClientId";

                    /// <summary>
                    /// The column name for {Schema}.{Table}.{ColumnName}.
                    /// </summary>
                    public const string PrintStatus = "PrintStatus";

                    /// <summary>
                    /// The column name for {Schema}.{Table}.{ColumnName}.
                    /// </summary>
                    public const string Created = "Created";

                    /// <summary>
                    /// The column name for {Schema}.{Table}.{ColumnName}.
                    /// </summary>
                    public const string LastModified = "LastModified";

                    /// <summary>
                    /// The column name for {Schema}.{Table}.{ColumnName}.
                    /// </summary>
                    public const string PrintAttempts = "PrintAttempts";

                    /// <summary>
                    /// The column name for {Schema}.{Table}.{ColumnName}.
                    /// </summary>
                    public const string ErrorMessage = "ErrorMessage";
                }
            }
            public static partial class MailboxAssignments {
                /// <summary>
                /// The name of the database table and DataSet Table for {Schema}.{Table}.
                /// </summary>
                public const string Name = "MailboxAssignments";
                /// <summary>
                /// Defines constants for columns of {Schema}.{Table}.
                /// </summary>
                public static partial class Cols {
                    /// <summary>
                    /// The column name for {Schema}.{Table}.{ColumnName}.
                    /// </summary>
                    public const string ID = "ID";

                    /// <summary>
                    /// The column name for {Schema}.{Table}.{ColumnName}.
                    /// </summary>
                    public const string MailboxID = "MailboxID";

                    /// <summary>
                    /// The column name for {Schema}.{Table}.{ColumnName}.
                    /// </summary>
                    public const string EmpID = "EmpID";

                    /// <summary>
                    /// The column name for {Schema}.{Table}.{ColumnName}.
                    /// </summary>
                    public const string StartDate = "StartDate";

                    /// <summary>
                    /// The column name for {Schema}.{Table}.{ColumnName}.
                    /// </summary>
                    public const string EndDate = "EndDate";

                    /// <summary>
                    /// The column name for {Schema}.{Table}.{ColumnName}.
                    /// </summary>
                    public const string Status = "Status";

                    /// <summary>
                    /// The column name for {Schema}.{Table}.{ColumnName}.
                    /// </summary>
                    public const string LastModified = "LastModified";

                    /// <summary>
                    /// The column name for {Schema}.{Table}.{ColumnName}.
                    /// </summary>
                    public const string ProfileID = "ProfileID";
                }
            }
            public static partial class MailboxEmailEvents {
                /// <summary>
                /// The name of the database table and DataSet Table for {Schema}.{Table}.
                /// </summary>
                public const string Name = "MailboxEmailEvents";
                /// <summary>
                /// Defines constants for columns of {Schema}.{Table}.
                /// </summary>
                public static partial class Cols {
                    /// <summary>
                    /// The column name for {Schema}.{Table}.{ColumnName}.
                    /// </summary>
                    public const string ID = "ID";

                    /// <summary>
                    /// The column name for {Schema}.{Table}.{ColumnName}.
                    /// </summary>
                    public const string EventName = "EventName";

                    /// <summary>
                    /// The column name for {Schema}.{Table}.{ColumnName}.
                    /// </summary>
                    public const string EmailRecipient = "EmailRecipient";

                    /// <summary>
                    /// The column name for {Schema}.{Table}.{ColumnName}.
                    /// </summary>
                    public const string EmailSubject = "EmailSubject";

                    /// <summary>
                    /// The column name for {Schema}.{Table}.{ColumnName}.
                    /// </summary>
                    public const string EmailBody = "EmailBody";

                    /// <summary>
                    /// The column name for {Schema}.{Table}.{ColumnName}.
                    /// </summary>
                    public const string EmailBodyType = "EmailBodyType";

                    /// <summary>
                    /// The column name for {Schema}.{Table}.{ColumnName}.
                    /// </summary>
                    public const string ProfileID = "ProfileID";
                }
            }
            public static partial class MailboxEmailsToProcess {
                /// <summary>
                /// The name of the database table and DataSet Table for {Schema}.{Table}.
                /// </summary>
                public const string Name = "MailboxEmailsToProcess";
                /// <summary>
                /// Defines constants for columns of {Schema}.{Table}.
                /// </summary>
                public static partial class Cols {
                    /// <summary>
                    /// The column name for {Schema}.{Table}.{ColumnName}.
                    /// </summary>
                    public const string ID = "ID";

                    /// <summary>
                    /// The column name for {Schema}.{Table}.{ColumnName}.
                    /// </summary>
                    public const string EventName = "EventName";

                    /// <summary>
                    /// The column name for {Schema}.{Table}.{ColumnName}.
                    /// </summary>
                    public const string EmpID = "EmpID";

                    /// <summary>
                    /// The column name for {Schema}.{Table}.{ColumnName}.
                    /// </summary>
                    public const string MailboxAssignmentID = "MailboxAssignmentID";

                    /// <summary>
                    /// The column name for {Schema}.{Table}.{ColumnName}.
                    /// </summary>
                    public const string MailboxAssignmentLastMod = "MailboxAssignmentLastMod";

                    /// <summary>
                    /// The column name for {Schema}.{Table}.{ColumnName}.
                    /// </summary>
                    public const string MailboxOrderID = "MailboxOrderID";

                    /// <summary>
                    /// The column name for {Schema}.{Table}.{ColumnName}.
                    /// </summary>
                    public const string MailboxOrderHistoryID = "MailboxOrderHistoryID";

                    /// <summary>
                    /// The column name for {Schema}.{Table}.{ColumnName}.
                    /// </summary>
                    public const string Message = "Message";

                    /// <summary>
                    /// The column name for {Schema}.{Table}.{ColumnName}.
                    /// </summary>
                    public const string EventDate = "EventDate";

                    /// <summary>
                    /// The column name for {Schema}.{Table}.{ColumnName}.
                    /// </summary>
                    public const string ProfileID = "ProfileID";
                }
            }
            public static partial class MailboxEventLog {
                /// <summary>
                /// The name of the database table and DataSet Table for {Schema}.{Table}.
                /// </summary>
                public const string Name = "MailboxEventLog";
                /// <summary>
                /// Defines constants for columns of {Schema}.{Table}.
                /// </summary>
                public static partial class Cols {
                    /// <summary>
                    /// The column name for {Schema}.{Table}.{ColumnName}.
                    /// </summary>
                    public const string EmpID = "EmpID";

                    /// <summary>
                    /// The column name for {Schema}.{Table}.{ColumnName}.
                    /// </summary>
                    public const string OrderID = "OrderID";

                    /// <summary>
                    /// The column name for {Schema}.{Table}.{ColumnName}.
                    /// </summary>
                    public const string Section = "Section";

                    /// <summary>
                    /// The column name for {Schema}.{Table}.{ColumnName}.
                    /// </summary>
                    public const string EventType = "EventType";

                    /// <summary>
                    /// The column name for {Schema}.{Table}.{ColumnName}.
                    /// </summary>
                    public const string Code = "Code";

                    /// <summary>
                    /// The column name for {Schema}.{Table}.{ColumnName}.
                    /// </summary>
                    public const string Message = "Message";

                    /// <summary>
                    /// The column name for {Schema}.{Table}.{ColumnName}.
                    /// </summary>
                    public const string ClientAddress = "ClientAddress";

                    /// <summary>
                    /// The column name for {Schema}.{Table}.{ColumnName}.
                    /// </summary>
                    public const string SoftwareVersion = "SoftwareVersion";

                    /// <summary>
                    /// The column name for {Schema}.{Table}.{ColumnName}.
                    /// </summary>
                    public const string EventDate = "EventDate";

                    /// <summary>
                    /// The column name for {Schema}.{Table}.{ColumnName}.
                    /// </summary>
                    public const string ProfileID = "ProfileID";
                }
            }
            public static partial class MailboxLocation {
                /// <summary>
                /// The name of the database table and DataSet Table for {Schema}.{Table}.
                /// </summary>
                public const string Name = "MailboxLocation";
                /// <summary>
                /// Defines constants for columns of {Schema}.{Table}.
                /// </summary>
                public static partial class Cols {
                    /// <summary>
                    /// The column name for {Schema}.{Table}.{ColumnName}.
                    /// </summary>
                    public const string ID = "ID";

                    /// <summary>
                    /// The column name for {Schema}.{Table}.{ColumnName}.
                    /// </summary>
                    public const string LocationName = "LocationName";

                    /// <summary>
                    /// The column name for {Schema}.{Table}.{ColumnName}.
                    /// </summary>
                    public const string MailboxPrefix = "MailboxPrefix";

                    /// <summary>
                    /// The column name for {Schema}.{Table}.{ColumnName}.
                    /// </summary>
                    public const string MailboxSuffic = "MailboxSuffic";

                    /// <summary>
                    /// The column name for {Schema}.{Table}.{ColumnName}.
                    /// </summary>
                    public const string Street = "Street";

                    /// <summary>
                    /// The column name for {Schema}.{Table}.{ColumnName}.
                    /// </summary>
                    public const string City = "City";

                    /// <summary>
                    /// The column name for {Schema}.{Table}.{ColumnName}.
                    /// </summary>
                    public const string State = "State";

                    /// <summary>
                    /// The column name for {Schema}.{Table}.{ColumnName}.
                    /// </summary>
                    public const string ZipCode = "ZipCode";

                    /// <summary>
                    /// The column name for {Schema}.{Table}.{ColumnName}.
                    /// </summary>
                    public const string ProfileID = "ProfileID";
                }
            }
            public static partial class MailboxOrderHistory {
                /// <summary>
                /// The name of the database table and DataSet Table for {Schema}.{Table}.
                /// </summary>
                public const string Name = "MailboxOrderHistory";
                /// <summary>
                /// Defines constants for columns of {Schema}.{Table}.
                /// </summary>
                public static partial class Cols {
                    /// <summary>
                    /// The column name for {Schema}.{Table}.{ColumnName}.
                    /// </summary>
                    public const string ID = "ID";

                    /// <summary>
                    /// The column name for {Schema}.{Table}.{ColumnName}.
                    /// </summary>
                    public const string OrderID = "OrderID";

                    /// <summary>
                    /// The column name for {Schema}.{Table}.{ColumnName}.
                    /// </summary>
                    public const string OrderStatus = "OrderStatus";

                    /// <summary>
                    /// The column name for {Schema}.{Table}.{ColumnName}.
                    /// </summary>
                    public const string EventDate = "EventDate";

                    /// <summary>
                    /// The column name for {Schema}.{Table}.{ColumnName}.
                    /// </summary>
                    public const string EventNote = "EventNote";

                    /// <summary>
                    /// The column name for {Schema}.{Table}.{ColumnName}.
                    /// </summary>
                    public const string SessionID = "SessionID";

                    /// <summary>
                    /// The column name for {Schema}.{Table}.{ColumnName}.
                    /// </summary>
                    public const string ClientAddress = "ClientAddress";
                }
            }
            public static partial class MailboxOrders {
                /// <summary>
                /// The name of the database table and DataSet Table for {Schema}.{Table}.
                /// </summary>
                public const string Name = "MailboxOrders";
                /// <summary>
                /// Defines constants for columns of {Schema}.{Table}.
                /// </summary>
                public static partial class Cols {
                    /// <summary>
                    /// The column name for {Schema}.{Table}.{ColumnName}.
                    /// </summary>
                    public const string ID = "ID";

                    /// <summary>
                    /// The column name for {Schema}.{Table}.{ColumnName}.
                    /// </summary>
                    public const string CurrentHistoryID = "CurrentHistoryID";

                    /// <summary>
                    /// The column name for {Schema}.{Table}.{ColumnName}.
                    /// </summary>
                    public const string MailboxAssignmentID = "MailboxAssignmentID";

                    /// <summary>
                    /// The column name for {Schema}.{Table}.{ColumnName}.
                    /// </summary>
                    public const string EmpID = "EmpID";

                    /// <summary>
                    /// The column name for {Schema}.{Table}.{ColumnName}.
                    /// </summary>
                    public const string BoxType = "BoxType";

                    /// <summary>
                    /// The column name for {Schema}.{Table}.{ColumnName}.
                    /// </summary>
                    public const string OrderType = "OrderType";

                    /// <summary>
                    /// The column name for {Schema}.{Table}.{ColumnName}.
                    /// </summary>
                    public const string RequestNotes = "RequestNotes";

                    /// <summary>
                    /// The column name for {Schema}.{Table}.{ColumnName}.
                    /// </summary>
                    public const string RentalPeriodID = "RentalPeriodID";

                    /// <summary>
                    /// The column name for {Schema}.{Table}.{ColumnName}.
                    /// </summary>
                    public const string Cost = "Cost";

                    /// <summary>
                    /// The column name for {Schema}.{Table}.{ColumnName}.
                    /// </summary>
                    public const string AmountPaid = "AmountPaid";

                    /// <summary>
                    /// The column name for {Schema}.{Table}.{ColumnName}.
                    /// </summary>
                    public const string PaymentID = "PaymentID";

                    /// <summary>
                    /// The column name for {Schema}.{Table}.{ColumnName}.
                    /// </summary>
                    public const string PaymentType = "PaymentType";

                    /// <summary>
                    /// The column name for {Schema}.{Table}.{ColumnName}.
                    /// </summary>
                    public const string PaymentNote = "PaymentNote";

                    /// <summary>
                    /// The column name for {Schema}.{Table}.{ColumnName}.
                    /// </summary>
                    public const string OrderSource = "OrderSource";

                    /// <summary>
                    /// The column name for {Schema}.{Table}.{ColumnName}.
                    /// </summary>
                    public const string LastModified = "LastModified";

                    /// <summary>
                    /// The column name for {Schema}.{Table}.{ColumnName}.
                    /// </summary>
                    public const string ProfileID = "ProfileID";
                }
            }
            public static partial class MailboxRentalPeriods {
                /// <summary>
                /// The name of the database table and DataSet Table for {Schema}.{Table}.
                /// </summary>
                public const string Name = "MailboxRentalPeriods";
                /// <summary>
                /// Defines constants for columns of {Schema}.{Table}.
                /// </summary>
                public static partial class Cols {
                    /// <summary>
                    /// The column name for {Schema}.{Table}.{ColumnName}.
                    /// </summary>
                    public const string ID = "ID";

                    /// <summary>
                    /// The column name for {Schema}.{Table}.{ColumnName}.
                    /// </summary>
                    public const string RentalPeriod = "RentalPeriod";

                    /// <summary>
                    /// The column name for {Schema}.{Table}.{ColumnName}.
                    /// </summary>
                    public const string Relative = "Relative";

                    /// <summary>
                    /// The column name for {Schema}.{Table}.{ColumnName}.
                    /// </summary>
                    public const string SignupStartDate = "SignupStartDate";

                    /// <summary>
                    /// The column name for {Schema}.{Table}.{ColumnName}.
                    /// </summary>
                    public const string SignupEndDate = "SignupEndDate";

                    /// <summary>
                    /// The column name for {Schema}.{Table}.{ColumnName}.
                    /// </summary>
                    public const string StartDate = "StartDate";

                    /// <summary>
                    /// The column name for {Schema}.{Table}.{ColumnName}.
                    /// </summary>
                    public const string EndDate = "EndDate";

                    /// <summary>
                    /// The column name for {Schema}.{Table}.{ColumnName}.
                    /// </summary>
                    public const string Rate = "Rate";

                    /// <summary>
                    /// The column name for {Schema}.{Table}.{ColumnName}.
                    /// </summary>
                    public const string Duration = "Duration";

                    /// <summary>
                    /// The column name for {Schema}.{Table}.{ColumnName}.
                    /// </summary>
                    public const string DurationType = "DurationType";

                    /// <summary>
                    /// The column name for {Schema}.{Table}.{ColumnName}.
                    /// </summary>
                    public const string ProfileID = "ProfileID";
                }
            }
            public static partial class Mailboxes {
                /// <summary>
                /// The name of the database table and DataSet Table for {Schema}.{Table}.
                /// </summary>
                public const string Name = "Mailboxes";
                /// <summary>
                /// Defines constants for columns of {Schema}.{Table}.
                /// </summary>
                public static partial class Cols {
                    /// <summary>
                    /// The column name for {Schema}.{Table}.{ColumnName}.
                    /// </summary>
                    public const string ID = "ID";

                    /// <summary>
                    /// The column name for {Schema}.{Table}.{ColumnName}.
                    /// </summary>
                    public const string MailboxNumber = "MailboxNumber";

                    /// <summary>
                    /// The column name for {Schema}.{Table}.{ColumnName}.
                    /// </summary>
                    public const string AssignmentOrder = "AssignmentOrder";

                    /// <summary>
                    /// The column name for {Schema}.{Table}.{ColumnName}.
                    /// </summary>
                    public const string BoxType = "BoxType";

                    /// <summary>
                    /// The column name for {Schema}.{Table}.{ColumnName}.
                    /// </summary>
                    public const string LocationID = "LocationID";

                    /// <summary>
                    /// The column name for {Schema}.{Table}.{ColumnName}.
                    /// </summary>
                    public const string Combo = "Combo";

                    /// <summary>
                    /// The column name for {Schema}.{Table}.{ColumnName}.
                    /// </summary>
                    public const string Status = "Status";

                    /// <summary>
                    /// The column name for {Schema}.{Table}.{ColumnName}.
                    /// </summary>
                    public const string LocRow = "LocRow";

                    /// <summary>
                    /// The column name for {Schema}.{Table}.{ColumnName}.
                    /// </summary>
                    public const string LocCol = "LocCol";

                    /// <summary>
                    /// The column name for {Schema}.{Table}.{ColumnName}.
                    /// </summary>
                    public const string Aisle = "Aisle";

                    /// <summary>
                    /// The column name for {Schema}.{Table}.{ColumnName}.
                    /// </summary>
                    public const string Size = "Size";

                    /// <summary>
                    /// The column name for {Schema}.{Table}.{ColumnName}.
                    /// </summary>
                    public const string LastModified = "LastModified";

                    /// <summary>
                    /// The column name for {Schema}.{Table}.{ColumnName}.
                    /// </summary>
                    public const string ProfileID = "ProfileID";
                }
            }
            public static partial class MobileAssetQueue {
                /// <summary>
                /// The name of the database table and DataSet Table for {Schema}.{Table}.
                /// </summary>
                public const string Name = "MobileAssetQueue";
                /// <summary>
                /// Defines constants for columns of {Schema}.{Table}.
                /// </summary>
                public static partial class Cols {
                    /// <summary>
                    /// The column name for {Schema}.{Table}.{ColumnName}.
                    /// </summary>
                    public const string Id = "Id";

                    /// <summary>
                    /// The column name for {Schema}.{Table}.{ColumnName}.
                    /// </summary>
                    public const string GUID = "GUID";

                    /// <summary>
                    /// The column name for {Schema}.{Table}.{ColumnName}.
                    /// </summary>
                    public const string AssetId = "AssetId";

                    /// <summary>
                    /// The column name for {Schema}.{Table}.{ColumnName}.
                    /// </summary>
                    public const string Status = "HStatus";

                    /// <summary>
                    /// The column name for {Schema}.{Table}.{ColumnName}.
                    /// </summary>
                    public const string ParentId = "HParent";

                    /// <summary>
                    /// The column name for {Schema}.{Table}.{ColumnName}.
                    /// </summary>
                    public const string ScanDate = "HDate";

                    /// <summary>
                    /// The column name for {Schema}.{Table}.{ColumnName}.
                    /// </summary>
                    public const string IntraUsername = "IntraUsername";

                    /// <summary>
                    /// The column name for {Schema}.{Table}.{ColumnName}.
                    /// </summary>
                    public const string DestinationId = "DestinationId";

                    /// <summary>
                    /// The column name for {Schema}.{Table}.{ColumnName}.
                    /// </summary>
                    public const string OwnerId = "OwnerId";

                    /// <summary>
                    /// The column name for {Schema}.{Table}.{ColumnName}.
                    /// </summary>
                    public const string CurrentId = "CurrentId";

                    /// <summary>
                    /// The column name for {Schema}.{Table}.{ColumnName}.
                    /// </summary>
                    public const string ExtCarrier = "ExtCarrier";

                    /// <summary>
                    /// The column name for {Schema}.{Table}.{ColumnName}.
                    /// </summary>
                    public const string ExtCarrierCode = "ExtCarrierCode";

                    /// <summary>
                    /// The column name for {Schema}.{Table}.{ColumnName}.
                    /// </summary>
                    public const string SignatureId = "SignatureId";

                    /// <summary>
                    /// The column name for {Schema}.{Table}.{ColumnName}.
                    /// </summary>
                    public const string ImageId = "ImageId";

                    /// <summary>
                    /// The column name for {Schema}.{Table}.{ColumnName}.
                    /// </summary>
                    public const string ClientName = "ClientName";

                    /// <summary>
                    /// The column name for {Schema}.{Table}.{ColumnName}.
                    /// </summary>
                    public const string ClientId = "ClientId";

                    /// <summary>
                    /// The column name for {Schema}.{Table}.{ColumnName}.
                    /// </summary>
                    public const string ManifestId = "ManifestId";

                    /// <summary>
                    /// The column name for {Schema}.{Table}.{ColumnName}.
                    /// </summary>
                    public const string ProcessId = "ProcessId";

                    /// <summary>
                    /// The column name for {Schema}.{Table}.{ColumnName}.
                    /// </summary>
                    public const string ProcessType = "ProcessType";

                    /// <summary>
                    /// The column name for {Schema}.{Table}.{ColumnName}.
                    /// </summary>
                    public const string OriginalAssetId = "OriginalAssetId";

                    /// <summary>
                    /// The column name for {Schema}.{Table}.{ColumnName}.
                    /// </summary>
                    public const string Location = "Location";

                    /// <summary>
                    /// The column name for {Schema}.{Table}.{ColumnName}.
                    /// </summary>
                    public const string FileRefs = "FileRefs";

                    /// <summary>
                    /// The column name for {Schema}.{Table}.{ColumnName}.
                    /// </summary>
                    public const string ProfileId = "ProfileId";

                    /// <summary>
                    /// The column name for {Schema}.{Table}.{ColumnName}.
                    /// </summary>
                    public const string RecordStatus = "RecordStatus";

                    /// <summary>
                    /// The column name for {Schema}.{Table}.{ColumnName}.
                    /// </summary>
                    public const string RecordErrorMessage = "RecordErrorMessage";

                    /// <summary>
                    /// The column name for {Schema}.{Table}.{ColumnName}.
                    /// </summary>
                    public const string Attempts = "Attempts";

                    /// <summary>
                    /// The column name for {Schema}.{Table}.{ColumnName}.
                    /// </summary>
                    public const string InsertDateUtc = "InsertDateUtc";

                    /// <summary>
                    /// The column name for {Schema}.{Table}.{ColumnName}.
                    /// </summary>
                    public const string LastModifiedUtc = "LastModifiedUtc";

                    /// <summary>
                    /// The column name for {Schema}.{Table}.{ColumnName}.
                    /// </summary>
                    public const string ts = "ts";

                    /// <summary>
                    /// The column name for {Schema}.{Table}.{ColumnName}.
                    /// </summary>
                    public const string ts_long = "ts_long";
                }

                public static partial class RecordStatus {
                    /// <summary>
                    /// These codes sit beside Cols, so MobileAssetQueue.RecordStatus holds the
                    /// codes while MobileAssetQueue.Cols.RecordStatus is the column name. The codes
                    /// rise from ERROR at -1 to COMMITTED at 2, so a range test such as status &lt;
                    /// COMMITTED also takes in ERROR. Compare against a single named code when only
                    /// one state is wanted.
                    /// </summary>
                    public const int ERROR = -1;
                    /// <summary>
                    /// 0 is the default of an int, so an int status that was never assigned reads
                    /// as NOT_COMMITTED.
                    /// </summary>
                    public const int NOT_COMMITTED = 0;
                    public const int IN_PROCESS = 1;
                    public const int COMMITTED = 2;
                }
            }
            public static partial class MobileSyncHistory {
                /// <summary>
                /// The name of the database table and DataSet Table for {Schema}.{Table}.
                /// </summary>
                public const string Name = "MobileSyncHistory";
                /// <summary>
                /// Defines constants for columns of {Schema}.{Table}.
                /// </summary>
                public static partial class Cols {
                    /// <summary>
                    /// The column name for {Schema}.{Table}.{ColumnName}.
                    /// </summary>
                    public const string Id = "Id";

                    /// <summary>
                    /// The column name for {Schema}.{Table}.{ColumnName}.
                    /// </summary>
                    public const string SyncId = "SyncId";

                    /// <summary>
                    /// The column name for {Schema}.{Table}.{ColumnName}.
                    /// </summary>
                    public const string ClientName = "ClientName";

                    /// <summary>
                    /// The column name for {Schema}.{Table}.{ColumnName}.
                    /// </summary>
                    public const string AppInstanceId = "AppInstanceId";

                    /// <summary>
                    /// The column name for {Schema}.{Table}.{ColumnName}.
                    /// </summary>
                    public const string ClientFriendlyName = "ClientFriendlyName";

                    /// <summary>
                    /// The column name for {Schema}.{Table}.{ColumnName}.
                    /// </summary>
                    public const string ClientVersion = "ClientVersion";

                    /// <summary>
                    /// The column name for {Schema}.{Table}.{ColumnName}.
                    /// </summary>
                    public const string ClientVersionCode = "ClientVersionCode";

                    /// <summary>
                    /// The column name for {Schema}.{Table}.{ColumnName}.
                    /// </summary>
                    public const string ServerVersion = "ServerVersion";

                    /// <summary>
                    /// The column name for {Schema}.{Table}.{ColumnName}.
                    /// </summary>
                    public const string StartTimeUtc = "StartTimeUtc";
                }
            }
            public static partial class MobileSyncHistoryDetails {
                /// <summary>
                /// The name of the database table and DataSet Table for {Schema}.{Table}.
                /// </summary>
                public const string Name = "MobileSyncHistoryDetails";
                /// <summary>
                /// Defines constants for columns of {Schema}.{Table}.
                /// </summary>
                public static partial class Cols {
                    /// <summary>
                    /// The column name for {Schema}.{Table}.{ColumnName}.
                    /// </summary>
                    public const string Id = "Id";

                    /// <summary>
                    /// The column name for {Schema}.{Table}.{ColumnName}.
                    /// </summary>
                    public const string SyncHistoryId = "SyncHistoryId";

                    /// <summary>
                    /// The column name for {Schema}.{Table}.{ColumnName}.
                    /// </summary>
                    public const string SyncPartName = "SyncPartName";

                    /// <summary>
                    /// The column name for {Schema}.{Table}.{ColumnName}.
                    /// </summary>
                    public const string Status = "Status";

                    /// <summary>
                    /// The column name for {Schema}.{Table}.{ColumnName}.
                    /// </summary>
                    public const string TimeUtc = "TimeUtc";

                    /// <summary>
                    /// The column name for {Schema}.{Table}.{ColumnName}.
                    /// </summary>
                    public const string Message = "Message";
                }
            }
            public static partial class MobileVarQueue {
                /// <summary>
                /// The name of the database table and DataSet Table for {Schema}.{Table}.
                /// </summary>
                public const string Name = "MobileVarQueue";
                /// <summary>
                /// Defines constants for columns of {Schema}.{Table}.
                /// </summary>
                public static partial class Cols {
                    /// <summary>
                    /// The column name for {Schema}.{Table}.{ColumnName}.
                    /// </summary>
                    public const string Id = "Id";

                    /// <summary>
                    /// The column name for {Schema}.{Table}.{ColumnName}.
                    /// </summary>
                    public const string AssetTempId = "AssetTempId";

                    /// <summary>
                    /// The column name for {Schema}.{Table}.{ColumnName}.
                    /// </summary>
                    public const string VarType = "VarType";

                    /// <summary>
                    /// The column name for {Schema}.{Table}.{ColumnName}.
                    /// </summary>
                    public const string ValueType = "ValueType";

                    /// <summary>
                    /// The column name for {Schema}.{Table}.{ColumnName}.
                    /// </summary>
                    public const string VarId = "VarId";

                    /// <summary>
                    /// The column name for {Schema}.{Table}.{ColumnName}.
                    /// </summary>
                    public const string VarValue = "VarValue";
                }

                public static partial class VARTYPES {
                    /// <summary>
                    /// These codes are plain strings, so a comparison with == is case-sensitive and
                    /// "item" would not equal ITEM. Being const, they are copied into callers at
                    /// compile time.
                    /// </summary>
                    public const string ITEM = "Item";
                    public const string HISTORY = "History";
                }
            }
            public static partial class PdtTransaction {
                /// <summary>
                /// The name of the database table and DataSet Table for {Schema}.{Table}.
                /// </summary>
                public const string Name = "PdtTransaction";
                /// <summary>
                /// Defines constants for columns of {Schema}.{Table}.
                /// </summary>
                public static partial class Cols {
                    /// <summary>
                    /// The column name for {Schema}.{Table}.{ColumnName}.
                    /// </summary>
                    public const string Guid = "GUID";

                    /// <summary>
                    /// The column name for {Schema}.{Table}.{ColumnName}.
                    /// </summary>
                    public const string TxStatus = "TxStatus";

                    /// <summary>
                    /// The column name for {Schema}.{Table}.{ColumnName}.
                    /// </summary>
                    public const string AssetId = "AssetID";

                    /// <summary>
                    /// The column name for {Schema}.{Table}.{ColumnName}.
                    /// </summary>
                    public const string HParent = "HParent";

                    /// <summary>
                    /// The column name for {Schema}.{Table}.{ColumnName}.
                    /// </summary>
                    public const string IntraUserName = "IntraUsername";

                    /// <summary>
                    /// The column name for {Schema}.{Table}.{ColumnName}.
                    /// </summary>
                    public const string DestinationId = "DestinationID";

                    /// <summary>
                    /// The column name for {Schema}.{Table}.{ColumnName}.
                    /// </summary>
                    public const string OwnerId = "OwnerID";

                    /// <summary>
                    /// The column name for {Schema}.{Table}.{ColumnName}.
                    /// </summary>
                    public const string CurrentId = "CurrentID";

                    /// <summary>
                    /// The column name for {Schema}.{Table}.{ColumnName}.
                    /// </summary>
                    public const string HStatus = "HStatus";

                    /// <summary>
                    /// The column name for {Schema}.{Table}.{ColumnName}.
                    /// </summary>
                    public const string HDate = "HDate";

                    /// <summary>
                    /// The column name for {Schema}.{Table}.{ColumnName}.
                    /// </summary>
                    public const string Carrier = "Carrier";

                    /// <summary>
                    /// The column name for {Schema}.{Table}.{ColumnName}.
                    /// </summary>
                    public const string CarrierCode = "CarrierCode";

                    /// <summary>
                    /// The column name for {Schema}.{Table}.{ColumnName}.
                    /// </summary>
                    public const string SignatureId = "SignatureID";

                    /// <summary>
                    /// The column name for {Schema}.{Table}.{ColumnName}.
                    /// </summary>
                    public const string ImageId = "ImageID";

                    /// <summary>
                    /// The column name for {Schema}.{Table}.{ColumnName}.
                    /// </summary>
                    public const string ItemVar1 = "ItemVar1";

                    /// <summary>
                    /// The column name for {Schema}.{Table}.{ColumnName}.
                    /// </summary>
                    public const string ItemVar2 = "ItemVar2";

                    /// <summary>
                    /// The column name for {Schema}.{Table}.{ColumnName}.
                    /// </summary>
                    public const string ItemVar3 = "ItemVar3";

                    /// <summary>
                    /// The column name for {Schema}.{Table}.{ColumnName}.
                    /// </summary>
                    public const string ItemVar4 = "ItemVar4";

                    /// <summary>
                    /// The column name for {Schema}.{Table}.{ColumnName}.
                    /// </summary>
                    public const string ItemVar5 = "ItemVar5";

                    /// <summary>
                    /// The column name for {Schema}.{Table}.{ColumnName}.
                    /// </summary>
                    public const string ItemVar6 = "ItemVar6";

                    /// <summary>
                    /// The column name for {Schema}.{Table}.{ColumnName}.
                    /// </summary>
                    public const string ItemVar7 = "ItemVar7";

                    /// <summary>
                    /// The column name for {Schema}.{Table}.{ColumnName}.
                    /// </summary>
                    public const string ItemVar8 = "ItemVar8";

                    /// <summary>
                    /// The column name for {Schema}.{Table}.{ColumnName}.
                    /// </summary>
                    public const string ItemVar9 = "ItemVar9";

                    /// <summary>
                    /// The column name for {Schema}.{Table}.{ColumnName}.
                    /// </summary>
                    public const string ItemVar10 = "ItemVar10";

                    /// <summary>
                    /// The column name for {Schema}.{Table}.{ColumnName}.
                    /// </summary>
                    public const string ItemVar11 = "ItemVar11";

                    /// <summary>
                    /// The column name for {Schema}.{Table}.{ColumnName}.
                    /// </summary>
                    public const string ItemVar12 = "ItemVar12";

                    /// <summary>
                    /// The column name for {Schema}.{Table}.{ColumnName}.
                    /// </summary>
                    public const string ItemVar13 = "ItemVar13";

                    /// <summary>
                    /// The column name for {Schema}.{Table}.{ColumnName}.
                    /// </summary>
                    public const string ItemVar14 = "ItemVar14";

                    /// <summary>
                    /// The column name for {Schema}.{Table}.{ColumnName}.
                    /// </summary>
                    public const string ItemVar15 = "ItemVar15";

                    /// <summary>
                    /// The column name for {Schema}.{Table}.{ColumnName}.
                    /// </summary>
                    public const string ItemVar16 = "ItemVar16";

                    /// <summary>
                    /// The column name for {Schema}.{Table}.{ColumnName}.
                    /// </summary>
                    public const string ItemVar17 = "ItemVar17";

                    /// <summary>
                    /// The column name for {Schema}.{Table}.{ColumnName}.
                    /// </summary>
                    public const string ItemVar18 = "ItemVar18";

                    /// <summary>
                    /// The column name for {Schema}.{Table}.{ColumnName}.
                    /// </summary>
                    public const string ItemVar19 = "ItemVar19";

                    /// <summary>
                    /// The column name for {Schema}.{Table}.{ColumnName}.
                    /// </summary>
                    public const string ItemVar20 = "ItemVar20";

                    /// <summary>
                    /// The column name for {Schema}.{Table}.{ColumnName}.
                    /// </summary>
                    public const string HVar1 = "HVar1";

                    /// <summary>
                    /// The column name for {Schema}.{Table}.{ColumnName}.
                    /// </summary>
                    public const string HVar2 = "HVar2";

                    /// <summary>
                    /// The column name for {Schema}.{Table}.{ColumnName}.
                    /// </summary>
                    public const string HVar3 = "HVar3";

                    /// <summary>
                    /// The column name for {Schema}.{Table}.{ColumnName}.
                    /// </summary>
                    public const string HVar4 = "HVar4";

                    /// <summary>
                    /// The column name for {Schema}.{Table}.{ColumnName}.
                    /// </summary>
                    public const string HVar5 = "HVar5";

                    /// <summary>
                    /// The column name for {Schema}.{Table}.{ColumnName}.
                    /// </summary>
                    public const string HVar6 = "HVar6";

                    /// <summary>
                    /// The column name for {Schema}.{Table}.{ColumnName}.
                    /// </summary>
                    public const string HVar7 = "HVar7";

                    /// <summary>
                    /// The column name for {Schema}.{Table}.{ColumnName}.
                    /// </summary>
                    public const string HVar8 = "HVar8";

                    /// <summary>
                    /// The column name for {Schema}.{Table}.{ColumnName}.
                    /// </summary>
                    public const string HVar9 = "HVar9";

                    /// <summary>
                    /// The column name for {Schema}.{Table}.{ColumnName}.
                    /// </summary>
                    public const string HVar10 = "HVar10";

                    /// <summary>
                    /// The column name for {Schema}.{Table}.{ColumnName}.
                    /// </summary>
                    public const string DeviceId = "DeviceId";

                    /// <summary>
                    /// The column name for {Schema}.{Table}.{ColumnName}.
                    /// </summary>
                    public const string OriginalAssetId = "OriginalAssetId";

                    /// <summary>
                    /// The column name for {Schema}.{Table}.{ColumnName}.
                    /// </summary>
                    public const string ManifestId = "ManifestId";

                    /// <summary>
                    /// The column name for {Schema}.{Table}.{ColumnName}.
                    /// </summary>
                    public const string ProfileId = "ProfileId";

                    /// <summary>
                    /// The column name for {Schema}.{Table}.{ColumnName}.
                    /// </summary>
                    public const string Attempts = "Attempts";
                }
            }
            public static partial class PickupVarValues {
                /// <summary>
                /// The name of the database table and DataSet Table for {Schema}.{Table}.
                /// </summary>
                public const string Name = "PickupVarValues";
                /// <summary>
                /// Defines constants for columns of {Schema}.{Table}.
                /// </summary>
                public static partial class Cols {
                    /// <summary>
                    /// The column name for {Schema}.{Table}.{ColumnName}.
                    /// </summary>
                    public const string Id = "ID";

                    /// <summary>
                    /// The column name for {Schema}.{Table}.{ColumnName}.
                    /// </summary>
                    public const string PickupVarId = "PickupVarID";

                    /// <summary>
                    /// The column name for {Schema}.{Table}.{ColumnName}.
                    /// </summary>
                    public const string PickupVarValueName = "PickupVarValueName";

                    /// <summary>
                    /// The column name for {Schema}.{Table}.{ColumnName}.
                    /// </summary>
                    public const string ProfileID = "ProfileID";
                }
            }
            public static partial class PickupVars {
                /// <summary>
                /// The name of the database table and DataSet Table for {Schema}.{Table}.
                /// </summary>
                public const string Name = "PickupVars";
                /// <summary>
                /// Defines constants for columns of {Schema}.{Table}.
                /// </summary>
                public static partial class Cols {
                    /// <summary>
                    /// The column name for {Schema}.{Table}.{ColumnName}.
                    /// </summary>
                    public const string Id = "ID";

                    /// <summary>
                    /// The column name for {Schema}.{Table}.{ColumnName}.
                    /// </summary>
                    public const string PickupVarNumber = "PickupVarNumber";

                    /// <summary>
                    /// The column name for {Schema}.{Table}.{ColumnName}.
                    /// </summary>
                    public const string PickupVarName = "PickupVarName";

                    /// <summary>
                    /// The column name for {Schema}.{Table}.{ColumnName}.
                    /// </summary>
                    public const string ProfileId = "ProfileID";

                    /// <summary>
                    /// The column name for {Schema}.{Table}.{ColumnName}.
                    /// </summary>
                    public const string Enabled = "Enabled";
                }
            }
            public static partial class PoComments {
                /// <summary>
                /// The name of the database table and DataSet Table for {Schema}.{Table}.
                /// </summary>
                public const string Name = "PoComments";
                /// <summary>
                /// Defines constants for columns of {Schema}.{Table}.
                /// </summary>
                public static partial class Cols {
                    /// <summary>
                    /// The column name for {Schema}.{Table}.{ColumnName}.
                    /// </summary>
                    public const string ID = "ID";

                    /// <summary>
                    /// The column name for {Schema}.{Table}.{ColumnName}.
                    /// </summary>
                    public const string Business_Unit = "Business_Unit";

                    /// <summary>
                    /// The column name for {Schema}.{Table}.{ColumnName}.
                    /// </summary>
                    public const string PO_ID = "PO_ID";

                    /// <summary>
                    /// The column name for {Schema}.{Table}.{ColumnName}.
                    /// </summary>
                    public const string CommentID = "CommentID";

                    /// <summary>
                    /// The column name for {Schema}.{Table}.{ColumnName}.
                    /// </summary>
                    public const string Comment = "Comment";

                    /// <summary>
                    /// The column name for {Schema}.{Table}.{ColumnName}.
                    /// </summary>
                    public const string Entered_DT = "Entered_DT";

                    /// <summary>
                    /// The column name for {Schema}.{Table}.{ColumnName}.
                    /// </summary>
                    public const string LastModified = "LastModified";

                    /// <summary>
                    /// The column name for {Schema}.{Table}.{ColumnName}.
                    /// </summary>
                    public const string ProfileID = "ProfileID";
                }
            }
            public static partial class PoLines {
                /// <summary>
                /// The name of the database table and DataSet Table for {Schema}.{Table}.
                /// </summary>
                public const string Name = "PoLines";
                /// <summary>
                /// Defines constants for columns of {Schema}.{Table}.
                /// </summary>
                public static partial class Cols {
                    /// <summary>
                    /// The column name for {Schema}.{Table}.{ColumnName}.
                    /// </summary>
                    public const string ID = "ID";

                    /// <summary>
                    /// The column name for {Schema}.{Table}.{ColumnName}.
                    /// </summary>
                    public const string Business_Unit = "Business_Unit";

                    /// <summary>
                    /// The column name for {Schema}.{Table}.{ColumnName}.
                    /// </summary>
                    public const string PO_ID = "PO_ID";

                    /// <summary>
                    /// The column name for {Schema}.{Table}.{ColumnName}.
                    /// </summary>
                    public const string Line_Number = "Line_Number";

                    /// <summary>
                    /// The column name for {Schema}.{Table}.{ColumnName}.
                    /// </summary>
                    public const string Entered_DT = "Entered_DT";

                    /// <summary>
                    /// The column name for {Schema}.{Table}.{ColumnName}.
                    /// </summary>
                    public const string Quantity_PO = "Quantity_PO";

                    /// <summary>
                    /// The column name for {Schema}.{Table}.{ColumnName}.
                    /// </summary>
                    public const string Price_PO = "Price_PO";

                    /// <summary>
                    /// The column name for {Schema}.{Table}.{ColumnName}.
                    /// </summary>
                    public const string Unit_Of_Measure = "Unit_of_Measure";

                    /// <summary>
                    /// The column name for {Schema}.{Table}.{ColumnName}.
                    /// </summary>
                    public const string Vendor_ItemId = "Vendor_ItemId";

                    /// <summary>
                    /// The column name for {Schema}.{Table}.{ColumnName}.
                    /// </summary>
                    public const string Item_Description = "Item_Description";

                    /// <summary>
                    /// The column name for {Schema}.{Table}.{ColumnName}.
                    /// </summary>
                    public const string Location_ID = "Location_ID";

                    /// <summary>
                    /// The column name for {Schema}.{Table}.{ColumnName}.
                    /// </summary>
                    public const string Financial_Asset_SW = "Financial_Asset_SW";

                    /// <summary>
                    /// The column name for {Schema}.{Table}.{ColumnName}.
                    /// </summary>
                    public const string Req_ID = "Req_ID";

                    /// <summary>
                    /// The column name for {Schema}.{Table}.{ColumnName}.
                    /// </summary>
                    public const string Schedule_Line_Number = "Schedule_Line_Number";

                    /// <summary>
                    /// The column name for {Schema}.{Table}.{ColumnName}.
                    /// </summary>
                    public const string Distribution_Line_Number = "Distribution_Line_Number";

                    /// <summary>
                    /// The column name for {Schema}.{Table}.{ColumnName}.
                    /// </summary>
                    public const string Delivery_Location_ID = "Delivery_Location_ID";

                    /// <summary>
                    /// The column name for {Schema}.{Table}.{ColumnName}.
                    /// </summary>
                    public const string ItemType = "ItemType";

                    /// <summary>
                    /// The column name for {Schema}.{Table}.{ColumnName}.
                    /// </summary>
                    public const string LastModified = "LastModified";

                    /// <summary>
                    /// The column name for {Schema}.{Table}.{ColumnName}.
                    /// </summary>
                    public const string ProfileID = "ProfileID";

                    /// <summary>
                    /// The column name for {Schema}.{Table}.{ColumnName}.
                    /// </summary>
                    public const string Delivery_Comment = "Delivery_Comment";

                    /// <summary>
                    /// The column name for {Schema}.{Table}.{ColumnName}.
                    /// </summary>
                    public const string Buyer_Name = "Buyer_Name";

                    /// <summary>
                    /// The column name for {Schema}.{Table}.{ColumnName}.
                    /// </summary>
                    public const string Default_Cost_Center = "Default_Cost_Center";

                    /// <summary>
                    /// The column name for {Schema}.{Table}.{ColumnName}.
                    /// </summary>
                    public const string PO_Line_Status = "PO_Line_Status";
                }
            }
            public static partial class PoLinesReceived {
                /// <summary>
                /// The name of the database table and DataSet Table for {Schema}.{Table}.
                /// </summary>
                public const string Name = "PoLinesReceived";
                /// <summary>
                /// Defines constants for columns of {Schema}.{Table}.
                /// </summary>
                public static partial class Cols {
                    /// <summary>
                    /// The column name for {Schema}.{Table}.{ColumnName}.
                    /// </summary>
                    public const string ID = "ID";

                    /// <summary>
                    /// The column name for {Schema}.{Table}.{ColumnName}.
                    /// </summary>
                    public const string PO_ID = "PO_ID";

                    /// <summary>
                    /// The column name for {Schema}.{Table}.{ColumnName}.
                    /// </summary>
                    public const string Line_Number = "Line_Number";

                    /// <summary>
                    /// The column name for {Schema}.{Table}.{ColumnName}.
                    /// </summary>
                    public const string Quantity_Received = "Quantity_Received";

                    /// <summary>
                    /// The column name for {Schema}.{Table}.{ColumnName}.
                    /// </summary>
                    public const string Receipt_ID = "Receipt_ID";

                    /// <summary>
                    /// The column name for {Schema}.{Table}.{ColumnName}.
                    /// </summary>
                    public const string DateReceived = "DateReceived";

                    /// <summary>
                    /// The column name for {Schema}.{Table}.{ColumnName}.
                    /// </summary>
                    public const string ManifestID = "ManifestID";

                    /// <summary>
                    /// The column name for {Schema}.{Table}.{ColumnName}.
                    /// </summary>
                    public const string Synced = "Synced";

                    /// <summary>
                    /// The column name for {Schema}.{Table}.{ColumnName}.
                    /// </summary>
                    public const string ErrorCode = "ErrorCode";

                    /// <summary>
                    /// The column name for {Schema}.{Table}.{ColumnName}.
                    /// </summary>
                    public const string ErrorMessage = "ErrorMessage";

                    /// <summary>
                    /// The column name for {Schema}.{Table}.{ColumnName}.
                    /// </summary>
                    public const string ProfileID = "ProfileID";
                }
            }
            public static partial class PrinterLabelsMobile {
                /// <summary>
                /// The name of the database table and DataSet Table for {Schema}.{Table}.
                /// </summary>
                public const string Name = "PrinterLabelsMobile";
                /// <summary>
                /// Defines constants for columns of {Schema}.{Table}.
                /// </summary>
                public static partial class Cols {
                    /// <summary>
                    /// The column name for {Schema}.{Table}.{ColumnName}.
                    /// </summary>
                    public const string Id = "ID";

                    /// <summary>
                    /// The column name for {Schema}.{Table}.{ColumnName}.
                    /// </summary>
                    public const string Label_Name = "Label_Name";

                    /// <summary>
                    /// The column name for {Schema}.{Table}.{ColumnName}.
                    /// </summary>
                    public const string Label_Description = "Label_Description";

                    /// <summary>
                    /// The column name for {Schema}.{Table}.{ColumnName}.
                    /// </summary>
                    public const string Label_Data = "Label_Data";

                    /// <summary>
                    /// The column name for {Schema}.{Table}.{ColumnName}.
                    /// </summary>
                    public const string Format_Type = "Format_Type";

                    /// <summary>
                    /// The column name for {Schema}.{Table}.{ColumnName}.
                    /// </summary>
                    public const string Header_ID = "Header_ID";

                    /// <summary>
                    /// The column name for {Schema}.{Table}.{ColumnName}.
                    /// </summary>
                    public const string Footer_ID = "Footer_ID";

                    /// <summary>
                    /// The column name for {Schema}.{Table}.{ColumnName}.
                    /// </summary>
                    public const string Enabled = "Enabled";

                    /// <summary>
                    /// The column name for {Schema}.{Table}.{ColumnName}.
                    /// </summary>
                    public const string ProfileID = "ProfileID";

                    /// <summary>
                    /// The column name for {Schema}.{Table}.{ColumnName}.
                    /// </summary>
                    public const string LastModified = "LastModified";
                }
            }
            public static partial class ProfileConfig {
                /// <summary>
                /// The name of the database table and DataSet Table for {Schema}.{Table}.
                /// </summary>
                public const string Name = "ProfileConfig";
                /// <summary>
                /// Defines constants for columns of {Schema}.{Table}.
                /// </summary>
                public static partial class Cols {
                    /// <summary>
                    /// The column name for {Schema}.{Table}.{ColumnName}.
                    /// </summary>
                    public const string Id = "ID";

                    /// <summary>
                    /// The column name for {Schema}.{Table}.{ColumnName}.
                    /// </summary>
                    public const string Key = "Profile_Setting";

                    /// <summary>
                    /// The column name for {Schema}.{Table}.{ColumnName}.
                    /// </summary>
                    public const string Value = "Profile_Value";

                    /// <summary>
                    /// The column name for {Schema}.{Table}.{ColumnName}.
                    /// </summary>
                    public const string ProfileId = "ProfileID";

                    /// <summary>
                    /// The column name for {Schema}.{Table}.{ColumnName}.
                    /// </summary>
                    public const string ts_long = "ts_long";
                }
            }
            public static partial class ProfileList {
                /// <summary>
                /// The name of the database table and DataSet Table for {Schema}.{Table}.
                /// </summary>
                public const string Name = "ProfileList";
                /// <summary>
                /// Defines constants for columns of {Schema}.{Table}.
                /// </summary>
                public static partial class Cols {
                    /// <summary>
                    /// The column name for {Schema}.{Table}.{ColumnName}.
                    /// </summary>
                    public const string ProfileId = "ProfileID";

                    /// <summary>
                    /// The column name for {Schema}.{Table}.{ColumnName}.
                    /// </summary>
                    public const string ProfileName = "ProfileName";

                    /// <summary>
                    /// The column name for {Schema}.{Table}.{ColumnName}.
                    /// </summary>
                    public const string ProfileDescription = "ProfileDescription";

                    /// <summary>
                    /// The column name for {Schema}.{Table}.{ColumnName}.
                    /// </summary>
                    public const string ProfileColor = "ProfileColor";

                    /// <summary>
                    /// The column name for {Schema}.{Table}.{ColumnName}.
                    /// </summary>
                    public const string ProfileCode = "ProfileCode";

                    /// <summary>
                    /// The column name for {Schema}.{Table}.{ColumnName}.
                    /// </summary>
                    public const string ts = "ts";
                }
            }
            public static partial class PurchaseOrders {
                /// <summary>
                /// The name of the database table and DataSet Table for {Schema}.{Table}.
                /// </summary>
                public const string Name = "PurchaseOrders";
                /// <summary>
                /// Defines constants for columns of {Schema}.{Table}.
                /// </summary>
                public static partial class Cols {
                    /// <summary>
                    /// The column name for {Schema}.{Table}.{ColumnName}.
                    /// </summary>
                    public const string ID = "ID";

                    /// <summary>
                    /// The column name for {Schema}.{Table}.{ColumnName}.
                    /// </summary>
                    public const string Business_Unit = "Business_Unit";

                    /// <summary>
                    /// The column name for {Schema}.{Table}.{ColumnName}.
                    /// </summary>
                    public const string PO_ID = "PO_ID";

                    /// <summary>
                    /// The column name for {Schema}.{Table}.{ColumnName}.
                    /// </summary>
                    public const string PO_Type = "PO_Type";

                    /// <summary>
                    /// The column name for {Schema}.{Table}.{ColumnName}.
                    /// </summary>
                    public const string Receive_Status = "Receive_Status";

                    /// <summary>
                    /// The column name for {Schema}.{Table}.{ColumnName}.
                    /// </summary>
                    public const string Vendor_ID = "Vendor_ID";

                    /// <summary>
                    /// The column name for {Schema}.{Table}.{ColumnName}.
                    /// </summary>
                    public const string Vendor_Name = "Vendor_Name";

                    /// <summary>
                    /// The column name for {Schema}.{Table}.{ColumnName}.
                    /// </summary>
                    public const string Vendor_SetID = "Vendor_SetID";

                    /// <summary>
                    /// The column name for {Schema}.{Table}.{ColumnName}.
                    /// </summary>
                    public const string Entered_DT = "Entered_DT";

                    /// <summary>
                    /// The column name for {Schema}.{Table}.{ColumnName}.
                    /// </summary>
                    public const string LastModified = "LastModified";

                    /// <summary>
                    /// The column name for {Schema}.{Table}.{ColumnName}.
                    /// </summary>
                    public const string ProfileID = "ProfileID";

                    /// <summary>
                    /// The column name for {Schema}.{Table}.{ColumnName}.
                    /// </summary>
                    public const string PO_Revision = "PO_Revision";

                    /// <summary>
                    /// The column name for {Schema}.{Table}.{ColumnName}.
                    /// </summary>
                    public const string Total_Order_Amt = "Total_Order_Amt";

                    /// <summary>
                    /// The column name for {Schema}.{Table}.{ColumnName}.
                    /// </summary>
                    public const string Default_Cost_Center = "Default_Cost_Center";

                    /// <summary>
                    /// The column name for {Schema}.{Table}.{ColumnName}.
                    /// </summary>
                    public const string Default_Deliver_To = "Default_Deliver_To";
                }
            }
            public static partial class RecipVars {
                /// <summary>
                /// The name of the database table and DataSet Table for {Schema}.{Table}.
                /// </summary>
                public const string Name = "RecipVars";
                /// <summary>
                /// Defines constants for columns of {Schema}.{Table}.
                /// </summary>
                public static partial class Cols {
                    /// <summary>
                    /// The column name for {Schema}.{Table}.{ColumnName}.
                    /// </summary>
                    public const string Id = "ID";

                    /// <summary>
                    /// The column name for {Schema}.{Table}.{ColumnName}.
                    /// </summary>
                    public const string RecipVarNumber = "RecipVarNumber";

                    /// <summary>
                    /// The column name for {Schema}.{Table}.{ColumnName}.
                    /// </summary>
                    public const string RecipVarName = "RecipVarName";

                    /// <summary>
                    /// The column name for {Schema}.{Table}.{ColumnName}.
                    /// </summary>
                    public const string ProfileId = "ProfileID";

                    /// <summary>
                    /// The column name for {Schema}.{Table}.{ColumnName}.
                    /// </summary>
                    public const string Enabled = "Enabled";
                }
            }
            public static partial class Recipient {
                /// <summary>
                /// The name of the database table and DataSet Table for {Schema}.{Table}.
                /// </summary>
                public const string Name = "Recipient";
                /// <summary>
                /// Recipient variable columns are this prefix plus a number from 1 to 10, for
                /// example "RecipVar" + 3 = "RecipVar3".
                /// </summary>
                public const string ColNamePrefix_RecipVar = "RecipVar";
                /// <summary>
                /// Defines constants for columns of {Schema}.{Table}.
                /// </summary>
                public static partial class Cols {
                    /// <summary>
                    /// The column name for {Schema}.{Table}.{ColumnName}.
                    /// </summary>
                    public const string Id = "ID";

                    /// <summary>
                    /// The column name for {Schema}.{Table}.{ColumnName}.
                    /// </summary>
                    public const string EmpId = "EmpID";

                    /// <summary>
                    /// The column name for {Schema}.{Table}.{ColumnName}.
                    /// </summary>
                    public const string FullName = "FullName";

                    /// <summary>
                    /// The column name for {Schema}.{Table}.{ColumnName}.
                    /// </summary>
                    public const string FirstName = "FirstName";

                    /// <summary>
                    /// The column name for {Schema}.{Table}.{ColumnName}.
                    /// </summary>
                    public const string LastName = "LastName";

                    /// <summary>
                    /// The column name for {Schema}.{Table}.{ColumnName}.
                    /// </summary>
                    public const string RecipVar1 = "RecipVar1";

                    /// <summary>
                    /// The column name for {Schema}.{Table}.{ColumnName}.
                    /// </summary>
                    public const string RecipVar2 = "RecipVar2";

                    /// <summary>
                    /// The column name for {Schema}.{Table}.{ColumnName}.
                    /// </summary>
                    public const string RecipVar3 = "RecipVar3";

                    /// <summary>
                    /// The column name for {Schema}.{Table}.{ColumnName}.
                    /// </summary>
                    public const string RecipVar4 = "RecipVar4";

                    /// <summary>
                    /// The column name for {Schema}.{Table}.{ColumnName}.
                    /// </summary>
                    public const string RecipVar5 = "RecipVar5";

                    /// <summary>
                    /// The column name for {Schema}.{Table}.{ColumnName}.
                    /// </summary>
                    public const string RecipVar6 = "RecipVar6";

                    /// <summary>
                    /// The column name for {Schema}.{Table}.{ColumnName}.
                    /// </summary>
                    public const string RecipVar7 = "RecipVar7";

                    /// <summary>
                    /// The column name for {Schema}.{Table}.{ColumnName}.
                    /// </summary>
                    public const string RecipVar8 = "RecipVar8";

                    /// <summary>
                    /// The column name for {Schema}.{Table}.{ColumnName}.
                    /// </summary>
                    public const string RecipVar9 = "RecipVar9";

                    /// <summary>
                    /// The column name for {Schema}.{Table}.{ColumnName}.
                    /// </summary>
                    public const string RecipVar10 = "RecipVar10";

                    /// <summary>
                    /// The column name for {Schema}.{Table}.{ColumnName}.
                    /// </summary>
                    public const string EmailAddress = "EmailAddress";

                    /// <summary>
                    /// The column name for {Schema}.{Table}.{ColumnName}.
                    /// </summary>
                    public const string TimeZone = "TimeZone";

                    /// <summary>
                    /// The column name for {Schema}.{Table}.{ColumnName}.
                    /// </summary>
                    public const string Download = "Download";

                    /// <summary>
                    /// The column name for {Schema}.{Table}.{ColumnName}.
                    /// </summary>
                    public const string Dynamic = "Dynamic";

                    /// <summary>
                    /// The column name for {Schema}.{Table}.{ColumnName}.
                    /// </summary>
                    public const string ProfileId = "ProfileID";

                    /// <summary>
                    /// The column name for {Schema}.{Table}.{ColumnName}.
                    /// </summary>
                    public const string Status = "Status";

                    /// <summary>
                    /// The column name for {Schema}.{Table}.{ColumnName}.
                    /// </summary>
                    public const string LastModified = "LastModified";

                    /// <summary>
                    /// The column name for {Schema}.{Table}.{ColumnName}.
                    /// </summary>
                    public const string Longitude = "Longitude";

                    /// <summary>
                    /// The column name for {Schema}.{Table}.{ColumnName}.
                    /// </summary>
                    public const string Latitude = "Latitude";

                    /// <summary>
                    /// The column name for {Schema}.{Table}.{ColumnName}.
                    /// </summary>
                    public const string ts = "ts";

                    /// <summary>
                    /// The column name for {Schema}.{Table}.{ColumnName}.
                    /// </summary>
                    public const string ts_long = "ts_long";
                }
            }
            public static partial class RecipientHistory {
                /// <summary>
                /// The name of the database table and DataSet Table for {Schema}.{Table}.
                /// </summary>
                public const string Name = "RecipientHistory";
                /// <summary>
                /// RecipientHistory repeats Recipient's prefix and its RecipVar1 to RecipVar10
                /// columns. The two constants must stay equal for a column name built with one to
                /// exist in the other table.
                /// </summary>
                public const string ColNamePrefix_RecipVar = "RecipVar";
                /// <summary>
                /// Defines constants for columns of {Schema}.{Table}.
                /// </summary>
                public static partial class Cols {
                    /// <summary>
                    /// The column name for {Schema}.{Table}.{ColumnName}.
                    /// </summary>
                    public const string Id = "ID";

                    /// <summary>
                    /// The column name for {Schema}.{Table}.{ColumnName}.
                    /// </summary>
                    public const string RecipId = "Recip_ID";

                    /// <summary>
                    /// The column name for {Schema}.{Table}.{ColumnName}.
                    /// </summary>
                    public const string EmpId = "EmpID";

                    /// <summary>
                    /// The column name for {Schema}.{Table}.{ColumnName}.
                    /// </summary>
                    public const string FullName = "FullName";

                    /// <summary>
                    /// The column name for {Schema}.{Table}.{ColumnName}.
                    /// </summary>
                    public const string RecipVar1 = "RecipVar1";

                    /// <summary>
                    /// The column name for {Schema}.{Table}.{ColumnName}.
                    /// </summary>
                    public const string RecipVar2 = "RecipVar2";

                    /// <summary>
                    /// The column name for {Schema}.{Table}.{ColumnName}.
                    /// </summary>
                    public const string RecipVar3 = "RecipVar3";

                    /// <summary>
                    /// The column name for {Schema}.{Table}.{ColumnName}.
                    /// </summary>
                    public const string RecipVar4 = "RecipVar4";

                    /// <summary>
                    /// The column name for {Schema}.{Table}.{ColumnName}.
                    /// </summary>
                    public const string RecipVar5 = "RecipVar5";

                    /// <summary>
                    /// The column name for {Schema}.{Table}.{ColumnName}.
                    /// </summary>
                    public const string RecipVar6 = "RecipVar6";

                    /// <summary>
                    /// The column name for {Schema}.{Table}.{ColumnName}.
                    /// </summary>
                    public const string RecipVar7 = "RecipVar7";

                    /// <summary>
                    /// The column name for {Schema}.{Table}.{ColumnName}.
                    /// </summary>
                    public const string RecipVar8 = "RecipVar8";

                    /// <summary>
                    /// The column name for {Schema}.{Table}.{ColumnName}.
                    /// </summary>
                    public const string RecipVar9 = "RecipVar9";

                    /// <summary>
                    /// The column name for {Schema}.{Table}.{ColumnName}.
                    /// </summary>
                    public const string RecipVar10 = "RecipVar10";

                    /// <summary>
                    /// The column name for {Schema}.{Table}.{ColumnName}.
                    /// </summary>
                    public const string EmailAddress = "EmailAddress";

                    /// <summary>
                    /// The column name for {Schema}.{Table}.{ColumnName}.
                    /// </summary>
                    public const string Download = "Download";

                    /// <summary>
                    /// The column name for {Schema}.{Table}.{ColumnName}.
                    /// </summary>
                    public const string Dynamic = "Dynamic";

                    /// <summary>
                    /// The column name for {Schema}.{Table}.{ColumnName}.
                    /// </summary>
                    public const string ProfileId = "ProfileID";

                    /// <summary>
                    /// The column name for {Schema}.{Table}.{ColumnName}.
                    /// </summary>
                    public const string Status = "Status";

                    /// <summary>
                    /// The column name for {Schema}.{Table}.{ColumnName}.
                    /// </summary>
                    public const string LastModified = "LastModified";

                    /// <summary>
                    /// The column name for {Schema}.{Table}.{ColumnName}.
                    /// </summary>
                    public const string RecordOperation = "RecordOperation";
                }
            }
            public static partial class RecipientNotifications {
                /// <summary>
                /// The name of the database table and DataSet Table for {Schema}.{Table}.
                /// </summary>
                public const string Name = "RecipientNotifications";
                /// <summary>
                /// Defines constants for columns of {Schema}.{Table}.
                /// </summary>
                public static partial class Cols {
                    /// <summary>
                    /// The column name for {Schema}.{Table}.{ColumnName}.
                    /// </summary>
                    public const string ID = "ID";

                    /// <summary>
                    /// The column name for {Schema}.{Table}.{ColumnName}.
                    /// </summary>
                    public const string EmpID = "EmpID";

                    /// <summary>
                    /// The column name for {Schema}.{Table}.{ColumnName}.
                    /// </summary>
                    public const string NotificationType = "NotificationType";

                    /// <summary>
                    /// The column name for {Schema}.{Table}.{ColumnName}.
                    /// </summary>
                    public const string Address = "Address";

                    /// <summary>
                    /// The column name for {Schema}.{Table}.{ColumnName}.
                    /// </summary>
                    public const string Misc1 = "Misc1";

                    /// <summary>
                    /// The column name for {Schema}.{Table}.{ColumnName}.
                    /// </summary>
                    public const string Misc2 = "Misc2";

                    /// <summary>
                    /// The column name for {Schema}.{Table}.{ColumnName}.
                    /// </summary>
                    public const string IsAuto = "IsAuto";

                    /// <summary>
                    /// The column name for {Schema}.{Table}.{ColumnName}.
                    /// </summary>
                    public const string ProfileID = "ProfileID";
                }
            }
            public static partial class RelationDest {
                /// <summary>
                /// The name of the database table and DataSet Table for {Schema}.{Table}.
                /// </summary>
                public const string Name = "RelationDest";
                /// <summary>
                /// Defines constants for columns of {Schema}.{Table}.
                /// </summary>
                public static partial class Cols {
                    /// <summary>
                    /// The column name for {Schema}.{Table}.{ColumnName}.
                    /// </summary>
                    public const string Id = "ID";

                    /// <summary>
                    /// The column name for {Schema}.{Table}.{ColumnName}.
                    /// </summary>
                    public const string RelationId = "RelationID";

                    /// <summary>
                    /// The column name for {Schema}.{Table}.{ColumnName}.
                    /// </summary>
                    public const string DestField = "DestField";
                }
            }
            public static partial class RelationRules {
                /// <summary>
                /// The name of the database table and DataSet Table for {Schema}.{Table}.
                /// </summary>
                public const string Name = "RelationRules";
                /// <summary>
                /// Defines constants for columns of {Schema}.{Table}.
                /// </summary>
                public static partial class Cols {
                    /// <summary>
                    /// The column name for {Schema}.{Table}.{ColumnName}.
                    /// </summary>
                    public const string Id = "ID";

                    /// <summary>
                    /// The column name for {Schema}.{Table}.{ColumnName}.
                    /// </summary>
                    public const string RelationId = "RelationID";

                    /// <summary>
                    /// The column name for {Schema}.{Table}.{ColumnName}.
                    /// </summary>
                    public const string Operation = "Operation";

                    /// <summary>
                    /// The column name for {Schema}.{Table}.{ColumnName}.
                    /// </summary>
                    public const string TestValue = "TestValue";

                    /// <summary>
                    /// The column name for {Schema}.{Table}.{ColumnName}.
                    /// </summary>
                    public const string RuleField = "RuleField";
                }
            }
            public static partial class RelationSource {
                /// <summary>
                /// The name of the database table and DataSet Table for {Schema}.{Table}.
                /// </summary>
                public const string Name = "RelationSource";
                /// <summary>
                /// Defines constants for columns of {Schema}.{Table}.
                /// </summary>
                public static partial class Cols {
                    /// <summary>
                    /// The column name for {Schema}.{Table}.{ColumnName}.
                    /// </summary>
                    public const string Id = "ID";

                    /// <summary>
                    /// The column name for {Schema}.{Table}.{ColumnName}.
                    /// </summary>
                    public const string RelationId = "RelationID";

                    /// <summary>
                    /// The column name for {Schema}.{Table}.{ColumnName}.
                    /// </summary>
                    public const string SourceField = "SourceField";
                }
            }
            public static partial class Relations {
                /// <summary>
                /// The name of the database table and DataSet Table for {Schema}.{Table}.
                /// </summary>
                public const string Name = "Relations";
                /// <summary>
                /// Defines constants for columns of {Schema}.{Table}.
                /// </summary>
                public static partial class Cols {
                    /// <summary>
                    /// The column name for {Schema}.{Table}.{ColumnName}.
                    /// </summary>
                    public const string RelationId = "ID";

                    /// <summary>
                    /// The column name for {Schema}.{Table}.{ColumnName}.
                    /// </summary>
                    public const string RelationName = "RelationName";

                    /// <summary>
                    /// The column name for {Schema}.{Table}.{ColumnName}.
                    /// </summary>
                    public const string ProfileId = "ProfileID";

                    /// <summary>
                    /// The column name for {Schema}.{Table}.{ColumnName}.
                    /// </summary>
                    public const string RelationSql = "RelationSql";
                }
            }
            public static partial class SavedSearches {
                /// <summary>
                /// The name of the database table and DataSet Table for {Schema}.{Table}.
                /// </summary>
                public const string Name = "SavedSearches";
                /// <summary>
                /// Defines constants for columns of {Schema}.{Table}.
                /// </summary>
                public static partial class Cols {
                    /// <summary>
                    /// The column name for {Schema}.{Table}.{ColumnName}.
                    /// </summary>
                    public const string Id = "UID";

                    /// <summary>
                    /// The column name for {Schema}.{Table}.{ColumnName}.
                    /// </summary>
                    public const string SearchName = "SearchName";

                    /// <summary>
                    /// The column name for {Schema}.{Table}.{ColumnName}.
                    /// </summary>
                    public const string Data = "SearchData";

                    /// <summary>
                    /// The column name for {Schema}.{Table}.{ColumnName}.
                    /// </summary>
                    public const string ProfileId = "ProfileId";

                    /// <summary>
                    /// The column name for {Schema}.{Table}.{ColumnName}.
                    /// </summary>
                    public const string Position = "Position";

                    /// <summary>
                    /// The column name for {Schema}.{Table}.{ColumnName}.
                    /// </summary>
                    public const string SearchType = "SearchType";
                }
            }
            public static partial class ScreenLayouts {
                /// <summary>
                /// The name of the database table and DataSet Table for {Schema}.{Table}.
                /// </summary>
                public const string Name = "Layouts";
                /// <summary>
                /// Defines constants for columns of {Schema}.{Table}.
                /// </summary>
                public static partial class Cols {
                    /// <summary>
                    /// The column name for {Schema}.{Table}.{ColumnName}.
                    /// </summary>
                    public const string LayoutId = "Layout_ID";

                    /// <summary>
                    /// The column name for {Schema}.{Table}.{ColumnName}.
                    /// </summary>
                    public const string LayoutName = "Layout_Name";

                    /// <summary>
                    /// The column name for {Schema}.{Table}.{ColumnName}.
                    /// </summary>
                    public const string LayoutDescription = "Layout_Description";

                    /// <summary>
                    /// The column name for {Schema}.{Table}.{ColumnName}.
                    /// </summary>
                    public const string LayoutData = "Layout_Data";

                    /// <summary>
                    /// The column name for {Schema}.{Table}.{ColumnName}.
                    /// </summary>
                    public const string LayoutImage = "Layout_Image";

                    /// <summary>
                    /// The column name for {Schema}.{Table}.{ColumnName}.
                    /// </summary>
                    public const string LayoutScreen = "Layout_Screen";

                    /// <summary>
                    /// The column name for {Schema}.{Table}.{ColumnName}.
                    /// </summary>
                    public const string ProfileId = "ProfileID";
                }
            }
            public static partial class SecControl {
                /// <summary>
                /// The name of the database table and DataSet Table for {Schema}.{Table}.
                /// </summary>
                public const string Name = "SecControl";
                /// <summary>
                /// Defines constants for columns of {Schema}.{Table}.
                /// </summary>
                public static partial class Cols {
                    /// <summary>
                    /// The column name for {Schema}.{Table}.{ColumnName}.
                    /// </summary>
                    public const string Id = "ID";

                    /// <summary>
                    /// The column name for {Schema}.{Table}.{ColumnName}.
                    /// </summary>
                    public const string PasswordExpirationDays = "PasswordExpDays";

                    /// <summary>
                    /// The column name for {Schema}.{Table}.{ColumnName}.
                    /// </summary>
                    public const string ExpirationWarningDays = "ExpWarningDays";

                    /// <summary>
                    /// The column name for {Schema}.{Table}.{ColumnName}.
                    /// </summary>
                    public const string MaxLoginAttempts = "MaxLoginAttempts";

                    /// <summary>
                    /// The column name for {Schema}.{Table}.{ColumnName}.
                    /// </summary>
                    public const string MinPasswordLength = "MinPwLength";

                    /// <summary>
                    /// The column name for {Schema}.{Table}.{ColumnName}.
                    /// </summary>
                    public const string MaxPasswordLength = "MaxPwLength";

                    /// <summary>
                    /// The column name for {Schema}.{Table}.{ColumnName}.
                    /// </summary>
                    public const string PasswordMinRequiredDigits = "PwReqNumbers";

                    /// <summary>
                    /// The column name for {Schema}.{Table}.{ColumnName}.
                    /// </summary>
                    public const string PasswordMinRequiredLetters = "PwReqAlphaChars";

                    /// <summary>
                    /// The column name for {Schema}.{Table}.{ColumnName}.
                    /// </summary>
                    public const string PasswordMinRequiredUppercaseLetters = "PwReqUcaseChars";

                    /// <summary>
                    /// The column name for {Schema}.{Table}.{ColumnName}.
                    /// </summary>
                    public const string PasswordMinRequiredLowercaseLetters = "PwReqLcaseChars";

                    /// <summary>
                    /// The column name for {Schema}.{Table}.{ColumnName}.
                    /// </summary>
                    public const string PasswordMinSpecialChars = "PwReqSpecialChars";

                    /// <summary>
                    /// The column name for {Schema}.{Table}.{ColumnName}.
                    /// </summary>
                    public const string HelpDeskPhone = "HelpDeskPhone";

                    /// <summary>
                    /// The column name for {Schema}.{Table}.{ColumnName}.
                    /// </summary>
                    public const string PalmUnlockCodeLength = "PalmUnlockCodeLLength";

                    /// <summary>
                    /// The column name for {Schema}.{Table}.{ColumnName}.
                    /// </summary>
                    public const string BadgeSymobology = "BadgeSymbology";

                    /// <summary>
                    /// The column name for {Schema}.{Table}.{ColumnName}.
                    /// </summary>
                    public const string ProfileId = "ProfileId";

                    /// <summary>
                    /// The column name for {Schema}.{Table}.{ColumnName}.
                    /// </summary>
                    public const string LockoutDuration = "LockoutDuration";

                    /// <summary>
                    /// The column name for {Schema}.{Table}.{ColumnName}.
                    /// </summary>
                    public const string PwDenyConsecutiveCharacters = "PwDenyConsecutiveCharacters";

                    /// <summary>
                    /// The column name for {Schema}.{Table}.{ColumnName}.
                    /// </summary>
                    public const string PwDenyContainUserInfo = "PwDenyContainUserInfo";

                    /// <summary>
                    /// The column name for {Schema}.{Table}.{ColumnName}.
                    /// </summary>
                    public const string DenyBadPasswords = "DenyBadPasswords";

                    /// <summary>
                    /// The column name for {Schema}.{Table}.{ColumnName}.
                    /// </summary>
                    public const string DenyPasswordReuse = "DenyPasswordReuse";

                    /// <summary>
                    /// The column name for {Schema}.{Table}.{ColumnName}.
                    /// </summary>
                    public const string PasswordCompatibilityVersion = "PasswordCompatibilityVersion";

                    /// <summary>
                    /// The column name for {Schema}.{Table}.{ColumnName}.
                    /// </summary>
                    public const string PasswordHashCost = "PasswordHashCost";
                }
            }
            public static partial class ServiceAccountConfig {
                /// <summary>
                /// The name of the database table and DataSet Table for {Schema}.{Table}.
                /// </summary>
                public const string Name = "ServiceAccountConfig";
                /// <summary>
                /// Defines constants for columns of {Schema}.{Table}.
                /// </summary>
                public static partial class Cols {
                    /// <summary>
                    /// The column name for {Schema}.{Table}.{ColumnName}.
                    /// </summary>
                    public const string Id = "Id";

                    /// <summary>
                    /// The column name for {Schema}.{Table}.{ColumnName}.
                    /// </summary>
                    public const string ServiceAccountId = "ServiceAccountId";

                    /// <summary>
                    /// The column name for {Schema}.{Table}.{ColumnName}.
                    /// </summary>
                    public const string Key = "Key";

                    /// <summary>
                    /// The column name for {Schema}.{Table}.{ColumnName}.
                    /// </summary>
                    public const string Value = "Value";
                }
            }
            public static partial class Signatures {
                /// <summary>
                /// The name of the database table and DataSet Table for {Schema}.{Table}.
                /// </summary>
                public const string Name = "Signatures";
                /// <summary>
                /// Defines constants for columns of {Schema}.{Table}.
                /// </summary>
                public static partial class Cols {
                    /// <summary>
                    /// The column name for {Schema}.{Table}.{ColumnName}.
                    /// </summary>
                    public const string Id = "Id";

                    /// <summary>
                    /// The column name for {Schema}.{Table}.{ColumnName}.
                    /// </summary>
                    public const string SigId = "Sig_ID";

                    /// <summary>
                    /// The column name for {Schema}.{Table}.{ColumnName}.
                    /// </summary>
                    public const string SigData = "Sig_Data";

                    /// <summary>
                    /// The column name for {Schema}.{Table}.{ColumnName}.
                    /// </summary>
                    public const string Date = "Sig_Date";

                    /// <summary>
                    /// The column name for {Schema}.{Table}.{ColumnName}.
                    /// </summary>
                    public const string ProfileId = "ProfileID";

                    /// <summary>
                    /// The column name for {Schema}.{Table}.{ColumnName}.
                    /// </summary>
                    public const string MimeType = "MimeType";
                }
            }
            public static partial class Subreports {
                /// <summary>
                /// The name of the database table and DataSet Table for {Schema}.{Table}.
                /// </summary>
                public const string Name = "Subreports";
                /// <summary>
                /// Defines constants for columns of {Schema}.{Table}.
                /// </summary>
                public static partial class Cols {
                    /// <summary>
                    /// The column name for {Schema}.{Table}.{ColumnName}.
                    /// </summary>
                    public const string Id = "ID";

                    /// <summary>
                    /// The column name for {Schema}.{Table}.{ColumnName}.
                    /// </summary>
                    public const string ParentReportId = "ParentReportId";

                    /// <summary>
                    /// The column name for {Schema}.{Table}.{ColumnName}.
                    /// </summary>
                    public const string ReportName = "ReportName";

                    /// <summary>
                    /// The column name for {Schema}.{Table}.{ColumnName}.
                    /// </summary>
                    public const string LastModified = "LastModified";

                    /// <summary>
                    /// The column name for {Schema}.{Table}.{ColumnName}.
                    /// </summary>
                    public const string ReportData = "ReportData";
                }
            }
            public static partial class SweepReference {
                /// <summary>
                /// The name of the database table and DataSet Table for {Schema}.{Table}.
                /// </summary>
                public const string Name = "SweepReference";
                /// <summary>
                /// Defines constants for columns of {Schema}.{Table}.
                /// </summary>
                public static partial class Cols {
                    /// <summary>
                    /// The column name for {Schema}.{Table}.{ColumnName}.
                    /// </summary>
                    public const string ID = "ID";

                    /// <summary>
                    /// The column name for {Schema}.{Table}.{ColumnName}.
                    /// </summary>
                    public const string ProfileID = "ProfileID";

                    /// <summary>
                    /// The column name for {Schema}.{Table}.{ColumnName}.
                    /// </summary>
                    public const string ClientSweepID = "ClientSweepID";

                    /// <summary>
                    /// The column name for {Schema}.{Table}.{ColumnName}.
                    /// </summary>
                    public const string Category = "Category";

                    /// <summary>
                    /// The column name for {Schema}.{Table}.{ColumnName}.
                    /// </summary>
                    public const string SubCategory = "SubCategory";

                    /// <summary>
                    /// The column name for {Schema}.{Table}.{ColumnName}.
                    /// </summary>
                    public const string DisplayOrder = "DisplayOrder";

                    /// <summary>
                    /// The column name for {Schema}.{Table}.{ColumnName}.
                    /// </summary>
                    public const string Task = "Task";

                    /// <summary>
                    /// The column name for {Schema}.{Table}.{ColumnName}.
                    /// </summary>
                    public const string EmpID = "EmpID";

                    /// <summary>
                    /// The column name for {Schema}.{Table}.{ColumnName}.
                    /// </summary>
                    public const string IsDashboard = "IsDashboard";

                    /// <summary>
                    /// The column name for {Schema}.{Table}.{ColumnName}.
                    /// </summary>
                    public const string IsMobile = "IsMobile";

                    /// <summary>
                    /// The column name for {Schema}.{Table}.{ColumnName}.
                    /// </summary>
                    public const string Filter1 = "Filter1";

                    /// <summary>
                    /// The column name for {Schema}.{Table}.{ColumnName}.
                    /// </summary>
                    public const string Filter2 = "Filter2";

                    /// <summary>
                    /// The column name for {Schema}.{Table}.{ColumnName}.
                    /// </summary>
                    public const string Filter3 = "Filter3";

                    /// <summary>
                    /// The column name for {Schema}.{Table}.{ColumnName}.
                    /// </summary>
                    public const string Filter4 = "Filter4";

                    /// <summary>
                    /// The column name for {Schema}.{Table}.{ColumnName}.
                    /// </summary>
                    public const string Filter5 = "Filter5";

                    /// <summary>
                    /// The column name for {Schema}.{Table}.{ColumnName}.
                    /// </summary>
                    public const string Frequency = "Frequency";

                    /// <summary>
                    /// The column name for {Schema}.{Table}.{ColumnName}.
                    /// </summary>
                    public const string Daily_LoadOnDays = "Daily_LoadOnDays";

                    /// <summary>
                    /// The column name for {Schema}.{Table}.{ColumnName}.
                    /// </summary>
                    public const string Weekly_LoadOnDays = "Weekly_LoadOnDays";

                    /// <summary>
                    /// The column name for {Schema}.{Table}.{ColumnName}.
                    /// </summary>
                    public const string Monthly_LoadOnDays = "Monthly_LoadOnDays";

                    /// <summary>
                    /// The column name for {Schema}.{Table}.{ColumnName}.
                    /// </summary>
                    public const string StartTime = "StartTime";

                    /// <summary>
                    /// The column name for {Schema}.{Table}.{ColumnName}.
                    /// </summary>
                    public const string StopTime = "StopTime";

                    /// <summary>
                    /// The column name for {Schema}.{Table}.{ColumnName}.
                    /// </summary>
                    public const string LegacyAssetID = "LegacyAssetID";

                    /// <summary>
                    /// The column name for {Schema}.{Table}.{ColumnName}.
                    /// </summary>
                    public const string HasScheduleException = "HasScheduleException";

                    /// <summary>
                    /// The column name for {Schema}.{Table}.{ColumnName}.
                    /// </summary>
                    public const string Temp_clientSweepID_time = "Temp_clientSweepID_time";

                    /// <summary>
                    /// The column name for {Schema}.{Table}.{ColumnName}.
                    /// </summary>
                    public const string Temp_clientSweepID_type = "Temp_clientSweepID_type";

                    /// <summary>
                    /// The column name for {Schema}.{Table}.{ColumnName}.
                    /// </summary>
                    public const string Temp_clientSweepID_building = "Temp_clientSweepID_building";

                    /// <summary>
                    /// The column name for {Schema}.{Table}.{ColumnName}.
                    /// </summary>
                    public const string Temp_clientSweepID_floor = "Temp_clientSweepID_floor";

                    /// <summary>
                    /// The column name for {Schema}.{Table}.{ColumnName}.
                    /// </summary>
                    public const string Temp_clientSweepID_room = "Temp_clientSweepID_room";

                    /// <summary>
                    /// The column name for {Schema}.{Table}.{ColumnName}.
                    /// </summary>
                    public const string ScheduleExceptionNotes = "ScheduleExceptionNotes";

                    /// <summary>
                    /// The column name for {Schema}.{Table}.{ColumnName}.
                    /// </summary>
                    public const string IsSweepTemplate = "IsSweepTemplate";

                    /// <summary>
                    /// The column name for {Schema}.{Table}.{ColumnName}.
                    /// </summary>
                    public const string LastModifiedUtc = "LastModifiedUtc";
                }
            }
            public static partial class TaskActionProperties {
                /// <summary>
                /// The name of the database table and DataSet Table for {Schema}.{Table}.
                /// </summary>
                public const string Name = "TaskActionProperties";
                /// <summary>
                /// Defines constants for columns of {Schema}.{Table}.
                /// </summary>
                public static partial class Cols {
                    /// <summary>
                    /// The column name for {Schema}.{Table}.{ColumnName}.
                    /// </summary>
                    public const string ID = "ID";

                    /// <summary>
                    /// The column name for {Schema}.{Table}.{ColumnName}.
                    /// </summary>
                    public const string ActionID = "ActionID";

                    /// <summary>
                    /// The column name for {Schema}.{Table}.{ColumnName}.
                    /// </summary>
                    public const string ParamName = "ParamName";

                    /// <summary>
                    /// The column name for {Schema}.{Table}.{ColumnName}.
                    /// </summary>
                    public const string ParamValue = "ParamValue";
                }
            }
            public static partial class TaskActions {
                /// <summary>
                /// The name of the database table and DataSet Table for {Schema}.{Table}.
                /// </summary>
                public const string Name = "TaskActions";
                /// <summary>
                /// Defines constants for columns of {Schema}.{Table}.
                /// </summary>
                public static partial class Cols {
                    /// <summary>
                    /// The column name for {Schema}.{Table}.{ColumnName}.
                    /// </summary>
                    public const string ID = "ID";

                    /// <summary>
                    /// The column name for {Schema}.{Table}.{ColumnName}.
                    /// </summary>
                    public const string TaskID = "TaskID";

                    /// <summary>
                    /// The column name for {Schema}.{Table}.{ColumnName}.
                    /// </summary>
                    public const string ActionType = "ActionType";

                    /// <summary>
                    /// The column name for {Schema}.{Table}.{ColumnName}.
                    /// </summary>
                    public const string Description = "Description";

                    /// <summary>
                    /// The column name for {Schema}.{Table}.{ColumnName}.
                    /// </summary>
                    public const string OutputVarName = "OutputVarName";

                    /// <summary>
                    /// The column name for {Schema}.{Table}.{ColumnName}.
                    /// </summary>
                    public const string Revision = "Revision";

                    /// <summary>
                    /// The column name for {Schema}.{Table}.{ColumnName}.
                    /// </summary>
                    public const string Priority = "Priority";
                }
            }
            public static partial class TaskLog {
                /// <summary>
                /// The name of the database table and DataSet Table for {Schema}.{Table}.
                /// </summary>
                public const string Name = "TaskLog";
                /// <summary>
                /// Defines constants for columns of {Schema}.{Table}.
                /// </summary>
                public static partial class Cols {
                    /// <summary>
                    /// The column name for {Schema}.{Table}.{ColumnName}.
                    /// </summary>
                    public const string ID = "ID";

                    /// <summary>
                    /// The column name for {Schema}.{Table}.{ColumnName}.
                    /// </summary>
                    public const string TaskID = "TaskID";

                    /// <summary>
                    /// The column name for {Schema}.{Table}.{ColumnName}.
                    /// </summary>
                    public const string RunStart = "RunStart";

                    /// <summary>
                    /// The column name for {Schema}.{Table}.{ColumnName}.
                    /// </summary>
                    public const string ScheduledDateTime = "ScheduledDateTime";

                    /// <summary>
                    /// The column name for {Schema}.{Table}.{ColumnName}.
                    /// </summary>
                    public const string TriggerType = "TriggerType";

                    /// <summary>
                    /// The column name for {Schema}.{Table}.{ColumnName}.
                    /// </summary>
                    public const string TriggerRefID = "TriggerRefID";

                    /// <summary>
                    /// The column name for {Schema}.{Table}.{ColumnName}.
                    /// </summary>
                    public const string ProfileID = "ProfileID";
                }
            }
            public static partial class TaskLogDetails {
                /// <summary>
                /// The name of the database table and DataSet Table for {Schema}.{Table}.
                /// </summary>
                public const string Name = "TaskLogDetails";
                /// <summary>
                /// Defines constants for columns of {Schema}.{Table}.
                /// </summary>
                public static partial class Cols {
                    /// <summary>
                    /// The column name for {Schema}.{Table}.{ColumnName}.
                    /// </summary>
                    public const string ID = "ID";

                    /// <summary>
                    /// The column name for {Schema}.{Table}.{ColumnName}.
                    /// </summary>
                    public const string LogID = "LogID";

                    /// <summary>
                    /// The column name for {Schema}.{Table}.{ColumnName}.
                    /// </summary>
                    public const string SourceName = "SourceName";

                    /// <summary>
                    /// The column name for {Schema}.{Table}.{ColumnName}.
                    /// </summary>
                    public const string EventDate = "EventDate";

                    /// <summary>
                    /// The column name for {Schema}.{Table}.{ColumnName}.
                    /// </summary>
                    public const string Status = "Status";

                    /// <summary>
                    /// The column name for {Schema}.{Table}.{ColumnName}.
                    /// </summary>
                    public const string Details = "Details";
                }
            }
            public static partial class TaskSettings {
                /// <summary>
                /// The name of the database table and DataSet Table for {Schema}.{Table}.
                /// </summary>
                public const string Name = "TaskSettings";
                /// <summary>
                /// Defines constants for columns of {Schema}.{Table}.
                /// </summary>
                public static partial class Cols {
                    /// <summary>
                    /// The column name for {Schema}.{Table}.{ColumnName}.
                    /// </summary>
                    public const string ID = "ID";

                    /// <summary>
                    /// The column name for {Schema}.{Table}.{ColumnName}.
                    /// </summary>
                    public const string TaskID = "TaskID";

                    /// <summary>
                    /// The column name for {Schema}.{Table}.{ColumnName}.
                    /// </summary>
                    public const string ParamName = "ParamName";

                    /// <summary>
                    /// The column name for {Schema}.{Table}.{ColumnName}.
                    /// </summary>
                    public const string ParamValue = "ParamValue";
                }
            }
            public static partial class TaskTriggerProperties {
                /// <summary>
                /// The name of the database table and DataSet Table for {Schema}.{Table}.
                /// </summary>
                public const string Name = "TaskTriggerProperties";
                /// <summary>
                /// Defines constants for columns of {Schema}.{Table}.
                /// </summary>
                public static partial class Cols {
                    /// <summary>
                    /// The column name for {Schema}.{Table}.{ColumnName}.
                    /// </summary>
                    public const string ID = "ID";

                    /// <summary>
                    /// The column name for {Schema}.{Table}.{ColumnName}.
                    /// </summary>
                    public const string TriggerID = "TriggerID";

                    /// <summary>
                    /// The column name for {Schema}.{Table}.{ColumnName}.
                    /// </summary>
                    public const string ParamName = "ParamName";

                    /// <summary>
                    /// The column name for {Schema}.{Table}.{ColumnName}.
                    /// </summary>
                    public const string ParamValue = "ParamValue";
                }
            }
            public static partial class TaskTriggers {
                /// <summary>
                /// The name of the database table and DataSet Table for {Schema}.{Table}.
                /// </summary>
                public const string Name = "TaskTriggers";
                /// <summary>
                /// Defines constants for columns of {Schema}.{Table}.
                /// </summary>
                public static partial class Cols {
                    /// <summary>
                    /// The column name for {Schema}.{Table}.{ColumnName}.
                    /// </summary>
                    public const string ID = "ID";

                    /// <summary>
                    /// The column name for {Schema}.{Table}.{ColumnName}.
                    /// </summary>
                    public const string TaskID = "TaskID";

                    /// <summary>
                    /// The column name for {Schema}.{Table}.{ColumnName}.
                    /// </summary>
                    public const string TriggerType = "TriggerType";

                    /// <summary>
                    /// The column name for {Schema}.{Table}.{ColumnName}.
                    /// </summary>
                    public const string Description = "Description";

                    /// <summary>
                    /// The column name for {Schema}.{Table}.{ColumnName}.
                    /// </summary>
                    public const string Revision = "Revision";

                    /// <summary>
                    /// The column name for {Schema}.{Table}.{ColumnName}.
                    /// </summary>
                    public const string ProfileID = "ProfileID";
                }
            }
            public static partial class Tasks {
                /// <summary>
                /// The name of the database table and DataSet Table for {Schema}.{Table}.
                /// </summary>
                public const string Name = "Tasks";
                /// <summary>
                /// Defines constants for columns of {Schema}.{Table}.
                /// </summary>
                public static partial class Cols {
                    /// <summary>
                    /// The column name for {Schema}.{Table}.{ColumnName}.
                    /// </summary>
                    public const string ID = "ID";

                    /// <summary>
                    /// The column name for {Schema}.{Table}.{ColumnName}.
                    /// </summary>
                    public const string Name = "Name";

                    /// <summary>
                    /// The column name for {Schema}.{Table}.{ColumnName}.
                    /// </summary>
                    public const string Description = "Description";

                    /// <summary>
                    /// The column name for {Schema}.{Table}.{ColumnName}.
                    /// </summary>
                    public const string TimeZone = "TimeZone";

                    /// <summary>
                    /// The column name for {Schema}.{Table}.{ColumnName}.
                    /// </summary>
                    public const string Enabled = "Enabled";

                    /// <summary>
                    /// The column name for {Schema}.{Table}.{ColumnName}.
                    /// </summary>
                    public const string ProfileID = "ProfileID";
                }
            }
            public static partial class ValueListValues {
                /// <summary>
                /// The name of the database table and DataSet Table for {Schema}.{Table}.
                /// </summary>
                public const string Name = "ValueListValues";
                /// <summary>
                /// Defines constants for columns of {Schema}.{Table}.
                /// </summary>
                public static partial class Cols {
                    /// <summary>
                    /// The column name for {Schema}.{Table}.{ColumnName}.
                    /// </summary>
                    public const string ID = "ID";

                    /// <summary>
                    /// The column name for {Schema}.{Table}.{ColumnName}.
                    /// </summary>
                    public const string ValueListId = "ValueListID";

                    /// <summary>
                    /// The column name for {Schema}.{Table}.{ColumnName}.
                    /// </summary>
                    public const string DisplayText = "DisplayText";

                    /// <summary>
                    /// The column name for {Schema}.{Table}.{ColumnName}.
                    /// </summary>
                    public const string DataValue = "DataValue";

                    /// <summary>
                    /// The column name for {Schema}.{Table}.{ColumnName}.
                    /// </summary>
                    public const string DataValue_INT = "DataValue_INT";

                    /// <summary>
                    /// The column name for {Schema}.{Table}.{ColumnName}.
                    /// </summary>
                    public const string DataValue_DATETIME = "DataValue_DATETIME";

                    /// <summary>
                    /// The column name for {Schema}.{Table}.{ColumnName}.
                    /// </summary>
                    public const string IsLabel = "IsLabel";

                    /// <summary>
                    /// The column name for {Schema}.{Table}.{ColumnName}.
                    /// </summary>
                    public const string DisplayOrder = "DisplayOrder";
                }
            }
            public static partial class ValueLists {
                /// <summary>
                /// The name of the database table and DataSet Table for {Schema}.{Table}.
                /// </summary>
                public const string Name = "ValueLists";
                /// <summary>
                /// Defines constants for columns of {Schema}.{Table}.
                /// </summary>
                public static partial class Cols {
                    /// <summary>
                    /// The column name for {Schema}.{Table}.{ColumnName}.
                    /// </summary>
                    public const string ID = "ID";

                    /// <summary>
                    /// The column name for {Schema}.{Table}.{ColumnName}.
                    /// </summary>
                    public const string Name = "Name";

                    /// <summary>
                    /// The column name for {Schema}.{Table}.{ColumnName}.
                    /// </summary>
                    public const string Description = "Description";

                    /// <summary>
                    /// The column name for {Schema}.{Table}.{ColumnName}.
                    /// </summary>
                    public const string ValueType = "ValueType";

                    /// <summary>
                    /// The column name for {Schema}.{Table}.{ColumnName}.
                    /// </summary>
                    public const string ListType = "ListType";

                    /// <summary>
                    /// The column name for {Schema}.{Table}.{ColumnName}.
                    /// </summary>
                    public const string AllowDuplicates = "AllowDuplicates";

                    /// <summary>
                    /// The column name for {Schema}.{Table}.{ColumnName}.
                    /// </summary>
                    public const string Misc1 = "Misc1";

                    /// <summary>
                    /// The column name for {Schema}.{Table}.{ColumnName}.
                    /// </summary>
                    public const string Misc2 = "Misc2";

                    /// <summary>
                    /// The column name for {Schema}.{Table}.{ColumnName}.
                    /// </summary>
                    public const string Misc3 = "Misc3";

                    /// <summary>
                    /// The column name for {Schema}.{Table}.{ColumnName}.
                    /// </summary>
                    public const string ProfileId = "ProfileID";
                }
            }
            public static partial class WebConfig {
                /// <summary>
                /// The name of the database table and DataSet Table for {Schema}.{Table}.
                /// </summary>
                public const string Name = "WebConfig";
                /// <summary>
                /// Defines constants for columns of {Schema}.{Table}.
                /// </summary>
                public static partial class Cols {
                    /// <summary>
                    /// The column name for {Schema}.{Table}.{ColumnName}.
                    /// </summary>
                    public const string UId = "UID";

                    /// <summary>
                    /// The column name for {Schema}.{Table}.{ColumnName}.
                    /// </summary>
                    public const string PickupPrefix = "PickupPrefix";

                    /// <summary>
                    /// The column name for {Schema}.{Table}.{ColumnName}.
                    /// </summary>
                    public const string MessageOfTheDay = "MOTD";

                    /// <summary>
                    /// The column name for {Schema}.{Table}.{ColumnName}.
                    /// </summary>
                    public const string WebId = "WebId";

                    /// <summary>
                    /// The column name for {Schema}.{Table}.{ColumnName}.
                    /// </summary>
                    public const string SupportEmail = "SupportEmail";

                    /// <summary>
                    /// The column name for {Schema}.{Table}.{ColumnName}.
                    /// </summary>
                    public const string AuthenticationType = "AuthenticationType";

                    /// <summary>
                    /// The column name for {Schema}.{Table}.{ColumnName}.
                    /// </summary>
                    public const string Url = "URL";
                }
            }
        }
    }
}
