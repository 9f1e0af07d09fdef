' Reads a units block from a header into UnitsData, which holds conversion factors paired with
' their unit labels, and renders that data as an HTML table. ParseHeaderBlockContents first reads
' the whole block text, m_HeaderContents, as one run of fixed-width fields. If that fails, it
' reads the same data again from the line list m_HeaderContentsLines, splitting numbers on white
' space and taking labels one line each. Both readers write straight into UnitsData as they go, so
' a failed attempt can leave some fields filled. ToHTML only reads UnitsData, so it shows whatever
' the last parse left there.
Imports System.Net
Imports ZENLELIX.PropGrid.Logger

Namespace HeaderBlocks

    ''' <summary>
    ''' Version-specific units block. It keeps the base class's storage and constructor arguments
    ''' and supplies its own two-format parse and its own HTML rendering of the factors and labels.
    ''' </summary>
    Public Class cC2HeaderBlock_UnitConversionData_V5
        Inherits cC2HeaderBlock_UnitConversionData

#Region "Constructors"
        ' Hides the base class contructor
        Private Sub New()
            ' Passes a newly constructed cHeaderBlockGenerationData and the Unknown minor version
            ' to the base. Because this constructor is Private, code outside the class has to
            ' supply both values through the public constructor.
            MyBase.New(New Factory.cHeaderBlockGenerationData, Factory.cC2ModelFactory.eC2FileVersionMinor.Unknown)
        End Sub

        Public Sub New(ByVal inBlockGenerationData As Factory.cHeaderBlockGenerationData, ByVal inVersionMinor As Factory.cC2ModelFactory.eC2FileVersionMinor)
            ' Both arguments go to the base constructor unchanged; this class adds no state of its
            ' own.
            MyBase.New(inBlockGenerationData, inVersionMinor)
        End Sub
