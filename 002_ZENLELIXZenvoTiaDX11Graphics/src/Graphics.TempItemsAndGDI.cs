/*
 * Collects temporary texts, legend texts, lines, triangles and patterned lines for the DirectX
 * renderer, and draws lines and text straight onto a shared GDI+ surface. The text and
 * pattern-line adders increment their count before writing, so their arrays are used from index 1,
 * and they grow them with Utils.CopyArray when the count passes the upper bound. Lines and
 * triangles are built into small vertex arrays and handed to InitializeTempLines or
 * InitializeTempUnShaddedAreas. The colour converters read packed ints in one of two byte orders,
 * chosen by Application.ProductName. Every GDI drawing method except FlushGraphics first calls
 * CreateGraphics, which lazily creates and configures Grap; the Clear methods reset counts and
 * shrink arrays back to a single slot.
 */
using System;
using System.Collections.Generic;
using System.Drawing;
using System.Runtime.InteropServices;
using System.Windows.Forms;
using ZENLELIX.ZenvoTia.DX11.D;
using ZENLELIX.ZenvoTia.DX11.L;
using ZENLELIX.ZenvoTia.DX11.System;
using Microsoft.VisualBasic;
using Microsoft.VisualBasic.CompilerServices;
using SharpDX;
using SharpDX.DirectWrite;
using Color = System.Drawing.Color;

namespace ZENLELIX.ZenvoTia.DX11.Graphics;

public partial class Graphics : ICloneable, IDisposable
{
    #region DX Texts

    /// <summary>
    /// Adds a text anchored between two points with a fixed size of 10. When the array is full, the
    /// growth step is the larger of DELTAMEMORY * 100 and a tenth of MaxDxTexts, and the step is
    /// written back to MaxDxTexts. For example, with DELTAMEMORY * 100 = 500, MaxDxTexts = 10000
    /// and a fresh one-slot array, the step is 1000 and the new length is 1 + 1000 + 1 = 1002; the
    /// next growth then uses max(500, 100) = 500.
    /// </summary>
    public bool DXAddOneTempTextZenleLixPlant(string inString, double x1, double y1, double z1, double x2, double y2, double z2, int clr, bool isScreen = false)
    {
        DXNumberTempTexts++;
        if (Information.UBound(DXTempTextData, 1) < DXNumberTempTexts)
        {
            var growthStep = DELTAMEMORY * 100;
            if (growthStep < MaxDxTexts / 10.0) growthStep = (int)Math.Round(MaxDxTexts / 10.0);
            MaxDxTexts = growthStep;
            DXTempTextData = (strTextData[])Utils.CopyArray(DXTempTextData, new strTextData[DXNumberTempTexts + MaxDxTexts + 1]);
        }
        DXTempTextData[DXNumberTempTexts].a1 = inString;

        double x1p = 0, y1p = 0, z1p = 0, x2p = 0, y2p = 0, z2p = 0;
        // Screen input is stored as given; world input has both ends projected by
        // TransformRealToScreen, so the stored points are always screen coordinates.
        if (isScreen)
        {
            x1p = x1;
            y1p = y1;
            z1p = z1;
            x2p = x2; 
            y2p = y2; 
            z2p = z2;
        }
        else
        {
            TransformRealToScreen(x1, y1, z1, ref x1p, ref y1p, ref z1p);
            TransformRealToScreen(x2, y2, z2, ref x2p, ref y2p, ref z2p);
        }
        
        // The angle comes from the unprojected inputs, not the screen points, and equals atan2(y2
        // - y1, x2 - x1), in (-pi, pi]. Angles strictly between 90 and 180 degrees get pi added so
        // the text is not upside down; for example, (0,0) to (-1,1) gives 3pi/4, which becomes
        // 7pi/4.
        var Ang1 = -Math.Atan2(y1 - y2, x2 - x1);
        if (Ang1 > Math.PI / 2 & Ang1 < Math.PI)
        {
            Ang1 += Math.PI;
        }

        // A level line running right to left gives atan2(0, negative) = pi, which the strict test
        // above skips, so it is set to 0 here.
        if (x2 < x1 & y2 - y1 == 0) Ang1 = 0;

        // Angles between -180 and -90 degrees (right to left, falling) are turned the same way.
        if (x2 < x1 & y2 - y1 < 0) Ang1 += Math.PI;
        DXTempTextData[DXNumberTempTexts].color = clr;
        DXTempTextData[DXNumberTempTexts].asize = 10f;
        DXTempTextData[DXNumberTempTexts].x1 = x1p;
        DXTempTextData[DXNumberTempTexts].y1 = y1p;
        DXTempTextData[DXNumberTempTexts].z1 = z1p;
        DXTempTextData[DXNumberTempTexts].x2 = x2p;
        DXTempTextData[DXNumberTempTexts].y2 = y2p;
        DXTempTextData[DXNumberTempTexts].z2 = z2p;
        DXTempTextData[DXNumberTempTexts].angle = (float)Ang1;
        return true;
    }

