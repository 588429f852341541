using System;
namespace gsa_statica_link
{
    /// <summary>
    /// Base type for errors raised by the link, so callers can catch one type for all of them.
    /// </summary>
    public class GSAStaticaException : System.Exception
    {

        public GSAStaticaException ()
        {

        }

        public GSAStaticaException (string message) : base (message)
        {

        }

        public GSAStaticaException (string message, System.Exception innerException) : base (message, innerException)
        {

        }
    }

}
