// Stand-in for HelixToolkit.Wpf.MeshBuilder: collects triangles for cylinders and boxes and hands
// them out as a MeshGeometry3D (positions, triangle indices, and normals and texture coordinates
// when asked for). Triangles wind counter-clockwise seen from outside.
using System;
using System.Collections.Generic;
using System.Windows;
using System.Windows.Media;
using System.Windows.Media.Media3D;

namespace HelixToolkit.Wpf
{
    public class MeshBuilder
    {
        private readonly List<Point3D> positions = new List<Point3D>();
        private readonly List<Vector3D> normals = new List<Vector3D>();
        private readonly List<Point> textureCoordinates = new List<Point>();
        private readonly List<int> triangleIndices = new List<int>();
        private readonly bool generateNormals;
        private readonly bool generateTextureCoordinates;

        /// <param name="generateTangents">Accepted for the callers; this stand-in builds no tangents.</param>
        public MeshBuilder(bool generateNormals, bool generateTextureCoordinates, bool generateTangents)
        {
            this.generateNormals = generateNormals;
            this.generateTextureCoordinates = generateTextureCoordinates;
        }

        /// <summary>
        /// Adds a cylinder of the given radius from p1 to p2, with thetaDiv sides, closed by a flat
        /// cap at p1 and/or p2 when asked. Two equal points add nothing.
        /// </summary>
        public void AddCylinder(Point3D p1, Point3D p2, double radius, int thetaDiv, bool cap1, bool cap2)
        {
            Vector3D axis = p2 - p1;
            if (axis.Length == 0 || thetaDiv < 3) return;
            axis.Normalize();

            // u, v and axis form a right-handed frame.
            Vector3D u = Vector3D.CrossProduct(axis, new Vector3D(0, 0, 1));
            if (u.Length < 1e-6) u = Vector3D.CrossProduct(axis, new Vector3D(0, 1, 0));
            u.Normalize();
            Vector3D v = Vector3D.CrossProduct(axis, u);

            var ring = new Vector3D[thetaDiv + 1];
            for (int i = 0; i <= thetaDiv; i++)
            {
                double t = 2 * Math.PI * i / thetaDiv;
                ring[i] = Math.Cos(t) * u + Math.Sin(t) * v;
            }

            // Side: one quad per division, normals pointing away from the axis.
            int start = positions.Count;
            for (int i = 0; i <= thetaDiv; i++)
            {
                Add(p1 + radius * ring[i], ring[i], new Point((double)i / thetaDiv, 1));
                Add(p2 + radius * ring[i], ring[i], new Point((double)i / thetaDiv, 0));
            }
            for (int i = 0; i < thetaDiv; i++)
            {
                int a = start + 2 * i, b = a + 2, c = a + 3, d = a + 1;
                AddTriangle(a, b, c);
                AddTriangle(a, c, d);
            }

            if (cap1) AddCap(p1, -axis, ring, radius, true);
            if (cap2) AddCap(p2, axis, ring, radius, false);
        }

        /// <summary>Adds a box centred on center with the given lengths along X, Y and Z; only the given faces are built.</summary>
        public void AddBox(Point3D center, double xlength, double ylength, double zlength, BoxFaces faces)
        {
            var x = new Vector3D(1, 0, 0);
            var y = new Vector3D(0, 1, 0);
            var z = new Vector3D(0, 0, 1);
            // Each face: its normal n and two edge directions a, b with a x b = n.
            if ((faces & BoxFaces.Front) != 0) AddFace(center, x, y, z, xlength, ylength, zlength);
            if ((faces & BoxFaces.Back) != 0) AddFace(center, -x, z, y, xlength, zlength, ylength);
            if ((faces & BoxFaces.Right) != 0) AddFace(center, y, z, x, ylength, zlength, xlength);
            if ((faces & BoxFaces.Left) != 0) AddFace(center, -y, x, z, ylength, xlength, zlength);
            if ((faces & BoxFaces.Top) != 0) AddFace(center, z, x, y, zlength, xlength, ylength);
            if ((faces & BoxFaces.Bottom) != 0) AddFace(center, -z, y, x, zlength, ylength, xlength);
        }

        /// <summary>Returns the collected triangles as a mesh, frozen when asked.</summary>
        public MeshGeometry3D ToMesh(bool freeze = false)
        {
            var mesh = new MeshGeometry3D
            {
                Positions = new Point3DCollection(positions),
                TriangleIndices = new Int32Collection(triangleIndices)
            };
            if (generateNormals) mesh.Normals = new Vector3DCollection(normals);
            if (generateTextureCoordinates) mesh.TextureCoordinates = new PointCollection(textureCoordinates);
            if (freeze) mesh.Freeze();
            return mesh;
        }

        private void AddCap(Point3D center, Vector3D normal, Vector3D[] ring, double radius, bool reversed)
        {
            int c = positions.Count;
            Add(center, normal, new Point(0.5, 0.5));
            for (int i = 0; i < ring.Length; i++)
            {
                double t = 2 * Math.PI * i / (ring.Length - 1);
                Add(center + radius * ring[i], normal, new Point(0.5 + Math.Cos(t) / 2, 0.5 + Math.Sin(t) / 2));
            }
            for (int i = 1; i < ring.Length; i++)
            {
                if (reversed) AddTriangle(c, c + i + 1, c + i);
                else AddTriangle(c, c + i, c + i + 1);
            }
        }

        private void AddFace(Point3D center, Vector3D n, Vector3D a, Vector3D b, double nLength, double aLength, double bLength)
        {
            Point3D c = center + n * (nLength / 2);
            a *= aLength / 2;
            b *= bLength / 2;
            int i = positions.Count;
            Add(c - a - b, n, new Point(0, 1));
            Add(c + a - b, n, new Point(1, 1));
            Add(c + a + b, n, new Point(1, 0));
            Add(c - a + b, n, new Point(0, 0));
            AddTriangle(i, i + 1, i + 2);
            AddTriangle(i, i + 2, i + 3);
        }

        private void Add(Point3D p, Vector3D normal, Point uv)
        {
            positions.Add(p);
            normals.Add(normal);
            textureCoordinates.Add(uv);
        }

        private void AddTriangle(int a, int b, int c)
        {
            triangleIndices.Add(a);
            triangleIndices.Add(b);
            triangleIndices.Add(c);
        }
    }
}
