using System;
using System.DirectoryServices;

namespace TalriTia.Windows.DirectoryServices
{
    /// <summary>
    /// Base of the classes that wrap one ADSI directory entry (e.g. an IIS metabase key) and read
    /// and write its properties.
    /// </summary>
    public abstract class DirectoryEntryWrapper : IDisposable
    {
        private DirectoryEntry _entry;

        protected DirectoryEntryWrapper(DirectoryEntry entry)
        {
            _entry = entry;
        }

        protected DirectoryEntryWrapper(string path) : this(new DirectoryEntry(path)) { }

        protected DirectoryEntry Entry
        {
            get { return _entry; }
        }

        /// <summary>
        /// The schema class of the entry, e.g. IIsWebServer or IIsWebVirtualDir.
        /// </summary>
        public string KeyType
        {
            get { return _entry.SchemaClassName; }
        }

        public virtual string Name
        {
            get { return _entry.Name; }
        }

        protected object GetPropertyValue(string propertyName)
        {
            return _entry.Properties[propertyName].Value;
        }

        protected void SetPropertyValue(string propertyName, object value)
        {
            _entry.Properties[propertyName].Value = value;
        }

        /// <summary>
        /// Sets the value through the ADSI object's own Put method.
        /// </summary>
        protected void Put(string propertyName, object value)
        {
            _entry.Invoke("Put", propertyName, value);
        }

        protected void ClearProperty(string propertyName)
        {
            _entry.Properties[propertyName].Clear();
        }

        /// <summary>
        /// Reloads the property cache from the directory.
        /// </summary>
        public virtual void Refresh()
        {
            _entry.RefreshCache();
        }

        public virtual void CommitChanges()
        {
            _entry.CommitChanges();
        }

        public void Dispose()
        {
            Dispose(true);
            GC.SuppressFinalize(this);
        }

        protected virtual void Dispose(bool fromUser)
        {
            if (fromUser && _entry != null)
            {
                _entry.Dispose();
                _entry = null;
            }
        }
    }
}
