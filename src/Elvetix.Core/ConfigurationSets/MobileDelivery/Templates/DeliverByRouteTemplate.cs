/*
 * A MobileDelivery template that lists deliveries by route, where a route is a recipient's
 * RecipVar1 value; the constructor fills in all the queries and column lists.
 */
using System;

namespace Elvetix.Core.ConfigurationSets.MobileDelivery.Templates
{
    [ConfigurationSetTemplate("MobileDelivery", "Deliver By Route")]
    public class DeliverByRouteTemplate : DeliveryConfigurationSet
    {
        public DeliverByRouteTemplate()
        {
            // Returns one KEY/NAME row for each distinct non-empty RecipVar1 among recipients with
            // Status 1 under @profileid.
            this.RouteQuery =
            @"SELECT  DISTINCT RecipVar1 AS [KEY],
        RecipVar1 AS [NAME]
FROM    dbo.Recipient
WHERE   ProfileId = @profileid
        AND Status = 1
        AND ISNULL(RecipVar1,'') <> ''
ORDER BY RecipVar1
";
            // Selects items whose status has HotSyncAction 1, that have a destination, whose
            // AssetId does not start with PK, and whose recipient's RecipVar1 is among the KEY
            // values in @routes.
            this.ItemsQuery =
            @"SELECT  ac.AhId,
        ac.DestinationId, ac.HStatus,
        ac.AssetId, ac.HStatus AS [Status], ac.ItemVar1 as Sender, ac.ItemVar3 as [Package Type], ac.ProfileId
FROM    dbo.VIEW_AssetCurrent ac
INNER JOIN dbo.Status s
    ON 
        ac.HStatus = s.StatusName 
        AND ac.ProfileId = s.ProfileId
INNER JOIN dbo.Recipient rd
    ON 
        ac.DestinationId = rd.EmpId 
        AND ac.ProfileId = rd.ProfileId
WHERE   s.HotSyncAction = 1
        AND ac.ProfileId = @profileid
        AND ac.DestinationId IS NOT NULL
        AND AssetId NOT LIKE 'PK%'
AND rd.RecipVar1 IN (SELECT [key] FROM @routes)
";
            // Reads the #items temp table, so the item rows must already be stored there; it
            // counts them per destination and adds the recipient's name and route.
            this.SummaryViewQuery =
@"SELECT  rd.FullName AS [_Name], g.cnt AS [_Count], rd.RecipVar1, g.DestinationId,
        g.DestinationId as _CurrentId, rd.Recipvar1 as Route, rd.Recipvar2 as Mailstop
FROM    (
            SELECT COUNT(1) AS cnt, DestinationId, ProfileId
            FROM #items
            GROUP BY DestinationId, ProfileId
        ) g
INNER JOIN dbo.Recipient rd
    ON 
        g.DestinationId = rd.EmpId 
        AND g.ProfileID = rd.ProfileID
ORDER BY RecipVar1
";
            // Each name matches a column the queries above return, e.g. _Name and _Count come from
            // the summary aliases.
            this.ItemSelectionColumns = new string[] {"DestinationId"};
            this.SummaryViewColumns = new string[] {"_Name", "_Count", "RecipVar1"};
            this.ItemViewColumns = new string[] { "AssetId", "Status" };
            this.ScanLookupColumns = new string[] { "AssetId", "DestinationId" };
        }
    }
}
