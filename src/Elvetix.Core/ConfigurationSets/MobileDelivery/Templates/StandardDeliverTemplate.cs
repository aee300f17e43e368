/*
 * Fills in a preset delivery configuration set: an items query, a summary query that groups a
 * #items table by destination and status, and the columns shown from each result.
 */
namespace Elvetix.Core.ConfigurationSets.MobileDelivery.Templates
{
    [ConfigurationSetTemplate("MobileDelivery", "Standard Delivery")]
    public class StandardDeliverTemplate : DeliveryConfigurationSet
    {
        public StandardDeliverTemplate()
        {
            // Only assets whose status row for the same profile has HotSyncAction = 1 are
            // returned; @profileid and @clientname must be supplied.
            this.ItemsQuery =
@"SELECT  ac.AhId, 
        ac.DestinationId, ac.HStatus,
        ac.AssetId, ac.HStatus AS [Status]
FROM    dbo.VIEW_ASSETCURRENT ac
INNER JOIN  dbo.Status s
    ON  ac.HStatus = s.StatusName
    AND s.ProfileId = ac.ProfileId
WHERE   s.HotSyncAction = 1 
        AND ac.ProfileId = @profileid
        AND ac.DestinationId = @clientname";
            // As in the other templates, the Status join filters on ProfileId; the summary's
            // Recipient join does not.
            this.SummaryViewQuery =
@"SELECT rd.FullName AS [_Name], g.cnt AS [_Count], g.HStatus AS [Status], rd.RecipVar1, g.DestinationId
FROM
	(
		SELECT COUNT(1) AS cnt, DestinationId, HStatus
		FROM #items
		GROUP BY DestinationId, HStatus
	) g
INNER JOIN dbo.Recipient rd
	ON 	g.DestinationId = rd.EmpId";
            this.ItemSelectionColumns = new string[] {"DestinationId", "Status"};
            // _Name and _Count are aliases from the summary query; DestinationId is selected there
            // but not shown.
            this.SummaryViewColumns = new string[] {"_Name", "_Count", "Status", "RecipVar1"};
            this.ItemViewColumns = new string[] { "AssetId", "Status" };
        }
    }
}
