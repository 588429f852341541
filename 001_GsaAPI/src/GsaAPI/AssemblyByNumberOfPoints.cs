/*
 * An assembly variant whose native object carries a point count. Each constructor builds the base
 * assembly from a name, two end topologies and an orientation node, then writes the point count to
 * the native object. The six-argument form also keeps the caller's internal topology list, sets
 * the curve fit and calls VectorToList. A failure at any step releases the native memory and
 * rethrows the original exception.
 */
using Pellenex;
using Pellenex.Data;
using System;
using System.Collections.Generic;
using System.Diagnostics.CodeAnalysis;
using System.Linq;

namespace GsaAPI
{
  public partial class AssemblyByNumberOfPoints : Assembly
  {
    [SuppressMessage("Microsoft.Globalization", "CA1302:DoNotPassLiteralsAsLocalizedParameters",
      Justification = "Error message not user facing")]
    public unsafe AssemblyByNumberOfPoints(string name, int topology1, int topology2, int orientationNode, List<int> internalTopology, CurveFit curveFit)
      : base(name, topology1, topology2, orientationNode)
    {
      try
      {
        CAssembly.SetNumberOfPoints(Wrapped(), CAssembly.GetNumberOfPoints(Wrapped()));
        this._internalTopology = internalTopology;
        // The cast maps the public CurveFit to the native enum by number, so both enums must keep
        // matching values.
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
    public unsafe AssemblyByNumberOfPoints(string name, int topology1, int topology2, int orientationNode)
      : base(name, topology1, topology2, orientationNode)
    {
      try
      {
        CAssembly.SetNumberOfPoints(Wrapped(), CAssembly.GetNumberOfPoints(Wrapped()));
        GC.KeepAlive(this);
      }
      catch
      {
        Dispose(true);    // if failure dispose of any unmanaged memory client requested from resource manager.
        throw;            // dont modify the exception in flight, its what the client really needs!
      }
    }

    #region Index 10 - NumberOfPoints - native 

    public unsafe int NumberOfPoints {
      get {
        // Returns the count the native object holds when called; no value is cached on the managed
        // side.
        int tmp = Pellenex.Data.CAssembly.GetNumberOfPoints(Wrapped());
        GC.KeepAlive(this);
        return tmp;
      }
      set {
        if (this != null) {
          // The editability check comes before the native setter, so a throw leaves the point
          // count as it was.
          this.CheckEditability();
        }
        Pellenex.Data.CAssembly.SetNumberOfPoints(Wrapped(), value);
        GC.KeepAlive(this);
      }
    }

    #endregion NumberOfPoints





    #region Index 11 - InternalTopology - native ref

    public List<int> InternalTopology 
    {
      get {
        // The same list object passed to the constructor is returned, not a copy. It is null when
        // the four-argument constructor was used.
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
        // Has no setter in this class; only the six-argument constructor sets the curve fit.
        var tmp = (CurveFit)(CAssembly.GetCurveFit(Wrapped()));
        GC.KeepAlive(this);
        return tmp;
      }
    }

    #endregion CurveFit

  }
}
