// Stand-in for HelixToolkit.Wpf.HelixViewport3D: a WPF element hosting a Viewport3D. It holds the
// scene (Children), the camera, and zooms to the scene's extents once loaded when asked to. The
// mouse camera control, view cube and coordinate system of the real toolkit are not rebuilt; their
// settings are kept only.
using System;
using System.Windows;
using System.Windows.Controls;
using System.Windows.Input;
using System.Windows.Markup;
using System.Windows.Media;
using System.Windows.Media.Media3D;
using System.Windows.Threading;

namespace HelixToolkit.Wpf
{
    [ContentProperty("Children")]
    public class HelixViewport3D : Border
    {
        private readonly Viewport3D viewport = new Viewport3D();

        public HelixViewport3D()
        {
            // A transparent background makes a click beside the model hit this element, not nothing.
            Background = Brushes.Transparent;
            viewport.Camera = new PerspectiveCamera(new Point3D(0, 0, 10), new Vector3D(0, 0, -10), new Vector3D(0, 1, 0), 45);
            Child = viewport;
            Loaded += (s, e) =>
            {
                if (ZoomExtentsWhenLoaded)
                    Dispatcher.BeginInvoke(new Action(ZoomExtents), DispatcherPriority.Background);
            };
        }

        /// <summary>The visuals shown in the viewport.</summary>
        public Visual3DCollection Children => viewport.Children;

        public Camera Camera
        {
            get => viewport.Camera;
            set => viewport.Camera = value;
        }

        public bool ZoomExtentsWhenLoaded { get; set; }
        public bool ShowCoordinateSystem { get; set; }
        public bool ShowViewCube { get; set; } = true;
        public double RotationSensitivity { get; set; } = 1.0;
        public MouseGesture PanGesture { get; set; }

        /// <summary>Moves the camera back along its look direction until the whole scene is in view.</summary>
        private void ZoomExtents()
        {
            var camera = Camera as ProjectionCamera;
            if (camera == null) return;
            Rect3D bounds = Rect3D.Empty;
            foreach (Visual3D v in Children)
            {
                bounds.Union(VisualTreeHelper.GetContentBounds(v));
                bounds.Union(VisualTreeHelper.GetDescendantBounds(v));
            }
            if (bounds.IsEmpty) return;

            var center = new Point3D(bounds.X + bounds.SizeX / 2, bounds.Y + bounds.SizeY / 2, bounds.Z + bounds.SizeZ / 2);
            double radius = Math.Max(new Vector3D(bounds.SizeX, bounds.SizeY, bounds.SizeZ).Length / 2, 1e-6);
            Vector3D look = camera.LookDirection;
            look.Normalize();

            var perspective = camera as PerspectiveCamera;
            double distance = perspective != null
                ? radius / Math.Sin(perspective.FieldOfView * Math.PI / 360)
                : radius * 2;
            if (camera is OrthographicCamera orthographic) orthographic.Width = radius * 2;

            camera.LookDirection = look * distance;
            camera.Position = center - camera.LookDirection;
        }
    }
}
