/*
 * Template node tagged HashParameters and typed object that carries a name-to-value dictionary;
 * the public setter lets callers replace it after construction.
 */
using System.Collections.Generic;
using System.Linq.Expressions;

namespace Elvetix.Core.Templates2.Compiler
{
    class HashParametersExpression : TemplateExpression
    {
        public HashParametersExpression(Dictionary<string, object> parameters)
            : base((ExpressionType)TemplateExpressionType.HashParameters, typeof(object))
        {
            Parameters = parameters;
        }

        public Dictionary<string, object> Parameters { get; set; }
    }
}
