// Many action files name the platform attributes without importing their namespaces.
global using DesktopAdvRelActionAttribute = Elvetix.Core.AdvancedRelationships.Desktop.DesktopAdvRelActionAttribute;
global using MobileAdvRelActionAttribute = Elvetix.Core.AdvancedRelationships.Mobile.MobileAdvRelActionAttribute;
// The process-automation conditions and actions use the advanced-relationship enums.
global using LogicalOperator = Elvetix.Core.AdvancedRelationships.ActionType.Conditions.LogicalOperator;
global using ConditionComparisonType = Elvetix.Core.AdvancedRelationships.ActionType.Conditions.ConditionComparisonType;
global using ManifestAction = Elvetix.Core.AdvancedRelationships.ActionType.PerformManifestAction.ManifestAction;
