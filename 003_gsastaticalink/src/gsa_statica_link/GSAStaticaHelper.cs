using gsa_statica_link;
using System.Collections.Generic;
using IdeaRS.OpenModel.Result;
using GSAStaticaLink;

namespace gsa_statica_link
{
    /// <summary>
    /// Static helpers for combining element results at a single node.
    /// </summary>
    public class GSAStaticaHelper
    {

        /// <summary>
        /// Sums N, Qy and Qz per load case from the element end attached to the node; moments are
        /// not summed. Every element key in the force map must be in connectedEnd or the lookup
        /// throws KeyNotFoundException.
        /// </summary>
        public static Dictionary<string, ResultOfInternalForces> SumElementalForcesAtNode(int nodeRef, Dictionary<int, int> connectedEnd, Dictionary<string, Dictionary<int, ElementForce[]>> loadCaseByElementalForce)
        {
            Dictionary<string, ResultOfInternalForces> resultByLoadCase = new Dictionary<string, ResultOfInternalForces>();
            foreach (string loadCase in loadCaseByElementalForce.Keys)
            {
                Dictionary<int, ElementForce[]> result = loadCaseByElementalForce[loadCase];
                ResultOfInternalForces forces = new ResultOfInternalForces();

                foreach (int elementRef in result.Keys)
                {
                    // Index of the element end at this node, for example 0 for the first topology
                    // node and 1 for the second.
                    var elementTopoIndex = connectedEnd[elementRef];
                    var elementForces = result[elementRef];
                    forces.N += elementForces[elementTopoIndex].Force.N;
                    forces.Qy += elementForces[elementTopoIndex].Force.Qy;
                    forces.Qz += elementForces[elementTopoIndex].Force.Qz;

                }

                // Add throws if a load case key repeats, but dictionary keys are already unique.
                resultByLoadCase.Add(loadCase, forces);
            }



            return resultByLoadCase;
        }

        /// <summary>
        /// Maps element ref to the topology index of nodeRef; elements not touching the node are
        /// left out, so an empty map means nothing connects.
        /// </summary>
        public static Dictionary<int, int> GetConnectedEnd(IList<GSAStaticaElement> elements, int nodeRef)
        {
            Dictionary<int, int> connectedEnd = new Dictionary<int, int>();
            foreach (GSAStaticaElement element in elements)
            {
                try
                {
                    // A duplicate element ref throws ArgumentException, which is not caught here.
                    connectedEnd.Add(element.Ref, element.GetTopoIndex(nodeRef));
                }
                catch (NodeNotConnectedException)
                {
                }
            }

            return connectedEnd;
        }
    }

}
