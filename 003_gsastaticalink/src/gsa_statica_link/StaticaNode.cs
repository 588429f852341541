using IdeaRS.OpenModel.Geometry3D;
namespace gsa_statica_link
{
    /// <summary>
    /// Holds a node position in design-model coordinates.
    /// </summary>
    public class StaticaNode
    {
        public Point3D Coordinates { get; set; }
    }
}
