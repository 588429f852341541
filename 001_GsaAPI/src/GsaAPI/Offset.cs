using System;
using System.Runtime.ExceptionServices;
using StandardLibrary;

namespace GsaAPI
{
    /// <summary>
    /// A view onto an offset that lives inside an element or member. The owner passed in keeps that
    /// parent reachable while this view is in use.
    /// </summary>
    public class Offset: NativeObjectBase
    {
        internal unsafe Offset(Pellenex.Data.COffset* offset, object owner): base(offset, owner)
        {
        }

        public unsafe double X1
        {
            get
            {
                // KeepAlive after each native call keeps the wrapper reachable until the call
                // returns, so the pointer is not released while it is still being read.
                double returnValue = Module1.edy(this.Wrapped());
                GC.KeepAlive(this);
                return returnValue;
            }
            set
            {
                Module1.dui(this.Wrapped(), value);
                GC.KeepAlive(this);
            }
        }

        public unsafe double X2
        {
            get
            {
                double returnValue = Module1.edx(this.Wrapped());
                GC.KeepAlive(this);
                return returnValue;
            }
            set
            {
                Module1.duh(this.Wrapped(), value);
                GC.KeepAlive(this);
            }
        }

        public unsafe double Y
        {
            get
            {
                // Unlike X1 and X2, this native getter returns a pointer, which is dereferenced
                // here to copy the value.
                double returnValue = (*(Module1.edw(this.Wrapped())));
                GC.KeepAlive(this);
                return returnValue;
            }
            set
            {
                Module1.dug(this.Wrapped(), value);
                GC.KeepAlive(this);
            }
        }

        public unsafe double Z
        {
            get
            {
                double returnValue = (*(Module1.edv(this.Wrapped())));
                GC.KeepAlive(this);
                return returnValue;
            }
            set
            {
                Module1.duf(this.Wrapped(), value);
                GC.KeepAlive(this);
            }
        }
    }
}
