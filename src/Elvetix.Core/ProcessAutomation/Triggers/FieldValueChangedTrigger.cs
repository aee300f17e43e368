/*
 * Trigger for a field's value changing, on Android and iOS in four processes; rules get the field
 * name, old value and new value, all read-only.
 */
namespace Elvetix.Core.ProcessAutomation.Triggers {

	[SupportsClientProcess(ZenneRixClientType.Mobile_Android, "Receive,Sort,Pickup,Deliver")]
    [SupportsClientProcess(ZenneRixClientType.Mobile_iOS, "Receive,Sort,Pickup,Deliver")]
    [Trigger("FieldValueChangedTrigger")]
    public class FieldValueChangedTrigger : Trigger {

        public string FieldName { get; set; }

        public string FieldFriendlyName { get; set; }

        public override ValueDescriptions OutputVariables {
            get {
                return new ValueDescriptions(
                    new VariableDescription("trigger.field_name", "Field Name") { CanWrite = false, Source = this },
                    new VariableDescription("trigger.old_value", "Old Field Value") { CanWrite = false, Source = this },
                    new VariableDescription("trigger.new_value", "New Field Value") { CanWrite = false, Source = this }
                );
            }
        }

        public override string ToString() {
            // Shows the friendly name, falling back to FieldName when the friendly name is null or
            // empty.
            string txt = this.FieldFriendlyName;
            if (string.IsNullOrEmpty(this.FieldFriendlyName)) {
                txt = this.FieldName;
            }
            return txt;
        }
    }

}
