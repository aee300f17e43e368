using System;
using System.Net.Mail;
using System.Text.RegularExpressions;

namespace Elvetix.Core.Email
{
	/// <summary>
	/// Phone number checks and normalisation.
	/// </summary>
	public static class PhoneNumberHelper
	{
		//////////////////////////////////////////////////////////////////////
		public static bool IsValidPhoneNumber(string phoneNumber)
		{
			if (string.IsNullOrEmpty(phoneNumber))
			{
				return false;
			}
			if (phoneNumber.Trim().Length <= 0)
			{
				return false;
			}

			try
			{
				// conforms to the E.164 standard using regular expression for code reuse.
				// Supports country codes and allows for 2 to 15 digits, without a leading +
				// http://en.wikipedia.org/wiki/E.164
				Regex rx = new Regex(@"^[1-9]\d{1,14}$", RegexOptions.Compiled | RegexOptions.IgnoreCase);
				Match m = rx.Match(phoneNumber);
				return m.Success;
			}
			catch (FormatException)
			{
				return false;
			}
		}

		public static string ConvertToNumericOnly(string phoneNumber)
        {
            // Removes only + ( ) and -. Spaces, dots and letters stay in the result, and null
            // input throws.
            Regex rgx = new Regex(@"[+)(-]");
            string p = rgx.Replace(phoneNumber, "");

            // Ten characters left are taken as a number without a country code, and "1" is
            // prefixed. For example, "(555)123-4567" gives "5551234567", which becomes
            // "15551234567".
            if (p.Length == 10)
            {
                p = "1" + p;
            }
	            
            return p;
        }



    }

}
