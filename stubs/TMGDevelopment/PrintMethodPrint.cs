// Stand-in for TMGDevelopment.Printing's print method adapters, used by GalnoRel's IntraDesigner to tell
// PrintForm which of its own control types it may draw. PrintMethodPrint draws a control by its own
// painting (DrawToBitmap in PrintForm). Only the members the callers use are here.
using System;
using System.Collections.Generic;

namespace TMGDevelopment.Printing
{
    public interface IPrintMethodAdapter
    {
        /// <summary>Lets the method print controls of this type (and types derived from it).</summary>
        void AddSupportedType(Type type);

        bool Supports(Type type);
    }

    public class PrintMethodPrint : IPrintMethodAdapter
    {
        readonly List<Type> _types = new List<Type>();

        public void AddSupportedType(Type type)
        {
            if (!_types.Contains(type))
                _types.Add(type);
        }

        public bool Supports(Type type)
        {
            foreach (Type t in _types)
            {
                if (t.IsAssignableFrom(type))
                    return true;
            }
            return false;
        }
    }
}
