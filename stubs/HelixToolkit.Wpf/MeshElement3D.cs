// Stand-in for HelixToolkit.Wpf.MeshElement3D: a visual whose mesh comes from the derived class's
// Tessellate. The mesh is built once, when the element is constructed; Material can be changed later.
using System.Windows.Media;
using System.Windows.Media.Media3D;

namespace HelixToolkit.Wpf
{
    public abstract class MeshElement3D : ModelVisual3D
    {
        private readonly GeometryModel3D model = new GeometryModel3D();
        private Material material = new DiffuseMaterial(Brushes.Blue);

        protected MeshElement3D()
        {
            Content = model;
            UpdateModel();
        }

        public Material Material
        {
            get => material;
            set
            {
                material = value;
                model.Material = value;
            }
        }

        /// <summary>Builds the mesh again from Tessellate.</summary>
        public void UpdateModel()
        {
            model.Geometry = Tessellate();
            model.Material = material;
        }

        protected abstract MeshGeometry3D Tessellate();
    }
}
