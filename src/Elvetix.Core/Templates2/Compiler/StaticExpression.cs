/*
 * Template node tagged Static and typed void that holds a fixed string, readable through Value and
 * unchanged after construction.
 */
using System.Linq.Expressions;
using JetBrains.Annotations;

namespace Elvetix.Core.Templates2.Compiler
{
    class StaticExpression : TemplateExpression
    {
        private readonly string _value;
        
        public StaticExpression(string value) 
            : base((ExpressionType)TemplateExpressionType.Static, typeof(void))
        {
            _value = value;
        }

        public string Value
        {
            get { return _value; }
        }
    }


}
