/*
 * Draws the current 3D view onto a System.Drawing.Graphics surface for printing. The public entry
 * points clear the page to white and derive a fit factor from the render configuration size and
 * the page clip bounds. They then compute a centring origin and pass (startX, startY, scaleFactor)
 * down, so polygon vertices and load-text anchors land on the page at start + screenCoordinate /
 * scaleFactor. Geometry is printed first, then text, then an optional colour legend, so each later
 * layer paints over the earlier ones. Vertex colours are lit on the CPU from the shader's own
 * settings, and the small vector helpers at the end provide shader-style math for that.
 */
using System;
using System.Collections.Generic;
using System.Drawing;
using System.Linq;
using Microsoft.VisualBasic.CompilerServices;
using Microsoft.VisualBasic;
using SharpDX;
using Color = System.Drawing.Color;

namespace ZENLELIX.ZenvoTia.DX11.Graphics
{
    public partial class Graphics : ICloneable, IDisposable
    {
        /// <summary>
        /// Prints one lit triangle: projects its three model-space vertices to screen space, maps
        /// them onto the page, culls it if wholly off-page, colours each vertex with the shader
        /// lighting and hands the result to DrawMultiColorPath. Returns false when culled and true
        /// when drawn, so callers can count what reached the page.
        /// </summary>
        private bool RenderingForPrinting_DrawOneUnshaddedNormalPolygon(
      global::System.Drawing.Graphics grap,
      float startX1,
      float startY1,
      float scaleFactor,
      float x1,
      float y1,
      float z1,
      float x2,
      float y2,
      float z2,
      float x3,
      float y3,
      float z3,
      float nx1,
      float ny1,
      float nz1,
      float nx2,
      float ny2,
      float nz2,
      float nx3,
      float ny3,
      float nz3,
      Color4 Clr1,
      Color4 Clr2,
      Color4 Clr3,
      bool IsFrame)
        {
            // Each vertex goes through TransformRealToScreen separately; the screen depth (zs) is
            // filled but only xs and ys are used below.
            float xs1 = 0.0f;
            float ys1 = 0.0f;
            float zs1 = 0.0f;
            this.TransformRealToScreen(x1, y1, z1, ref xs1, ref ys1, ref zs1);
            float xs2 = 0.0f;
            float ys2 = 0.0f;
            float zs2 = 0.0f;
            this.TransformRealToScreen(x2, y2, z2, ref xs2, ref ys2, ref zs2);
            float xs3 = 0.0f;
            float ys3 = 0.0f;
            float zs3 = 0.0f;
            this.TransformRealToScreen(x3, y3, z3, ref xs3, ref ys3, ref zs3);
            // Page position is start + screen / scaleFactor; for example xs1 = 400 with
            // scaleFactor 2 and startX1 = 10 gives 10 + 200 = 210.
            PointF[] pts = new PointF[3]
            {
        new PointF(startX1 + xs1 / scaleFactor, startY1 + ys1 / scaleFactor),
        new PointF(startX1 + xs2 / scaleFactor, startY1 + ys2 / scaleFactor),
        new PointF(startX1 + xs3 / scaleFactor, startY1 + ys3 / scaleFactor)
            };
            // All three vertices left of (or, next, above) the page edge means no part of the
            // triangle can be visible, so lighting and drawing are skipped.
            if (pts[0].X < 0f && pts[1].X < 0f && pts[2].X < 0f)
                return false;
            if (pts[0].Y < 0f && pts[1].Y < 0f && pts[2].Y < 0f)
                return false;
            // A triangle is skipped only when all three vertices lie past the same edge of the
            // clip bounds; a triangle straddling an edge is still drawn. The tests read the
            // vertices' page positions.
            if (pts[0].X > grap.ClipBounds.Width && pts[1].X > grap.ClipBounds.Width && pts[2].X > grap.ClipBounds.Width || pts[0].Y > grap.ClipBounds.Height && pts[1].Y > grap.ClipBounds.Height && pts[2].Y > grap.ClipBounds.Height)
                return false;
            // The shader is asked for its opaque lighting settings; ambient, diffuse, specular,
            // emissive and light direction are then applied per vertex on the CPU.
            bool IsTransparent = false;
            Vector4 Ambient = default(Vector4);
            Vector4 Diffuse = default(Vector4);
            Vector4 Specular = default(Vector4);
            Vector4 Emisivity = default(Vector4);
            Vector4 LightDirection = default(Vector4);
            this.ColorNormalShader.GetShadderSettings(IsTransparent, ref Ambient, ref Diffuse, ref Specular, ref Emisivity, ref LightDirection);
            // For frame geometry the X component of the ambient term is zeroed before any vertex
            // is lit, so it affects all three colours equally.
            if (IsFrame)
                Ambient.X = 0.0f;
            Graphics.VertexInputType vertexInputType1;
            // W is 0 in the position, so any translation row in a matrix applied through Mul would
            // not move it.
            vertexInputType1.position = new Vector4(x1, y1, z1, 0.0f);
            vertexInputType1.normal = new Vector3(nx1, ny1, nz1);
            vertexInputType1.color = (Vector4)Clr1;
            Graphics.VertexInputType colorForUnShaddedNormalArea1 = this.GetColorForUnShaddedNormalArea(vertexInputType1, LightDirection, Emisivity, Ambient, Diffuse, Specular);
            Graphics.VertexInputType vertexInputType2;
            vertexInputType2.position = new Vector4(x2, y2, z2, 0.0f);
            vertexInputType2.normal = new Vector3(nx2, ny2, nz2);
            vertexInputType2.color = (Vector4)Clr2;
            Graphics.VertexInputType colorForUnShaddedNormalArea2 = this.GetColorForUnShaddedNormalArea(vertexInputType2, LightDirection, Emisivity, Ambient, Diffuse, Specular);
            Graphics.VertexInputType vertexInputType3;
            vertexInputType3.position = new Vector4(x3, y3, z3, 0.0f);
            vertexInputType3.normal = new Vector3(nx3, ny3, nz3);
            vertexInputType3.color = (Vector4)Clr3;
            Graphics.VertexInputType colorForUnShaddedNormalArea3 = this.GetColorForUnShaddedNormalArea(vertexInputType3, LightDirection, Emisivity, Ambient, Diffuse, Specular);
            // Only the colour field of each lit vertex is used; positions already come from the
            // screen transform above.
            this.DrawMultiColorPath(grap, pts, colorForUnShaddedNormalArea1.color, colorForUnShaddedNormalArea2.color, colorForUnShaddedNormalArea3.color);
            return true;
        }

