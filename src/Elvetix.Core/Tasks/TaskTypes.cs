/*
 * Attributes give each task action class a key and display name. TaskHelper finds a class by that
 * key, and TaskActionPropertiesBase.ActionType reads the key back from the instance's own class.
 * Triggers are found instead by creating each concrete trigger class and comparing its
 * TriggerType. SimpleKeyValueSerializer stores an object's public read/write properties as an
 * escaped query string and restores them, and the enums name data kinds, comparisons and export
 * formats.
 */
using System;
using System.Collections;
using System.Collections.Generic;
using System.ComponentModel;
using System.Linq;
using System.Reflection;
using System.Runtime.Serialization;
using Elvetix.Core.Tasks.Actions;
using Elvetix.Core.Tasks.Triggers;

namespace Elvetix.Core.Tasks
{
    /// <summary>Kinds of data an action takes in or gives out.</summary>
    public enum ActionDataTypes
    {
        None = 0,
        Any,
        String,
        Number,
        DataTable,
        File
    }

    public enum CompareCondition
    {
        [Description("=")] Equal,
        [Description("<>")] NotEqual,
        [Description(">")] GreaterThan,
        [Description("<")] LessThan
    }

    public enum FileLocationType
    {
        FileSystem = 0
    }

    public enum DataFileExportFormat
    {
        Csv,
        Csv_NoHeaders,
        Excel,
        Text
    }

    public enum ReportExportFormat
    {
        Pdf,
        PdfNoRecordNumbers,
        Rpt,
        Word,
        Excel
    }

    /// <summary>Names a task action class by its stored key and display name.</summary>
    [AttributeUsage(AttributeTargets.Class, AllowMultiple = false)]
    public class ZenneRixTaskActionAttribute : Attribute
    {
        /// <summary>
        /// Key is what stored JSON names the action by, and it is matched ignoring case when read
        /// back.
        /// </summary>
        public ZenneRixTaskActionAttribute(string key, string name)
        {
            Key = key;
            Name = name;
        }

        public string Key { get; private set; }
        public string Name { get; private set; }
        public string GroupName { get; set; }
        public string Description { get; set; }
        public ActionDataTypes[] SupportedInput { get; set; }
        public ActionDataTypes SupportedOutput { get; set; }
        public Configuration.Settings.CustomVersion CustomVersion { get; set; }
        public string DefaultOutputVarPrefix { get; set; }
    }

    [AttributeUsage(AttributeTargets.Property, AllowMultiple = false)]
    public class TaskPropertyAttribute : Attribute
    {
        /// <summary>
        /// Both shorter forms pass through to the full constructor with Required false; Required
        /// can still be set as a named argument.
        /// </summary>
        public TaskPropertyAttribute() : this(null, false) { }

        public TaskPropertyAttribute(string name) : this(name, false) { }

        public TaskPropertyAttribute(string name, bool required)
        {
            Name = name;
            Required = required;
        }

        public string Name { get; private set; }
        public bool Required { get; set; }
        public object DefaultValue { get; set; }
    }

    /// <summary>The property's text may hold template expressions.</summary>
    [AttributeUsage(AttributeTargets.Property, AllowMultiple = false)]
    public class SupportsTemplatesAttribute : Attribute
    {
    }

    /// <summary>Settings of one action of a server task.</summary>
    [Serializable]
    [DataContract]
    public abstract class TaskActionPropertiesBase
    {
        /// <summary>The variable the action's result is stored under.</summary>
        [DataMember]
        public string OutputVariable { get; set; }

        /// <summary>
        /// It is left out of the data contract because it is derived from the class rather than
        /// stored.
        /// </summary>
        [IgnoreDataMember]
        public string ActionType
        {
            get { return TaskHelper.GetActionAttribute(GetType()).Key; }
        }

        /// <summary>
        /// The base rule accepts any settings and gives no message; a subclass can override it to
        /// check its settings against the actions that run before it.
        /// </summary>
        public virtual bool Validate(TaskActionPropertiesBase[] priorActions, out string message)
        {
            message = null;
            return true;
        }
    }

    /// <summary>A value that stores itself as one string.</summary>
    public interface ISerialize
    {
        string Serialize();
        void Deserialize(string serializedData);
    }

    public static class TaskHelper
    {
        public static ZenneRixTaskActionAttribute GetActionAttribute(Type type)
        {
            return SharedUtils.GetSingleAttribute<ZenneRixTaskActionAttribute>(type);
        }

        public static Type GetActionTypeByKey(string key)
        {
            // Every type in this assembly is scanned on each call; keys are compared ignoring
            // case, the first match is returned, and null is returned when nothing matches.
            return typeof(TaskHelper).Assembly.GetTypes().FirstOrDefault(t => GetActionAttribute(t) != null && String.Equals(GetActionAttribute(t).Key, key, StringComparison.OrdinalIgnoreCase));
        }

