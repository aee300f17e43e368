/*
 * Helper call node that carries a body and an inversion expression alongside the helper name and
 * arguments. It passes the Block template type, cast to ExpressionType, to the protected
 * HelperExpression constructor, so the node reports that kind with type void.
 */
using System.Collections.Generic;
using System.Linq.Expressions;
using JetBrains.Annotations;

namespace Elvetix.Core.Templates2.Compiler
{
    class BlockHelperExpression : HelperExpression
    {
        private readonly Expression _body;
        private readonly Expression _inversion;

        public BlockHelperExpression([NotNull] string helperName, IEnumerable<Expression> arguments, Expression body, Expression inversion)
        : base(helperName, arguments, (ExpressionType)TemplateExpressionType.Block)
        {
            _body = body;
             _inversion = inversion;
        }

        public Expression Body
        {
            get { return _body; }
        }

        public Expression Inversion
        {
            get { return _inversion; }
        }
    }
}
