using gsa_statica_link;
using System;
using System.Windows.Media.Media3D;

namespace GSAStaticaLink
{
    /// <summary>
    /// A GSA element as the link reads it: its number, section, topology and the nodal offsets of
    /// its two ends.
    /// </summary>
    public class GSAStaticaElement
    {
        public int Ref { get; set; }
        public int Property { get; set; }
        public int[] Topology { get; set; }
        public Vector3D[] Offsets { get; set; }

        /// <summary>
        /// Index of the node in the topology, 0 for the first end; a node that is not one of the
        /// element's nodes throws NodeNotConnectedException.
        /// </summary>
        public int GetTopoIndex(int nodeRef)
        {
            int index = Array.IndexOf(Topology, nodeRef);
            if (index < 0)
            {
                throw new NodeNotConnectedException();
            }

            return index;
        }
    }
}
