/*
 * Maps between email macro enum values and the placeholder text stored by reflection in an
 * EmailMacroValueAttribute on each enum field. GetToken turns a macro into a %$name% token with an
 * optional number. GetMacro turns a typed name back into the enum value plus any trailing number.
 * GetMacroVarName strips the wrapping characters a user may type around a name.
 */
using System;
using System.Linq;
using System.Reflection;


namespace Elvetix.Core.Email
{
	public static class EmailMacrosHelper
	{
		//////////////////////////////////////////////////////////////////////
		/// <summary>
		/// VarName might be entered as:
		///		PG_Empl_name
		///		PG_Empl_name
		///		%PG_Empl_name%
		///		%PG_Empl_name
		/// The goal of this method is to standardize the parsing for all cases.
		/// </summary>
		/// <param name="varName"></param>
		/// <returns></returns>
		public static string GetMacroVarName(string varName)
		{
			if (string.IsNullOrEmpty(varName))
			{
				return varName;
			}

			// The code trims whitespace, then percent signs, then leading dollars. The order
			// matters: " %$PG_Empl_name% " only loses its dollar once the leading percent is gone.
			varName = varName.Trim();

			//
			// remove the leading and trailing percent chars if present
			//
			varName = varName.Trim('%');

			//
			// Strip off any extraneous leading $ characters as seen typed.
			// Note: Elvetix does not allow "$" anywhere in the variable name.
			//
			varName = varName.TrimStart('$');

			return varName;
		}


		//////////////////////////////////////////////////////////////////////
		public static string GetToken(AssetEmailMacro macro)
		{
			return GetToken(macro, null);
		}


		//////////////////////////////////////////////////////////////////////
		public static string GetToken(AssetEmailMacro macro, int? elvetixVarNum)
		{
			Type type = typeof(AssetEmailMacro);
			FieldInfo[] fields = type.GetFields(BindingFlags.Public | BindingFlags.Static);
			Array values = Enum.GetValues(type);

			EmailMacroValueAttribute attr = null;
			for (int i = 0; i < values.Length; i++)
			{
				AssetEmailMacro value = (AssetEmailMacro)values.GetValue(i);
				if (value == macro)
				{
					// Takes the field at the same index as the matching value, which relies on
					// GetFields and Enum.GetValues listing the members in the same order.
					FieldInfo field = fields[i];
					object[] fieldAttrs = field.GetCustomAttributes(typeof(EmailMacroValueAttribute), false);
					if ((fieldAttrs != null)
						&& (fieldAttrs.Length > 0))
					{
						attr = (EmailMacroValueAttribute)fieldAttrs[0];
						break;
					}
				}
			}

			// If no field for the macro carries the attribute, attr is still null here and this
			// line throws NullReferenceException.
			string macroString = attr.PreferredPlaceHolder;
			// The number is appended only for placeholders marked IsElvetixVar. A preferred
			// placeholder Xyz with 3 gives %$Xyz3%, and with no number gives %$Xyz%.
			if (elvetixVarNum.HasValue
				&& attr.IsElvetixVar)
			{
				macroString = macroString + elvetixVarNum.Value;
			}

			return "%$" + macroString + "%";
		}


		//////////////////////////////////////////////////////////////////////
		public static AssetEmailMacro GetAssetEmailMacro(string varName, out int varNum)
		{
			return GetMacro<AssetEmailMacro>(varName, out varNum);
		}


		//////////////////////////////////////////////////////////////////////
		public static MailboxEmailMacro GetMailboxEmailMacro(string varName, out int varNum)
		{
			return GetMacro<MailboxEmailMacro>(varName, out varNum);
		}


		//////////////////////////////////////////////////////////////////////
		public static T GetMacro<T>(string varName, out int varNum)
		{
			// When nothing matches, the result is default(T), the enum's zero value, with varNum
			// 0.
			varNum = 0;
			if (string.IsNullOrEmpty(varName))
			{
				return default(T);
			}

			varName = varName.Trim();
			// Example: DestinationRecipVar7 sets varNum to 7 and becomes RecipVar7; with no
			// trailing digits it becomes RecipVar0.
			if (varName.StartsWith("DestinationRecipVar", StringComparison.OrdinalIgnoreCase))
			{
				TryParseIntegerFromEndOfString(varName, out varNum);
				varName = "RecipVar" + varNum;
			}

			string[] names = Enum.GetNames(typeof(T));

			Type type = typeof(T);
			foreach (string name in names)
			{
				object[] items = type.GetField(name).GetCustomAttributes(typeof(EmailMacroValueAttribute), false);
				if ((items != null)
					&& (items.Length > 0))
				{
					//
					// check each place holder.  For many values, the preferred value is:  %ElvetixData.ItemVars("Xyz")%
					//   Xyz can also be %xyz%,  %Xyz", %[Xyz]%  or %[xyz]% and it is still considered valid.
					//
					EmailMacroValueAttribute attr = (EmailMacroValueAttribute)items[0];
					if (attr.PlaceHolders != null)
					{
						foreach (string placeHolder in attr.PlaceHolders)
						{
							// Numbered placeholders match by prefix plus trailing digits, so
							// RecipVar12 matches a placeholder RecipVar with varNum 12. The first
							// matching field in Enum.GetNames order wins.
							if (attr.IsElvetixVar)
							{
								if (varName.StartsWith(placeHolder, StringComparison.OrdinalIgnoreCase)
									&& TryParseIntegerFromEndOfString(varName, out varNum))
								{
									return (T)Enum.Parse(type, name);
								}
							}
							else if (varName.Equals(placeHolder, StringComparison.OrdinalIgnoreCase))
							{
								return (T)Enum.Parse(type, name);
							}
						}
					}
				}
			}

			return default(T);
		}


		//////////////////////////////////////////////////////////////////////
		private static bool TryParseIntegerFromEndOfString(string value, out int result)
		{
			result = 0;

			if (string.IsNullOrEmpty(value))
			{
				return false;
			}


			if (!char.IsDigit(value.Last()))
			{
				return false;
			}

			// Scans back from the end to the first non-digit: RecipVar12 gives digitIndex 8 and
			// parses "12". A number too large for int makes TryParse fail.
			int digitIndex = value.Length - 1;
			for (int revIndex = value.Length - 2; revIndex >= 0; revIndex--)
			{
				if (!char.IsDigit(value[revIndex]))
				{
					digitIndex = revIndex + 1;
					break;
				}
			}

			return int.TryParse(value.Substring(digitIndex), out result);
		}
	}
}
