/*
 * Exercises the graphics view (aliased View) on one fixed plan setup from PlanView: queued labels,
 * temporary geometry, integer colour conversion, printing and GDI+ drawing onto bitmaps, legend
 * number formats and real/screen transforms. Each test builds its own view and, where drawing is
 * checked, its own bitmap from Page, so no state is shared between tests. Pixel positions in the
 * assertions come from the 20 pixels per unit scale, with real y growing upwards and screen y
 * growing downwards.
 */
using System;
using System.Drawing;
using System.Linq;
using SharpDX;
using Xunit;
using ZENLELIX.ZenvoTia.DX11.D;
using ZENLELIX.ZenvoTia.DX11.Graphics;
using ZENLELIX.ZenvoTia.DX11.System;
using Color = System.Drawing.Color;
using View = ZENLELIX.ZenvoTia.DX11.Graphics.Graphics;

public class GraphicsTests
{
    // A 400 x 300 plan view over x -10..10, y -7.5..7.5, seen from z = 50: 20 pixels per unit.
    static View PlanView()
    {
        // The present window is 20 by 15 units, so 400 / 20 and 300 / 15 give the same 20 pixels
        // per unit on both axes and no axis is stretched.
        var system = new DXSystem { OrthoView = 3, PresentX1 = -10, PresentX2 = 10, PresentY1 = -7.5, PresentY2 = 7.5 };
        system.Configuration.Width = 400;
        system.Configuration.Height = 300;
        return new View(system, new Camera(new Vector3(0, 0, 50), Vector3.Zero));
    }

    static (Bitmap, System.Drawing.Graphics) Page(int w = 400, int h = 300)
    {
        var bmp = new Bitmap(w, h);
        var g = System.Drawing.Graphics.FromImage(bmp);
        g.SetClip(new System.Drawing.Rectangle(0, 0, w, h));
        return (bmp, g);
    }

    /// <summary>
    /// Only x, y and colour vary; the normal points along +z and z is left at its default.
    /// </summary>
    static UnShaddedNormalAreas.ModelFormat V(float x, float y, Color4 c) => new() { x = x, y = y, nz = 1, clr = c };

    /// <summary>
    /// A pixel counts as ink when any channel is below 200, so white and near-white read as empty.
    /// </summary>
    static bool IsInk(Color c) => c.R < 200 || c.G < 200 || c.B < 200;

    [Fact]
    public void LabelsAreQueuedInScreenUnitsAndCleared()
    {
        var view = PlanView();
        // Real (5, 2.5) gives screen x (5 + 10) * 20 = 300 and y (7.5 - 2.5) * 20 = 100, and the
        // 90 given here is stored as the radian angle PI / 2.
        view.DXAddOneTempText("A", 5, 2.5, 0, 90, 0);
        view.DXAddOneLegendText("L", 10, 20, 7, 0, 0);
        // The queues are read from index 1, so [1] is the first label added.
        Assert.Equal(1, view.DXNumberTempTexts);
        Assert.Equal(300, view.DXTempTextData[1].x1, 3);
        Assert.Equal(100, view.DXTempTextData[1].y1, 3);
        Assert.Equal(Math.PI / 2, view.DXTempTextData[1].angle, 5);
        Assert.Equal(0.1 / 1000 * 2, view.DXLegendTextData[1].z1, 6);
        // Clearing must reset both counts to zero, not just empty the entries.
        view.ClearDXTempTextData();
        view.ClearDXLegendTextData();
        Assert.Equal(0, view.DXNumberTempTexts + view.DXNumberLegendTexts);
    }

