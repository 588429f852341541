using GSAStaticaLink;
using IdeaRS.OpenModel.Result;

namespace gsa_statica_link
{
    /// <summary>
    /// Pairs one element with its internal force results so both travel together.
    /// </summary>
    public class ElementForce
    {
        public GSAStaticaElement Element { get; set; }
        public ResultOfInternalForces Force { get; set; }
    }
}
