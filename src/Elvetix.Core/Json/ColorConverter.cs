/*
 * Converts a Color to its packed ARGB integer when writing JSON and back when reading; empty or
 * non-numeric text reads as null instead of a color.
 */
using System.Drawing;
using Newtonsoft.Json;
using System;

namespace Elvetix.Core.Json
{
    public class ColorConverter : JsonConverter
    {
        public override object ReadJson(JsonReader reader, Type objectType, object existingValue, JsonSerializer serializer)
        {
            string jsonValue = serializer.Deserialize<string>(reader);
            if (string.IsNullOrEmpty(jsonValue))
                return null;
            int argb;
            // Any integer is taken as ARGB: Color.Red writes as -65536 and reads back as opaque
            // red with the same bytes, though no longer a named color.
            if (int.TryParse(jsonValue, out argb))
                return Color.FromArgb(argb);
            return null;
        }

        public override bool CanConvert(Type type)
        {
            return typeof(Color).IsAssignableFrom(type);
        }

        public override void WriteJson(JsonWriter writer, object value, JsonSerializer serializer)
        {
            if (value == null)
            {
                serializer.Serialize(writer, null);
                return;
            }
            if (value is Color)
            {
                Color c = (Color)value;
                serializer.Serialize(writer, c.ToArgb());
                return;
            }
            // Only null and Color values are handled on write; any other value type ends here.
            throw new NotSupportedException();
        }

        public override bool CanRead { get { return true; } }
    }
}
