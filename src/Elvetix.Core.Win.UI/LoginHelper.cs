/*
 * Authenticates the desktop or management client against the server, turns each known
 * authentication, authorization and license failure into a message box, and can walk the user
 * through a password change before logging in again. TryLogin writes the connection settings into
 * the shared ElvetixServiceProxyProperties.Instance, which CloseConnections, the service proxies
 * and the password prompts all read. Most steps therefore work by changing that object and then
 * calling CloseConnections, so that the next service call reconnects with the new settings. On
 * success the session id becomes the access token and the principal becomes
 * Thread.CurrentPrincipal. After a successful password change, RetryLogin resets the connections
 * and calls TryLogin again, with the new password already stored in Instance.
 */
using TalriTia;
using Elvetix.Contracts.Data;
using Elvetix.Contracts.Data.Groups;
using Elvetix.Contracts.Data.Security;
using Elvetix.Contracts.Security;
using Elvetix.Core.Win.UI.Controls;
using Elvetix.Core.Win.UI.Controls.Username;
using Elvetix.Desktop.Core.Legacy;
using Elvetix.Desktop.WebClient;
using Elvetix.Desktop.WebClient.Legacy;
using Elvetix.Desktop.WebClient.Legacy.Proxies;
using Elvetix.Wcf.Client;
using System;
using System.Deployment.Application;
using System.ServiceModel;
using System.Text;
using System.Threading;
using System.Windows.Forms;

