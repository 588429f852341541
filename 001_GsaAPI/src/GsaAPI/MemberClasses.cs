/*
 * Wraps pointers to native model objects in disposable managed classes, and adds plain holders for
 * combination cases and a results entry point. Each *Base class stores a native pointer and an
 * owner reference. When the owner is null, the wrapper owns the pointer, and Dispose or the
 * finalizer destroys and frees it once, then nulls the field. Derived classes read and write
 * native fields through static native calls on Wrapped(), call CheckEditability before most
 * writes, and call GC.KeepAlive(this) after most native calls so the finalizer cannot release the
 * object during a call. Constructors that run setup code dispose themselves if that setup throws,
 * because the caller never receives a reference it could dispose.
 */
using System;
using System.Collections.ObjectModel;

namespace GsaAPI
{
  #region polyline

  public partial class PolylineBase : SidAblility, IDisposable
  {
    /// <summary>
    /// Null means this wrapper owns m_pWrapped and must free it; a non-null owner means the pointer
    /// belongs to that owner, and holding the reference keeps the owner reachable for as long as
    /// this wrapper lives.
    /// </summary>
    private object m_owner;
    private unsafe Pellenex.Data.CPolyline* m_pWrapped;

    /// <summary>
    /// Stores both values without checks, so a null pointer or null owner is accepted as given.
    /// </summary>
    internal unsafe PolylineBase (Pellenex.Data.CPolyline* wrapped, object owner)
    {
      m_owner = owner;
      m_pWrapped = wrapped;
    }

    /// <summary>
    /// Returns the raw pointer. The caller must keep this wrapper reachable, as the properties do
    /// with GC.KeepAlive, until it is done with the pointer.
    /// </summary>
    internal unsafe Pellenex.Data.CPolyline* Wrapped ()
    {
      return m_pWrapped;
    }

    /// <summary>
    /// Runs only when Dispose was never called, because Dispose suppresses finalization.
    /// </summary>
    ~PolylineBase ()
    {
      Dispose(false);
    }

    /// <summary>
    /// The disposing flag is not consulted: explicit disposal and finalization release the native
    /// object the same way.
    /// </summary>
    protected virtual void Dispose (bool disposing)
    {
      ReleaseWrapped();
    }

    /// <summary>
    /// SuppressFinalize stops a second release from the finalizer, and KeepAlive keeps the object
    /// reachable until the release above has finished.
    /// </summary>
    public void Dispose ()
    {
      Dispose(true);
      GC.SuppressFinalize(this);
      GC.KeepAlive(this);
    }
  }

  public class Polyline : PolylineBase
  {
    /// <summary>
    /// Used for both owned and unowned polylines; the owner argument decides whether disposal frees
    /// the pointer.
    /// </summary>
    internal unsafe Polyline (Pellenex.Data.CPolyline* polyline, object owner) : base(polyline, owner) { }

    /// <summary>
    /// Read-only, with no editability check.
    /// </summary>
    public unsafe string Name
    {
      get
      {
        // Reads the name through the NamedEntity view of the same pointer and builds a managed
        // string from the native characters before the KeepAlive.
        string name = new string(NativeString.Chars(Pellenex.NamedEntity.Name((Pellenex.NamedEntity*)Wrapped())));
        GC.KeepAlive(this);
        return name;
      }
    }
  }

  #endregion

  #region Spring properties

  public partial class SpringPropertyBase : SidAblility, IDisposable
  {
    /// <summary>
    /// Same ownership rule as the other wrappers: null means this instance frees the native spring
    /// property.
    /// </summary>
    private object m_owner;
    private unsafe Pellenex.Data.CSpringProp* m_pWrapped;

    internal unsafe SpringPropertyBase (Pellenex.Data.CSpringProp* wrapped, object owner)
    {
      m_owner = owner;
      m_pWrapped = wrapped;
    }

    internal unsafe Pellenex.Data.CSpringProp* Wrapped ()
    {
      return m_pWrapped;
    }

    /// <summary>
    /// Only unowned objects are freed. The pointer is destroyed, its memory is handed to
    /// NativeMemory.Delete, and the field is nulled, so a later Dispose or finalizer call finds
    /// null and does nothing.
    /// </summary>
    private unsafe void ReleaseWrapped ()
    {
      if (m_owner == null)
      {
        Pellenex.Data.CSpringProp* wrapped = m_pWrapped;
        if (wrapped != null)
        {
          Pellenex.Data.CSpringProp.Destroy(wrapped);
          NativeMemory.Delete((void*)wrapped, 416UL);
          m_pWrapped = null;
        }
      }
    }

