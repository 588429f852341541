#pragma warning disable CS1591

namespace Interop.Gsa_10_3
{
    [global::System.Runtime.InteropServices.GuidAttribute("5B748F06-D97E-47D8-8281-B84DDB4D50CE")]
    [global::System.Runtime.InteropServices.StructLayout(global::System.Runtime.InteropServices.LayoutKind.Sequential, Pack = 8)]
    public partial struct GsaElement
    {
        public int Ref;

        [global::System.Runtime.InteropServices.MarshalAsAttribute(global::System.Runtime.InteropServices.UnmanagedType.BStr)]
        public string Name;

        public int Color;

        public int eType;

        public int Property;

        public int Group;

        /// <summary>
        /// Number of valid entries in Topo.
        /// </summary>
        public int NumTopo;

        [global::System.Runtime.InteropServices.MarshalAsAttribute(global::System.Runtime.InteropServices.UnmanagedType.SafeArray, SafeArraySubType = global::System.Runtime.InteropServices.VarEnum.VT_I4)]
        public int[] Topo;

        public double Beta;

        public int OrientNode;

        public int Dummy;

        public double TotalOrient;
    }
}
