/*
 * Output field codes for advanced relationships, numbered without gaps from 0 to 31. History vars
 * and item vars are offset: HVarN is N + 6 and ItemVarN is N + 11, so HVar1 is 7 and ItemVar20 is
 * 31.
 */
namespace Elvetix.Contracts.Data.AdvancedRelationships
{
    /// <summary>
    /// Output fields that can be utilized by an advanced relationship.
    /// </summary>
    public enum AdvRelationshipOutputField
    {
        AssetID = 0,
        CurrentID = 1,
        Location = 2,
        ParentID = 3,
        LocationName = 4,
        ExtCarrier = 5,
        Status = 6,
        HVar1 = 7,
        HVar2 = 8,
        HVar3 = 9,
        HVar4 = 10,
        HVar5 = 11,
        ItemVar1 = 12,
        ItemVar2 = 13,
        ItemVar3 = 14,
        ItemVar4 = 15,
        ItemVar5 = 16,
        ItemVar6 = 17,
        ItemVar7 = 18,
        ItemVar8 = 19,
        ItemVar9 = 20,
        ItemVar10 = 21,
        ItemVar11 = 22,
        ItemVar12 = 23,
        ItemVar13 = 24,
        ItemVar14 = 25,
        ItemVar15 = 26,
        ItemVar16 = 27,
        ItemVar17 = 28,
        ItemVar18 = 29,
        ItemVar19 = 30,
        ItemVar20 = 31,
    }
}
