using System;
using System.Linq.Expressions;
using Elvetix.Core.Templates2.Encoders;

namespace Elvetix.Core.Templates2
{
    /// <summary>Turns text into its encoded form for the output (e.g. HTML).</summary>
    public interface ITextEncoder
    {
        string Encode(string value);
    }

    /// <summary>A value that is written as it is, without encoding.</summary>
    public interface ISafeString
    {
    }

    /// <summary>Maps a name used in a template to the member name of the object it reads.</summary>
    public interface IExpressionNameResolver
    {
        string ResolveExpressionName(object instance, string expressionName);
    }

    /// <summary>How templates are compiled: the encoder of the output and the name resolver.</summary>
    public class TemplateConfiguration
    {
        public TemplateConfiguration()
        {
            TextEncoder = new HtmlEncoder();
        }

        public ITextEncoder TextEncoder { get; set; }

        public IExpressionNameResolver ExpressionNameResolver { get; set; }
    }
}

namespace Elvetix.Core.Templates2.Compiler
{
    /// <summary>Node kinds of the template compiler, numbered after the framework's own.</summary>
    public enum TemplateExpressionType
    {
        Statement = 6000,
        Static,
        Path,
        Helper,
        Block,
        Boolish,
        Comment,
        HashParameters,
        Iterator,
        SubExpression
    }

    /// <summary>Base of the template compiler's own expression nodes.</summary>
    public abstract class TemplateExpression : Expression
    {
#pragma warning disable 618
        protected TemplateExpression(ExpressionType nodeType, Type type)
            : base(nodeType, type)
        {
        }
#pragma warning restore 618
    }
}
