// Stand-in for HelixToolkit.Wpf.LinesVisual3D: each pair of Points is a line segment. Drawn here in
// model units, as a thin cylinder whose diameter is Thickness, not in screen pixels.
using System.Windows.Media;
using System.Windows.Media.Media3D;

namespace HelixToolkit.Wpf
{
    public class LinesVisual3D : PointSetVisual3D
    {
        private double thickness = 1.0;

        public double Thickness
        {
            get => thickness;
            set { thickness = value; UpdateGeometry(); }
        }

        protected override MeshGeometry3D BuildMesh()
        {
            var builder = new MeshBuilder(true, false, false);
            for (int i = 0; i + 1 < Points.Count; i += 2)
                builder.AddCylinder(Points[i], Points[i + 1], thickness / 2, 8, false, false);
            return builder.ToMesh(true);
        }
    }

    /// <summary>Common part of the lines and points visuals: a colour and a point list whose every change rebuilds the mesh.</summary>
    public abstract class PointSetVisual3D : ModelVisual3D
    {
        private readonly GeometryModel3D model = new GeometryModel3D();
        private Color color = Colors.Black;

        protected PointSetVisual3D()
        {
            Content = model;
            Points = new Point3DCollection();
            Points.Changed += (s, e) => UpdateGeometry();
            UpdateGeometry();
        }

        public Point3DCollection Points { get; }

        public Color Color
        {
            get => color;
            set { color = value; UpdateGeometry(); }
        }

        protected void UpdateGeometry()
        {
            model.Geometry = BuildMesh();
            model.Material = new EmissiveMaterial(new SolidColorBrush(color));
            model.BackMaterial = model.Material;
        }

        protected abstract MeshGeometry3D BuildMesh();
    }
}
