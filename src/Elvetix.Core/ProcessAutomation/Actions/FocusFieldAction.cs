/*
 * Names a field to focus; ToString shows only the bold FriendlyFieldName, so FieldName never
 * appears in the summary.
 */
using System;

namespace Elvetix.Core.ProcessAutomation.Actions
{
	[SupportsClientProcess( ZenneRixClientType.Mobile_Android, "Receive,Sort,Pickup,Deliver" )]
	[SupportsClientProcess( ZenneRixClientType.Mobile_iOS, "Receive,Sort,Pickup,Deliver" )]
	public class FocusFieldAction : Action
	{
		public string FieldName { get; set; }
		public string FriendlyFieldName { get; set; }		

		public override string ToString()
		{
			return "Focus field <b>" + FriendlyFieldName + "</b>";
		}
	}
}
