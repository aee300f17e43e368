/*
 * A MobileDelivery template that lists the current client's recent deliveries, grouped by
 * destination and status; RouteQuery is left null, so no route selection is defined.
 */
using System.Collections.Generic;

namespace Elvetix.Core.ConfigurationSets.MobileDelivery.Templates
{
    [ConfigurationSetTemplate("MobileDelivery", "My Delivery List")]
    public class MyDeliveryListTemplate : DeliveryConfigurationSet
    {
        public MyDeliveryListTemplate()
        {
            // Selects items with HotSyncAction 1 for @profileid and @clientname whose HDate falls
            // within the last 30 days, because GETDATE() - 30 subtracts 30 days.
            this.ItemsQuery =
            @"SELECT  ac.AhId, 
        ac.DestinationId, ac.HStatus,
        ac.AssetId, ac.HStatus AS [Status], ac.profileid
FROM    dbo.VIEW_ASSETCURRENT ac
INNER JOIN  dbo.Status s
    ON  
        ac.HStatus = s.StatusName 
        AND ac.ProfileId = s.ProfileId
WHERE   s.HotSyncAction = 1 
        AND ac.ProfileId = @profileid
        AND (ac.ClientName = @clientname )
        AND HDate > GETDATE() - 30
";
            // Counts #items rows per destination and status, so one recipient appears once for
            // each status.
            this.SummaryViewQuery =
@"SELECT  rd.FullName AS [_Name], g.cnt AS [_Count], g.HStatus AS [Status], 
        rd.RecipVar2, g.DestinationId, g.DestinationId as _CurrentId
FROM
	(
		SELECT COUNT(1) AS cnt, DestinationId, HStatus, ProfileId
		FROM #items
		GROUP BY DestinationId, HStatus, ProfileId
	) g
INNER JOIN dbo.Recipient rd
	ON 	
        g.DestinationId = rd.EmpId 
        AND g.ProfileId = rd.ProfileId
";
            // Both selection columns exist in the summary result, with Status coming from the
            // HStatus alias.
            this.ItemSelectionColumns = new string[] {"DestinationId", "Status"};
            this.SummaryViewColumns = new string[] {"_Name", "_Count", "Status", "RecipVar2"};
            this.ItemViewColumns = new string[] { "AhId", "Status" };
            this.ScanLookupColumns = new string[] { "AssetId", "DestinationId" };
        }
    }
}
