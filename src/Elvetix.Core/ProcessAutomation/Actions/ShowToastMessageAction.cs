/*
 * Shows a short message; the message is both the only referenced field and the whole summary.
 */
using System;

namespace Elvetix.Core.ProcessAutomation.Actions
{
	[SupportsClientProcess( ZenneRixClientType.Mobile_Android, "*" )]
	[SupportsClientProcess( ZenneRixClientType.Mobile_iOS, "*" )]
	public class ShowToastMessageAction : Action
	{
		public string Message { get; set; }

		public override string[] ReferenceFields
		{
			get
			{
				return new[] { Message };
			}
		}

		public override string ToString()
		{
			return Message;
		}
	}

}
