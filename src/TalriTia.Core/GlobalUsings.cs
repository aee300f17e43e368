// StringEx is Elvetix.Core.Utilities.StringEx (017); TalriTia.Core callers use it by this name.
global using StringEx = Elvetix.Core.Utilities.StringEx;
