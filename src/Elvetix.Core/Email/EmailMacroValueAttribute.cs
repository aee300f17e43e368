/*
 * Attribute for enum fields that lists the placeholder names of an email macro. EmailMacrosHelper
 * reads it by reflection to turn macros into tokens and names back into macros. The first
 * placeholder is the preferred one, and IsElvetixVar marks placeholders that are matched by prefix
 * and carry a trailing number.
 */
using System;


namespace Elvetix.Core.Email
{
	[AttributeUsage(AttributeTargets.Field)]
	public class EmailMacroValueAttribute : Attribute
	{
		private string[] _placeHolders;
		private bool _bIsElvetixVar;


		//////////////////////////////////////////////////////////////////////
		public EmailMacroValueAttribute(params string[] placeHolders)
		{
			_bIsElvetixVar = false;
			_placeHolders = placeHolders;
		}


		//////////////////////////////////////////////////////////////////////
		public EmailMacroValueAttribute(bool bIsElvetixVar, params string[] placeHolders)
		{
			_bIsElvetixVar = bIsElvetixVar;
			_placeHolders = placeHolders;
		}


		#region Properties
		//////////////////////////////////////////////////////////////////////
		public string[] PlaceHolders
		{
			get
			{
				return _placeHolders;
			}
			set
			{
				_placeHolders = value;
			}
		}


		//////////////////////////////////////////////////////////////////////
		public string PreferredPlaceHolder
		{
			get
			{
				// A constructor called with no placeholders leaves an empty array, so this returns
				// null.
				if ((_placeHolders != null)
					&& (_placeHolders.Length > 0))
				{
					return _placeHolders[0];
				}

				return null;
			}
		}


		//////////////////////////////////////////////////////////////////////
		public bool IsElvetixVar
		{
			get
			{
				return _bIsElvetixVar;
			}
			set
			{
				_bIsElvetixVar = value;
			}
		}
		#endregion
	}
}
