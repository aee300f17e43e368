/*
 * Settings for creating a locker delivery. LockerProperty sorts them into Delivery, Metadata,
 * Recipient, Destination and Storage groups and marks each one required or optional. It inherits
 * the service account id and the single result variable from LockerAction.
 */
using Elvetix.Core.ObjectSerializer;
using Elvetix.Core.ServiceAccounts;

namespace Elvetix.Core.ProcessAutomation.Actions.Lockers.VarioCube
{
	[SupportsClientProcess(ZenneRixClientType.Mobile_Android, "*")]
	[SupportsClientProcess(ZenneRixClientType.Mobile_iOS, "*")]
	[LockerServiceAccount(ServiceAccountType.VarioCubeLockerApi)]
	public class VarioCubeNewDeliveryAction : LockerAction
	{
		/// <summary>
		/// Starts with ContinueOnError switched on; the other locker action class here leaves it
		/// untouched.
		/// </summary>
		public VarioCubeNewDeliveryAction()
		{
			ContinueOnError = true;
		}

		[LockerProperty("Tenant Id", Required = true, Group ="Delivery")]
		public string TenantId { get; set; }

		[LockerProperty("Lockerbank", Required = true, Group = "Delivery")]
		public string LockerBank { get; set; }

		[LockerProperty("Email", Required = true, Group = "Delivery")]
		public string Email { get; set; }

		[LockerProperty("Name", Required = true, Group = "Delivery")]
		public string Name { get; set; }

		[LockerProperty("Phone Number", Required = true, Group = "Delivery")]
		public string Phone { get; set; }

		[LockerProperty("Callback URL", Required = true, Group = "Metadata")]
		public string CallbackUrl { get; set; }

		[LockerProperty("Foreign ID", Required = false, Group = "Metadata")]
		public string ForeignId { get; set; }

		/// <summary>
		/// Display labels repeat across groups: "Email" appears in Delivery and Recipient, and
		/// "Name" in three groups, so a label is unique only together with its Group.
		/// </summary>
		[LockerProperty("Email", Required = false, Group = "Recipient")]
		public string RecipientEmail { get; set; }

		[LockerProperty("Phone", Required = false, Group = "Recipient")]
		public string RecipientPhone { get; set; }

		[LockerProperty("Pickup Key", Required = false, Group = "Recipient")]
		public string RecipientPickupKey { get; set; }

		[LockerProperty("Id", Required = false, Group = "Recipient")]
		public string RecipientId { get; set; }

		[LockerProperty("Name", Required = false, Group = "Recipient")]
		public string RecipientName { get; set; }

		[LockerProperty("Description", Required = true, Group = "Destination")]
		public string DestinationDescription { get; set; }

		[LockerProperty("Name", Required = true, Group = "Destination")]
		public string DestinationName { get; set; }

		[LockerProperty("Storage Key", Required = true, Group = "Storage")]
		public string StorageKey { get; set; }

		/// <summary>
		/// Kept as a string; nothing here parses or checks it as a duration.
		/// </summary>
		[LockerProperty("Storage Time Max", Required = true, Group = "Storage")]
		public string StorageTimeMax { get; set; }

		[LockerProperty("Storage Code", Required = true, Group = "Storage")]
		public string StorageCode { get; set; }

		/// <summary>
		/// Of all the settings, only TenantId appears in the summary.
		/// </summary>
		public override string ToString()
		{
			var text = base.ToString();
			text += "<br/>";
			text = $"{text}TenantId: {TenantId}";
			return text;
		}
	}
}
