using System;
using System.Collections.Generic;

namespace Elvetix.Core.ObjectSerializer
{
    /// <summary>Picks the class to build for the serialized object found at a path.</summary>
    public interface IObjectTypeResolver
    {
        Type GetObjectType(int version, string path, IDictionary<string, object> data);
    }

    public delegate Type ObjectTypeResolverDelegate(int version, string path, IDictionary<string, object> data);

    /// <summary>An object that writes and reads its own stored form.</summary>
    public interface ICustomSerializer
    {
        object Serialize();
        void Deserialize(int version, object data);
    }

    [Flags]
    public enum DeserializeFlags
    {
        None = 0
    }
}
