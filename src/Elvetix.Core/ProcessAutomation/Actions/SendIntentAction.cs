/*
 * Empty class, not derived from Action, marked for Android with "*".
 */
using Elvetix.Core.ObjectSerializer;

namespace Elvetix.Core.ProcessAutomation.Actions
{
	[SupportsClientProcess( ZenneRixClientType.Mobile_Android, "*" )]
	public class SendIntentAction
	{
	}
}
