#pragma warning disable CS1591

namespace Interop.Gsa_10_3
{
    /// <summary>
    /// The coclass interface of the GSA automation object; the link casts the created object to it.
    /// </summary>
    [global::System.Runtime.InteropServices.GuidAttribute("FDFBB6AE-D4E5-471F-AFEA-84E236695A83")]
    [global::System.Runtime.InteropServices.ComImport()]
    public interface ComAuto : IComAuto
    {
    }
}
