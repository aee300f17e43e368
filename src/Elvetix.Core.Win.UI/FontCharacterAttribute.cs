/*
 * Attribute holding one character, exposed as the settable Key property.
 */
using System;

namespace Elvetix.Core.Win.UI
{
	public class FontCharacterAttribute : Attribute
	{
		public FontCharacterAttribute(Char key)
		{
			Key = key;
		}

        public char Key {get;set;}
	}
}
