// Stand-in for HelixToolkit.Wpf.PointsVisual3D: each of Points is drawn as a cube of side Size, in
// model units rather than screen pixels.
using System.Windows.Media.Media3D;

namespace HelixToolkit.Wpf
{
    public class PointsVisual3D : PointSetVisual3D
    {
        private double size = 1.0;

        public double Size
        {
            get => size;
            set { size = value; UpdateGeometry(); }
        }

        protected override MeshGeometry3D BuildMesh()
        {
            var builder = new MeshBuilder(true, false, false);
            foreach (Point3D p in Points)
                builder.AddBox(p, size, size, size, BoxFaces.All);
            return builder.ToMesh(true);
        }
    }
}
