/*
 * An assembly variant that carries a read/write spacing value. Both constructors first create the
 * base assembly from a name, two end topologies and an orientation node, then set the spacing on
 * the native object. The longer constructor also stores the internal topology list, sets the curve
 * fit and calls VectorToList. An exception at any of these steps disposes the native memory and is
 * rethrown.
 */
using Pellenex;
using Pellenex.Data;
using System;
using System.Collections.Generic;
using System.Diagnostics.CodeAnalysis;
using System.Linq;

namespace GsaAPI
{
  public partial class AssemblyBySpacingOfPoints : Assembly
  {
    [SuppressMessage("Microsoft.Globalization", "CA1302:DoNotPassLiteralsAsLocalizedParameters",
      Justification = "Error message not user facing")]
    public unsafe AssemblyBySpacingOfPoints(string name, int topology1, int topology2, int orientationNode, List<int> internalTopology, CurveFit curveFit)
      : base(name, topology1, topology2, orientationNode)
    {
      try
      {
        CAssembly.SetSpacing(Wrapped(), CAssembly.GetSpacing(Wrapped()));
        this._internalTopology = internalTopology;
        // The public CurveFit is cast by numeric value to the native enum, so the two enums must
        // share values.
        CAssembly.SetCurveFit(Wrapped(), (Pellenex.CurveFit)curveFit);
        VectorToList();
      }
      catch
      {
        Dispose(true);    // if failure dispose of any unmanaged memory client requested from resource manager.
        throw;            // dont modify the exception in flight, its what the client really needs!
      }
    }

    [SuppressMessage("Microsoft.Globalization", "CA1302:DoNotPassLiteralsAsLocalizedParameters",
      Justification = "Error message not user facing")]
    public unsafe AssemblyBySpacingOfPoints(string name, int topology1, int topology2, int orientationNode)
      : base(name, topology1, topology2, orientationNode)
    {
      try
      {
        CAssembly.SetSpacing(Wrapped(), CAssembly.GetSpacing(Wrapped()));
        GC.KeepAlive(this);
      }
      catch
      {
        Dispose(true);    // if failure dispose of any unmanaged memory client requested from resource manager.
        throw;            // dont modify the exception in flight, its what the client really needs!
      }
    }

    #region Index 9 - Spacing - native 

    public unsafe double Spacing {
      get {
        double tmp = Pellenex.Data.CAssembly.GetSpacing(Wrapped());
        GC.KeepAlive(this);
        return tmp;
      }
      set {
        if (this != null) {
          this.CheckEditability();
        }
        // CheckEditability runs first, so if it throws, the native spacing stays unchanged.
        Pellenex.Data.CAssembly.SetSpacing(Wrapped(), value);
        GC.KeepAlive(this);
      }
    }

    #endregion Spacing








    #region Index 11 - InternalTopology - native ref

    public List<int> InternalTopology 
    {
      // Returns the stored list itself, so edits a caller makes to it change this assembly's list
      // directly.
      get {
        return _internalTopology;
      }
      internal set {
        if (this != null) 
        {
          this.CheckEditability();
        }
        _internalTopology = value;
      }
    }

    #endregion InternalTopology

    #region Index 12 - CurveFit - native 

    public unsafe CurveFit CurveFit {
      get {
        // Read-only here; in this class the curve fit is set only by the longer constructor.
        var tmp = (CurveFit)(CAssembly.GetCurveFit(Wrapped()));
        GC.KeepAlive(this);
        return tmp;
      }
    }

    #endregion CurveFit

  }
}
