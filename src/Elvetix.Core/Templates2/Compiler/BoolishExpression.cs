/*
 * Wraps a condition expression in a template node tagged Boolish whose Type is bool; the condition
 * is stored as given and exposed through GetCondition.
 */
using System.Linq.Expressions;
using JetBrains.Annotations;

namespace Elvetix.Core.Templates2.Compiler
{
    class BoolishExpression : TemplateExpression
    {
        private readonly System.Linq.Expressions.Expression _condition;

        public BoolishExpression([NotNull] Expression condition)
            : base((ExpressionType)TemplateExpressionType.Boolish, typeof(bool))
        {
            _condition = condition;
        }

        public System.Linq.Expressions.Expression GetCondition
        {
            get { return _condition; }
        }
    }
}