    /// <summary>
    /// Adds a text at one anchor point; the second point is copied from the first. a, b and c start
    /// as the inputs, so screen input is kept unchanged and world input is projected. Angle is
    /// taken in degrees and stored in radians; for example, 90 becomes about 1.5708.
    /// </summary>
    public bool DXAddOneTempText(string inString, double x1, double y1, double z1, double Angle, int clr, bool IsScreen = false)
    {
        DXNumberTempTexts++;
        if (Information.UBound(DXTempTextData, 1) < DXNumberTempTexts)
        {
            var growthStep = DELTAMEMORY * 100;
            if (growthStep < MaxDxTexts / 10.0) growthStep = (int)Math.Round(MaxDxTexts / 10.0);
            MaxDxTexts = growthStep;
            DXTempTextData = (strTextData[])Utils.CopyArray(DXTempTextData, new strTextData[DXNumberTempTexts + MaxDxTexts + 1]);
        }
        DXTempTextData[DXNumberTempTexts].a1 = inString;

        double a,b,c;
        a = x1;
        b = y1;
        c = z1;

        if (!IsScreen)  TransformRealToScreen(x1, y1, z1, ref a, ref b, ref c);
        DXTempTextData[DXNumberTempTexts].color = clr;
        DXTempTextData[DXNumberTempTexts].asize = 10f;
        DXTempTextData[DXNumberTempTexts].x1 = a;
        DXTempTextData[DXNumberTempTexts].y1 = b;
        DXTempTextData[DXNumberTempTexts].z1 = c;
        DXTempTextData[DXNumberTempTexts].x2 = DXTempTextData[DXNumberTempTexts].x1;
        DXTempTextData[DXNumberTempTexts].y2 = DXTempTextData[DXNumberTempTexts].y1;
        DXTempTextData[DXNumberTempTexts].z2 = DXTempTextData[DXNumberTempTexts].z1;
        DXTempTextData[DXNumberTempTexts].angle = (float)(Angle * Math.PI /180);
        return true;
    }
    
    /// <summary>
    /// Adds a legend text of size 13 at x and y as given, with no projection. The z1 argument is
    /// ignored and the depth is replaced by twice ScreenNear / ScreenDepth; for example, 0.1 and
    /// 1000 give 0.0002. Growth follows the temp-text rule and changes the same MaxDxTexts.
    /// </summary>
    public bool DXAddOneLegendText(string inString, double x1, double y1, double z1, double Angle, int clr)
    {
        var retval = false;
        DXNumberLegendTexts++;
        if (Information.UBound(DXLegendTextData, 1) < DXNumberLegendTexts)
        {
            var growthStep = DELTAMEMORY * 100;
            if (growthStep < MaxDxTexts / 10.0) growthStep = (int)Math.Round(MaxDxTexts / 10.0);
            MaxDxTexts = growthStep;
            DXLegendTextData = (strTextData[])Utils.CopyArray(DXLegendTextData, new strTextData[DXNumberLegendTexts + MaxDxTexts + 1]);
        }
        DXLegendTextData[DXNumberLegendTexts].a1 = inString;
        double x1p, y1p, z1p;
        float legendDepth = DXSystem.Configuration.ScreenNear / DXSystem.Configuration.ScreenDepth * 2f;
        x1p = x1;
        y1p = y1;
        z1p = legendDepth;
        DXLegendTextData[DXNumberLegendTexts].color = clr;
        DXLegendTextData[DXNumberLegendTexts].asize = 13f;
        DXLegendTextData[DXNumberLegendTexts].x1 = x1p;
        DXLegendTextData[DXNumberLegendTexts].y1 = y1p;
        DXLegendTextData[DXNumberLegendTexts].z1 = z1p;
        DXLegendTextData[DXNumberLegendTexts].x2 = x1p;
        DXLegendTextData[DXNumberLegendTexts].y2 = y1p;
        DXLegendTextData[DXNumberLegendTexts].z2 = z1p;
        DXLegendTextData[DXNumberLegendTexts].angle = (float)(Angle * Math.PI /180);
        return retval;
    }
    
    #endregion
    #region temp line
    
