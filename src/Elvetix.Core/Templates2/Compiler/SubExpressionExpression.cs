/*
 * Template node tagged SubExpression whose Type is object, wrapping one inner expression stored at
 * construction and exposed through Expression.
 */
using System.Linq.Expressions;
using JetBrains.Annotations;

namespace Elvetix.Core.Templates2.Compiler
{
    class SubExpressionExpression : TemplateExpression
    {
        private readonly System.Linq.Expressions.Expression _expression;

        public SubExpressionExpression([NotNull] System.Linq.Expressions.Expression expression) 
            : base((ExpressionType)TemplateExpressionType.SubExpression, typeof(object))
        {
            _expression = expression;
        }

        public System.Linq.Expressions.Expression Expression
        {
            get { return _expression; }
        }

    }
}
