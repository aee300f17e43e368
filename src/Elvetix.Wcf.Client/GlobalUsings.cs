// Names the Elvetix.Wcf.Client files use for types that Elvetix.Contracts defines under the Intra prefix.
global using IElvetixLoginDataService = Elvetix.Contracts.Services.IIntraLoginDataService;

// Namespaces the Elvetix.Wcf.Client files import but take no type from; they exist nowhere else.
namespace Elvetix.Client.Core { }
namespace Elvetix.Base.Common { }
namespace Elvetix.Contracts.Data.Administration { }
