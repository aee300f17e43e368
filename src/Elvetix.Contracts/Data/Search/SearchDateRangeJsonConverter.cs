/*
 * Gives Json.NET polymorphic handling of SearchDateRangeBase, the class that
 * GeneralSearchCriteria.DateRange is tagged with. On write, it serializes the range and adds
 * "$type" with the class name found in a fixed map. On read, it requires that tag and deserializes
 * into the mapped class. Because the classes are data contracts, only their DataMember fields go
 * to JSON, so a TimespanRange is written as its unit and count rather than as a computed date.
 */
using Newtonsoft.Json;
using Newtonsoft.Json.Linq;
using System;
using System.Collections.Generic;
using System.Reflection;

namespace Elvetix.Contracts.Data.Search
{
  public class SearchDateRangeJsonConverter : JsonConverter
  {

    /// <summary>
    /// Keys are the literal class names, and WriteJson looks them up by exact runtime type.
    /// </summary>
    private static Dictionary<String, Type> _hshSearchDateRangeTypes = new Dictionary<string,Type>()
      {
        { "SearchDateRange",typeof(SearchDateRange) },
        {"TimespanRange",typeof(TimespanRange) }
      };


    public SearchDateRangeJsonConverter()
    {
    }

    public override bool CanConvert(Type objectType)
    {
      return typeof(SearchDateRangeBase).IsAssignableFrom(objectType);
    }

    public override object ReadJson(JsonReader reader, Type objectType, object existingValue, JsonSerializer serializer)
    {
      // A JSON null yields null. A missing or unknown "$type" throws ArgumentException below.
      if (reader.TokenType == JsonToken.Null) return null;

      JToken tObject = JToken.ReadFrom(reader);

      String strSearchDateRangeType = null;
      if (tObject["$type"] != null)
      {
        strSearchDateRangeType = tObject["$type"].ToString();

        if (_hshSearchDateRangeTypes.ContainsKey(strSearchDateRangeType))
        {
          return tObject.ToObject(_hshSearchDateRangeTypes[strSearchDateRangeType]);
        }
        else
        {
          throw new ArgumentException("Could not find Search Date Range type: " + strSearchDateRangeType);
        }
      }
      else
      {
        throw new ArgumentException("Could not find $type property");
      }
    }


    public override void WriteJson(JsonWriter writer, object value, JsonSerializer serializer)
    {
      JObject jsonObject = JObject.FromObject(value);

      //"Must" have the search date range type
      SearchDateRangeBase dateRange = (SearchDateRangeBase)value;

      // Matching uses the exact runtime type, so a subclass that is not listed is written without
      // "$type", and ReadJson then rejects it.
      foreach (var item in _hshSearchDateRangeTypes)
      {
        if (item.Value == dateRange.GetType()) 
        {
          jsonObject.Add("$type", item.Key);
          break;
        }
      }

      jsonObject.WriteTo(writer);
    }

    public override Boolean CanRead
    {
      get { return true; }
    }
  }
}
