/*
 * Converts attribute-marked objects to and from plain structures: SerializeObject turns an object
 * into a case-insensitive sorted dictionary of names to values, recursing into child objects and
 * lists, while strings, numbers, enums, byte arrays and dictionaries become scalar or string
 * forms. Only classes with SerializableObjectAttribute and properties with
 * SerializablePropertyAttribute take part, and an attribute name, when set, replaces the type or
 * property name. SetObjectProperties writes such a structure back onto an existing object, asking
 * an ObjectTypeResolverDelegate which type to create for nested dictionaries and passing it a
 * slash path such as /Child/. CopyObject chains the two into a deep copy.
 */
using System;
using System.Collections;
using System.Collections.Generic;
using System.Reflection;
using Elvetix.Core.Utilities;

#pragma warning disable 1591

namespace Elvetix.Core.ObjectSerializer
{
    public static class ObjectHelper
    {
        /// <summary>
        /// Reserved keys written into a serialized dictionary for the type name and the version.
        /// </summary>
        public const string PROPERTY_META_NAME = ".name";
        public const string PROPERTY_META_VERSION = ".version";


        /// <summary>
        /// Inherited attributes count, so a subclass of a marked class is itself serializable;
        /// returns null for an unmarked type.
        /// </summary>
        public static SerializableObjectAttribute GetObjectAttribute(Type type)
        {
            var attr = (SerializableObjectAttribute[]) type.GetCustomAttributes(typeof (SerializableObjectAttribute), true);

            if (attr != null && attr.Length != 0)
                return attr[0]; // stack only has one attribute
            else
                return null;
        }

        /// <summary>
        /// Returns the first type in sequence order whose attribute name or CLR type name equals
        /// name, ignoring case; either match is enough, so an attribute name does not hide the type
        /// name. Null when nothing matches.
        /// </summary>
        public static Type GetSerializableObject(IEnumerable<Type> types, string name)
        {
            foreach (var type in types)
            {
                var attr = GetObjectAttribute(type);

                if (attr != null)
                {
                    if (string.Equals(attr.Name, name, StringComparison.OrdinalIgnoreCase))
                        return type;
                }

                if(string.Equals(type.Name, name, StringComparison.OrdinalIgnoreCase))
                    return type;

            }

            return null;
        }

        /// <summary>
        /// Matches a serialized key to a property the way SerializeObject names it: the attribute
        /// name, or the property name when that is empty, compared without case. The property map
        /// is rebuilt on each call.
        /// </summary>
        private static PropertyInfo GetSerializableProperty(Type type, string name)
        {
            var props = GetSerializableProperties(type);

            foreach (var pair in props)
            {
                string _name = pair.Value.Name;
                if (String.IsNullOrEmpty(_name))
                    _name = pair.Key.Name;

                if (String.Equals(name, _name, StringComparison.OrdinalIgnoreCase))
                    return pair.Key;
            }

            return null;
        }

        /// <summary>
        /// Takes the public properties from GetProperties() and keeps the first
        /// SerializablePropertyAttribute of each marked one; unmarked properties are ignored.
        /// </summary>
        private static Dictionary<PropertyInfo, SerializablePropertyAttribute> GetSerializableProperties(Type type)
        {
            var hshProperties = new Dictionary<PropertyInfo, SerializablePropertyAttribute>();

            var props = type.GetProperties();

            foreach (var p in props)
            {
                var attrs = (SerializablePropertyAttribute[]) p.GetCustomAttributes(typeof (SerializablePropertyAttribute), true);

                if (attrs != null && attrs.Length != 0)
                {
                    hshProperties.Add(p, attrs[0]);
                }
            }

            return hshProperties;
        }

        public static object SerializeObject(object obj)
        {
            return SerializeObject(obj, new SerializeOptions());
        }

        public static object SerializeObject(object obj, SerializeOptions options)
        {
            return SerializeObject(obj, options, false);
        }

        public static object SerializeObject(object obj, SerializeOptions options, bool serializeObjectName)
        {
            // The type checks run in order and the first hit wins: strings and bools pass through,
            // enums become their name, byte arrays become Base64, types accepted by
            // Convert2.IsNumericType pass through, ICustomSerializer objects return their own
            // form, and dictionaries become a JSON string via Newtonsoft.Json.
            if(obj == null)
                return null;

            var type = obj.GetType();

            if(obj is string)
                return obj;

            if(obj is bool)
                return obj;

            if (type.IsEnum)
                return obj.ToString();

            if(obj is byte[])
                return Convert.ToBase64String((byte[]) obj); // convert to a string

            if(Convert2.IsNumericType(type))
                return obj;

            if(TypeEx.IsNullableType(type))
                return obj.GetType().GetProperty("Value").GetValue(obj, null);

            if(obj is ICustomSerializer)
                return ((ICustomSerializer)obj).Serialize();

            if (obj is IDictionary)
                return Newtonsoft.Json.JsonConvert.SerializeObject(obj);

