using System;
using System.Runtime.InteropServices;
using System.Runtime.ExceptionServices;
using StandardLibrary;

namespace GsaAPI
{
    /// <summary>
    /// Managed view of a face load. Its values live in the native load and are reached through
    /// base-class casts.
    /// </summary>
    public class FaceLoad : FaceLoadNativeWrapper
    {
        public FaceLoad()
        {
            // If any default fails to apply, the finally block disposes the base, so the native
            // object does not leak.
            bool stypeCtorCompleted = false;
            try
            {
                // New loads start as constant loads on elements, with an empty entity list.
                Type = FaceLoadType.CONSTANT;
                EntityType = GsaAPI.EntityType.Element;
                EntityList = "";
                stypeCtorCompleted = true;
            }
            finally
            {
                if ((stypeCtorCompleted == false))
                {
                    base.Dispose(true);
                }

            }

        }

        internal unsafe FaceLoad(Pellenex.Data.CFaceLoad *faceLoad, object owner) : base(faceLoad, owner)
        {
        }

        public unsafe EntityType EntityType
        {
            get
            {
                // The entity type is read through the generic load base and converted to the
                // managed enum.
                GsaAPI.EntityType returnValue = Module1.bst(Module1.dnp(Module1.dog(((Pellenex.Data.CLoadBase*)(this.Wrapped())))));
                GC.KeepAlive(this);
                return returnValue;
            }
            set { CheckEditability(); Pellenex.CList.SetEntityType(Pellenex.Data.CLoadBase.GetList((Pellenex.Data.CLoadBase*)Wrapped()), Module1.bss(value)); GC.KeepAlive(this); }
        }

        public unsafe int Case
        {
            get
            {
                int returnValue = Module1.doe(((Pellenex.Data.CLoadBase*)(this.Wrapped())));
                GC.KeepAlive(this);
                return returnValue;
            }
            set
            {
                Module1.dod(((Pellenex.Data.CLoadBase*)(this.Wrapped())), value);
                GC.KeepAlive(this);
            }
        }

        /// <summary>
        /// The type is cast to and from the native Load2D enum, so the numeric
        /// values must stay in line.
        /// </summary>
        public unsafe FaceLoadType Type
        {
            get
            {
                Pellenex.Data.CFaceLoadBase.Load2D tempShadow0 = Module1.dwj(((Pellenex.Data.CFaceLoadBase*)(this.Wrapped())));
                FaceLoadType returnValue = ((FaceLoadType)(tempShadow0));
                GC.KeepAlive(this);
                return returnValue;
            }
            set { CheckEditability(); Module1.dyq((Pellenex.Data.CFaceLoadBase*)Wrapped(), (Pellenex.Data.CFaceLoadBase.Load2D)value); GC.KeepAlive(this); }
        }

        public unsafe int AxisProperty
        {
            get
            {
                int returnValue = Module1.dwh(((Pellenex.Data.CFaceLoadBase*)(this.Wrapped())));
                GC.KeepAlive(this);
                return returnValue;
            }
            set
            {
                Module1.dwg(((Pellenex.Data.CFaceLoadBase*)(this.Wrapped())), value);
                GC.KeepAlive(this);
            }
        }

        public unsafe bool IsProjected
        {
              [return: MarshalAs(UnmanagedType.U1)]
              get
              {
                  bool returnValue = Module1.dwf(((Pellenex.Data.CFaceLoadBase*)(this.Wrapped())));
                  GC.KeepAlive(this);
                  return returnValue;
              }
              [param: MarshalAs(UnmanagedType.U1)]
              set
              {
                  Module1.dwe(((Pellenex.Data.CFaceLoadBase*)(this.Wrapped())), value);
                  GC.KeepAlive(this);
              }
        }

        public unsafe Direction Direction
        {
            get
            {
                Pellenex.Direction tempShadow0 = Module1.dwd(((Pellenex.Data.CFaceLoadBase*)(this.Wrapped())));
                Direction returnValue = ((Direction)(tempShadow0));
                GC.KeepAlive(this);
                return returnValue;
            }
            set
            {
                // Only X, Y and Z are accepted. Any other direction throws before the native load
                // is touched, so the stored direction is left as it was.
                if ((((value == Direction.X) || (value == Direction.Y)) || (value == Direction.Z)))
                {
                    Pellenex.Data.CFaceLoadBase *pArg0S = ((Pellenex.Data.CFaceLoadBase*)(this.Wrapped()));
                    Pellenex.Direction tempShadow0 = ((Pellenex.Direction)(value));
                    Module1.dwc(pArg0S, tempShadow0);
                }
                else
                {
                    throw new ArgumentException("Invalid load direction. Load can be applied in X, Y and Z direction");
                }

                GC.KeepAlive(this);
            }
        }

        public unsafe string Name
        {
            get
            {
                string returnValue = new string(Module1.dkl(((ATL.AtlBlock8*)(Module1.dki(((Pellenex.NamedEntity*)(this.Wrapped())))))));
                GC.KeepAlive(this);
                return returnValue;
            }
        }

        public unsafe Vector2 Position
        {
            get
            {
                // A new Vector2 is built from the native position on each read.
                Vector2 returnValue = new Vector2(Module1.dwb(((Pellenex.Data.CFaceLoadBase*)(this.Wrapped()))));
                GC.KeepAlive(this);
                return returnValue;
            }
        }

        public unsafe string TypeAsString()
        {
            Pellenex.Data.CFaceLoadBase.Load2D tempShadow0 = Module1.dwj(((Pellenex.Data.CFaceLoadBase*)(this.Wrapped())));
            string returnValue = ((FaceLoadType)(tempShadow0)).ToString();
            GC.KeepAlive(this);
            return returnValue;
        }
    }
    }
