/*
 * An assembly variant defined by explicit positions along its elements. Both constructors create
 * the base assembly from the name, end topologies and orientation node, then write the native
 * position range back. The longer form also stores the internal topology list, sets the curve fit
 * and calls VectorToList. On any failure the native memory is disposed and the exception is
 * rethrown. Positions copies the native range into a sorted set.
 */
using Pellenex;
using Pellenex.Data;
using System;
using System.Collections.Generic;
using System.Diagnostics.CodeAnalysis;
using System.Linq;

namespace GsaAPI
{
  public partial class AssemblyByExplicitPositions : Assembly
  {
    [SuppressMessage("Microsoft.Globalization", "CA1302:DoNotPassLiteralsAsLocalizedParameters",
      Justification = "Error message not user facing")]
    public unsafe AssemblyByExplicitPositions(string name, int topology1, int topology2, int orientationNode, List<int> internalTopology, CurveFit curveFit) 
      : base(name, topology1, topology2, orientationNode)
    {
      try
      {
        CAssembly.SetPositions(Wrapped(), CAssembly.GetPositions(Wrapped()));
        this._internalTopology = internalTopology;
        // The public CurveFit value is cast numerically to the native enum, so the two must agree
        // value for value.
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
    public unsafe AssemblyByExplicitPositions(string name, int topology1, int topology2, int orientationNode) 
      : base(name, topology1, topology2, orientationNode)
    {
      try
      {
        CAssembly.SetPositions(Wrapped(), CAssembly.GetPositions(Wrapped()));
        GC.KeepAlive(this);
      }
      catch
      {
        Dispose(true);    // if failure dispose of any unmanaged memory client requested from resource manager.
        throw;            // dont modify the exception in flight, its what the client really needs!
      }
    }

    #region Index 15 - Positions - native 

    public unsafe SortedSet<double> Positions {
      get {
        int i;
        var tmp3 = CAssembly.GetPositions(Wrapped());
        // A new set is built on every read, so editing it does not change the native positions. An
        // empty native range gives an empty set.
        SortedSet<double> tmp2 = new SortedSet<double>();
        // CNumRange.GetCount is read again on every pass. Adding to a SortedSet drops duplicates
        // and sorts ascending, so native values 2.5, 0.5, 2.5 give {0.5, 2.5}.
        for (i = 0; (i < CNumRange.GetCount(tmp3)); i += 1) {
          tmp2.Add(CNumRange.GetValue(tmp3, i));
        }
        GC.KeepAlive(this);
        return tmp2;
      }
    }

    #endregion Positions

    #region Index 11 - InternalTopology - native ref

    public List<int> InternalTopology 
    {
      get {
        // Returns the caller's original list rather than a copy, or null if the four-argument
        // constructor was used.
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
        var tmp = (CurveFit)(CAssembly.GetCurveFit(Wrapped()));
        GC.KeepAlive(this);
        return tmp;
      }
    }

    #endregion CurveFit
  }
}
