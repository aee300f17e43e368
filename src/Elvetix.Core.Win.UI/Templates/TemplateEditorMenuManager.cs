using System.Collections.Generic;

namespace Elvetix.Core.Win.UI.Templates
{
    /// <summary>
    /// The entries a template editor offers to insert (a caption and the template text it puts at
    /// the cursor), such as the fields and helpers of the data the template runs against.
    /// </summary>
    public class TemplateEditorMenuManager
    {
        public TemplateEditorMenuManager()
        {
            Items = new List<KeyValuePair<string, string>>();
        }

        public List<KeyValuePair<string, string>> Items { get; private set; }

        public void AddItem(string caption, string templateText)
        {
            Items.Add(new KeyValuePair<string, string>(caption, templateText));
        }
    }
}
