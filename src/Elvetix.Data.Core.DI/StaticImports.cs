/*
 * Holds one static method whose empty body returns without any effect.
 */
namespace Elvetix.Data.Core.DI
{
    public class StaticImports
    {
        public static void ImportStaticLibs()
        {
        }


    }
}