    /// <summary>
    /// Builds a two-vertex line in world coordinates for InitializeTempLines. Unlike the text
    /// adders, isScreen here means the input is converted from screen to world with
    /// TransformScreenToReal.
    /// </summary>
    public bool DXAddOneTempLine(double x1, double y1, double z1, double x2, double y2, double z2, int clr, bool isScreen)
    {
        var inputs = new Lines.ModelFormat[2];
        Color4 TempColor;
        double x1p = 0, y1p = 0, z1p = 0;
        double x2p = 0, y2p = 0, z2p = 0;
        
        TempColor = ConveryIntegerColor2SharpColor(clr);
        {
            if (isScreen)
            {
                TransformScreenToReal(x1, y1, z1, ref x1p, ref y1p, ref z1p);
                TransformScreenToReal(x2, y2, z2, ref x2p, ref y2p, ref z2p);
                // In OrthoView 3 or 4, each z is capped at camera Z minus 10 * ScreenNear. For
                // example, with camera Z 50 and ScreenNear 0.1 the cap is 49, so a z of 49.5
                // becomes 49.
                if (DXSystem.OrthoView == 4 | DXSystem.OrthoView == 3)
                {
                    if (z1p > this.Camera.GetPosition().Z - 10.0f * DXSystem.Configuration.ScreenNear)
                        z1p = this.Camera.GetPosition().Z - 10.0f * DXSystem.Configuration.ScreenNear;
                    if (z2p > this.Camera.GetPosition().Z - 10.0f * DXSystem.Configuration.ScreenNear)
                        z2p = this.Camera.GetPosition().Z - 10.0f * DXSystem.Configuration.ScreenNear;
                }
            }
            else
            {
                x1p = x1; y1p = y1; z1p = z1; x2p = x2; y2p = y2; z2p = z2;
            }

            // Coordinates are narrowed to float here, and both vertices share one colour.
            inputs[0].x = (float)x1p;
            inputs[0].y = (float)y1p;
            inputs[0].z = (float)z1p;
            inputs[0].clr = TempColor;
            
            inputs[1].x = (float)x2p;
            inputs[1].y = (float)y2p;
            inputs[1].z = (float)z2p;
            inputs[1].clr = TempColor;

            InitializeTempLines(inputs, null);
            return true;
        }
    }

    /// <summary>
    /// Builds one triangle with a single colour for InitializeTempUnShaddedAreas. Screen input is
    /// handled the same way as in DXAddOneTempLine.
    /// </summary>
    public bool DXAddOneTempUnShaddedArea(double x1, double y1, double z1, double x2, double y2, double z2, double x3, double y3, double z3, int clr, bool isScreen)
    {
        var inputs = new UnShaddedAreas.ModelFormat[3];
        Color4 TempColor;
        double x1p = 0, y1p = 0, z1p = 0;
        double x2p = 0, y2p = 0, z2p = 0;
        double x3p = 0, y3p = 0, z3p = 0;
        
        TempColor = ConveryIntegerColor2SharpColor(clr);
        {
            if (isScreen)
            {
                TransformScreenToReal(x1, y1, z1, ref x1p, ref y1p, ref z1p);
                TransformScreenToReal(x2, y2, z2, ref x2p, ref y2p, ref z2p);
                TransformScreenToReal(x3, y3, z3, ref x3p, ref y3p, ref z3p);
                // Each vertex is pulled back from the camera, as in DXAddOneTempLine.
                if (DXSystem.OrthoView == 4 | DXSystem.OrthoView == 3)
                {
                    if (z1p > this.Camera.GetPosition().Z - 10.0f * DXSystem.Configuration.ScreenNear)
                        z1p = this.Camera.GetPosition().Z - 10.0f * DXSystem.Configuration.ScreenNear;
                    if (z2p > this.Camera.GetPosition().Z - 10.0f * DXSystem.Configuration.ScreenNear)
                        z2p = this.Camera.GetPosition().Z - 10.0f * DXSystem.Configuration.ScreenNear;
                    if (z3p > this.Camera.GetPosition().Z - 10.0f * DXSystem.Configuration.ScreenNear)
                        z3p = this.Camera.GetPosition().Z - 10.0f * DXSystem.Configuration.ScreenNear;
                }
            }
            else
            {
                x1p = x1; y1p = y1; z1p = z1; x2p = x2; y2p = y2; z2p = z2; x3p = x3; y3p = y3; z3p = z3;
            }

            inputs[0].x = (float)x1p;
            inputs[0].y = (float)y1p;
            inputs[0].z = (float)z1p;
            inputs[0].clr = TempColor;
            
            inputs[1].x = (float)x2p;
            inputs[1].y = (float)y2p;
            inputs[1].z = (float)z2p;
            inputs[1].clr = TempColor;
            
            inputs[2].x = (float)x3p;
            inputs[2].y = (float)y3p;
            inputs[2].z = (float)z3p;
            inputs[2].clr = TempColor;

            InitializeTempUnShaddedAreas(inputs, null);
            return true;
        }
    }

