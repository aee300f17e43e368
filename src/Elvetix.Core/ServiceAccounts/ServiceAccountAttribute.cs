/*
 * Marks a class as a service account implementation, carrying its account type, the services it
 * supports and a display name. AllowMultiple lets one class declare several account types, and
 * ToString yields the display name.
 */
using System;

namespace Elvetix.Core.ServiceAccounts
{
    [AttributeUsage(AttributeTargets.Class, AllowMultiple = true, Inherited = true)]
    public class ServiceAccountAttribute : Attribute
    {
        public ServiceAccountAttribute(ServiceAccountType accountType, ServiceType serviceTypes, string friendlyName)
        {
            AccountType = accountType;
            ServiceType = serviceTypes;
            FriendlyName = friendlyName;
        }

        public string FriendlyName { get; private set; }

        public ServiceAccountType AccountType { get; private set; }

        public ServiceType ServiceType { get; private set; }

        public override string ToString()
        {
            return FriendlyName;
        }
    }
}
