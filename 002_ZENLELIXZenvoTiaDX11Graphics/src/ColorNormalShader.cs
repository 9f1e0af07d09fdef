using SharpDX;

namespace ZENLELIX.ZenvoTia.DX11.L;

/// <summary>
/// Settings of the colour/normal (lit) shader: the light's terms and its direction. The specular
/// term keeps its power in W. Graphics reads them to light printed areas on the CPU.
/// </summary>
public class ColorNormalShader
{
    public Vector4 AmbientColor = new Vector4(0.35f, 0.35f, 0.35f, 1f);
    public Vector4 DiffuseColor = new Vector4(0.65f, 0.65f, 0.65f, 1f);
    public Vector4 SpecularColor = new Vector4(0.2f, 0.2f, 0.2f, 32f);
    public Vector4 EmissiveColor = new Vector4(0f, 0f, 0f, 0f);
    /// <summary>The direction the light travels, in real coordinates.</summary>
    public Vector4 LightDirection = new Vector4(-0.3f, -0.4f, -1f, 0f);
    /// <summary>Alpha given to transparent areas through the diffuse term.</summary>
    public float TransparentAlpha = 0.5f;

    public bool GetShadderSettings(bool IsTransparent, ref Vector4 Ambient, ref Vector4 Diffuse, ref Vector4 Specular, ref Vector4 Emisivity, ref Vector4 LightDirection)
    {
        Ambient = AmbientColor;
        Diffuse = DiffuseColor;
        Specular = SpecularColor;
        Emisivity = EmissiveColor;
        LightDirection = this.LightDirection;
        if (IsTransparent) Diffuse.W = TransparentAlpha;
        return true;
    }
}
