using System;
using System.Collections;
using System.Collections.Generic;
using System.Linq;
using System.Text.RegularExpressions;
using Elvetix.Core.AdvancedRelationships.ActionType.Conditions;
using Newtonsoft.Json;

namespace Elvetix.Core.AdvancedRelationships.ActionType
{
    /// <summary>
    /// One action of an advanced relationship. Its settings are the five Misc strings of its row;
    /// the tokens it produces are kept per action and seen by itself and the actions after it.
    /// </summary>
    public abstract class AdvRelAction
    {
        private readonly Dictionary<string, string> _tokens = new Dictionary<string, string>(StringComparer.OrdinalIgnoreCase);
        protected string[] _tokenNames;

        public int? ID { get; set; }
        public int Priority { get; set; }
        public string Misc1 { get; set; }
        public string Misc2 { get; set; }
        public string Misc3 { get; set; }
        public string Misc4 { get; set; }
        public string Misc5 { get; set; }
        public ActionCondition Condition { get; set; }
        public AdvRelActionList ActionList { get; internal set; }

        private AdvRelsActionType? _actionType;

        /// <summary>The type the action was created as, else the one its class is marked with.</summary>
        public AdvRelsActionType ActionType
        {
            get { return _actionType ?? AdvRelHelper.GetActionAttribute(GetType()).ActionType; }
        }

        /// <summary>Names of the tokens this action sets.</summary>
        public virtual string[] TokenNames
        {
            get { return _tokens.Keys.ToArray(); }
        }

        public virtual void ClearTokens()
        {
            _tokens.Clear();
        }

        public void AddTokenValue(string tokenName, string value)
        {
            _tokens[tokenName] = value;
        }

        internal Dictionary<string, string> Tokens
        {
            get { return _tokens; }
        }

        /// <summary>
        /// The relationship's global and source tokens, then the tokens of every action up to and
        /// including this one; a later action overrides an earlier token of the same name.
        /// </summary>
        public Dictionary<string, string> GetTokensInScope()
        {
            var scope = new Dictionary<string, string>(StringComparer.OrdinalIgnoreCase);
            AdvancedRelationship rel = ActionList == null ? null : ActionList.Owner;
            if (rel != null)
            {
                AdvancedRelationship.AddTokens(scope, rel.GlobalTokenValues);
                var sourceTokens = rel.GetSourceTokens();
                if (sourceTokens != null)
                    AdvancedRelationship.AddTokens(scope, sourceTokens);
            }
            if (ActionList != null)
            {
                foreach (AdvRelAction action in ActionList)
                {
                    AdvancedRelationship.AddTokens(scope, action.Tokens);
                    if (action == this)
                        break;
                }
            }
            else
            {
                AdvancedRelationship.AddTokens(scope, _tokens);
            }
            return scope;
        }

        public string ReplaceTokens(string tokenizedString, bool clearUnknownTokens)
        {
            return ReplaceTokens(tokenizedString, clearUnknownTokens, GetTokensInScope());
        }

        /// <summary>
        /// Replaces each ${name} with its value; a token without a value becomes empty when
        /// clearUnknownTokens is set and stays as written otherwise.
        /// </summary>
        public string ReplaceTokens(string tokenizedString, bool clearUnknownTokens, Dictionary<string, string> tokens)
        {
            if (tokenizedString == null)
                return null;

            return Regex.Replace(tokenizedString, @"\$\{(?<name>.+?)\}", m =>
            {
                string value;
                if (tokens != null && tokens.TryGetValue(m.Groups["name"].Value, out value))
                    return value ?? String.Empty;
                return clearUnknownTokens ? String.Empty : m.Value;
            });
        }

        /// <summary>
        /// Builds the action class whose AdvRelActionAttribute names the action type. A defined type
        /// with no class of its own is one the server carries out: it becomes a ServerSideAction.
        /// Null for a number that is no action type.
        /// </summary>
        public static AdvRelAction CreateAction(int priority, AdvRelsActionType actionType, string misc1, string misc2, string misc3, string misc4, string misc5, string condition)
        {
            Type type = AdvRelHelper.GetAllAdvRelActions().FirstOrDefault(t => !t.IsAbstract && AdvRelHelper.GetActionAttribute(t) != null && AdvRelHelper.GetActionAttribute(t).ActionType == actionType);
            if (type == null && Enum.IsDefined(typeof(AdvRelsActionType), actionType))
                type = typeof(ServerSideAction);
            if (type == null)
                return null;

            var action = (AdvRelAction)Activator.CreateInstance(type);
            action._actionType = actionType;
            action.Priority = priority;
            action.Misc1 = misc1;
            action.Misc2 = misc2;
            action.Misc3 = misc3;
            action.Misc4 = misc4;
            action.Misc5 = misc5;
            action.Condition = ActionCondition.Create(condition);
            if (action.Condition != null)
                action.Condition.Owner = action;
            return action;
        }
    }

