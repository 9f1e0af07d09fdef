using System;
using System.Collections.Generic;
using System.Drawing;
using System.Linq;
using SharpDX;
using Color = System.Drawing.Color;

namespace ZENLELIX.ZenvoTia.DX11.Graphics;

/// <summary>
/// Printing of the geometric lists and labels onto a System.Drawing.Graphics. A screen point s
/// lands on the page at start + s / scaleFactor.
/// </summary>
public partial class Graphics
{
    #region Colour blends

    private static Color ToDrawingColor(Vector4 clr)
    {
        int Channel(float c) => (int)Math.Round(Math.Min(Math.Max(c, 0f), 1f) * 255f);
        return Color.FromArgb(Channel(clr.W), Channel(clr.X), Channel(clr.Y), Channel(clr.Z));
    }

    /// <summary>Pieces per edge for a blend: about one per 6 page units, 1 to 24.</summary>
    private static int BlendSteps(PointF[] pts)
    {
        double longest = 0;
        for (int i = 0; i < pts.Length; i++)
        {
            PointF a = pts[i], b = pts[(i + 1) % pts.Length];
            longest = Math.Max(longest, Math.Sqrt((a.X - b.X) * (a.X - b.X) + (a.Y - b.Y) * (a.Y - b.Y)));
        }
        return (int)Math.Min(24.0, Math.Max(1.0, Math.Ceiling(longest / 6.0)));
    }

    private static void FillPiece(global::System.Drawing.Graphics grap, Vector4 clr, params PointF[] pts)
    {
        using var brush = new SolidBrush(ToDrawingColor(clr));
        grap.FillPolygon(brush, pts);
    }

    /// <summary>
    /// Fills a triangle whose colour blends between its three vertex colours. The triangle is cut
    /// into small pieces, each filled with the colour at its centre.
    /// </summary>
    private bool DrawMultiColorPath(global::System.Drawing.Graphics grap, PointF[] pts, Vector4 clr1, Vector4 clr2, Vector4 clr3)
    {
        if (clr1 == clr2 && clr2 == clr3)
        {
            FillPiece(grap, clr1, pts);
            return true;
        }
        int n = BlendSteps(pts);
        // (i, j) are steps along the edges from vertex 1 to vertices 2 and 3.
        PointF At(double i, double j) => new PointF(
            (float)(pts[0].X + (pts[1].X - pts[0].X) * i / n + (pts[2].X - pts[0].X) * j / n),
            (float)(pts[0].Y + (pts[1].Y - pts[0].Y) * i / n + (pts[2].Y - pts[0].Y) * j / n));
        Vector4 ColorAt(double i, double j) => clr1 * (float)(1.0 - (i + j) / n) + clr2 * (float)(i / n) + clr3 * (float)(j / n);
        for (int i = 0; i < n; i++)
        {
            for (int j = 0; j < n - i; j++)
            {
                FillPiece(grap, ColorAt(i + 1.0 / 3.0, j + 1.0 / 3.0), At(i, j), At(i + 1, j), At(i, j + 1));
                if (i + j < n - 1)
                    FillPiece(grap, ColorAt(i + 2.0 / 3.0, j + 2.0 / 3.0), At(i + 1, j), At(i + 1, j + 1), At(i, j + 1));
            }
        }
        return true;
    }

    /// <summary>
    /// Fills a quad (vertices in order round it) whose colour blends bilinearly between its four
    /// vertex colours.
    /// </summary>
    private bool DrawMultiColorPath4(global::System.Drawing.Graphics grap, PointF[] pts, Vector4 clr1, Vector4 clr2, Vector4 clr3, Vector4 clr4)
    {
        if (clr1 == clr2 && clr2 == clr3 && clr3 == clr4)
        {
            FillPiece(grap, clr1, pts);
            return true;
        }
        int n = BlendSteps(pts);
        // (s, t) run from vertex 1 towards vertex 2 and from vertex 1 towards vertex 4.
        float W1(double s, double t) => (float)((1 - s) * (1 - t));
        float W2(double s, double t) => (float)(s * (1 - t));
        float W3(double s, double t) => (float)(s * t);
        float W4(double s, double t) => (float)((1 - s) * t);
        PointF At(double s, double t) => new PointF(
            W1(s, t) * pts[0].X + W2(s, t) * pts[1].X + W3(s, t) * pts[2].X + W4(s, t) * pts[3].X,
            W1(s, t) * pts[0].Y + W2(s, t) * pts[1].Y + W3(s, t) * pts[2].Y + W4(s, t) * pts[3].Y);
        for (int i = 0; i < n; i++)
        {
            for (int j = 0; j < n; j++)
            {
                double s = (i + 0.5) / n, t = (j + 0.5) / n;
                Vector4 clr = clr1 * W1(s, t) + clr2 * W2(s, t) + clr3 * W3(s, t) + clr4 * W4(s, t);
                FillPiece(grap, clr, At((double)i / n, (double)j / n), At((double)(i + 1) / n, (double)j / n),
                    At((double)(i + 1) / n, (double)(j + 1) / n), At((double)i / n, (double)(j + 1) / n));
            }
        }
        return true;
    }

