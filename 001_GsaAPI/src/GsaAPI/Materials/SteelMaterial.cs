/*
 * Presents a native steel material alongside two design code strings. The code strings stay in
 * managed fields with no native counterpart. Name copies the material's native name into a managed
 * string on every read.
 */
using System;
using msclr;

namespace GsaAPI.Materials
{
  #region SteelMaterial


  /// <summary>
  /// Defines a steel material specification.
  /// </summary>
  public unsafe class SteelMaterial : SteelMaterialBase
  {
    internal string _concretedesignCode;
    internal string _steeldesignCode;
    /// <summary>
    /// The base records the pointer and owner first. If storing the codes afterwards throws, the
    /// finally block calls Dispose(true) so ownerless native data does not leak.
    /// </summary>
    internal SteelMaterial(Pellenex.Data.Design.CMatSteel* material, string concreteDesignCode, string steelDesignCode, Object owner) : base(material, owner)
    {
      bool success = false;
      try
      {
        _concretedesignCode = concreteDesignCode;
        _steeldesignCode = steelDesignCode;
        success = true;
      }
      finally
      {
        if (!success)
          this.Dispose(true);
      }
    }
    /// <summary>
    /// CheckEditability runs before the concrete code field changes.
    /// </summary>
    internal string ConcreteDesignCode
    {
      get
      {
        return _concretedesignCode;
      }
      set
      {
        if (this != null)
        {
          CheckEditability();
        }
        _concretedesignCode = value;
      }
    }
    /// <summary>
    /// The steel code setter follows the same check-then-assign order.
    /// </summary>
    internal string SteelDesignCode
    {

      get
      {
        return _steeldesignCode;
      }
      set
      {
        if (this != null)
        {
          CheckEditability();
        }
        _steeldesignCode = value;
      }
    }
    public string Name
    {
      get
      {
        // Converts the native name to a C string and copies it into a new managed string. The
        // KeepAlive below holds the wrapper until this copy has finished.
        string value = new string(Core.Wrapper.Wrap3dCore.toCString(Pellenex.Geometry.Utilities.getName(Wrapped())));
        GC.KeepAlive(this);
        return value;
      }
    }
  }
  #endregion
}