        /// <summary>
        /// Quad overload of the triangle printer: same projection, page mapping, frame ambient rule
        /// and per-vertex lighting, drawn through DrawMultiColorPath4. Unlike the triangle version
        /// it has no off-page test and returns true on every call.
        /// </summary>
        private bool RenderingForPrinting_DrawOneUnshaddedNormalPolygon(
      global::System.Drawing.Graphics grap,
      float startX1,
      float startY1,
      float scaleFactor,
      float x1,
      float y1,
      float z1,
      float x2,
      float y2,
      float z2,
      float x3,
      float y3,
      float z3,
      float x4,
      float y4,
      float z4,
      float nx1,
      float ny1,
      float nz1,
      float nx2,
      float ny2,
      float nz2,
      float nx3,
      float ny3,
      float nz3,
      float nx4,
      float ny4,
      float nz4,
      Color4 Clr1,
      Color4 Clr2,
      Color4 Clr3,
      Color4 Clr4,
      bool IsFrame)
        {
            float xs1 = 0.0f;
            float ys1 = 0.0f;
            float zs1 = 0.0f;
            this.TransformRealToScreen(x1, y1, z1, ref xs1, ref ys1, ref zs1);
            float xs2 = 0.0f;
            float ys2 = 0.0f;
            float zs2 = 0.0f;
            this.TransformRealToScreen(x2, y2, z2, ref xs2, ref ys2, ref zs2);
            float xs3 = 0.0f;
            float ys3 = 0.0f;
            float zs3 = 0.0f;
            this.TransformRealToScreen(x3, y3, z3, ref xs3, ref ys3, ref zs3);
            float xs4 = 0.0f;
            float ys4 = 0.0f;
            float zs4 = 0.0f;
            this.TransformRealToScreen(x4, y4, z4, ref xs4, ref ys4, ref zs4);
            // Four corners are kept in input order, so DrawMultiColorPath4 receives them as the
            // polygon outline 1-2-3-4 with matching colours.
            PointF[] pts = new PointF[4]
            {
        new PointF(startX1 + xs1 / scaleFactor, startY1 + ys1 / scaleFactor),
        new PointF(startX1 + xs2 / scaleFactor, startY1 + ys2 / scaleFactor),
        new PointF(startX1 + xs3 / scaleFactor, startY1 + ys3 / scaleFactor),
        new PointF(startX1 + xs4 / scaleFactor, startY1 + ys4 / scaleFactor)
            };
            bool IsTransparent = false;
            Vector4 Ambient = default(Vector4);
            Vector4 Diffuse = default(Vector4);
            Vector4 Specular = default(Vector4);
            Vector4 Emisivity = default(Vector4);
            Vector4 LightDirection = default(Vector4);
            this.ColorNormalShader.GetShadderSettings(IsTransparent, ref Ambient, ref Diffuse, ref Specular, ref Emisivity, ref LightDirection);
            if (IsFrame)
                Ambient.X = 0.0f;
            Graphics.VertexInputType vertexInputType1;
            vertexInputType1.position = new Vector4(x1, y1, z1, 0.0f);
            vertexInputType1.normal = new Vector3(nx1, ny1, nz1);
            vertexInputType1.color = (Vector4)Clr1;
            Graphics.VertexInputType colorForUnShaddedNormalArea1 = this.GetColorForUnShaddedNormalArea(vertexInputType1, LightDirection, Emisivity, Ambient, Diffuse, Specular);
            Graphics.VertexInputType vertexInputType2;
            vertexInputType2.position = new Vector4(x2, y2, z2, 0.0f);
            vertexInputType2.normal = new Vector3(nx2, ny2, nz2);
            vertexInputType2.color = (Vector4)Clr2;
            Graphics.VertexInputType colorForUnShaddedNormalArea2 = this.GetColorForUnShaddedNormalArea(vertexInputType2, LightDirection, Emisivity, Ambient, Diffuse, Specular);
            Graphics.VertexInputType vertexInputType3;
            vertexInputType3.position = new Vector4(x3, y3, z3, 0.0f);
            vertexInputType3.normal = new Vector3(nx3, ny3, nz3);
            vertexInputType3.color = (Vector4)Clr3;
            Graphics.VertexInputType colorForUnShaddedNormalArea3 = this.GetColorForUnShaddedNormalArea(vertexInputType3, LightDirection, Emisivity, Ambient, Diffuse, Specular);
            Graphics.VertexInputType vertexInputType4;
            vertexInputType4.position = new Vector4(x4, y4, z4, 0.0f);
            vertexInputType4.normal = new Vector3(nx4, ny4, nz4);
            vertexInputType4.color = (Vector4)Clr4;
            Graphics.VertexInputType colorForUnShaddedNormalArea4 = this.GetColorForUnShaddedNormalArea(vertexInputType4, LightDirection, Emisivity, Ambient, Diffuse, Specular);
            // Colours are passed in the same order as pts, so colour n belongs to corner n.
            this.DrawMultiColorPath4(grap, pts, colorForUnShaddedNormalArea1.color, colorForUnShaddedNormalArea2.color, colorForUnShaddedNormalArea3.color, colorForUnShaddedNormalArea4.color);
            return true;
        }
        /// <summary>
        /// Prints the two text lists, general texts and load texts, onto the page. Each string is
        /// placed by translating the page transform to its anchor, rotating by the text angle,
        /// drawing at the local origin and undoing both steps. Both lists are 1-based, so element 0
        /// is never read.
        /// </summary>
        private bool RenderingForPrinting_Text(
      ref global::System.Drawing.Graphics grap,
      float startX1,
      float startY1,
      float scaleFactor,
      double PrinterSc = 1.0)
        {
            global::System.Drawing.Font font;
            double depth = 0.0;
            double loadDepth = 0.0;
            // Inside checked, integer overflow and out-of-range narrowing conversions throw
            // OverflowException instead of wrapping.
            checked
            {
                // The count is read once before the loop, so the loop bound does not follow
                // changes made during drawing.
                int numberTexts = this.DXNumberTexts;
                for (int index = 1; index <= numberTexts; ++index)
                {
                    int color = this.DXTextData[index].color;
                    int alpha = 255;
                    // The packed integer colour is unpacked into a Color; alpha starts at 255 and
                    // is passed by reference to the converter.
                    Color textColor = ConvertIntegerToColor(color, ref alpha);
                    string a1 = this.DXTextData[index].a1;
                    float textSize = this.DXTextData[index].asize;
                    double x1 = this.DXTextData[index].x1;
                    double y1 = this.DXTextData[index].y1;
                    double z1 = this.DXTextData[index].z1;
                    double x2 = this.DXTextData[index].x2;
                    double y2 = this.DXTextData[index].y2;
                    double z2 = this.DXTextData[index].z2;
                    int hAlign = this.DXTextData[index].hAlign;
                    int vAlign = this.DXTextData[index].vAlign;
                    double t;
                    double h;
                    double v;
                    t = h = v = 0.0;
                    string text = a1;
                    float newtextSize = this.ModifyTextSizeForETABSandSAFE(textSize, ref text);
                    // Font size scales inversely with both scaleFactor and PrinterSc; for example
                    // an adjusted size of 1 with scaleFactor 2 and PrinterSc 1 gives 1 * 16 / 2 /
                    // 1 = 8.
                    float size = (float)((double)newtextSize * 16.0 / (double)scaleFactor / PrinterSc);
                    font = new global::System.Drawing.Font(this.FontName, size);
                    // The printing variant of the insert-point helper receives the page origin,
                    // scale and font, and returns the final page position in h and v, the angle in
                    // radians in t, and a depth.
                    this.DrawTextCalculateInsertPoint_printing(a1, hAlign, vAlign, x1, y1, z1, x2, y2, z2, 1f, ref h, ref v, ref depth, ref t, scaleFactor, PrinterSc, startX1, startY1, font, grap);
                    // RotateTransform expects degrees; for example t = π/2 gives 90.
                    float angleDegrees = (float)(t * 180.0 / Math.PI);
                    PointF point = new PointF(0.0f, 0.0f);
                    SolidBrush solidBrush = new SolidBrush(textColor);
                    StringFormat stringFormat = new StringFormat();
                    grap.TextRenderingHint = global::System.Drawing.Text.TextRenderingHint.AntiAlias;
                    // Translate before rotate, so the string turns about its own anchor rather
                    // than about the page origin.
                    grap.TranslateTransform((float)h, (float)v);
                    grap.RotateTransform(angleDegrees);
                    // A failing DrawString for one item is swallowed through the VB project-error
                    // calls, so the remaining texts still print.
                    try
                    {
                        grap.DrawString(a1, font, solidBrush, point, stringFormat);
                    }
                    catch (global::System.Exception ex)
                    {
                        ProjectData.SetProjectError(ex);
                        ProjectData.ClearProjectError();
                    }
                    // Undoing the rotation before the translation restores the transform exactly,
                    // so the next item starts from the same page transform.
                    grap.RotateTransform(-angleDegrees);
                    grap.TranslateTransform(-(float)h, -(float)v);
                }
                // Load texts follow a different placement path: the non-printing insert-point
                // helper returns screen coordinates that are mapped to the page here.
                int loadTexts = this.DXNumberLoadTexts;
                for (int index = 1; index <= loadTexts; ++index)
                {
                    string str;
                    float textSize;
                    double x1;
                    double y1;
                    double z1;
                    double x2;
                    double y2;
                    double z2;
                    int halign;
                    int valign;
                    double t;
                    double y;
                    double x;
                    int color = this.DXLoadTexts[index].clr;
                    int alpha = 255;
                    Color sdColor = ConvertIntegerToColor(color, ref alpha);
                    str = this.DXLoadTexts[index].a1;
                    textSize = this.DXLoadTexts[index].asize;
                    x1 = this.DXLoadTexts[index].x1;
                    y1 = this.DXLoadTexts[index].y1;
                    z1 = this.DXLoadTexts[index].z1;
                    x2 = this.DXLoadTexts[index].x2;
                    y2 = this.DXLoadTexts[index].y2;
                    z2 = this.DXLoadTexts[index].z2;
                    halign = this.DXLoadTexts[index].halign;
                    valign = this.DXLoadTexts[index].valign;
                    y = x = t = 0.0;
                    // Load-text fonts use 0.7 of the general text scale and ignore PrinterSc; for
                    // example size 1 with scaleFactor 2 gives 1 * 16 * 0.7 / 2 = 5.6.
                    font = new global::System.Drawing.Font(this.FontName, (float)((double)textSize * 16.0 * 0.7 / (double)scaleFactor));
                    this.DrawTextCalculateInsertPoint(str, halign, valign, x1, y1, z1, x2, y2, z2, textSize, ref x, ref y, ref loadDepth, ref t);
                    // Screen offsets are divided by scaleFactor and added to the start origin
                    // below, the same mapping the polygon vertices use.
                    float offsetX = (float)(x / (double)scaleFactor);
                    float offsetY = (float)(y / (double)scaleFactor);
                    float angleDegrees = (float)(t * 180.0 / Math.PI);
                    PointF point = new PointF(0.0f, 0.0f);
                    SolidBrush solidBrush = new SolidBrush(sdColor);
                    StringFormat stringFormat = new StringFormat();
                    grap.TextRenderingHint = global::System.Drawing.Text.TextRenderingHint.AntiAlias;
                    grap.TranslateTransform(startX1 + offsetX, startY1 + offsetY);
                    grap.RotateTransform(angleDegrees);
                    try
                    {
                        grap.DrawString(str, font, solidBrush, point, stringFormat);
                    }
                    catch (global::System.Exception ex)
                    {
                        ProjectData.SetProjectError(ex);
                        ProjectData.ClearProjectError();
                    }
                    grap.RotateTransform(-angleDegrees);
                    // The exact negated translation restores the transform for the next load text.
                    grap.TranslateTransform(-(startX1 + offsetX), -(startY1 + offsetY));
                }
                // The method returns true once both lists have been walked, including when either
                // list is empty.
                return true;
            }
        }

