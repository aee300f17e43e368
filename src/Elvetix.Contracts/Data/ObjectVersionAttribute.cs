/*
 * Tags a class with a System.Version built from two to four numeric parts or from a version
 * string. GetVersionAttribute reads it back from a type, also searching inherited attributes, and
 * returns null when the type has none.
 */
using System;

namespace Elvetix.Contracts.Data
{
    [AttributeUsage(AttributeTargets.Class, AllowMultiple= false)]
    public class ObjectVersionAttribute : Attribute
    {
        Version _version;
        public ObjectVersionAttribute(int major, int minor)
        {
            _version = new Version(major, minor);
        }

        public ObjectVersionAttribute(int major, int minor, int build)
        {
            _version = new Version(major, minor, build);
        }

        public ObjectVersionAttribute(int major, int minor, int build, int revision)
        {
            _version = new Version(major, minor, build, revision);
        }

        public ObjectVersionAttribute(string version)
        {
            _version = new Version(version);
        }

        public Version Version
        {
            get
            {
                return _version;
            }
        }

        public static ObjectVersionAttribute GetVersionAttribute(Type t)
        {
            object[] attrs = t.GetCustomAttributes(typeof(ObjectVersionAttribute), true);
            if(attrs == null || attrs.Length == 0)
                return null;
            return (ObjectVersionAttribute)attrs[0];
        }
    }
}