    ~SpringPropertyBase ()
    {
      Dispose(false);
    }

    /// <summary>
    /// Both Dispose() and the finalizer end up here, and the flag does not change what is released.
    /// </summary>
    protected virtual void Dispose (bool disposing)
    {
      ReleaseWrapped();
    }

    public void Dispose ()
    {
      Dispose(true);
      GC.SuppressFinalize(this);
      GC.KeepAlive(this);
    }
  }

  /// <summary>
  /// Shared base for the spring kinds; each subclass fixes the SpringType that its constructors
  /// pass to create_this.
  /// </summary>
  public class SpringProperty : SpringPropertyBase
  {
    /// <summary>
    /// The pointer comes from the parameterless base constructor. If create_this throws,
    /// tookOwnership stays false and the finally block disposes, so the native memory is not left
    /// behind.
    /// </summary>
    internal unsafe SpringProperty (Pellenex.Data.SpringType type)
    {
      bool tookOwnership = false;
      try
      {
        // Runs create_this on the wrapped pointer with the requested spring type.
        Pellenex.Data.CSpringProp.create_this(Wrapped(), type);
        GC.KeepAlive(this);
        tookOwnership = true;
      }
      finally
      {
        if (!tookOwnership)
        {
          Dispose(true);
        }
      }
    }

    /// <summary>
    /// Wraps an existing pointer but still calls create_this on it with the given type, under the
    /// same dispose-on-failure rule.
    /// </summary>
    internal unsafe SpringProperty (Pellenex.Data.CSpringProp* springProp, object owner, Pellenex.Data.SpringType type) : base (springProp, owner)
    {
      bool tookOwnership = false;
      try
      {
        Pellenex.Data.CSpringProp.create_this(Wrapped(), type);
        GC.KeepAlive(this);
        tookOwnership = true;
      }
      finally
      {
        if (!tookOwnership)
        {
          Dispose(true);
        }
      }
    }

    public unsafe string Name
    {
      get
      {
        string name = new string(NativeString.Chars(Pellenex.NamedEntity.Name((Pellenex.NamedEntity*)Wrapped())));
        GC.KeepAlive(this);
        return name;
      }
    }

    /// <summary>
    /// Write-only. The incoming value is passed through Convert.ColourRGBToCOLORREF before it is
    /// stored on the named-entity part of the native object.
    /// </summary>
    public unsafe System.ValueType Colour
    {
      set
      {
        // CheckEditability runs before the native write, so a refused edit leaves the native
        // object unchanged.
        if (this != null)
          CheckEditability();
        Pellenex.Data.CSpringProp* wrapped = Wrapped();
        uint colour = Convert.ColourRGBToCOLORREF(value);
        Pellenex.NamedEntity.set_Colour((Pellenex.NamedEntity*)wrapped, colour);
        GC.KeepAlive(this);
      }
    }

    /// <summary>
    /// The getter reads the native value directly; only the setter checks editability.
    /// </summary>
    public unsafe double DampingRatio
    {
      get
      {
        double ratio = Pellenex.Data.CSpringProp.get_DampingRatio(Wrapped());
        GC.KeepAlive(this);
        return ratio;
      }
      set
      {
        if (this != null)
          CheckEditability();
        Pellenex.Data.CSpringProp.set_DampingRatio(Wrapped(), value);
        GC.KeepAlive(this);
      }
    }
  }

  /// <summary>
  /// The public constructor makes a new axial spring, and the internal one wraps an existing
  /// pointer as axial.
  /// </summary>
  public class AxialSpringProperty : SpringProperty
  {
    public AxialSpringProperty () : base(Pellenex.Data.SpringType.AXIAL_SPRING_TYPE) { }
    internal unsafe AxialSpringProperty (Pellenex.Data.CSpringProp* springProp, object owner) : base(springProp, owner, Pellenex.Data.SpringType.AXIAL_SPRING_TYPE) { }

    /// <summary>
    /// Specify the stiffness value
    /// </summary>
    public unsafe double Stiffness
    {
      get
      {
        // The single axial stiffness is kept in the native Direction.X slot, and the setter writes
        // the same slot.
        double stiffness = Pellenex.Data.CSpringProp.get_Stiffness(Wrapped(), Pellenex.Direction.X);
        GC.KeepAlive(this);
        return stiffness;
      }
      set
      {
        if (this != null)
          CheckEditability();
        Pellenex.Data.CSpringProp.set_Stiffness(Wrapped(), Pellenex.Direction.X, value);
        GC.KeepAlive(this);
      }
    }
  }
  #endregion

