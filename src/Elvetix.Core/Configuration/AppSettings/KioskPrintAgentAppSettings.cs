/*
 * Typed, user-scoped settings for the kiosk print agent service, stored through
 * ZenneRixServiceAppSettingsProvider, plus a helper that turns an escaped command string into
 * literal characters. DecodeCommandString makes three passes: it expands \xHH hex sequences, then
 * replaces each unescaped \a \b \f \n \r \t \v with its control character, and finally collapses
 * each doubled backslash into one. Each pass sees the output of the one before, so backslashes
 * produced by a hex sequence take part in the later passes.
 */
using Elvetix.Core.Configuration.Providers;
using Elvetix.Core.Lexer;
using System;
using System.Collections.Generic;
using System.Configuration;
using System.Globalization;
using System.Reflection;

namespace Elvetix.Core.Configuration.AppSettings
{
	/// <summary>
	/// Kiosk print agent service settings.
	/// </summary>
	[SettingsProvider(typeof(ZenneRixServiceAppSettingsProvider))]
	public class KioskPrintAgentAppSettings : ApplicationSettingsBase, IKioskPrintAgentAppSettings
	{
		public KioskPrintAgentAppSettings() : this(Assembly.GetEntryAssembly()) { }
		public KioskPrintAgentAppSettings(Assembly kioskPrintAgentServiceExe)
		{
			// The assembly goes into the settings context under AppAssembly; that context is
			// handed to the settings provider on every load and save.
			this.Context.Add("AppAssembly", kioskPrintAgentServiceExe);
		}

		public static KioskPrintAgentAppSettings FromExe(string exeFilepath)
		{
			return new KioskPrintAgentAppSettings(Assembly.LoadFile(exeFilepath));
		}

		/// <summary>
		/// Defaults to null, unlike the string settings below, which default to empty.
		/// </summary>
		[UserScopedSetting]
		[DefaultSettingValue(null)]
		public string Host
		{
			get
			{
				return (string)this["Host"];
			}
			set
			{
				this["Host"] = value;
			}
		}

		[UserScopedSetting]
		[DefaultSettingValue("1")]
		public int Protocol
		{
			get
			{
				return (int)this["Protocol"];
			}
			set
			{
				this["Protocol"] = value;
			}
		}

		[UserScopedSetting]
		[DefaultSettingValue("443")]
		public int Port
		{
			get
			{
				return (int)this["Port"];
			}
			set
			{
				this["Port"] = value;
			}
		}

		[UserScopedSetting]
		[DefaultSettingValue("")]
		public string Username
		{
			get
			{
				return (string)this["Username"];
			}
			set
			{
				this["Username"] = value;
			}
		}

		[UserScopedSetting]
		[DefaultSettingValue("")]
		public string Password
		{
			get
			{
				return (string)this["Password"];
			}
			set
			{
				this["Password"] = value;
			}
		}

		[UserScopedSetting]
		[DefaultSettingValue("")]
		public string ClientName
		{
			get
			{
				return (string)this["ClientName"];
			}
			set
			{
				this["ClientName"] = value;
			}
		}

		[UserScopedSetting]
		[DefaultSettingValue("false")]
		public bool IsConfigured
		{
			get
			{
				return (bool)this["IsConfigured"];
			}
			set
			{
				this["IsConfigured"] = value;
			}
		}

		[UserScopedSetting]
		[DefaultSettingValue("Intra Kiosk Print Agent")]
		public string ServiceName
		{
			get
			{
				return (string)this["ServiceName"];
			}
			set
			{
				this["ServiceName"] = value;
			}
		}

		[UserScopedSetting]
		[DefaultSettingValue("")]
		public string LogLevel
		{
			get
			{
				return (string)this["LogLevel"];
			}
			set
			{
				this["LogLevel"] = value;
			}
		}
	}

