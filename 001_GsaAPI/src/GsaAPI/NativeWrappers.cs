// Constructors and releases of the native wrappers: the default constructor makes a new native
// object of the size that its release frees; the other wraps one that an owner hands out. Only an
// object without an owner is freed.
using Pellenex;
using Pellenex.Data;
using Pellenex.Data.Design;
using System.Collections.Generic;
using System.Collections.ObjectModel;

namespace GsaAPI
{
  public unsafe partial class BeamLoadBase
  {
    /// <summary>
    /// The null owner marks the new native block as belonging to this wrapper. Chaining to the
    /// two-argument constructor keeps one place where pointer and owner are stored.
    /// </summary>
    protected BeamLoadBase() : this((Pellenex.Data.CBeamLoad*)NativeHeap.New(848UL), null)
    {
    }
  }

  public unsafe partial class BeamThermalLoadBase
  {
    /// <summary>
    /// Only the native type and the byte count differ from BeamLoadBase's default constructor.
    /// </summary>
    protected BeamThermalLoadBase() : this((Pellenex.Data.CBeamThermalLoad*)NativeHeap.New(840UL), null)
    {
    }
  }

  public unsafe partial class DesignTaskBase
  {
    /// <summary>
    /// A task made this way has no owner, so its wrapper is the one responsible for freeing it.
    /// </summary>
    protected DesignTaskBase() : this((Pellenex.CDesignTask*)NativeHeap.New(1528UL), null)
    {
    }
  }

  public unsafe partial class ElementNativeWrapper
  {
    /// <summary>
    /// Holding a reference to the owner keeps it reachable for as long as this wrapper lives, so
    /// the object that wrapped points into cannot be collected while the element is still in use.
    /// </summary>
    internal ElementNativeWrapper(Pellenex.Data.CElement* wrapped, object owner)
    {
      m_owner = owner;
      m_pWrapped = wrapped;
    }

    /// <summary>
    /// Allocated here with a null owner; a caller of the internal constructor instead passes the
    /// object whose data wrapped points into.
    /// </summary>
    protected ElementNativeWrapper() : this((Pellenex.Data.CElement*)NativeHeap.New(416UL), null)
    {
    }
  }

  public unsafe partial class FabricNativeWrapper
  {
    /// <summary>
    /// A fabric wrapper is built from a pointer that its caller supplies together with that
    /// pointer's owner.
    /// </summary>
    internal FabricNativeWrapper(Pellenex.Data.Design.CMatFabric* wrapped, object owner)
    {
      m_owner = owner;
      m_pWrapped = wrapped;
    }
  }

  public unsafe partial class FrpMaterialNativeWrapper
  {
    /// <summary>
    /// As with fabrics, the pointer and owner are stored exactly as the caller gives them.
    /// </summary>
    internal FrpMaterialNativeWrapper(Pellenex.Data.Design.CMatFrp* wrapped, object owner)
    {
      m_owner = owner;
      m_pWrapped = wrapped;
    }
  }

  public unsafe partial class GridLineLoadBase
  {
    internal GridLineLoadBase(Pellenex.Data.CGridLineLoad* wrapped, object owner)
    {
      m_owner = owner;
      m_pWrapped = wrapped;
    }

    /// <summary>
    /// GridLineLoadBase allocates its own block only through this protected constructor, which a
    /// derived class calls; the internal one is for blocks that an owner already holds.
    /// </summary>
    protected GridLineLoadBase() : this((Pellenex.Data.CGridLineLoad*)NativeHeap.New(544UL), null)
    {
    }
  }

  public unsafe partial class GridPlaneBase
  {
    internal GridPlaneBase(Pellenex.Data.CGridPlane* wrapped, object owner)
    {
      m_owner = owner;
      m_pWrapped = wrapped;
    }

    /// <summary>
    /// A grid plane made here belongs to no owner, so its wrapper frees it.
    /// </summary>
    protected GridPlaneBase() : this((Pellenex.Data.CGridPlane*)NativeHeap.New(208UL), null)
    {
    }
  }

  public unsafe partial class GridPointLoadBase
  {
    internal GridPointLoadBase(Pellenex.Data.CGridPointLoad* wrapped, object owner)
    {
      m_owner = owner;
      m_pWrapped = wrapped;
    }

    protected GridPointLoadBase() : this((Pellenex.Data.CGridPointLoad*)NativeHeap.New(272UL), null)
    {
    }
  }