namespace Elvetix.Core.Win.UI
{
	public static class LoginHelper
	{
		/// <summary>
		/// Returns true only when the server authenticated the user. Every failure path shows its
		/// own dialog and returns false. The exception is a successful password change, which
		/// returns whatever the retried login returns. bChangePassword offers a voluntary password
		/// change after authenticating, and the retry passes false so the offer is not repeated.
		/// </summary>
		public static bool TryLogin(IWin32Window owner, ElvetixServiceProxyProperties serviceProxyProperties, bool bChangePassword = false)
		{
			// Instance is set first because CloseConnections and the service proxies read
			// ElvetixServiceProxyProperties.Instance, not the parameter.
			ElvetixServiceProxyProperties.Instance = serviceProxyProperties;
			ZenneRixWcfClientExtensions.SetWcfClientProperties(serviceProxyProperties);
			LegacyWebClientExtensionMethods.SetDefaultElvetixWebRequestProperties(serviceProxyProperties);

			// Drops any connection opened with earlier settings before authenticating.
			CloseConnections();

			bool bAccepted = false;
			try
			{
				ZenneRixClientInfo brivobexClientInfo = new ZenneRixClientInfo();
				// ClickOnce deployments also send their update location to the server.
				brivobexClientInfo.IsClickOnce = ApplicationDeployment.IsNetworkDeployed;
				if (brivobexClientInfo.IsClickOnce)
				{
					brivobexClientInfo.ClickOnceUri = ApplicationDeployment.CurrentDeployment.UpdateLocation.ToString();
				}

				ZenneRixUserPrincipal brivobexPrincipal = null;
				// The client type in the properties picks which service authenticates. Any other
				// type throws an ArgumentException, which lands in the generic Exception handler
				// below and shows the error dialog.
				switch (ElvetixServiceProxyProperties.Instance.ClientType)
				{
					case ZenneRixClientType.SpeedConsole:
						brivobexClientInfo.ClientType = ZenneRixClientType.SpeedConsole;
						brivobexPrincipal = ElvetixDesktopServiceProxy.Instance.Service.AuthenticateUser(brivobexClientInfo);
						break;

					case ZenneRixClientType.ManagementConsole:
						brivobexClientInfo.ClientType = ZenneRixClientType.ManagementConsole;
						brivobexPrincipal = ElvetixManagementServiceProxy.Instance.Service.AuthenticateUser(brivobexClientInfo);
						break;

					default:
						throw new ArgumentException("Invalid Client Type: " + ElvetixServiceProxyProperties.Instance.ClientType);
				}

				// If the principal comes back without being authenticated, bAccepted stays false,
				// and the method ends by closing connections and returning false.
				bAccepted = brivobexPrincipal.Identity.IsAuthenticated;

				// The password in Instance is restored from this copy before the change dialog
				// opens, after the session token was borrowed to fetch the requirements.
				string origPassword = ElvetixServiceProxyProperties.Instance.Password;
				if (bChangePassword)
				{
					// Profile administrators are refused here. Everyone else has the new session
					// id set as the access token, so the requirements call runs in that session,
					// and CloseConnections makes the proxies reconnect with it.
					if (!brivobexPrincipal.ZenneRixUserIdentity.IsProfileAdmin)
					{
						ElvetixServiceProxyProperties.Instance.AccessToken = brivobexPrincipal.ZenneRixUserIdentity.SessionId;
						CloseConnections();

						PasswordChangeAdditionalData passwordReqs = null;
						// If fetching the requirements fails, only a message is shown.
						// passwordReqs stays null, so neither the change prompt nor the permission
						// message follows, and the login continues with the original session.
						try
						{
							switch (ElvetixServiceProxyProperties.Instance.ClientType)
							{
								case ZenneRixClientType.SpeedConsole:
									passwordReqs = ElvetixDesktopServiceProxy.Instance.Service.GetPasswordRequirements();
									break;

								case ZenneRixClientType.ManagementConsole:
									passwordReqs = ElvetixManagementServiceProxy.Instance.Service.GetPasswordRequirements();
									break;

								default:
									throw new ArgumentException("This type of client cannot change their password during login: " + ElvetixServiceProxyProperties.Instance.ClientType);
							}
						}
						catch (Exception)
						{
							MessageBox.Show("An error occurred attempting to retrieve the password requirements.", "Password Requirements Error", MessageBoxButtons.OK, MessageBoxIcon.Error);
						}

						// If the user cancels the dialog or the change fails, execution falls
						// through and the original login is still accepted below.
						if (passwordReqs != null && passwordReqs.CanChangePassword)
						{
							// Clears the session token, restores the saved password and
							// reconnects, so the ChangePassword calls made from the dialog use
							// these settings rather than the session opened above.
							ElvetixServiceProxyProperties.Instance.AccessToken = null;
							ElvetixServiceProxyProperties.Instance.Password = origPassword;
							CloseConnections();

							bool isPasswordChanged = PromptUserToChangePassword(owner, "Change your password.", passwordReqs);
							if (isPasswordChanged)
							{
								return RetryLogin(owner); //This will get a new session with the changed password, and retry.
							}
						}
						else if (passwordReqs != null)
						{
							MessageBox.Show("Your user account does not have permissions to change their password.  " +
											"Please contact a system Administrator if you need to do so.",
											"Cannot Change Password", MessageBoxButtons.OK, MessageBoxIcon.Error);
						}
					}
					else
					{
						MessageBox.Show("You cannot change the Profile Administrators' password in the login screen.", "Cannot Change Password", MessageBoxButtons.OK, MessageBoxIcon.Error);
					}
				}

				if (bAccepted)
				{
					//Close the Proxy connections since we are caching the SessionId, including it in all future calls and attributing them to the existing session.
					//otherwise, the Proxy is maintaining a connection (without the sessionId) and we re-auth when it's called later. Proxy is stateful.
					ElvetixServiceProxyProperties.Instance.AccessToken = brivobexPrincipal.ZenneRixUserIdentity.SessionId;
					CloseConnections();
					// Set only on success, after the token is stored and the connections are
					// reset.
					Thread.CurrentPrincipal = brivobexPrincipal;
				}
			}
			catch (FaultException<ServerAuthenticationException> authEx)
			{
				// Server faults carry a reason code, and each code maps to its own message. For
				// MustChangePassword and PasswordExpired, the change dialog is offered when the
				// fault's PasswordChangeInfo allows it, and a successful change retries the login.
				switch (authEx.Detail.AuthenticationFailureReason)
				{
					case ElvetixAuthenticationStatus.UserDisabled:
						MessageBox.Show(owner, @"You cannot login with this user account because it is disabled.  " +
											@"Please login with another account, or contact your Elvetix adminstrator to enable your account.",
											@"User Account Disabled", MessageBoxButtons.OK, MessageBoxIcon.Error);
						break;

					case ElvetixAuthenticationStatus.InvalidCredentials:
					case ElvetixAuthenticationStatus.UserExpired:
					{
						MessageBox.Show(owner, @"Invalid Username or password", @"Authentication Error", MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1);
						break;
					}

					case ElvetixAuthenticationStatus.MustChangePassword:
					case ElvetixAuthenticationStatus.PasswordExpired:
					{
						if (!authEx.Detail.PasswordChangeInfo.CanChangePassword)
						{
							MessageBox.Show("You must contact your administrator to change your password.",
													"New Password Required", MessageBoxButtons.OK, MessageBoxIcon.Error);
						}
						else
						{
							bool isPasswordChanged = PromptUserToChangePassword(owner, authEx.Detail.AuthenticationFailureReason, authEx.Detail.PasswordChangeInfo);
							if (isPasswordChanged)
							{
								return RetryLogin(owner);
							}
						}
						break;
					}

					case ElvetixAuthenticationStatus.AccountTemporarilyLocked:
						MessageBox.Show(owner, "This account has been locked due to too many failed logins. Please try again later.",
												"Account Temporarily Locked", MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1);
						break;

					default:
						MessageBox.Show(owner, "There was an error logging into the Elvetix Management Console with that user.", "Login Error", MessageBoxButtons.OK, MessageBoxIcon.Error);
						break;
				}
			}
			catch (FaultException<ServerAuthorizationException> authzEx)
			{
				// Only ClientIpNotAllowed gets its own message; every other authorization reason
				// shares a generic one.
				if (authzEx.Detail.AuthorizationFailureReason == ElvetixAuthorizationFailureReason.ClientIpNotAllowed)
				{
					MessageBox.Show(owner, "Your computer is not authorized to access the Desktop Client.", "Authorization Error", MessageBoxButtons.OK, MessageBoxIcon.Error);
				}
				else
				{
					MessageBox.Show(owner, "You are not authorized to access the server.", "Authorization Error", MessageBoxButtons.OK, MessageBoxIcon.Error);
				}
			}
			catch (FaultException<ZenneRixLicenseException> licenseEx)
			{
				switch (licenseEx.Detail.LicenseFaultReason)
				{
					case ElvetixLicenseFaultReason.LicenseExpired:
						MessageBox.Show(owner, @"Your license has expired.", @"License Error", MessageBoxButtons.OK, MessageBoxIcon.Error);
						break;

					case ElvetixLicenseFaultReason.InvalidLicense:
					case ElvetixLicenseFaultReason.LicenseInfoInvalid:
						MessageBox.Show(owner, @"You have an invalid license.", @"License Error", MessageBoxButtons.OK, MessageBoxIcon.Error);
						break;

					default:
						MessageBox.Show(owner, @"There is an error with your license.", @"License Error", MessageBoxButtons.OK, MessageBoxIcon.Error);
						break;
				}
			}
			catch (ElvetixAuthenticationException elvetixAuthException)
			{
				// Gives the same mapping for authentication failures raised as
				// ElvetixAuthenticationException instead of as a service fault. Here the exception
				// itself carries PasswordReqs, and ChangePasswordNotAllowed is a separate reason
				// instead of a flag.
				switch (elvetixAuthException.AuthenticationFailureReason)
				{
					case ElvetixAuthenticationStatus.UserDisabled:
						MessageBox.Show(owner, @"You cannot login with this user account because it is disabled.  " +
											@"Please login with another account, or contact your Elvetix adminstrator to enable your account.",
										@"User Account Disabled", MessageBoxButtons.OK, MessageBoxIcon.Error);
						break;

					case ElvetixAuthenticationStatus.InvalidCredentials:
					case ElvetixAuthenticationStatus.UserExpired:
					{
						MessageBox.Show(owner, @"Invalid Username or password", @"Authentication Error", MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1);
						break;
					}

					case ElvetixAuthenticationStatus.ChangePasswordNotAllowed:
					{
						MessageBox.Show("You must contact your administrator to change your password.",
						                "New Password Required", MessageBoxButtons.OK, MessageBoxIcon.Error);
						break;
					}

					case ElvetixAuthenticationStatus.MustChangePassword:
					case ElvetixAuthenticationStatus.PasswordExpired:
					{
						bool isPasswordChanged = PromptUserToChangePassword(owner, elvetixAuthException.AuthenticationFailureReason, elvetixAuthException.PasswordReqs);
						if (isPasswordChanged)
						{
							return RetryLogin(owner);
						}
						break;
					}

					case ElvetixAuthenticationStatus.AccountTemporarilyLocked:
						MessageBox.Show(owner, "This account has been locked due to too many failed logins. Please try again later.",
							"Account Temporarily Locked", MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1);
						break;

					default:
						MessageBox.Show(owner, "There was an error logging into the Elvetix Management Console with that user.", "Login Error", MessageBoxButtons.OK, MessageBoxIcon.Error);
						break;
				}
			}
			catch (Exception e)
			{
				// Any other failure, including the ArgumentException for an unsupported client
				// type, is shown with the full exception details.
				StringBuilder details = new StringBuilder();
				e.WriteExceptionDetails(details);
				ErrorMessageDialog.ShowErrorMessage(owner, string.Empty, "Login Error", "There was an error logging in.", details.ToString(), e);
			}

			// Resets the connections after a failed attempt, so the next call starts from the
			// current settings.
			if (!bAccepted)
			{
				CloseConnections();
				return false; //ErrorMessageDialog or MessageBox has already been shown to notify the user.
			}

			return bAccepted;
		}

