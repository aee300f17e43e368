/*
 * Lets Json.NET read and write TaskTriggerPropertiesBase subclasses polymorphically, keyed by each
 * trigger's TriggerType. Writing adds that key as "$type", and reading resolves it with
 * TaskHelper.GetTriggerTypeByKey and materializes the JSON as the resolved class.
 */
using System;
using Elvetix.Core.Tasks.Triggers;
using Newtonsoft.Json;
using Newtonsoft.Json.Linq;

namespace Elvetix.Core.Tasks.Converters
{
    public class TaskTriggerJsonConverter : JsonConverter
    {
        public override bool CanConvert(Type objectType)
        {
            return typeof(TaskTriggerPropertiesBase).IsAssignableFrom(objectType);
        }

        public override bool CanRead { get { return true; } }

        public override object ReadJson(JsonReader reader, Type objectType, object existingValue, JsonSerializer serializer)
        {
            //Load JObject from stream
            var item = JToken.ReadFrom(reader);
            // A token with no child values, such as an empty object or a JSON null, reads as null
            // rather than an error. An object lacking "$type", or carrying a key no trigger type
            // matches, throws ArgumentException.
            if (!item.HasValues)
                return null;

            string typeKey = null;
            if (item["$type"] != null)
            {
                typeKey = item["$type"].ToString();

                //Create target object based on type
                Type type = TaskHelper.GetTriggerTypeByKey(typeKey);
                if (type != null)
                {
                    return item.ToObject(type);
                }
                else
                {
                    throw new ArgumentException("Could not find Task Trigger type: " + typeKey);
                }
            }
            else
            {
                throw new ArgumentException("Could not find $type property");
            }
        }

        public override void WriteJson(JsonWriter writer, object value, JsonSerializer serializer)
        {
            JObject item = JObject.FromObject(value);
            item.Add("$type", ((TaskTriggerPropertiesBase) value).TriggerType);
            item.WriteTo(writer);
        }
    }
}
