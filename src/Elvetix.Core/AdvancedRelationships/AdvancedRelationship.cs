using System;
using System.Collections.Generic;
using System.Linq;
using System.Text.RegularExpressions;
using System.ComponentModel;
using Elvetix.Core.AdvancedRelationships.ActionType;
using Elvetix.Core.Utilities;

namespace Elvetix.Core.AdvancedRelationships
{
    public abstract class AdvancedRelationship
	{
		protected int? _relationID;		
		protected string _name;

		// Key is the name of the token, value is the data
		protected Dictionary<string,string> _hshGlobalTokenValues;

		/// <summary>
		/// Names with this prefix are reserved for system tokens; the user-token methods skip or
		/// keep them.
		/// </summary>
		private const string GLOBALTOKEN_PREFIX = "var.";

		protected AdvRelActionList _actions;
		protected string _testValue;

		public AdvancedRelationship()
		{
			_relationID = null;
			// Token names ignore case, so "ProfileID" and "profileid" are the same entry.
			_hshGlobalTokenValues = new Dictionary<string,string>(StringComparer.OrdinalIgnoreCase);
			_actions = new AdvRelActionList(this);
		}

		public AdvancedRelationship(int relationID)
			: this()
		{
			_relationID = relationID;
		}		

		public int? RelationID
		{
			get	{ return _relationID; }
		}
		public string Name
		{
			get	{ return _name; }
			set { _name = value; }
		}

		public AdvRelActionList Actions
		{
			get { return _actions; }
			internal set
			{
				_actions = value;
			}
		}

		internal virtual Dictionary<string, string> GetSourceTokens()
		{
			return null;
		}

		// Given a token name, this returns a string that can be replaced in a token DB field.
		public static string CreateTokenFromName(string tokenName)
		{
			// Both null and empty throw ArgumentNullException.
			if (String.IsNullOrEmpty(tokenName))
			{
				throw new ArgumentNullException("tokenName");
			}

			return ("${" + tokenName + "}");
		}

		// Returns all of the tokens found and removes the ${}
		public static string[] GetTokens(string tokenizedString)
		{
			// Lazy '.+?' stops at the first '}', so "${a}${b}" gives "a" and "b", and "${}" is not
			// matched.
			MatchCollection matches = Regex.Matches(tokenizedString, @"(?<token>\$\{.+?\})");
			List<string> lsTokens = new List<string>(matches.Count);
			foreach (Match m in matches)
			{
				if (m.Success)
				{
					string token = m.Groups["token"].Value;
					// Take off the "${" and "}" wrappers
					string tokenName = token.Substring(2, token.Length - 3);
					lsTokens.Add(tokenName);
				}
			}

			return lsTokens.ToArray();
		}

		public string TestValue
		{
			get { return _testValue; }
		}

		internal Dictionary<string, string> GlobalTokenValues
		{
			get { return _hshGlobalTokenValues; }
		}

		// This returns just the variable portion of the tokenName string
		public static string GetGlobalTokenName(GlobalTokens globalToken, int? varId)
		{
			// Throws if the enum value has no Description attribute. For var types the description
			// is a format string that receives varId.
			string tokenValue = EnumEx.GetAttribute<DescriptionAttribute>(globalToken)[0].Description;

			IsIntraVarAttribute[] intraVarAttributes = EnumEx.GetAttribute<IsIntraVarAttribute>(globalToken);
			if ((intraVarAttributes != null) && (intraVarAttributes.Length > 0))
			{
				if (!varId.HasValue)
				{
					throw new ArgumentNullException("varId", "You must specify the Variable Id since this is an IntraVar type.");
				}

				tokenValue = String.Format(tokenValue, varId.Value);
			}

			return tokenValue;
		}

		public bool DoesGlobalTokenExist(GlobalTokens globalToken, int? varId)
		{
			string tokenNameParam = GetGlobalTokenName(globalToken, varId);

			return _hshGlobalTokenValues.ContainsKey(tokenNameParam);
		}

		internal void SetSystemGlobalTokenValue(GlobalTokens globalToken, int? varId, object value)
		{
			string tokenName = GetGlobalTokenName(globalToken, varId);

			// A null value becomes an empty string.
			string stringValue = Convert.ToString(value);
			if (_hshGlobalTokenValues.ContainsKey(tokenName))
			{
				_hshGlobalTokenValues[tokenName] = stringValue;
			}
			else
			{
				_hshGlobalTokenValues.Add(tokenName, stringValue);
			}
		}

