/*
 * A rule is a Name, a Trigger and a list of top-level ActionLists, and it enumerates as a flat
 * depth-first sequence of actions. Conditions appear before their true branch and then their false
 * branch, and the lists themselves are never yielded. GetActionsBefore follows the Previous links
 * set by ActionList, then adds earlier top-level lists, to give the actions whose output variables
 * are visible at a given point. Serialize writes JSON by hand with a ".type" discriminator on
 * conditions and actions and drops null or default values. Deserialize reads that shape back,
 * resolves types by name through AutomationHelper and rebuilds lists through Add, so the Owner and
 * Previous links are restored.
 */
using Elvetix.Core.ProcessAutomation.Conditions;
using Newtonsoft.Json;
using Newtonsoft.Json.Linq;
using System;
using System.Collections.Generic;
using System.IO;
using System.Linq;

namespace Elvetix.Core.ProcessAutomation
{
    public class AutomationRule : IEnumerable<Action>
    {
        public AutomationRule()
        {
            Actions = new List<ActionList>();
            Settings = new AutomationRuleSettings();
            // A new Guid is made per instance, and neither Serialize nor Deserialize carries it,
            // nor ID.
            Guid = System.Guid.NewGuid().ToString();
        }

        public int? ID { get; set; }

        public string Guid { get; set; }

        public string Name { get; set; }

        public AutomationRuleSettings Settings { get; private set; }

        public Trigger Trigger { get; set; }

        public List<ActionList> Actions { get; set; }

        #region IEnumerable Members

        public IEnumerable<Action> GetEnumerable()
        {
            if (Actions == null)
                yield break;

            foreach (var action in Actions)
                foreach (var a in GetEnumerable(action))
                    yield return a;
        }

        /// <summary>
        /// For [A, Cond(true:[B], false:[C]), D] this yields A, Cond, B, C, D; null entries yield
        /// nothing.
        /// </summary>
        IEnumerable<Action> GetEnumerable(Action action)
        {
            if (action == null)
                yield break;

            if (action is ActionList)
            {
                var list = action as ActionList;

                foreach (var a in list)
                    foreach (var child in GetEnumerable(a))
                        yield return child;
            }
            else if (action is ActionCondition)
            {
                var ac = action as ActionCondition;
                yield return action;

                foreach (var child in GetEnumerable(ac.Left))
                    yield return child;

                foreach (var child in GetEnumerable(ac.Right))
                    yield return child;
            }
            else
                yield return action;
        }

        /// <summary>
        /// Matches the exact runtime type, so subclasses of T are not returned.
        /// </summary>
        public IEnumerable<T> GetActions<T>() where T: Action
        {
            if (Actions == null)
                yield break;

            Type t = typeof(T);
            foreach (var action in this)
                if (action != null && t.Equals(action.GetType()))
                    yield return (T)action;
        }

        /// <summary>
        /// Returns all available variables based on action path to the leftest part of rule execution tree.
        /// For example: 
        /// ── Action1
        /// ── Action2
        ///         ── Action3
        ///         ── TargetAction
        /// All avialble action variables will be from Action1 to Action3. 
        /// Variables from TargetAction and further will not be accessible.
        /// </summary>
        /// <param name="startAction"></param>
        /// <returns></returns>
        public ValueDescriptions GetAvailableActionVariables(Action startAction)
        {
            var variables = new ValueDescriptions();

            // Results come in GetActionsBefore order: the nearest predecessors first, then the
            // contents of earlier top-level lists.
            foreach (var action in GetActionsBefore(startAction))
                if ((action is IOutputVariables so) && so.OutputVariables is ValueDescriptions res)
                    if (res != null && res.Count > 0)
                    {
                        variables.AddRange(res);
                    }

            return variables;
        }

