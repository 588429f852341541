using System;
using Pellenex;
using Pellenex.Data;

namespace GsaAPI
{
    /// <summary>
    /// Managed view of a native node load. All reads and writes go straight through to the native
    /// object returned by Wrapped(), so nothing is cached on the managed side.
    /// </summary>
    public class NodeLoad : NodeLoadBase
    {
        /// <summary>
        /// Creates the wrapper through the base default constructor; this file does not show how
        /// the native object is supplied.
        /// </summary>
        public NodeLoad() : base()
        {
        }

        /// <summary>
        /// Wraps an existing native node load. A non-null owner is passed to the base so the native
        /// object's lifetime can be tied to that owner.
        /// </summary>
        internal unsafe NodeLoad(CNodeLoad *NodeLoad, 
                                 Object owner) : base(NodeLoad, 
                                                      owner)
        {
        }

        #region GsaLoad Interfaces
        public int Case
        {
            get
            {
                unsafe
                {
                    // The native getter takes the load-base view of the object, so the wrapped
                    // pointer is cast to CLoadBase here and in the setter.
                    int result = Function.Fsget_NodeLoad_Case(((CLoadBase*) Wrapped()));
                    // Keeps this wrapper reachable until the native call returns, so a finalizer
                    // cannot free the native object while it is still being used.
                    GC.KeepAlive(this);
                    return result;
                }
            }
            set
            {
                unsafe
                {
                    Function.Fsset_NodeLoad_Case(((CLoadBase*) Wrapped()),
                                                 value);
                    GC.KeepAlive(this);
                }
            }
        }

        public int AxisProperty
        {
            get
            {
                unsafe
                {
                    int result = Function.Fsget_NodeLoad_AxisProperty(Wrapped());
                    GC.KeepAlive(this);
                    return result;
                }
            }
            set
            {
                unsafe
                {
                    Function.Fsset_NodeLoad_AxisProperty(Wrapped(),
                                                         value);
                    GC.KeepAlive(this);
                }
            }
        }

        public Direction Direction
        {
            get
            {
                unsafe
                {
                    Pellenex.Direction result = Function.Fsget_NodeLoad_Direction(Wrapped());
                    GC.KeepAlive(this);
                    return ((Direction) result);
                }
            }
            set
            {
                // Only the six values 1 to 6 are forwarded to native code. Any other value,
                // including 0, throws and leaves the stored direction unchanged.
                switch ((int) value)
                {
                        case 0x01:
                        case 0x02:
                        case 0x03:
                        case 0x04:
                        case 0x05:
                        case 0x06:
    
                            unsafe
                            {
                            Function.Fsset_NodeLoad_Direction(Wrapped(),
                                                              (Pellenex.Direction) value);
                            GC.KeepAlive(this);
                            }
                        break;
                        default:
                            // The message lists the six accepted directions in the same order as
                            // the accepted values 1 to 6.
                            throw new ArgumentException("Invalid load direction. Load can be applied in X, Y, Z, XX, YY and ZZ direction");
                    
    
                }
            }
        }

        public double Value
        {
            get
            {
                unsafe
                {
                    Double result = Function.Fsget_NodeLoad_Value(Wrapped());
                    GC.KeepAlive(this);
                    return result;
                }
            }
            set
            {
                unsafe
                {
                    Function.Fsset_NodeLoad_Value(Wrapped(),
                                                  value);
                    GC.KeepAlive(this);
                }
            }
        }

        public string Name
        {
            get
            {
                unsafe
                {
                    // Reads the native name buffer and copies it into a new managed string, so the
                    // result stays valid after the native object changes or is released.
                    string result = (new string(Function.Fsget_String_Buffer((ATL.AtlBlock8 *) Function.Fsget_NamedEntity_Name(((NamedEntity *) Wrapped())))));
                    GC.KeepAlive(this);
                    return result;
                }
            }
        }

    #endregion
    }
}
