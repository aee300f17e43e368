using System;
using System.Collections.Generic;

namespace TalriTia.Core.Utils
{
	/// <summary>
	/// Processes a path and inserts dynamic values when macros are found. For instance, a path of
	/// %APP_DIR%\Settings.ini might be expanded to c:\Program Files\MyApp\Settings.ini
	/// using this class.
	/// </summary>
	public class PathMacroExpander
	{
		const string DELIMITER = "%";
		const char PATH_CHAR = '\\';

		/// <summary>
		/// Determines if the specified variables should be converted into their actual values.
		/// </summary>
		/// <param name="strPath">Path to convert.</param>
		/// <returns>Converted path.</returns>
		public static string ExpandPath(string strPath, Dictionary<string, string> hshMacros)
		{
			return ExpandPath(strPath, hshMacros, false);
		}

		/// <summary>
		/// Determines if the specified variables should be converted into their actual values.
		/// </summary>
		/// <param name="strPath">Path to convert.</param>
		/// <param name="hshMacros">Hashtable containing the variables being replaced.</param>
		/// <param name="bAppendMacroDelimiters">Append the macro delimiter around the key
		/// values if true; otherwise, don't.</param>
		/// <returns>Converted path.</returns>
		public static string ExpandPath(string strPath, Dictionary<string, string> hshMacros, bool bAppendMacroDelimiters)
		{
			KeyValuePairObject<string, string> pairResult;

			pairResult = GetMacroKey(strPath, hshMacros, bAppendMacroDelimiters);
			if (pairResult == null)
			{
				return strPath;
			}

			return ExpandPath(InsertMacro(strPath, pairResult.Key, pairResult.Value),
								hshMacros,
								bAppendMacroDelimiters);
		}

		/// <summary>
		/// Inserts a macro and value to the specified path.
		/// </summary>
		/// <param name="strPath">Path to insert macro into.</param>
		/// <param name="strMacro">Macro name.</param>
		/// <param name="strValue">Value to replace the macro with.</param>
		/// <returns>New path with the macro replace with the value.</returns>
		private static string InsertMacro(string strPath, string strMacro, string strValue)
		{
			int nIndex = strPath.IndexOf(strMacro);

			if (nIndex == -1)
			{
				return strPath;
			}

			strValue = strValue.Trim(PATH_CHAR);

			if (nIndex > 0 && strPath[nIndex - 1] != PATH_CHAR)
				//if not first character and prior character is not a slash append one on the front of the value
			{
				strValue = PATH_CHAR + strValue;
			}

			if (nIndex + strMacro.Length < strPath.Length && strPath[nIndex + strMacro.Length] != PATH_CHAR)
				//if not at position of last macro character, append a slash onto the end of this value
			{
				strValue += PATH_CHAR;
			}

			strPath = strPath.Replace(strMacro, strValue);

			return strPath;
		}

		private static KeyValuePairObject<string, string> GetMacroKey(string path, Dictionary<string, string> macros)
		{
			return GetMacroKey(path, macros, false);
		}

		private static KeyValuePairObject<string, string> GetMacroKey(string path, Dictionary<string, string> macros, bool bAppendMacroDelimiters)
		{
			if (macros == null ||
				path.IndexOf(DELIMITER) == -1)
			{
				return null;
			}

			string strToMatch;

			foreach (KeyValuePair<string, string> pair in macros)
			{
				if (bAppendMacroDelimiters)
				{
					strToMatch = DELIMITER + pair.Key + DELIMITER;
				}
				else
				{
					strToMatch = pair.Key;
				}

				if ((pair.Value == null || pair.Value.IndexOf(strToMatch) == -1) &&
					path.IndexOf(strToMatch) >= 0)
				{
					return new KeyValuePairObject<string, string>(strToMatch, pair.Value);
				}
			}

			return null;
		}

		/// <summary>
		/// Internal class that describes a macro.
		/// </summary>
		private class KeyValuePairObject<K, V>
		{
			K _key;
			V _value;

			public KeyValuePairObject(K key, V value)
			{
				_key = key;
				_value = value;
			}

			public K Key
			{
				get
				{
					return _key;
				}
				set
				{
					_key = value;
				}
			}

			public V Value
			{
				get
				{
					return _value;
				}
				set
				{
					_value = value;
				}
			}
		}
	}
}
