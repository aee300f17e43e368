/*
 * Template node holding a comment's text, tagged with the Comment kind and typed void.
 */
using System.Linq.Expressions;

namespace Elvetix.Core.Templates2.Compiler
{
    class CommentExpression : TemplateExpression
    {
        public CommentExpression(string value)
        : base((ExpressionType)TemplateExpressionType.Comment, typeof(void))
        {
            Value = value;
        }
        public string Value { get; private set; }
    }
}