        public static Type GetTriggerTypeByKey(string key)
        {
            // An instance of each non-abstract trigger class is created just to read its
            // TriggerType, so each such class needs a public parameterless constructor; keys are
            // compared ignoring case, and null is returned when none match.
            return SharedUtils.GetAllTypesOf<TaskTriggerPropertiesBase>().Where(t => !t.IsAbstract)
                .FirstOrDefault(t => String.Equals(((TaskTriggerPropertiesBase)Activator.CreateInstance(t)).TriggerType, key, StringComparison.OrdinalIgnoreCase));
        }

        /// <summary>True when an earlier action writes a file into the named variable.</summary>
        public static bool HasFileOuputVar(TaskActionPropertiesBase[] priorActions, string variableName)
        {
            // Null prior actions give false, and only actions deriving from
            // FileOuptutActionPropertiesBase count, matched on OutputVariable ignoring case.
            return priorActions != null && priorActions.OfType<FileOuptutActionPropertiesBase>()
                .Any(a => String.Equals(a.OutputVariable, variableName, StringComparison.OrdinalIgnoreCase));
        }
    }

    /// <summary>
    /// Writes the public read/write properties of an object as "name=value" pairs joined by "&amp;",
    /// both escaped; a list property gives one pair per item.
    /// </summary>
    public static class SimpleKeyValueSerializer
    {
        private static IEnumerable<PropertyInfo> GetProperties(object obj)
        {
            // Indexers are excluded because they cannot be read without arguments, and read-only
            // or write-only properties are skipped so that every written pair can be set again.
            return obj.GetType().GetProperties(BindingFlags.Public | BindingFlags.Instance).Where(p => p.CanRead && p.CanWrite && p.GetIndexParameters().Length == 0);
        }

        public static string Serialize(object obj)
        {
            var pairs = new List<string>();
            foreach (var p in GetProperties(obj))
            {
                object value = p.GetValue(obj, null);
                if (value == null)
                    continue;
                // A string is itself enumerable as chars, so it is wrapped to stay one pair; other
                // enumerables give one pair per item. For example, Tags = ["a", "b"] and Name = "x
                // y" give Tags=a, Tags=b and Name=x%20y.
                IEnumerable items = (value is string) ? new[] { value } : (value as IEnumerable ?? new[] { value });
                foreach (object item in items)
                    pairs.Add(Uri.EscapeDataString(p.Name) + "=" + Uri.EscapeDataString(Convert.ToString(item)));
            }
            return String.Join("&", pairs);
        }

        public static void Deserialize(object obj, string serializedData)
        {
            // Null or empty input leaves the object unchanged.
            if (String.IsNullOrEmpty(serializedData))
                return;
            var props = GetProperties(obj).ToDictionary(p => p.Name);
            foreach (string pair in serializedData.Split('&'))
            {
                int eq = pair.IndexOf('=');
                PropertyInfo p;
                // Pairs without '=' and names that match no property are skipped without error.
                if (eq < 0 || !props.TryGetValue(Uri.UnescapeDataString(pair.Substring(0, eq)), out p))
                    continue;
                string text = Uri.UnescapeDataString(pair.Substring(eq + 1));
                // A nullable property converts the text to its underlying type; for example, an
                // int? property converts "5" as int.
                Type type = Nullable.GetUnderlyingType(p.PropertyType) ?? p.PropertyType;
                if (type != typeof(string) && typeof(IList).IsAssignableFrom(type))
                {
                    // List properties accumulate: each pair adds one item, and when the property
                    // is null a list is first made with its parameterless constructor; an existing
                    // list is appended to, not cleared.
                    var list = (IList)p.GetValue(obj, null);
                    if (list == null)
                    {
                        list = (IList)Activator.CreateInstance(type);
                        p.SetValue(obj, list, null);
                    }
                    // Each item is converted to the list's first generic argument, or kept as a
                    // string for a non-generic list.
                    list.Add(Convert.ChangeType(text, type.IsGenericType ? type.GetGenericArguments()[0] : typeof(string)));
                }
                else if (type.IsEnum)
                    p.SetValue(obj, Enum.Parse(type, text), null);
                else
                    p.SetValue(obj, Convert.ChangeType(text, type), null);
            }
        }
    }
}

namespace Elvetix.Core.Tasks.Triggers
{
    /// <summary>Settings of what starts a server task; TriggerType is the key stored as "$type".</summary>
    [Serializable]
    [DataContract]
    public abstract class TaskTriggerPropertiesBase
    {
        /// <summary>
        /// Each concrete trigger returns its key here, and GetTriggerTypeByKey reads it from a
        /// fresh instance.
        /// </summary>
        public abstract string TriggerType { get; }
    }
}

namespace Elvetix.Core.Global
{
    public enum EmailSendMode
    {
        SendImmediately = 0,
        Queue
    }
}

namespace Elvetix.Core.Email
{
    public enum EmailBodyType
    {
        Text = 0,
        Html
    }
}
