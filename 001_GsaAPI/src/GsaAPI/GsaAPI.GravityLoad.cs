/*
 * Wraps a native gravity load and exposes its entity type, load case, factor vector and name.
 * Reads and writes go straight to the native object, and the case setter calls CheckEditability
 * before writing. A load without an owner is torn down by dzz and then deleted, and the pointer is
 * cleared so repeated disposal returns early.
 */
using System;
using System.Runtime.CompilerServices;
using System.Runtime.ConstrainedExecution;
using System.Runtime.ExceptionServices;
using System.Security.Permissions;

namespace GsaAPI
{
  public partial class GravityLoadHandle : SidAblility, IDisposable
  {
    private object m_owner;
    private unsafe Pellenex.Data.CGravityLoad* m_pWrapped;

    internal unsafe Pellenex.Data.CGravityLoad* Wrapped()
    {
      return this.m_pWrapped;
    }

    private unsafe void ReleaseWrapped()
    {
      // A non-null owner means neither dzz nor delete runs here.
      if (this.m_owner != null)
        return;
      Pellenex.Data.CGravityLoad* gravityLoad = this.m_pWrapped;
      if (gravityLoad == null)
        return;
      Module1.dzz(gravityLoad);
      Module1.delete((void*) gravityLoad, 1336UL);
      this.m_pWrapped = null;
    }

    ~GravityLoadHandle()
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

  public class GravityLoad : GravityLoadHandle
  {
    public GravityLoad()
    {
    }

    internal unsafe GravityLoad(Pellenex.Data.CGravityLoad* gravityLoad, object owner)
      : base(gravityLoad, owner)
    {
    }

    public unsafe EntityType EntityType
    {
      get
      {
        // The entity type comes from a chain of three calls: eaj on the load, dmy on that result,
        // and brr turning it into the managed EntityType.
        EntityType entityType = Module1.brr(Module1.dmy(Module1.eaj(this.Wrapped())));
        GC.KeepAlive((object) this);
        return entityType;
      }
    }

    public unsafe int Case
    {
      get
      {
        int num = Module1.eaf(this.Wrapped());
        GC.KeepAlive((object) this);
        return num;
      }
      set
      {
        this.CheckEditability();
        Module1.eae(this.Wrapped(), value);
        GC.KeepAlive((object) this);
      }
    }

    public unsafe Vector3 Factor
    {
      get
      {
        // The vector is built on the pointer that ead returns and is handed this wrapper as its
        // owner object, instead of calling KeepAlive.
        return new Vector3(Module1.ead(this.Wrapped()), (object) this);
      }
    }

    public unsafe string Name
    {
      get
      {
        // The name is read through the named-entity view of the load and copied into a managed
        // string.
        string str = new string(Module1.djv(Module1.djt((Pellenex.NamedEntity*) this.Wrapped())));
        GC.KeepAlive((object) this);
        return str;
      }
    }
  }
}
