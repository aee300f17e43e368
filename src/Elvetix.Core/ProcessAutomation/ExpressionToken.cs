/*
 * One token from CommandReader: its type, its text and its Start offset in the source. End is
 * Start + Length, one past the last character, and MoveToPosition compares against it.
 */
using System;

namespace Elvetix.Core.ProcessAutomation {
    public class ExpressionToken {
        public ExpressionToken(ExpressionTokenType tokenType, int start, int length, string value) {
            this.Type = tokenType;
            this.Value = value;
            this.Start = start;
            this.Length = length;
        }

        public ExpressionTokenType Type { get; private set; }

        public string Value { get; set; }

        public int Start { get; set; }

        public int Length { get; set; }

        public int End { get { return this.Start + this.Length; } }

        public override string ToString() {
            return this.Type.ToString() + ": " + this.Value;
        }
    }
}
