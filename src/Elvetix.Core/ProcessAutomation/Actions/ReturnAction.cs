/*
 * Action with no settings of its own, offered on Android and iOS with "*" as its process list.
 */
using System;

namespace Elvetix.Core.ProcessAutomation.Actions
{
	[SupportsClientProcess( ZenneRixClientType.Mobile_Android, "*" )]
	[SupportsClientProcess( ZenneRixClientType.Mobile_iOS, "*" )]
	public class ReturnAction : Action
	{
	}
}