        /// <summary>
        /// Prints at a requested drawing scale. When DrawingScale is zero, extentRatio stays 1 and
        /// the pan and zoom corrections are not applied to the centring origin.
        /// </summary>
        public bool RenderForPrinting2(global::System.Drawing.Graphics grap, double PrinterWidth_ModelSpace, double DrawingScale, double PanX, double PanY, double ZoomFactor, double PrinterSc, int NumColors = 0, int[] Colors = null, double[] Values = null, string[] Texts = null, string fmt = "", bool PrintText = false, int TFactor = 0)
        {
            checked
            {
                double x1 = 0.0;
                double x2 = 0.0;
                double y1 = 0.0;
                double y2 = 0.0;
                double extentRatio = 1.0;
                if (DrawingScale != 0.0)
                {
                    this.DXSystem.GetPresentLimitsNoMargin(ref x1, ref x2, ref y1, ref y2);
                    // extentRatio is the ratio of the model extent to the printed width at the
                    // requested scale. For example an extent of 20 with PrinterWidth_ModelSpace 10
                    // and DrawingScale 2 gives 20 / 10 / 2 = 1.
                    extentRatio = Math.Abs(x1 - x2) / PrinterWidth_ModelSpace / DrawingScale;
                }
                // The geometric lists are sorted before the page is cleared, and the result drives
                // GeometricListPrinting below.
                SortedDictionary<int, strGIndex> indices = this.GeometricListsSorting();
                grap.Clear(Color.White);
                // Page size comes from the clip bounds, so every later position is relative to the
                // printable region.
                float width = grap.ClipBounds.Width;
                float height = grap.ClipBounds.Height;
                float widthRatio = Convert.ToSingle(this.DXSystem.Configuration.Width) / width;
                float heightRatio = Convert.ToSingle(this.DXSystem.Configuration.Height) / height;
                // Taking the larger ratio makes the view fit both page dimensions while keeping
                // its aspect. For example a 1600×900 view on an 800×600 page gives ratios 2 and
                // 1.5, so fitFactor is 2 and the view prints 800×450.
                float fitFactor = Math.Max(widthRatio, heightRatio);
                // The origin centres the fitted view and then shifts it by the pan converted to
                // page units. With the numbers above and no pan, startX = 400 - 400 = 0 and startY
                // = 300 - 225 = 75. PanX is subtracted while PanY is added.
                float startX = (float)((double)width / 2.0 - PanX * PrinterSc / PrinterWidth_ModelSpace - (double)Convert.ToSingle(this.DXSystem.Configuration.Width) / 2.0 / (double)fitFactor);
                float startY = (float)((double)height / 2.0 + PanY * PrinterSc / PrinterWidth_ModelSpace - (double)Convert.ToSingle(this.DXSystem.Configuration.Height) / 2.0 / (double)fitFactor);
                // ZoomFactor multiplies the origin only when a drawing scale is requested;
                // otherwise it has no effect.
                if (DrawingScale != 0.0)
                {
                    startX = (float)((double)startX * ZoomFactor);
                    startY = (float)((double)startY * ZoomFactor);
                }
                // Dividing by extentRatio enlarges or shrinks the print so it matches the requested
                // drawing scale.
                float scaleFactor = fitFactor / (float)extentRatio;
                // Order matters: geometry, then text over it, then the legend on top.
                this.GeometricListPrinting(indices, ref grap, startX, startY, scaleFactor);
                this.RenderingForPrinting_Text(ref grap, startX, startY, scaleFactor, PrinterSc);
                // Caller-supplied legend data wins; the stored legend lines are used only when the
                // caller passes no colours.
                if (NumColors > 0)
                {
                    this.RenderingForPrinting_CreateLegend(grap, width, height, NumColors, Colors, Values, Texts, fmt, PrintText, TFactor);
                }
                else if (this.DXNumberLegendLines > 0)
                {
                    // The stored legend holds four lines per colour band, so the band count is the
                    // line count divided by 4. For example 40 lines give 10 bands.
                    NumColors = (int)Math.Round((double)this.DXNumberLegendLines / 4.0);
                    int dxNumberLegendText = this.DXNumberLegendTexts;
                    // Arrays are sized one larger than the count because the legend code reads
                    // them from index 1.
                    Colors = new int[NumColors + 1];
                    Values = new double[NumColors + 1];
                    // Texts gets two extra slots, and stored text n goes to Texts[n + 1], leaving
                    // slots 0 and 1 unset.
                    Texts = new string[this.DXNumberLegendTexts + 1 + 1];
                    fmt = "";
                    PrintText = true;
                    int colorCount = NumColors;
                    for (int index = 1; index <= colorCount; ++index)
                        Colors[index] = (int)Math.Round(this.DXLegendLines[7, 4 * (index - 1) + 1]);
                    // If copying the stored legend texts throws, Texts is replaced with an
                    // all-null array of NumColors + 2 entries and the legend is still drawn.
                    try
                    {
                        int textCount = dxNumberLegendText;
                        for (int index = 1; index <= textCount; ++index)
                            Texts[index + 1] = this.DXLegendTextData[index].a1;
                    }
                    catch (global::System.Exception ex)
                    {
                        ProjectData.SetProjectError(ex);
                        Texts = new string[NumColors + 1 + 1];
                        ProjectData.ClearProjectError();
                    }
                    // PrintText is forced to true here, so this fallback legend labels the bands
                    // from Texts, not from numeric Values.
                    this.RenderingForPrinting_CreateLegend(grap, width, height, NumColors, Colors, Values, Texts, fmt, PrintText, TFactor);
                }
                // Flush pushes any pending drawing to the device before the method returns.
                grap.Flush();
                return true;
            }
        }

