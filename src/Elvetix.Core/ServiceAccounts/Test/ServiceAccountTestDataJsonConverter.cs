/*
 * Json.NET converter for the two test payload types. It writes the short class name into a "$type"
 * property and reads it back to pick TestSmsData or TestEmailData.
 */
using System;

using Newtonsoft.Json;
using Newtonsoft.Json.Linq;

namespace Elvetix.Core.ServiceAccounts.Test
{
	public class ServiceAccountTestDataJsonConverter : JsonConverter
	{
		public override bool CanConvert(Type objectType)
		{
			return typeof(TestEmailData) == objectType || typeof(TestSmsData) == objectType;
		}

		public override object ReadJson(JsonReader reader, Type objectType, object existingValue, JsonSerializer serializer)
		{
			var record = JToken.ReadFrom(reader);

			// Matching is case-insensitive on the bare class name, so "testsmsdata" works. A
			// missing or unknown $type throws ArgumentException.
			if (null != record["$type"])
			{
				var typeName = record["$type"].ToString();

				if (string.Equals(typeName, nameof(TestSmsData), StringComparison.OrdinalIgnoreCase))
				{
					return record.ToObject<TestSmsData>();
				}

				if (string.Equals(typeName, nameof(TestEmailData), StringComparison.OrdinalIgnoreCase))
				{
					return record.ToObject<TestEmailData>();
				}

				throw new ArgumentException("Could not find Test Service Account Type: " + typeName);
			}

			throw new ArgumentException("Could not find $type property.");
		}

		public override void WriteJson(JsonWriter writer, object value, JsonSerializer serializer)
		{
			var jo = JObject.FromObject(value);
			// Add throws if FromObject already produced a "$type" key.
			jo.Add("$type", value.GetType().Name);
			jo.WriteTo(writer);
		}

		public override bool CanRead { get { return true; } }
	}
}
