/*
 * Holds the variables visible while rules run and substitutes them into text. Variables are split
 * into global and context collections, with FromVariables sorting each entry by its
 * IsGlobalVariable flag. GetVariable looks in the globals first and then the context vars.
 * ReplaceVariables uses it for every {{name}} reference found by ExecutionContextUtilities and
 * falls back to the owner engine's configuration when a name is unknown.
 */
using Elvetix.Core.ProcessAutomation.Engine.Exceptions;
using System;
using System.Collections.Generic;

namespace Elvetix.Core.ProcessAutomation.Engine {
    /// <summary>
    /// Defines the runtime context for rule execution.
    /// </summary>
    public class ExecutionContext {
        /// <summary>
        /// An owner is required because ReplaceVariables reads Owner.Configuration for missing
        /// variables.
        /// </summary>
        public ExecutionContext(RuleEngine owner) {
            if (owner == null) {
                throw new ArgumentNullException(nameof(owner));
            }

            this.Owner = owner;
            this.ContextVars = new RuntimeVariableCollection();
        }

        public RuleEngine Owner { get; private set; }

        public RuntimeVariableCollection GlobalVars { get; private set; } = new RuntimeVariableCollection();

        public RuntimeVariableCollection ContextVars { get; private set; } = new RuntimeVariableCollection();

        /// <summary>
        /// Keys equal apart from case end up as one variable, because the collections' Add replaces
        /// an existing match.
        /// </summary>
        public static ExecutionContext FromVariables(RuleEngine ruleEngine, Dictionary<string, string> variables) {
            ExecutionContext executionContext = new ExecutionContext(ruleEngine);
            foreach (var kvp in variables) {
                RuntimeVariable rtVar = new RuntimeVariable(kvp.Key);
                rtVar.Value = kvp.Value;
                if (rtVar.IsGlobalVariable) {
                    executionContext.GlobalVars.Add(rtVar);
                } else {
                    executionContext.ContextVars.Add(rtVar);
                }
            }
            return executionContext;
        }

        /// <summary>
        /// Searches for a variable in both the context and global vars collection
        /// </summary>
        /// <param name="varName"></param>
        /// <returns></returns>
        public RuntimeVariable GetVariable(string varName) {
            // A global shadows a context variable of the same name, compared ignoring case; null
            // comes back when neither collection has it.
            if(this.GlobalVars.Contains(varName)) {
                return this.GlobalVars[varName];
            }
            
            return this.ContextVars[varName];
        }

        public ReplaceVariablesResult ReplaceVariables(string inputText) {
            return this.ReplaceVariables(inputText, null);
        }

        public ReplaceVariablesResult ReplaceVariables(string inputText, string replaceMissingVarsWith) {

            ReplaceVariablesResult execResult = new ReplaceVariablesResult();
            execResult.InputText = inputText;
            execResult.Succeeded = true;

            // Null or empty input returns at once with Value left null, not empty.
            if (string.IsNullOrEmpty(inputText)) {
                return execResult;
            }

            var tokens = ExecutionContextUtilities.GetReferencedVariables(inputText);
            string returnVal = "";

            if (tokens != null && tokens.Count > 0) {

                int runningStart = 0;
                foreach (VarToken tok in tokens) {
                    string varName = tok.VarName;
                    RuntimeVariable var = this.GetVariable(varName);
                    string varValue = null;

                    // A caller-supplied replacement overrides the configured missing-variable
                    // behavior, including ThrowException.
                    if (var == null && replaceMissingVarsWith != null) {
                        // Var does not exist and the caller supplied a replacement
                        varValue = replaceMissingVarsWith;
                    } else if (var == null) {
                        // Var does not exist
                        switch (this.Owner.Configuration.MissingVarBehavior) {
                            case MissingVarBehavior.ReplaceEmpty:
                                varValue = "";
                                break;
                            case MissingVarBehavior.ReplaceWithValue:
                                varValue = this.Owner.Configuration.MissingVarValue;
                                break;
                            case MissingVarBehavior.ThrowException:
                                throw new MissingVarException(varName);
                            default:
                                break;
                        }
                    } else {
                        // Var exists
                        varValue = var.Value;
                    }

                    // An existing variable with a null value, or an unknown one whose configured
                    // behavior leaves it null, yields empty text.
                    if (varValue == null) {
                        varValue = "";
                    }

                    // Copies the text between the previous match and this one, then the value.
                    // Example: "Hi {{name}}!" with name = Bob has one token at Start 3, End 11,
                    // which gives "Hi Bob", and the tail after 11 adds "!". Values are not
                    // rescanned for further references.
                    string copyText = inputText.Substring(runningStart, tok.Start - runningStart);
                    runningStart = tok.End;
                    returnVal += copyText + varValue;
                }

                returnVal += inputText.Substring(runningStart);
            } else {
                returnVal = inputText;
            }

            execResult.Value = returnVal;
            return execResult;
        }
    }
}