  #region Beam Load

  public partial class BeamLoadBase : SidAblility, IDisposable
  {
    /// <summary>
    /// Null owner means this wrapper frees the native beam load on disposal.
    /// </summary>
    private object m_owner;
    private unsafe Pellenex.Data.CBeamLoad* m_pWrapped;

    internal unsafe BeamLoadBase (Pellenex.Data.CBeamLoad* wrapped, object owner)
    {
      m_owner = owner;
      m_pWrapped = wrapped;
    }

    internal unsafe Pellenex.Data.CBeamLoad* Wrapped ()
    {
      return m_pWrapped;
    }

    /// <summary>
    /// Frees the native load only when unowned, and nulls the pointer so that repeated disposal or
    /// a later finalizer does nothing.
    /// </summary>
    private unsafe void ReleaseWrapped ()
    {
      if (m_owner == null)
      {
        Pellenex.Data.CBeamLoad* wrapped = m_pWrapped;
        if (wrapped != null)
        {
          Pellenex.Data.CBeamLoad.Destroy(wrapped);
          NativeMemory.Delete((void*)wrapped, 848UL);
          m_pWrapped = null;
        }
      }
    }

    ~BeamLoadBase ()
    {
      Dispose(false);
    }

    /// <summary>
    /// Called from both Dispose() and the finalizer, with identical behaviour.
    /// </summary>
    protected virtual void Dispose (bool disposing)
    {
      ReleaseWrapped();
    }

    public void Dispose ()
    {
      Dispose(true);
      GC.SuppressFinalize(this);
      GC.KeepAlive(this);
    }
  }

  public partial class BeamLoad : BeamLoadBase
  {
    /// <summary>
    /// Create a 1D Beam Load
    /// </summary>
    public BeamLoad ()
    {
      // Defaults are applied through the property setters. If any of them throws, the finally
      // block disposes the half-built load before the exception leaves the constructor.
      bool tookOwnership = false;
      try
      {
        // New loads start as UNIFORM and of element entity type.
        Type = BeamLoadType.UNIFORM;
        EntityType = EntityType.Element;
        EntityList = "";
        tookOwnership = true;
      }
      finally
      {
        if (!tookOwnership)
        {
          Dispose(true);
        }
      }
    }

    #region Internal functions / constructor
    /// <summary>
    /// Wraps an existing native load without changing it.
    /// </summary>
    internal unsafe BeamLoad (Pellenex.Data.CBeamLoad* wrapped, object owner) : base (wrapped, owner)
    {
    }
    #endregion

    #region Properties 
    /// <summary>
    /// CLoadBase.GetList yields the load's native list, and Convert.ToEntityType
    /// maps that list's entity type to the managed enum.
    /// </summary>
    public unsafe EntityType EntityType
    {
      get
      {
        EntityType type = Convert.ToEntityType(Pellenex.CList.GetEntityType(Pellenex.Data.CLoadBase.GetList((Pellenex.Data.CLoadBase*)Wrapped())));
        GC.KeepAlive(this);
        return type;
      }
      set { CheckEditability(); Pellenex.CList.SetEntityType(Pellenex.Data.CLoadBase.GetList((Pellenex.Data.CLoadBase*)Wrapped()), Module1.bss(value)); GC.KeepAlive(this); }
    }

    /// <summary>
    /// Specify the load case number 
    /// </summary>
    public unsafe int Case
    {
      get
      {
        // Reads the load case through the CLoadBase view of the pointer.
        int loadCase = Pellenex.Data.CLoadBase.GetLoadCase((Pellenex.Data.CLoadBase*)Wrapped());
        GC.KeepAlive(this);
        return loadCase;
      }
      set
      {
        if (this != null)
          CheckEditability();
        // Write happens only after CheckEditability has run.
        Pellenex.Data.CLoadBase.SetLoadCase((Pellenex.Data.CLoadBase*)Wrapped(), value);
        GC.KeepAlive(this);
      }
    }

