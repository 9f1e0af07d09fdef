namespace ZENLELIX.ZenvoTia.DX11.D;

/// <summary>
/// One queued label. The end points are screen coordinates (pixels, with the depth from 0 at the
/// near plane to 1 at the far plane); angle is in radians, rot in degrees.
/// </summary>
public struct strTextData
{
    public string a1;
    public int color;
    public float asize;
    public float rot;
    public double x1, y1, z1, x2, y2, z2;
    public float angle;
    public int hAlign, vAlign;

    /// <summary>A label holds no device resource here, so disposing only empties its slot.</summary>
    public void Dispose() => this = default(strTextData);
}

/// <summary>
/// One load label, laid out like strTextData. Alignment is 0 near (left/top), 1 centre, 2 far.
/// </summary>
public struct strLoadText
{
    public string a1;
    public int clr;
    public float asize;
    public float rot;
    public double x1, y1, z1, x2, y2, z2;
    public int halign, valign;
}

/// <summary>One patterned (dashed) line, kept as given.</summary>
public struct DXPatternLine
{
    public float x1, y1, z1, x2, y2, z2;
    public int clr;
    public int Pattern;
    public bool isScreen;
}
