/*
 * Stores the TemplateConfiguration given at construction; nothing else in the class reads it.
 */
namespace Elvetix.Core.Templates2.Compiler
{
    class ExpressionBuilder
    {
        private TemplateConfiguration _configuration;

        public ExpressionBuilder(TemplateConfiguration configuration)
        {
            _configuration = configuration;
        }
    }
}