    /// <summary>
    /// Specify  the Beam  load type
    /// </summary>
    public unsafe BeamLoadType Type
    {
      get
      {
        // The native LoadType is cast by number to BeamLoadType, so the two enums must share
        // values. A native value with no managed member comes through as an unnamed number.
        Pellenex.Data.CBeamLoad.LoadType type = Pellenex.Data.CBeamLoad.GetLoadType(Wrapped());
        GC.KeepAlive(this);
        return (BeamLoadType)type;
      }
      set { CheckEditability(); Pellenex.Data.CBeamLoad.SetLoadType(Wrapped(), (Pellenex.Data.CBeamLoad.LoadType)value); GC.KeepAlive(this); }
    }

    /// <summary>
    /// Specify the axis to which the load direction refers
    /// </summary>
    public unsafe int AxisProperty
    {
      get
      {
        // The axis is exchanged as a plain integer id with no range check on this side.
        int axis = Pellenex.Data.CBeamLoad.GetAxisId(Wrapped());
        GC.KeepAlive(this);
        return axis;
      }
      set
      {
        if (this != null)
          CheckEditability();
        Pellenex.Data.CBeamLoad.SetAxisId(Wrapped(), value);
        GC.KeepAlive(this);
      }
    }

    /// <summary>
    /// Specify whether the load applied is projected
    /// </summary>
    public unsafe bool IsProjected
    {
      get
      {
        bool projected = Pellenex.Data.CBeamLoad.IsProjected(Wrapped());
        GC.KeepAlive(this);
        return projected;
      }
      set {
        // Editability is checked before projection is changed.
        if (this != null)
          CheckEditability();
        Pellenex.Data.CBeamLoad.SetProjected(Wrapped(), value);
        GC.KeepAlive(this);
      }
    }

    /// <summary>
    /// Specify at which position the load act.i.e distance from start node
    /// </summary>
    public unsafe double Position (int position)
    {
      // position is an index passed straight to the native load; range handling is left to
      // GetPosition.
      double result = Pellenex.Data.CBeamLoad.GetPosition(Wrapped(), position);
      GC.KeepAlive(this);
      return result;
    }

    /// <summary>
    /// Specify at which position the load act.i.e distance from start node
    /// </summary>
    public unsafe void SetPosition (int position, double value)
    {
      // Writes straight to the native position at the given index, with no CheckEditability call
      // before it.
      Pellenex.Data.CBeamLoad.SetPosition(Wrapped(), position, value);
      GC.KeepAlive(this);
    }

    /// <summary>
    /// Specify the Load  direction
    /// </summary>
    public unsafe Direction  Direction 
    { 
      get 
      { 
        // Cast by number, as with Type, so managed Direction values must match the native ones.
        Pellenex.Direction direction = Pellenex.Data.CBeamLoad.GetDirection(Wrapped());
        GC.KeepAlive(this);
        return (Direction)direction; 
      }
      set
      {
        // The editability check comes before direction validation, so a refused edit is reported
        // even for a valid direction.
        if (this != null)
          CheckEditability();
        // Only the three translational and three rotational directions are passed on; the cast
        // relies on matching numeric values.
        switch (value)
        {
          case Direction.XX:
          case Direction.YY:
          case Direction.ZZ:
          case Direction.X:
          case Direction.Y:
          case Direction.Z:
            Pellenex.Data.CBeamLoad.SetDirection(Wrapped(), (Pellenex.Direction)value);
            GC.KeepAlive(this);
            break;
          // Any other Direction value throws ArgumentException before any native write, so the
          // load keeps its previous direction.
          default:
            throw new ArgumentException("Invalid load direction. Load can be applied in X, Y, Z, XX, YY and ZZ direction");

        }
      }
         
    }
     
    /// <summary>
    /// Specify the Load  name
    /// </summary>
    public unsafe string Name
    {
      get
      {
        // Builds a managed string from the native name, read through the NamedEntity view.
        string name = new string(NativeString.Chars(Pellenex.NamedEntity.Name((Pellenex.NamedEntity*)Wrapped())));
        GC.KeepAlive(this);
        return name;
      }
    }

    #endregion
    #region Methods

    /// <summary>
    /// Specify the value of the load at the position along the element
    /// </summary>
    public unsafe double Value (int position)
    {
      // Returns the load value stored at the given position index, the same index used by
      // Position.
      double result = Pellenex.Data.CBeamLoad.GetValue(Wrapped(), position);
      GC.KeepAlive(this);
      return result;
    }

    ///<summary>
    /// Specify the value of the load at the position along the element
    /// </summary>
    public unsafe void SetValue (int position, double value)
    {
      // Writes directly to the native value slot without an editability check.
      Pellenex.Data.CBeamLoad.SetValue(Wrapped(), position, value);
      GC.KeepAlive(this);
    }

