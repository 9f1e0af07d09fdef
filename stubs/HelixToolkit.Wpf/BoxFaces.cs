// Stand-in for HelixToolkit.Wpf.BoxFaces: which faces MeshBuilder.AddBox builds.
using System;

namespace HelixToolkit.Wpf
{
    [Flags]
    public enum BoxFaces
    {
        Top = 1,     // +Z
        Bottom = 2,  // -Z
        Left = 4,    // -Y
        Right = 8,   // +Y
        Front = 16,  // +X
        Back = 32,   // -X
        All = Top | Bottom | Left | Right | Front | Back
    }
}
