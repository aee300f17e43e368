using System;
using System.Runtime.Serialization;

namespace Elvetix.Contracts.Security
{
    /// <summary>
    /// Values are explicit and not in declaration order, so each number is the wire and stored
    /// identity; never renumber or reuse a value, only append new ones.
    /// </summary>
    [DataContract]
	public enum ZenneRixAccessFunctions
	{
        [EnumMember]
		None=0,										//0
        [EnumMember]
		AdminProps=1,
        /// <summary>
        /// Declared out of numeric order; 51 sits after AdminServerActions at 50, so the next free
        /// value after 66 is checked against the whole list, not the neighbours.
        /// </summary>
        [EnumMember]
		AdminClients=51,
        [EnumMember]
		AdminGroups=2,
        [EnumMember]
		Search=3,
        [EnumMember]
		Report=4,
        [EnumMember]
		WebAdmin=5,
        [EnumMember]
        WebDashboard=6,
        [EnumMember]
		EditWeb=7,
        [EnumMember]
		AdminRecips=8,								//8
        [EnumMember]
		Flags=9,
        [EnumMember]
		Pickups=10,								//10
        /// <summary>
        /// Marked obsolete as an error, so any code naming this member fails to compile, but the
        /// value 11 stays reserved and must not be given to a new member.
        /// </summary>
        [EnumMember]
		[Obsolete("This is no longer userd.  Deprecated", true)]
		RemotePalmReset=11,						//11
        [EnumMember]
		UpdatePalm=12,							//12
        [EnumMember]
		SortPalm=13,							//13
        [EnumMember]
		UpdateSC=14,							//14
        [EnumMember]
		SortSC=15,								//15
        [EnumMember]
		ResetPassword=16,						//16
        [EnumMember]
		Labels=17,								//17
        [EnumMember]
		Layouts=18,								//18
        [EnumMember]
		AdminProfile=19,						//19
        [EnumMember]
		AdminEmail=20,							//20
        [EnumMember]
		AdminNoTouch=21,						//21
        [EnumMember]
		AllowMC=22,								//22
        [EnumMember]
		Relationships=23,						//23
        [EnumMember]
		EditItem=24,							//24
        [EnumMember]
		DeleteItem=25,							//25
        [EnumMember]
		AdminStatus=26,							//26
        [EnumMember]
		AdminSecurity=27,						//27
        [EnumMember]
		AdminWebConfig=28,						//28
        [EnumMember]
		AdminRecipVar=29,						//29
        [EnumMember]
		AdminPickupVar=30,						//30
        [EnumMember]
		AdminHistVar=31,						//31
        [EnumMember]
		AdminItemVar=32,						//32
        [EnumMember]
		CrossProfileSearch=33,					//33
        [EnumMember]
		AdminScreenLayouts=34,					//34
        [EnumMember]
		ScreenLayoutCreate=35,					//35
        [EnumMember]
		ScreenLayoutSelect=36,					//36
        [EnumMember]
		AdminReports=37,						//37
        [EnumMember]
		AdminCarrierServicesRels=38,			//38
        [EnumMember]
		AdminMobile=39,							//39
        [EnumMember]
		AddCustomCarrier=40,					//40
        [EnumMember]
		EditClientSettings=41,					//41
        [EnumMember]
		MailboxPos=42,							//42
        [EnumMember]
		MailboxReassign=43,						//43
        [EnumMember]
		View_Panels_Graphs_ItemCount=44,		//44
        [EnumMember]
		Add_Panels_Global=45,					//45
        /// <summary>
        /// Declared before 46 to 48 but numbered 49; panel permissions start at 49, so this
        /// position in the list does not reflect its value.
        /// </summary>
        [EnumMember]
		Panels_SLA_VIEW=49,                     // Because this is a panel it starts at 49
        [EnumMember]
		MailboxPos_AddressForwarding_Update=46,			//46
        [EnumMember]
		MailboxPos_AddressForwarding_Delete=47,			//47
        [EnumMember]
		MailboxPos_AddressForwarding_Only=48,		//48
        [EnumMember]
		AdminServerActions=50,      // Enabled to access/run Windows Services and specific server actions.
        [EnumMember]
        AdminServiceAccounts = 52,
        [EnumMember]
		MailboxManagementView = 53,         //Open dialog with view access
        [EnumMember]
        MailboxManagementEdit = 54,         //Open dialog with edit access(Drop-Off to "MailStop")
        /// <summary>
        /// Value 55 is skipped here; keep the gap rather than filling it, since stored permissions
        /// may still carry it.
        /// </summary>
        [EnumMember]
        ViewAssetDetailsReportLink = 56,    // Remove the "Details" link fromt he dashboards if they don't have this rights.
        [EnumMember]
        EditWebSavedSearch = 57,            // Allow availablility to save web searches.
        [EnumMember]
        LoadWebSavedSearch = 58,            // Allow availablility to load web searches.
        [EnumMember]
        EditWebDashboard = 59,              // Allow availablility to edit web dashboards.
        [EnumMember]
        ViewItemDetails = 60,
        [EnumMember]
        ViewFileAttachment = 61,                // Allows ability to view file attachments from items.
        [EnumMember]
        DownloadFileAttachment = 62,            // Allow ability to download file attachments to the local disk.
        [EnumMember]
        AdminWebHomePageDesigner = 63,            // Allow ability to edit the home page in web.
        [EnumMember]
        ViewAssetComments = 64,     // Allows ability to view comments on assets.
        [EnumMember]
        AddAssetComments = 65,      // Allows ability to add comments on assets.
        [EnumMember]
        DeleteAssetComments = 66,   // Allows ability to delete comments on assets.
        /// <summary>
        /// Kiosk permissions use a separate range starting at 500, away from the main sequence.
        /// </summary>
        [EnumMember]
        DesktopPrintSettingsEdit = 500,            // DesktopPrintSettingsEdit for Kiosks.
        // Names the desktop client checks; each stands for the access function it guards.
        ReceiveVerifyScreen = UpdateSC,
        ReceiveMailToAsset = UpdateSC,
        SortScreen = SortSC,
        DoneMailToDestination = SortSC,
        FindDoneContainers = Search,
        RenderReports = Report,
        M66 = Report,
        DesignReportandSaveManifest = Report,
        ManageReports = AdminReports,
        AccessPreferences = EditClientSettings,
        PREFMENU_ACCESS = EditClientSettings,
        AddAlerts = Flags,
        AddExternalCarriers = AddCustomCarrier,
        AdministerRecipientRecords = AdminRecips,
        AssetData = EditItem,
        DesignLabels = Labels,
        DesignDataCaptureLabels = Labels,
        ManageLayouts = Layouts,
        DesignLayouts = ScreenLayoutCreate,
        Administrator = AdminScreenLayouts,
        HISTORY_LISTS_KEYWORDS = AdminHistVar,
        ManageUsersAndCompanyInformation = AllowMC,
        [EnumMember]
        ConsoleAccess = 67,                      // May use the desktop client and keep its configuration.
        [EnumMember]
        ProhibitItemDefinitionChanges = 68,      // May not add item variable values.
        [EnumMember]
        ProhibitHistoryDefinitionChanges = 69,   // May not add history variable values.
    }
}
