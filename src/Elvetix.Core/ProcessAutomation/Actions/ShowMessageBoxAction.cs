/*
 * Shows a prompt with a caption, a message and up to three buttons. Positive and negative buttons
 * default to "Yes" and "No". The answer goes into the target variable, which its description lists
 * as 'true', 'false' or 'neither'.
 */
using System;
using System.Collections.Generic;
using Elvetix.Core.ObjectSerializer;

namespace Elvetix.Core.ProcessAutomation.Actions
{
	[SupportsClientProcess( ZenneRixClientType.Mobile_Android, "*" )]
	[SupportsClientProcess( ZenneRixClientType.Mobile_iOS, "*" )]
	public class ShowMessageBoxAction : ActionWithTargetVariable
	{
		public ShowMessageBoxAction()
		{
			PositiveButtonText = "Yes";
			NegativeButtonText = "No";
		}

		public string Caption { get; set; }
		public string Message { get; set; }
		public string PositiveButtonText { get; set; }
		public string NegativeButtonText { get; set; }
		public string NeutralButtonText { get; set; }

		public override ValueDescriptions OutputVariables
		{
			get
			{
				// No target name means no output variable: null is returned, not an empty list.
				if( String.IsNullOrEmpty( TargetVariableName ) )
					return null;
				return new ValueDescriptions { new VariableDescription( TargetVariableName, "Prompt Result" ) { Source = this,
					Description = "The result of the prompt.  Possible values are 'true', 'false', 'neither'" } };
			}
		}

		public override string ToString()
		{
			var prompt = base.ToString() + "<br/>" +
							"<b>" + Caption + "</b>" + "<br/><br/>" +
							Message + "<br/><br/>";

			// Buttons are listed neutral, negative, then positive, and empty texts are dropped;
			// the defaults give "No  Yes".
			List<string> buttons = new List<string>();
			if( !String.IsNullOrEmpty( NeutralButtonText ) )
				buttons.Add( NeutralButtonText );
			if( !String.IsNullOrEmpty( NegativeButtonText ) )
				buttons.Add( NegativeButtonText );
			if( !String.IsNullOrEmpty( PositiveButtonText ) )
				buttons.Add( PositiveButtonText );

			prompt += String.Join( "  ", buttons.ToArray() );
			return prompt;
		}
	}


}
