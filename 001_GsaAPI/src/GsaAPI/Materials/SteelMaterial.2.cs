using System;
using Pellenex.Data;
using Pellenex.Data.Design;

namespace GsaAPI.Materials
{
  /// <summary>
  /// Design codes are kept only in managed fields and are not passed to the native steel material.
  /// </summary>
  public class SteelMaterial : SteelMaterialBase
  {
    internal String _concretedesignCode;
    internal String _steeldesignCode;

    internal unsafe SteelMaterial(CMatSteel* material, Object owner) : base(material, owner) { }

    ///<summary>Concrete design code being used to design this material</summary>
    internal String ConcreteDesignCode
    {
      get { return _concretedesignCode; }
      set { _concretedesignCode = value; }
    }

    /// <summary>Steel design code being used to design this material</summary>
    internal String SteelDesignCode
    {
      get { return _steeldesignCode; }
      set { _steeldesignCode = value; }
    }

    /// <summary>Name of material</summary>
    public unsafe String Name { get { String val = new String(NativeMethods.ATL_CString_GetString((ATL.AtlBlock8*)NativeMethods.Pellenex_NamedEntity_Name_get((Pellenex.NamedEntity*)Wrapped()))); GC.KeepAlive(this); return val; } }
  }
}
