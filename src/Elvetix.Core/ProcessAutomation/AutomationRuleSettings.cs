/*
 * Declares no members; each AutomationRule creates one, and rule JSON does not include it.
 */
namespace Elvetix.Core.ProcessAutomation
{
    public class AutomationRuleSettings
    {
        public AutomationRuleSettings()
        {
        }
    }
}