    /// <summary>
    /// Same as the single-colour overload, but each vertex gets its own converted colour, so the
    /// three colours can blend across the triangle.
    /// </summary>
    public bool DXAddOneTempUnShaddedArea(double x1, double y1, double z1, double x2, double y2, double z2, double x3, double y3, double z3, int clr1, int clr2, int clr3, bool isScreen)
    {
        var inputs = new UnShaddedAreas.ModelFormat[3];
        Color4 TempColor1;
        Color4 TempColor2;
        Color4 TempColor3;
        double x1p = 0, y1p = 0, z1p = 0;
        double x2p = 0, y2p = 0, z2p = 0;
        double x3p = 0, y3p = 0, z3p = 0;
        
        TempColor1 = ConveryIntegerColor2SharpColor(clr1);
        TempColor2 = ConveryIntegerColor2SharpColor(clr2);
        TempColor3 = ConveryIntegerColor2SharpColor(clr3);

        {
            if (isScreen)
            {
                TransformScreenToReal(x1, y1, z1, ref x1p, ref y1p, ref z1p);
                TransformScreenToReal(x2, y2, z2, ref x2p, ref y2p, ref z2p);
                TransformScreenToReal(x3, y3, z3, ref x3p, ref y3p, ref z3p);
                if (DXSystem.OrthoView == 4 | DXSystem.OrthoView == 3)
                {
                    if (z1p > this.Camera.GetPosition().Z - 10.0f * DXSystem.Configuration.ScreenNear)
                        z1p = this.Camera.GetPosition().Z - 10.0f * DXSystem.Configuration.ScreenNear;
                    if (z2p > this.Camera.GetPosition().Z - 10.0f * DXSystem.Configuration.ScreenNear)
                        z2p = this.Camera.GetPosition().Z - 10.0f * DXSystem.Configuration.ScreenNear;
                    if (z3p > this.Camera.GetPosition().Z - 10.0f * DXSystem.Configuration.ScreenNear)
                        z3p = this.Camera.GetPosition().Z - 10.0f * DXSystem.Configuration.ScreenNear;
                }
            }
            else
            {
                x1p = x1; y1p = y1; z1p = z1; x2p = x2; y2p = y2; z2p = z2; x3p = x3; y3p = y3; z3p = z3;
            }

            inputs[0].x = (float)x1p;
            inputs[0].y = (float)y1p;
            inputs[0].z = (float)z1p;
            inputs[0].clr = TempColor1;
            
            inputs[1].x = (float)x2p;
            inputs[1].y = (float)y2p;
            inputs[1].z = (float)z2p;
            inputs[1].clr = TempColor2;
            
            inputs[2].x = (float)x3p;
            inputs[2].y = (float)y3p;
            inputs[2].z = (float)z3p;
            inputs[2].clr = TempColor3;

            InitializeTempUnShaddedAreas(inputs, null);
            return true;
        }
    }
    
    /// <summary>
    /// Stores the raw points, colour, pattern and isScreen flag without any projection or colour
    /// conversion. When full, the array grows by a fixed 1000 slots; for example, count 1 on a
    /// one-slot array gives a new length of 1002.
    /// </summary>
    public bool DXAddOneTempPatternLine(double x1, double y1, double z1, double x2, double y2, double z2, int clr, bool isScreen, int pattern)
    {
        DXNumberTempPatternLines++;
        if (Information.UBound(DXTempPatternLines, 1) < DXNumberTempPatternLines)
            DXTempPatternLines = (DXPatternLine[])Utils.CopyArray(DXTempPatternLines, new DXPatternLine[1000 + DXNumberTempPatternLines + 1]);
        DXTempPatternLines[DXNumberTempPatternLines].x1 = (float)x1;
        DXTempPatternLines[DXNumberTempPatternLines].y1 = (float)y1;
        DXTempPatternLines[DXNumberTempPatternLines].z1 = (float)z1;
        DXTempPatternLines[DXNumberTempPatternLines].x2 = (float)x2;
        DXTempPatternLines[DXNumberTempPatternLines].y2 = (float)y2;
        DXTempPatternLines[DXNumberTempPatternLines].z2 = (float)z2;
        DXTempPatternLines[DXNumberTempPatternLines].clr = clr;
        DXTempPatternLines[DXNumberTempPatternLines].Pattern = pattern;
        DXTempPatternLines[DXNumberTempPatternLines].isScreen = isScreen;
        return true;
    }
    #endregion
    
    #region Color Converter
    
