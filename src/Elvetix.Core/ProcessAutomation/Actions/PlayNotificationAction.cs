/*
 * Plays a built-in sound, a vibration pattern, or nothing, depending on Type.
 */
namespace Elvetix.Core.ProcessAutomation.Actions
{
	[SupportsClientProcess( ZenneRixClientType.Mobile_Android, "*" )]
	[SupportsClientProcess( ZenneRixClientType.Mobile_iOS, "*" )]
	public class PlayNotificationAction : Action
	{
		public NotificationType Type { get; set; }
		public BuiltInNotification BuiltIn { get; set; }
		public int[] VibrationPattern { get; set; }

		public override string ToString()
		{
			// Vibration gives a fixed label that leaves out the pattern. Type values not listed
			// fall through to the base summary.
			switch( Type )
			{
				case NotificationType.None:
					return "None";
				case NotificationType.BuiltIn:
					return BuiltIn.ToString();
				case NotificationType.Vibration:
					return "Vibration";

			}
			return base.ToString();
		}
	}
}