        /// <summary>
        /// Fit-to-page print with no pan, zoom or drawing scale. It uses the same centring as
        /// RenderForPrinting2 and PrinterSc 1 for text. A legend is drawn only when the caller
        /// supplies colours, with no fallback to stored legend lines.
        /// </summary>
        public bool RenderForPrinting(global::System.Drawing.Graphics grap, int NumColors = 0, int[] Colors = null, double[] Values = null, string[] Texts = null, string fmt = "", bool PrintText = false, int TFactor = 0)
        {
            SortedDictionary<int, strGIndex> indices = this.GeometricListsSorting();
            grap.Clear(Color.White);
            float width = grap.ClipBounds.Width;
            float height = grap.ClipBounds.Height;
            float widthRatio = Convert.ToSingle(this.DXSystem.Configuration.Width) / width;
            float heightRatio = Convert.ToSingle(this.DXSystem.Configuration.Height) / height;
            // The larger of the two ratios fits the whole view on the page with its aspect kept;
            // the origin below centres the remaining margin.
            float scaleFactor = global::System.Math.Max(widthRatio, heightRatio);
            float startX = (float)((double)width / 2.0 - (double)Convert.ToSingle(this.DXSystem.Configuration.Width) / 2.0 / (double)scaleFactor);
            float startY = (float)((double)height / 2.0 - (double)Convert.ToSingle(this.DXSystem.Configuration.Height) / 2.0 / (double)scaleFactor);
            this.GeometricListPrinting(indices, ref grap, startX, startY, scaleFactor);
            this.RenderingForPrinting_Text(ref grap, startX, startY, scaleFactor);
            if (NumColors > 0)
            {
                this.RenderingForPrinting_CreateLegend(grap, width, height, NumColors, Colors, Values, Texts, fmt, PrintText, TFactor);
            }
            grap.Flush();
            return true;
        }
        /// <summary>
        /// Draws a horizontal colour bar legend across the full page width near the bottom, then
        /// labels it with either formatted numeric values or supplied strings. Colours, Values and
        /// Text are read from index 1 (Values from 2), with one bar per colour.
        /// </summary>
        private bool RenderingForPrinting_CreateLegend(
          global::System.Drawing.Graphics CurrentPrinterGraphics,
          float ww,
          float hh,
          int NumColors,
          int[] Colors,
          double[] Values,
          string[] Text,
          string fmt,
          bool PrintText,
          int TFactor)
        {
            checked
            {
                int IV = 0;
                int jj = 0;
                string formatstring = "";
                // The legend font is fixed at 10 points regardless of the page scale used for the
                // model.
                global::System.Drawing.Font font = new global::System.Drawing.Font(this.FontName, 10f);
                double originX = 0.0;
                double pageHeight = hh;
                double pageWidth = (double)ww;
                // Bar height is 1.5 times the height of "E" in the legend font. The band runs from
                // two bar heights above the page bottom to one bar height above it.
                double barHeight = 1.5 * CurrentPrinterGraphics.MeasureString("E", font).Height;
                double barTop = pageHeight - 2.0 * barHeight;
                double barBottom = pageHeight - 1.0 * barHeight;
                int lastBar = NumColors - 1;
                int index1 = 0;
                while (index1 <= lastBar)
                {
                    // Each bar is an equal slice of the width; for example ww = 800 and NumColors
                    // = 4 give bars 200 wide, with bar 1 (index1 = 1) spanning 200 to 400.
                    double left = originX + pageWidth / (double)NumColors * (double)index1;
                    double right = originX + pageWidth / (double)NumColors * (double)(index1 + 1);
                    // Colours are OLE-packed integers and are read 1-based, so bar index1 uses
                    // Colors[index1 + 1].
                    Color barColor = ColorTranslator.FromOle(Colors[index1 + 1]);
                    Pen pen = new Pen(barColor);
                    SolidBrush solidBrush = new SolidBrush(barColor);
                    CurrentPrinterGraphics.DrawRectangle(pen, (float)left, (float)barTop, (float)(right - left), (float)(barBottom - barTop));
                    CurrentPrinterGraphics.FillRectangle(solidBrush, (float)left, (float)barTop, (float)(right - left), (float)(barBottom - barTop));
                    ++index1;
                }
                if (!PrintText)
                {
                    int digits;
                    // An empty fmt selects automatic formatting: EXPOVB picks an exponent IV that
                    // is a multiple of three and a format string for three significant digits,
                    // from Values[2] and Values[NumColors].
                    if (Microsoft.VisualBasic.CompilerServices.Operators.CompareString(fmt, "", false) == 0)
                    {
                        digits = 3;
                        this.EXPOVB(ref Values[2], ref Values[NumColors], ref IV, ref jj, ref digits, ref formatstring);
                    }
                    else
                    {
                        IV = 0;
                        formatstring = fmt;
                    }
                    // Values[2] through Values[NumColors] label the boundaries between bars;
                    // Values[1] is never drawn.
                    int lastValue = NumColors;
                    int index2 = 2;
                    while (index2 <= lastValue)
                    {
                        // Each value is divided by 10^IV before formatting; for example 12345 with
                        // IV = 3 prints from 12.345.
                        string valueLabel = Microsoft.VisualBasic.Strings.Format(Values[index2] / Math.Pow(10.0, (double)IV), formatstring);
                        // Labels are centred on the boundary at slice index2 - 1 and drawn a
                        // quarter of their height below the bar top, over the bars.
                        float x = (float)(originX + pageWidth / (double)NumColors * (double)(index2 - 1) - 0.5 * (double)CurrentPrinterGraphics.MeasureString(valueLabel, font).Width);
                        float y = (float)(barTop + 0.25 * (double)CurrentPrinterGraphics.MeasureString(valueLabel, font).Height);
                        CurrentPrinterGraphics.DrawString(valueLabel, font, Brushes.Black, x, y);
                        ++index2;
                    }
                    if (IV != 0)
                    {
                        // The shared exponent is printed once at the right end as E+n or En. A
                        // negative IV already carries its minus sign from Format.
                        string exponentLabel = IV > 0 ? "E+" + Microsoft.VisualBasic.Strings.Format(IV, "") : "E" + Microsoft.VisualBasic.Strings.Format(IV, "");
                        float x = (float)(originX + pageWidth - 1.1 * (double)CurrentPrinterGraphics.MeasureString(exponentLabel, font).Width);
                        float y = (float)(barTop + 0.25 * (double)CurrentPrinterGraphics.MeasureString(exponentLabel, font).Height);
                        CurrentPrinterGraphics.DrawString(exponentLabel, font, Brushes.Black, x, y);
                    }
                }
                else
                {
                    // Text labels run from index 1 to the array's upper bound, each centred on the
                    // boundary at slice index2 - 1; index 1 therefore sits at the left page edge.
                    int lastText = Microsoft.VisualBasic.Information.UBound(Text, 1);
                    int index2 = 1;
                    while (index2 <= lastText)
                    {
                        string s = Text[index2];
                        float alignFactor = 0.5f;
                        // The label at index 16 is shifted left by its full width instead of half,
                        // so it ends at its boundary instead of centring on it.
                        if (index2 == 16)
                            alignFactor = 1f;
                        float x = (float)(originX + pageWidth / (double)NumColors * (double)(index2 - 1) - (double)alignFactor * (double)CurrentPrinterGraphics.MeasureString(s, font).Width);
                        float y = (float)(barTop + 0.25 * (double)CurrentPrinterGraphics.MeasureString(s, font).Height);
                        CurrentPrinterGraphics.DrawString(s, font, Brushes.Black, x, y);
                        ++index2;
                    }
                }
                return true;
            }
        }

