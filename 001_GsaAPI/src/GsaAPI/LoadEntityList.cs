// The entity list that a load applies to: the definition held in the load's native list.
using System;

namespace GsaAPI
{
  public partial class BeamLoad
  {
    /// <summary>
    /// The getter and setter reach the same native list that the load holds, so a definition
    /// written here is what later reads return.
    /// </summary>
    public unsafe string EntityList
    {
      get
      {
        string definition = Pellenex.CList.GetDefinition(Pellenex.Data.CLoadBase.GetList((Pellenex.Data.CLoadBase*)Wrapped()));
        // Keeps this wrapper reachable until the native call returns; once Wrapped() has handed
        // out a raw pointer, nothing else need hold the object.
        GC.KeepAlive(this);
        return definition;
      }
      set
      {
        // Runs before the list is touched, so if it throws the old definition stays.
        CheckEditability();
        Pellenex.CList.SetDefinition(Pellenex.Data.CLoadBase.GetList((Pellenex.Data.CLoadBase*)Wrapped()), value);
        GC.KeepAlive(this);
      }
    }
  }

  public partial class BeamThermalLoad
  {
    public unsafe string EntityList
    {
      get
      {
        string definition = Pellenex.CList.GetDefinition(Pellenex.Data.CLoadBase.GetList((Pellenex.Data.CLoadBase*)Wrapped()));
        GC.KeepAlive(this);
        return definition;
      }
      set
      {
        CheckEditability();
        Pellenex.CList.SetDefinition(Pellenex.Data.CLoadBase.GetList((Pellenex.Data.CLoadBase*)Wrapped()), value);
        GC.KeepAlive(this);
      }
    }
  }

  public partial class FaceLoad
  {
    /// <summary>
    /// Same native path as BeamLoad; a new FaceLoad reads an empty definition until one is set.
    /// </summary>
    public unsafe string EntityList
    {
      get
      {
        string definition = Pellenex.CList.GetDefinition(Pellenex.Data.CLoadBase.GetList((Pellenex.Data.CLoadBase*)Wrapped()));
        GC.KeepAlive(this);
        return definition;
      }
      set
      {
        CheckEditability();
        Pellenex.CList.SetDefinition(Pellenex.Data.CLoadBase.GetList((Pellenex.Data.CLoadBase*)Wrapped()), value);
        GC.KeepAlive(this);
      }
    }
  }

  public partial class FaceThermalLoad
  {
    public unsafe string EntityList
    {
      get
      {
        string definition = Pellenex.CList.GetDefinition(Pellenex.Data.CLoadBase.GetList((Pellenex.Data.CLoadBase*)Wrapped()));
        GC.KeepAlive(this);
        return definition;
      }
      set
      {
        CheckEditability();
        Pellenex.CList.SetDefinition(Pellenex.Data.CLoadBase.GetList((Pellenex.Data.CLoadBase*)Wrapped()), value);
        GC.KeepAlive(this);
      }
    }
  }

  public unsafe partial class OutputSpecification
  {
    // The view's output data follows its axis.
    private void UpdateOpData(StandardAxis axis)
    {
      // The enum goes across as its underlying integer, so StandardAxis values must match the
      // numbering the native view expects.
      Pellenex.Data.ExportWrapper.COpView_update_op_data(this.Wrapped(), (int)axis);
    }
  }
}
