/*
 * Parses an input value with a regular expression and exposes each named group as a sub-variable
 * of the target.
 */
using System;
using System.Security;
using System.Text.RegularExpressions;
using Elvetix.Core.ObjectSerializer;

namespace Elvetix.Core.ProcessAutomation.Actions
{
	[SupportsClientProcess( ZenneRixClientType.Mobile_Android, "*" )]
	[SupportsClientProcess( ZenneRixClientType.Mobile_iOS, "*" )]
	public class RegexParseAction : ActionWithTargetVariable
	{
		public string InputValue { get; set; }
		public string ParsePattern { get; set; }
		public RegexOptions ParseOptions { get; set; }

		public override ValueDescriptions OutputVariables
		{
			get
			{
				// With no pattern the getter returns null, not an empty list.
				if( String.IsNullOrEmpty( ParsePattern ) )
					return null;

				// The regex is built here only to list its group names; an invalid pattern makes
				// this getter throw ArgumentException.
				Regex regex = new Regex( ParsePattern );
				ValueDescriptions variableDescriptions = new ValueDescriptions();
				var groupNames = regex.GetGroupNames();
				foreach( var groupName in groupNames )
				{
					// Numbered groups, including group 0 for the whole match, are skipped. For
					// example, "(?<zip>\d{5})-(\d{4})" with target "addr" yields only addr.zip.
					if( Regex.IsMatch( groupName, @"^\d+$" ) )
						continue;

					variableDescriptions.Add( new VariableDescription( TargetVariableName + "." + groupName, groupName ) { Source = this } );
				}

				return variableDescriptions;
			}
		}

		public override string[] ReferenceFields => new[] { InputValue };

		public override string ToString()
		{
			// The pattern is escaped because the summary is rendered as HTML, where characters
			// such as < would break it.
			return base.ToString() + SecurityElement.Escape( ParsePattern );
		}
	}
}
