// Stand-in for WPF's System.Windows.Media.Media3D.Vector3D, which does not load under Mono:
// a plain vector of three components.
namespace System.Windows.Media.Media3D
{
    public struct Vector3D
    {
        public Vector3D(double x, double y, double z)
        {
            X = x;
            Y = y;
            Z = z;
        }

        public double X { get; set; }
        public double Y { get; set; }
        public double Z { get; set; }
    }
}
