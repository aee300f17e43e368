/*
 * Defines the property marker that ObjectHelper reads, whose Name replaces the property name as
 * the serialized key, and SerializeOptions, whose two flags both default to false: dropping nulls,
 * and always writing .name entries.
 */
using System;

#pragma warning disable 1591

namespace Elvetix.Core.ObjectSerializer
{
    [AttributeUsage(AttributeTargets.Property, AllowMultiple = false, Inherited = true)]
    public class SerializablePropertyAttribute : Attribute
    {
        public SerializablePropertyAttribute()
        {
        }

        public SerializablePropertyAttribute(string name)
        {
            Name = name;
        }

        public string Name { get; set; }
    }

    public class SerializeOptions
    {
        public SerializeOptions()
        {
            IgnoreNulls = false;
            SerializeObjectName = false;
        }

        public bool IgnoreNulls { get; set; }

        public bool SerializeObjectName { get; set; }
    }
}
