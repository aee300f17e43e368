/*
 * Base type for automation steps. It holds an identity, the Enabled and ContinueOnError flags
 * (true and false by default) and a comment. Owner and Previous are links that ActionList sets
 * when an action is inserted, and they are kept out of JSON. Subclasses list their text inputs in
 * ReferenceFields, and GetReferencedVariables pulls the ${name} placeholders out of them.
 */
using Newtonsoft.Json;
using System;
using System.Collections.Generic;
using System.Text.RegularExpressions;

namespace Elvetix.Core.ProcessAutomation
{
    public abstract class Action
    {
        public Action()
        {
            Enabled = true;
            ContinueOnError = false;
        }

        /// <summary>
        /// Each new instance gets a fresh GUID string; deserialization overwrites it only when the
        /// JSON carries an Id.
        /// </summary>
        public string Id { get; set; } = System.Guid.NewGuid().ToString();

        [JsonIgnore]
        public Action Owner { get; internal set; }

        [JsonIgnore]
        public Action Previous { get; set; }

        public bool Enabled { get; set; }

        public bool ContinueOnError { get; set; }

        public string  Comment { get; set; }

        [JsonIgnore]
        public virtual string[] ReferencedVariables => GetReferencedVariables(ReferenceFields);

        [JsonIgnore]
        public virtual string[] ReferenceFields => null;

        public static string[] GetReferencedVariables(params string[] inputFields)
        {
            // A null field array gives null rather than an empty array, so the default
            // ReferencedVariables is null.
            if (inputFields == null)
                return null;

            // The lazy quantifier stops at the first closing brace, so "${a} and ${b}" yields "a"
            // and "b", not "a} and ${b".
            var varnameRegexPattern = @"\$\{(?<varname>.+?)\}";
            var variables = new List<string>();

            foreach (var input in inputFields)
                if (!string.IsNullOrEmpty(input))
                    foreach (var m in Regex.Matches(input, varnameRegexPattern))
                    {
                        var match = (Match)m;
                        if (match.Success)
                        {
                            var group = match.Groups["varname"];
                            if (group.Success)
                                variables.Add(group.Value);
                        }
                    }
            return variables.ToArray();
        }
    }
}
