/*
 * Exposes modal dynamic analysis task settings over a native task object. The public constructor
 * builds a new native parameter set from the strategy, mass, load-derived mass and damping
 * options; the internal one wraps an existing native task for an owner; MassOption reads two
 * native values back into one MassOption.
 */
using System;
using System.Diagnostics.CodeAnalysis;
using System.Threading.Tasks;

namespace GsaAPI
{
  public partial class ModalDynamicTaskParameter : TaskParameterBase
  {
    internal ModeCalculationStrategy _modeCalcuationStrategy;

    /// <summary> UI > Task Parameters dialog > Mass Tab
    /// </summary>
    /// <param name="massOption">Mass Option - Mass units</param>
    /// <param name="additionalMassDerivedFromLoads">Additional Mass Derived From Loads</param>
    public ModalDynamicTaskParameter
      (
      ModeCalculationStrategy modeCalcuationStrategy,
      MassOption massOption,
      AdditionalMassDerivedFromLoads additionalMassDerivedFromLoads,
      ModalDamping ModalDamping

      )
    {
      // If CreateTaskParameter throws partway, Dispose(true) frees any native memory already
      // taken, and the bare throw passes the original exception on unchanged.
      try
      {
        CreateTaskParameter(modeCalcuationStrategy, massOption, additionalMassDerivedFromLoads, ModalDamping);
      }
      catch
      {
        Dispose(true);
        throw;
      }
    }

    internal unsafe ModalDynamicTaskParameter(Pellenex.CGssTask* task,object owner) : base(task,owner)
    {
    }
    #region public interface


    public unsafe MassOption MassOption
    {
      get
      {
        var tmp = new MassOption((ModalMassOption)Pellenex.CGssModalDynamicTaskParams.GetMassOption(Wrapped()), Pellenex.CGssModalDynamicTaskParams.GetMassType(Wrapped()));
        GC.KeepAlive(this);
        return tmp;
      }
    }
    #endregion
  }
}