#End Region


        ''' <summary>
        ''' Parse entry point. The result is True if either format succeeds and False only when both
        ''' fail. inGraphicalLoggingEnabled only controls whether messages are written; both parse
        ''' attempts run regardless of it.
        ''' </summary>
        Friend Overrides Function ParseHeaderBlockContents(Optional ByVal inGraphicalLoggingEnabled As Boolean = True, Optional ByVal inMessageFormat As cLogManager.eStoredFonts = cLogManager.eStoredFonts.using_log_settings) As Boolean
            ' The fixed-width format is tried first. Its Severe failure message stays in the log
            ' even when the white-space fallback later succeeds.
            Dim bParsedSuccessfully As Boolean = ParseHeaderBlockContents_FixedWidth(inGraphicalLoggingEnabled, inMessageFormat)
            If bParsedSuccessfully = False Then
                If inGraphicalLoggingEnabled Then
                    ' Logged at Informational level, so a reader of the log can see the Severe
                    ' message above was followed by a retry rather than a final failure.
                    cLogManager.LogManager.AddMessage("Parsing based on fixed width format failed. Will attempt to parse based on white space separators.", eMessageLevel.Informational, inMessageFormat)
                End If

                ' The fallback reads m_HeaderContentsLines rather than m_HeaderContents. It
                ' overwrites every UnitsData field it reaches, which replaces any values the
                ' failed fixed-width attempt had already stored. If it also fails partway,
                ' UnitsData keeps a mix of values from both attempts.
                bParsedSuccessfully = ParseHeaderBlockContents_WhiteSpaceSeparators(inGraphicalLoggingEnabled, inMessageFormat)
                If bParsedSuccessfully = True Then
                    If inGraphicalLoggingEnabled Then
                        ' Success of the fallback is logged only at Debug level, while the failure
                        ' paths inside each parser log at Severe.
                        cLogManager.LogManager.AddMessage("Parsing based on white space separators succeeded.", eMessageLevel.Debug, inMessageFormat)
                    End If
                End If
            End If

            ' The caller sees one flag and cannot tell which of the two formats produced the data.
            Return bParsedSuccessfully
        End Function

        ''' <summary>
        ''' Reads the block as one run of fixed-width fields. sUnitsData is both the source and the
        ''' output of every read, so the reads must stay in file order. Inserting, removing or
        ''' reordering a read shifts every field after it. The first failing field returns False at
        ''' once, and the later fields keep whatever values they held before.
        ''' </summary>
        Private Function ParseHeaderBlockContents_FixedWidth(Optional ByVal inGraphicalLoggingEnabled As Boolean = True, Optional ByVal inMessageFormat As cLogManager.eStoredFonts = cLogManager.eStoredFonts.using_log_settings) As Boolean
            ' A working copy of the block text. Each read hands back the rest of the string
            ' through its last argument, and this local is reassigned to it, so m_HeaderContents
            ' itself keeps the full text for any later use. Across this method the width arguments
            ' add up to 22 × 13 = 286 for the numeric fields and 150 for the 24 labels.
            Dim sUnitsData As String = m_HeaderContents

            ' Length conversion factor (I12)
            If ReadDouble(sUnitsData, 13, UnitsData.Conversion_Length, sUnitsData) = False Then
                ' Every numeric read passes a width of 13, whatever width the field comment names.
                ' To change a width here, change it only together with the block text it is meant
                ' to read.
                If inGraphicalLoggingEnabled Then cLogManager.LogManager.AddMessage("Unable to read Length Conversion Factor", eMessageLevel.Severe, inMessageFormat)
                ' Returning at once leaves Force onward untouched. ParseHeaderBlockContents then
                ' falls back to the white-space reader.
                Return False
            End If

            ' Force conversion factor (I12)
            If ReadDouble(sUnitsData, 13, UnitsData.Conversion_Force, sUnitsData) = False Then
                If inGraphicalLoggingEnabled Then cLogManager.LogManager.AddMessage("Unable to read Force Conversion Factor", eMessageLevel.Severe, inMessageFormat)
                ' Same pattern as the Length field: log if enabled, then stop with False.
                Return False
            End If

            ' Masss conversion factor (I12)
            If ReadDouble(sUnitsData, 13, UnitsData.Conversion_Mass, sUnitsData) = False Then
                If inGraphicalLoggingEnabled Then cLogManager.LogManager.AddMessage("Unable to read Mass Conversion Factor", eMessageLevel.Severe, inMessageFormat)
                Return False
            End If

            ' Moment input conversion factor (I12)
            If ReadDouble(sUnitsData, 13, UnitsData.Conversion_MomentInput, sUnitsData) = False Then
                If inGraphicalLoggingEnabled Then cLogManager.LogManager.AddMessage("Unable to read Moment Input Conversion Factor", eMessageLevel.Severe, inMessageFormat)
                ' Moment input and moment output are separate factors with separate labels further
                ' down, so swapping these two reads would swap their meanings silently rather than
                ' fail.
                Return False
            End If

            ' Moment output conversion factor (I12)
            If ReadDouble(sUnitsData, 13, UnitsData.Conversion_MomentOutput, sUnitsData) = False Then
                If inGraphicalLoggingEnabled Then cLogManager.LogManager.AddMessage("Unable to read Moment Output Conversion Factor", eMessageLevel.Severe, inMessageFormat)
                Return False
            End If

            ' Stress conversion factor (I12)
            If ReadDouble(sUnitsData, 13, UnitsData.Conversion_Stress, sUnitsData) = False Then
                If inGraphicalLoggingEnabled Then cLogManager.LogManager.AddMessage("Unable to read Stress Conversion Factor", eMessageLevel.Severe, inMessageFormat)
                ' Stress is the sixth numeric field. The white-space reader expects exactly these
                ' first six on its first line.
                Return False
            End If

            ' Temperature conversion factor (I12)
            If ReadDouble(sUnitsData, 13, UnitsData.Conversion_Temperature, sUnitsData) = False Then
                If inGraphicalLoggingEnabled Then cLogManager.LogManager.AddMessage("Unable to read Temperature Conversion Factor", eMessageLevel.Severe, inMessageFormat)
                ' Temperature is the seventh numeric field and the last one before the offset
                ' field.
                Return False
            End If

            'Temperature Offset (Actual C2 Code is F12.0 wouldn't read a double into that)
            Dim sTemperatureOffset As String = ""
            ' The offset is taken as 13 characters of text instead of going through ReadDouble. In
            ' this path, only a False from ReadString itself can stop the parse at this field; the
            ' text's numeric content is handled separately below.
            If ReadString(sUnitsData, 13, sTemperatureOffset, sUnitsData) = False Then
                ' The log calls this field Filler Value 8. It is the eighth numeric field,
                ' numbered 8 as Temperature Offset in ToHTML.
                If inGraphicalLoggingEnabled Then cLogManager.LogManager.AddMessage("Unable to read Filler Value 8", eMessageLevel.Severe, inMessageFormat)
                Return False
            End If

            ' Sets a starting value of 0.0 before parsing. The result of TryParseDouble is not
            ' checked, so an unreadable offset, a blank one included, gives 0.0 and does not stop
            ' the parse.
            UnitsData.Conversion_TemperatureOffset = 0.0
            cHelper.TryParseDouble(sTemperatureOffset, UnitsData.Conversion_TemperatureOffset)


            ' Pressure conversion factor (I12)
            If ReadDouble(sUnitsData, 13, UnitsData.Conversion_Pressure, sUnitsData) = False Then
                If inGraphicalLoggingEnabled Then cLogManager.LogManager.AddMessage("Unable to read Pressure Conversion Factor", eMessageLevel.Severe, inMessageFormat)
                ' Reading resumes with the ninth numeric field right after the 13 characters taken
                ' by the offset. A different offset width would shift Pressure and every field
                ' after it.
                Return False
            End If

            ' Youngs modulus conversion factor (I12)
            If ReadDouble(sUnitsData, 13, UnitsData.Conversion_YoungsModulus, sUnitsData) = False Then
                If inGraphicalLoggingEnabled Then cLogManager.LogManager.AddMessage("Unable to read Young's Modulus Conversion Factor", eMessageLevel.Severe, inMessageFormat)
                Return False
            End If

            ' Pipe Density conversion factor (I12)
            If ReadDouble(sUnitsData, 13, UnitsData.Conversion_PipeDensity, sUnitsData) = False Then
                If inGraphicalLoggingEnabled Then cLogManager.LogManager.AddMessage("Unable to read Pipe Density Conversion Factor", eMessageLevel.Severe, inMessageFormat)
                Return False
            End If

            ' Insulation Density conversion factor (I12)
            If ReadDouble(sUnitsData, 13, UnitsData.Conversion_InsulationDensity, sUnitsData) = False Then
                If inGraphicalLoggingEnabled Then cLogManager.LogManager.AddMessage("Unable to read Insulation Density Conversion Factor", eMessageLevel.Severe, inMessageFormat)
                ' Insulation density follows pipe density here and in the white-space reader's
                ' second line; keep the two readers in the same order.
                Return False
            End If

            ' Fluid Density conversion factor (I12)
            If ReadDouble(sUnitsData, 13, UnitsData.Conversion_FluidDensity, sUnitsData) = False Then
                If inGraphicalLoggingEnabled Then cLogManager.LogManager.AddMessage("Unable to read Fluid Density Conversion Factor", eMessageLevel.Severe, inMessageFormat)
                Return False
            End If

            ' Translational Stiff conversion factor (I12)
            If ReadDouble(sUnitsData, 13, UnitsData.Conversion_TranslationalStiffness, sUnitsData) = False Then
                If inGraphicalLoggingEnabled Then cLogManager.LogManager.AddMessage("Unable to read Translational Stiffness Conversion Factor", eMessageLevel.Severe, inMessageFormat)
                ' Translational stiffness opens the third group of six in the white-space layout,
                ' though in this layout it simply continues the same run of text.
                Return False
            End If

            ' Rotational Stiff conversion factor (I12)
            If ReadDouble(sUnitsData, 13, UnitsData.Conversion_RotationalStiffness, sUnitsData) = False Then
                If inGraphicalLoggingEnabled Then cLogManager.LogManager.AddMessage("Unable to read Rotational Stiffness Conversion Factor", eMessageLevel.Severe, inMessageFormat)
                Return False
            End If

            ' Uniform Load conversion factor (I12)
            If ReadDouble(sUnitsData, 13, UnitsData.Conversion_UniformLoad, sUnitsData) = False Then
                If inGraphicalLoggingEnabled Then cLogManager.LogManager.AddMessage("Unable to read Uniform Load Conversion Factor", eMessageLevel.Severe, inMessageFormat)
                Return False
            End If

            ' G Load conversion factor (I12)
            If ReadDouble(sUnitsData, 13, UnitsData.Conversion_GLoad, sUnitsData) = False Then
                If inGraphicalLoggingEnabled Then cLogManager.LogManager.AddMessage("Unable to read G Load Load Conversion Factor", eMessageLevel.Severe, inMessageFormat)
                ' The log text here says "G Load Load"; the field read is Conversion_GLoad.
                Return False
            End If

            ' Wind Load conversion factor (I12)
            If ReadDouble(sUnitsData, 13, UnitsData.Conversion_WindLoad, sUnitsData) = False Then
                If inGraphicalLoggingEnabled Then cLogManager.LogManager.AddMessage("Unable to read Wind Load Conversion Factor", eMessageLevel.Severe, inMessageFormat)
                Return False
            End If

            ' Elevation conversion factor (I12)
            If ReadDouble(sUnitsData, 13, UnitsData.Conversion_Elevation, sUnitsData) = False Then
                If inGraphicalLoggingEnabled Then cLogManager.LogManager.AddMessage("Unable to read Elevation Conversion Factor", eMessageLevel.Severe, inMessageFormat)
                ' Elevation begins the final group of four numeric fields, matching the four-token
                ' fourth line of the white-space layout.
                Return False
            End If

            ' Compound Length conversion factor (I12)
            If ReadDouble(sUnitsData, 13, UnitsData.Conversion_CompoundLength, sUnitsData) = False Then
                If inGraphicalLoggingEnabled Then cLogManager.LogManager.AddMessage("Unable to read Compound Length Conversion Factor", eMessageLevel.Severe, inMessageFormat)
                Return False
            End If

            ' Diameter conversion factor (I12)
            If ReadDouble(sUnitsData, 13, UnitsData.Conversion_Diameter, sUnitsData) = False Then
                If inGraphicalLoggingEnabled Then cLogManager.LogManager.AddMessage("Unable to read Diameter Conversion Factor", eMessageLevel.Severe, inMessageFormat)
                Return False
            End If

            ' Wall Thickness conversion factor (I12)
            If ReadDouble(sUnitsData, 13, UnitsData.Conversion_WallThickness, sUnitsData) = False Then
                If inGraphicalLoggingEnabled Then cLogManager.LogManager.AddMessage("Unable to read Wall Thickness Conversion Factor", eMessageLevel.Severe, inMessageFormat)
                ' Wall thickness is the 22nd and last numeric field. After it, sUnitsData should
                ' start at the first label.
                Return False
            End If

            ' Units Name Label (A15)
            If ReadString(sUnitsData, 15, UnitsData.Label_UnitsName, sUnitsData) = False Then
                ' The units name label is the widest label at 15 characters, and it has no
                ' conversion factor of its own.
                If inGraphicalLoggingEnabled Then cLogManager.LogManager.AddMessage("Unable to read Units Name Label", eMessageLevel.Severe, inMessageFormat)
                Return False
            End If

            ' Nominal Diameters Allowed Label (A3)
            If ReadString(sUnitsData, 3, UnitsData.Label_NominalDiametersAllowed, sUnitsData) = False Then
                ' The nominal-diameters label is read as 3 characters of text. Nothing here checks
                ' its content; ToHTML just shows it.
                If inGraphicalLoggingEnabled Then cLogManager.LogManager.AddMessage("Unable to read Nominal Diameters Allowed Label", eMessageLevel.Severe, inMessageFormat)
                Return False
            End If

            ' Length Label (A3)
            If ReadString(sUnitsData, 3, UnitsData.Label_Length, sUnitsData) = False Then
                If inGraphicalLoggingEnabled Then cLogManager.LogManager.AddMessage("Unable to read Length Label", eMessageLevel.Severe, inMessageFormat)
                Return False
            End If

            ' Force Label (A3)
            If ReadString(sUnitsData, 3, UnitsData.Label_Force, sUnitsData) = False Then
                If inGraphicalLoggingEnabled Then cLogManager.LogManager.AddMessage("Unable to read Force Label", eMessageLevel.Severe, inMessageFormat)
                Return False
            End If

            ' Mass (A3)
            If ReadString(sUnitsData, 3, UnitsData.Label_Mass, sUnitsData) = False Then
                If inGraphicalLoggingEnabled Then cLogManager.LogManager.AddMessage("Unable to read Mass Label", eMessageLevel.Severe, inMessageFormat)
                Return False
            End If

            ' Moment Input Label (A6)
            If ReadString(sUnitsData, 6, UnitsData.Label_MomentInput, sUnitsData) = False Then
                ' The moment labels are 6 characters each, wider than the 3-character labels
                ' around them.
                If inGraphicalLoggingEnabled Then cLogManager.LogManager.AddMessage("Unable to read Moment Input Label", eMessageLevel.Severe, inMessageFormat)
                Return False
            End If

            ' Moment Output Label (A6)
            If ReadString(sUnitsData, 6, UnitsData.Label_MomentOutput, sUnitsData) = False Then
                If inGraphicalLoggingEnabled Then cLogManager.LogManager.AddMessage("Unable to read Moment Output Label", eMessageLevel.Severe, inMessageFormat)
                Return False
            End If

            ' Stress Label (A10)
            If ReadString(sUnitsData, 10, UnitsData.Label_Stress, sUnitsData) = False Then
                If inGraphicalLoggingEnabled Then cLogManager.LogManager.AddMessage("Unable to read Stress Label", eMessageLevel.Severe, inMessageFormat)
                Return False
            End If

            ' Temperature Label
            If ReadString(sUnitsData, 1, UnitsData.Label_Temperature, sUnitsData) = False Then
                ' The temperature label is read with a width of only 1 character, so anything
                ' longer in the data would spill into the next label.
                If inGraphicalLoggingEnabled Then cLogManager.LogManager.AddMessage("Unable to read Temperature Label", eMessageLevel.Severe, inMessageFormat)
                Return False
            End If

            'FillerLabel8 (A1)
            If ReadString(sUnitsData, 1, UnitsData.Label_TemperatureOffset, sUnitsData) = False Then
                ' Logged as Filler Label 8. It fills Label_TemperatureOffset, the eighth label
                ' counting from Length, to pair with the eighth numeric field.
                If inGraphicalLoggingEnabled Then cLogManager.LogManager.AddMessage("Unable to read Filler Label 8", eMessageLevel.Severe, inMessageFormat)
                Return False
            End If

            ' Pressure Label (A10)
            If ReadString(sUnitsData, 10, UnitsData.Label_Pressure, sUnitsData) = False Then
                ' Pressure through fluid density are five consecutive 10-character labels, 50
                ' characters in all.
                If inGraphicalLoggingEnabled Then cLogManager.LogManager.AddMessage("Unable to read Pressure Label", eMessageLevel.Severe, inMessageFormat)
                Return False
            End If

            ' Young's Modulus Label (A10)
            If ReadString(sUnitsData, 10, UnitsData.Label_YoungsModulus, sUnitsData) = False Then
                If inGraphicalLoggingEnabled Then cLogManager.LogManager.AddMessage("Unable to read Young's Modulus Label", eMessageLevel.Severe, inMessageFormat)
                Return False
            End If

            ' Pipe Density Label (A10)
            If ReadString(sUnitsData, 10, UnitsData.Label_PipeDensity, sUnitsData) = False Then
                If inGraphicalLoggingEnabled Then cLogManager.LogManager.AddMessage("Unable to read Pipe Density Label", eMessageLevel.Severe, inMessageFormat)
                Return False
            End If

            ' Insulation Density Label (A10)
            If ReadString(sUnitsData, 10, UnitsData.Label_InsulationDensity, sUnitsData) = False Then
                If inGraphicalLoggingEnabled Then cLogManager.LogManager.AddMessage("Unable to read Insulation Density Label", eMessageLevel.Severe, inMessageFormat)
                Return False
            End If

            ' Fluid Density Label (A10)
            If ReadString(sUnitsData, 10, UnitsData.Label_FluidDensity, sUnitsData) = False Then
                If inGraphicalLoggingEnabled Then cLogManager.LogManager.AddMessage("Unable to read Fluid Density Label", eMessageLevel.Severe, inMessageFormat)
                Return False
            End If

            ' Translational Stiffness Label (A7)
            If ReadString(sUnitsData, 7, UnitsData.Label_TranslationalStiffness, sUnitsData) = False Then
                ' Translational stiffness and uniform load labels are 7 characters each, while
                ' rotational stiffness between them is 10.
                If inGraphicalLoggingEnabled Then cLogManager.LogManager.AddMessage("Unable to read Translational Stiffness Label", eMessageLevel.Severe, inMessageFormat)
                Return False
            End If

            ' Rotational Stiffness Label (A10)
            If ReadString(sUnitsData, 10, UnitsData.Label_RotationalStiffness, sUnitsData) = False Then
                If inGraphicalLoggingEnabled Then cLogManager.LogManager.AddMessage("Unable to read Rotational Stiffness Label", eMessageLevel.Severe, inMessageFormat)
                Return False
            End If

            ' Uniform Load Label (A7)
            If ReadString(sUnitsData, 7, UnitsData.Label_UniformLoad, sUnitsData) = False Then
                If inGraphicalLoggingEnabled Then cLogManager.LogManager.AddMessage("Unable to read Uniform Load Label", eMessageLevel.Severe, inMessageFormat)
                Return False
            End If

            ' G Load Label (A3)
            If ReadString(sUnitsData, 3, UnitsData.Label_GLoad, sUnitsData) = False Then
                ' The G load label is 3 characters wide, though its log message calls it the
                ' Gravitational Load Label.
                If inGraphicalLoggingEnabled Then cLogManager.LogManager.AddMessage("Unable to read Gravitational Load Label", eMessageLevel.Severe, inMessageFormat)
                Return False
            End If

            ' Wind Load Label (A10)
            If ReadString(sUnitsData, 10, UnitsData.Label_WindLoad, sUnitsData) = False Then
                If inGraphicalLoggingEnabled Then cLogManager.LogManager.AddMessage("Unable to read Wind Load Label", eMessageLevel.Severe, inMessageFormat)
                Return False
            End If

            ' Elevation  Label (A3)
            If ReadString(sUnitsData, 3, UnitsData.Label_Elevation, sUnitsData) = False Then
                If inGraphicalLoggingEnabled Then cLogManager.LogManager.AddMessage("Unable to read Elevation Label", eMessageLevel.Severe, inMessageFormat)
                Return False
            End If

            ' Compound Length Label (A3)
            If ReadString(sUnitsData, 3, UnitsData.Label_CompoundLength, sUnitsData) = False Then
                If inGraphicalLoggingEnabled Then cLogManager.LogManager.AddMessage("Unable to read Compound Length Label", eMessageLevel.Severe, inMessageFormat)
                Return False
            End If

            ' Diameter Label (A3)
            If ReadString(sUnitsData, 3, UnitsData.Label_Diameter, sUnitsData) = False Then
                If inGraphicalLoggingEnabled Then cLogManager.LogManager.AddMessage("Unable to read Diameter Label", eMessageLevel.Severe, inMessageFormat)
                Return False
            End If

            ' Wall Thickness Label (A3)
            If ReadString(sUnitsData, 3, UnitsData.Label_WallThickness, sUnitsData) = False Then
                ' Wall thickness is the 24th and last label. Any text left in sUnitsData after it
                ' is ignored.
                If inGraphicalLoggingEnabled Then cLogManager.LogManager.AddMessage("Unable to read Wall Thickness Label", eMessageLevel.Severe, inMessageFormat)
                Return False
            End If

            ' Reached only after all 46 reads (22 numeric and 24 text) return True. The offset
            ' field, unlike the others, can be unreadable as a number and still reach here, as
            ' 0.0.
            Return True
        End Function

        Private Function ParseHeaderBlockContents_WhiteSpaceSeparators(Optional ByVal inGraphicalLoggingEnabled As Boolean = True, Optional ByVal inMessageFormat As cLogManager.eStoredFonts = cLogManager.eStoredFonts.using_log_settings) As Boolean
            ' Temp array for get string sections
            Dim sRawData As List(Of String)

            ' Length conversion factor (I12)
            sRawData = m_HeaderContentsLines(0).Split().ToList()
            ' Split() with no arguments breaks on every white-space character and leaves empty
            ' entries for runs of spaces. For example, "  1.0   2.0" splits into "", "", "1.0",
            ' "", "", "2.0", and RemoveAll leaves just "1.0" and "2.0".
            sRawData.RemoveAll(Function(x) x = "")

            ' The count must be exactly 6. A missing value or a seventh token both reject the line
            ' before any value is stored from it.
            If sRawData.Count <> 6 Then
                If inGraphicalLoggingEnabled Then cLogManager.LogManager.AddMessage("Unable to parse 1st line of conversion factors.", eMessageLevel.Severe, inMessageFormat)
                Return False
            End If

            ' Token position decides the field. Token 0 is length, and tokens 1 to 5 follow in the
            ' same order as the fixed-width numeric fields.
            If cHelper.TryParseDouble(sRawData(0), UnitsData.Conversion_Length) = False Then
                If inGraphicalLoggingEnabled Then cLogManager.LogManager.AddMessage("Unable to read Length Conversion Factor", eMessageLevel.Severe, inMessageFormat)
                Return False
            End If

            If cHelper.TryParseDouble(sRawData(1), UnitsData.Conversion_Force) = False Then
                If inGraphicalLoggingEnabled Then cLogManager.LogManager.AddMessage("Unable to read Force Conversion Factor", eMessageLevel.Severe, inMessageFormat)
                Return False
            End If

            If cHelper.TryParseDouble(sRawData(2), UnitsData.Conversion_Mass) = False Then
                If inGraphicalLoggingEnabled Then cLogManager.LogManager.AddMessage("Unable to read Mass Conversion Factor", eMessageLevel.Severe, inMessageFormat)
                Return False
            End If

            If cHelper.TryParseDouble(sRawData(3), UnitsData.Conversion_MomentInput) = False Then
                If inGraphicalLoggingEnabled Then cLogManager.LogManager.AddMessage("Unable to read Moment Input Conversion Factor", eMessageLevel.Severe, inMessageFormat)
                Return False
            End If

            If cHelper.TryParseDouble(sRawData(4), UnitsData.Conversion_MomentOutput) = False Then
                If inGraphicalLoggingEnabled Then cLogManager.LogManager.AddMessage("Unable to read Moment Output Conversion Factor", eMessageLevel.Severe, inMessageFormat)
                Return False
            End If

            If cHelper.TryParseDouble(sRawData(5), UnitsData.Conversion_Stress) = False Then
                If inGraphicalLoggingEnabled Then cLogManager.LogManager.AddMessage("Unable to read Stress Conversion Factor", eMessageLevel.Severe, inMessageFormat)
                Return False
            End If

            'Now Do The 2nd Line
            sRawData = m_HeaderContentsLines(1).Split().ToList()
            sRawData.RemoveAll(Function(x) x = "")
            If sRawData.Count <> 6 Then
                If inGraphicalLoggingEnabled Then cLogManager.LogManager.AddMessage("Unable to parse 2nd line of conversion factors.", eMessageLevel.Severe, inMessageFormat)
                Return False
            End If

            If cHelper.TryParseDouble(sRawData(0), UnitsData.Conversion_Temperature) = False Then
                If inGraphicalLoggingEnabled Then cLogManager.LogManager.AddMessage("Unable to read Temperature Conversion Factor", eMessageLevel.Severe, inMessageFormat)
                Return False
            End If
            ' Unlike the fixed-width path, an unreadable offset here fails the whole parse instead
            ' of becoming 0.0.
            If cHelper.TryParseDouble(sRawData(1), UnitsData.Conversion_TemperatureOffset) = False Then
                If inGraphicalLoggingEnabled Then cLogManager.LogManager.AddMessage("Unable to read Temperature Offset Value Used For Temperature Conversion", eMessageLevel.Severe, inMessageFormat)
                Return False
            End If

            If cHelper.TryParseDouble(sRawData(2), UnitsData.Conversion_Pressure) = False Then
                If inGraphicalLoggingEnabled Then cLogManager.LogManager.AddMessage("Unable to read Pressure Conversion Factor", eMessageLevel.Severe, inMessageFormat)
                Return False
            End If

            If cHelper.TryParseDouble(sRawData(3), UnitsData.Conversion_YoungsModulus) = False Then
                If inGraphicalLoggingEnabled Then cLogManager.LogManager.AddMessage("Unable to read Young's Modulus Conversion Factor", eMessageLevel.Severe, inMessageFormat)
                Return False
            End If

            If cHelper.TryParseDouble(sRawData(4), UnitsData.Conversion_PipeDensity) = False Then
                If inGraphicalLoggingEnabled Then cLogManager.LogManager.AddMessage("Unable to read Pipe Density Conversion Factor", eMessageLevel.Severe, inMessageFormat)
                Return False
            End If

            If cHelper.TryParseDouble(sRawData(5), UnitsData.Conversion_InsulationDensity) = False Then
                If inGraphicalLoggingEnabled Then cLogManager.LogManager.AddMessage("Unable to read Insulation Density Conversion Factor", eMessageLevel.Severe, inMessageFormat)
                Return False
            End If

            'Now Do The 3rd Line
            sRawData = m_HeaderContentsLines(2).Split().ToList()
            sRawData.RemoveAll(Function(x) x = "")
            ' The third line holds fluid density, translational and rotational stiffness, uniform
            ' load, G load and wind load.
            If sRawData.Count <> 6 Then
                If inGraphicalLoggingEnabled Then cLogManager.LogManager.AddMessage("Unable to parse 3rd line of conversion factors.", eMessageLevel.Severe, inMessageFormat)
                Return False
            End If

            If cHelper.TryParseDouble(sRawData(0), UnitsData.Conversion_FluidDensity) = False Then
                If inGraphicalLoggingEnabled Then cLogManager.LogManager.AddMessage("Unable to read Fluid Density Conversion Factor", eMessageLevel.Severe, inMessageFormat)
                Return False
            End If
            If cHelper.TryParseDouble(sRawData(1), UnitsData.Conversion_TranslationalStiffness) = False Then
                If inGraphicalLoggingEnabled Then cLogManager.LogManager.AddMessage("Unable to read Translational Stiffness Conversion Factor", eMessageLevel.Severe, inMessageFormat)
                Return False
            End If
            If cHelper.TryParseDouble(sRawData(2), UnitsData.Conversion_RotationalStiffness) = False Then
                If inGraphicalLoggingEnabled Then cLogManager.LogManager.AddMessage("Unable to read Rotational Stiffness Conversion  Factor", eMessageLevel.Severe, inMessageFormat)
                Return False
            End If
            If cHelper.TryParseDouble(sRawData(3), UnitsData.Conversion_UniformLoad) = False Then
                If inGraphicalLoggingEnabled Then cLogManager.LogManager.AddMessage("Unable to read Uniform Load Conversion Factor", eMessageLevel.Severe, inMessageFormat)
                Return False
            End If
            If cHelper.TryParseDouble(sRawData(4), UnitsData.Conversion_GLoad) = False Then
                If inGraphicalLoggingEnabled Then cLogManager.LogManager.AddMessage("Unable to read G Load Conversion Factor", eMessageLevel.Severe, inMessageFormat)
                Return False
            End If
            If cHelper.TryParseDouble(sRawData(5), UnitsData.Conversion_WindLoad) = False Then
                If inGraphicalLoggingEnabled Then cLogManager.LogManager.AddMessage("Unable to read Wind Load Conversion Factor", eMessageLevel.Severe, inMessageFormat)
                Return False
            End If

            'Now Do The 4th Line
            sRawData = m_HeaderContentsLines(3).Split().ToList()
            sRawData.RemoveAll(Function(x) x = "")
            ' The fourth line must have exactly 4 tokens: elevation, compound length, diameter and
            ' wall thickness.
            If sRawData.Count <> 4 Then
                If inGraphicalLoggingEnabled Then cLogManager.LogManager.AddMessage("Unable to parse 4th line of conversion factors.", eMessageLevel.Severe, inMessageFormat)
                Return False
            End If

            If cHelper.TryParseDouble(sRawData(0), UnitsData.Conversion_Elevation) = False Then
                If inGraphicalLoggingEnabled Then cLogManager.LogManager.AddMessage("Unable to read Elevation Conversion Factor", eMessageLevel.Severe, inMessageFormat)
                Return False
            End If

            If cHelper.TryParseDouble(sRawData(1), UnitsData.Conversion_CompoundLength) = False Then
                If inGraphicalLoggingEnabled Then cLogManager.LogManager.AddMessage("Unable to read Compound Length Conversion Factor", eMessageLevel.Severe, inMessageFormat)
                Return False
            End If

            If cHelper.TryParseDouble(sRawData(2), UnitsData.Conversion_Diameter) = False Then
                If inGraphicalLoggingEnabled Then cLogManager.LogManager.AddMessage("Unable to read Diameter Conversion Factor", eMessageLevel.Severe, inMessageFormat)
                Return False
            End If

            If cHelper.TryParseDouble(sRawData(3), UnitsData.Conversion_WallThickness) = False Then
                If inGraphicalLoggingEnabled Then cLogManager.LogManager.AddMessage("Unable to read Wall Thickness Conversion Factor", eMessageLevel.Severe, inMessageFormat)
                Return False
            End If

            'Now Do The Labels
            UnitsData.Label_UnitsName = m_HeaderContentsLines(4).Trim()
            ' Each label comes from its own line, trimmed only at the ends, so spaces inside a
            ' label such as a units name survive. The numeric lines, by contrast, are split on
            ' every space. Label order matches the fixed-width label reads.
            UnitsData.Label_NominalDiametersAllowed = m_HeaderContentsLines(5).Trim()
            UnitsData.Label_Length = m_HeaderContentsLines(6).Trim()
            UnitsData.Label_Force = m_HeaderContentsLines(7).Trim()
            UnitsData.Label_Mass = m_HeaderContentsLines(8).Trim()
            UnitsData.Label_MomentInput = m_HeaderContentsLines(9).Trim()
            UnitsData.Label_MomentOutput = m_HeaderContentsLines(10).Trim()
            UnitsData.Label_Stress = m_HeaderContentsLines(11).Trim()
            ' The temperature label here can be any length, while the fixed-width path limits it
            ' to one character.
            UnitsData.Label_Temperature = m_HeaderContentsLines(12).Trim()
            ' Index 13 supplies the label paired with the temperature offset, the eighth label
            ' counting from Length.
            UnitsData.Label_TemperatureOffset = m_HeaderContentsLines(13).Trim()
            UnitsData.Label_Pressure = m_HeaderContentsLines(14).Trim()
            UnitsData.Label_YoungsModulus = m_HeaderContentsLines(15).Trim()
            UnitsData.Label_PipeDensity = m_HeaderContentsLines(16).Trim()
            UnitsData.Label_InsulationDensity = m_HeaderContentsLines(17).Trim()
            UnitsData.Label_FluidDensity = m_HeaderContentsLines(18).Trim()
            UnitsData.Label_TranslationalStiffness = m_HeaderContentsLines(19).Trim()
            UnitsData.Label_RotationalStiffness = m_HeaderContentsLines(20).Trim()
            UnitsData.Label_UniformLoad = m_HeaderContentsLines(21).Trim()
            UnitsData.Label_GLoad = m_HeaderContentsLines(22).Trim()
            UnitsData.Label_WindLoad = m_HeaderContentsLines(23).Trim()
            UnitsData.Label_Elevation = m_HeaderContentsLines(24).Trim()
            UnitsData.Label_CompoundLength = m_HeaderContentsLines(25).Trim()
            UnitsData.Label_Diameter = m_HeaderContentsLines(26).Trim()
            ' Wall thickness label is at index 27, so this path needs at least 28 lines in
            ' m_HeaderContentsLines to get past this point.
            UnitsData.Label_WallThickness = m_HeaderContentsLines(27).Trim()

            ' Only the 22 numeric parses can return False in this method. The label assignments
            ' have no failure check.
            Return True
        End Function

#Region "HTML"
        ''' <summary>
        ''' Builds a heading plus one table: two label-only rows for the units name and nominal
        ''' diameters, followed by numbered rows that each show a conversion factor next to its
        ''' label. It reads UnitsData as it stands, so calling it before a successful parse shows
        ''' default or partly filled values.
        ''' </summary>
        Public Overrides Function ToHTML() As String
            ' Labels go through WebUtility.HtmlEncode, so a label such as in&lb appears as text,
            ' written in&amp;lb. Factors go straight into String.Format, which formats them with
            ' the current culture, so 25.4 appears as 25,4 under a comma-decimal culture. The
            ' data-sort values -2 and -1 put the two label-only rows ahead of the numbered rows
            ' when sorted on that attribute. Pipe Density and Insulation Density both carry 11.
            Dim sData As String = String.Concat(
                "<h1 id=""block_units"">#$ UNITS</h1>",
                "<table id=""table_units"" class=""ceasar"">",
                "<thead><tr>",
                "<th>Parameter (Units Types)</th><th>Conversion Factor</th><th>Label</th>",
                "</tr></thead>",
                "<tbody>",
                String.Format("<tr><td data-sort=""-2"">Units Name</td><td></td><td>{0}</td></tr>", WebUtility.HtmlEncode(UnitsData.Label_UnitsName)),
                String.Format("<tr><td data-sort=""-1"">Nominal Diameters Allowed</td><td></td><td>{0}</td></tr>", WebUtility.HtmlEncode(UnitsData.Label_NominalDiametersAllowed)),
                String.Format("<tr><td data-sort=""1"">1. Length</td><td>{0}</td><td>{1}</td></tr>", UnitsData.Conversion_Length, WebUtility.HtmlEncode(UnitsData.Label_Length)),
                String.Format("<tr><td data-sort=""2"">2. Force</td><td>{0}</td><td>{1}</td></tr>", UnitsData.Conversion_Force, WebUtility.HtmlEncode(UnitsData.Label_Force)),
                String.Format("<tr><td data-sort=""3"">3. Mass</td><td>{0}</td><td>{1}</td></tr>", UnitsData.Conversion_Mass, WebUtility.HtmlEncode(UnitsData.Label_Mass)),
                String.Format("<tr><td data-sort=""4"">4. Moment Input</td><td>{0}</td><td>{1}</td></tr>", UnitsData.Conversion_MomentInput, WebUtility.HtmlEncode(UnitsData.Label_MomentInput)),
                String.Format("<tr><td data-sort=""5"">5. Moment Output</td><td>{0}</td><td>{1}</td></tr>", UnitsData.Conversion_MomentOutput, WebUtility.HtmlEncode(UnitsData.Label_MomentOutput)),
                String.Format("<tr><td data-sort=""6"">6. Stress</td><td>{0}</td><td>{1}</td></tr>", UnitsData.Conversion_Stress, WebUtility.HtmlEncode(UnitsData.Label_Stress)),
                String.Format("<tr><td data-sort=""7"">7. Temperature</td><td>{0}</td><td>{1}</td></tr>", UnitsData.Conversion_Temperature, WebUtility.HtmlEncode(UnitsData.Label_Temperature)),
                String.Format("<tr><td data-sort=""8"">8. Temperature Offset</td><td>{0}</td><td>{1}</td></tr>", UnitsData.Conversion_TemperatureOffset, WebUtility.HtmlEncode(UnitsData.Label_TemperatureOffset)),
                String.Format("<tr><td data-sort=""9"">9. Pressure</td><td>{0}</td><td>{1}</td></tr>", UnitsData.Conversion_Pressure, WebUtility.HtmlEncode(UnitsData.Label_Pressure)),
                String.Format("<tr><td data-sort=""10"">10. Young's Modulus</td><td>{0}</td><td>{1}</td></tr>", UnitsData.Conversion_YoungsModulus, WebUtility.HtmlEncode(UnitsData.Label_YoungsModulus)),
                String.Format("<tr><td data-sort=""11"">11. Pipe Density</td><td>{0}</td><td>{1}</td></tr>", UnitsData.Conversion_PipeDensity, WebUtility.HtmlEncode(UnitsData.Label_PipeDensity)),
                String.Format("<tr><td data-sort=""11"">11. Insulation Density</td><td>{0}</td><td>{1}</td></tr>", UnitsData.Conversion_InsulationDensity, WebUtility.HtmlEncode(UnitsData.Label_InsulationDensity)),
                String.Format("<tr><td data-sort=""12"">12. Fluid Density</td><td>{0}</td><td>{1}</td></tr>", UnitsData.Conversion_FluidDensity, WebUtility.HtmlEncode(UnitsData.Label_FluidDensity)),
                String.Format("<tr><td data-sort=""13"">13. Translational Stiffness</td><td>{0}</td><td>{1}</td></tr>", UnitsData.Conversion_TranslationalStiffness, WebUtility.HtmlEncode(UnitsData.Label_TranslationalStiffness)),
                String.Format("<tr><td data-sort=""14"">14. Rotational Stiffness</td><td>{0}</td><td>{1}</td></tr>", UnitsData.Conversion_RotationalStiffness, WebUtility.HtmlEncode(UnitsData.Label_RotationalStiffness)),
                String.Format("<tr><td data-sort=""15"">15. Uniform Load</td><td>{0}</td><td>{1}</td></tr>", UnitsData.Conversion_UniformLoad, WebUtility.HtmlEncode(UnitsData.Label_UniformLoad)),
                String.Format("<tr><td data-sort=""16"">16. G Load</td><td>{0}</td><td>{1}</td></tr>", UnitsData.Conversion_GLoad, WebUtility.HtmlEncode(UnitsData.Label_GLoad)),
                String.Format("<tr><td data-sort=""17"">17. Wind Load</td><td>{0}</td><td>{1}</td></tr>", UnitsData.Conversion_WindLoad, WebUtility.HtmlEncode(UnitsData.Label_WindLoad)),
                String.Format("<tr><td data-sort=""18"">18. Elevation</td><td>{0}</td><td>{1}</td></tr>", UnitsData.Conversion_Elevation, WebUtility.HtmlEncode(UnitsData.Label_Elevation)),
                String.Format("<tr><td data-sort=""19"">19. Compound Length</td><td>{0}</td><td>{1}</td></tr>", UnitsData.Conversion_CompoundLength, WebUtility.HtmlEncode(UnitsData.Label_CompoundLength)),
                String.Format("<tr><td data-sort=""20"">20. Diameter</td><td>{0}</td><td>{1}</td></tr>", UnitsData.Conversion_Diameter, WebUtility.HtmlEncode(UnitsData.Label_Diameter)),
                String.Format("<tr><td data-sort=""21"">21. Wall Thickness</td><td>{0}</td><td>{1}</td></tr>", UnitsData.Conversion_WallThickness, WebUtility.HtmlEncode(UnitsData.Label_WallThickness)),
                "</tbody></table>")
            ' Returns an HTML fragment with no html or body element, meant to be placed inside a
            ' larger page.
            Return sData
        End Function
#End Region

    End Class
End Namespace