		/// <summary>
		/// Updates the tokens that are meant to be static every session. AdvRelActionMessage and others rely on these tokens.
		/// This method should only be called once during the DSO from AdvRelRunHelper.RunActionOnWorker and and once during
		/// PrintToLabelPrinter
		/// </summary>
		public void SetSystemGlobalTokenValues(int profileID, string intraUsername, string clientName, string screenName,
			Dictionary<int, string> itemVarNames, Dictionary<int, string> historyVarNames)
		{
			this.SetSystemGlobalTokenValue(GlobalTokens.ProfileID, null, profileID);
			this.SetSystemGlobalTokenValue(GlobalTokens.InterUsername, null, intraUsername);
			this.SetSystemGlobalTokenValue(GlobalTokens.ClientName, null, clientName);
			this.SetSystemGlobalTokenValue(GlobalTokens.ScreenName, null, screenName);

			if (itemVarNames != null)
			{
				foreach (KeyValuePair<int, string> kvp in itemVarNames)
				{
					this.SetSystemGlobalTokenValue(GlobalTokens.ItemVarName, kvp.Key, kvp.Value);
				}
			}

			if (historyVarNames != null)
			{
				foreach (KeyValuePair<int, string> kvp in historyVarNames)
				{
					this.SetSystemGlobalTokenValue(GlobalTokens.HVarName, kvp.Key, kvp.Value);
				}
			}
		}

		/// <summary>
		/// Sets the value of a user global token if tokenName does not start with "var."
		/// </summary>
		/// <param name="tokenName">The name of the token.</param>
		/// <param name="value">The value.</param>
		public void SetUserGlobalTokenValue(string tokenName, string value)
		{
			// Null and empty names, and names with the reserved "var." prefix, are silently
			// ignored.
			if (String.IsNullOrEmpty(tokenName))
				return;

			if (tokenName.StartsWith(GLOBALTOKEN_PREFIX, StringComparison.OrdinalIgnoreCase))
				return;

			if (_hshGlobalTokenValues.ContainsKey(tokenName))
			{
				_hshGlobalTokenValues[tokenName] = value;
			}
			else
			{
				_hshGlobalTokenValues.Add(tokenName, value);
			}
		}

		/// <summary>
		/// Removes all global tokens from _hshGlobalTokenValues that do not start with "var."
		/// </summary>
		public void ClearUserGlobalTokens()
		{
			// Keys are gathered first because a Dictionary cannot be changed while it is being
			// enumerated.
			List<string> lsToRemove = new List<string>();
			foreach (KeyValuePair<string, string> kvp in _hshGlobalTokenValues)
			{
				if (!kvp.Key.StartsWith(GLOBALTOKEN_PREFIX, StringComparison.OrdinalIgnoreCase))
				{
					lsToRemove.Add(kvp.Key);
				}
			}

			foreach (string sKey in lsToRemove)
			{
				_hshGlobalTokenValues.Remove(sKey);
			}
		}

		internal static void AddToken(Dictionary<string, string> dst, string tokenName, string value)
		{
			if (dst.ContainsKey(tokenName))
			{
				dst[tokenName] = value;
			}
			else
			{
				dst.Add(tokenName, value);
			}
		}

		/// <summary>
		/// src must not be null. Existing keys in dst are overwritten.
		/// </summary>
		internal static void AddTokens(Dictionary<string, string> dst, Dictionary<string, string> src)
		{
			if (dst == null)
			{
				throw new ArgumentNullException("dst");
			}

			foreach (KeyValuePair<string, string> kvp in src)
			{
				AddToken(dst, kvp.Key, kvp.Value);
			}
		}
	}

    [AttributeUsage(AttributeTargets.Field, AllowMultiple = false)]
    public class IsIntraVarAttribute : Attribute
    {
		private bool _bIsIntraVar;

		public IsIntraVarAttribute(bool bIsIntraVar)
        {
            this.IsIntraVar = bIsIntraVar;
        }

        public bool IsIntraVar
        {
            get { return _bIsIntraVar; }
            private set { _bIsIntraVar = value; }
        }
    }
}