    ///<summary>
    ///String  equivalent for Loadtype
    /// </summary>
    public unsafe string TypeAsString ()
    {
      // Uses the same numeric cast as Type and then the enum name; for example, a UNIFORM load
      // returns "UNIFORM".
      Pellenex.Data.CBeamLoad.LoadType type = Pellenex.Data.CBeamLoad.GetLoadType(Wrapped());
      GC.KeepAlive(this);
      string text = ((BeamLoadType)type).ToString();
      GC.KeepAlive(this);
      return text;
    }

    ///<summary>
    ///String  equivalent for Loaddirection
    /// </summary>
    public unsafe string DirectionAsString()
    {
      // For example, a load in Direction.XX returns "XX". An unmatched native value yields its
      // number as text.
      Pellenex.Direction direction = Pellenex.Data.CBeamLoad.GetDirection(Wrapped());
      GC.KeepAlive(this);
      string text = ((Direction)direction).ToString();
      GC.KeepAlive(this);
      return text;
    }

    #endregion  
  }
  #endregion

  #region beamthermal load

  public partial class BeamThermalLoadBase : SidAblility, IDisposable
  {
    /// <summary>
    /// Null owner means disposal frees the native thermal load.
    /// </summary>
    private object m_owner;
    private unsafe Pellenex.Data.CBeamThermalLoad* m_pWrapped;

    internal unsafe BeamThermalLoadBase (Pellenex.Data.CBeamThermalLoad* wrapped, object owner)
    {
      m_owner = owner;
      m_pWrapped = wrapped;
    }

    internal unsafe Pellenex.Data.CBeamThermalLoad* Wrapped ()
    {
      return m_pWrapped;
    }

    /// <summary>
    /// Releases only unowned loads and nulls the pointer so that a second release is skipped.
    /// </summary>
    private unsafe void ReleaseWrapped ()
    {
      if (m_owner == null)
      {
        Pellenex.Data.CBeamThermalLoad* wrapped = m_pWrapped;
        if (wrapped != null)
        {
          Pellenex.Data.CBeamThermalLoad.Destroy(wrapped);
          NativeMemory.Delete((void*)wrapped, 840UL);
          m_pWrapped = null;
        }
      }
    }

    ~BeamThermalLoadBase ()
    {
      Dispose(false);
    }

    protected virtual void Dispose (bool disposing)
    {
      ReleaseWrapped();
    }

    public void Dispose ()
    {
      Dispose(true);
      GC.SuppressFinalize(this);
      GC.KeepAlive(this);
    }
  }

  public partial class BeamThermalLoad : BeamThermalLoadBase
  {
    /// <summary>
    /// Create a 1D Beam Thermal Load
    /// </summary>
    public unsafe BeamThermalLoad ()
    {
      // Sets the native thermal type to uniform directly on the pointer, then applies entity
      // defaults through the setters. The finally block disposes if any step throws.
      bool tookOwnership = false;
      try
      {
        Pellenex.Data.CBeamThermalLoad.SetLoadType(Wrapped(), Pellenex.Data.CBeamThermalLoad.ThermalType.UNIFORM_THERMAL_TYPE);
        EntityType = EntityType.Element;
        EntityList = "";
        tookOwnership = true;
      }
      finally
      {
        if (!tookOwnership)
        {
          Dispose(true);
        }
      }
    }

    /// <summary>
    /// Wraps an existing native thermal load as is.
    /// </summary>
    internal unsafe BeamThermalLoad (Pellenex.Data.CBeamThermalLoad* load, object owner): base (load, owner)
    {
    }

    public unsafe string Name
    {
      get
      {
        string name = new string(NativeString.Chars(Pellenex.NamedEntity.Name((Pellenex.NamedEntity*)Wrapped())));
        GC.KeepAlive(this);
        return name;
      }
    }

    public unsafe EntityType EntityType
    {
      get
      {
        // Reads the entity type from the load's native list, as BeamLoad does.
        EntityType type = Convert.ToEntityType(Pellenex.CList.GetEntityType(Pellenex.Data.CLoadBase.GetList((Pellenex.Data.CLoadBase*)Wrapped())));
        GC.KeepAlive(this);
        return type;
      }
      set { CheckEditability(); Pellenex.CList.SetEntityType(Pellenex.Data.CLoadBase.GetList((Pellenex.Data.CLoadBase*)Wrapped()), Module1.bss(value)); GC.KeepAlive(this); }
    }