        public IEnumerable<Action> GetActionsBefore(Action startAction)
        {
            if (startAction == null)
                yield break;

            // The Previous walk yields each predecessor, including enclosing conditions. It stops
            // at the first action of a top-level list, whose Previous is null because those lists
            // have no owner. A false-branch action reaches the condition directly, so true-branch
            // actions are not included.
            Action position = startAction;
            Action root = null;

            while (position != null)
            {
                root = position;
                position = position.Previous;
                if (position != null)
                    yield return position;
            }

            // Every top-level list before the one holding root is yielded in full. With
            // [[A],[B,C]] and start C, the walk yields B (root B), then A. If root heads no list,
            // every non-empty list is yielded.
            for (int i = 0; i < Actions.Count; i++)
            {
                var list = Actions[i];
                if (list.Count > 0)
                {
                    var rootChild = list[0];
                    if (root == rootChild)
                        break;

                    foreach (var el in GetEnumerable(list))
                        yield return el;
                }
            }
        }

        /// <summary>
        /// Linear search in enumeration order with a case-insensitive Id match; returns null if no
        /// action matches.
        /// </summary>
        public Action GetActionById(string id)
        {
            foreach (var action in this)
                if (string.Equals(action.Id, id, System.StringComparison.OrdinalIgnoreCase))
                    return action;
            return null;
        }

        IEnumerator<Action> IEnumerable<Action>.GetEnumerator()
        {
            return GetEnumerable().GetEnumerator();
        }

        System.Collections.IEnumerator System.Collections.IEnumerable.GetEnumerator()
        {
            return GetEnumerable().GetEnumerator();
        }

        #endregion IEnumerable Members

        #region Serialization

        public string Serialize()
        {
            using (var sw = new StringWriter())
            {
                Serialize(sw);
                sw.Flush();
                return sw.ToString();
            }
        }

        public void Serialize(TextWriter writer)
        {
            JsonWriter jsonWriter = new JsonTextWriter(writer);
            jsonWriter.Formatting = Formatting.Indented;

            // Only Name, Trigger and Actions are written; ID, Guid and Settings are not part of
            // the JSON.
            jsonWriter.WriteStartObject();

            WritePropertyIfNotNull("Name", Name, jsonWriter);

            jsonWriter.WritePropertyName("Trigger");
            // The trigger is dereferenced without a null check, so a rule needs a Trigger before
            // it is serialized.
            SerializeTrigger(Trigger, jsonWriter);

            jsonWriter.WritePropertyName("Actions");
            jsonWriter.WriteStartArray();
            // Each top-level list becomes a nested array, giving "Actions": [[{...},{...}],[...]].
            foreach (var actionList in this.Actions)
                SerializeAction(actionList, jsonWriter);
            jsonWriter.WriteEndArray();

            jsonWriter.WriteEndObject();
        }

        private void SerializeTrigger(Trigger trigger, JsonWriter writer)
        {
            var typeName = trigger.GetType().Name;
            // The trigger is written as Json.NET serializes its properties; unlike conditions and
            // actions, no ".type" is added here.
            var jo = JObject.FromObject(trigger);
            jo.WriteTo(writer);
        }

        private void WriteCondition(Condition condition, JsonWriter writer)
        {
            // A logical condition is written by hand so that each operand is written through this
            // method with its own ".type". Only Left, Operator (as its enum name) and Right are
            // written.
            if (condition is Elvetix.Core.ProcessAutomation.Conditions.LogicalCondition)
            {
                Elvetix.Core.ProcessAutomation.Conditions.LogicalCondition logicalCondition = (Elvetix.Core.ProcessAutomation.Conditions.LogicalCondition)condition;
                writer.WriteStartObject();

                writer.WritePropertyName(".type");
                writer.WriteValue(typeof(Elvetix.Core.ProcessAutomation.Conditions.LogicalCondition).Name);

                writer.WritePropertyName("Left");
                WriteCondition(logicalCondition.LeftOperand, writer);

                writer.WritePropertyName("Operator");
                writer.WriteValue(logicalCondition.Operator.ToString());

                writer.WritePropertyName("Right");
                WriteCondition(logicalCondition.RightOperand, writer);

                writer.WriteEndObject();
            }
            else
            {
                var jo = JObject.FromObject(condition);
                var typeName = condition.GetType().Name;
                // ".type" is put first so readers see the discriminator before the data.
                jo.AddFirst(new JProperty(".type", typeName));
                // The "Invert" entry is dropped for conditions that are not inverted;
                // JObject.Remove does nothing if no such property exists.
                if (!condition.Inverted)
                    jo.Remove("Invert");
                jo.WriteTo(writer);
            }
        }

