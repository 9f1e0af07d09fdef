using System;
using System.Collections.Generic;
using System.Linq;
using SharpDX;
using ZENLELIX.ZenvoTia.DX11.D;
using ZENLELIX.ZenvoTia.DX11.L;
using ZENLELIX.ZenvoTia.DX11.System;

namespace ZENLELIX.ZenvoTia.DX11.Graphics;

/// <summary>
/// The state of the viewer and its view transform and lighting. The DirectX renderer itself is
/// not part of this build: geometry is kept in the lists below and drawn by the printing and GDI+
/// methods.
/// </summary>
public partial class Graphics
{
    /// <summary>The vertex layout of the colour/normal shader.</summary>
    public struct VertexInputType
    {
        public Vector4 position;
        public Vector3 normal;
        public Vector4 color;
    }

    public DXSystem DXSystem;
    public Camera Camera;
    public ColorNormalShader ColorNormalShader = new ColorNormalShader();
    public string FontName = "Arial";
    public bool UseGDIPlusFonts;
    private global::System.Drawing.Graphics _Grap;

    /// <summary>Growth of the text queues, see DXAddOneTempText.</summary>
    public int DELTAMEMORY = 1;
    public int MaxDxTexts = 5000;

    // Text queues, all 1-based: slot 0 is never filled.
    public strTextData[] DXTextData;
    public int DXNumberTexts;
    public List<string> DXTextDataNames;
    public List<bool> DXTextDataSelected;
    public strTextData[] DXTempTextData;
    public int DXNumberTempTexts;
    public strTextData[] DXLegendTextData;
    public int DXNumberLegendTexts;
    public strTextData[] DXGDITextData;
    public int DXNumberGDITexts;
    public strLoadText[] DXLoadTexts = new strLoadText[1];
    public int DXNumberLoadTexts;
    public DXPatternLine[] DXTempPatternLines = new DXPatternLine[1];
    public int DXNumberTempPatternLines;

    /// <summary>
    /// Legend lines, four per colour, 1-based in both indices: rows 1 to 6 hold x1, y1, z1, x2,
    /// y2, z2 and row 7 the colour.
    /// </summary>
    public double[,] DXLegendLines = new double[8, 1];
    public int DXNumberLegendLines;

    // The geometric lists of the view.
    public List<Lines> m_FrameLines = new List<Lines>();
    public List<Lines> m_FrameWideLines = new List<Lines>();
    public List<Lines> m_Lines = new List<Lines>();
    public List<Lines> m_WideLines = new List<Lines>();
    public List<Lines> m_GridLines = new List<Lines>();
    public List<UnShaddedAreas> m_UnShaddedFrameAreas = new List<UnShaddedAreas>();
    public List<UnShaddedAreas> m_UnShaddedAreas = new List<UnShaddedAreas>();
    public List<UnShaddedAreas> m_UnShaddedLegendAreas = new List<UnShaddedAreas>();
    public List<UnShaddedNormalAreas> m_UnShaddedFrameNormalAreas = new List<UnShaddedNormalAreas>();
    public List<UnShaddedNormalAreas> m_UnShaddedNormalAreas = new List<UnShaddedNormalAreas>();

    public Graphics(DXSystem dxSystem, Camera camera)
    {
        DXSystem = dxSystem;
        Camera = camera;
        ClearDXTextData();
        ClearDXTempTextData();
        ClearDXLegendTextData();
    }

