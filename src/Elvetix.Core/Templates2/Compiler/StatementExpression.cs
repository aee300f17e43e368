/*
 * Template node tagged Statement and typed void that wraps a body expression with three flags,
 * IsEscaped, TrimBefore and TrimAfter. All three are fixed at construction because their setters
 * are private.
 */
using System.Linq.Expressions;

namespace Elvetix.Core.Templates2.Compiler
{
    class StatementExpression : TemplateExpression
    {
        public StatementExpression(System.Linq.Expressions.Expression body, bool isEscaped, bool trimBefore, bool trimAfter): base((ExpressionType)TemplateExpressionType.Statement, typeof(void))
        {
            this.Body = body;
            this.IsEscaped = isEscaped;
            this.TrimBefore = trimBefore;
            this.TrimAfter = trimAfter;
        }

        public System.Linq.Expressions.Expression Body { get; private set; }

        public bool IsEscaped { get; private set; }

        public bool TrimBefore { get; private set; }

        public bool TrimAfter { get; private set; }
    }
}