            // Lists and arrays become a List<object> of serialized items; with IgnoreNulls null
            // items are dropped, otherwise they stay as null entries.
            if((obj is IList) || (obj.GetType().IsArray))
            {
                // serialize the list
                var list = new List<object>();

                var objElementType = GetElementType(obj.GetType());
                if(objElementType == null)
                    throw new NotSupportedException("Could not identify the element type for " + obj.GetType().ToString());
                                
                foreach(var item in (IEnumerable) obj)
                {
                    if (!options.IgnoreNulls || item != null)
                    {
                        // Never serialize the type if it is the same TYPE since we can just infer so later
                        if (item != null)
                        {
                            // An item of exactly the element type gets no .name entry unless the
                            // options ask for it, while any other runtime type gets one; in a
                            // List<Shape> holding a Circle, the Circle is written with .name.
                            if (objElementType.Equals(item.GetType()) && options.SerializeObjectName == false)
                                serializeObjectName = false;
                            else
                                serializeObjectName = true;
                        }

                        // recursively serialize all properties
                        var value = SerializeObject(item, options, serializeObjectName);

                        list.Add(value);
                    }   
                }

                return list;
            }

            // look for the serializable attribute, this is a MUST
            var attObject = GetObjectAttribute(type);
            // Anything reaching here must be a marked class; other objects throw
            // NotSupportedException.
            if(attObject == null)
                throw new NotSupportedException("Object of type: " + type.FullName + " is must be decorated with attribute 'SerializableObjectAttribute'");
            
            // look for each decorated property we can serialize
            var serializedProperties = new SortedDictionary<string, object>(StringComparer.OrdinalIgnoreCase);

            // step 1: get all the properties that have attributes
            var hshSerializableProperties = GetSerializableProperties(type);

            // The .name entry uses the attribute name, else the CLR type name.
            if(serializeObjectName || options.SerializeObjectName)
            {
                // inject the meta-information...name, version
                string name = GetObjectAttribute(type).Name;
                if(String.IsNullOrEmpty(name))
                    name = type.Name;

                serializedProperties.Add(PROPERTY_META_NAME, name);
            }

            // only save the version information if a real version was supplied
            if(attObject.Version > 0)
                serializedProperties.Add(PROPERTY_META_VERSION, attObject.Version);

            // step 2: ok now cycle though all attributes, use their name as the key, serialize the child and assign the output to the hash
            foreach (var pair in hshSerializableProperties)
            {
                var prop = pair.Key;
                var attrProp = pair.Value;

                // get the value for this object
                var objValue = prop.GetValue(obj, null);

                // With IgnoreNulls a null property is left out entirely; otherwise it is stored
                // under its name as null.
                if(!options.IgnoreNulls || objValue != null)
                {
                    // get the name
                    string name = attrProp.Name;
                    if (String.IsNullOrEmpty(name))
                        name = prop.Name;

                    // get the type
                    var propType = prop.PropertyType;

                    // Never serialize the type if it is the same TYPE since we can just infer so later
                    if (objValue == null)
                        serializeObjectName = false;
                    else if (propType.Equals(objValue.GetType()) && !options.SerializeObjectName)
                        serializeObjectName = false;
                    else
                        serializeObjectName = true;


                    // recursively serialize all properties
                    var value = SerializeObject(objValue, options, serializeObjectName);

                    // inject into the hash
                    serializedProperties.Add(name, value);
                }                
            }

            return serializedProperties;
        }

        /// <summary>
        /// Arrays give their element type; other IEnumerable types give their first generic
        /// argument, or object when not generic, so List&lt;int&gt; gives int and ArrayList gives
        /// object. Non-enumerable types give null.
        /// </summary>
        static Type GetElementType(Type type)
        {
            Type retType = null;

            // Type is Array
            // short-circuit if you expect lots of arrays 
            if( type.IsArray )
                retType = type.GetElementType();
            // Type is IEnumerable<T>;
            else if (typeof(IEnumerable).IsAssignableFrom(type))
            {
                var generics = type.GetGenericArguments();

                if (generics.Length == 0)
                    retType = typeof(object);
                else
                    retType = generics[0];
            }

            return retType;
        }

        public static object DeserializeObject(object properties, ObjectTypeResolverDelegate resolveObject)
        {
            return DeserializeObject("/", properties, resolveObject);
        }

        /// <summary>
        /// A string-keyed dictionary becomes an instance of the type the resolver returns for the
        /// path, which needs a parameterless constructor; a list becomes a List&lt;object&gt;; any
        /// other value is returned as is. The new instance is then filled by SetObjectProperties.
        /// </summary>
        static object DeserializeObject(string path, object properties, ObjectTypeResolverDelegate resolveObject)
        {            
            object retObj = null;

            if(properties is IDictionary<string,object>)
            {
                var tmpDict = (IDictionary<string,object>) properties;

                // get the type for this          
                Type objType = resolveObject((int) DeserializeFlags.None, path, tmpDict);

                retObj = Activator.CreateInstance(objType);
            }
            else if(properties is IList<object>)
            {
                retObj = new List<object>();
            }
            else
                return properties; // simple value

