/*
 * Validates and parses email address text with System.Net.Mail.MailAddress, for one address or a
 * list. List parsing turns semicolons outside double quotes into commas, splits on commas outside
 * quoted runs, and parses each trimmed piece. As a result, quoted display names may contain either
 * separator. The strict path rethrows on the first bad piece, while the lenient path drops bad
 * pieces and keeps the rest.
 */
using System;
using System.Net.Mail;
using System.Text.RegularExpressions;
using System.Collections.Generic;


namespace Elvetix.Core.Email
{
	public static class EmailAddressHelper
	{
		//////////////////////////////////////////////////////////////////////
		public static bool IsValidEmailAddress(string emailAddress)
		{
			if (string.IsNullOrEmpty(emailAddress))
			{
				return false;
			}
			if (emailAddress.Trim().Length <= 0)
			{
				return false;
			}

			try
			{
				// Only the exception matters here: the parsed address is discarded, and only
				// FormatException is turned into false.
				MailAddress tryParse = new MailAddress(emailAddress);
			}
			catch (FormatException)
			{
				return false;
			}

			return true;
		}


		//////////////////////////////////////////////////////////////////////
		public static bool IsValidMultiEmailAddress(string emailAddresses)
		{
			if (string.IsNullOrEmpty(emailAddresses))
			{
				return false;
			}
			if (emailAddresses.Trim().Length <= 0)
			{
				return false;
			}

			try
			{
				// A string of separators only, such as ",;", yields an empty array and so still
				// counts as valid.
				MailAddress[] tryParse = EmailAddressHelper.ParseEmailAddresses(emailAddresses, false);
			}
			catch (FormatException)
			{
				return false;
			}

			return true;
		}


		//////////////////////////////////////////////////////////////////////
		public static bool ContainsValidEmailAddress(string emailAddresses)
		{
			MailAddress[] addresses = ParseEmailAddresses(emailAddresses, true);
			return (addresses != null)
				&& (addresses.Length > 0);
		}


		//////////////////////////////////////////////////////////////////////
		public static MailAddress ParseEmailAddress(string address)
		{
			return new MailAddress(address);
		}


		//////////////////////////////////////////////////////////////////////
		public static MailAddress[] ParseEmailAddresses(string addresses, bool ignoreBadEmailAddresses)
		{
			if (string.IsNullOrEmpty(addresses)
				|| String.IsNullOrEmpty(addresses.Trim()))
			{
				// Blank input gives null, not an empty array, so callers must check for null.
				return null;
			}

			string processAddresses = EmailAddressHelper.ReplaceCharactersOutsideOfQuotes(addresses, ";", ",");

			List<MailAddress> list = new List<MailAddress>();
			foreach (string address in SplitWhilePreservingQuotedValues(processAddresses, ','))
			{
				try
				{
					list.Add(new MailAddress(address));
				}
				catch (Exception)
				{
					if (ignoreBadEmailAddresses == false)
					{
						throw;
					}
				}
			}

			return list.ToArray();
		}


		//////////////////////////////////////////////////////////////////////
		public static IEnumerable<string> SplitWhilePreservingQuotedValues(string value, char delimiter)
		{
			Regex regex = new Regex(string.Format("(\"[^\"]*\"|[^{0}])+", delimiter));
			foreach (Match match in regex.Matches(value))
			{
				string result = match.Value.Trim();
				// Runs made only of whitespace trim to empty and are skipped. Results are produced
				// lazily as the caller enumerates.
				if (!string.IsNullOrEmpty(result))
				{
					yield return result;
				}
			}
		}


		//////////////////////////////////////////////////////////////////////
		public static string ReplaceCharactersOutsideOfQuotes(string value, string oldValue, string newValue)
		{
			if (string.IsNullOrEmpty(value))
			{
				// no string to process
				return value;
			}

			char quoteChar = '\"';

			//
			// split string across quote chars
			//
			string[] segments = value.Split(quoteChar);


			//
			// replace chars outside quote chars
			//
			string processedValue = string.Empty;
			int segmentIndex = 0;
			foreach (string segment in segments)
			{
				if ((segmentIndex % 2) == 0)
				{
					//
					// not inside quotes: replace characters
					//
					processedValue += segment.Replace(oldValue, newValue);
				}
				else
				{
					//
					// inside quotes: copy verbatim, but put the quote back on
					// this adds the first leading quote and the last trailing quote
					// it's one too many, but they are "garbage" values that
					//  are ignored by the MailAddress parser, so it doesn't matter
					//
					processedValue += quoteChar + segment + quoteChar;
				}

				segmentIndex++;
			}

			return processedValue;
		}
	}
}
