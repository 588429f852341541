/*
 * Reads and edits one native assembly through the pointer that NativeObjectBase holds. Each getter
 * calls the native accessor, stores the result in a local, then calls GC.KeepAlive. That keeps the
 * wrapper, and so the native memory, alive until the native call has returned. The ExtentY and
 * ExtentZ setters call CheckEditability before they write. Topology1, Topology2 and
 * OrientationNode read slots 0, 1 and 2 of the same native topology.
 */
namespace GsaAPI {
    using System;
    using System.Collections.Generic;
    using System.Diagnostics.CodeAnalysis;
    using System.Runtime.CompilerServices;
    using Pellenex;
    using Pellenex.Data;

    public partial class Assembly : NativeObjectBase {

      /// <summary>
      /// Holds a reference to the caller's list, not a copy. It stays null when the constructor
      /// without a list is used.
      /// </summary>
      internal List<int> _internalTopology;
      internal unsafe Assembly(Pellenex.Data.CAssembly* assembly, List<int> internalTopology, object owner) : base(assembly, owner) {
        try {
          _internalTopology = internalTopology;
        }
        catch {
          Dispose(true);    // if failure dispose of any unmanaged memory client requested from resource manager.
          throw;            // dont modify the exception in flight, its what the client really needs!
        }
      }

      internal unsafe Assembly(Pellenex.Data.CAssembly* assembly, object owner) : base(assembly, owner) {}
      #region Index 0 - Name - native 

      public unsafe String Name {
        get {
          // The pointer is viewed as a named entity to fetch its name. new String copies the
          // native characters up to the terminating null, so the returned string does not depend
          // on the native buffer afterwards.
          String tmp = new String(NativeMethods.GetChars(Pellenex.NamedEntity.GetName((Pellenex.NamedEntity*)Wrapped())));
          GC.KeepAlive(this);
          return tmp;
        }
      }

      #endregion Name

      #region Index 1 - EntityType

      public unsafe EntityType EntityType
      {
        get 
        {
          // The native entity type code is converted to the public EntityType enum.
          EntityType tmp = Pellenex.Data.CEntity.ToEntityType(Pellenex.Data.CEntity.GetEntityType(Pellenex.Data.CAssembly.AsEntity(Wrapped())));
          GC.KeepAlive(this);
          return tmp;
        }
      }
      #endregion EntityType

      

      #region Index 2 - Topology1 - native 

      public unsafe int Topology1 {
        get {
          // Index 0 of the native topology; Topology2 and OrientationNode use indices 1 and 2.
          int tmp = Pellenex.Data.CAssembly.GetTopology(Wrapped(), 0);
          GC.KeepAlive(this);
          return tmp;
        }
      }

      #endregion Topology1

      #region Index 3 - Topology2 - native 

      public unsafe int Topology2 {
        get {
          int tmp = Pellenex.Data.CAssembly.GetTopology(Wrapped(), 1);
          GC.KeepAlive(this);
          return tmp;
        }
      }

      #endregion Topology2

      #region Index 4 - OrientationNode - native 

      public unsafe int OrientationNode {
        get {
          int tmp = Pellenex.Data.CAssembly.GetTopology(Wrapped(), 2);
          GC.KeepAlive(this);
          return tmp;
        }
      }

      #endregion OrientationNode

      #region Index 7 - ExtentY - native 

      public unsafe double ExtentY {
        get {
          double tmp = Pellenex.Data.CAssembly.GetExtentY(Wrapped());
          GC.KeepAlive(this);
          return tmp;
        }
        set {
          if (this != null) {
            // The editability check runs before the native write, so if it throws, the extent
            // keeps its old value.
            this.CheckEditability();
          }
          Pellenex.Data.CAssembly.SetExtentY(Wrapped(), value);
          GC.KeepAlive(this);
        }
      }

      #endregion ExtentY

      #region Index 8 - ExtentZ - native 

      public unsafe double ExtentZ {
        get {
          double tmp = Pellenex.Data.CAssembly.GetExtentZ(Wrapped());
          GC.KeepAlive(this);
          return tmp;
        }
        set {
          if (this != null) {
            this.CheckEditability();
          }
          Pellenex.Data.CAssembly.SetExtentZ(Wrapped(), value);
          GC.KeepAlive(this);
        }
      }

      #endregion ExtentZ



    }
}
