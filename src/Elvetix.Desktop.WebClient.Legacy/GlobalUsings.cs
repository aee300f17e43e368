// Names the Elvetix.Desktop.WebClient.Legacy files use for types that Elvetix.Contracts and this project itself define under another prefix.
global using IElvetixSpeedConsoleService = Elvetix.Contracts.Services.IIntraSpeedConsoleService;
global using IElvetixLoginDataService = Elvetix.Contracts.Services.IIntraLoginDataService;
global using IElvetixKioskPrintAgentService = Elvetix.Contracts.Services.IIntraKioskPrintAgentService;
global using IElvetixManagementService = Elvetix.Contracts.Services.IIntraManagementService;
global using ElvetixRequestProperties = Elvetix.Desktop.WebClient.IntraRequestProperties;
global using IntraWebClientBase = Elvetix.Desktop.WebClient.Legacy.Clients.ElvetixWebClientBase;
global using ElvetixImageDataCollection = Elvetix.Contracts.Data.Asset.IntraImageDataCollection;
global using ElvetixStandardReportParameters = Elvetix.Contracts.Data.Reports.IntraStandardReportParameters;
global using ElvetixValueListItem = Elvetix.Contracts.Data.IntraValueListItem;
global using ElvetixValueListType = Elvetix.Contracts.Data.IntraValueListType;
global using ElvetixSystemUser = Elvetix.Contracts.Data.SystemUsers.IntraSystemUser;

// Namespaces the Elvetix.Desktop.WebClient.Legacy files import but take no type from; they exist nowhere else.
namespace Elvetix.Contracts.Scheduler { }
namespace Elvetix.Contracts.Dtos { }
namespace Elvetix.Contracts.Reporting { }
namespace Elvetix.Contracts.Data.Reporting { }
namespace Elvetix.Contracts.Data.ValueLists { }
namespace Elvetix.Contracts.Data.RateEngine { }
namespace Elvetix.Contracts.Data.Km { }
namespace Elvetix.Import.Data.Steps { }
namespace Elvetix.Core.Users { }
namespace Elvetix.Desktop.WebClient.Proxies.Services { }
