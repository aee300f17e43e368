/*
 * Orders strings naming members of the given enum by their numeric values, not alphabetically;
 * Enum.Parse throws for an unknown name, and the (int) unboxing only works for enums backed by
 * int.
 */
using System;
using System.Collections.Generic;
using System.Collections;

namespace Elvetix.Core.Utilities
{
    public class EnumComparerByValue : Comparer<string>
    {
        Type _enumType;
        public EnumComparerByValue(Type enumType)
        {
            if (enumType == null)
            {
                throw new ArgumentNullException("enumType");
            }

            _enumType = enumType;
        }

        public override int Compare(string x, string y)
        {
            object xVal, yVal;

            xVal = Enum.Parse(_enumType, x);
            yVal = Enum.Parse(_enumType, y);

            return ((int)xVal).CompareTo((int)yVal);
        }
    }

}
