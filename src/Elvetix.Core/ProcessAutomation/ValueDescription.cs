/*
 * Describes the variables and functions that rules can reference and collects them in
 * ValueDescriptions. DynamicValueDescription holds the shared name, display and grouping data, and
 * each kind delegates IsValidName to AutomationHelper. ValueDescriptions adds name lookups that
 * ignore case, plus Parse, which pulls every {{name}} out of an expression through CommandReader.
 */
using System;
using System.Collections.Generic;
using System.Linq;

namespace Elvetix.Core.ProcessAutomation {
    public abstract class DynamicValueDescription {
        public DynamicValueDescription(string name) {
            this.Name = name;
        }

        public DynamicValueDescription(string name, string friendlyName) {
            this.FriendlyName = friendlyName;
            this.Name = name;
        }

        public string Name { get; set; }

        public string FriendlyName { get; set; }

        public string Description { get; set; }

        public string Group { get; set; }

        public abstract bool IsValidName { get; }

        public object Source { get; set; }

        public override string ToString() {
            return this.FriendlyName;
        }

        /// <summary>
        /// Name must be set before hashing, since a null Name throws here.
        /// </summary>
        public override int GetHashCode() {
            return this.Name.GetHashCode();
        }

        public bool IsFunction {
            get { return this is FunctionDescription; }
        }

        public bool IsVariable {
            get { return this is VariableDescription; }
        }

        public bool IsGlobalVariable {
            get { return AutomationHelper.IsGlobalVariable(this.Name); }
        }

    }

    public class VariableDescription : DynamicValueDescription {

        /// <summary>
        /// Writable by default; trigger output lists set it false for values that rules may only
        /// read.
        /// </summary>
        public bool CanWrite { get; set; } = true;

        public VariableDescription(string name) : base(name) { }

        public VariableDescription(string name, string friendlyName) : base(name, friendlyName) { }

        public override bool IsValidName {
            get {
                return AutomationHelper.IsValidVariableName(this.Name);
            }
        }

        /// <summary>
        /// Example: name x with friendly name Example gives x "Example".
        /// </summary>
        public override string ToString() {
            string text = this.Name;
            if (!string.IsNullOrEmpty(this.FriendlyName)) {
                text += " \"" + this.FriendlyName + "\"";
            }

            return text;
        }
    }

    public class FunctionDescription : DynamicValueDescription {

        public FunctionDescription(string name) : base(name) { }

        public override bool IsValidName {
            get {
                return AutomationHelper.IsValidFunctionName(this.Name);
            }
        }

        /// <summary>
        /// Prefers the friendly name; otherwise a function named f shows as "f()".
        /// </summary>
        public override string ToString() {
            if(!string.IsNullOrEmpty(this.FriendlyName)) {
                return this.FriendlyName;
            }
            return this.Name + "()";
        }
    }

    public class ValueDescriptions : List<DynamicValueDescription> {

        public ValueDescriptions() : base() { }

        public ValueDescriptions(params DynamicValueDescription[] vars) : base(vars) { }

        public string[] GetVarNames() {
            List<string> varNames = new List<string>(this.Count);
            foreach (var varDesc in this) {
                varNames.Add(varDesc.Name);
            }
            return varNames.ToArray();
        }

        /// <summary>
        /// Matches variables and functions alike, ignoring case.
        /// </summary>
        public bool Contains(string name) {
            foreach(var item in this) {
                if(string.Equals(item.Name, name, StringComparison.OrdinalIgnoreCase)) {
                    return true;
                }
            }
            return false;
        }

        /// <summary>
        /// Only FunctionDescription entries count, and null or empty names never match.
        /// </summary>
        public bool ContainsFunction(string functionName) {
            if (string.IsNullOrEmpty(functionName)) return false;
            foreach (var item in this) {
                if (!(item is FunctionDescription)) continue;
                if(item.Name.Equals(functionName, StringComparison.OrdinalIgnoreCase)) {
                    return true;
                }
            }
            return false;
        }

        /// <summary>
        /// Example: "Hi {{name}} and {{x}}" yields variables name and x, and a repeated reference
        /// is added twice. The CommandName search is not bounded by its own command, so after an
        /// empty "{{}}" it takes the name from the next command instead.
        /// </summary>
        public static ValueDescriptions Parse(string expression) {
            CommandReader cmdRdr = new CommandReader();
            cmdRdr.Load(expression);

            ValueDescriptions valueDesc = new ValueDescriptions();
            while(cmdRdr.MoveNext(ExpressionTokenType.StartCommand)) {
                if(cmdRdr.MoveNext(ExpressionTokenType.CommandName)) {
                    valueDesc.Add(new VariableDescription(cmdRdr.Current.Value));
                }
            }
            return valueDesc;
        }
    }
}
