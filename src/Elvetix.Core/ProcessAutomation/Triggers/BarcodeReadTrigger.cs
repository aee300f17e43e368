/*
 * Trigger for barcode reads on Android and iOS in the Receive, Sort, Pickup and Deliver processes,
 * listing the variables its rules can use.
 */
namespace Elvetix.Core.ProcessAutomation.Triggers {

    [SupportsClientProcess(ZenneRixClientType.Mobile_Android, "Receive,Sort,Pickup,Deliver")]
    [SupportsClientProcess(ZenneRixClientType.Mobile_iOS, "Receive,Sort,Pickup,Deliver")]
    [Trigger("BarcodeReadTrigger")]
    public class BarcodeReadTrigger : Trigger {

        /// <summary>
        /// Builds a new list on each read. Barcode type and data are read-only; handled and cancel
        /// keep CanWrite's default of true, so rules can set them to control later barcode rules
        /// and the read event.
        /// </summary>
        public override ValueDescriptions OutputVariables {
            get {
                return new ValueDescriptions {
                    new VariableDescription("trigger.barcode_type", "Barcode Type") { CanWrite = false, Description = "The type of barcode read.", Source = this },
                    new VariableDescription("trigger.barcode_data","Barcode Data") { CanWrite = false, Description = "The barcode data read.", Source = this },
                    new VariableDescription("handled", "Barcode Read Handled") { Source = this, Description = "Set this to 'true' if you do not want any subsequent rules with barcode read triggers to be executed. If set to 'false' subsequent rules with barcode read triggers will be executed.  The default value is 'true'." },
                    new VariableDescription("cancel", "Cancel Event") { Source = this, Description = "When set to 'true' this will cancel the barcode read event.  The default value is 'true'." },

                };
            }
        }
    }
}
