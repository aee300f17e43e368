// Names the 016 files use for types that 009 defines under the Intra prefix.
global using IElvetixLoginDataService = Elvetix.Contracts.Services.IIntraLoginDataService;

// Namespaces the 016 files import but take no type from; they exist nowhere else.
namespace Elvetix.Client.Core { }
namespace Elvetix.Base.Common { }
namespace Elvetix.Contracts.Data.Administration { }
