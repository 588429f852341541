using System;
using System.Runtime.CompilerServices;
using System.Runtime.InteropServices;
using System.Runtime.InteropServices.ComTypes;
namespace Interop.Gsa_10_3
{
    /// <summary>
    /// The strongly-typed enumeration generated from the type library.
    /// </summary>
    public enum MaterialType
    {
        /// <summary>
        /// The UNDEF element of the MaterialType enumeration.
        /// </summary>
        UNDEF = 0,
        /// <summary>
        /// The GENERIC element of the MaterialType enumeration.
        /// </summary>
        GENERIC = 0,
        /// <summary>
        /// The STEEL element of the MaterialType enumeration.
        /// </summary>
        STEEL = 1,
        /// <summary>
        /// The CONCRETE element of the MaterialType enumeration.
        /// </summary>
        CONCRETE = 2,
        /// <summary>
        /// The ALUMINIUM element of the MaterialType enumeration.
        /// </summary>
        ALUMINIUM = 3,
        /// <summary>
        /// The GLASS element of the MaterialType enumeration.
        /// </summary>
        GLASS = 4,
        /// <summary>
        /// The FRP element of the MaterialType enumeration.
        /// </summary>
        FRP = 5,
        /// <summary>
        /// The REBAR element of the MaterialType enumeration.
        /// </summary>
        REBAR = 6,
        /// <summary>
        /// The TIMBER element of the MaterialType enumeration.
        /// </summary>
        TIMBER = 7,
        /// <summary>
        /// The FABRIC element of the MaterialType enumeration.
        /// </summary>
        FABRIC = 8,
        /// <summary>
        /// The SOIL element of the MaterialType enumeration.
        /// </summary>
        SOIL = 9,
    }

    /// <summary>
    /// Record marshalled by COM as a VT_RECORD element of a SafeArray; field order and sequential
    /// layout with 8-byte packing must match the type library, so fields cannot be reordered or
    /// inserted.
    /// </summary>
    [Guid("B466869E-7E42-4244-AB90-823FE8085B26")]
    [StructLayout(LayoutKind.Sequential, Pack = 8)]
    public struct GsaNode
    {
        public int Ref;

        [MarshalAs(UnmanagedType.BStr)]
        public string Name;

        public int Color;

        /// <summary>
        /// Coordinates arrive as a SafeArray of doubles, so the length comes from the server rather
        /// than from this declaration.
        /// </summary>
        [MarshalAs(UnmanagedType.SafeArray, SafeArraySubType = System.Runtime.InteropServices.VarEnum.VT_R8)]
        public double[] Coor;

        /// <summary>
        /// Restraint flags arrive as a SafeArray of 32-bit integers, with the length set by the
        /// server.
        /// </summary>
        [MarshalAs(UnmanagedType.SafeArray, SafeArraySubType = System.Runtime.InteropServices.VarEnum.VT_I4)]
        public int[] Restraint;

        public int SpringProperty;

        public int MassProperty;

        public int DamperProperty;
    }

    /// <summary>
    /// Section record laid out to match the type library; reordering fields would shift every later
    /// value read from COM.
    /// </summary>
    [Guid("BDBD3F00-FA3C-4F06-9895-724EA7BB6EF8")]
    [StructLayout(LayoutKind.Sequential, Pack = 8)]
    public struct GsaSection
    {
        public int Ref;

        [MarshalAs(UnmanagedType.BStr)]
        public string Name;

        public int Color;

        [MarshalAs(UnmanagedType.BStr)]
        public string SectDesc;

        public int Material;

        /// <summary>
        /// Kept as a plain int at this boundary, so a cast to MaterialType is needed; UNDEF and
        /// GENERIC share 0, so a zero value cannot tell them apart.
        /// </summary>
        public int eMatType;

        public int MaterialGrade;

        /// <summary>
        /// Section properties arrive as a SafeArray of doubles whose length is set by the server.
        /// </summary>
        [MarshalAs(UnmanagedType.SafeArray, SafeArraySubType = System.Runtime.InteropServices.VarEnum.VT_R8)]
        public double[] Props;
    }

