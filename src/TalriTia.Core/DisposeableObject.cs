using System;

namespace TalriTia.Core
{
    /// <summary>
    /// Base of classes that free resources: Dispose calls CleanUp(true) once, the finalizer
    /// calls CleanUp(false) if Dispose never ran.
    /// </summary>
    public abstract class DisposeableObject : IDisposable
    {
        private bool _disposed;

        protected abstract void CleanUp( bool fromDispose );

        public void Dispose( )
        {
            if ( _disposed )
                return;
            _disposed = true;
            CleanUp( true );
            GC.SuppressFinalize( this );
        }

        ~DisposeableObject( )
        {
            if ( !_disposed )
                CleanUp( false );
        }
    }
}