  public unsafe partial class GridSurfaceBase
  {
    internal GridSurfaceBase(Pellenex.Data.CGridSurface* wrapped, object owner)
    {
      m_owner = owner;
      m_pWrapped = wrapped;
    }
  }

  public unsafe partial class LoadCaseBase
  {
    internal LoadCaseBase(Pellenex.Data.CLoadCaseTitle* wrapped, object owner)
    {
      m_owner = owner;
      m_pWrapped = wrapped;
    }

    protected LoadCaseBase() : this((Pellenex.Data.CLoadCaseTitle*)NativeHeap.New(192UL), null)
    {
    }
  }

  public unsafe partial class NativeDiagramSpecificationHandle
  {
    /// <summary>
    /// The 8-byte block here matches the 8 bytes that ReleaseWrapped gives back to
    /// NativeHeap.Delete for this class.
    /// </summary>
    protected NativeDiagramSpecificationHandle() : this((Pellenex.DiagramSpecification*)NativeHeap.New(8UL), null)
    {
    }
  }

  public unsafe partial class NativeEdgeLoad
  {
    internal NativeEdgeLoad(Pellenex.Data.CEdgeLoad* wrapped, object owner)
    {
      m_owner = owner;
      m_pWrapped = wrapped;
    }

    protected NativeEdgeLoad() : this((Pellenex.Data.CEdgeLoad*)NativeHeap.New(832UL), null)
    {
    }
  }

  public unsafe partial class NativeFaceLoad
  {
    /// <summary>
    /// The global:: prefix resolves Pellenex from the root namespace, so a Pellenex nested inside
    /// GsaAPI could not shadow it.
    /// </summary>
    internal NativeFaceLoad(global::Pellenex.Data.CFaceLoad* wrapped, object owner)
    {
      m_owner = owner;
      m_pWrapped = wrapped;
    }

    protected NativeFaceLoad() : this((global::Pellenex.Data.CFaceLoad*)NativeHeap.New(1872UL), null)
    {
    }
  }

  public unsafe partial class NativeFaceThermalLoad
  {
    internal NativeFaceThermalLoad(global::Pellenex.Data.CFaceThermalLoad* wrapped, object owner)
    {
      m_owner = owner;
      m_pWrapped = wrapped;
    }

    protected NativeFaceThermalLoad() : this((global::Pellenex.Data.CFaceThermalLoad*)NativeHeap.New(832UL), null)
    {
    }
  }

  public unsafe partial class NativeGraphicSpecificationHandle
  {
    /// <summary>
    /// As with the diagram handle, allocation and release both use 8 bytes.
    /// </summary>
    protected NativeGraphicSpecificationHandle() : this((Pellenex.GraphicSpecification*)NativeHeap.New(8UL), null)
    {
    }
  }

  public unsafe partial class NativeGravityLoadHandle
  {
    /// <summary>
    /// CGravityLoad resolves through the Pellenex.Data using directive, so no namespace is written
    /// here.
    /// </summary>
    internal NativeGravityLoadHandle(CGravityLoad* wrapped, object owner)
    {
      m_owner = owner;
      m_pWrapped = wrapped;
    }

    protected NativeGravityLoadHandle() : this((CGravityLoad*)NativeHeap.New(928UL), null)
    {
    }
  }

  public unsafe partial class NativeGridAreaLoadHandle
  {
    internal NativeGridAreaLoadHandle(CGridAreaLoad* wrapped, object owner)
    {
      m_owner = owner;
      m_pWrapped = wrapped;
    }

    protected NativeGridAreaLoadHandle() : this((CGridAreaLoad*)NativeHeap.New(504UL), null)
    {
    }
  }

  public unsafe partial class NativeLoadPanel
  {
    internal NativeLoadPanel(Pellenex.Data.LoadPanel* wrapped, object owner)
    {
      m_owner = owner;
      m_pWrapped = wrapped;
    }

    protected NativeLoadPanel() : this((Pellenex.Data.LoadPanel*)NativeHeap.New(360UL), null)
    {
    }
  }

  public unsafe partial class NativeMember
  {
    internal NativeMember(global::Pellenex.Data.CMember* wrapped, object owner)
    {
      m_owner = owner;
      m_pWrapped = wrapped;
    }

    protected NativeMember() : this((global::Pellenex.Data.CMember*)NativeHeap.New(3488UL), null)
    {
    }
  }

  public unsafe partial class NativeNumFormat
  {
    /// <summary>
    /// Allocated with the same 8 bytes that ReleaseNative frees.
    /// </summary>
    protected NativeNumFormat() : this((Pellenex.Util.CNumFormat*)NativeHeap.New(8UL), null)
    {
    }
  }

