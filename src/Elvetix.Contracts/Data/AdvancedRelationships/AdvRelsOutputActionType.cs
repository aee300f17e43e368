/*
 * Kinds of output action for advanced relationships, each with an explicit number, from
 * SetIntraField at 0 to SetToDoFilter at 11.
 */
namespace Elvetix.Contracts.Data.AdvancedRelationships
{
    public enum AdvRelsOutputActionType
    {
        SetIntraField = 0,
        SetSetting = 3,
        GetIntraField = 4,
        GetValuesFromDb = 5,
        AddItemToManifest = 6,
        SubmitManifest = 7,
        GenerateRandomString = 8,
        SubmitBackgroundAsset = 9,
        MessageBox = 10,

        // login setup stuffs
        SetToDoFilter = 11,
    }
}
