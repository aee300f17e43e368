/*
 * Lets Json.NET read and write ServiceAccountBase subclasses polymorphically. WriteJson serializes
 * the object's properties and appends a "$type" property holding its account type name. ReadJson
 * reads that name back, finds the registered class through ServiceAccountHelper and materializes
 * the JSON as that class.
 */
using System;
using Elvetix.Core.Tasks.Triggers;
using Newtonsoft.Json;
using Newtonsoft.Json.Linq;

namespace Elvetix.Core.ServiceAccounts
{
    public class ServiceAccountJsonConverter : JsonConverter
    {
        public ServiceAccountJsonConverter()
        {
        }

        public override bool CanConvert(Type objectType)
        {
            return typeof(ServiceAccountBase).IsAssignableFrom(objectType);
        }

        public override bool CanRead { get { return true; } }

        /// <summary>
        /// A missing "$type" throws ArgumentException. Any failure while parsing the name or
        /// converting the object, an unregistered account type included, surfaces as the "Could not
        /// find Service Account key" ArgumentException.
        /// </summary>
        public override object ReadJson(JsonReader reader, Type objectType, object existingValue, JsonSerializer serializer)
        {
            var item = JToken.ReadFrom(reader);

            string typeKey = null;
            if (item["$type"] != null)
            {
                typeKey = item["$type"].ToString();
                try
                {
                    //Create target object based on JObject
                    var accountType = (ServiceAccountType) Enum.Parse(typeof (ServiceAccountType), typeKey, true);
                    Type type = ServiceAccountHelper.GetServiceAccountType(accountType);
                    if (type != null)
                    {
                        return item.ToObject(type);
                    }
                    else
                    {
                        throw new ArgumentException("Could not find Service Account type: " + accountType);
                    }
                }
                catch (Exception e)
                {
                    throw new ArgumentException("Could not find Service Account key: " + typeKey);
                }
            }
            else
            {
                throw new ArgumentException("Could not find $type property");
            }
        }

        public override void WriteJson(JsonWriter writer, object value, JsonSerializer serializer)
        {
            // JObject.FromObject builds the JSON with a default serializer rather than the one
            // passed in, so the caller's serializer settings do not shape these properties.
            JObject item = JObject.FromObject(value);
            item.Add("$type", ((ServiceAccountBase)value).AccountType.ToString());
            item.WriteTo(writer);
        }
    }
}
