using System;
using System.Linq;
using Pellenex;

namespace GsaAPI
{
  /// <summary>Class containing information about a steel design task</summary>
  public class SteelDesignTask : DesignTask
  {
    /// <summary>
    /// The owner is passed to the base so the native task's lifetime follows its owner.
    /// </summary>
    internal unsafe SteelDesignTask(CDesignTask* designTask, Object owner) : base(designTask, owner)
    {
    }

    ///<summary>The combination case ID of this design task</summary>
    public unsafe int CombinationCaseId { get { int val = NativeMethods.Pellenex_ADestime_SteelDesignTask_CombinationCaseId(Wrapped()); GC.KeepAlive(this); return val; } }

    ///<summary>The upper target utilisation limit of this design task</summary>
    public unsafe double UpperTargetUtilisationLimit { get { double val = *NativeMethods.Pellenex_ADestime_SteelDesignTask_UpperTargetUtilisationLimit_get(Wrapped()); GC.KeepAlive(this); return val; } }

    ///<summary>The lower target utilisation limit of this design task</summary>
    public unsafe double LowerTargetUtilisationLimit { get { double val = *NativeMethods.Pellenex_ADestime_SteelDesignTask_LowerTargetUtilisationLimit_get(Wrapped()); GC.KeepAlive(this); return val; } }

    ///<summary>The primary objective of this design task</summary>
    public unsafe SteelDesignObjective PrimaryObjective
    {
      // The objective cast relies on SteelDesignObjective matching CDesignTask.Objective value for
      // value.
      get { CDesignTask.Objective val = NativeMethods.Pellenex_ADestime_SteelDesignTask_PrimaryObjective_get(Wrapped()); GC.KeepAlive(this); return (SteelDesignObjective)val; }
      set { CheckEditability(); NativeMethods.Pellenex_ADestime_SteelDesignTask_PrimaryObjective_set(Wrapped(), (CDesignTask.Objective)value); GC.KeepAlive(this); }
    }

    ///<summary>The secondary objective of this design task</summary>
    public unsafe SteelDesignObjective SecondaryObjective
    {
      get { CDesignTask.Objective val = NativeMethods.Pellenex_ADestime_SteelDesignTask_SecondaryObjective_get(Wrapped()); GC.KeepAlive(this); return (SteelDesignObjective)val; }
      set { CheckEditability(); NativeMethods.Pellenex_ADestime_SteelDesignTask_SecondaryObjective_set(Wrapped(), (CDesignTask.Objective)value); GC.KeepAlive(this); }
    }

    ///<summary>Bool that indicates where sections from the same section pool must always have the same section size.</summary>
    public unsafe bool GroupSectionsByPool
    {
      get { bool val = NativeMethods.Pellenex_ADestime_SteelDesignTask_GroupSectionsByPool_get(Wrapped()); GC.KeepAlive(this); return val; }
      set { CheckEditability(); NativeMethods.Pellenex_ADestime_SteelDesignTask_GroupSectionsByPool_set(Wrapped(), value); GC.KeepAlive(this); }
    }
  }

  
}