    #endregion

    #region Text insert points

    /// <summary>
    /// Works out where a label's box starts on the page and its angle. The stored screen points
    /// are placed on the page; the label runs from point 1 to point 2, taken the other way round
    /// when that would read upside down (a vertical label reads upwards). hAlign 0 starts the
    /// text at point 1, 1 centres it between the points, 2 ends it at point 2; vAlign 0 hangs the
    /// text below the line, 1 centres it on the line, 2 sets it on the line. The text is measured
    /// in the given font on grap and scaled by asize. Returns the box origin h, v, the mean depth
    /// and the angle t in radians (clockwise on the page).
    /// </summary>
    private bool DrawTextCalculateInsertPoint_printing(string a1, int hAlign, int vAlign, double x1, double y1, double z1, double x2, double y2, double z2, float asize, ref double h, ref double v, ref double depth, ref double t, float scaleFactor, double PrinterSc, float startX1, float startY1, Font font, global::System.Drawing.Graphics grap)
    {
        double px1 = startX1 + x1 / scaleFactor, py1 = startY1 + y1 / scaleFactor;
        double px2 = startX1 + x2 / scaleFactor, py2 = startY1 + y2 / scaleFactor;
        if (px2 < px1 || (px2 == px1 && py2 > py1))
        {
            (px1, px2) = (px2, px1);
            (py1, py2) = (py2, py1);
        }
        t = px1 == px2 && py1 == py2 ? 0.0 : Math.Atan2(py2 - py1, px2 - px1);
        depth = (z1 + z2) / 2.0;
        SizeF size = grap.MeasureString(a1 ?? "", font);
        double width = size.Width * asize, height = size.Height * asize;
        double fx = hAlign == 1 ? 0.5 : hAlign == 2 ? 1.0 : 0.0;
        double fy = vAlign == 1 ? 0.5 : vAlign == 2 ? 1.0 : 0.0;
        double ax = px1 + (px2 - px1) * fx, ay = py1 + (py2 - py1) * fx;
        double cos = Math.Cos(t), sin = Math.Sin(t);
        h = ax - fx * width * cos + fy * height * sin;
        v = ay - fx * width * sin - fy * height * cos;
        return true;
    }

    /// <summary>
    /// The screen form: the same placement in screen units, for text of size asize (a font of
    /// asize * 16 * 0.7 points measured on a 96 dpi surface).
    /// </summary>
    private bool DrawTextCalculateInsertPoint(string a1, int hAlign, int vAlign, double x1, double y1, double z1, double x2, double y2, double z2, float asize, ref double x0, ref double y0, ref double depth, ref double angle)
    {
        using var bitmap = new Bitmap(1, 1);
        using var measure = global::System.Drawing.Graphics.FromImage(bitmap);
        using var font = new Font(FontName, (float)(asize * 16f * 0.7));
        return DrawTextCalculateInsertPoint_printing(a1, hAlign, vAlign, x1, y1, z1, x2, y2, z2, 1f, ref x0, ref y0, ref depth, ref angle, 1f, 1.0, 0f, 0f, font, measure);
    }

    /// <summary>
    /// Text sizes are used as the host gives them: no rule for the other hosts' sizes can be read
    /// from this code.
    /// </summary>
    private float ModifyTextSizeForETABSandSAFE(float textSize, ref string text) => textSize;

    #endregion

    #region Geometric lists

    private float ScreenDepth(float x, float y, float z)
    {
        float xs = 0, ys = 0, zs = 0;
        TransformRealToScreen(x, y, z, ref xs, ref ys, ref zs);
        return zs;
    }

