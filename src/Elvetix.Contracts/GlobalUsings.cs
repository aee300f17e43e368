// Old Intra* names of Elvetix.Core types that this project's files still use.
global using IntraVarValueCollection = Elvetix.Core.Vars.ElvetixVarValueCollection;
global using IntraAccessFunctionDescriptionCollection = Elvetix.Core.Security.ElvetixAccessFunctionDescriptionCollection;
global using IntraAccessFunctionDescription = Elvetix.Core.Security.ElvetixAccessFunctionDescription;