    public unsafe int Case
    {
      get
      {
        // Reads the load case through the CLoadBase view of the thermal load.
        int loadCase = Pellenex.Data.CLoadBase.GetLoadCase((Pellenex.Data.CLoadBase*)Wrapped());
        GC.KeepAlive(this);
        return loadCase;
      }
      set
      {
        if (this != null)
          CheckEditability();
        Pellenex.Data.CLoadBase.SetLoadCase((Pellenex.Data.CLoadBase*)Wrapped(), value);
        GC.KeepAlive(this);
      }
    }

    /// <summary>
    /// Uses native value slot 0; both the getter and the setter address that same slot.
    /// </summary>
    public unsafe double UniformTemperature
    {
      get
      {
        double temperature = Pellenex.Data.CBeamThermalLoad.GetValue(Wrapped(), 0);
        GC.KeepAlive(this);
        return temperature;
      }
      set
      {
        // The edit is refused before the native value is touched.
        if (this != null)
          CheckEditability();
        Pellenex.Data.CBeamThermalLoad.SetValue(Wrapped(), 0, value);
        GC.KeepAlive(this);
      }
    }
  }
  #endregion

  #region combination case

  /// <summary>
  /// Plain managed holder with no native pointer. Name and definition are fixed at construction for
  /// public callers.
  /// </summary>
  public class CombinationCase
  {
    internal string _name;
    internal string _definition;

    /// <summary>
    /// A case composed of other cases
    /// </summary>
    /// <param name="name">The name of the case being defined.</param>
    /// <param name="definition">The definition string of the case.</param>
    public CombinationCase(string name, string definition)
    {
      _name = name;
      _definition = definition;
    }

    /// <summary>
    /// Internal constructor that starts with empty name and definition; the internal fields can be
    /// set later within this assembly.
    /// </summary>
    internal CombinationCase()
    {
      _name = "";
      _definition = "";
    }

    /// <summary>
    /// The name of the case.
    /// </summary>
    public string Name { get { return _name; } }

    /// <summary>
    /// The definition string of the case.
    /// </summary>
    public string Definition { get { return _definition; } }
  }
  #endregion

  #region case result

  public partial class CombinationCaseResult
  {
    /// <summary>
    /// Keeps the owning model reachable while this result object holds m_pDataApi. The class has no
    /// disposal and never frees that pointer.
    /// </summary>
    Model m_owner; 
    int combinationCaseId;
    private unsafe Pellenex.DataApi* m_pDataApi;

    internal unsafe CombinationCaseResult(int combinationCaseId, Pellenex.DataApi* pDataApi, Model owner)
    {
      m_owner = owner;
      this.combinationCaseId = combinationCaseId;
      m_pDataApi = pDataApi;
    }

    /// <summary>
    /// Maps an optional axis id to an integer: AxisId(3) returns 3 and AxisId(null) returns -10.
    /// </summary>
    internal int AxisId(int? axisId)
    {
      return axisId.HasValue ? axisId.Value : -10;
    }

    /// <summary>
    /// See Element1DResult
    /// </summary>
    [Obsolete("This method is obsolete. Use direct Element1d result methods instead.", false)]
    public ReadOnlyDictionary<int, ReadOnlyCollection<Element1DResult>> Element1DResults(string elementList, ReadOnlyCollection<double> positions)
    {
      // Forwards to the three-argument overload with true as the final argument.
      return Element1DResults(elementList, positions, true);
    }

    /// <summary>
    /// See Element1DResult
    /// </summary>
    [Obsolete("This method is obsolete. Use direct Element1d result methods instead.", false)]
    public ReadOnlyDictionary<int, ReadOnlyCollection<Element1DResult>> Element1DResults(string elementList, int positionCount)
    {
      // Same forwarding as the positions overload, but with a count of positions instead of
      // explicit values.
      return Element1DResults(elementList, positionCount, true);
    }

    /// <summary>
    /// See AssemblyResults.
    /// </summary>
    public ReadOnlyDictionary<int, ReadOnlyCollection<ReadOnlyCollection<AssemblyResult>>> AssemblyForcesAndMoments(string entityList, int? axisId = null)
    {
      // Selects assembly force data for AssemblyResults; a null axisId is passed on unchanged.
      return AssemblyResults(entityList, Pellenex.Results.DataReference.ASSEMBLY_FORCE, axisId);
    }

