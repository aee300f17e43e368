/*
 * Json.NET converter that writes a [Flags] enum as a JSON array of its set bit values and reads
 * such an array back by OR-ing the numbers together. CanConvert accepts only enum types that carry
 * FlagsAttribute, nullable or not.
 */
using Elvetix.Core.Utilities;
using Newtonsoft.Json;
using System;
using System.Collections.Generic;
using System.Reflection;

namespace Elvetix.Core.ProcessAutomation {
    public class FlagEnumToListConverter : JsonConverter {
        public override bool CanConvert(Type objectType) {
            // Unwraps Nullable<T> so the attribute and IsEnum checks apply to the enum itself.
            if (objectType.IsNullableType()) {
                objectType = Nullable.GetUnderlyingType(objectType);
            }

            var attributes = (FlagsAttribute[])objectType.GetCustomAttributes(typeof(FlagsAttribute), true);
            
            if (attributes == null || attributes.Length == 0) {
                return false;
            }

            return objectType.IsEnum;
        }

        /// <summary>
        /// Returns a boxed int, not the enum type. Example: [1, 4] reads as 5, and an empty array
        /// reads as 0.
        /// </summary>
        public override object ReadJson(JsonReader reader, Type objectType, object existingValue, JsonSerializer serializer) {
            if(reader.TokenType == JsonToken.Null) {
                return null;
            }

            int value = 0;
            while(reader.Read()) {
                if (reader.TokenType == JsonToken.EndArray) {
                    break;
                }
                int c = Convert.ToInt32(reader.Value);
                value = value | c; // Bits gets ORed together.  The assumption is of power of two values.
            }

            return value;
        }

        public override void WriteJson(JsonWriter writer, object value, JsonSerializer serializer) {
            if(value == null) {
                writer.WriteNull();
                return;
            }

            int intValue = Convert.ToInt32(value);

            // Decompose the int value into the composite values and write them as a list.
            var list = new List<int>();
            int currEnumValue = 0;
            // Tests each power of two on its own. Example: 5 writes as [1,4], and 0 writes as [].
            for(int i=0; i<32; i++) {
                currEnumValue = (int)Math.Pow(2, i);
                if ((currEnumValue & intValue) == currEnumValue) {
                    list.Add(currEnumValue);
                }
            }

            writer.WriteStartArray();
            foreach(var item in list) {
                writer.WriteValue(item);
            }
            writer.WriteEndArray();
        }
    }
}