  public unsafe partial class NativeOpView
  {
    /// <summary>
    /// Allocated with the 8 bytes that ReleaseNative returns to the heap.
    /// </summary>
    protected NativeOpView() : this((Pellenex.Data.COpView*)NativeHeap.New(8UL), null)
    {
    }
  }

  public unsafe partial class NodalRestraintBase
  {
    protected NodalRestraintBase() : this((Pellenex.Vbool6*)NativeHeap.New(6UL), null)
    {
    }
  }

  public unsafe partial class NodeBase
  {
    /// <summary>
    /// Node wrappers built on an owner's data leave freeing to that owner; the release methods in
    /// this file skip any wrapper whose m_owner is non-null.
    /// </summary>
    internal NodeBase(Pellenex.Data.CNode* wrapped, object owner)
    {
      m_owner = owner;
      m_pWrapped = wrapped;
    }

    protected NodeBase() : this((Pellenex.Data.CNode*)NativeHeap.New(392UL), null)
    {
    }
  }

  public unsafe partial class NodeLoadBase
  {
    internal NodeLoadBase(Pellenex.Data.CNodeLoad* wrapped, object owner)
    {
      m_owner = owner;
      m_pWrapped = wrapped;
    }

    protected NodeLoadBase() : this((Pellenex.Data.CNodeLoad*)NativeHeap.New(824UL), null)
    {
    }
  }

  public unsafe partial class Prop2DBase
  {
    internal Prop2DBase(CProp2D* wrapped, object owner)
    {
      m_owner = owner;
      m_pWrapped = wrapped;
    }

    protected Prop2DBase() : this((CProp2D*)NativeHeap.New(528UL), null)
    {
    }
  }

  public unsafe partial class Prop3DBase
  {
    internal Prop3DBase(CProp3D* wrapped, object owner)
    {
      m_owner = owner;
      m_pWrapped = wrapped;
    }

    protected Prop3DBase() : this((CProp3D*)NativeHeap.New(184UL), null)
    {
    }
  }

  public unsafe partial class ReinforcementBase
  {
    internal ReinforcementBase(CMatRebar* wrapped, object owner)
    {
      m_owner = owner;
      m_pWrapped = wrapped;
    }
  }

  public unsafe partial class SectionAnalysisBase
  {
    internal SectionAnalysisBase(Pellenex.Data.CSecAnalysis* wrapped, object owner)
    {
      m_owner = owner;
      m_pWrapped = wrapped;
    }

    protected SectionAnalysisBase() : this((Pellenex.Data.CSecAnalysis*)NativeHeap.New(336UL), null)
    {
    }
  }

  public unsafe partial class SectionBase
  {
    internal SectionBase(CSection* wrapped, object owner)
    {
      m_owner = owner;
      m_pWrapped = wrapped;
    }
  }

  public unsafe partial class SpringPropertyBase
  {
    protected SpringPropertyBase() : this((Pellenex.Data.CSpringProp*)NativeHeap.New(416UL), null)
    {
    }
  }

  public partial class EffectiveLengthFromEndAndInternalRestraint
  {
    /// <summary>
    /// The member pointer and its owner pass straight to the base constructor; nothing is allocated
    /// here.
    /// </summary>
    internal unsafe EffectiveLengthFromEndAndInternalRestraint(CMember* member, object owner) : base(member, owner)
    {
    }
  }

  public partial class EffectiveLengthFromEndRestraintAndGeometry
  {
    internal unsafe EffectiveLengthFromEndRestraintAndGeometry(CMember* member, object owner) : base(member, owner)
    {
    }
  }

  public partial class EffectiveLengthFromUserSpecifiedValue
  {
    internal unsafe EffectiveLengthFromUserSpecifiedValue(CMember* member, object owner) : base(member, owner)
    {
    }
  }
  public unsafe partial class NativeDiagramSpecificationHandle
  {
    /// <summary>
    /// Frees only a block this wrapper allocated: a wrapper with an owner, or one already released,
    /// is left alone. Clearing m_pWrapped afterwards turns a second call into a no-op, so the block
    /// is never deleted twice.
    /// </summary>
    private void ReleaseWrapped()
    {
      if (m_owner == null && m_pWrapped != null)
      {
        NativeHeap.Delete((void*)m_pWrapped, 8UL);
        m_pWrapped = null;
      }
    }
  }

