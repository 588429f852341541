/*
 * Wraps a native glass material and adds two design-code strings that live only on the managed
 * side. The base part frees the native object through dzm and then delete, but only when m_owner
 * is null. Dispose and the finalizer both route through ReleaseWrapped, which clears the pointer
 * so that a second release finds nothing to do. Name reads the native name through the
 * named-entity view of the material and copies it into a managed string.
 */
using System;
using System.Security.Permissions;
using System.Runtime.CompilerServices;
using System.Runtime.ConstrainedExecution;
using System.Runtime.ExceptionServices;

namespace GsaAPI
{
  public partial class GlassMaterialBase : SidAblility, IDisposable
  {
    private object m_owner;
    private unsafe Pellenex.Data.Design.CMatGlass* m_pWrapped;

    internal unsafe Pellenex.Data.Design.CMatGlass* Wrapped()
    {
      return this.m_pWrapped;
    }

    private unsafe void ReleaseWrapped()
    {
      // With an owner set, the native material is left alone; only a wrapper without an owner
      // frees it.
      if (this.m_owner != null)
        return;
      Pellenex.Data.Design.CMatGlass* material = this.m_pWrapped;
      if (material == null)
        return;
      // dzm runs on the material while its memory is still valid, and delete comes after it.
      Module1.dzm(material);
      Module1.delete((void*) material, 3608UL);
      // Clearing the pointer makes later Dispose or finalizer calls return at the null check.
      this.m_pWrapped = null;
    }

    ~GlassMaterialBase()
    {
      this.Dispose(false);
    }

    [HandleProcessCorruptedStateExceptions]
    protected virtual void Dispose(bool disposing)
    {
      this.ReleaseWrapped();
    }

    public void Dispose()
    {
      this.Dispose(true);
      GC.SuppressFinalize((object) this);
      GC.KeepAlive((object) this);
    }
  }
}

namespace GsaAPI.Materials
{
  public class GlassMaterial : GlassMaterialBase
  {
    internal string _concretedesignCode;
    internal string _steeldesignCode;

    internal unsafe GlassMaterial(Pellenex.Data.Design.CMatGlass* material, string concreteDesignCode, string steelDesignCode, object owner)
      : base(material, owner)
    {
      // The flag records whether the field assignments finished. If anything throws first, the
      // finally block disposes the wrapper so that an unowned native material is released instead
      // of left behind.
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
          this.Dispose(true);
      }
    }

    internal string ConcreteDesignCode
    {
      get
      {
        return this._concretedesignCode;
      }
      set
      {
        this.CheckEditability();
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
        this.CheckEditability();
        this._steeldesignCode = value;
      }
    }

    public unsafe string Name
    {
      get
      {
        string str = new string(Module1.djv(Module1.djt((Pellenex.NamedEntity*) this.Wrapped())));
        GC.KeepAlive((object) this);
        return str;
      }
    }
  }
}
