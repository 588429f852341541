#pragma warning disable CS1591

namespace Interop.Gsa_10_3
{
    [global::System.Runtime.InteropServices.GuidAttribute("2DB40E72-08B7-417F-8249-48D83BCE1135")]
    public enum ElementType
    {
        BAR = 1,
        BEAM = 2,
        SPRING = 3,
        QUAD4 = 5,
        QUAD8 = 6,
        TRI3 = 7,
        TRI6 = 8,
        LINK = 9,
        CABLE = 10,
        BRICK8 = 12,
        WEDGE6 = 14,
        TETRA4 = 16,
        SPACER = 19,
        STRUT = 20,
        TIE = 21,
        ROD = 23,
        DAMPER = 24,
        PYRAMID5 = 26,
    }
}