    /// <summary>
    /// An action the server carries out (ProcessServerSideAdvRelAction with the tokens in scope);
    /// the desktop only holds its settings and takes the tokens of the result.
    /// </summary>
    public class ServerSideAction : AdvRelAction
    {
    }

    /// <summary>
    /// An action whose settings are named string properties kept as a JSON object in Misc1.
    /// </summary>
    public abstract class AdvRelActionJson : AdvRelAction
    {
        private Dictionary<string, string> GetProperties()
        {
            if (String.IsNullOrEmpty(Misc1))
                return new Dictionary<string, string>();
            return JsonConvert.DeserializeObject<Dictionary<string, string>>(Misc1) ?? new Dictionary<string, string>();
        }

        public string GetProperty(string key, string defaultValue = null)
        {
            string value;
            return GetProperties().TryGetValue(key, out value) ? value : defaultValue;
        }

        public void SetProperty(string key, string value)
        {
            var properties = GetProperties();
            properties[key] = value;
            Misc1 = JsonConvert.SerializeObject(properties);
        }
    }

    [AttributeUsage(AttributeTargets.Class, AllowMultiple = false)]
    public class AdvRelActionAttribute : Attribute
    {
        public AdvRelActionAttribute(AdvRelsActionType actionType, string name, string description)
        {
            ActionType = actionType;
            Name = name;
            Description = description;
            Group = AdvRelActionGroups.Default;
        }

        public AdvRelsActionType ActionType { get; private set; }
        public string Name { get; private set; }
        public string Description { get; private set; }
        public string Group { get; set; }
        /// <summary>The action has no settings to edit.</summary>
        public bool NoUi { get; set; }
    }

    /// <summary>
    /// The actions of one relationship, kept in order of Priority (equal priorities in the order
    /// added).
    /// </summary>
    public class AdvRelActionList : IList<AdvRelAction>
    {
        private readonly List<AdvRelAction> _actions = new List<AdvRelAction>();

        public AdvRelActionList(AdvancedRelationship owner)
        {
            Owner = owner;
        }

        public AdvancedRelationship Owner { get; private set; }

        public string ReplaceTokens(AdvRelAction action, string tokenizedString)
        {
            return action.ReplaceTokens(tokenizedString, true);
        }

        public void ClearTokens()
        {
            foreach (var action in _actions)
                action.ClearTokens();
        }

        /// <summary>True when an action of type T comes after the given action.</summary>
        public bool IsActionAfter<T>(AdvRelAction action) where T : AdvRelAction
        {
            int index = _actions.IndexOf(action);
            return _actions.Skip(index + 1).Any(a => a is T);
        }

        public bool Contains<T>() where T : AdvRelAction
        {
            return _actions.Any(a => a is T);
        }

        public int IndexOf(AdvRelAction item) { return _actions.IndexOf(item); }

        public void Insert(int index, AdvRelAction item)
        {
            _actions.Insert(index, item);
            item.ActionList = this;
        }

        public void RemoveAt(int index) { _actions.RemoveAt(index); }

        public AdvRelAction this[int index]
        {
            get { return _actions[index]; }
            set { _actions[index] = value; value.ActionList = this; }
        }

        public void Add(AdvRelAction item)
        {
            int index = _actions.Count;
            while (index > 0 && _actions[index - 1].Priority > item.Priority)
                index--;
            Insert(index, item);
        }

        public void Clear() { _actions.Clear(); }
        public bool Contains(AdvRelAction item) { return _actions.Contains(item); }
        public void CopyTo(AdvRelAction[] array, int arrayIndex) { _actions.CopyTo(array, arrayIndex); }
        public int Count { get { return _actions.Count; } }
        public bool IsReadOnly { get { return false; } }
        public bool Remove(AdvRelAction item) { return _actions.Remove(item); }
        public IEnumerator<AdvRelAction> GetEnumerator() { return _actions.GetEnumerator(); }
        IEnumerator IEnumerable.GetEnumerator() { return GetEnumerator(); }
    }
}

namespace Elvetix.Core.AdvancedRelationships.Desktop
{
    [AttributeUsage(AttributeTargets.Class, AllowMultiple = false)]
    public class DesktopAdvRelActionAttribute : Attribute
    {
        public DesktopAdvRelActionAttribute(AdvRelsDesktopScreenContexts screenContext)
        {
            ScreenContext = screenContext;
        }

        public AdvRelsDesktopScreenContexts ScreenContext { get; private set; }
    }
}

namespace Elvetix.Core.AdvancedRelationships.Mobile
{
    [AttributeUsage(AttributeTargets.Class, AllowMultiple = false)]
    public class MobileAdvRelActionAttribute : Attribute
    {
        public MobileAdvRelActionAttribute(AdvRelsMobileScreenContexts screenContext)
        {
            ScreenContext = screenContext;
        }

        public AdvRelsMobileScreenContexts ScreenContext { get; private set; }
    }
}
