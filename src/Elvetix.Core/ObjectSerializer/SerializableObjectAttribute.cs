/*
 * Marks a class for ObjectHelper serialization; Name replaces the type name written to and matched
 * from .name, and a Version above zero is written as .version.
 */
using System;

#pragma warning disable 1591

namespace Elvetix.Core.ObjectSerializer
{
    [AttributeUsage(AttributeTargets.Class, AllowMultiple = false, Inherited = true)]
    public class SerializableObjectAttribute : Attribute
    {
        public SerializableObjectAttribute()
        {
        }

        public SerializableObjectAttribute(string name)
        {
            Name = name;
        }

        public string Name { get; set; }

        public int Version { get; set; }
    }
}
