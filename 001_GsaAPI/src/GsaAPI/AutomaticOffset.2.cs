using System;
using System.Runtime.InteropServices;
using System.Runtime.ExceptionServices;
using StandardLibrary;

namespace GsaAPI
{
    /// <summary>
    /// A view onto a member's offset that exposes its automatic-offset flags. The owner has to be
    /// the Member for Internal to work.
    /// </summary>
    public class AutomaticOffset: NativeObjectBase
    {
        private object _owner;

        /// <summary>
        /// If the constructor body fails, the finally block disposes the base, so a half-built
        /// object does not keep its pointer.
        /// </summary>
        internal unsafe AutomaticOffset(Pellenex.Data.COffset* offset, object owner): base(offset, owner)
        {
            bool stypeCtorCompleted = false;
            try
            {
                this._owner = owner;
                stypeCtorCompleted = true;
            }
            finally
            {
                if ((stypeCtorCompleted == false))
                {
                    // Runs only when the constructor body did not finish.
                    base.Dispose(true);
                }

            }

        }

        public unsafe bool End1 {
            [return: MarshalAs(UnmanagedType.U1)]
            get
            {
                // Index 0 selects the data for end 1.
                bool returnValue = Module1.eax(Module1.eaw(this.Wrapped(), 0));
                GC.KeepAlive(this);
                return returnValue;
            }
            [param: MarshalAs(UnmanagedType.U1)]
            set
            {
                Module1.ebu(this.Wrapped(), 0, value);
                GC.KeepAlive(this);
            }
        }

        public unsafe bool End2 {
            [return: MarshalAs(UnmanagedType.U1)]
            get
            {
                bool returnValue = Module1.eax(Module1.eaw(this.Wrapped(), 1));
                GC.KeepAlive(this);
                return returnValue;
            }
            [param: MarshalAs(UnmanagedType.U1)]
            set
            {
                Module1.ebu(this.Wrapped(), 1, value);
                GC.KeepAlive(this);
            }
        }

        /// <summary>
        /// The internal flag lives on the member, not on the offset. Any owner that is not a Member
        /// throws, including a null owner.
        /// </summary>
        public unsafe bool Internal {
            [return: MarshalAs(UnmanagedType.U1)]
            get
            {
                Member tempShadow0 = this._owner as Member;
                if ((tempShadow0 == null))
                {
                    throw new Exception("Failed to get native member object");
                }

                bool returnValue = Module1.ebv(tempShadow0.Wrapped());
                GC.KeepAlive(this);
                return returnValue;
            }
            [param: MarshalAs(UnmanagedType.U1)]
            set
            {
                Member tempShadow1 = this._owner as Member;
                if ((tempShadow1 == null))
                {
                    throw new Exception("Failed to get native member object");
                }

                Module1.ebt(tempShadow1.Wrapped(), value);
                GC.KeepAlive(this);
            }
        }

        /// <summary>
        /// Read-only. The length comes from the data for end 1 on the offset.
        /// </summary>
        public unsafe double X1 {
            get
            {
                double returnValue = Module1.eav(Module1.eaw(this.Wrapped(), 0));
                GC.KeepAlive(this);
                return returnValue;
            }
        }

        public unsafe double X2 {
            get
            {
                double returnValue = Module1.eav(Module1.eaw(this.Wrapped(), 1));
                GC.KeepAlive(this);
                return returnValue;
            }
        }
    }
    }
