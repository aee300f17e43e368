/*
 * Ordered list of RuntimeVariables, kept unique by name ignoring case when filled through Add. Add
 * removes an existing match and appends the new object, so replacing a variable also moves it to
 * the end. Insert and the integer indexer store items without that check. Name lookups scan
 * linearly with OrdinalIgnoreCase, the same rule RuntimeVariable.Equals uses.
 */
using Elvetix.Core.ProcessAutomation.Engine.Exceptions;
using System;
using System.Collections.Generic;
using System.Collections;
using System.Linq;

namespace Elvetix.Core.ProcessAutomation.Engine {
    public class RuntimeVariableCollection : IList<RuntimeVariable> {

        List<RuntimeVariable> _vars = new List<RuntimeVariable>();

        public RuntimeVariable this[int index] {
            get { return _vars[index]; }
            set { _vars[index] = value; }
        }

        /// <summary>
        /// Returns null rather than throwing when no variable has the name.
        /// </summary>
        public RuntimeVariable this[string varName] {
            get {
                int index = IndexOf(varName);
                if (index >= 0) {
                    return this[index];
                }
                return null;
            }
        }

        public int Count {
            get { return _vars.Count; }
        }

        public bool IsReadOnly {
            get { return false; }
        }

        /// <summary>
        /// Matching uses RuntimeVariable.Equals, so names that differ only in case collide.
        /// Example: Add("X","1") then Add("x","2") leaves one entry named "x" with value 2, now
        /// last in the list.
        /// </summary>
        public void Add(RuntimeVariable runtimeVariable) {
            int existingIndex = this.IndexOf(runtimeVariable);

            if (existingIndex < 0) {
                _vars.Add(runtimeVariable);
                return;
            }

            _vars.RemoveAt(existingIndex);
            _vars.Add(runtimeVariable);
        }

        public void Add(string varname, string value) {
            RuntimeVariable variable = new RuntimeVariable(varname);
            variable.Value = value;
            this.Add(variable);
        }

        public void Clear() {
            _vars.Clear();
        }

        /// <summary>
        /// Also compares by name ignoring case, because List.Contains calls the overridden
        /// RuntimeVariable.Equals.
        /// </summary>
        public bool Contains(RuntimeVariable item) {
            return _vars.Contains(item);
        }

        public bool Contains(string varName) {
            return this.IndexOf(varName) >= 0;
        }

        public void CopyTo(RuntimeVariable[] array, int arrayIndex) {
            _vars.CopyTo(array, arrayIndex);
        }

        public IEnumerator<RuntimeVariable> GetEnumerator() {
            return _vars.GetEnumerator();
        }

        public int IndexOf(RuntimeVariable item) {
            return this._vars.IndexOf(item);
        }

        public int IndexOf(string varName) {
            for (int i = 0; i < this.Count; i++) {
                if (string.Equals(this[i].Name, varName, StringComparison.OrdinalIgnoreCase)) {
                    return i;
                }
            }
            return -1;
        }

        public void Insert(int index, RuntimeVariable item) {
            _vars.Insert(index, item);
        }

        public bool Remove(RuntimeVariable item) {
            return _vars.Remove(item);
        }

        public void RemoveAt(int index) {
            _vars.RemoveAt(index);
        }

        IEnumerator IEnumerable.GetEnumerator() {
            return this.GetEnumerator();
        }
    }
}
