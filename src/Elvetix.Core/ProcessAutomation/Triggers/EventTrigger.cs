/*
 * Trigger fired by a chosen screen or manifest event, offered on Android and iOS in four
 * processes. The selected EventType shapes both its Key and the variables that rules may read or
 * set. EventType defaults to AfterScreenLoad.
 */
using Elvetix.Core.Utilities;
using Newtonsoft.Json;

namespace Elvetix.Core.ProcessAutomation.Triggers {

	[SupportsClientProcess(ZenneRixClientType.Mobile_Android, "Receive,Sort,Pickup,Deliver")]
    [SupportsClientProcess(ZenneRixClientType.Mobile_iOS, "Receive,Sort,Pickup,Deliver")]
    [Trigger("EventTrigger")]
    public class EventTrigger : Trigger {

        public EventTrigger() {
            this.EventType = Elvetix.Core.ProcessAutomation.Triggers.EventType.AfterScreenLoad;
        }

        public EventType EventType { get; set; }

        /// <summary>
        /// Appends the event type so triggers for different events get different keys, e.g.
        /// "EventTrigger-AfterScreenLoad".
        /// </summary>
        public override string Key {
            get {
                return this.GetType().Name + "-" + this.EventType.ToString();
            }
        }

        public override ValueDescriptions OutputVariables {
            get {
                ValueDescriptions list = new ValueDescriptions();

                // All Event Triggers
                list.Add(new VariableDescription("trigger.event_type", "Event Type") { CanWrite = false, Source = this });

                // Event Type Specific Output Variables
                switch(this.EventType) {

                    // Cancelable Event Triggers
                    case EventType.BeforeSubmitManifest:
                    case EventType.BeforeAddItemToManifest:
                        // Reached for both BeforeSubmitManifest and BeforeAddItemToManifest;
                        // CanWrite stays true so rules can cancel the event.
                        list.Add(new VariableDescription("cancel", "Cancel Event") { Source = this, Description = "If you want to cancel the event that triggered this rule, set this value to 'true'." });
                        break;                
                }



                // Types of Triggers
                if(this.EventType == EventType.BeforeAddItemToManifest) {
                    // Only BeforeAddItemToManifest adds these two writable processing flags, on
                    // top of event_type and cancel.
                    list.Add(new VariableDescription("trigger.process_carrier_relationship", "Process Carrier Relationship") { CanWrite = true, Description = "Whether or not the carrier relationship will be processed when adding it to the manfiest.", Source = this });
                    list.Add(new VariableDescription("trigger.process_purolator", "Process Purolator") { CanWrite = true, Description = "Whether or not process a Purolator relationship.", Source = this });
                }


                return list;
            }
        }

        /// <summary>
        /// The display text is EnumEx.GetDescription of the event type.
        /// </summary>
        public override string ToString() {
            return EnumEx.GetDescription(this.EventType);
        }
    }
}
