/*
 * Class-only attribute that ties a locker action class to one service account type, set through
 * the constructor.
 */
using System;

using Elvetix.Core.ServiceAccounts;

namespace Elvetix.Core.ProcessAutomation.Actions.Lockers
{
	[AttributeUsage(AttributeTargets.Class)]
	public class LockerServiceAccountAttribute : Attribute
	{
		public LockerServiceAccountAttribute(ServiceAccountType serviceAccountType)
		{
			ServiceAccountType = serviceAccountType;
		}

		public ServiceAccountType ServiceAccountType { get; set; }
	}
}
