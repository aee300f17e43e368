// StringEx is Elvetix.Core.Utilities.StringEx; TalriTia.Core callers use it by this name.
global using StringEx = Elvetix.Core.Utilities.StringEx;
