using System;
using Newtonsoft.Json;
using Newtonsoft.Json.Linq;

namespace Elvetix.Core.Json
{
    /// <summary>
    /// This class can be used to perform custom serialization and deserialization from json to and from other types.
    /// </summary>
    /// <remarks>
    /// For some base types, you may need to provide extra information on serialization. 
    /// In this case, it's usually good to write your own serialization and deserialization.  
    /// This converter is used to resolve the difference between the json value and the native type.
    /// It serializes normally, except adding a $type property.  If the $type property exists, the base type
    /// implements the deserialization and serialization for the type.
    /// </remarks>
    /// <typeparam name="T">The base type to serialize.</typeparam>
    public abstract class CustomBaseTypeConverter<T> : JsonConverter<T>
    {
        /// <summary>
        /// Gets a key value that can be used to identify a serialized value.
        /// </summary>
        /// <param name="value">The value related to the getting name.</param>
        protected abstract string GetTypeKey(T value);

        /// <summary>
        /// Creates a type instance to deserialize a json string.
        /// </summary>
        protected abstract Type CreateType(string key);

        /// <summary>
        /// Writes the value's own properties plus a "$type" key naming the concrete type, so
        /// ReadJson can pick the type to build.
        /// </summary>
        public override void WriteJson(JsonWriter writer, T value, JsonSerializer serializer)
        {
            string key = GetTypeKey(value);

            // This converter is taken off the serializer first. Otherwise FromObject would call
            // back into WriteJson for the same value and recurse without end. It is added back at
            // the end of the list afterwards.
            serializer.Converters.Remove(this);
            JObject jo = JObject.FromObject(value, serializer);
            serializer.Converters.Add(this);

            // "$type" is added after the value's own properties. JObject.Add throws if the value
            // already serialized a property with that name.
            jo.Add("$type", key);
            jo.WriteTo(writer);
        }

        public override T ReadJson(JsonReader reader, Type objectType, T existingValue, bool hasExistingValue, JsonSerializer serializer)
        {
            // load jObject from stream
            JToken jt = JToken.ReadFrom(reader);

            string typeName = null;
            // A token without "$type" is an error and is never read as plain T.
            if (jt["$type"] != null)
            {
                typeName = jt["$type"].ToString();
                // CreateType must map the key back to a type assignable to T; otherwise the cast
                // below throws.
                Type type = CreateType(typeName);
                if (type == null)
                {
                    throw new ArgumentNullException("CreateType must return a type. " + GetType().Name);
                }

                // Same recursion guard as in WriteJson: without it, ToObject would route back into
                // this method.
                serializer.Converters.Remove(this);

                object obj;
                try
                {
                    obj = jt.ToObject(type, serializer);
                }
                finally
                {
                    // restore this converter, so this can happen again.
                    serializer.Converters.Add(this);
                }

                return (T)obj;
            }
            throw new ArgumentException("Could not find $type property while deserializing: " + GetType().Name);
        }

        public override bool CanRead { get { return true; } }
    }
}