    /// <summary>
    /// See AssemblyResults.
    /// </summary>
    public ReadOnlyDictionary<int, ReadOnlyCollection<ReadOnlyCollection<AssemblyResult>>> AssemblyDisplacements(string entityList, int? axisId = null)
    {
      // Same path as AssemblyForcesAndMoments, with displacement data selected instead.
      return AssemblyResults(entityList, Pellenex.Results.DataReference.ASSEMBLY_DISPLACEMENT, axisId);
    }
  }
  #endregion

  #region CompressionSpringProperty

  /// <summary>
  /// The public constructor creates a compression spring; the internal one wraps an existing
  /// pointer as compression type.
  /// </summary>
  public class CompressionSpringProperty : SpringProperty
  {
    public CompressionSpringProperty () : base(Pellenex.Data.SpringType.COMPRESSION_SPRING_TYPE) { }
    internal unsafe CompressionSpringProperty (Pellenex.Data.CSpringProp* springProp, object owner) : base(springProp, owner, Pellenex.Data.SpringType.COMPRESSION_SPRING_TYPE) { }

    /// <summary>
    /// Specify the stiffness value
    /// </summary>
    public unsafe double Stiffness
    { 
      get
      {
        // Like the axial spring, the stiffness lives in the native Direction.X slot.
        double stiffness = Pellenex.Data.CSpringProp.get_Stiffness(Wrapped(), Pellenex.Direction.X);
        GC.KeepAlive(this);
        return stiffness;
      }

      set
      {
        if (this != null)
          CheckEditability();
        Pellenex.Data.CSpringProp.set_Stiffness(Wrapped(), Pellenex.Direction.X, value);
        GC.KeepAlive(this);
      }
    }
  }

  #endregion

  #region ConcreteMaterial

  /// <summary>
  /// Not partial, unlike most other bases here; it carries the same ownership and release rules.
  /// </summary>
  public class ConcreteMaterialBase : SidAblility, IDisposable
  {
    private object m_owner;
    private unsafe Pellenex.Data.Design.CMatConc* m_pWrapped;

    internal unsafe ConcreteMaterialBase (Pellenex.Data.Design.CMatConc* wrapped, object owner)
    {
      m_owner = owner;
      m_pWrapped = wrapped;
    }

    internal unsafe Pellenex.Data.Design.CMatConc* Wrapped ()
    {
      return m_pWrapped;
    }

    /// <summary>
    /// Destroys and frees the native concrete material only when no owner was given, then nulls the
    /// pointer.
    /// </summary>
    private unsafe void ReleaseWrapped ()
    {
      if (m_owner == null)
      {
        Pellenex.Data.Design.CMatConc* wrapped = m_pWrapped;
        if (wrapped != null)
        {
          Pellenex.Data.Design.CMatConc.Destroy(wrapped);
          NativeMemory.Delete((void*)wrapped, 3824UL);
          m_pWrapped = null;
        }
      }
    }

    ~ConcreteMaterialBase ()
    {
      Dispose(false);
    }

    protected virtual void Dispose (bool disposing)
    {
      ReleaseWrapped();
    }

    public void Dispose ()
    {
      Dispose(true);
      GC.SuppressFinalize(this);
      GC.KeepAlive(this);
    }
  }

  namespace Materials
  {
    public class ConcreteMaterial : ConcreteMaterialBase
    {
      /// <summary>
      /// The design codes are kept on the managed side only and are never written to the native
      /// material in this class.
      /// </summary>
      internal string _concretedesignCode;
      internal string _steeldesignCode;

      /// <summary>
      /// Only assigns the two codes, yet keeps the dispose-on-failure guard used by the other
      /// constructors.
      /// </summary>
      internal unsafe ConcreteMaterial ( Pellenex.Data.Design.CMatConc* material, string concreteDesignCode, string steelDesignCode, object owner) : base(material, owner)
      {
        bool tookOwnership = false;
        try
        {
          _concretedesignCode = concreteDesignCode;
          _steeldesignCode = steelDesignCode;
          tookOwnership = true;
        }
        finally
        {
          if (!tookOwnership)
          {
            Dispose(true);
          }
        }
      }

      /// <summary>
      /// The setter checks editability and then changes only the managed field.
      /// </summary>
      internal string ConcreteDesignCode { get { return _concretedesignCode; }
        set
        {
          if (this != null)
            CheckEditability();
          _concretedesignCode = value;
        }
      }

      internal string SteelDesignCode { get { return _steeldesignCode; }
        set
        {
          if (this != null)
            CheckEditability();
          _steeldesignCode = value;
        }
      }

