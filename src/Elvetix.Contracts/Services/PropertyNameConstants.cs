/*
 * Groups string constants into nested static classes, one per service, and each constant's value
 * is the same text as its own name.
 */
namespace Elvetix.Contracts.Services {
	public static class PropertyNameConstants {
		public static class IntraAgentService {
			public const string Login = "Login";
		}

		public static class KioskPrintAgentService {
			public const string Login = "Login";
		}

		public static class LoginDataService {
			public const string GetManagementConsoleLoginProfileList = "GetManagementConsoleLoginProfileList";
		}

		public static class ManagementService {
			public const string AuthenticateUser = "AuthenticateUser";
			public const string ChangePassword = "ChangePassword";
		}

		/// <summary>
		/// These values equal the operation names AuthenticateUser and ChangePassword declared on
		/// IIntraSpeedConsoleService.
		/// </summary>
		public static class SpeedConsoleService {
			public const string AuthenticateUser = "AuthenticateUser";
			public const string ChangePassword = "ChangePassword";
		}
	}
}
