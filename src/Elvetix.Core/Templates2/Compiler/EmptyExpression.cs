/*
 * Expression node that reports ExpressionType.Constant with type void and declares no members.
 */
using System.Linq.Expressions;

namespace Elvetix.Core.Templates2.Compiler
{
    class EmptyExpression : Expression
    {
        public EmptyExpression()
            : base(ExpressionType.Constant, typeof(void))
        {
        }
        

        
    }

}
