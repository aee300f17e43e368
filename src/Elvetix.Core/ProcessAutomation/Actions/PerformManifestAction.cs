/*
 * Chooses a manifest operation, SubmitManifest unless changed. Its summary is that enum value's
 * description from EnumEx.GetDescription.
 */
using System;
using Elvetix.Core.Utilities;

namespace Elvetix.Core.ProcessAutomation.Actions
{
	[SupportsClientProcess( ZenneRixClientType.Mobile_Android, "Receive,Sort,Pickup,Deliver" )]
	[SupportsClientProcess( ZenneRixClientType.Mobile_iOS, "Receive,Sort,Pickup,Deliver" )]
	public class PerformManifestAction : Action
	{
		public PerformManifestAction()
		{
			Action = ManifestAction.SubmitManifest;
		}

		public ManifestAction Action { get; set; }

		public override string ToString()
		{
			return EnumEx.GetDescription( Action );
		}
	}
}
