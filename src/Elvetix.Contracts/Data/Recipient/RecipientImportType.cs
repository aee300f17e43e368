/*
 * Import selection in which PeopleAndPlaces (3) equals Places (1) plus People (2).
 */
namespace Elvetix.Contracts.Data.Recipient
{
    public enum RecipientImportType
    {
        None = 0,
        Places = 1,
        People = 2,
        PeopleAndPlaces = 3,
    }
}
