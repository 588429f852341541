using IdeaRS.OpenModel.Geometry3D;

namespace gsa_statica_link
{
    /// <summary>
    /// Abs and Ord are whole numbers, while Pts holds 3D points.
    /// </summary>
    public class CurvePoints
    {
        public int Abs { get; set; }
        public int Ord { get; set; }
        public Point3D[] Pts { get; set; }
    }
}
