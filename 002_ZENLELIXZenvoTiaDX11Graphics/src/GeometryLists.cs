using SharpDX;

namespace ZENLELIX.ZenvoTia.DX11.Graphics;

/// <summary>
/// A line list: ModelObject holds the vertices in pairs, one segment per pair. Width is the pen
/// width in pixels used where the list is drawn as wide lines.
/// </summary>
public class Lines
{
    public struct ModelFormat
    {
        public float x, y, z;
        public Color4 clr;
    }

    public ModelFormat[] ModelObject = new ModelFormat[0];
    public float Width = 1f;
}

/// <summary>Flat-coloured triangles: ModelObject holds three vertices per triangle.</summary>
public class UnShaddedAreas
{
    public struct ModelFormat
    {
        public float x, y, z;
        public Color4 clr;
    }

    public ModelFormat[] ModelObject = new ModelFormat[0];
}

/// <summary>
/// Lit areas with a normal per vertex: ModelObject holds three vertices per triangle, or four per
/// quad when IsQuad is set.
/// </summary>
public class UnShaddedNormalAreas
{
    public struct ModelFormat
    {
        public float x, y, z;
        public float nx, ny, nz;
        public Color4 clr;
    }

    public ModelFormat[] ModelObject = new ModelFormat[0];
    public bool IsQuad;
}

/// <summary>The geometric lists that GeometricListsSorting orders for printing.</summary>
public enum GListType
{
    UnShaddedFrameAreas,
    UnShaddedAreas,
    UnShaddedFrameNormalAreas,
    UnShaddedNormalAreas,
    FrameLines,
    FrameWideLines,
    Lines,
    WideLines,
    GridLines
}

/// <summary>
/// One primitive to print: its list, the list's position among the lists of that kind, the
/// index of its first vertex and its mean screen depth.
/// </summary>
public struct strGIndex
{
    public GListType Type;
    public int ListIndex;
    public int Item;
    public float Depth;
}