    private void AddLineIndices(List<strGIndex> items, GListType type, List<Lines> lists)
    {
        for (int l = 0; l < lists.Count; l++)
        {
            var v = lists[l].ModelObject;
            for (int i = 0; i + 1 < v.Length; i += 2)
                items.Add(new strGIndex { Type = type, ListIndex = l, Item = i, Depth = (ScreenDepth(v[i].x, v[i].y, v[i].z) + ScreenDepth(v[i + 1].x, v[i + 1].y, v[i + 1].z)) / 2f });
        }
    }

    private void AddAreaIndices(List<strGIndex> items, GListType type, List<UnShaddedAreas> lists)
    {
        for (int l = 0; l < lists.Count; l++)
        {
            var v = lists[l].ModelObject;
            for (int i = 0; i + 2 < v.Length; i += 3)
                items.Add(new strGIndex { Type = type, ListIndex = l, Item = i, Depth = Enumerable.Range(i, 3).Average(k => ScreenDepth(v[k].x, v[k].y, v[k].z)) });
        }
    }

    private void AddNormalAreaIndices(List<strGIndex> items, GListType type, List<UnShaddedNormalAreas> lists)
    {
        for (int l = 0; l < lists.Count; l++)
        {
            var v = lists[l].ModelObject;
            int step = lists[l].IsQuad ? 4 : 3;
            for (int i = 0; i + step - 1 < v.Length; i += step)
                items.Add(new strGIndex { Type = type, ListIndex = l, Item = i, Depth = Enumerable.Range(i, step).Average(k => ScreenDepth(v[k].x, v[k].y, v[k].z)) });
        }
    }

    /// <summary>
    /// Orders every segment and face of the view's lists for printing, farthest first, so nearer
    /// ones overdraw them. At equal depth areas come before lines, so edges stay visible.
    /// </summary>
    private SortedDictionary<int, strGIndex> GeometricListsSorting()
    {
        var items = new List<strGIndex>();
        AddAreaIndices(items, GListType.UnShaddedFrameAreas, m_UnShaddedFrameAreas);
        AddAreaIndices(items, GListType.UnShaddedAreas, m_UnShaddedAreas);
        AddNormalAreaIndices(items, GListType.UnShaddedFrameNormalAreas, m_UnShaddedFrameNormalAreas);
        AddNormalAreaIndices(items, GListType.UnShaddedNormalAreas, m_UnShaddedNormalAreas);
        AddLineIndices(items, GListType.FrameLines, m_FrameLines);
        AddLineIndices(items, GListType.FrameWideLines, m_FrameWideLines);
        AddLineIndices(items, GListType.Lines, m_Lines);
        AddLineIndices(items, GListType.WideLines, m_WideLines);
        AddLineIndices(items, GListType.GridLines, m_GridLines);
        var sorted = new SortedDictionary<int, strGIndex>();
        int key = 0;
        // OrderByDescending is stable, so equal depths keep the order above.
        foreach (var item in items.OrderByDescending(g => g.Depth))
            sorted.Add(key++, item);
        return sorted;
    }

    /// <summary>Prints the primitives in the order GeometricListsSorting gave.</summary>
    private bool GeometricListPrinting(SortedDictionary<int, strGIndex> indices, ref global::System.Drawing.Graphics grap, float startX, float startY, float scaleFactor)
    {
        foreach (strGIndex g in indices.Values)
        {
            switch (g.Type)
            {
                case GListType.FrameLines:
                    PrintOneLine(grap, m_FrameLines[g.ListIndex], g.Item, 1f, startX, startY, scaleFactor);
                    break;
                case GListType.FrameWideLines:
                    PrintOneLine(grap, m_FrameWideLines[g.ListIndex], g.Item, m_FrameWideLines[g.ListIndex].Width / scaleFactor, startX, startY, scaleFactor);
                    break;
                case GListType.Lines:
                    PrintOneLine(grap, m_Lines[g.ListIndex], g.Item, 1f, startX, startY, scaleFactor);
                    break;
                case GListType.WideLines:
                    PrintOneLine(grap, m_WideLines[g.ListIndex], g.Item, m_WideLines[g.ListIndex].Width / scaleFactor, startX, startY, scaleFactor);
                    break;
                case GListType.GridLines:
                    PrintOneLine(grap, m_GridLines[g.ListIndex], g.Item, 1f, startX, startY, scaleFactor);
                    break;
                case GListType.UnShaddedFrameAreas:
                    PrintOneArea(grap, m_UnShaddedFrameAreas[g.ListIndex].ModelObject, g.Item, startX, startY, scaleFactor);
                    break;
                case GListType.UnShaddedAreas:
                    PrintOneArea(grap, m_UnShaddedAreas[g.ListIndex].ModelObject, g.Item, startX, startY, scaleFactor);
                    break;
                case GListType.UnShaddedFrameNormalAreas:
                    PrintOneNormalArea(grap, m_UnShaddedFrameNormalAreas[g.ListIndex], g.Item, true, startX, startY, scaleFactor);
                    break;
                case GListType.UnShaddedNormalAreas:
                    PrintOneNormalArea(grap, m_UnShaddedNormalAreas[g.ListIndex], g.Item, false, startX, startY, scaleFactor);
                    break;
            }
        }
        return true;
    }

