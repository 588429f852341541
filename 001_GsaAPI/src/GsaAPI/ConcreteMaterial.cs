using System;
using GsaAPI;
using System.Runtime.InteropServices;
using Pellenex;
using Pellenex.Data;
using MatConc = Pellenex.Data.Design.CMatConc;

namespace GsaAPI
{
  /// <summary>
  /// Wraps a native concrete material pointer; when an owner object is given, the owner keeps the
  /// native memory and this wrapper never frees it.
  /// </summary>
  public class ConcreteMaterialWrapper : SidAblility, IDisposable
  {
    private object m_owner;
    private unsafe MatConc* m_pWrapped;
    internal unsafe MatConc* Wrapped()
    {
      return m_pWrapped;
    }

    internal unsafe ConcreteMaterialWrapper(MatConc* wrapped, object owner)
    {
      m_owner = owner;
      m_pWrapped = wrapped;
    }

    /// <summary>
    /// Frees native memory only for unowned wrappers, and nulls the pointer so a second Dispose or
    /// the finalizer does nothing.
    /// </summary>
    private unsafe void Dispose_Immediate()
    {
      if (m_owner == null)
      {
        MatConc* _ptr;
        if ((_ptr = m_pWrapped) != null)
        {
          var _ptr1 = _ptr;
          Module1.dsq(_ptr1);
          // The size passed to delete must match the native object's size, so keep it in step with
          // the native type.
          Module1.delete(_ptr1, 2224uL);
          m_pWrapped = null;
        }
      }
    }

    [System.Runtime.ExceptionServices.HandleProcessCorruptedStateExceptions()]
    protected virtual void Dispose([MarshalAs(UnmanagedType.U1)] bool disposing)
    {
      // Both the explicit and finalizer paths free the same way, because only native memory is
      // held.
      Dispose_Immediate();
    }

    ~ConcreteMaterialWrapper()
    {
      Dispose(false);
    }

    public void Dispose()
    {
      Dispose(true);
      // KeepAlive keeps this object reachable until the native release has finished, so the
      // finalizer cannot run during Dispose.
      GC.SuppressFinalize(this);
      GC.KeepAlive(this);
    }
  }
}

namespace GsaAPI.Materials
{
  /// <summary>
  /// Represents a concrete material.
  /// </summary>
  public class ConcreteMaterial : ConcreteMaterialWrapper
  {
    /// <summary>
    /// Owner is passed through unchanged; null makes this instance responsible for freeing the
    /// native material.
    /// </summary>
    internal unsafe ConcreteMaterial(MatConc* material, object owner) : base(material, owner)
    {
    }

    internal string _concretedesignCode;
    internal string _steeldesignCode;

    /// <summary>
    /// Gets or sets the concrete design code.
    /// </summary>
    internal string ConcreteDesignCode
    {
      get
      {
        return _concretedesignCode;
      }
      set
      {
        _concretedesignCode = value;
      }
    }

    /// <summary>
    /// Gets or sets the steel design code.
    /// </summary>
    internal string SteelDesignCode
    {
      get
      {
        return _steeldesignCode;
      }
      set
      {
        _steeldesignCode = value;
      }
    }

    /// <summary>
    /// Gets the name of the material
    /// </summary>
    public unsafe string Name
    {
      get
      {
        // Reads the native name and copies it into a managed string before KeepAlive, so the
        // native buffer outlives the copy.
        string _str = new string(Module1.dkl((ATL.AtlBlock8*)Module1.dki((NamedEntity*)Wrapped())));
        GC.KeepAlive(this);
        return _str;
      }
    }
  }
}
