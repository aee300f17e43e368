/*
 * Describes a random-string step: the length, which character classes to use, and an optional
 * prefix and suffix. The result goes into the target variable. Length defaults to 10 and all three
 * classes start enabled.
 */
using System;
using Elvetix.Core.ObjectSerializer;

namespace Elvetix.Core.ProcessAutomation.Actions
{
	[SupportsClientProcess( ZenneRixClientType.Mobile_Android, "*" )]
	public class GenerateRandomStringAction : ActionWithTargetVariable
	{
		public int RandomLength { get; set; } = 10;
		public bool NumericDigits { get; set; } = true;
		public bool UppercaseLetters { get; set; } = true;
		public bool LowercaseLetters { get; set; } = true;
		public string Prefix { get; set; }
		public string Suffix { get; set; }

		public override ValueDescriptions OutputVariables
		{
			get
			{
				return new ValueDescriptions
				{
					new VariableDescription( TargetVariableName, "Random String" ) { Source = this }
				};
			}
		}

		/// <summary>
		/// Renders a regex-like pattern after the base text. For example, the defaults with Prefix
		/// "A-" give "A-[0-9A-Za-z]{10}", and with all classes off the brackets are empty:
		/// "[]{10}".
		/// </summary>
		public override string ToString()
		{
			string newtext = base.ToString();
			if( !string.IsNullOrEmpty( Prefix ) )
				newtext += Prefix;
			newtext += "[";
			if( NumericDigits )
				newtext += "0-9";
			if( UppercaseLetters )
				newtext += "A-Z";
			if( LowercaseLetters )
				newtext += "a-z";
			newtext += "]";
			newtext += "{" + RandomLength + "}";
			if( !string.IsNullOrEmpty( Suffix ) )
				newtext += Suffix;
			return newtext;
		}
	}
}
