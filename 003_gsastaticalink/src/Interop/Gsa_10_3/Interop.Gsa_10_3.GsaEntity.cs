#pragma warning disable CS1591

namespace Interop.Gsa_10_3
{
    public enum GsaEntity
    {
        NODE = 1,
        ELEMENT = 2,
        MEMBER = 3,
    }
}