    [Fact]
    public void TemporaryGeometryIsKeptInTheViewLists()
    {
        var view = PlanView();
        // Colour 0xFF has only its low byte set, which gives opaque red.
        view.DXAddOneTempLine(-1, 0, 0, 1, 0, 0, 0xFF, false);
        // Screen input is turned back into real coordinates.
        view.DXAddOneTempUnShaddedArea(200, 150, 0.5, 300, 150, 0.5, 200, 50, 0.5, 0xFF, 0xFF00, 0xFF0000, true);
        view.DXAddOneTempPatternLine(0, 0, 0, 1, 1, 1, 5, true, 2);
        var line = view.m_Lines.Single().ModelObject;
        Assert.Equal(new[] { -1f, 1f }, line.Select(p => p.x));
        Assert.Equal(new Color4(1, 0, 0, 1), line[0].clr);
        var area = view.m_UnShaddedAreas.Single().ModelObject;
        Assert.Equal(5, area[1].x, 3);
        Assert.Equal(5, area[2].y, 3);
        Assert.Equal(new Color4(0, 1, 0, 1), area[1].clr);
        Assert.Equal(2, view.DXTempPatternLines[1].Pattern);
        // A vertex at the near plane is pulled back in front of the camera (z 50), the third too.
        view.DXAddOneTempUnShaddedArea(200, 150, 0, 300, 150, 0, 200, 50, 0, 0xFF, true);
        Assert.All(view.m_UnShaddedAreas.Last().ModelObject, p => Assert.Equal(49, p.z, 3));
    }

    [Fact] // Outside ZenleLixPlant the low byte is red; TFactor sets or keeps alpha.
    public void IntegerColoursConvertWithRedInTheLowByte()
    {
        // With a TFactor of -1 the alpha comes from the high byte 0x40, while a TFactor of 128
        // replaces the alpha outright.
        Assert.Equal(new Color4(1, 0, 0, 1), View.ConveryIntegerColor2SharpColor(0x000000FF));
        Assert.Equal(128 / 255f, View.ConveryIntegerColor2SharpColor(0x0000FF00, 128).Alpha, 5);
        Assert.Equal(0x40 / 255f, View.ConveryIntegerColor2SharpColor(0x40FF0000, -1).Alpha, 5);
        Assert.Equal(1f, View.ConveryIntegerColor2SharpColor(0x40FF0000, -1).Blue);
    }

    [Theory]
    [InlineData(0)]
    [InlineData(1)]
    [InlineData(2)]
    public void PrintingDrawsLitAreasLinesLabelsAndLegend(int method)
    {
        var view = PlanView();
        // Pixel (100, 230) is real (-5, -4); at y -4 the triangle spans x -6.8 to -3.2, so that
        // pixel lies inside it.
        view.m_UnShaddedNormalAreas.Add(new UnShaddedNormalAreas { ModelObject = new[] { V(-8, -6, new Color4(1, 0, 0, 1)), V(-2, -6, new Color4(1, 0, 0, 1)), V(-5, -1, new Color4(1, 0, 0, 1)) } });
        // The square spans 2..6 on both axes, and pixel (280, 70) is its centre, real (4, 4).
        view.m_UnShaddedNormalAreas.Add(new UnShaddedNormalAreas { IsQuad = true, ModelObject = new[] { V(2, 2, new Color4(0, 0, 1, 1)), V(6, 2, new Color4(0, 0, 1, 1)), V(6, 6, new Color4(0, 0, 1, 1)), V(2, 6, new Color4(0, 0, 1, 1)) } });
        // The line at real y 6 lands on screen row (7.5 - 6) * 20 = 30, and x 200 is real 0,
        // within -9..9.
        view.DXAddOneTempLine(-9, 6, 0, 9, 6, 0, 0, false);
        view.DXTextData = new strTextData[2];
        view.DXNumberTexts = 1;
        // Fixed labels are given directly in screen units, so the text is looked for from x 20 and
        // row 150 (plus the 30 pixel offset).
        view.DXTextData[1] = new strTextData { a1 = "MMMM", asize = 1, x1 = 20, y1 = 150, x2 = 20, y2 = 150 };
        var (bmp, g) = Page(400, 360);
        // Entry 0 of colors and values is not part of the legend; the bars use entries 1 and 2.
        int[] colors = { 0, ColorTranslator.ToOle(Color.Lime), ColorTranslator.ToOle(Color.Magenta) };
        double[] values = { 0, 0, 1 };
        if (method == 0) view.RenderForPrinting(g, 2, colors, values);
        if (method == 1) view.RenderForPrinting2(g, 20, 0, 0, 0, 1, 1, 2, colors, values);
        if (method == 2) view.RenderForPrintingX(g);
        // The page is 60 pixels taller than the view, so the view starts 30 pixels down.
        Color lit = bmp.GetPixel(100, 30 + 230), quad = bmp.GetPixel(280, 30 + 70);
        Assert.True(lit.R > 150 && lit.G < 60 && lit.B < 60, lit.ToString());
        Assert.True(quad.B > 150 && quad.R < 60, quad.ToString());
        Assert.True(IsInk(bmp.GetPixel(200, 30 + 30)));
        Assert.Contains(Enumerable.Range(20, 40), x => Enumerable.Range(30 + 150, 20).Any(y => IsInk(bmp.GetPixel(x, y))));
        // Only the first two print methods are expected to draw the colour bars.
        if (method < 2)
        {
            // The colour bars run along the bottom of the page, first colour on the left.
            Assert.Contains(Enumerable.Range(300, 60), y => bmp.GetPixel(5, y).ToArgb() == Color.Lime.ToArgb());
            Assert.Contains(Enumerable.Range(300, 60), y => bmp.GetPixel(395, y).ToArgb() == Color.Magenta.ToArgb());
        }
    }

