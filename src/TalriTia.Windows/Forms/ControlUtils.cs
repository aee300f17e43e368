using System.Collections.Generic;
using System.Windows.Forms;

namespace TalriTia.Windows.Forms
{
    public static class ControlUtils
    {
        /// <summary>
        /// The child controls of type T, in control order; with recursive also those nested in
        /// the children.
        /// </summary>
        public static List<T> FindControlsOfType<T>(this Control parent, bool recursive) where T : class
        {
            var found = new List<T>();
            foreach (Control child in parent.Controls)
            {
                T match = child as T;
                if (match != null)
                    found.Add(match);
                if (recursive)
                    found.AddRange(FindControlsOfType<T>(child, true));
            }
            return found;
        }
    }
}
