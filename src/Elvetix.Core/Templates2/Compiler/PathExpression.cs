/*
 * Template node tagged Path and typed object that stores a path string, exposed unchanged through
 * GetPath.
 */
using System.IO;
using System.Linq.Expressions;

namespace Elvetix.Core.Templates2.Compiler
{
    class PathExpression : TemplateExpression
    {
        public PathExpression(string path)
            : base((ExpressionType)TemplateExpressionType.Path, typeof(object))
        {
            _path = path;
        }

        private readonly string _path;

        public string GetPath{
            get { return _path; }
        }


    }
}
