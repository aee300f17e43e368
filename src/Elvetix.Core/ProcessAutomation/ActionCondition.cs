/*
 * Branching action that holds a Condition and two ActionLists, one for the true branch and one for
 * the false branch. Each branch list is created with this condition as its Owner, so the first
 * action in either branch gets the condition as its Previous. Left and Right are aliases of the
 * two branches that are not serialized. IsChild searches recursively through nested lists and
 * conditions.
 */
using Newtonsoft.Json;

namespace Elvetix.Core.ProcessAutomation
{
    [SupportsClientProcess(ZenneRixClientType.Mobile_Android, "*")]
    [SupportsClientProcess(ZenneRixClientType.Mobile_iOS, "*")]
    public class ActionCondition : Action
    {
        public ActionCondition()
        {
            TruePart = new ActionList(this);
            FalsePart = new ActionList(this);
        }

        public Condition Condition { get; set; }

        public ActionList TruePart { get; set; }

        public ActionList FalsePart { get; set; }

        [JsonIgnore]
        public ActionList Left { get { return this.TruePart; } }

        [JsonIgnore]
        public ActionList Right { get { return this.FalsePart; } }

        public override string ToString() 
        {
            return this.Condition == null ? string.Empty : this.Condition.ToString();
        }

        public override string[] ReferenceFields { 
            get 
            {
                if (this.Condition == null)
                    return null;
                // The condition is turned into its serialized text so that GetReferencedVariables
                // can scan it for ${...} placeholders.
                return new string[] { this.Condition.Serialize() };
            }
        }

        /// <summary>
        /// Возвращает признак, что один из дочерних элементов является целевым действием.
        /// </summary>
        /// <param name="match">Искомое действие.</param>
        /// <returns></returns>
        public bool IsChild(Action match)
        {
            if (match == null) return false;
            return IsChild(this, match);
        }

        private static bool IsChild(Action action, Action match)
        {
            // Reference equality, so calling IsChild with the condition itself returns true.
            if (action == match) return true;

            // Only lists and conditions are descended into; any other action matches only itself.
            if (action is ActionList)
            {
                var list = (ActionList)action;
                foreach (var child in list)
                    if (IsChild(child, match))
                        return true;
            }
            else
                if (action is ActionCondition)
                {
                    var cond = (ActionCondition)action;
                    if (IsChild(cond.Left, match))
                        return true;
                    if (IsChild(cond.Right, match))
                        return true;
                }
            return false;
        }
    }   
}
