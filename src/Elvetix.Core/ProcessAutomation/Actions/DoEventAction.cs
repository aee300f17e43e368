/*
 * Empty internal class marked for Android with four named processes.
 */
namespace Elvetix.Core.ProcessAutomation.Actions
{
	[SupportsClientProcess( ZenneRixClientType.Mobile_Android, "Receive,Sort,Pickup,Deliver" )]
	class DoEventAction
	{
	}
}
