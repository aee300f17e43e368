/*
 * Converts task action settings to and from JSON. Writing adds the action's key under "$type", and
 * reading looks that key up among this assembly's attributed classes to choose the concrete class
 * to build.
 */
using System;
using Elvetix.Core.Tasks.Actions;
using Newtonsoft.Json;
using Newtonsoft.Json.Linq;

namespace Elvetix.Core.Tasks.Converters
{
    /// <summary>
    /// Reads and writes action properties as JSON, with a "$type" key holding the action's key
    /// (its ZenneRixTaskAction attribute).
    /// </summary>
    public class TaskActionJsonConverter : JsonConverter
    {
        public override bool CanConvert(Type objectType)
        {
            return typeof(TaskActionPropertiesBase).IsAssignableFrom(objectType);
        }

        public override object ReadJson(JsonReader reader, Type objectType, object existingValue, JsonSerializer serializer)
        {
            var item = JToken.ReadFrom(reader);
            // An empty object or array has no values and reads as null instead of failing on the
            // missing key.
            if (!item.HasValues)
                return null;
            if (item["$type"] == null)
                throw new ArgumentException("Could not find $type property");

            string typeKey = item["$type"].ToString();
            Type type = TaskHelper.GetActionTypeByKey(typeKey);
            if (type == null)
                throw new ArgumentException("Could not find Task Action type: " + typeKey);
            return item.ToObject(type);
        }

        public override void WriteJson(JsonWriter writer, object value, JsonSerializer serializer)
        {
            JObject item = JObject.FromObject(value);
            // The key is added after FromObject so it sits beside the serialized properties; the
            // concrete class must carry a ZenneRixTaskAction attribute, because ActionType reads
            // its Key.
            item.Add("$type", ((TaskActionPropertiesBase)value).ActionType);
            item.WriteTo(writer);
        }
    }
}
