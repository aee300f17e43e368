/*
 * Trigger for MSR reads, declared for Android only in the Receive, Sort, Pickup and Deliver
 * processes.
 */
namespace Elvetix.Core.ProcessAutomation.Triggers {

	[SupportsClientProcess(ZenneRixClientType.Mobile_Android, "Receive,Sort,Pickup,Deliver")]
    [Trigger("MsrReadTrigger")]
    public class MsrReadTrigger : Trigger {

        /// <summary>
        /// Exposes the three tracks and the combined track data as read-only. Handled and cancel
        /// are writable, letting rules stop later MSR rules or cancel the read. A new list is built
        /// on every access.
        /// </summary>
        public override ValueDescriptions OutputVariables {
            get {
                return new ValueDescriptions {
                    new VariableDescription("trigger.track1_data", "Track 1 Data") { CanWrite = false, Source = this },
                    new VariableDescription("trigger.track2_data", "Track 2 Data") { CanWrite = false, Source = this },
                    new VariableDescription("trigger.track3_data", "Track 3 Data") { CanWrite = false, Source = this },
                    new VariableDescription("trigger.combined_track_data", "Combined Track Data") { CanWrite = false, Source = this },
                    new VariableDescription("handled", "MSR Read Handled") { Source = this, Description = "Set this to 'true' if you do not want any subsequent rules with MSR read triggers to be called. If set to 'false' subsequent rules with MSR read triggers will be executed." },
                    new VariableDescription("cancel", "Cancel Event") { Source = this, Description = "When set to 'true' this will cancel the MSR read event.  The default value is 'true'." },
                };
            }
        }
    }
}
