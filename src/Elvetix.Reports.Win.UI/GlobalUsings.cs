// Names the code uses under another prefix, joined to the classes that exist.
global using IntraDesktopServiceProxy = Elvetix.Desktop.WebClient.Legacy.Proxies.ElvetixDesktopServiceProxy;
global using IntraManagementServiceProxy = Elvetix.Desktop.WebClient.Legacy.Proxies.ElvetixManagementServiceProxy;
global using ElvetixStandardReportParameters = Elvetix.Contracts.Data.Reports.IntraStandardReportParameters;
global using Convert2 = Elvetix.Core.Utilities.Convert2;