    [Theory] // The shared exponent is a multiple of 3 and the decimals shrink with it.
    [InlineData(12500, -3, 3, "0.0")]
    [InlineData(999.7, 0, 3, "0.00")]
    [InlineData(0.05, 0, -3, "0.")]
    [InlineData(0.00012, 0, -6, "0.")]
    [InlineData(1e-25, 0, 0, "0.00")]
    public void LegendNumberFormatPicksAnEngineeringExponent(double max, double min, int iv, string format)
    {
        var view = PlanView();
        int IV = 99, jj = 0, ndit = 3;
        string fmt = "";
        // IV starts at 99 so the test shows EXPOVB overwrites it; for example max 12500 gives IV
        // -3 and one decimal, while 999.7 keeps IV 0 with two decimals.
        view.EXPOVB(ref max, ref min, ref IV, ref jj, ref ndit, ref fmt);
        Assert.Equal(iv, IV);
        Assert.Equal(format, fmt);
        double hundred = 100;
        // ALog10 is the base-10 logarithm, so 100 gives 2.
        Assert.Equal(2, view.ALog10(ref hundred), 9);
    }

    [Fact]
    public void GdiDrawingOnABitmapCentresPointMarkers()
    {
        var view = PlanView();
        var (bmp, g) = Page(100, 100);
        g.Clear(Color.White);
        view.Grap = g;
        // Only the second entry is flagged, so the one marker drawn is at (50, 50) with size 4;
        // its ink bounding box must be centred on that point.
        view.DrawLinesAndPoints(new float[] { 0, 50 }, new float[] { 0, 50 }, new float[] { 0, 0 }, new float[] { 0, 0 }, new[] { false, true }, 0, 4f);
        var ink = (from x in Enumerable.Range(0, 100) from y in Enumerable.Range(0, 100) where IsInk(bmp.GetPixel(x, y)) select (x, y)).ToList();
        // Adding 1 to max turns inclusive pixel indices into a span, so a box from 48 to 51 has
        // centre (48 + 51 + 1) / 2 = 50.
        Assert.Equal(50, (ink.Min(p => p.x) + ink.Max(p => p.x) + 1) / 2.0, 0);
        Assert.Equal(50, (ink.Min(p => p.y) + ink.Max(p => p.y) + 1) / 2.0, 0);
        view.DrawLines(new float[] { 0, 10 }, new float[] { 0, 90 }, new float[] { 0, 90 }, new float[] { 0, 90 }, 0, 1f);
        view.DrawOneLine(10, 5, 90, 5, 0, 1f, false);
        // Pixels are read only after FlushGraphics, so the two line draws above are complete by
        // then.
        view.FlushGraphics();
        Assert.True(IsInk(bmp.GetPixel(50, 90)) && IsInk(bmp.GetPixel(50, 5)));
        // With GDI+ fonts switched on, DrawTextGDIPlus2 must report that it drew and leave ink
        // just right of and below (10, 60).
        view.UseGDIPlusFonts = true;
        view.DXTextData = new strTextData[2];
        view.DXNumberTexts = 1;
        view.DXTextData[1] = new strTextData { a1 = "W", asize = 0.3f, x1 = 10, y1 = 60, x2 = 10, y2 = 60 };
        Assert.True(view.DrawTextGDIPlus2());
        Assert.Contains(Enumerable.Range(10, 20), x => Enumerable.Range(60, 20).Any(y => IsInk(bmp.GetPixel(x, y))));
    }

