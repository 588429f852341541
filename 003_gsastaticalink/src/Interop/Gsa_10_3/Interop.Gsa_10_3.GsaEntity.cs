#pragma warning disable CS1591

namespace Interop.Gsa_10_3
{
    [global::System.Runtime.InteropServices.TypeIdentifierAttribute("20DB867B-F831-4BD2-8A3E-9EE5BF9FB6C2", "Interop.Gsa_10_3.GsaEntity")]
    public enum GsaEntity
    {
        NODE = 1,
        ELEMENT = 2,
        MEMBER = 3,
    }
}