    #region the Lines and Triangle Colors do not follow the standard
    /// <summary>
    /// Converts a packed int colour to a SharpDX Color4 with channels in the range 0..1. For
    /// ZenleLixPlant the int is read as ARGB. Otherwise the low byte is treated as red, so the bytes
    /// are swapped.
    /// </summary>
    public static Color4 ConveryIntegerColor2SharpColor(int clr, int TFactor = 0)
    {
        Color4 ClrRet;
        byte A, r, g, b;
        
        // The byte order depends on the running product name, read through
        // Application.ProductName.
        if(Application.ProductName == "ZenleLixPlant")
        {
            // Color.FromArgb(int) reads the int as 0xAARRGGBB.
            var tClr = Color.FromArgb(clr);
            A = tClr.A;
            r = tClr.R;
            g = tClr.G;
            b = tClr.B;
            ClrRet = new Color4(((float)(r / 255.0)),((float)( g / 255.0)),((float)( b / 255.0)),((float)( A / 255.0)));
        }
        else
        {
            // The channel taken from the low byte goes to Color4 red. For example, 0x000000FF
            // gives red 1 and blue 0; its alpha byte of 0 is then replaced by 1 when TFactor is 0.
            A = GetA(clr); r = GetR(clr);    g = GetG(clr);    b = GetB(clr);
            ClrRet = new Color4(((float)(b / 255.0)),((float)( g / 255.0)),((float)( r / 255.0)),((float)( A / 255.0)));
        }

        // A positive TFactor overrides alpha; for example, 128 gives about 0.502. A TFactor of 0
        // forces opaque, and a negative TFactor keeps the alpha byte from the int.
        if (TFactor > 0) ClrRet.Alpha = (float)(TFactor / 255.0);
        else if (TFactor == 0) ClrRet.Alpha = 1;
        return ClrRet;
    }
    #endregion
    
    #region for the GDI System
        /// <summary>
        /// The mask keeps the result in 0..255, so the checked cast cannot overflow. For example,
        /// 0xFF000000 is negative as an int, and shifting right sign-extends it to -1, but the mask
        /// still yields 255.
        /// </summary>
        private static byte GetA(int argb)
    {
        return checked((byte)(argb >> 24 & 0xFF));
    }

        private static byte GetR(int argb)
    {
        return checked((byte)(argb >> 16 & 0xFF));
    }

        private static byte GetG(int argb)
    {
        return checked((byte)(argb >> 8 & 0xFF));
    }

        private static byte GetB(int argb)
    {
        return checked((byte)(argb & 0xFF));
    }

        /// <summary>
        /// Converts a packed int to a System.Drawing.Color for GDI drawing. For ZenleLixPlant the
        /// int is read as ARGB and Tfactor is ignored. Otherwise the low byte becomes red; a
        /// Tfactor of 0 forces alpha 255, and a zero alpha byte is replaced by Tfactor. For
        /// example, 0x0000FF with Tfactor 255 gives opaque red. Tfactor is passed by ref but never
        /// changed.
        /// </summary>
        internal static Color ConvertIntegerToColor(int InColor, [Optional] [DefaultParameterValue(255)] ref int Tfactor)
    {
        Color retval = new();
        if (Application.ProductName == "ZenleLixPlant")
        {
            retval = Color.FromArgb(InColor);
        }
        else
        {
            var A = GetA(InColor);
            var r = GetR(InColor);
            var g = GetG(InColor);
            var b = GetB(InColor);
            if (Tfactor == 0)
                A = 255;

            // The checked cast throws OverflowException if Tfactor is outside 0..255.
            if (A == 0) A = checked((byte)Tfactor);
            retval = Color.FromArgb(A, b, g, r);
        }

        return retval;
    }
    
    /// <summary>
    /// Reads InColor as ARGB and returns the inverted RGB with alpha forced to 255; for example,
    /// 0xFF102030 gives (239, 223, 207). Any exception is recorded and cleared through ProjectData,
    /// and retval keeps whatever it held when the exception was thrown.
    /// </summary>
    internal Color ConvertIntegerToColorXOR(int InColor, [Optional] [DefaultParameterValue(255)] ref int Tfactor)
    {
        Color retval = new();
        try
        {
            retval = Color.FromArgb(InColor);


            retval = checked(Color.FromArgb(255, 255 - retval.R, 255 - retval.G, 255 - retval.B));
        }
        catch (Exception ex)
        {
            ProjectData.SetProjectError(ex);
            ProjectData.ClearProjectError();
        }

        return retval;
    }
    #endregion
    #endregion

    #region GDI
    

    /// <summary>
    /// Leaves a one-slot array; because adders write from index 1, the next add grows it.
    /// </summary>
    public bool ClearDXGDITextData()
    {
        DXNumberGDITexts = 0;
        DXGDITextData = new strTextData[1];
        return true;
    }
    #endregion
    /// <summary>
    /// Disposes every entry from index 0 to DXNumberTexts before the array is replaced, then resets
    /// the names and selection lists. It also clears the GDI texts.
    /// </summary>
    public bool ClearDXTextData()
    {
        if(DXTextData != null) 
            for (var i = 0; i <= DXNumberTexts; i++)
                DXTextData[i].Dispose();
        DXNumberTexts = 0;
        DXTextData = new strTextData[1];
        DXTextDataNames = new List<string>();
        DXTextDataSelected = new List<bool>();
        ClearDXGDITextData();
        return true;
    }

