/*
 * Builds IExpression objects by reflection, from an assembly file or by type name alone, and
 * unwraps the handle before returning it. Deriving from MarshalByRefObject lets code in another
 * AppDomain call the factory through a proxy.
 */
using System;
using System.Threading.Tasks;

namespace RemoteLoader
{
    public interface IExpression
    {
        object Execute();
    }

    public class RemoteLoaderFactory : MarshalByRefObject
    {
        /// <summary>
        /// Only public instance constructors are matched, and constructArgs picks the overload.
        /// </summary>
        const System.Reflection.BindingFlags bfi = System.Reflection.BindingFlags.CreateInstance | System.Reflection.BindingFlags.Instance | System.Reflection.BindingFlags.Public;
        public RemoteLoaderFactory()
        {
        }
        public IExpression Create(String assemblyFile, String typeName, Object[] constructArgs)
        {
            // The cast throws InvalidCastException if the type does not implement IExpression.
            return (IExpression)Activator.CreateInstanceFrom(assemblyFile, typeName, false, bfi, null, constructArgs, null, null, null).Unwrap();
        }

        public IExpression Create(String typeName, Object[] constructArgs)
        {
            // A null assembly name makes Activator look in the executing assembly.
            return (IExpression)Activator.CreateInstance(null, typeName, false, bfi, null, constructArgs, null, null, null).Unwrap();
        }
    }
}
