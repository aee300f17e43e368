/*
 * Writes Value into a named field; Value is the only referenced field, and the summary reads
 * "<b>friendly name</b> = value".
 */
using System;

namespace Elvetix.Core.ProcessAutomation.Actions
{
	[SupportsClientProcess( ZenneRixClientType.Mobile_Android, "*" )]
	[SupportsClientProcess( ZenneRixClientType.Mobile_iOS, "*" )]
	public class SetFieldValueAction : Action
	{
		public string Value { get; set; }
		public string FieldName { get; set; }
		public string FriendlyFieldName { get; set; }

		public override string[] ReferenceFields
		{
			get
			{
				return new[] { Value };
			}
		}

		public override string ToString()
		{
			return "<b>" + FriendlyFieldName + "</b> = " + Value;
		}
	}
}