        private void SerializeAction(Action action, JsonWriter writer)
        {
            // A list becomes a bare JSON array of its items, and its own Id and flags are not
            // written.
            if (action is ActionList)
            {
                writer.WriteStartArray();
                foreach (var subaction in (ActionList)action)
                    SerializeAction(subaction, writer);
                writer.WriteEndArray();
            }
            else if (action is ActionCondition)
            {
                // A condition action is written as ".type", an optional Comment, Id, Condition,
                // TruePart and FalsePart. Enabled and ContinueOnError are not written, so reading
                // it back gives their constructor defaults.
                var actionCondition = (ActionCondition)action;

                writer.WriteStartObject();

                writer.WritePropertyName(".type");
                writer.WriteValue(action.GetType().Name);

                WritePropertyIfNotNull("Comment", actionCondition.Comment, writer);

                writer.WritePropertyName("Id");
                writer.WriteValue(actionCondition.Id);

                writer.WritePropertyName("Condition");
                WriteCondition(actionCondition.Condition, writer);

                writer.WritePropertyName("TruePart");
                SerializeAction(actionCondition.TruePart, writer);

                writer.WritePropertyName("FalsePart");
                SerializeAction(actionCondition.FalsePart, writer);

                writer.WriteEndObject();
            }
            else
            {
                // Other actions are written with all their serialized properties; null values are
                // stripped.
                var jo = JObject.FromObject(action);
                var typeName = action.GetType().Name;
                jo.AddFirst(new JProperty(".type", typeName));
                RemoveNullValues(jo);
                // Enabled is written only when false, because the constructor default of true
                // restores it on read.
                if (action.Enabled)
                    jo.Remove("Enabled");
                jo.WriteTo(writer);
            }
        }

        private static void RemoveNullValues(JObject obj)
        {
            // The properties are snapshotted into an array so removing entries does not disturb
            // iteration; only top-level null values are removed, and nested objects are untouched.
            var toRemove = obj.Properties().ToArray();
            for (int i=toRemove.Length-1;i>=0;i--)
            {
                var val = toRemove[i].Value as JValue;
                if (val != null)
                {
                    object value = val.Value;
                    if (value == null || System.Convert.IsDBNull(value))
                        obj.Remove(toRemove[i].Name);
                }
            }
        }

        /// <summary>
        /// A helper method allowing writing of aethetically pleasing JSON objects, i.e. those without all the null values in them.
        /// </summary>
        /// <param name="propertyName"></param>
        /// <param name="value"></param>
        /// <param name="writer"></param>
        private static void WritePropertyIfNotNull(string propertyName, object value, JsonWriter writer)
        {
            // DBNull is treated like null, so such properties are left out.
            if (value == null || System.Convert.IsDBNull(value))
                return;

            writer.WritePropertyName(propertyName);
            writer.WriteValue(value);
        }

        #endregion Serialization

        #region Deserialization

        public static AutomationRule Deserialize(string json)
        {
            using (var sr = new StringReader(json))
            using (var reader = new JsonTextReader(sr))
            {
                var ruleToken = JObject.ReadFrom(reader);
                return AutomationRule.Deserialize(ruleToken);
            }
        }

