// Prints a small plan view (a lit triangle, a line, two labels and a colour-bar legend) onto a
// bitmap and saves it as a PNG. Usage: mono Example002.exe [output.png]
using System;
using System.Drawing;
using System.IO;
using SharpDX;
using Color = System.Drawing.Color;
using Rectangle = System.Drawing.Rectangle;
using ZENLELIX.ZenvoTia.DX11.D;
using ZENLELIX.ZenvoTia.DX11.Graphics;
using ZENLELIX.ZenvoTia.DX11.System;
using View = ZENLELIX.ZenvoTia.DX11.Graphics.Graphics;

class Program
{
    static void Main(string[] args)
    {
        // A 600 x 400 plan view over x -10..10, y -6..6, seen from above.
        var system = new DXSystem { OrthoView = 3, PresentX1 = -10, PresentX2 = 10, PresentY1 = -6, PresentY2 = 6 };
        system.Configuration.Width = 600;
        system.Configuration.Height = 400;
        var view = new View(system, new Camera(new Vector3(0, 0, 50), Vector3.Zero));

        // A lit triangle, one colour per corner, facing the camera.
        UnShaddedNormalAreas.ModelFormat Corner(float x, float y, Color4 clr) => new() { x = x, y = y, nz = 1, clr = clr };
        view.m_UnShaddedNormalAreas.Add(new UnShaddedNormalAreas
        {
            ModelObject = new[] { Corner(-7, -4, new Color4(1, 0, 0, 1)), Corner(5, -4, new Color4(0, 0.8f, 0, 1)), Corner(-1, 5, new Color4(0, 0.3f, 1, 1)) }
        });
        // A blue line across the view (colours are 0x00BBGGRR, red in the low byte).
        view.DXAddOneTempLine(-9, 4, 0, 9, -5, 0, 0xFF0000, false);

        // Two labels: one along the line, one at the triangle's top corner (screen positions).
        double x1 = 0, y1 = 0, z1 = 0, x2 = 0, y2 = 0, z2 = 0;
        view.TransformRealToScreen(-9, 4, 0, ref x1, ref y1, ref z1);
        view.TransformRealToScreen(9, -5, 0, ref x2, ref y2, ref z2);
        view.DXTextData = new strTextData[3];
        view.DXNumberTexts = 2;
        view.DXTextData[1] = new strTextData { a1 = "Line A-B", asize = 1f, x1 = x1, y1 = y1, z1 = z1, x2 = x2, y2 = y2, z2 = z2, hAlign = 1, vAlign = 2 };
        view.TransformRealToScreen(-1, 5, 0, ref x1, ref y1, ref z1);
        view.DXTextData[2] = new strTextData { a1 = "Apex", asize = 1f, x1 = x1, y1 = y1, z1 = z1, x2 = x1, y2 = y1, z2 = z1, hAlign = 1, vAlign = 2 };

        // Print at a drawing scale with a four-colour legend whose values share the exponent E+3.
        using var page = new Bitmap(600, 460);
        using var grap = System.Drawing.Graphics.FromImage(page);
        grap.SetClip(new Rectangle(0, 0, page.Width, page.Height));
        int[] colors = { 0, ColorTranslator.ToOle(Color.Blue), ColorTranslator.ToOle(Color.Green), ColorTranslator.ToOle(Color.Orange), ColorTranslator.ToOle(Color.Red) };
        double[] values = { 0, 0, 2500, 5000, 7500 };
        view.RenderForPrinting2(grap, 20, 1, 0, 0, 1, 1, 4, colors, values);

        string path = Path.GetFullPath(args.Length > 0 ? args[0] : Path.Combine(Path.GetTempPath(), "zenvotia_view.png"));
        page.Save(path, System.Drawing.Imaging.ImageFormat.Png);
        Console.WriteLine(path);
    }
}
