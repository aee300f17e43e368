/*
 * Builds a registry of service account classes once, when this class is first used, by scanning
 * the assembly that contains it for ServiceAccountAttribute. Every attribute's account type is
 * mapped to its class, so CreateServiceAccount and GetServiceAccountType can turn an account type
 * into an instance or a Type. The string converters and TryParseAccountType turn text into the
 * ServiceAccountType and ServiceType enums with differing strictness.
 */
using System;
using System.Collections.Generic;
using System.Reflection;
using Elvetix.Core.Utilities;

namespace Elvetix.Core.ServiceAccounts
{
    public static class ServiceAccountHelper
    {
        public static Type[] ServiceAccountTypes { get; private set; }

        /// <summary>
        /// Holds only the first attribute of each class, so a class with several attributes appears
        /// here once.
        /// </summary>
        public static ServiceAccountAttribute[] ServiceAccountAttributes { get; private set; }

        private static Dictionary<ServiceAccountType, Type> _serviceAccountTypeByAccountType;

        /// <summary>
        /// Any exception here fails type initialization and makes every later use of the class
        /// throw TypeInitializationException. Two attributes claiming the same account type cause
        /// this, because Dictionary.Add throws.
        /// </summary>
        static ServiceAccountHelper()
        {
            _serviceAccountTypeByAccountType = new Dictionary<ServiceAccountType, Type>();
            var serviceAccountTypes = new List<Type>();
            var serviceAccountAttributes = new List<ServiceAccountAttribute>();

            var typesWithServiceAccountAttr = ReflectionHelper.GetTypesWithAttribute<ServiceAccountAttribute>(Assembly.GetExecutingAssembly());
            foreach (var type in typesWithServiceAccountAttr)
            {
                serviceAccountTypes.Add(type);

                var typeAttr = (ServiceAccountAttribute[])type.GetCustomAttributes(typeof(ServiceAccountAttribute), true);
                // Only the first attribute is recorded in the public list, while the loop below
                // maps the account type of every attribute.
                serviceAccountAttributes.Add(typeAttr[0]);

                foreach (var serviceAccountAttr in typeAttr)
                {
                    _serviceAccountTypeByAccountType.Add(serviceAccountAttr.AccountType, type);
                }
            }
            ServiceAccountTypes = serviceAccountTypes.ToArray();
            ServiceAccountAttributes = serviceAccountAttributes.ToArray();
        }


        /// <summary>
        /// Returns null for an unregistered account type and throws NotSupportedException for a
        /// registered class not derived from ServiceAccountBase. Otherwise Activator.CreateInstance
        /// needs a public parameterless constructor.
        /// </summary>
        public static ServiceAccountBase CreateServiceAccount(ServiceAccountType accountType)
        {
            var type = GetServiceAccountType(accountType);
            if (type == null)
                return null;

            if (!typeof(ServiceAccountBase).IsAssignableFrom(type))
                    throw new NotSupportedException("Type: " + type.Name + " is not of type: " + typeof(ServiceAccountBase).Name + " for Service Account: " + accountType.ToString());

            return (ServiceAccountBase)Activator.CreateInstance(type);
        }

        public static Type GetServiceAccountType(ServiceAccountType accountType)
        {
            if(_serviceAccountTypeByAccountType.ContainsKey(accountType))
            {
                return _serviceAccountTypeByAccountType[accountType];
            }

            return null;
        }

        /// <summary>
        /// Never throws: null, empty or unparsable text gives Unknown. Enum.Parse ignores case and
        /// also accepts numeric text, so "2" returns the value 2 even when no member has it.
        /// </summary>
        public static ServiceAccountType ConvertAccountType(string accountType)
        {
            if (string.IsNullOrEmpty(accountType))
                return ServiceAccountType.Unknown;

            try
            {
                return (ServiceAccountType)Enum.Parse(typeof(ServiceAccountType), accountType, true);
            }
            catch (Exception e)
            {
                return ServiceAccountType.Unknown;
            }
        }

        /// <summary>
        /// Follows the same rules as ConvertAccountType, with None as the fallback.
        /// </summary>
        public static ServiceType ConvertServiceType(string serviceType)
        {
            if (string.IsNullOrEmpty(serviceType))
                return ServiceType.None;

            try
            {
                return (ServiceType)Enum.Parse(typeof(ServiceType), serviceType, true);
            }
            catch (Exception e)
            {
                return ServiceType.None;
            }
        }

        /// <summary>
        /// Scans only the first attribute of each class, so an account type declared by a later
        /// attribute on the same class returns None.
        /// </summary>
        public static ServiceType GetSupportedServiceTypes(ServiceAccountType accountType)
        {
            foreach (var serviceAccountAttr in ServiceAccountAttributes)
            {
                if (serviceAccountAttr.AccountType ==accountType)
                    return serviceAccountAttr.ServiceType;
            }
            return ServiceType.None;
        }

        /// <summary>
        /// Stricter than ConvertAccountType, because Enum.IsDefined with a string matches member
        /// names case-sensitively. A name differing only in case fails, and numeric text always
        /// fails.
        /// </summary>
        public static bool TryParseAccountType(string value, out ServiceAccountType serviceAccountType)
        {
            serviceAccountType = ServiceAccountType.Unknown;

            if (string.IsNullOrEmpty(value))
                return false;

            if (Enum.IsDefined(typeof(ServiceAccountType), value))
            {
                serviceAccountType = (ServiceAccountType)Enum.Parse(typeof(ServiceAccountType), value, true);
                return true;
            }
            return false;
        }
    }
}
