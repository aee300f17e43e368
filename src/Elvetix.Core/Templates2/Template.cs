/*
 * Declares the public sealed Template class, which has no members.
 */
using JetBrains.Annotations;

namespace Elvetix.Core.Templates2
{
    public sealed class Template
    {
    }

}
