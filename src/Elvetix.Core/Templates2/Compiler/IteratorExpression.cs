/*
 * Template node tagged Iterator and typed void that holds three expressions: a sequence, a
 * template and an optional ifEmpty. The two-argument constructor chains to the three-argument one
 * with null, so IfEmpty is null unless supplied. All three are fixed at construction and only
 * exposed through getters.
 */
using System.Linq.Expressions;
using JetBrains.Annotations;

namespace Elvetix.Core.Templates2.Compiler
{
    class IteratorExpression : TemplateExpression
    {
        private readonly System.Linq.Expressions.Expression _sequence;
        private readonly System.Linq.Expressions.Expression _template;
        private readonly System.Linq.Expressions.Expression _ifEmpty;

        public IteratorExpression([NotNull] System.Linq.Expressions.Expression sequence, [NotNull] System.Linq.Expressions.Expression template)
        : this(sequence, template, null)
        {
        }

        public IteratorExpression([NotNull] System.Linq.Expressions.Expression sequence, [NotNull] System.Linq.Expressions.Expression template, System.Linq.Expressions.Expression ifEmpty)
        : base((ExpressionType)TemplateExpressionType.Iterator, typeof(void))
        {
            _sequence = sequence;
            _template = template;
            _ifEmpty = ifEmpty;
        }

        public System.Linq.Expressions.Expression Sequence
        {
            get { return _sequence; }
        }

        public System.Linq.Expressions.Expression Template
        {
            get { return _template; }
        }

        public System.Linq.Expressions.Expression IfEmpty
        {
            get { return _ifEmpty; }
        }
    }
}