	/// <summary>
	/// Provides Utility methods for unpacking configurations that are stored into the Kiosk Print Agent settings.
	/// </summary>
	public static class KioskPrintAgentSettingsHelper
	{
		/// <summary>
		/// Filled on the first DecodeCommandString call and kept for the life of the process; maps
		/// each two-character escape text to the code of its control character.
		/// </summary>
		private static Dictionary<string, int> ESCAPE_CHARS;

		public static string DecodeCommandString(string value)
		{
			if (ESCAPE_CHARS == null)
			{
				ESCAPE_CHARS = new Dictionary<string, int>();
				ESCAPE_CHARS.Add(@"\a", Convert.ToInt32('\a'));
				ESCAPE_CHARS.Add(@"\b", Convert.ToInt32('\b'));
				ESCAPE_CHARS.Add(@"\f", Convert.ToInt32('\f'));
				ESCAPE_CHARS.Add(@"\n", Convert.ToInt32('\n'));
				ESCAPE_CHARS.Add(@"\r", Convert.ToInt32('\r'));
				ESCAPE_CHARS.Add(@"\t", Convert.ToInt32('\t'));
				ESCAPE_CHARS.Add(@"\v", Convert.ToInt32('\v'));
			}

			if (string.IsNullOrEmpty(value))
				return value;

			StringReader2 sr = new StringReader2(value);
			string convertedValue = string.Empty;

			while (!sr.IsEnd)
			{
				bool delimiterFound = false;
				// When the \x delimiter is found, the returned text ends with it, which is why two
				// characters are trimmed before the hex digits are read.
				string read = sr.ReadThrough(@"\x", '\\', out delimiterFound);

				if (delimiterFound)
				{
					// Remove the \x
					read = read.Substring(0, read.Length - 2);

					if (sr.IsEnd)
						throw new Exception("Hex escape sequence is invoked and is not in the correct format.");

					char hexChar1 = sr.ReadChar();

					if (sr.IsEnd)
						throw new Exception("Hex escape sequence is invoked and is not in the correct format.");

					char hexChar2 = sr.ReadChar();

					// Exactly two digits are read as hex, so \x41B yields A followed by B; a
					// non-hex digit makes int.Parse throw, and fewer than two remaining characters
					// throw above.
					string hexUnicode = char.ConvertFromUtf32((int.Parse(string.Concat(hexChar1.ToString(), hexChar2.ToString()), NumberStyles.HexNumber)));
					read += hexUnicode;
				}

				convertedValue += read;
			}

			foreach (KeyValuePair<string, int> escapeChar in ESCAPE_CHARS)
			{
				int startIndex = convertedValue.IndexOf(escapeChar.Key);
				while (startIndex >= 0)
				{
					// Need to check how many backslashes in a row precede the start index
					int numSlashes = 0;
					for (int i = startIndex - 1; i >= 0; i--)
					{
						if (convertedValue[i] != '\\')
							break;
						else
							numSlashes++;
					}
					// Keys with an even number of previous backslashes need to be converted into the appropriate escape character
					if (numSlashes % 2 == 0)
					{
						// Example: in a\nb the \n has no backslash before it and becomes a
						// newline; in a\\nb one backslash precedes it, an odd count, so it stays
						// and the final pass leaves a literal backslash followed by n.
						convertedValue = convertedValue.Substring(0, startIndex) + char.ConvertFromUtf32(escapeChar.Value) + convertedValue.Substring(startIndex + escapeChar.Key.Length);
						// Two characters became one, so the search resumes right after the
						// inserted character.
						startIndex = convertedValue.IndexOf(escapeChar.Key, startIndex + 1);
					}
					else
						startIndex = convertedValue.IndexOf(escapeChar.Key, startIndex + escapeChar.Key.Length);
				}
			}

			// Finally, remove any duplicate backslashes
			convertedValue = convertedValue.Replace(@"\\", @"\");

			return convertedValue;
		}
	}
}