		/// <summary>
		/// Closes the management and speed-console connections and then all connections. It then
		/// re-enters TryLogin with the shared Instance, which now holds the changed password.
		/// bChangePassword is false, so the change offer is not repeated. Each successful forced
		/// password change adds one level of recursion.
		/// </summary>
		private static bool RetryLogin(IWin32Window owner)
		{
			ZenneRixWcfClient.CloseManagementConnection();
			ZenneRixWcfClient.CloseSpeedConsoleConnection();
			CloseConnections();
			return TryLogin(owner, ElvetixServiceProxyProperties.Instance, false); //This will get a new session with the changed password, and retry.
		}

		/// <summary>
		/// Closes every WCF connection and reapplies Instance to the legacy web request defaults.
		/// In this class, each change to the token or password in Instance is followed by this
		/// call, either directly or through RetryLogin.
		/// </summary>
		public static void CloseConnections()
		{
			ZenneRixWcfClient.CloseConnections();
			LegacyWebClientExtensionMethods.SetDefaultElvetixWebRequestProperties(ElvetixServiceProxyProperties.Instance);
		}

		/// <summary>
		/// Maps the two reasons that force a change to a dialog caption; any other reason throws an
		/// ArgumentException.
		/// </summary>
		private static bool PromptUserToChangePassword(IWin32Window owner, ElvetixAuthenticationStatus changePasswordReason, PasswordRequirements passwordReqs)
		{
			string message;
			switch (changePasswordReason)
			{
				case ElvetixAuthenticationStatus.MustChangePassword: message = "You are required to change your password."; break;
				case ElvetixAuthenticationStatus.PasswordExpired:
					message = "Your Password Expired.  Create a new one."; break;
				default:
					throw new ArgumentException("Invalid Reason to change your password: " + changePasswordReason, "changePasswordReason");
			}

			return PromptUserToChangePassword(owner, message, passwordReqs);
		}

