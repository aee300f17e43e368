/*
 * Position and text of one {{name}} match; End is exclusive, equal to Start + Length.
 */
namespace Elvetix.Core.ProcessAutomation.Engine {
    public class VarToken {

        public VarToken(string value, int start, int length) {
            this.Value = value;
            this.Start = start;
            this.Length = length;
        }

        public int Start { get; private set; }

        public int Length { get; private set; }

        public string Value { get; private set; }

        public int End {
            get {
                return this.Start + this.Length;
            }
        }

        public string VarName {
            get {
                // Strips the two-character markers on each side: "{{name}}" has Length 8, so
                // Substring(2, 4) gives "name". Value must be at least four characters long.
                return this.Value.Substring(2, this.Length - 4);
            }
        }

        public override string ToString() {
            return this.Value;
        }
    }
}
