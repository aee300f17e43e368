/*
 * Converts objects to and from JSON in two stages. To write, ObjectHelper.SerializeObject builds
 * an intermediate structure and Json.NET writes it as indented text. To read, Json.NET parses the
 * text into a token tree, which is rebuilt recursively into plain dictionaries, lists and scalar
 * values. ObjectHelper.DeserializeObject then maps that structure onto typed objects. The public
 * deserializing overloads differ only in how they build the resolver delegate, which picks a type
 * from a version, a path and the data at that path.
 */
using System;
using System.Collections.Generic;
using Newtonsoft.Json;
using Newtonsoft.Json.Linq;

namespace Elvetix.Core.ObjectSerializer
{
	public static class JsonHelper
	{
		public static void Test2()
		{
			byte[] buffer = new byte[] { 1, 2, 3, 4, 5 };
			var str = Convert.ToBase64String(buffer);
			JsonSerializerSettings jsSettings = new JsonSerializerSettings();
			var json = JsonConvert.SerializeObject(buffer, Formatting.Indented);
			var value = JsonConvert.DeserializeObject(json);
		}

		public static void Test()
		{
			Dictionary<string, object> dict = new Dictionary<string, object>( StringComparer.OrdinalIgnoreCase );
			Dictionary<string, object> dict2 = new Dictionary<string, object>( StringComparer.OrdinalIgnoreCase );
			List<object> list = new List<object>();
			dict2.Add( "d2", "v2" );
			dict.Add( ".prop1", "value1" );
			dict.Add( "prop2", "value2" );
			dict.Add( "prop3", 3 );
			dict.Add( "prop4", dict2 );
			list.Add( "string" );
			list.Add( 1 );
			dict.Add( "list", list );
			var json = JsonConvert.SerializeObject( dict );
			JsonSerializerSettings jsSettings = new JsonSerializerSettings();
			var value = JsonConvert.DeserializeObject( json, typeof( Dictionary<string, object> ) );
			JsonSerializer serializer = new JsonSerializer();
			var value2 = DeserializeJson( json );
		}

		public static string SerializeObjectToJson( object obj )
		{
			return SerializeObjectToJson( obj, new SerializeOptions() );
		}
		public static string SerializeObjectToJson( object obj, SerializeOptions options )
		{
			return SerializeObjectToJson( obj, options, false );
		}
		/// <summary>
		/// The two shorter overloads arrive here with a fresh SerializeOptions and
		/// serializeObjectName false. Json.NET writes whatever ObjectHelper returns without
		/// changing it, so the shape of that result decides the JSON.
		/// </summary>
		public static string SerializeObjectToJson( object obj, SerializeOptions options, bool serializeObjectName )
		{
			var dict = ObjectHelper.SerializeObject(obj, options, serializeObjectName);
			return JsonConvert.SerializeObject(dict, Formatting.Indented);
		}

		/// <summary>
		/// A null resolver is accepted: the wrapper lambda then answers null for every path instead
		/// of throwing on the call.
		/// </summary>
		public static object DeserializeJsonToOjbect( string json, IObjectTypeResolver objectTypeResolver )
		{
			return DeserializeJsonToOjbect( json, ( version, path, data ) =>
			{
				return objectTypeResolver != null ? objectTypeResolver.GetObjectType( version, path, data ) : null;
			} );
		}

		/// <summary>
		/// Only the root path "/" gets the supplied type; every nested path gets null, so
		/// ObjectHelper's handling of a null answer decides those.
		/// </summary>
		public static object DeserializeJsonToOjbect( string json, Type type )
		{
			return DeserializeJsonToOjbect( json, ( version, path, data ) =>
			{
				return path == "/" ? type : null;
			} );
		}
			
		/// <summary>
		/// The text is first turned into plain dictionaries and lists, and only then passed to
		/// ObjectHelper with the resolver.
		/// </summary>
		public static object DeserializeJsonToOjbect( string json, ObjectTypeResolverDelegate objectTypeResolver )
		{
			return ObjectHelper.DeserializeObject( DeserializeJson( json ), objectTypeResolver ); ;
		}

		public static object DeserializeJson(string json)
		{
			// For object or array text, Json.NET asked for object returns a JObject or JArray, and
			// the private overload walks it.
			return DeserializeJson( (JToken)JsonConvert.DeserializeObject<object>(json) );
		}

		/// <summary>
		/// Works recursively, one token at a time. For example, {"a":[1,"x"]} becomes a dictionary
		/// whose key "a" holds a list with the integer 1 (stored as long, as Json.NET does by
		/// default) and the string "x".
		/// </summary>
		static object DeserializeJson( JToken token )
		{
			if( token == null )
				return null;
			if( token is JObject )
			{
				JObject jObj = token as JObject;
				// Keys compare ignoring case, so an object holding both "Name" and "name" makes
				// Add throw ArgumentException on the second key.
				Dictionary<string, object> dict = new Dictionary<string, object>( StringComparer.OrdinalIgnoreCase );
				foreach( var jProp in jObj.Properties() )
				{
					dict.Add( jProp.Name, DeserializeJson( jProp.Value ) );
				}
				return dict;
			}
			// Array elements are converted in order, so list indexes match the JSON positions.
			if( token is JArray )
			{
				JArray jArr = token as JArray;
				List<object> arr = new List<object>();
				for( int i = 0; i < jArr.Count; i++ )
				{
					arr.Add( DeserializeJson( jArr[i] ) );
				}
				return arr;
			}
			// JValue covers strings, numbers, booleans, dates and JSON null; for JSON null, Value
			// is null.
			if( token is JValue )
			{
				JValue jVal = token as JValue;
				return jVal.Value;
			}
			// Reached only by tokens that are neither a container nor a value, such as
			// JConstructor.
			throw new NotSupportedException( "JSON token of type " + token.GetType().Name + " not supported." );
		}
	}
}
