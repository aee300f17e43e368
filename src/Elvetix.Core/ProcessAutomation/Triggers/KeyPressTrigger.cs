/*
 * KeyPressTrigger has no members and does not derive from Trigger.
 */
namespace Elvetix.Core.ProcessAutomation.Triggers {
    public class KeyPressTrigger {

    }
}