        /// <summary>
        /// Chooses an engineering exponent and a decimal format for a range. IV becomes the nearest
        /// power of ten of the larger magnitude, moved down to a multiple of three. jj becomes the
        /// number of decimals that keeps NDIT significant digits. formatstring is "0." followed by
        /// jj zeros. xMax and xMin are only read.
        /// </summary>
        public void EXPOVB(ref double xMax, ref double xMin, ref int IV, ref int jj, ref int NDIT, ref string formatstring)
        {
            checked
            {
                // IV and jj are reset first, so a range whose magnitude is below the threshold
                // yields IV = 0 and jj = NDIT - 1.
                IV = 0;
                jj = NDIT - 1;
                double threshold = 1E-20;
                double maxAbs = Math.Abs(xMax);
                if (maxAbs < Math.Abs(xMin))
                    maxAbs = Math.Abs(xMin);
                int shift = 0;
                // The threshold keeps Log away from zero, whose negative infinity would make the
                // checked conversion to int throw.
                if (!(maxAbs < threshold))
                {
                    // The exponent is recomputed after adding half a unit in the last shown digit,
                    // so a value that rounds up to the next power is handled. For example maxAbs =
                    // 12345 with NDIT = 3 gives IV = 4, then 12345 + 50 = 12395, whose log10 still
                    // rounds to 4.
                    IV = (int)Math.Round(ALog10(ref maxAbs));
                    double roundedUp = maxAbs + 5.0 * Math.Pow(10.0, (double)(IV - NDIT));
                    IV = (int)Math.Round(ALog10(ref roundedUp));
                    if (IV != 0)
                    {
                        // Positive exponents drop to the next lower multiple of three; for example
                        // IV = 4 gives shift 1 and IV = 3, and jj falls from 2 to 1, so the format
                        // is "0.0".
                        if (IV > 0)
                        {
                            shift = IV % 3;
                            IV -= shift;
                        }
                        // Negative exponents also move down to a multiple of three. For example
                        // 0.0042 gives IV = -2, shift = 3 - 2 = 1 and IV = -3, so 0.0042 / 10^-3
                        // prints as 4.2 with format "0.0".
                        if (IV < 0)
                        {
                            IV = 0 - IV;
                            shift = IV % 3;
                            if (shift != 0)
                                shift = 3 - shift;
                            IV = 0 - IV - shift;
                        }
                        // Each step the exponent moves down adds a digit before the decimal point,
                        // so one decimal is removed to keep the digit count. jj can become zero or
                        // negative, which leaves the format as "0.".
                        jj -= shift;
                    }
                }
                formatstring = "0.";
                int decimals = jj;
                int index = 1;
                while (index <= decimals)
                {
                    formatstring += "0";
                    ++index;
                }
            }
        }

