using System;
using Pellenex;
using Pellenex.Data;
using Pellenex.Analysis;
using Pellenex.Data.section;

namespace GsaAPI
{
  /// <summary>
  /// Managed view over a native section analysis object; every member reads or writes the native
  /// object through Wrapped(), so the base must hold a live pointer.
  /// </summary>
  public class SectionModifier : SectionAnalysisBase
  {
    public SectionModifier() {}

    internal unsafe SectionModifier(CSecAnalysis* sectionModifier, Object owner) : base(sectionModifier, owner) {}

    public unsafe bool IsReferencePointCentroid
    {
      get
      {
        bool rtnVal = NativeMethods.Pellenex_Data_SectionModifier_IsReferencePointCentroid_get1(Wrapped());
        // Keeps this wrapper reachable until the native call returns, so a finalizer cannot free
        // the native object mid-call.
        GC.KeepAlive(this);
        return rtnVal;
      }
      set
      {
        NativeMethods.Pellenex_Data_SectionModifier_IsReferencePointCentroid_set1(Wrapped(), value);
        GC.KeepAlive(this);
      }
    }

    /// <summary>
    /// Read-only: the returned SectionModifierAttribute is built from values copied out of the
    /// native modifier, so changing it does not write back.
    /// </summary>
    public unsafe SectionModifierAttribute AreaModifier
    {
      get
      {
        // The modifier pointer belongs to the native section and is used only within this getter;
        // it is not kept.
        CSecMod* sectionAreaModifierPointer = NativeMethods.SectionModifierBaseAbility_GetModifier_SectionProperty0(Wrapped(), Pellenex.Data.section.Property.AA);
        // The native mod type is cast straight to SectionModifierOptionType, so both enums must
        // keep the same numeric values.
        SectionModifierAttribute rtnVal = new SectionModifierAttribute((SectionModifierOptionType)NativeMethods.SectionModifierAttribute_ModType_get1(sectionAreaModifierPointer), NativeMethods.SectionModifierAttribute_EigenModulus_get1(sectionAreaModifierPointer));
        GC.KeepAlive(this);
        return rtnVal;
      }
    }

    public unsafe bool IsBendingAxesPrincipal
    {
      get
      {
        bool rtnVal = NativeMethods.Pellenex_Data_SectionModifier_IsBendingAxesPrincipal_get1(Wrapped());
        GC.KeepAlive(this);
        return rtnVal;
      }
      set
      {
        NativeMethods.Pellenex_Data_SectionModifier_IsBendingAxesPrincipal_set1(Wrapped(), value);
        GC.KeepAlive(this);
      }
    }

    /// <summary>
    /// I11, I22, J, K11, K22 and V follow the same pattern as AreaModifier and differ only in the
    /// Property key passed to the native lookup.
    /// </summary>
    public unsafe SectionModifierAttribute I11Modifier
    {
      get
      {
        CSecMod* sectionI11ModifierPointer = NativeMethods.SectionModifierBaseAbility_GetModifier_SectionProperty0(Wrapped(), Pellenex.Data.section.Property.I11);
        SectionModifierAttribute rtnVal = new SectionModifierAttribute((SectionModifierOptionType)NativeMethods.SectionModifierAttribute_ModType_get1(sectionI11ModifierPointer), NativeMethods.SectionModifierAttribute_EigenModulus_get1(sectionI11ModifierPointer));
        GC.KeepAlive(this);
        return rtnVal;
      }
    }

    public unsafe SectionModifierAttribute I22Modifier
    {
      get
      {
        CSecMod* sectionI22ModifierPointer = NativeMethods.SectionModifierBaseAbility_GetModifier_SectionProperty0(Wrapped(), Pellenex.Data.section.Property.I22);
        SectionModifierAttribute rtnVal = new SectionModifierAttribute((SectionModifierOptionType)NativeMethods.SectionModifierAttribute_ModType_get1(sectionI22ModifierPointer), NativeMethods.SectionModifierAttribute_EigenModulus_get1(sectionI22ModifierPointer));
        GC.KeepAlive(this);
        return rtnVal;
      }
    }

