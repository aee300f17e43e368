/*
 * Input fields for advanced relationships, in numbered bands: AssetID is 0 and ItemVarN equals N,
 * record fields start at 100, and HVarN equals 200 + N, so HVar2 is 202. Any is -1.
 */
namespace Elvetix.Contracts.Data.AdvancedRelationships
{
    public enum InputContextField
    {
        Any = -1,
        AssetID = 0,
        ItemVar1 = 1,
        ItemVar2 = 2,
        ItemVar3 = 3,
        ItemVar4 = 4,
        ItemVar5 = 5,
        ItemVar6 = 6,
        ItemVar7 = 7,
        ItemVar8 = 8,
        ItemVar9 = 9,
        ItemVar10 = 10,
        ItemVar11 = 11,
        ItemVar12 = 12,
        ItemVar13 = 13,
        ItemVar14 = 14,
        ItemVar15 = 15,
        ItemVar16 = 16,
        ItemVar17 = 17,
        ItemVar18 = 18,
        ItemVar19 = 19,
        ItemVar20 = 20,
        CurrentID = 100,
        ParentID = 101,
        OwnerID = 102,
        Status = 103,
        HVar1 = 201,
        HVar2 = 202,
        HVar3 = 203,

        /// <summary>
        /// The largest int value, which lies outside every band above.
        /// </summary>
        Unknown = int.MaxValue
    }
}
