using System;
using System.Security.Permissions;

namespace gsa_statica_link
{
    /// <summary>
    /// Separate type from NodeNotConnectedException; catch blocks for that type do not catch this
    /// one.
    /// </summary>
    public class NodeNotConnectedExceptionx : Exception 
    {
        public NodeNotConnectedExceptionx() 
        {

        }

    }
}
