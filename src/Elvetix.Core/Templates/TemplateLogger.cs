/*
 * Collects logged text in memory: Write appends to a StringWriter, ToString returns everything
 * written since the last Clear, and Clear disposes that writer and starts a new one.
 */
using System.IO;

namespace Elvetix.Core.Templates
{
    public class TemplateLogger: ITemplateLogger
    {

        public TemplateLogger() {
            _sw = new StringWriter();
        }

        public void Write(string text)
        {
            _sw.Write(text);
        }

        public void Clear() {
            _sw.Close();
            _sw.Dispose();
            _sw = new StringWriter();
        }

        public override string ToString()
        {
            return _sw.ToString();
        }
        StringWriter _sw;
    }


}