            SetObjectProperties(retObj, properties, resolveObject);

            return retObj;
        }

        public static void SetObjectProperties(object destination, object properties, ObjectTypeResolverDelegate resolveObject)
        {
            SetObjectProperties("/", destination, properties, resolveObject);
        }

        static void SetObjectProperties(string path, object destination, object properties, ObjectTypeResolverDelegate resolveObject)
        {
            if(destination == null)
                throw new ArgumentNullException("obj");

            // A null structure leaves the destination unchanged.
            if(properties == null)
            {
                destination = null;
                return;
            }

            // List destinations get one Add per item: dictionary items become new instances of the
            // resolver's type for the current path and are filled recursively, other items are
            // added as they are. Items are appended, so existing contents stay.
            if (destination is IList)
            {
                if (!(properties is IList))
                    throw new NotSupportedException("The object types do NOT match");

                foreach (var item in (IList) properties)
                {
                    object add;

                    if (item is IDictionary)
                    {
                        var idict = (IDictionary<string,object>) item;

                        // ask for the custom type through the callback
                        Type type = resolveObject((int)DeserializeFlags.None, path, idict);

                        // deserialize the child object
                        add = Activator.CreateInstance(type);
                        SetObjectProperties(path, add, item, resolveObject);
                    }
                    else
                        add = item;

                    ((IList) destination).Add(add);
                }
            }
            else
            {
                // this is a object, we just want to set the properties
                if(!(properties is IDictionary))
                    throw new NotSupportedException("We expected an IDictionary here.");

                // Keys without a matching marked property are skipped, so entries such as .name
                // and .version have no effect here.
                var dictProperties = (IDictionary<string,object>) properties;

                foreach(var pair in dictProperties)
                {
                    var strKey = pair.Key;
                    var objValue = pair.Value;

                    // try to find a matching member to strKey
                    // loop all properties > look for decorated attribute > match?

                    var prop = GetSerializableProperty(destination.GetType(), strKey);

                    // ok try and set the property?!?!
                    if(prop != null)
                    {
                        var propType = prop.PropertyType;

                        // special case
                        // if this is a byte, it will be encoded in base64
                        if(propType.Equals(typeof(byte[])) && objValue != null)
                            objValue = Convert.FromBase64String((string) objValue);
                        // special case
                        // if this is a enum, it will be encoded as a string
                        else if(propType.IsEnum)
                            objValue = Enum.Parse(prop.PropertyType, (string) objValue, true);

                        // ask for the custom type through the callback
                        if(propType.IsAbstract && objValue is IDictionary<string,object>)
                            propType = resolveObject((int) DeserializeFlags.None, path + strKey + "/", (IDictionary<string,object>) objValue);

                        // List properties are filled in place: the property must already hold a
                        // list, and the serialized items are appended to it rather than replacing
                        // it; byte arrays are excluded because they also implement IList.
                        if(typeof(IList).IsAssignableFrom(propType) && !propType.Equals(typeof(byte[]))) // then look for create + add (for mapping)
                        {
                            // set each member into the list
                            var destList = (IList) prop.GetValue(destination, null);
                            SetObjectProperties(path + strKey + "/", destList, objValue, resolveObject);
                        }
                        else
                        {
                            object value = null;

                            // ICustomSerializer types are created fresh and handed the raw value
                            // to decode.
                            if (TypeEx.ImplementsInterface(propType, typeof(ICustomSerializer)))
                            {
                                value = Activator.CreateInstance(propType);
                                ((ICustomSerializer)value).Deserialize((int)DeserializeFlags.None, objValue);
                                prop.SetValue(destination, value, null);
                            }
                            else
                            {
                                var subobject = GetObjectAttribute(propType);
                                // A marked class with a non-null value is built and filled
                                // recursively; everything else, including null and plain values,
                                // is assigned directly, so the value must fit the property type.
                                if (propType.IsClass && subobject != null && objValue != null)
                                {
                                    // create this type
                                    value = Activator.CreateInstance(propType);

                                    // deserialize
                                    SetObjectProperties(path + strKey + "/", value, objValue, resolveObject);
                                    prop.SetValue(destination, value, null);
                                }
                                else
                                {
                                    // try to set the actual value
                                    prop.SetValue(destination, objValue, null);
                                }
                            }
                        }
                    }
                }
            }

            return;
        }

        /// <summary>
        /// Deep-copies by serializing to a structure and writing it onto a new instance of the same
        /// runtime type, which needs a parameterless constructor. The resolver passed is null, so
        /// the value must contain nothing that asks for type resolution, such as dictionaries
        /// inside lists or under abstract properties.
        /// </summary>
        public static object CopyObject(object value)
        {
            // copy = deserialize(serialize(value, "/"), "/")
            if(value == null)
                return value;

            var serialized = SerializeObject(value);

            var destination = Activator.CreateInstance(value.GetType());
            SetObjectProperties(destination, serialized, null);

            return destination;
        }
    }
}