    public bool ClearDXTempTextData()
    {
        DXNumberTempTexts = 0;
        DXTempTextData = new strTextData[1];

        return true;
    }

    public bool ClearDXLegendTextData()
    {
        DXNumberLegendTexts = 0;
        DXLegendTextData = new strTextData[1];
        return true;
    }
    /// <summary>
    /// Shared GDI+ surface used by all the drawing methods below; it is created lazily by
    /// CreateGraphics.
    /// </summary>
    public global::System.Drawing.Graphics Grap
    {
        get => _Grap;
        set => _Grap = value;
    }

    /// <summary>
    /// Creates Grap only while it is null, on the main picture box or the main form depending on
    /// DXSystem.UsingPictureBox. A local copy is used because a property cannot be passed by ref.
    /// </summary>
    public bool CreateGraphics()
    {
        if ((Grap == null)) 
        {
            if (DXSystem.UsingPictureBox)
                Grap = DXSystem.MainPicture.CreateGraphics();
            else
                Grap = DXSystem.MainForm.CreateGraphics();
            var g = Grap;
            SetGraphicsAttributesForFasterDrawing(ref g);
            Grap = g;
        }
        return true;
    }
    /// <summary>
    /// Both anti-alias branches set SmoothingMode.None, so anti-aliasing is only turned on when
    /// DXSystem.DoMultiSampling is set. Single-bit text rendering is the default here.
    /// </summary>
    bool SetGraphicsAttributesForFasterDrawing(ref global::System.Drawing.Graphics g, bool DoNotUseAntiAlias = false, bool isPrinting = false)
    {
        g.InterpolationMode = global::System.Drawing.Drawing2D.InterpolationMode.Bilinear;
        if (DoNotUseAntiAlias) g.SmoothingMode = global::System.Drawing.Drawing2D.SmoothingMode.None;
        else
            g.SmoothingMode = global::System.Drawing.Drawing2D.SmoothingMode.None;
        if (DXSystem.DoMultiSampling) g.SmoothingMode = global::System.Drawing.Drawing2D.SmoothingMode.AntiAlias;//antialias
        g.PixelOffsetMode = global::System.Drawing.Drawing2D.PixelOffsetMode.None;
        g.CompositingQuality = global::System.Drawing.Drawing2D.CompositingQuality.HighSpeed;//this one has something to do with transparency
        g.TextRenderingHint = global::System.Drawing.Text.TextRenderingHint.SingleBitPerPixel;
        return true;
    }


    /// <summary>
    /// Draws segments from index 1 to the upper bound of x1; index 0 is skipped. y1, x2 and y2 need
    /// at least as many elements as x1. The surface is flushed synchronously once after all
    /// segments are drawn.
    /// </summary>
    public bool DrawLines(float[] x1, float[] y1, float[] x2, float[] y2, int clr, float width)
    {
        CreateGraphics();
        var InColor = clr;
        var retval = false;
        var Tfactor = 255;
        var TC = ConvertIntegerToColor(InColor, ref Tfactor);
        var p1 = new Pen(TC, width);
        var pNum = Information.UBound(x1, 1);
        for (var i = 1; i <= pNum; i++) Grap.DrawLine(p1, x1[i], y1[i], x2[i], y2[i]);
        Grap.Flush(global::System.Drawing.Drawing2D.FlushIntention.Sync);
        return retval;
    }

    public bool DrawLinesAndPoints(float[] x1, float[] y1, float[] x2, float[] y2, bool[] isPoint, int clr, float width)
    {
        CreateGraphics();
        var InColor = clr;
        var retval = false;
        var Tfactor = 255;
        var TC = ConvertIntegerToColor(InColor, ref Tfactor);
        var p1 = new Pen(TC, width);
        // isPoint must cover the same indices as x1, because it chooses a circle or a segment for
        // each index.
        var pNum = Information.UBound(x1, 1);
        for (var i = 1; i <= pNum; i++)
        {
            // Draws a point as a circle of diameter 2 * width centred on the point.
            if(isPoint[i]) Grap.DrawEllipse(p1, x1[i] - width, y1[i] - width, 2 * width, 2 * width);
            else Grap.DrawLine(p1, x1[i], y1[i], x2[i], y2[i]);
        }
        Grap.Flush(global::System.Drawing.Drawing2D.FlushIntention.Sync);
        return retval;
    }

    /// <summary>
    /// Draws one optionally dashed segment without flushing; FlushGraphics does the flush
    /// separately.
    /// </summary>
    public bool DrawOneLine(float x1, float y1, float x2, float y2, int clr, float width, bool isDashed)
    {
        CreateGraphics();
        var InColor = clr;
        var Tfactor = 255;
        var TC = ConvertIntegerToColor(InColor, ref Tfactor);
        var p1 = new Pen(TC, width);
        if(isDashed) p1.DashStyle = global::System.Drawing.Drawing2D.DashStyle.Dash;
        Grap.DrawLine(p1, x1, y1, x2, y2);
        return true;
    }

