/*
 * Finds {{name}} references with a lazy regex, so "{{a}}{{b}}" gives two tokens and "{{}}" gives
 * none. Offsets are relative to the field each match came from.
 */
using System;
using System.Collections.Generic;
using System.Linq;
using System.Text.RegularExpressions;

namespace Elvetix.Core.ProcessAutomation.Engine {
    public static class ExecutionContextUtilities {

        internal static List<VarToken> GetReferencedVariables(params string[] inputFields) {

            List<VarToken> varNames = new List<VarToken>();

            foreach (string inputField in inputFields) {
                var matches = VAR_PATTERN.Matches(inputField);
                foreach (Match match in matches) {
                    varNames.Add(new VarToken(inputField.Substring(match.Index, match.Length), match.Index, match.Length));
                }
            }

            return varNames;
        }

        static Regex VAR_PATTERN = new Regex(@"\{\{(?<varname>.+?)\}\}");
    }
}
