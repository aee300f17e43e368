// EnumFlagsComboControlBase calls TalriTia.Core's EnumEx, which this product keeps as Elvetix.Core.Utilities.EnumEx.
global using EnumEx = Elvetix.Core.Utilities.EnumEx;
