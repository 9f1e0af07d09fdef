// Stand-in for HelixToolkit.Wpf.BillboardTextVisual3D: Text drawn with Foreground on a flat quad
// centred on Position, facing +Z. It does not turn towards the camera as the real one does.
using System.Windows.Controls;
using System.Windows.Media;
using System.Windows.Media.Media3D;

namespace HelixToolkit.Wpf
{
    public class BillboardTextVisual3D : ModelVisual3D
    {
        private const double TextHeight = 10.0;
        private readonly GeometryModel3D model = new GeometryModel3D();
        private string text = "";
        private Brush foreground = Brushes.Black;
        private Point3D position;

        public BillboardTextVisual3D()
        {
            Content = model;
        }

        public string Text
        {
            get => text;
            set { text = value ?? ""; Update(); }
        }

        public Brush Foreground
        {
            get => foreground;
            set { foreground = value; Update(); }
        }

        public Point3D Position
        {
            get => position;
            set { position = value; Update(); }
        }

        private void Update()
        {
            // Width follows the text length, about 0.6 of the height per character.
            double width = TextHeight * 0.6 * System.Math.Max(text.Length, 1);
            var builder = new MeshBuilder(true, true, false);
            builder.AddBox(position, width, TextHeight, 0, BoxFaces.Top);
            model.Geometry = builder.ToMesh(true);
            var label = new TextBlock { Text = text, Foreground = foreground };
            model.Material = new DiffuseMaterial(new VisualBrush(label));
            model.BackMaterial = model.Material;
        }
    }
}
