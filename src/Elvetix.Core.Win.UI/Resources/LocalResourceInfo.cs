// One culture for which the desktop client has strings (the neutral one or a satellite assembly).
using System;
using System.Collections.Generic;

namespace Elvetix.Resources.Core
{
    public class LocalResourceInfo
    {
        public LocalResourceInfo(string cultureName)
        {
            CultureName = cultureName;
        }

        public string CultureName { get; }

        public override string ToString()
        {
            return CultureName;
        }
    }

    /// <summary>
    /// Orders the cultures by name.
    /// </summary>
    public class LocalResourceInfoComparer : IComparer<LocalResourceInfo>
    {
        public int Compare(LocalResourceInfo x, LocalResourceInfo y)
        {
            return string.Compare(x?.CultureName, y?.CultureName, StringComparison.OrdinalIgnoreCase);
        }
    }
}
