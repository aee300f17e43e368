using System;
using System.Collections.Generic;

using Elvetix.Core.AdvancedRelationships.Desktop.Conditions;

namespace Elvetix.Core.AdvancedRelationships.Desktop
{
	public class AdvancedRelationshipDesktop : AdvancedRelationship
	{
		private AdvRelsDesktopScreenContexts _screenContext;
		private AdvRelTriggerConditionsCollection _triggerConditions = null;

        #region C.Tors
		public AdvancedRelationshipDesktop() : base()
		{
            _triggerConditions = new AdvRelTriggerConditionsCollection();
        }

		public AdvancedRelationshipDesktop(int relationID)	: this()
		{
			this._relationID = relationID;
		}
		#endregion

		#region Properties
		public AdvRelsDesktopScreenContexts ScreenContext
		{
			get { return this._screenContext; }
			set { this._screenContext = value; }
		}
		#endregion

        public AdvRelTriggerType TriggerType { get; set; }

        public AdvRelTriggerConditionsCollection TriggerConditions
        {
            get { return _triggerConditions; }
        }


        public bool IsValidOnScreen(AdvRelsDesktopScreenContexts screenContext)
		{
			// If ScreenContext is 0, it applies to all screens.
			if ((this.ScreenContext == AdvRelsDesktopScreenContexts.Any) || ((this.ScreenContext & screenContext) == screenContext))
			{
				return true;
			}
			else
			{
				return false;
			}
        }

        /// <summary>
        /// With no trigger conditions at all this returns false. Otherwise a supplied field that
        /// has a condition must match it, and any condition left unsupplied fails only if it is
        /// required.
        /// </summary>
        public bool AreFieldConditionsMet(Dictionary<AdvRelSourceField, string> hshFieldValues)
        {
            if (TriggerConditions.Count <= 0)
            {
                return false;
            }
            else
            {
                // This works on a copy holding only the FieldValueChanged conditions, so the
                // Remove below does not change TriggerConditions.
                AdvRelTriggerConditionsCollection conditions = new AdvRelTriggerConditionsCollection(TriggerConditions.GetTriggerConditions(AdvRelConditionType.FieldValueChanged));
                foreach (KeyValuePair<AdvRelSourceField, string> kvpField in hshFieldValues)
                {
                    // Fields without a condition are ignored and do not affect the result.
                    FieldValueChangedCondition cond = conditions.GetSourceField(kvpField.Key);
                    if (cond != null)
                    {
                        if (cond.IsMatch(kvpField.Value))
                        {
                            conditions.Remove(cond);
                        }
                        else
                        {
                            // Fields that do not match are a fail.
                            return false;
                        }
                    }
                }

                if (conditions.Count <= 0)
                {
                    // Every condition was matched by a field supplied by the caller
                    return true;
                }
                else
                {
                    // we have some conditions left that we did not have supplied by the caller
                    // so they can only pass if they are not marked as "required"
                    foreach (FieldValueChangedCondition cond in conditions)
                    {
                        // fail at the first one that is "required"
                        if (cond.IsRequired) return false;
                    }

                    // if we get out of the loop, return true
                    return true;
                }
            }
        }
	}
}