    /// <summary>
    /// Assumes CreateGraphics has already set Grap.
    /// </summary>
    public bool FlushGraphics()
    {
        Grap.Flush(global::System.Drawing.Drawing2D.FlushIntention.Sync);
        return true;
    }
    /// <summary>
    /// Returns straight away when there are no GDI texts and GDI+ fonts are off. Otherwise it first
    /// draws the main and load texts through RenderingForText_GDI, with no offset and scale 1, when
    /// UseGDIPlusFonts is set. It then draws each GDI text in Arial at its own size, centred on its
    /// projected anchor and rotated by rot degrees, and flushes once.
    /// </summary>
    public bool DrawTextGDIPlus2()
    {
        bool retval;

        if (DXNumberGDITexts == 0 & UseGDIPlusFonts == false) retval = true;
        else
        {
            CreateGraphics();
            if (UseGDIPlusFonts)
            {
                var g = Grap;
                RenderingForText_GDI(ref g, 0f, 0f, 1.0f);
                Grap = g;
            }
            var loopTo3 = DXNumberGDITexts;
            for (var i = 1; i <= loopTo3; i++)
            {
                var packedColor = DXGDITextData[i].color;
                var Tfactor = 255;
                var pColor = ConvertIntegerToColor(packedColor, ref Tfactor);
                var s = DXGDITextData[i].a1;
                var siz = DXGDITextData[i].asize;
                var rot = DXGDITextData[i].rot;
                var x1 = DXGDITextData[i].x1;
                var y1 = DXGDITextData[i].y1;
                var z1 = DXGDITextData[i].z1;
                double x1s = 0, y1s = 0, z1s = 0;
                TransformRealToScreen(x1, y1, z1, ref x1s, ref y1s, ref z1s);


                var f = new global::System.Drawing.Font("Arial", (float)(siz));
                var p = new global::System.Drawing.PointF(0, 0);
                var b = new global::System.Drawing.SolidBrush(pColor);
                var f_format = new global::System.Drawing.StringFormat();
                f_format.Alignment = global::System.Drawing.StringAlignment.Center;
                // After drawing, the rotation and translation are undone, the saved transform is
                // put back, and the final ResetTransform leaves the identity transform for the
                // next entry.
                var originalTransform = Grap.Transform;
                Grap.TranslateTransform((float)x1s, (float)y1s);
                Grap.RotateTransform(rot);
                try
                {
                    Grap.DrawString(s, f, b, p, f_format);
                }
                catch (Exception ex)
                {
                    ProjectData.SetProjectError(ex);
                    ProjectData.ClearProjectError();
                }

                Grap.RotateTransform(-rot);
                Grap.TranslateTransform(global::System.Convert.ToSingle(-1.0 * x1s), global::System.Convert.ToSingle(-1 * y1s));
                Grap.Transform = originalTransform;
                Grap.ResetTransform();
            }

            FlushGraphics();
            retval = true;
        }

        return retval;
    }
    #region DirectX2D Drawing

    /// <summary>
    /// Measures text with DirectWrite in FontName at size 16. The layout box is float.MaxValue
    /// wide, so the text is not wrapped. An empty string returns (0, 0).
    /// </summary>
    public Vector2 MeasureString(string InText)
    {
        var TFactory = new Factory();
        var textFormat = new TextFormat(TFactory, FontName, 16)
        {
            TextAlignment = TextAlignment.Center,
            ParagraphAlignment = ParagraphAlignment.Center
        };
        TextLayout textLayout = null;
        var retval = new Vector2(0f, 0f);
        if (!Operators.CompareString(InText, "", false).Equals(0))
        {
            textLayout = new TextLayout(TFactory, InText, textFormat, float.MaxValue, float.MaxValue);
            retval.X = textLayout.Metrics.Width;
            retval.Y = textLayout.Metrics.Height;
        }
        return retval;
    }
    #endregion

    #region GDI System

