using System.Collections.Generic;

namespace Elvetix.Core.DatabaseExport
{
    /// <summary>
    /// Provides methods for comparing database values
    /// </summary>
    public interface IComparison
    {
        /// <summary>
        /// Returns whether the given column name to value map satisfies this comparison; how a
        /// missing key is treated is left to each implementation.
        /// </summary>
        bool IsMatch(Dictionary<string, string> values);
    }
}