    [Fact]
    public void RealToScreenAndBackInPlanAndPerspectiveViews()
    {
        var view = PlanView();
        double xs = 0, ys = 0, zs = 0, x = 0, y = 0, z = 0;
        // Real (10, 7.5) is the top right corner of the window, so x (10 + 10) * 20 = 400 and y
        // (7.5 - 7.5) * 20 = 0.
        view.TransformRealToScreen(10, 7.5, 0, ref xs, ref ys, ref zs);
        Assert.Equal((400.0, 0.0), (Math.Round(xs, 3), Math.Round(ys, 3)));
        // With OrthoView 0 and the camera moved off axis, the round trip must return the starting
        // point within 0.01, with screen depth between 0 and 1.
        view.DXSystem.OrthoView = 0;
        view.Camera.Position = new Vector3(20, 30, 40);
        view.TransformRealToScreen(1, 2, 3, ref xs, ref ys, ref zs);
        Assert.InRange(zs, 0, 1);
        view.TransformScreenToReal(xs, ys, zs, ref x, ref y, ref z);
        Assert.Equal(1, x, 0.01);
        Assert.Equal(2, y, 0.01);
        Assert.Equal(3, z, 0.01);
    }

    [Fact] // The cull reads page positions: negative real coordinates still print, off-page nothing.
    public void TriangleIsCulledByItsPagePosition()
    {
        var view = PlanView();
        var red = new Color4(1, 0, 0, 1);
        view.m_UnShaddedNormalAreas.Add(new UnShaddedNormalAreas { ModelObject = new[] { V(-8, -6, red), V(-2, -6, red), V(-5, -1, red) } });
        // This triangle spans real x 11..15, screen x 420..500, beyond the 400 pixel page; at row
        // 100 (real y 2.5) it would otherwise cross the page.
        view.m_UnShaddedNormalAreas.Add(new UnShaddedNormalAreas { ModelObject = new[] { V(11, 0, red), V(15, 0, red), V(13, 3, red) } });
        var (bmp, g) = Page();
        view.RenderForPrinting(g);
        Assert.True(bmp.GetPixel(100, 230).G < 60);
        Assert.True(Enumerable.Range(0, 400).All(x => bmp.GetPixel(x, 100).G > 200));
    }

    [Theory] // Labels along a segment read left to right, whatever way the segment runs.
    [InlineData(1, 0)]
    [InlineData(1, 1)]
    [InlineData(0, 1)]
    [InlineData(-1, 1)]
    [InlineData(-1, 0)]
    [InlineData(-1, -1)]
    [InlineData(0, -1)]
    [InlineData(1, -1)]
    public void SegmentLabelAngleIsUprightAndAlongTheSegment(double dx, double dy)
    {
        var view = PlanView();
        // The segment runs from (1, 1) in the direction (dx, dy); the first check keeps the text
        // upright (cosine not negative), the second holds the angle parallel to (dx, dy) through a
        // zero cross product.
        view.DXAddOneTempTextZenleLixPlant("t", 1, 1, 0, 1 + dx, 1 + dy, 0, 0);
        double angle = view.DXTempTextData[1].angle;
        Assert.True(Math.Cos(angle) > -1e-6, $"angle {angle * 180 / Math.PI}");
        Assert.Equal(0, Math.Cos(angle) * dy - Math.Sin(angle) * dx, 5);
    }

    [Fact]
    public void TextQueueGrowsPastItsFirstSize()
    {
        var view = PlanView();
        // Each label gets angle i in degrees, so label 700 must hold 700 * PI / 180.
        for (int i = 1; i <= 700; i++) view.DXAddOneTempText("t" + i, 0, 0, 0, i, 0, true);
        Assert.Equal(700, view.DXNumberTempTexts);
        Assert.True(view.DXTempTextData.Length > 700);
        // Entries from before and after the growth must both survive with their text.
        Assert.Equal(new[] { "t1", "t501", "t700" }, new[] { 1, 501, 700 }.Select(i => view.DXTempTextData[i].a1));
        Assert.Equal(700 * Math.PI / 180, view.DXTempTextData[700].angle, 4);
    }
}