    private void PrintOneLine(global::System.Drawing.Graphics grap, Lines lines, int i, float width, float startX, float startY, float scaleFactor)
    {
        var v = lines.ModelObject;
        RenderingForPrinting_DrawOneLine(grap, startX, startY, scaleFactor, v[i].x, v[i].y, v[i].z, v[i + 1].x, v[i + 1].y, v[i + 1].z, v[i].clr, width);
    }

    private void PrintOneArea(global::System.Drawing.Graphics grap, UnShaddedAreas.ModelFormat[] v, int i, float startX, float startY, float scaleFactor)
    {
        RenderingForPrinting_DrawOneUnshaddedPolygon(grap, startX, startY, scaleFactor, v[i].x, v[i].y, v[i].z, v[i + 1].x, v[i + 1].y, v[i + 1].z, v[i + 2].x, v[i + 2].y, v[i + 2].z, v[i].clr, v[i + 1].clr, v[i + 2].clr);
    }

    private void PrintOneNormalArea(global::System.Drawing.Graphics grap, UnShaddedNormalAreas area, int i, bool IsFrame, float startX, float startY, float scaleFactor)
    {
        var v = area.ModelObject;
        if (area.IsQuad)
            RenderingForPrinting_DrawOneUnshaddedNormalPolygon(grap, startX, startY, scaleFactor, v[i].x, v[i].y, v[i].z, v[i + 1].x, v[i + 1].y, v[i + 1].z, v[i + 2].x, v[i + 2].y, v[i + 2].z, v[i + 3].x, v[i + 3].y, v[i + 3].z,
                v[i].nx, v[i].ny, v[i].nz, v[i + 1].nx, v[i + 1].ny, v[i + 1].nz, v[i + 2].nx, v[i + 2].ny, v[i + 2].nz, v[i + 3].nx, v[i + 3].ny, v[i + 3].nz, v[i].clr, v[i + 1].clr, v[i + 2].clr, v[i + 3].clr, IsFrame);
        else
            RenderingForPrinting_DrawOneUnshaddedNormalPolygon(grap, startX, startY, scaleFactor, v[i].x, v[i].y, v[i].z, v[i + 1].x, v[i + 1].y, v[i + 1].z, v[i + 2].x, v[i + 2].y, v[i + 2].z,
                v[i].nx, v[i].ny, v[i].nz, v[i + 1].nx, v[i + 1].ny, v[i + 1].nz, v[i + 2].nx, v[i + 2].ny, v[i + 2].nz, v[i].clr, v[i + 1].clr, v[i + 2].clr, IsFrame);
    }

    /// <summary>Hairlines: each segment in its first vertex's colour.</summary>
    private bool RenderForPrinting_Lines(global::System.Drawing.Graphics grap, List<Lines> lines, float startX, float startY, float scaleFactor)
    {
        foreach (var list in lines)
            for (int i = 0; i + 1 < list.ModelObject.Length; i += 2)
                PrintOneLine(grap, list, i, 1f, startX, startY, scaleFactor);
        return true;
    }

    /// <summary>Like RenderForPrinting_Lines, with each list's pen width scaled to the page.</summary>
    private bool RenderForPrinting_WideLines(global::System.Drawing.Graphics grap, List<Lines> lines, float startX, float startY, float scaleFactor)
    {
        foreach (var list in lines)
            for (int i = 0; i + 1 < list.ModelObject.Length; i += 2)
                PrintOneLine(grap, list, i, list.Width / scaleFactor, startX, startY, scaleFactor);
        return true;
    }

