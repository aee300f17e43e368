/*
 * Attribute that tags a task condition class with a lookup key and a display name, both fixed at
 * construction.
 */
namespace Elvetix.Core.Tasks.Conditions
{
    public class TaskConditionAttribute : System.Attribute
    {
        public TaskConditionAttribute(string key, string name)
        {
            Key = key;
            Name = name;
        }

        public string Key { get; private set; }
        public string Name { get; private set; }
    }
}
