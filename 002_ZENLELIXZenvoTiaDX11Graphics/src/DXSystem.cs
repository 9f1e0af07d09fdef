using System.Windows.Forms;

namespace ZENLELIX.ZenvoTia.DX11.System;

/// <summary>
/// Size of the view in pixels and the depth range of the projection (near and far planes).
/// </summary>
public class DXConfiguration
{
    public int Width = 800;
    public int Height = 600;
    public float ScreenNear = 0.1f;
    public float ScreenDepth = 1000f;
}

/// <summary>
/// The viewer's system object: the configuration, the kind of view, the host control and the
/// model extents shown. OrthoView 0 is a perspective view; any other value is an orthographic
/// view (3 and 4 look along the Z axis), sized to fit the present limits into the window.
/// </summary>
public class DXSystem
{
    public DXConfiguration Configuration = new DXConfiguration();
    public int OrthoView;
    /// <summary>The real X and Y extents of the view, without the margin around them.</summary>
    public double PresentX1, PresentX2, PresentY1, PresentY2;
    public bool UsingPictureBox;
    public PictureBox MainPicture;
    public Form MainForm;
    public bool DoMultiSampling;

    public bool GetPresentLimitsNoMargin(ref double x1, ref double x2, ref double y1, ref double y2)
    {
        x1 = PresentX1;
        x2 = PresentX2;
        y1 = PresentY1;
        y2 = PresentY2;
        return true;
    }
}
