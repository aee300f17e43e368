/*
 * Keeps the TemplateConfiguration passed in, plus one static lambda built once for the type. That
 * lambda is an Action<TextWriter, object> whose body is TemplateExpression.Empty() and whose two
 * parameters, named p1 and p2, take a TextWriter and an object.
 */
using System;
using System.CodeDom.Compiler;
using System.IO;
using Microsoft.CSharp;


namespace Elvetix.Core.Templates2.Compiler
{
    class FunctionBuilder
    {
        private readonly TemplateConfiguration _configuration;

        public FunctionBuilder(TemplateConfiguration configuration)
        {
            _configuration = configuration;
        }


        private static readonly System.Linq.Expressions.Expression _emptyLambda =
            System.Linq.Expressions.Expression.Lambda<Action<TextWriter, object>>(TemplateExpression.Empty(),
                                        System.Linq.Expressions.Expression.Parameter(typeof(TextWriter), "p1"),
                                        System.Linq.Expressions.Expression.Parameter(typeof(object), "p2"));
        
    }
}
