/*
 * Wraps a native rebar material and pairs it with concrete and steel design-code strings that are
 * held only on the managed side. The base class frees the native material on disposal or
 * finalization unless an owner is recorded. The derived class adds the two codes and a read-only
 * name.
 */
namespace GsaAPI
{
  using System;
  using System.Runtime.ExceptionServices;

  public partial class RebarMaterialBase : SidAblility, IDisposable
  {
    /// <summary>
    /// Non-null means the native material is held elsewhere and is not freed here.
    /// </summary>
    private object m_owner;

    private unsafe Pellenex.Data.Design.CMatRebar* m_pWrapped;

    ~RebarMaterialBase()
    {
      this.Dispose(false);
    }

    internal unsafe Pellenex.Data.Design.CMatRebar* Wrapped()
    {
      return this.m_pWrapped;
    }

    private unsafe void ReleaseNative()
    {
      if (this.m_owner == null)
      {
        Pellenex.Data.Design.CMatRebar* wrapped = this.m_pWrapped;
        if (wrapped != null)
        {
          Module1.eio(wrapped);
          Module1.delete((void*)wrapped, 3816UL);
          this.m_pWrapped = null;
        }
      }
    }

    [HandleProcessCorruptedStateExceptions]
    protected virtual void Dispose(bool disposing)
    {
      this.ReleaseNative();
    }

    public void Dispose()
    {
      this.Dispose(true);
      GC.SuppressFinalize(this);
      GC.KeepAlive(this);
    }
  }
}

namespace GsaAPI.Materials
{
  using System;
  using System.Runtime.CompilerServices;
  using System.Runtime.ExceptionServices;

  public class ReinforcementMaterial : RebarMaterialBase
  {
    internal string _concretedesignCode;

    internal string _steeldesignCode;

    internal unsafe ReinforcementMaterial(Pellenex.Data.Design.CMatRebar* material, string concreteDesignCode, string steelDesignCode, object owner) : base(material, owner)
    {
      // flag stays false if anything in the try block throws. In that case the finally block
      // disposes the partly built wrapper and its native material, instead of leaving them to the
      // finalizer.
      bool flag = false;
      try
      {
        this._concretedesignCode = concreteDesignCode;
        this._steeldesignCode = steelDesignCode;
        flag = true;
      }
      finally
      {
        if (!flag)
        {
          this.Dispose(true);
        }
      }
    }

    /// <summary>
    /// The code is kept only in this field. Setting it does not touch the native material, but
    /// still goes through CheckEditability.
    /// </summary>
    internal string ConcreteDesignCode
    {
      get
      {
        return this._concretedesignCode;
      }
      set
      {
        if (this != null)
        {
          this.CheckEditability();
        }

        this._concretedesignCode = value;
      }
    }

    internal string SteelDesignCode
    {
      get
      {
        return this._steeldesignCode;
      }
      set
      {
        if (this != null)
        {
          this.CheckEditability();
        }

        this._steeldesignCode = value;
      }
    }

    public unsafe string Name
    {
      get
      {
        string result = new string(this.Wrapped()->GetName());
        GC.KeepAlive(this);
        return result;
      }
    }
  }
}