  public unsafe partial class NativeGraphicSpecificationHandle
  {
    /// <summary>
    /// Same guards as the diagram handle's release; the pointer is set to null so repeated calls do
    /// nothing.
    /// </summary>
    private void ReleaseWrapped()
    {
      if (m_owner == null && m_pWrapped != null)
      {
        NativeHeap.Delete((void*)m_pWrapped, 8UL);
        m_pWrapped = null;
      }
    }
  }

  public unsafe partial class PolylineBase
  {
    /// <summary>
    /// A polyline built over an owner's data is skipped here, so the owner's block is not freed
    /// from under it.
    /// </summary>
    private void ReleaseWrapped()
    {
      if (m_owner == null && m_pWrapped != null)
      {
        NativeHeap.Delete((void*)m_pWrapped, 8UL);
        m_pWrapped = null;
      }
    }
  }

  public unsafe partial class NativeUnitWrapper
  {
    private void ReleaseWrapped()
    {
      if (m_owner == null && m_pWrapped != null)
      {
        NativeHeap.Delete((void*)m_pWrapped, 8UL);
        m_pWrapped = null;
      }
    }
  }

  public unsafe partial class NativeOpView
  {
    private void ReleaseNative()
    {
      if (m_owner == null && m_pWrapped != null)
      {
        NativeHeap.Delete((void*)m_pWrapped, 8UL);
        m_pWrapped = null;
      }
    }
  }

  public unsafe partial class NativeNumFormat
  {
    private void ReleaseNative()
    {
      if (m_owner == null && m_pWrapped != null)
      {
        NativeHeap.Delete((void*)m_pWrapped, 8UL);
        m_pWrapped = null;
      }
    }
  }

  public unsafe partial class SectionBase
  {
    /// <summary>
    /// A section wrapped over a model's data has an owner and is therefore not deleted here.
    /// </summary>
    private void ReleaseNative()
    {
      if (m_owner == null && m_pWrapped != null)
      {
        NativeHeap.Delete((void*)m_pWrapped, 8UL);
        m_pWrapped = null;
      }
    }
  }

  public sealed partial class StartupController
  {
    // The first controller starts the engine; the last one to be released stops it.
    private unsafe void Initialise(string application, System.Reflection.Assembly assembly)
    {
      // Only the first call allocates the two native controllers; later calls just raise the
      // count, so they all share the same pair.
      if (m_ReferencesCount == 0)
      {
        m_gwdatStartupController = (Pellenex.GwDat.CStartupController*)NativeHeap.New(8UL);
        m_gsaanalysismanagerStartupController = (Pellenex.GsaAnalysisManager.CStartupController*)NativeHeap.New(1UL);
      }
      // The count goes up on every call, including the first, so after three calls it is 3 and the
      // controllers were allocated only during the first.
      m_ReferencesCount = m_ReferencesCount + 1;
    }
  }

  public partial class CombinationCaseResult
  {
    // Results exist only after the engine has analysed the model; until then each entity in the
    // list has none.
    public ReadOnlyDictionary<int, ReadOnlyCollection<Element1DResult>> Element1DResults(string elementList, ReadOnlyCollection<double> positions, bool includeStress)
    {
      // Each call returns its own empty map wrapped read-only, so callers can neither add entries
      // nor see another call's map.
      return new ReadOnlyDictionary<int, ReadOnlyCollection<Element1DResult>>(new Dictionary<int, ReadOnlyCollection<Element1DResult>>());
    }

    /// <summary>
    /// The overload taking a position count returns the same kind of empty map as the one taking
    /// explicit positions.
    /// </summary>
    public ReadOnlyDictionary<int, ReadOnlyCollection<Element1DResult>> Element1DResults(string elementList, int positionCount, bool includeStress)
    {
      return new ReadOnlyDictionary<int, ReadOnlyCollection<Element1DResult>>(new Dictionary<int, ReadOnlyCollection<Element1DResult>>());
    }

    /// <summary>
    /// Assembly results come back in the same empty shape: one outer map with no keys.
    /// </summary>
    private ReadOnlyDictionary<int, ReadOnlyCollection<ReadOnlyCollection<AssemblyResult>>> AssemblyResults(string entityList, Pellenex.Results.DataReference data, int? axisId)
    {
      return new ReadOnlyDictionary<int, ReadOnlyCollection<ReadOnlyCollection<AssemblyResult>>>(new Dictionary<int, ReadOnlyCollection<ReadOnlyCollection<AssemblyResult>>>());
    }
  }
}