        /// <summary>
        /// Base-10 logarithm through natural logs; the argument is only read. Zero gives negative
        /// infinity and negative values give NaN.
        /// </summary>
        public double ALog10(ref double x)
        {
            return Math.Log(x) / Math.Log(10.0);
        }
        /// <summary>
        /// Prints the unshaded legend areas as triangles. Each area's vertex list is read three at
        /// a time, and every triangle takes the colour of its first vertex. It expects each vertex
        /// count to be a multiple of three and returns false on every call.
        /// </summary>
        private bool RenderForPrinting_Legend(
      global::System.Drawing.Graphics grap,
      float startX1,
      float startY1,
      float scaleFactor)
        {
            checked
            {
                for (int index1 = 0; index1 <= this.m_UnShaddedLegendAreas.Count - 1; ++index1)
                {
                    // Count<>() is the LINQ extension; the step of 3 moves to the next triangle.
                    for (int index2 = 0; index2 <= this.m_UnShaddedLegendAreas[index1].ModelObject.Count<UnShaddedAreas.ModelFormat>() - 1; index2 += 3)
                    {
                        float x1 = this.m_UnShaddedLegendAreas[index1].ModelObject[index2].x;
                        float y1 = this.m_UnShaddedLegendAreas[index1].ModelObject[index2].y;
                        float z1 = this.m_UnShaddedLegendAreas[index1].ModelObject[index2].z;
                        float x2 = this.m_UnShaddedLegendAreas[index1].ModelObject[index2 + 1].x;
                        float y2 = this.m_UnShaddedLegendAreas[index1].ModelObject[index2 + 1].y;
                        float z2 = this.m_UnShaddedLegendAreas[index1].ModelObject[index2 + 1].z;
                        float x3 = this.m_UnShaddedLegendAreas[index1].ModelObject[index2 + 2].x;
                        float y3 = this.m_UnShaddedLegendAreas[index1].ModelObject[index2 + 2].y;
                        float z3 = this.m_UnShaddedLegendAreas[index1].ModelObject[index2 + 2].z;
                        Color4 clr = this.m_UnShaddedLegendAreas[index1].ModelObject[index2].clr;
                        this.RenderingForPrinting_DrawOneUnshaddedPolygon(grap, startX1, startY1, scaleFactor, x1, y1, z1, x2, y2, z2, x3, y3, z3, clr);
                    }
                }
                return false;
            }
        }
        