    private bool RenderForPrinting_UnShaddedAreas(global::System.Drawing.Graphics grap, List<UnShaddedAreas> areas, float startX, float startY, float scaleFactor)
    {
        foreach (var area in areas)
            for (int i = 0; i + 2 < area.ModelObject.Length; i += 3)
                PrintOneArea(grap, area.ModelObject, i, startX, startY, scaleFactor);
        return true;
    }

    /// <summary>Prints lit triangles given as consecutive groups of three vertices.</summary>
    private bool RenderForPrinting_UnShaddedNoramlAreas(global::System.Drawing.Graphics grap, UnShaddedNormalAreas.ModelFormat[] triangles, float startX, float startY, float scaleFactor, bool IsFrame = false)
    {
        var area = new UnShaddedNormalAreas { ModelObject = triangles };
        for (int i = 0; i + 2 < triangles.Length; i += 3)
            PrintOneNormalArea(grap, area, i, IsFrame, startX, startY, scaleFactor);
        return true;
    }

    private UnShaddedNormalAreas.ModelFormat[] SortUnshaddedNormalAreasXX() => SortUnshaddedNormalAreasXX(m_UnShaddedNormalAreas);

    /// <summary>
    /// All faces of the lists as triangles (a quad gives two), farthest first. Returns null when
    /// there is none.
    /// </summary>
    private UnShaddedNormalAreas.ModelFormat[] SortUnshaddedNormalAreasXX(List<UnShaddedNormalAreas> areas)
    {
        var triangles = new List<UnShaddedNormalAreas.ModelFormat[]>();
        foreach (var area in areas)
        {
            var v = area.ModelObject;
            if (area.IsQuad)
                for (int i = 0; i + 3 < v.Length; i += 4)
                {
                    triangles.Add(new[] { v[i], v[i + 1], v[i + 2] });
                    triangles.Add(new[] { v[i], v[i + 2], v[i + 3] });
                }
            else
                for (int i = 0; i + 2 < v.Length; i += 3)
                    triangles.Add(new[] { v[i], v[i + 1], v[i + 2] });
        }
        if (triangles.Count == 0) return null;
        return triangles.OrderByDescending(t => t.Average(p => ScreenDepth(p.x, p.y, p.z))).SelectMany(t => t).ToArray();
    }

    #endregion

    #region Per-primitive printers

    private bool RenderingForPrinting_DrawOneLine(global::System.Drawing.Graphics grap, float startX1, float startY1, float scaleFactor, float x1, float y1, float z1, float x2, float y2, float z2, Color4 clr, float width)
    {
        float xs1 = 0, ys1 = 0, zs1 = 0, xs2 = 0, ys2 = 0, zs2 = 0;
        TransformRealToScreen(x1, y1, z1, ref xs1, ref ys1, ref zs1);
        TransformRealToScreen(x2, y2, z2, ref xs2, ref ys2, ref zs2);
        using var pen = new Pen(ToDrawingColor((Vector4)clr), width);
        grap.DrawLine(pen, startX1 + xs1 / scaleFactor, startY1 + ys1 / scaleFactor, startX1 + xs2 / scaleFactor, startY1 + ys2 / scaleFactor);
        return true;
    }

    /// <summary>
    /// Prints one unlit triangle in Clr1, or blended between its vertex colours when Clr2 and
    /// Clr3 are given.
    /// </summary>
    private bool RenderingForPrinting_DrawOneUnshaddedPolygon(global::System.Drawing.Graphics grap, float startX1, float startY1, float scaleFactor, float x1, float y1, float z1, float x2, float y2, float z2, float x3, float y3, float z3, Color4 Clr1, Color4? Clr2 = null, Color4? Clr3 = null)
    {
        var xs = new float[3];
        var ys = new float[3];
        float zs = 0;
        TransformRealToScreen(x1, y1, z1, ref xs[0], ref ys[0], ref zs);
        TransformRealToScreen(x2, y2, z2, ref xs[1], ref ys[1], ref zs);
        TransformRealToScreen(x3, y3, z3, ref xs[2], ref ys[2], ref zs);
        PointF[] pts = Enumerable.Range(0, 3).Select(k => new PointF(startX1 + xs[k] / scaleFactor, startY1 + ys[k] / scaleFactor)).ToArray();
        return DrawMultiColorPath(grap, pts, (Vector4)Clr1, (Vector4)(Clr2 ?? Clr1), (Vector4)(Clr3 ?? Clr1));
    }

    #endregion
}
