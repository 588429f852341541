/*
 * Presents a native timber material together with two design code strings. The strings are held in
 * managed fields and never sent to native code. Name is copied from the native material on each
 * read.
 */
using System;
using msclr;

namespace GsaAPI.Materials
{
  #region TimberMaterial


  /// <summary>
  /// Defines a timber material specification.
  /// </summary>
  public unsafe class TimberMaterial : TimberMaterialBase
  {
    internal string _concretedesignCode;
    internal string _steeldesignCode;
    /// <summary>
    /// Sets up native ownership in the base, then stores the two codes. If storing them throws, the
    /// finally block disposes this instance so native data without an owner is freed.
    /// </summary>
    internal TimberMaterial(Pellenex.Data.Design.CMatTimber* material, string concreteDesignCode, string steelDesignCode, Object owner) : base(material, owner)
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
    /// The stored code can only be replaced after CheckEditability has run.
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
    /// Works like ConcreteDesignCode on the steel code field.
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
    /*
    ** \brief Name.
    */
    public string Name
    {
      // Converts the native name to a C string and copies it into a new managed string, then keeps
      // the wrapper alive until the copy is done.
      get { string value = new string(Core.Wrapper.Wrap3dCore.toCString(Pellenex.Geometry.Utilities.getName(Wrapped()))); GC.KeepAlive(this);return value; }
    }
  }
  #endregion
}
