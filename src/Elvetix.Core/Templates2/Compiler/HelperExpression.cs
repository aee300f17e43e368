/*
 * Template node naming a helper and the argument expressions passed to it, typed void. The public
 * constructors tag it Helper. The protected (name, arguments, nodeType) constructor lets
 * subclasses such as BlockHelperExpression choose their own kind.
 */
using System;
using System.Collections.Generic;
using System.Linq;
using System.Linq.Expressions;
using JetBrains.Annotations;

namespace Elvetix.Core.Templates2.Compiler
{
    class HelperExpression : TemplateExpression
    {
        private readonly IEnumerable<Expression> _arguments;
        private readonly string _helperName;

        /// <summary>
        /// Chains through the name-only constructor, which sets empty arguments, then replaces them
        /// with the given sequence; the sequence reference is stored as is.
        /// </summary>
        public HelperExpression(string helperName, IEnumerable<Expression> arguments)
            :this(helperName)
        {
            _arguments = arguments;
        }

        public HelperExpression(string helperName)
            : this(helperName, Enumerable.Empty<Expression>(), (ExpressionType)TemplateExpressionType.Helper)
        {
            _helperName = helperName;
            _arguments = Enumerable.Empty<Expression>();
        }

        protected HelperExpression(string helperName, IEnumerable<Expression> arguments, ExpressionType nodeType)
            : base(nodeType, typeof(void))
        {
            _helperName = helperName;
            _arguments = arguments;
        }

        protected HelperExpression(ExpressionType expressionType, Type type)
            : base((ExpressionType)TemplateExpressionType.Helper, typeof(void))
        {
        }

        [NotNull]
        public string HelperName
        {
            get { return _helperName; }
        }

        [NotNull]
        public IEnumerable<Expression> Arguments
        {
            get { return _arguments; }
        }
    }
}
