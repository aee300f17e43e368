/*
 * Holds the options for an item-adding step, offered on Android and iOS for the Receive, Sort,
 * Pickup and Deliver processes. Its outcome is published as a read-only "<target>.result"
 * variable. Every option is nullable. ToString reports a null option as a "Default" line, so null
 * means the option is not set.
 */
using System;
using System.Collections.Generic;
using Elvetix.Core.ConfigurationValues;
using Newtonsoft.Json;

namespace Elvetix.Core.ProcessAutomation.Actions
{
	[SupportsClientProcess( ZenneRixClientType.Mobile_Android, "Receive,Sort,Pickup,Deliver" )]
	[SupportsClientProcess( ZenneRixClientType.Mobile_iOS, "Receive,Sort,Pickup,Deliver" )]
	public class AddItemToManifestAction : ActionWithTargetVariable
	{

		/// <summary>
		/// Nullable properties already start as null; these assignments only make the unset state
		/// explicit.
		/// </summary>
		public AddItemToManifestAction()
		{
			ProcessPurolator = null;
			ProcessCarrier = null;
			IgnoreRules = null;
			ChecklistBehavior = null;
		}
		public bool? ProcessPurolator { get; set; }
		public bool? ProcessCarrier { get; set; }
		/// <summary>
		/// Written through FlagEnumToListConverter, not as a plain number; the flags combine, and
		/// ToString tests three of them.
		/// </summary>
		[ JsonConverter( typeof( FlagEnumToListConverter ) ) ]
		public AssetIdIgnoreRules? IgnoreRules { get; set; }
		public AssetNotOnChecklistBehavior? ChecklistBehavior { get; set; }

		/// <summary>
		/// Builds HTML lines after the base text. A true flag adds its line, a false flag adds
		/// nothing, and null adds a "Default" line. For example, ProcessCarrier false,
		/// ProcessPurolator true and IgnoreRules null give two lines: the purolator line and "•
		/// Default Ignore Rules".
		/// </summary>
		public override string ToString()
		{
			List<string> operations = new List<string>();

			if ( ProcessCarrier.HasValue )
			{
				if ( ProcessCarrier.Value )
				{
					operations.Add( "• Process Carrier Relationship" );
				}
			}
			else
			{
				operations.Add( "• Default Process Carrier Relationship" );
			}
			if ( ProcessPurolator.HasValue )
			{
				if ( ProcessPurolator.Value )
				{
					operations.Add( "• Process Purolator" );
				}
			}
			else
			{
				operations.Add( "• Default Process Purolator" );
			}

			if ( IgnoreRules.HasValue == false )
			{
				operations.Add( "• Default Ignore Rules" );
			}
			else
			{
				// Set flags are joined with "and". For example, ExistingChecklistItem plus
				// MatchesBarcodeWhitelist gives "• Ignore if not an existing checklist item and
				// does not match barcode whitelist".
				List<string> ignoreRules = new List<string>();
				if ( IgnoreRules.Value.HasFlag( AssetIdIgnoreRules.ExistingChecklistItem ) )
				{
					ignoreRules.Add( "not an existing checklist item" );
				}
				if ( IgnoreRules.Value.HasFlag( AssetIdIgnoreRules.ExternalCarrierRequired ) )
				{
					ignoreRules.Add( "not an external carrier" );
				}
				if ( IgnoreRules.Value.HasFlag( AssetIdIgnoreRules.MatchesBarcodeWhitelist ) )
				{
					ignoreRules.Add( "does not match barcode whitelist" );
				}
				operations.Add( "• Ignore if " + String.Join( " and ", ignoreRules.ToArray() ) );
			}

			if ( operations.Count <= 0 )
			{
				operations.Add( "Default Add Options" );
			}

			return base.ToString() + " Add Asset Result w/ Options: <br/>" + String.Join( "<br/>", operations.ToArray() );
		}

		/// <summary>
		/// Exposes one read-only variable named after the target, suffixed ".result".
		/// </summary>
		public override ValueDescriptions OutputVariables
		{
			get
			{
				return new ValueDescriptions
				{
					new VariableDescription( TargetVariableName + ".result", "Add Asset Result" ) { Source = this, CanWrite = false,
						Description = "This is the result of adding the item to the manifest. 'Success' means that it was added successfully, otherwise it could be various other return values on failure." }
				};
			}
		}
	}

}