    /// <summary>
    /// Draws the main texts and then the load texts onto grap with the same steps. Each font size
    /// is asize * 16 * 0.7 / scaleFactor; for example, asize 10 at scale 1 gives 112.
    /// DrawTextCalculateInsertPoint gives the insert point and an angle in radians from the
    /// alignment and the two points. The stored rot is replaced by that angle in degrees, so pi/2
    /// becomes 90. The insert point is divided by scaleFactor and offset by startX1 and startY1.
    /// </summary>
    private bool RenderingForText_GDI(ref global::System.Drawing.Graphics grap, float startX1, float startY1, float scaleFactor)
    {
        global::System.Drawing.Font font;

        var loopTo = DXNumberTexts;
        for (var n = 1; n <= loopTo; n++)
        {
            var c1 = DXTextData[n].color;
            var Tfactor = 255;
            var c2 = ConvertIntegerToColor(c1, ref Tfactor);
            var a1 = DXTextData[n].a1;
            var asize = DXTextData[n].asize;
            var rot1 = DXTextData[n].rot;
            var x1 = DXTextData[n].x1;
            var y1 = DXTextData[n].y1;
            var z1 = DXTextData[n].z1;
            var x2 = DXTextData[n].x2;
            var y2 = DXTextData[n].y2;
            var z2 = DXTextData[n].z2;
            var halign = DXTextData[n].hAlign;
            var valign = DXTextData[n].vAlign;

            double x0 = 0, y0 = 0, depth = 0, angle = 0;
            font = new global::System.Drawing.Font(FontName, (float)(asize * 16f * 0.7 / scaleFactor));
            DrawTextCalculateInsertPoint(a1, halign, valign, x1, y1, z1, x2, y2, z2, asize, ref x0, ref y0, ref depth, ref angle);

            x0 /= scaleFactor;
            y0 /= scaleFactor;
            rot1 = (float)(angle * 180.0 / Math.PI);


            var p = new global::System.Drawing.PointF(0, 0);
            var b = new global::System.Drawing.SolidBrush(c2);
            var f_format = new global::System.Drawing.StringFormat();
            // This overrides the single-bit hint set by SetGraphicsAttributesForFasterDrawing, and
            // it stays on grap after the method returns.
            grap.TextRenderingHint = global::System.Drawing.Text.TextRenderingHint.AntiAlias;

            //note that the textbox has to be rotated and not the location of the text box.
            grap.TranslateTransform((float)(startX1 + x0), (float)(startY1 + y0));
            grap.RotateTransform(rot1);
            try
            {
                grap.DrawString(a1, font, b, p, f_format);
            }
            catch (Exception ex)
            {
                ProjectData.SetProjectError(ex);
                ProjectData.ClearProjectError();
            }

            // The rotation and translation are undone in reverse order, so grap returns to its
            // earlier transform, apart from float rounding, before the next text.
            grap.RotateTransform(-rot1);
            grap.TranslateTransform(global::System.Convert.ToSingle(-1.0 * (startX1 + x0)), global::System.Convert.ToSingle(-1 * (startY1 + y0)));
        }

        // Load texts follow the same steps, using their own clr, halign and valign fields.
        var loopTo1 = DXNumberLoadTexts;
        for (var n = 1; n <= loopTo1; n++)
        {
            var c1 = DXLoadTexts[n].clr;
            var Tfactor = 255;
            var c2 = ConvertIntegerToColor(c1, ref Tfactor);
            var a1 = DXLoadTexts[n].a1;
            var asize = DXLoadTexts[n].asize;
            var rot1 = DXLoadTexts[n].rot;
            var x1 = DXLoadTexts[n].x1;
            var y1 = DXLoadTexts[n].y1;
            var z1 = DXLoadTexts[n].z1;
            var x2 = DXLoadTexts[n].x2;
            var y2 = DXLoadTexts[n].y2;
            var z2 = DXLoadTexts[n].z2;
            var halign = DXLoadTexts[n].halign;
            var valign = DXLoadTexts[n].valign;

            double x0 = 0, y0 = 0, depth = 0, angle = 0;
            font = new global::System.Drawing.Font(FontName, (float)(asize * 16f * 0.7 / scaleFactor));
            DrawTextCalculateInsertPoint(a1, halign, valign, x1, y1, z1, x2, y2, z2, asize, ref x0, ref y0, ref depth, ref angle);

            x0 /= scaleFactor;
            y0 /= scaleFactor;

            rot1 = (float)(angle * 180.0 / Math.PI);

            var p = new global::System.Drawing.PointF(0, 0);
            var b = new global::System.Drawing.SolidBrush(c2);
            var f_format = new global::System.Drawing.StringFormat();
            grap.TextRenderingHint = global::System.Drawing.Text.TextRenderingHint.AntiAlias;
            grap.TranslateTransform((float)(startX1 + x0), (float)(startY1 + y0));
            grap.RotateTransform(rot1);
            try
            {
                grap.DrawString(a1, font, b, p, f_format);
            }
            catch (Exception ex)
            {
                ProjectData.SetProjectError(ex);
                ProjectData.ClearProjectError();
            }

            grap.RotateTransform(-rot1);
            grap.TranslateTransform(global::System.Convert.ToSingle(-1.0 * (startX1 + x0)), global::System.Convert.ToSingle(-1 * (startY1 + y0)));
        }
        return true;
    }

    #endregion

    
}
