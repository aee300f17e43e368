/*
 * Tokenizer subclass that only forwards the template source to its base constructor.
 */
using Elvetix.Core.Lang.Lexer;

namespace Elvetix.Core.Templates.IO
{
    public class TemplateTokenizer : Tokenizer
    {
        public TemplateTokenizer(string source) : base(source)
        {

        }
        

    }
}
