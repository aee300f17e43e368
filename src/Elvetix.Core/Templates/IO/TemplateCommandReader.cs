/*
 * Declares a reader with only an empty constructor, and a token pairing a CommandType with a
 * string Value.
 */
namespace Elvetix.Core.Templates.IO
{
    public class TemplateCommandReader
    {
        public TemplateCommandReader()
        {
            
        }
    }

    public class CommandToken
    {
        public CommandType CommandType { get; private set; }


        public string Value { get; set; }
        
    }
}
