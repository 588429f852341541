using System;
using System.Runtime.ExceptionServices;
using StandardLibrary;

namespace GsaAPI
{
    /// <summary>
    /// Face thermal load. Its temperature values are stored on the native load by index.
    /// </summary>
    public class FaceThermalLoad : ThermalLoadNativeWrapper
    {
        public unsafe FaceThermalLoad()
        {
            bool stypeCtorCompleted = false;
            try
            {
                // The uniform thermal type is set first, so that UniformTemperature reads index 0
                // of a uniform load.
                Module1.dwo(Wrapped(), Pellenex.Data.CFaceThermalLoad.ThermalType.Uniform);
                EntityType = GsaAPI.EntityType.Element;
                EntityList = "";
                stypeCtorCompleted = true;
            }
            finally
            {
                // Disposes the base if setting the defaults fails.
                if ((stypeCtorCompleted == false))
                {
                    base.Dispose(true);
                }

            }

        }

        internal unsafe FaceThermalLoad(Pellenex.Data.CFaceThermalLoad* load, object owner) :
            base(load, owner)
        {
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

        public unsafe EntityType EntityType
        {
            get
            {
                GsaAPI.EntityType returnValue = Module1.bst(Module1.dnp(Module1.dog(((Pellenex.Data.CLoadBase*)(this.Wrapped())))));
                GC.KeepAlive(this);
                return returnValue;
            }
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
        /// Index 0 holds the single temperature of a uniform load.
        /// </summary>
        public unsafe double UniformTemperature
        {
            get
            {
                double returnValue = Module1.dwn(this.Wrapped(), 0);
                GC.KeepAlive(this);
                return returnValue;
            }
            set
            {
                Module1.dwm(this.Wrapped(), 0, value);
                GC.KeepAlive(this);
            }
        }
    }
}
