/*
 * Gives Json.NET polymorphic handling of SearchCriteria. On write, it serializes the object and
 * adds a "$type" property holding the criteria's Type name. On read, it looks that name up in a
 * fixed map and deserializes into the mapped class, throwing ArgumentException when the tag is
 * missing or unknown.
 */
using System;
using System.Collections.Generic;
using Newtonsoft.Json;
using Newtonsoft.Json.Linq;

namespace Elvetix.Contracts.Data.Search
{
  public class SearchCriteriaJsonConverter : JsonConverter
  {
    /// <summary>
    /// Keys are the enum names Basic, Advanced and General, so they must match what WriteJson
    /// writes through Type.ToString().
    /// </summary>
    static Dictionary<String, Type> _hshSearchCriteriaTypes = new Dictionary<String, Type>()
      {
        { SearchType.Basic.ToString(), typeof(BasicSearchCriteria) },
        { SearchType.Advanced.ToString(), typeof(AdvancedSearchCriteria) },
        { SearchType.General.ToString(), typeof(GeneralSearchCriteria) }
      };

    public SearchCriteriaJsonConverter()
    {
    }

    public override bool CanConvert(Type objectType)
    {
      return typeof(SearchCriteria).IsAssignableFrom(objectType);
    }

    /// <summary>
    /// A JSON null gives null. Otherwise the whole token is buffered, so that "$type" can be read
    /// before the target class is chosen.
    /// </summary>
    public override Object ReadJson(Newtonsoft.Json.JsonReader reader, Type objectType, Object existingValue, JsonSerializer serializer)
    {
      if (reader.TokenType == JsonToken.Null)
        return null;
      JToken tObject = JToken.ReadFrom(reader);
      String strSearchCriteriaType = null;
      if (tObject["$type"] != null)
      {
        strSearchCriteriaType = tObject["$type"].ToString();

        if (_hshSearchCriteriaTypes.ContainsKey(strSearchCriteriaType))
        {
          // ToObject runs a fresh default serializer on the buffered token and does not return to
          // this method.
          return tObject.ToObject(_hshSearchCriteriaTypes[strSearchCriteriaType]);
        }
        else
        {
          throw new ArgumentException("Could not find Search Criteria type: " + strSearchCriteriaType);
        }
      }
      else
      {
        throw new ArgumentException("Could not find $type property");
      }
    }

    /// <summary>
    /// JObject.Add throws if the serialized object already has a "$type" property.
    /// </summary>
    public override void WriteJson(JsonWriter writer, Object value, JsonSerializer serializer)
    {
      JObject jsonObject = JObject.FromObject(value);
      
      //"Must" have a search criteria type
      jsonObject.Add("$type", ((SearchCriteria)value).Type.ToString());
      jsonObject.WriteTo(writer);
    }

    public override Boolean CanRead
    {
      get { return true; }
    }
  }
}
