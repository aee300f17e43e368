/*
 * Collects named request values in a dictionary whose keys are lowercased.
 */
using System;
using System.Collections.Generic;

namespace Elvetix.Desktop.WebClient.Legacy
{
    public class RequestParameterBuilder
    {
        private Dictionary<string, object> _parameters;
        public RequestParameterBuilder()
        {
            _parameters = new Dictionary<string, object>();
        }
        public RequestParameterBuilder AddParameter(string name, object value)
        {
            // Names are lowercased before insertion, so "Id" followed by "id" throws as a
            // duplicate. A null name throws too.
            _parameters.Add(name.ToLower(), value);
            return this;
        }

        /// <summary>
        /// Returns the live dictionary, not a copy.
        /// </summary>
        public Dictionary<string, object> Parameters { get { return _parameters; } }
    }
}
