/*
 * Assigns a named value list to a field.
 */
using System;

namespace Elvetix.Core.ProcessAutomation.Actions
{
	[SupportsClientProcess( ZenneRixClientType.Mobile_Android, "Receive,Sort,Pickup,Deliver" )]
	[SupportsClientProcess( ZenneRixClientType.Mobile_iOS, "Receive,Sort,Pickup,Deliver" )]
	public class SetValueListAction : Action
	{
		public string Field { get; set; }
		public string FieldFriendlyName { get; set; }
		public string ValueListName { get; set; }

		public override string ToString()
		{
			// An empty friendly name falls back to the raw field name; for example, Field "zip"
			// with no friendly name gives "Set <b>zip</b> fields' ValueList to <b>…</b>".
			var FriendlyFieldName = FieldFriendlyName;
			if ( String.IsNullOrEmpty( FriendlyFieldName ) )
				FriendlyFieldName = Field;
			return "Set <b>" + FriendlyFieldName + "</b> fields' ValueList to <b>" + ValueListName + "</b>";
		}
	}
}