    public unsafe SectionModifierAttribute JModifier
    {
      get
      {
        CSecMod* sectionJModifierPointer = NativeMethods.SectionModifierBaseAbility_GetModifier_SectionProperty0(Wrapped(), Pellenex.Data.section.Property.J);
        SectionModifierAttribute rtnVal = new SectionModifierAttribute((SectionModifierOptionType)NativeMethods.SectionModifierAttribute_ModType_get1(sectionJModifierPointer), NativeMethods.SectionModifierAttribute_EigenModulus_get1(sectionJModifierPointer));
        GC.KeepAlive(this);
        return rtnVal;
      }
    }

    public unsafe SectionModifierAttribute K11Modifier
    {
      get
      {
        CSecMod* sectionK11ModifierPointer = NativeMethods.SectionModifierBaseAbility_GetModifier_SectionProperty0(Wrapped(), Pellenex.Data.section.Property.K11);
        SectionModifierAttribute rtnVal = new SectionModifierAttribute((SectionModifierOptionType)NativeMethods.SectionModifierAttribute_ModType_get1(sectionK11ModifierPointer), NativeMethods.SectionModifierAttribute_EigenModulus_get1(sectionK11ModifierPointer));
        GC.KeepAlive(this);
        return rtnVal;
      }
    }

    public unsafe SectionModifierAttribute K22Modifier
    {
      get
      {
        CSecMod* sectionK22ModifierPointer = NativeMethods.SectionModifierBaseAbility_GetModifier_SectionProperty0(Wrapped(), Pellenex.Data.section.Property.K22);
        SectionModifierAttribute rtnVal = new SectionModifierAttribute((SectionModifierOptionType)NativeMethods.SectionModifierAttribute_ModType_get1(sectionK22ModifierPointer), NativeMethods.SectionModifierAttribute_EigenModulus_get1(sectionK22ModifierPointer));
        GC.KeepAlive(this);
        return rtnVal;
      }
    }

    public unsafe SectionModifierAttribute VolumeModifier
    {
      get
      {
        CSecMod* sectionVolumeModifierPointer = NativeMethods.SectionModifierBaseAbility_GetModifier_SectionProperty0(Wrapped(), Pellenex.Data.section.Property.V);
        SectionModifierAttribute rtnVal = new SectionModifierAttribute((SectionModifierOptionType)NativeMethods.SectionModifierAttribute_ModType_get1(sectionVolumeModifierPointer), NativeMethods.SectionModifierAttribute_EigenModulus_get1(sectionVolumeModifierPointer));
        GC.KeepAlive(this);
        return rtnVal;
      }
    }

    /// <summary>
    /// The native field is per unit length, so this value is mass per unit length, not a total
    /// mass.
    /// </summary>
    public unsafe double AdditionalMass
    {
      get
      {
        double rtnVal = NativeMethods.Pellenex_Data_SectionModifier_AdditionalMassPerUnitLength_get1(Wrapped());
        GC.KeepAlive(this);
        return rtnVal;
      }
      set
      {
        NativeMethods.Pellenex_Data_SectionModifier_AdditionalMassPerUnitLength_set1(Wrapped(), value);
        GC.KeepAlive(this);
      }
    }

    /// <summary>
    /// Casts both ways between ModStress and SectionModifierStressType, so the two enums must stay
    /// numerically aligned.
    /// </summary>
    public unsafe SectionModifierStressType StressOption
    {
      get
      {
        ModStress rtnVal = NativeMethods.Pellenex_Data_SectionModifier_StressOption_get1(Wrapped());
        GC.KeepAlive(this);
        return (SectionModifierStressType)rtnVal;
      }
      set
      {
        NativeMethods.Pellenex_Data_SectionModifier_StressOption_set1(Wrapped(), (ModStress)value);
        GC.KeepAlive(this);
      }
    }
  }
}
