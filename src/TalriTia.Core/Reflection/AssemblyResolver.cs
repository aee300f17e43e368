using System;
using System.Collections.Generic;
using System.IO;
using System.Reflection;

namespace TalriTia.Core.Reflection
{
    /// <summary>
    /// Class for helping some assemblies to load in plugin-based applications.
    /// When using plugins based on multiple assemblies we must ensure that the assemblies shared between the 
    /// plugin and the main application will be loadable by the plugin.
    /// </summary>
    public class AssemblyResolver : IDisposable
    {
        /// <summary>
        /// _assembly may be null. In that case only the probing paths are searched.
        /// </summary>
        private Assembly _assembly;
        private List<PathSearchData> _lsAddtionalProbingPaths;

        /// <summary>
        /// Constructor
        /// </summary>
        public AssemblyResolver( )
        {
            // The AppDomain keeps a reference to this instance through the handler until Dispose
            // removes it.
            AppDomain.CurrentDomain.AssemblyResolve += CurrentDomain_AssemblyResolve;
        }

        /// <summary>
        /// Constructor
        /// </summary>
        /// <param name="assembly"></param>
        public AssemblyResolver( Assembly assembly )
        {
            if ( assembly == null )
                throw new ArgumentNullException( "assembly" );
            _assembly = assembly;
            AppDomain.CurrentDomain.AssemblyResolve += CurrentDomain_AssemblyResolve;
        }

        /// <summary>
        /// Constructor
        /// </summary>
        /// <param name="assemblyPath"></param>
        public AssemblyResolver( string assemblyPath )
            : this( Assembly.LoadFile( assemblyPath ) ) { }

        /// <summary>
        /// Attempts to resolve an unresolved assembly reference
        /// </summary>
        /// <param name="sender"></param>
        /// <param name="args"></param>
        /// <returns></returns>
        private Assembly CurrentDomain_AssemblyResolve( object sender, ResolveEventArgs args )
        {
            // First, look for a referenced assembly of _assembly with the exact same name, loaded
            // from _assembly's own folder as Name.dll.
            if ( _assembly != null )
            {
                foreach ( AssemblyName assemblyName in _assembly.GetReferencedAssemblies( ) )
                {
                    // This is an ordinal match on the full display name, so a reference to a
                    // different version, culture or key does not match.
                    if ( assemblyName.FullName.Equals( args.Name ) == true )
                    {
                        string assemblyPath = Path.Combine( Path.GetDirectoryName( _assembly.Location ), assemblyName.Name + ".dll" );
                        if ( File.Exists( assemblyPath ) == true )
                            return Assembly.LoadFile( assemblyPath );
                    }
                }
            }

            // Search additional probing paths:
            if ( _lsAddtionalProbingPaths != null && _lsAddtionalProbingPaths.Count > 0 )
            {
                foreach ( var probingPath in _lsAddtionalProbingPaths )
                {
                    // Directory.GetFiles is outside the try, so a missing probing folder throws
                    // out of the resolve handler.
                    foreach ( string probingAssemblyPath in Directory.GetFiles( probingPath.Path, "*.dll", probingPath.SearchOption ) )
                    {
                        try
                        {
                            // Every DLL is loaded just to read its name, so files that don't match
                            // also stay loaded in the domain. Files that fail to load are skipped.
                            Assembly probingAssembly = Assembly.LoadFile( probingAssemblyPath );
                            if ( probingAssembly.FullName.Equals( args.Name ) == true )
                                return probingAssembly;
                        }
                        catch { }
                    }
                }
            }
            // Returning null tells the runtime this handler could not supply the assembly.
            return null;
        }

        /// <summary>
        /// Gets additional probing paths for loading assemblies 
        /// </summary>
        public List<PathSearchData> AdditionalProbingPaths
        {
            get
            {
                // The list is created lazily and returned live, so changes to it affect later
                // resolves.
                if ( _lsAddtionalProbingPaths == null )
                    _lsAddtionalProbingPaths = new List<PathSearchData>( );
                return _lsAddtionalProbingPaths;
            }
        }

        /// <summary>
        /// Cleanup
        /// </summary>
        /// <param name="fromUser"></param>
        private void Dispose( bool fromUser )
        {
            // Only an explicit Dispose removes the handler. The finalizer path does nothing.
            if ( fromUser == true )
            {
                // Handled by the instance, so remove the event handler
                try
                {
                    AppDomain.CurrentDomain.AssemblyResolve -= CurrentDomain_AssemblyResolve;
                    GC.SuppressFinalize( this );
                }
                catch ( Exception ) { }
            }
        }

        /// <summary>
        /// Free resources
        /// </summary>
        public void Dispose( )
        {
            Dispose( true );
        }

        /// <summary>
        /// Destructor
        /// </summary>
        ~AssemblyResolver( )
        {
            Dispose( false );
        }
    }
}