      public unsafe string Name
      {
        get
        {
          // The name is read from the native material through its NamedEntity view.
          string name = new string(NativeString.Chars(Pellenex.NamedEntity.Name((Pellenex.NamedEntity*)Wrapped())));
          GC.KeepAlive(this);
          return name;
        }
      }
    }
  }

  #endregion

  #region ConnectionSpringProperty

  /// <summary>
  /// Adds no members: it only fixes the connector spring type for both constructors.
  /// </summary>
  public class ConnectorSpringProperty : SpringProperty
  {
    public ConnectorSpringProperty () : base(Pellenex.Data.SpringType.CONNECTOR_SPRING_TYPE) { }
    internal unsafe ConnectorSpringProperty (Pellenex.Data.CSpringProp* springProp, object owner) : base(springProp, owner, Pellenex.Data.SpringType.CONNECTOR_SPRING_TYPE) { }
  }
  #endregion
 
  #region DesignTask

  public partial class DesignTaskBase : SidAblility, IDisposable
  {
    private object m_owner;
    private unsafe Pellenex.CDesignTask* m_pWrapped;

    internal unsafe DesignTaskBase (Pellenex.CDesignTask* wrapped, object owner)
    {
      m_owner = owner;
      m_pWrapped = wrapped;
    }

    internal unsafe Pellenex.CDesignTask* Wrapped ()
    {
      return m_pWrapped;
    }

    private unsafe void ReleaseWrapped ()
    {
      if (m_owner == null)
      {
        Pellenex.CDesignTask* wrapped = m_pWrapped;
        if (wrapped != null)
        {
          Pellenex.CDesignTask.Destroy(wrapped);
          NativeMemory.Delete((void*)wrapped, 1528UL);
          m_pWrapped = null;
        }
      }
    }

    ~DesignTaskBase ()
    {
      Dispose(false);
    }

    protected virtual void Dispose (bool disposing)
    {
      ReleaseWrapped();
    }

    public void Dispose ()
    {
      Dispose(true);
      GC.SuppressFinalize(this);
      GC.KeepAlive(this);
    }
  }

  /// <summary>
  /// Read-only wrapper that exposes just the task name.
  /// </summary>
  public class DesignTask : DesignTaskBase
  {
    /// <summary>
    /// Relies on the base class's parameterless constructor to supply the pointer.
    /// </summary>
    internal DesignTask ()
    {
    }

    internal unsafe DesignTask (Pellenex.CDesignTask* designTask, object owner) : base(designTask, owner)
    {
    }

    ///<summary>
    ///Retrieves the Design Task Name
    /// </summary>
    public  unsafe string TaskName
    {
      get
      {
        // The task name is read through the NamedEntity view of the native design task.
        string name = new string(NativeString.Chars(Pellenex.NamedEntity.Name((Pellenex.NamedEntity*)Wrapped())));
        GC.KeepAlive(this);
        return name;
      }
    }

  }
  #endregion

  #region Restraint

  /// <summary>
  /// Does not derive from SidAblility, so no editability check is available through it. Ownership
  /// and release follow the other bases.
  /// </summary>
  public class RestraintBase : IDisposable
  {
    private object m_owner;
    private unsafe Pellenex.Data.CRestraint* m_pWrapped;

    internal unsafe RestraintBase (Pellenex.Data.CRestraint* wrapped, object owner)
    {
      m_owner = owner;
      m_pWrapped = wrapped;
    }

    internal unsafe Pellenex.Data.CRestraint* Wrapped ()
    {
      return m_pWrapped;
    }

    /// <summary>
    /// Frees the native restraint only when unowned, and nulls the pointer so that repeated release
    /// does nothing.
    /// </summary>
    private unsafe void ReleaseWrapped ()
    {
      if (m_owner == null)
      {
        Pellenex.Data.CRestraint* wrapped = m_pWrapped;
        if (wrapped != null)
        {
          Pellenex.Data.CRestraint.Destroy(wrapped);
          NativeMemory.Delete((void*)wrapped, 88UL);
          m_pWrapped = null;
        }
      }
    }

    ~RestraintBase ()
    {
      Dispose(false);
    }

    protected virtual void Dispose (bool disposing)
    {
      ReleaseWrapped();
    }

    public void Dispose ()
    {
      Dispose(true);
      GC.SuppressFinalize(this);
      GC.KeepAlive(this);
    }
  }

  #endregion
}
