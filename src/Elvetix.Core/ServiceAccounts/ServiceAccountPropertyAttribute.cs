using System;

namespace Elvetix.Core.ServiceAccounts
{
    [AttributeUsage(AttributeTargets.Property, AllowMultiple = false)]
    public class ServiceAccountPropertyAttribute : Attribute
    {
        /// <summary>
        /// Leaves Name null, so the UI falls back to the property name as the display text.
        /// </summary>
        public ServiceAccountPropertyAttribute()
        {
        }

        /// <summary>
        /// The given name replaces the property name as the label on settings screens.
        /// </summary>
        public ServiceAccountPropertyAttribute(string name)
        {
            Name = name;
        }

        /// <summary>
        /// Optional. Name of the property. If presented, it will be used as display text in UI instead of the property name.
        /// </summary>
        public string Name { get; private set; }
    }
}
