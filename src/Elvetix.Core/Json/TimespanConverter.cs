/*
 * Stores a TimeSpan as its default string form and parses it back; 1 day 2 hours 3 minutes 4
 * seconds round-trips as "1.02:03:04".
 */
using Newtonsoft.Json;
using System;

namespace Elvetix.Core.Json
{
    public class TimespanConverter : JsonConverter<TimeSpan>
    {
        public const string TimeSpanFormatString = @"d\.hh\:mm\:ss\:FFF";

        public override void WriteJson(JsonWriter writer, TimeSpan value, JsonSerializer serializer)
        {
            writer.WriteValue(value.ToString());
        }

        public override TimeSpan ReadJson(JsonReader reader, Type objectType, TimeSpan existingValue, bool hasExistingValue, JsonSerializer serializer)
        {
            // The token value is cast to string, so it must be a JSON string.
            return TimeSpan.Parse((string)reader.Value);
        }
    }
}
