using System;

namespace gsa_statica_link
{
    /// <summary>
    /// Raised when a material type other than steel is requested.
    /// </summary>
    public class GSAStaticaMaterialException : GSAStaticaException
    {

        public GSAStaticaMaterialException(string message) : base(message)
        {

        }

    }

    /// <summary>
    /// Thrown by element topology lookups when the node is not one of the element's ends;
    /// GetConnectedEnd relies on it to skip elements.
    /// </summary>
    public class NodeNotConnectedException : GSAStaticaException
    {

        public NodeNotConnectedException()
        {

        }

    }

    /// <summary>
    /// Raised when a GWA record has the wrong version marker or too few fields.
    /// </summary>
    public class RecordFormatException : GSAStaticaException
    {

        public RecordFormatException(string message, System.Exception innerException) : base(message, innerException)
        {

        }

        public RecordFormatException(string message) : base(message)
        {

        }

    }

}