    /// <summary>
    /// A copy of the view with its own queues and lists; the items in the lists are shared. The
    /// GDI+ surface stays with this instance.
    /// </summary>
    public object Clone()
    {
        var copy = (Graphics)MemberwiseClone();
        copy._Grap = null;
        copy.DXTextData = (strTextData[])DXTextData.Clone();
        copy.DXTextDataNames = new List<string>(DXTextDataNames);
        copy.DXTextDataSelected = new List<bool>(DXTextDataSelected);
        copy.DXTempTextData = (strTextData[])DXTempTextData.Clone();
        copy.DXLegendTextData = (strTextData[])DXLegendTextData.Clone();
        copy.DXGDITextData = (strTextData[])DXGDITextData.Clone();
        copy.DXLoadTexts = (strLoadText[])DXLoadTexts.Clone();
        copy.DXTempPatternLines = (DXPatternLine[])DXTempPatternLines.Clone();
        copy.DXLegendLines = (double[,])DXLegendLines.Clone();
        copy.m_FrameLines = new List<Lines>(m_FrameLines);
        copy.m_FrameWideLines = new List<Lines>(m_FrameWideLines);
        copy.m_Lines = new List<Lines>(m_Lines);
        copy.m_WideLines = new List<Lines>(m_WideLines);
        copy.m_GridLines = new List<Lines>(m_GridLines);
        copy.m_UnShaddedFrameAreas = new List<UnShaddedAreas>(m_UnShaddedFrameAreas);
        copy.m_UnShaddedAreas = new List<UnShaddedAreas>(m_UnShaddedAreas);
        copy.m_UnShaddedLegendAreas = new List<UnShaddedAreas>(m_UnShaddedLegendAreas);
        copy.m_UnShaddedFrameNormalAreas = new List<UnShaddedNormalAreas>(m_UnShaddedFrameNormalAreas);
        copy.m_UnShaddedNormalAreas = new List<UnShaddedNormalAreas>(m_UnShaddedNormalAreas);
        return copy;
    }

    /// <summary>Empties the queues and lists and releases the GDI+ surface.</summary>
    public void Dispose()
    {
        ClearDXTextData();
        ClearDXTempTextData();
        ClearDXLegendTextData();
        DXNumberLoadTexts = 0;
        DXNumberTempPatternLines = 0;
        DXNumberLegendLines = 0;
        m_FrameLines.Clear();
        m_FrameWideLines.Clear();
        m_Lines.Clear();
        m_WideLines.Clear();
        m_GridLines.Clear();
        m_UnShaddedFrameAreas.Clear();
        m_UnShaddedAreas.Clear();
        m_UnShaddedLegendAreas.Clear();
        m_UnShaddedFrameNormalAreas.Clear();
        m_UnShaddedNormalAreas.Clear();
        if (_Grap != null)
        {
            _Grap.Dispose();
            _Grap = null;
        }
    }

    /// <summary>
    /// Keeps a temporary line list in m_Lines. With indices given, the vertices are taken in
    /// that order.
    /// </summary>
    private bool InitializeTempLines(Lines.ModelFormat[] inputs, int[] indices)
    {
        m_Lines.Add(new Lines { ModelObject = indices == null ? inputs : indices.Select(i => inputs[i]).ToArray() });
        return true;
    }

    /// <summary>Keeps temporary flat triangles in m_UnShaddedAreas, like InitializeTempLines.</summary>
    private bool InitializeTempUnShaddedAreas(UnShaddedAreas.ModelFormat[] inputs, int[] indices)
    {
        m_UnShaddedAreas.Add(new UnShaddedAreas { ModelObject = indices == null ? inputs : indices.Select(i => inputs[i]).ToArray() });
        return true;
    }

    /// <summary>
    /// The camera's view times the projection: perspective (a quarter-turn field of view) when
    /// OrthoView is 0, else orthographic over the present limits widened to the window's aspect.
    /// </summary>
    private Matrix GetViewProjectionMatrix()
    {
        var config = DXSystem.Configuration;
        float aspect = (float)config.Width / config.Height;
        Matrix projection;
        if (DXSystem.OrthoView == 0)
        {
            projection = Matrix.PerspectiveFovRH((float)(Math.PI / 4.0), aspect, config.ScreenNear, config.ScreenDepth);
        }
        else
        {
            double x1 = 0, x2 = 0, y1 = 0, y2 = 0;
            DXSystem.GetPresentLimitsNoMargin(ref x1, ref x2, ref y1, ref y2);
            float viewWidth = (float)Math.Max(Math.Abs(x2 - x1), Math.Abs(y2 - y1) * aspect);
            projection = Matrix.OrthoRH(viewWidth, viewWidth / aspect, config.ScreenNear, config.ScreenDepth);
        }
        return Camera.GetViewMatrix() * projection;
    }