        /// <summary>
        /// Fetches the present model limits without margin into locals and returns true on every
        /// call.
        /// </summary>
        private bool RenderForPrinting_GetScaleFactors(
      double PrintSpaceWidth,
      double PrintSpaceHeight)
        {
            double x1 = 0.0;
            double x2 = 0.0;
            double y1 = 0.0;
            double y2 = 0.0;
            this.DXSystem.GetPresentLimitsNoMargin(ref x1, ref x2, ref y1, ref y2);
            return true;
        }

        /// <summary>
        /// Prints directly from the individual geometry lists in a fixed order, then text. Each
        /// later list paints over earlier ones, so frame lines sit at the bottom and normal areas
        /// and text on top. It uses the same fit-and-centre mapping as RenderForPrinting.
        /// </summary>
        public bool RenderForPrintingX(global::System.Drawing.Graphics grap)
        {
            grap.Clear(Color.White);
            float width = grap.ClipBounds.Width;
            float height = grap.ClipBounds.Height;
            float widthRatio = this.DXSystem.Configuration.Width / width;
            float heightRatio = this.DXSystem.Configuration.Height / height;
            float scaleFactor = Math.Max(widthRatio, heightRatio);
            float startX = (float)((double)width / 2.0 - (double)this.DXSystem.Configuration.Width / 2.0 / (double)scaleFactor);
            float startY = (float)((double)height / 2.0 - (double)this.DXSystem.Configuration.Height / 2.0 / (double)scaleFactor);
            this.RenderForPrinting_Lines(grap, this.m_FrameLines, startX, startY, scaleFactor);
            this.RenderForPrinting_WideLines(grap, this.m_FrameWideLines, startX, startY, scaleFactor);
            this.RenderForPrinting_Lines(grap, this.m_Lines, startX, startY, scaleFactor);
            this.RenderForPrinting_WideLines(grap, this.m_WideLines, startX, startY, scaleFactor);
            this.RenderForPrinting_Lines(grap, this.m_GridLines, startX, startY, scaleFactor);
            this.RenderForPrinting_UnShaddedAreas(grap, this.m_UnShaddedFrameAreas, startX, startY, scaleFactor);
            // Normal-area lists are passed through SortUnshaddedNormalAreasXX before drawing; a
            // null result skips that pass.
            UnShaddedNormalAreas.ModelFormat[] sortedFrameNormalAreas = this.SortUnshaddedNormalAreasXX(this.m_UnShaddedFrameNormalAreas);
            if (sortedFrameNormalAreas != null)
                this.RenderForPrinting_UnShaddedNoramlAreas(grap, sortedFrameNormalAreas, startX, startY, scaleFactor);
            this.RenderForPrinting_UnShaddedAreas(grap, this.m_UnShaddedAreas, startX, startY, scaleFactor);
            UnShaddedNormalAreas.ModelFormat[] sortedNormalAreas = this.SortUnshaddedNormalAreasXX();
            if (sortedNormalAreas != null)
                this.RenderForPrinting_UnShaddedNoramlAreas(grap, sortedNormalAreas, startX, startY, scaleFactor);
            // Text is printed last with the default PrinterSc of 1 so it stays above all geometry.
            this.RenderingForPrinting_Text(ref grap, startX, startY, scaleFactor);
            grap.Flush();
            return true;
        }
        /// <summary>
        /// Multiplies a row vector by the matrix (v * M): component j is the sum over i of v_i *
        /// M_ij. A W of 1 therefore adds the fourth row (M41–M44), and a W of 0 leaves it out.
        /// </summary>
        private Vector4 Mul(Vector4 v, Matrix m) => new Vector4(v.X * m.M11 + v.Y * m.M21 + v.Z * m.M31 + v.W * m.M41, v.X * m.M12 + v.Y * m.M22 + v.Z * m.M32 + v.W * m.M42, v.X * m.M13 + v.Y * m.M23 + v.Z * m.M33 + v.W * m.M43, v.X * m.M14 + v.Y * m.M24 + v.Z * m.M34 + v.W * m.M44);

