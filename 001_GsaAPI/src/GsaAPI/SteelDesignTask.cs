/*
 * Adds steel-specific settings to a design task. The values are read, and some are written,
 * through the native steel task helpers on the wrapped CDesignTask pointer. Getters copy each
 * native value before GC.KeepAlive(this). Setters call CheckEditability first.
 */
using System;
using msclr;

namespace GsaAPI
{
  /// <summary>
  /// Steel design task class thats inherits from <see cref="DesignTask"/>. Class defines all additional methods and properties for a steel design task.
  /// </summary>
  public unsafe class SteelDesignTask : DesignTask
  {
    /// <summary>
    /// Passes the native task and its owner to DesignTask.
    /// </summary>
    internal SteelDesignTask(Pellenex.CDesignTask* designTask, Object owner) : base(designTask, owner) { }


    /// <summary>
    /// Get optimisation combination case id.
    /// </summary>
    public int CombinationCaseId
    {
      // Returns the native optimisation case number as is; there is no setter.
      get { int value = Code.Wrapper.WrapDesignTaskSteel.getOptCases(Wrapped()); GC.KeepAlive(this);return value; }
    }

    /// <summary>
    /// Get upper target utilisation limit.
    /// </summary>
    public double UpperTargetUtilisationLimit
    {
      // The helper returns a pointer, which is dereferenced here. The caller gets a copy of the
      // limit and cannot change it through this property.
      get { double value = *Code.Wrapper.WrapDesignTaskSteel.getUtilTarget(Wrapped()); GC.KeepAlive(this);return value; }
    }

    /// <summary>
    /// Get lower target utilisation limit.
    /// </summary>
    public double LowerTargetUtilisationLimit
    {
      // The lower limit is read by the same dereference as the upper limit.
      get { double value = *Code.Wrapper.WrapDesignTaskSteel.getUtilTargetLower(Wrapped()); GC.KeepAlive(this);return value; }
    }

    /// <summary>
    /// Get primary objective used for design.
    /// </summary>
    public SteelDesignObjective PrimaryObjective
    {
      // The cast to SteelDesignObjective needs both enums to share numeric values.
      get { Pellenex.CDesignTask.Objective value = Code.Wrapper.WrapDesignTaskSteel.opt_primary(Wrapped()); GC.KeepAlive(this);return (SteelDesignObjective)(value); }
      // Writes the primary objective after CheckEditability, casting back to the native enum.
      set { if (this != null) { CheckEditability(); } Code.Wrapper.WrapDesignTaskSteel.opt_setPrimary_(Wrapped(), (Pellenex.CDesignTask.Objective)(value)); GC.KeepAlive(this); }
    }

    /// <summary>
    /// Gets secondary objective used for design.
    /// </summary>
    public SteelDesignObjective SecondaryObjective
    {
      get { Pellenex.CDesignTask.Objective value = Code.Wrapper.WrapDesignTaskSteel.opt_secondary(Wrapped()); GC.KeepAlive(this);return (SteelDesignObjective)(value); }
      // The secondary objective follows the same cast and editability check as the primary.
      set { if (this != null) { CheckEditability(); } Code.Wrapper.WrapDesignTaskSteel.opt_setSecondary_(Wrapped(), (Pellenex.CDesignTask.Objective)(value)); GC.KeepAlive(this); }
    }

    /// <summary>
    /// If true section pool will be used to ensure that all members in each group
    /// are using the same section. If pool not defined it will be created using set spacing.
    /// </summary>
    public bool GroupSectionsByPool
    {
      // Reads the native group flag that this property exposes as pool grouping.
      get { bool value = Code.Wrapper.WrapDesignTaskSteel.optGroup(Wrapped()); GC.KeepAlive(this);return value; }
      set { if (this != null) { CheckEditability(); } Code.Wrapper.WrapDesignTaskSteel.setOptGroup(Wrapped(), value); GC.KeepAlive(this); }
    }
  }
}
