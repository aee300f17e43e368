// Names this project uses for classes that exist under the other prefix.
global using ElvetixServiceProxyProperties = Elvetix.Desktop.Core.Legacy.IntraServiceProxyProperties;
global using ElvetixAuthenticationStatus = Elvetix.Contracts.Data.Security.IntraAuthenticationStatus;
global using ElvetixAuthorizationFailureReason = Elvetix.Contracts.Data.Security.IntraAuthorizationFailureReason;
global using ElvetixLicenseFaultReason = Elvetix.Contracts.Data.Security.IntraLicenseFaultReason;
global using ElvetixAuthenticationException = Elvetix.Desktop.WebClient.IntraAuthenticationException;
global using IntraLoginWebClient = Elvetix.Desktop.WebClient.Legacy.Clients.ElvetixLoginWebClient;
// ZenneRixUiHelper imports both Infragistics.Win and Elvetix.Core.Configuration.Settings, which both
// have a DefaultableBoolean; the code means the Infragistics one.
global using DefaultableBoolean = Infragistics.Win.DefaultableBoolean;

// AddNewRecipientDialog and ZenneRixUiHelper import these namespaces but use nothing from them; they
// hold no type in any project.
namespace Elvetix.Core.Config { }
namespace Elvetix.Contracts.Common.Response.Status { }
