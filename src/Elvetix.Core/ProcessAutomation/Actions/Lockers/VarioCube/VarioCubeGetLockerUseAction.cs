/*
 * A locker action with two required settings, a tenant id and a cube id, offered on Android and
 * iOS.
 */
using Elvetix.Core.ObjectSerializer;
using Elvetix.Core.ServiceAccounts;

namespace Elvetix.Core.ProcessAutomation.Actions.Lockers.VarioCube
{
	[SupportsClientProcess(ZenneRixClientType.Mobile_Android, "*")]
	[SupportsClientProcess(ZenneRixClientType.Mobile_iOS, "*")]
	[LockerServiceAccount(ServiceAccountType.VarioCubeLockerApi)]
	public class VarioCubeGetLockerUseAction : LockerAction
	{
		[LockerProperty("Tenant Id", Required = true)]
		public string TenantId { get; set; }

		[LockerProperty("Cube Id", Required = true)]
		public string CubeId { get; set; }

		/// <summary>
		/// Puts both ids on a new HTML line after the base text, for example "&lt;br/&gt;TenantId:
		/// t1, CubeId: c9".
		/// </summary>
		public override string ToString()
		{
			var text = base.ToString();
			text += "<br/>";
			text = $"{text}TenantId: {TenantId}, CubeId: {CubeId}";
			return text;
		}
	}
}
