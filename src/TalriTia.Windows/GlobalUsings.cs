// ToSecureString is Elvetix.Core.Utilities.StringEx.ToSecureString; PFXCertificateBuilder calls it as an extension.
global using static Elvetix.Core.Utilities.StringEx;