    /// <summary>
    /// COM import of the automation interface; methods bind by DispId, so the ids must stay as the
    /// type library declares them.
    /// </summary>
    [Guid("FDFBB6AE-D4E5-471F-AFEA-84E236695A83")]
    [ComImport()]
    public interface IComAuto
    {

        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
        [DispId(1)]
        short Open([In, MarshalAs(UnmanagedType.BStr)] string sPathName);

        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
        [DispId(6)]
        short Close();

        /// <summary>
        /// Returns a VARIANT unpacked to object, so callers must check its runtime type before
        /// casting.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
        [DispId(9)]
        [return: MarshalAs(UnmanagedType.Struct)]
        object GwaCommand([In, MarshalAs(UnmanagedType.BStr)] string sCommand);

        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
        [DispId(15)]
        [return: MarshalAs(UnmanagedType.BStr)]
        string Arg([In] int iIndex, [In, MarshalAs(UnmanagedType.BStr)] string sLine);

        /// <summary>
        /// Result extraction reads the axis, case and data reference set here, so this call comes
        /// before the extraction and unit factor calls.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
        [DispId(17)]
        short Output_Init([In] int iFlags, [In, MarshalAs(UnmanagedType.BStr)] string sAxis, [In, MarshalAs(UnmanagedType.BStr)] string sCase, [In] int iDataRef, [In] int iNumEqInt1DPos);

        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
        [DispId(22)]
        float Output_UnitFactor();

        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
        [DispId(23)]
        short Output_DataExist([In] int iRef);

        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
        [DispId(24)]
        int Output_NumElemPos([In] int iRef);

        /// <summary>
        /// Returns a VARIANT as object, and its shape depends on the data reference passed to
        /// initialisation.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
        [DispId(26)]
        [return: MarshalAs(UnmanagedType.Struct)]
        object Output_Extract([In] int iRef, [In] int iPos);

        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
        [DispId(28)]
        short CaseExist([In, MarshalAs(UnmanagedType.BStr)] string sCaseOp, [In] int iRef);

        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
        [DispId(30)]
        int CaseNumPerm([In, MarshalAs(UnmanagedType.BStr)] string sCaseOp, [In] int iRef);

        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
        [DispId(44)]
        int MembNumElem([In] int iRef);

        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
        [DispId(45)]
        int MembElemNum([In] int iRef, [In] int iIdx);

        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
        [DispId(46)]
        int ElemMembNum([In] int iRef);

        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
        [DispId(71)]
        short NodeConnectedEnt([In] GsaEntity entityType, [In] int nodeRef, [MarshalAs(UnmanagedType.SafeArray, SafeArraySubType = System.Runtime.InteropServices.VarEnum.VT_I4)] out int[] entRefs);

        /// <summary>
        /// The output array is allocated by the COM server; the managed side only receives it.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
        [DispId(73)]
        short Nodes([In, MarshalAs(UnmanagedType.SafeArray, SafeArraySubType = System.Runtime.InteropServices.VarEnum.VT_I4)] int[] nodeRefs, [MarshalAs(UnmanagedType.SafeArray, SafeArraySubType = System.Runtime.InteropServices.VarEnum.VT_RECORD)] out GsaNode[] objNodes);

        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
        [DispId(75)]
        short Elements([In, MarshalAs(UnmanagedType.SafeArray, SafeArraySubType = System.Runtime.InteropServices.VarEnum.VT_I4)] int[] elemRefs, [MarshalAs(UnmanagedType.SafeArray, SafeArraySubType = System.Runtime.InteropServices.VarEnum.VT_RECORD)] out GsaElement[] objElems);

        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
        [DispId(77)]
        short Sections([In, MarshalAs(UnmanagedType.SafeArray, SafeArraySubType = System.Runtime.InteropServices.VarEnum.VT_I4)] int[] sectRefs, [MarshalAs(UnmanagedType.SafeArray, SafeArraySubType = System.Runtime.InteropServices.VarEnum.VT_RECORD)] out GsaSection[] objSections);
    }
}