    /// <summary>
    /// Projects a real point to the screen: pixels from the top-left corner, and the depth from
    /// 0 at the near plane to 1 at the far plane.
    /// </summary>
    public bool TransformRealToScreen(double x, double y, double z, ref double xs, ref double ys, ref double zs)
    {
        var config = DXSystem.Configuration;
        Vector4 clip = Mul(new Vector4((float)x, (float)y, (float)z, 1f), GetViewProjectionMatrix());
        xs = (clip.X / (double)clip.W + 1.0) / 2.0 * config.Width;
        ys = (1.0 - clip.Y / (double)clip.W) / 2.0 * config.Height;
        zs = clip.Z / (double)clip.W;
        return true;
    }

    public bool TransformRealToScreen(double x, double y, double z, ref float xs, ref float ys, ref float zs)
    {
        double xd = 0, yd = 0, zd = 0;
        TransformRealToScreen(x, y, z, ref xd, ref yd, ref zd);
        xs = (float)xd;
        ys = (float)yd;
        zs = (float)zd;
        return true;
    }

    /// <summary>The inverse of TransformRealToScreen.</summary>
    public bool TransformScreenToReal(double xs, double ys, double zs, ref double x, ref double y, ref double z)
    {
        var config = DXSystem.Configuration;
        var ndc = new Vector4((float)(xs / config.Width * 2.0 - 1.0), (float)(1.0 - ys / config.Height * 2.0), (float)zs, 1f);
        Vector4 real = Mul(ndc, Matrix.Invert(GetViewProjectionMatrix()));
        x = real.X / (double)real.W;
        y = real.Y / (double)real.W;
        z = real.Z / (double)real.W;
        return true;
    }

    /// <summary>
    /// The CPU copy of the colour/normal vertex shader's lighting: ambient and emissive, plus
    /// diffuse by the angle between the normal and the light, times the vertex colour, plus a
    /// specular highlight seen from the camera. The vertex alpha is scaled by the diffuse alpha.
    /// </summary>
    private VertexInputType GetColorForUnShaddedNormalArea(VertexInputType input, Vector4 LightDirection, Vector4 Emisivity, Vector4 Ambient, Vector4 Diffuse, Vector4 Specular)
    {
        Vector3 normal = Vector3.Normalize(input.normal);
        Vector3 toLight = -Vector3.Normalize(new Vector3(LightDirection.X, LightDirection.Y, LightDirection.Z));
        // Dot is component-wise, so its components are summed for the scalar product.
        Vector3 nl = Dot(normal, toLight);
        float lightIntensity = saturate(nl.X + nl.Y + nl.Z);
        Vector4 color = Ambient + Emisivity;
        if (lightIntensity > 0f) color += Diffuse * lightIntensity;
        color = Dot(saturate(color), input.color);
        if (lightIntensity > 0f)
        {
            Vector3 reflection = Vector3.Normalize(2f * lightIntensity * normal - toLight);
            Vector3 viewDirection = Vector3.Normalize(Camera.GetPosition() - new Vector3(input.position.X, input.position.Y, input.position.Z));
            Vector3 rv = Dot(reflection, viewDirection);
            float specular = pow(saturate(rv.X + rv.Y + rv.Z), Specular.W);
            color = saturate(color + new Vector4(Specular.X, Specular.Y, Specular.Z, 0f) * specular);
        }
        color.W = input.color.W * Diffuse.W;
        VertexInputType output = input;
        output.color = color;
        return output;
    }
}
