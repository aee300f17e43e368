/*
 * Abstract base for desktop trigger conditions: each subclass names its ConditionType, and every
 * instance carries a nullable ID and a TriggerConditionData holding five free-form Misc strings.
 * The static factory picks the concrete subclass for a condition type, then writes the Misc values
 * into its data.
 */
using System;
using System.Windows.Forms;

namespace Elvetix.Core.AdvancedRelationships.Desktop.Conditions
{
    public abstract class AdvRelTriggerConditionBase
    {
        /// <summary>
        /// Created by the constructor and exposed without a setter, so callers change its Misc
        /// values rather than replace it.
        /// </summary>
        private TriggerConditionData _triggerConditionData = null;

        #region C.Tors
        public AdvRelTriggerConditionBase()
        {
            _triggerConditionData = new TriggerConditionData();
        }
        #endregion

        #region Properties
        public abstract AdvRelConditionType ConditionType { get; }

        public int ? ID { get; set; }

        public TriggerConditionData InternalData
        {
            get { return _triggerConditionData; }
        }
        #endregion

        public static AdvRelTriggerConditionBase CreateTriggerCondition(AdvRelConditionType conditionType)
        {
            // Leaves all five Misc values null.
            return CreateTriggerCondition(conditionType, null, null, null, null, null);
        }

        public static AdvRelTriggerConditionBase CreateTriggerCondition(AdvRelConditionType conditionType, string misc1, string misc2, string misc3, string misc4, string misc5)
        {
            AdvRelTriggerConditionBase cnd = null;
            switch (conditionType)
            {
                case AdvRelConditionType.FieldValueChanged:
                    cnd = new FieldValueChangedCondition();
                    break;
                case AdvRelConditionType.KeyPress:
                    cnd = new KeyPressCondition();
                    break;
                case AdvRelConditionType.FocusedField:
                    cnd = new FocusedFieldCondition();
                    break;
                case AdvRelConditionType.ClientConfigValue:
                    cnd = new ClientConfigValueCondition();
                    break;
                case AdvRelConditionType.Event:
                    cnd = new EventTriggerCondition();
                    break;
                default:
                    // Any other condition type throws, so callers must pass one of the five
                    // handled types.
                    throw new NotImplementedException("This Advanced Relationship condition is not supported: " + conditionType.ToString());
            }
            // The Misc values are written after the subclass constructor runs, so they replace
            // anything it stored there, nulls included.
            cnd.InternalData.Misc1 = misc1;
            cnd.InternalData.Misc2 = misc2;
            cnd.InternalData.Misc3 = misc3;
            cnd.InternalData.Misc4 = misc4;
            cnd.InternalData.Misc5 = misc5;

            return cnd;
        }

        public class TriggerConditionData
        {
            public string Misc1 { get; set; }
            public string Misc2 { get; set; }
            public string Misc3 { get; set; }
            public string Misc4 { get; set; }
            public string Misc5 { get; set; }
        }
    }
}
