/*
 * Declares an empty public class with no members.
 */
namespace Elvetix.Desktop.Core
{
    public class Placeholder
    {
    }
}