        private static AutomationRule Deserialize(JToken ruleToken)
        {
            var rule = new AutomationRule();

            // Property names are matched case-insensitively, and unknown properties are ignored.
            foreach (var token in ruleToken)
            {
                if (token.Type == JTokenType.Property)
                {
                    var prop = (JProperty)token;
                    switch (prop.Name.ToLower())
                    {
                        case "name": 
                            rule.Name = (string)prop.Value;
                            break;
                        case "trigger":
                            var triggerToken = prop.Children().FirstOrDefault(t => t.Type == JTokenType.Object);
                            rule.Trigger = ReadTrigger(triggerToken);
                            break;
                        case "actions":
                            // Each inner array becomes a top-level list with a null Owner, so its
                            // first action's Previous is null, which GetActionsBefore uses as the
                            // walk's end.
                            foreach (var actionListToken in prop.Children().FirstOrDefault(t => t.Type == JTokenType.Array))
                            {
                                var actionList = new ActionList(null);
                                ReadActionList(actionListToken, actionList);
                                rule.Actions.Add(actionList);
                            }
                            break;
                    }
                }
            }
            return rule;
        }

        private static Trigger ReadTrigger(JToken triggerToken)
        {
            // ".type" must be present and must name a Trigger type by its simple name.
            if (triggerToken.Type != JTokenType.Object)
                return null;

            var jo = (JObject)triggerToken;
            var t = AutomationHelper.GetTrigger((string)jo.Property(".type").Value);
            return (Trigger)jo.ToObject(t);
        }

        private static void ReadActionList(JToken t, ActionList owner)
        {
            // Entries that are not objects are skipped without error.
            foreach (var tt in t)
                if (tt.Type == JTokenType.Object)
                    ReadAction(tt, owner);
        }

        private static void ReadAction(JToken t, ActionList owner)
        {
            if (t is JObject)
            {
                var jo = (JObject)t;
                var type = AutomationHelper.GetAction((string)jo.Property(".type").Value);
                // A condition is built by hand so its branches fill the instance's own TruePart
                // and FalsePart, which keep it as Owner. Only Id, Comment, Condition and the
                // branches are read.
                if (typeof(ActionCondition).IsAssignableFrom(type))
                {
                    var action = (ActionCondition)Activator.CreateInstance(type);
                    if (jo.Property("Id") != null)
                        action.Id = (string)jo.Property("Id").Value;
                    if (jo.Property("Comment") != null)
                        action.Comment = (string)jo.Property("Comment").Value;
                    // Condition, TruePart and FalsePart must all be present, while Id and Comment
                    // are optional.
                    var conditionToken = jo.Property("Condition").Value;
                    action.Condition = ReadCondition(conditionToken);

                    ReadActionList(jo.Property("TruePart").Value, action.TruePart);
                    ReadActionList(jo.Property("FalsePart").Value, action.FalsePart);
                    // The branches are filled before the condition is added, and Add then gives
                    // the condition its own Owner and Previous.
                    owner.Add(action);
                }
                else
                {
                    // Json.NET runs the action's constructor first, so an absent Enabled stays
                    // true and an absent Id keeps a fresh GUID; Add then sets the links.
                    var action = (Action)jo.ToObject(type);
                    owner.Add(action);
                }
            }
        }

        private static Condition ReadCondition(JToken conditionToken)
        {
            // The token must be an object with a ".type" naming a Condition type.
            var jo = (JObject)conditionToken;
            var t = AutomationHelper.GetCondition((string)jo.Property(".type").Value);
            if (typeof(LogicalCondition).IsAssignableFrom(t))
            {
                // Other properties are bound first; the operands are then read recursively from
                // "Left" and "Right" so each operand resolves its own ".type".
                var logicalCondition = (LogicalCondition)jo.ToObject(t);
                var leftToken = jo.Property("Left").Value;
                logicalCondition.LeftOperand = ReadCondition(leftToken);
                var rightToken = jo.Property("Right").Value;
                logicalCondition.RightOperand = ReadCondition(rightToken);
                return logicalCondition;
            }
            else
                return (Condition)jo.ToObject(t);
        }

        #endregion Deserialization

    }
}