		/// <summary>
		/// Shows the change dialog again until the user cancels it or the service answers. If the
		/// service returns true, the new password is stored in Instance and the method returns
		/// true. A false result, an InvalidUserAccount fault or any other exception returns false
		/// at once. The other ChangePasswordException reasons show a message and reopen the dialog
		/// for another try. Client types other than the two consoles throw an ArgumentException.
		/// </summary>
		private static bool PromptUserToChangePassword(IWin32Window owner, string message, PasswordRequirements passwordReqs)
		{
			switch (ElvetixServiceProxyProperties.Instance.ClientType)
			{
				case ZenneRixClientType.SpeedConsole:
				case ZenneRixClientType.ManagementConsole:
					using (ChangePasswordDialog changePwdDlg = new ChangePasswordDialog(ElvetixServiceProxyProperties.Instance.Username))
						{
						changePwdDlg.StartPosition = FormStartPosition.CenterParent;
						changePwdDlg.ApplyControlTheme();

						changePwdDlg.Caption = message;
						changePwdDlg.PasswordRequirements = passwordReqs;

						while (changePwdDlg.ShowDialog(owner) == DialogResult.OK)
						{
							try
							{
								bool isChanged = false;
								switch (ElvetixServiceProxyProperties.Instance.ClientType)
								{
									case ZenneRixClientType.SpeedConsole: isChanged = ElvetixDesktopServiceProxy.Instance.Service.ChangePassword(changePwdDlg.Password); break;
									case ZenneRixClientType.ManagementConsole: isChanged = ElvetixManagementServiceProxy.Instance.Service.ChangePassword(changePwdDlg.Password); break;
								}

								if (isChanged)
								{
									// Stored so that RetryLogin authenticates with the new
									// password.
									ElvetixServiceProxyProperties.Instance.Password = changePwdDlg.Password;
									return true;
								}
								return false;
							}
							catch (FaultException<ChangePasswordException> changePasswordEx)
							{
								switch (changePasswordEx.Detail.Reason)
								{
									case ChangePasswordErrorReason.InvalidPassword:
										MessageBox.Show(owner, "The password cannot be the same as the existing one.  Please try again.", "Password Change Error", MessageBoxButtons.OK, MessageBoxIcon.Error);
										break;

									case ChangePasswordErrorReason.PasswordPolicyNotMet:
										MessageBox.Show(owner, "The minimum password requirements were not met.  Please try again.", "Password Change Error", MessageBoxButtons.OK, MessageBoxIcon.Error);
										break;

									case ChangePasswordErrorReason.InvalidUserAccount:
										MessageBox.Show(owner, "You cannot change the password on this type of user account.", "Password Change Error", MessageBoxButtons.OK, MessageBoxIcon.Error);
										return false;

									default:
										MessageBox.Show(owner, "An error occurred trying to change the password", "Password Change Error", MessageBoxButtons.OK, MessageBoxIcon.Error);
										break;
								}
							}
							catch (Exception)
							{
								MessageBox.Show(owner, "An error occurred trying to change the password", "Password Change Error", MessageBoxButtons.OK, MessageBoxIcon.Error);
								return false;
							}
						}
						}
					return false;
			}
			throw new ArgumentException("Your current client does not support changing password.");
		}
	}
}
