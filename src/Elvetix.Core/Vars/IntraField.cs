namespace Elvetix.Core.Vars
{
    /// <summary>
    /// The older name of ElvetixField&lt;T&gt;, still used by the settings classes and the clients.
    /// </summary>
    public class IntraField<T> : ElvetixField<T>
        where T : struct, System.IComparable, System.IFormattable, System.IConvertible
    {
        public IntraField() { }
        public IntraField(T field) : base(field) { }
        public IntraField(T field, int varId) : base(field, varId) { }
        public IntraField(T field, int? varId) : base(field, varId) { }
        public IntraField(ElvetixField<T> field) : base(field) { }
        public IntraField(string keyString) : base(keyString) { }

        public static implicit operator IntraField<T>(T v)
        {
            return new IntraField<T>(v);
        }
    }
}
