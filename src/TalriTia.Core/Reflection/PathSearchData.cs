using System.IO;

namespace TalriTia.Core.Reflection
{
    /// <summary>
    /// Holds a path and search options for recursive directory scanning
    /// </summary>
    public class PathSearchData
    {
        // Instance Members
        private string _path;
        /// <summary>
        /// The one-argument constructor uses TopDirectoryOnly. AllDirectories makes the resolver
        /// scan every subfolder.
        /// </summary>
        private SearchOption _searchOption;

        /// <summary>
        /// Constructor
        /// </summary>
        /// <param name="path">Path to search</param>
        public PathSearchData( string path )
            : this( path, SearchOption.TopDirectoryOnly ) { }

        /// <summary>
        /// Constructor
        /// </summary>
        /// <param name="path">Path to search</param>
        /// <param name="searchOption">Search options for directory searching</param>
        public PathSearchData( string path, SearchOption searchOption )
        {
            // The path is not checked here. A missing folder makes Directory.GetFiles throw later,
            // when the resolver uses it.
            _path = path;
            _searchOption = searchOption;
        }

        /// <summary>
        /// Gets or sets search path
        /// </summary>
        public string Path
        {
            get { return _path; }
            set { _path = value; }
        }

        /// <summary>
        /// Gets or sets search depth for recursive searching
        /// </summary>
        public SearchOption SearchOption
        {
            get { return _searchOption; }
            set { _searchOption = value; }
        }
    }
}