        /// <summary>
        /// Clamps to the range 0 to 1, like the HLSL saturate intrinsic; the vector overloads clamp
        /// each component.
        /// </summary>
        private float saturate(float v) => Math.Min(Math.Max(v, 0.0f), 1f);

        private Vector4 saturate(Vector4 v) => new Vector4(this.saturate(v.X), this.saturate(v.Y), this.saturate(v.Z), this.saturate(v.W));

        private Vector3 saturate(Vector3 v) => new Vector3(this.saturate(v.X), this.saturate(v.Y), this.saturate(v.Z));

        /// <summary>
        /// Math.Pow semantics apply, so a negative base with a fractional exponent gives NaN.
        /// </summary>
        private float pow(float a, float b) => (float)Math.Pow((double)a, (double)b);

        private Vector4 pow(Vector4 v, float b) => new Vector4(this.pow(v.X, b), this.pow(v.Y, b), this.pow(v.Z, b), this.pow(v.W, b));

        /// <summary>
        /// The Vector3 overload returns a Vector4 with W set to 0.
        /// </summary>
        private Vector4 pow(Vector3 v, float b) => new Vector4(this.pow(v.X, b), this.pow(v.Y, b), this.pow(v.Z, b), 0.0f);

        /// <summary>
        /// Despite the name, Dot returns the component-wise product as a vector, not the summed
        /// scalar; callers wanting a scalar must add the components.
        /// </summary>
        private Vector4 Dot(Vector4 v1, Vector4 v2) => new Vector4(v1.X * v2.X, v1.Y * v2.Y, v1.Z * v2.Z, v1.W * v2.W);

        private Vector3 Dot(Vector3 v1, Vector3 v2) => new Vector3(v1.X * v2.X, v1.Y * v2.Y, v1.Z * v2.Z);
    }
}
