' Reads a flanges header block, stored as fixed-width text, into a list of flange records and
' renders that list back as three HTML tables. ParseHeaderBlockContents hands the unread rest of
' the inherited header text to ParseElementContents again and again. Each call reads one record
' field by field, appends it to the inherited Flanges list and returns the text that is left.
' Parsing ends when the text is used up or a record fails. Flanges is the state the methods share:
' parsing fills it, and ToHTML only reads it, so the HTML shows whatever parsing has added so far.
Option Strict On
Option Explicit On
Imports ZENLELIX.C2Interface.Factory
Imports ZENLELIX.C2Interface.Structures
Imports ZENLELIX.PropGrid.Logger

Namespace HeaderBlocks

    ''' <summary>
    ''' Adds the flange record layout and its HTML rendering to the base flanges block; the header
    ''' text (m_HeaderContents) and the Flanges list both come from the base class, and this class
    ''' declares no fields of its own.
    ''' </summary>
    Public Class cC2HeaderBlock_Flanges_V5
        Inherits cC2HeaderBlock_Flanges

#Region " Constructor "

        ''' <summary>
        ''' Being Private, this constructor can't be called from outside the class, so outside
        ''' callers must supply generation data and a minor version; inside the class it passes a
        ''' fresh cHeaderBlockGenerationData and the Unknown minor version to the base.
        ''' </summary>
        Private Sub New()
            MyBase.New(New cHeaderBlockGenerationData, cC2ModelFactory.eC2FileVersionMinor.Unknown)
        End Sub

        ''' <summary>
        ''' The constructor open to callers: both arguments go to the base constructor unchanged,
        ''' and there is no other setup here.
        ''' </summary>
        Public Sub New(ByVal inBlockGenerationData As cHeaderBlockGenerationData, ByVal inVersionMinor As cC2ModelFactory.eC2FileVersionMinor)
            MyBase.New(inBlockGenerationData, inVersionMinor)
        End Sub

#End Region

#Region " Methods - Overrides "

        ''' <summary>Parses the header block contents into flange elements.</summary>
        Friend Overrides Function ParseHeaderBlockContents(Optional ByVal inGraphicalLoggingEnabled As Boolean = True,
                                                           Optional ByVal inMessageFormat As cLogManager.eStoredFonts = cLogManager.eStoredFonts.using_log_settings) As Boolean
            ' Working copy of the raw header text; the loop below replaces it with each record's
            ' remainder, while m_HeaderContents itself keeps the full text because only the local
            ' variable is reassigned.
            Dim tStartingString As String = MyBase.m_HeaderContents

            ' The loop stops only on an exactly empty remainder. If each read consumes exactly its
            ' width, a 1692-character header gives two passes (2 × 846) and adds two flanges. An
            ' empty header skips the loop, adds nothing and still returns True. Any characters
            ' left after the last full record start another record attempt.
            Do Until tStartingString = ""
                ' The same variable goes in by value as the input and by reference as the output.
                ' The input is copied at the call, and the remainder is written back only when the
                ' whole record has been read. A failed record returns False at once: flanges added
                ' by earlier passes stay in Flanges and the count message is not logged.
                If ParseElementContents(tStartingString, tStartingString, inGraphicalLoggingEnabled, inMessageFormat) = False Then Return False
            Loop

            ' Flanges is not cleared in this method, so the logged count includes any entries that
            ' were already there before the call. With logging off, nothing is written, whether
            ' the parse succeeds or fails.
            If inGraphicalLoggingEnabled Then
                cLogManager.LogManager.AddMessage($"{Flanges.Count} Flange Blocks detected", eMessageLevel.Info, inMessageFormat)
            End If

            ' Reached only when every record was read in full and the remainder came down to
            ' exactly empty.
            Return True

        End Function

        ''' <summary>Method to parse the header block.  The header block content is assumed to start with the flange element.</summary>
        Private Function ParseElementContents(ByVal inStartingString As String, ByRef outRemainingString As String,
                                              Optional ByVal inGraphicalLoggingEnabled As Boolean = True,
                                              Optional ByVal inMessageFormat As cLogManager.eStoredFonts = cLogManager.eStoredFonts.using_log_settings) As Boolean
            ' Each read shortens this local copy. outRemainingString is assigned only after the
            ' last field, so when a record fails the caller's variable keeps the text it had
            ' before the call.
            Dim tWorkingString As String = inStartingString
            ' This is one-based, matching the flange's id(tNum) in the table.
            Dim tNum As Integer = Flanges.Count + 1
            ' Filled one field at a time below and added to Flanges only after the last pressure
            ' value is read, so a partly read flange never reaches the list.
            Dim tFlange As New sC2Flange

            ' Fields are read strictly in file order. Each call reads from tWorkingString and writes what is
            ' left back into tWorkingString, so moving or removing a call shifts every later field onto the
            ' wrong columns. Every numeric field is given a width of 13 and only the class name
            ' uses 40. If each read consumes exactly its width, one flange record spans 62 × 13 +
            ' 40 = 846 characters: 2 integers and 12 doubles before the class name, then 48 curve
            ' points. The first field that fails ends the record with a message naming it, and
            ' later fields are not tried.
            If ReadInteger(tWorkingString, 13, tFlange.FromTo, tWorkingString) = False Then
                ' Error messages name the flange by tNum, the one-based position it would take.
                ' With three flanges already stored, a failure here reports "Flange 4", matching
                ' the id(4) row that ToHTML would later give it.
                If inGraphicalLoggingEnabled Then cLogManager.LogManager.AddMessage($"Flange {tNum} - Unable to read From/To", eMessageLevel.ErrorMsg, inMessageFormat)
                ' Returning here leaves outRemainingString unassigned, so the caller's loop sees
                ' False before it could look at a remainder.
                Return False
            End If

            ' Second integer field. With exact consumption it occupies characters 14 to 26 of the
            ' record (one-based), directly after From/To at 1 to 13.
            If ReadInteger(tWorkingString, 13, tFlange.Method, tWorkingString) = False Then
                ' Same message pattern as every field below: flange number, then the field's
                ' display name; only the text changes from field to field.
                If inGraphicalLoggingEnabled Then cLogManager.LogManager.AddMessage($"Flange {tNum} - Unable to read Method", eMessageLevel.ErrorMsg, inMessageFormat)
                Return False
            End If

            ' First of the 12 doubles in the fixed part. With exact consumption it sits at
            ' characters 27 to 39; each later double moves 13 further along, so SY9 ends at 26 +
            ' 12 × 13 = 182.
            If ReadDouble(tWorkingString, 13, tFlange.GasketDiameter_BoltCircleDiameter, tWorkingString) = False Then
                If inGraphicalLoggingEnabled Then cLogManager.LogManager.AddMessage($"Flange {tNum} - Unable to read Gasket or Bolt Circle Diameter", eMessageLevel.ErrorMsg, inMessageFormat)
                Return False
            End If

            ' Characters 40 to 52 under exact consumption.
            If ReadDouble(tWorkingString, 13, tFlange.BoltArea, tWorkingString) = False Then
                If inGraphicalLoggingEnabled Then cLogManager.LogManager.AddMessage($"Flange {tNum} - Unable to read Bolt Area", eMessageLevel.ErrorMsg, inMessageFormat)
                Return False
            End If

            ' Characters 53 to 65; SY1 through SY9 follow at 13-character steps with no gaps.
            If ReadDouble(tWorkingString, 13, tFlange.SYC, tWorkingString) = False Then
                If inGraphicalLoggingEnabled Then cLogManager.LogManager.AddMessage($"Flange {tNum} - Unable to read SYC", eMessageLevel.ErrorMsg, inMessageFormat)
                Return False
            End If

            If ReadDouble(tWorkingString, 13, tFlange.SY1, tWorkingString) = False Then
                If inGraphicalLoggingEnabled Then cLogManager.LogManager.AddMessage($"Flange {tNum} - Unable to read SY1", eMessageLevel.ErrorMsg, inMessageFormat)
                Return False
            End If

            If ReadDouble(tWorkingString, 13, tFlange.SY2, tWorkingString) = False Then
                If inGraphicalLoggingEnabled Then cLogManager.LogManager.AddMessage($"Flange {tNum} - Unable to read SY2", eMessageLevel.ErrorMsg, inMessageFormat)
                Return False
            End If

            If ReadDouble(tWorkingString, 13, tFlange.SY3, tWorkingString) = False Then
                If inGraphicalLoggingEnabled Then cLogManager.LogManager.AddMessage($"Flange {tNum} - Unable to read SY3", eMessageLevel.ErrorMsg, inMessageFormat)
                Return False
            End If

            ' SY4 sits at characters 118 to 130 when every earlier read used exactly its width.
            If ReadDouble(tWorkingString, 13, tFlange.SY4, tWorkingString) = False Then
                If inGraphicalLoggingEnabled Then cLogManager.LogManager.AddMessage($"Flange {tNum} - Unable to read SY4", eMessageLevel.ErrorMsg, inMessageFormat)
                Return False
            End If

            If ReadDouble(tWorkingString, 13, tFlange.SY5, tWorkingString) = False Then
                If inGraphicalLoggingEnabled Then cLogManager.LogManager.AddMessage($"Flange {tNum} - Unable to read SY5", eMessageLevel.ErrorMsg, inMessageFormat)
                Return False
            End If

            If ReadDouble(tWorkingString, 13, tFlange.SY6, tWorkingString) = False Then
                If inGraphicalLoggingEnabled Then cLogManager.LogManager.AddMessage($"Flange {tNum} - Unable to read SY6", eMessageLevel.ErrorMsg, inMessageFormat)
                Return False
            End If

            If ReadDouble(tWorkingString, 13, tFlange.SY7, tWorkingString) = False Then
                If inGraphicalLoggingEnabled Then cLogManager.LogManager.AddMessage($"Flange {tNum} - Unable to read SY7", eMessageLevel.ErrorMsg, inMessageFormat)
                Return False
            End If

            If ReadDouble(tWorkingString, 13, tFlange.SY8, tWorkingString) = False Then
                If inGraphicalLoggingEnabled Then cLogManager.LogManager.AddMessage($"Flange {tNum} - Unable to read SY8", eMessageLevel.ErrorMsg, inMessageFormat)
                Return False
            End If

            ' Last double before the text field, at characters 170 to 182; the class name starts
            ' right after it.
            If ReadDouble(tWorkingString, 13, tFlange.SY9, tWorkingString) = False Then
                If inGraphicalLoggingEnabled Then cLogManager.LogManager.AddMessage($"Flange {tNum} - Unable to read SY9", eMessageLevel.ErrorMsg, inMessageFormat)
                Return False
            End If

            ' The only text field and the only read with width 40. Under exact consumption it
            ' covers characters 183 to 222, so changing this width moves all 48 rating curve
            ' values that follow.
            If ReadString(tWorkingString, 40, tFlange.ClassName, tWorkingString) = False Then
                If inGraphicalLoggingEnabled Then cLogManager.LogManager.AddMessage($"Flange {tNum} - Unable to read Class Name", eMessageLevel.ErrorMsg, inMessageFormat)
                Return False
            End If

            ' First of 24 temperature values, at characters 223 to 235. All 24 temperatures come
            ' before the first pressure, so Temp_n and Press_n sit 24 fields (312 characters)
            ' apart in the record.
            If ReadDouble(tWorkingString, 13, tFlange.RatingCurve_Temp_1, tWorkingString) = False Then
                If inGraphicalLoggingEnabled Then cLogManager.LogManager.AddMessage($"Flange {tNum} - Unable to read Rating Curve - Temp - 1", eMessageLevel.ErrorMsg, inMessageFormat)
                Return False
            End If

            If ReadDouble(tWorkingString, 13, tFlange.RatingCurve_Temp_2, tWorkingString) = False Then
                If inGraphicalLoggingEnabled Then cLogManager.LogManager.AddMessage($"Flange {tNum} - Unable to read Rating Curve - Temp - 2", eMessageLevel.ErrorMsg, inMessageFormat)
                Return False
            End If

            If ReadDouble(tWorkingString, 13, tFlange.RatingCurve_Temp_3, tWorkingString) = False Then
                If inGraphicalLoggingEnabled Then cLogManager.LogManager.AddMessage($"Flange {tNum} - Unable to read Rating Curve - Temp - 3", eMessageLevel.ErrorMsg, inMessageFormat)
                Return False
            End If

            If ReadDouble(tWorkingString, 13, tFlange.RatingCurve_Temp_4, tWorkingString) = False Then
                If inGraphicalLoggingEnabled Then cLogManager.LogManager.AddMessage($"Flange {tNum} - Unable to read Rating Curve - Temp - 4", eMessageLevel.ErrorMsg, inMessageFormat)
                Return False
            End If

            If ReadDouble(tWorkingString, 13, tFlange.RatingCurve_Temp_5, tWorkingString) = False Then
                If inGraphicalLoggingEnabled Then cLogManager.LogManager.AddMessage($"Flange {tNum} - Unable to read Rating Curve - Temp - 5", eMessageLevel.ErrorMsg, inMessageFormat)
                Return False
            End If

            If ReadDouble(tWorkingString, 13, tFlange.RatingCurve_Temp_6, tWorkingString) = False Then
                If inGraphicalLoggingEnabled Then cLogManager.LogManager.AddMessage($"Flange {tNum} - Unable to read Rating Curve - Temp - 6", eMessageLevel.ErrorMsg, inMessageFormat)
                Return False
            End If

            If ReadDouble(tWorkingString, 13, tFlange.RatingCurve_Temp_7, tWorkingString) = False Then
                If inGraphicalLoggingEnabled Then cLogManager.LogManager.AddMessage($"Flange {tNum} - Unable to read Rating Curve - Temp - 7", eMessageLevel.ErrorMsg, inMessageFormat)
                Return False
            End If

            If ReadDouble(tWorkingString, 13, tFlange.RatingCurve_Temp_8, tWorkingString) = False Then
                If inGraphicalLoggingEnabled Then cLogManager.LogManager.AddMessage($"Flange {tNum} - Unable to read Rating Curve - Temp - 8", eMessageLevel.ErrorMsg, inMessageFormat)
                Return False
            End If

            If ReadDouble(tWorkingString, 13, tFlange.RatingCurve_Temp_9, tWorkingString) = False Then
                If inGraphicalLoggingEnabled Then cLogManager.LogManager.AddMessage($"Flange {tNum} - Unable to read Rating Curve - Temp - 9", eMessageLevel.ErrorMsg, inMessageFormat)
                Return False
            End If

            ' Temperature 10 sits at characters 340 to 352 under exact consumption: 222 + 9 × 13 +
            ' 1 = 340.
            If ReadDouble(tWorkingString, 13, tFlange.RatingCurve_Temp_10, tWorkingString) = False Then
                If inGraphicalLoggingEnabled Then cLogManager.LogManager.AddMessage($"Flange {tNum} - Unable to read Rating Curve - Temp - 10", eMessageLevel.ErrorMsg, inMessageFormat)
                Return False
            End If

            If ReadDouble(tWorkingString, 13, tFlange.RatingCurve_Temp_11, tWorkingString) = False Then
                If inGraphicalLoggingEnabled Then cLogManager.LogManager.AddMessage($"Flange {tNum} - Unable to read Rating Curve - Temp - 11", eMessageLevel.ErrorMsg, inMessageFormat)
                Return False
            End If

            If ReadDouble(tWorkingString, 13, tFlange.RatingCurve_Temp_12, tWorkingString) = False Then
                If inGraphicalLoggingEnabled Then cLogManager.LogManager.AddMessage($"Flange {tNum} - Unable to read Rating Curve - Temp - 12", eMessageLevel.ErrorMsg, inMessageFormat)
                Return False
            End If

            If ReadDouble(tWorkingString, 13, tFlange.RatingCurve_Temp_13, tWorkingString) = False Then
                If inGraphicalLoggingEnabled Then cLogManager.LogManager.AddMessage($"Flange {tNum} - Unable to read Rating Curve - Temp - 13", eMessageLevel.ErrorMsg, inMessageFormat)
                Return False
            End If

            If ReadDouble(tWorkingString, 13, tFlange.RatingCurve_Temp_14, tWorkingString) = False Then
                If inGraphicalLoggingEnabled Then cLogManager.LogManager.AddMessage($"Flange {tNum} - Unable to read Rating Curve - Temp - 14", eMessageLevel.ErrorMsg, inMessageFormat)
                Return False
            End If

            If ReadDouble(tWorkingString, 13, tFlange.RatingCurve_Temp_15, tWorkingString) = False Then
                If inGraphicalLoggingEnabled Then cLogManager.LogManager.AddMessage($"Flange {tNum} - Unable to read Rating Curve - Temp - 15", eMessageLevel.ErrorMsg, inMessageFormat)
                Return False
            End If

            If ReadDouble(tWorkingString, 13, tFlange.RatingCurve_Temp_16, tWorkingString) = False Then
                If inGraphicalLoggingEnabled Then cLogManager.LogManager.AddMessage($"Flange {tNum} - Unable to read Rating Curve - Temp - 16", eMessageLevel.ErrorMsg, inMessageFormat)
                Return False
            End If

            If ReadDouble(tWorkingString, 13, tFlange.RatingCurve_Temp_17, tWorkingString) = False Then
                If inGraphicalLoggingEnabled Then cLogManager.LogManager.AddMessage($"Flange {tNum} - Unable to read Rating Curve - Temp - 17", eMessageLevel.ErrorMsg, inMessageFormat)
                Return False
            End If

            If ReadDouble(tWorkingString, 13, tFlange.RatingCurve_Temp_18, tWorkingString) = False Then
                If inGraphicalLoggingEnabled Then cLogManager.LogManager.AddMessage($"Flange {tNum} - Unable to read Rating Curve - Temp - 18", eMessageLevel.ErrorMsg, inMessageFormat)
                Return False
            End If

            If ReadDouble(tWorkingString, 13, tFlange.RatingCurve_Temp_19, tWorkingString) = False Then
                If inGraphicalLoggingEnabled Then cLogManager.LogManager.AddMessage($"Flange {tNum} - Unable to read Rating Curve - Temp - 19", eMessageLevel.ErrorMsg, inMessageFormat)
                Return False
            End If

            If ReadDouble(tWorkingString, 13, tFlange.RatingCurve_Temp_20, tWorkingString) = False Then
                If inGraphicalLoggingEnabled Then cLogManager.LogManager.AddMessage($"Flange {tNum} - Unable to read Rating Curve - Temp - 20", eMessageLevel.ErrorMsg, inMessageFormat)
                Return False
            End If

            If ReadDouble(tWorkingString, 13, tFlange.RatingCurve_Temp_21, tWorkingString) = False Then
                If inGraphicalLoggingEnabled Then cLogManager.LogManager.AddMessage($"Flange {tNum} - Unable to read Rating Curve - Temp - 21", eMessageLevel.ErrorMsg, inMessageFormat)
                Return False
            End If

            If ReadDouble(tWorkingString, 13, tFlange.RatingCurve_Temp_22, tWorkingString) = False Then
                If inGraphicalLoggingEnabled Then cLogManager.LogManager.AddMessage($"Flange {tNum} - Unable to read Rating Curve - Temp - 22", eMessageLevel.ErrorMsg, inMessageFormat)
                Return False
            End If

            If ReadDouble(tWorkingString, 13, tFlange.RatingCurve_Temp_23, tWorkingString) = False Then
                If inGraphicalLoggingEnabled Then cLogManager.LogManager.AddMessage($"Flange {tNum} - Unable to read Rating Curve - Temp - 23", eMessageLevel.ErrorMsg, inMessageFormat)
                Return False
            End If

            ' Last temperature, ending at 222 + 24 × 13 = 534; the pressures begin at the next
            ' character.
            If ReadDouble(tWorkingString, 13, tFlange.RatingCurve_Temp_24, tWorkingString) = False Then
                If inGraphicalLoggingEnabled Then cLogManager.LogManager.AddMessage($"Flange {tNum} - Unable to read Rating Curve - Temp - 24", eMessageLevel.ErrorMsg, inMessageFormat)
                Return False
            End If

            ' Pressure values start at character 535 and use the same 1 to 24 indexing as the
            ' temperatures.
            If ReadDouble(tWorkingString, 13, tFlange.RatingCurve_Press_1, tWorkingString) = False Then
                If inGraphicalLoggingEnabled Then cLogManager.LogManager.AddMessage($"Flange {tNum} - Unable to read Rating Curve - Pressure - 1", eMessageLevel.ErrorMsg, inMessageFormat)
                Return False
            End If

            If ReadDouble(tWorkingString, 13, tFlange.RatingCurve_Press_2, tWorkingString) = False Then
                If inGraphicalLoggingEnabled Then cLogManager.LogManager.AddMessage($"Flange {tNum} - Unable to read Rating Curve - Pressure - 2", eMessageLevel.ErrorMsg, inMessageFormat)
                Return False
            End If

            If ReadDouble(tWorkingString, 13, tFlange.RatingCurve_Press_3, tWorkingString) = False Then
                If inGraphicalLoggingEnabled Then cLogManager.LogManager.AddMessage($"Flange {tNum} - Unable to read Rating Curve - Pressure - 3", eMessageLevel.ErrorMsg, inMessageFormat)
                Return False
            End If

            If ReadDouble(tWorkingString, 13, tFlange.RatingCurve_Press_4, tWorkingString) = False Then
                If inGraphicalLoggingEnabled Then cLogManager.LogManager.AddMessage($"Flange {tNum} - Unable to read Rating Curve - Pressure - 4", eMessageLevel.ErrorMsg, inMessageFormat)
                Return False
            End If

            If ReadDouble(tWorkingString, 13, tFlange.RatingCurve_Press_5, tWorkingString) = False Then
                If inGraphicalLoggingEnabled Then cLogManager.LogManager.AddMessage($"Flange {tNum} - Unable to read Rating Curve - Pressure - 5", eMessageLevel.ErrorMsg, inMessageFormat)
                Return False
            End If

            If ReadDouble(tWorkingString, 13, tFlange.RatingCurve_Press_6, tWorkingString) = False Then
                If inGraphicalLoggingEnabled Then cLogManager.LogManager.AddMessage($"Flange {tNum} - Unable to read Rating Curve - Pressure - 6", eMessageLevel.ErrorMsg, inMessageFormat)
                Return False
            End If

            If ReadDouble(tWorkingString, 13, tFlange.RatingCurve_Press_7, tWorkingString) = False Then
                If inGraphicalLoggingEnabled Then cLogManager.LogManager.AddMessage($"Flange {tNum} - Unable to read Rating Curve - Pressure - 7", eMessageLevel.ErrorMsg, inMessageFormat)
                Return False
            End If

            If ReadDouble(tWorkingString, 13, tFlange.RatingCurve_Press_8, tWorkingString) = False Then
                If inGraphicalLoggingEnabled Then cLogManager.LogManager.AddMessage($"Flange {tNum} - Unable to read Rating Curve - Pressure - 8", eMessageLevel.ErrorMsg, inMessageFormat)
                Return False
            End If

            If ReadDouble(tWorkingString, 13, tFlange.RatingCurve_Press_9, tWorkingString) = False Then
                If inGraphicalLoggingEnabled Then cLogManager.LogManager.AddMessage($"Flange {tNum} - Unable to read Rating Curve - Pressure - 9", eMessageLevel.ErrorMsg, inMessageFormat)
                Return False
            End If

            If ReadDouble(tWorkingString, 13, tFlange.RatingCurve_Press_10, tWorkingString) = False Then
                If inGraphicalLoggingEnabled Then cLogManager.LogManager.AddMessage($"Flange {tNum} - Unable to read Rating Curve - Pressure - 10", eMessageLevel.ErrorMsg, inMessageFormat)
                Return False
            End If

            If ReadDouble(tWorkingString, 13, tFlange.RatingCurve_Press_11, tWorkingString) = False Then
                If inGraphicalLoggingEnabled Then cLogManager.LogManager.AddMessage($"Flange {tNum} - Unable to read Rating Curve - Pressure - 11", eMessageLevel.ErrorMsg, inMessageFormat)
                Return False
            End If

            ' Pressure 12 covers characters 678 to 690: 534 + 11 × 13 + 1 = 678.
            If ReadDouble(tWorkingString, 13, tFlange.RatingCurve_Press_12, tWorkingString) = False Then
                If inGraphicalLoggingEnabled Then cLogManager.LogManager.AddMessage($"Flange {tNum} - Unable to read Rating Curve - Pressure - 12", eMessageLevel.ErrorMsg, inMessageFormat)
                Return False
            End If

            If ReadDouble(tWorkingString, 13, tFlange.RatingCurve_Press_13, tWorkingString) = False Then
                If inGraphicalLoggingEnabled Then cLogManager.LogManager.AddMessage($"Flange {tNum} - Unable to read Rating Curve - Pressure - 13", eMessageLevel.ErrorMsg, inMessageFormat)
                Return False
            End If

            If ReadDouble(tWorkingString, 13, tFlange.RatingCurve_Press_14, tWorkingString) = False Then
                If inGraphicalLoggingEnabled Then cLogManager.LogManager.AddMessage($"Flange {tNum} - Unable to read Rating Curve - Pressure - 14", eMessageLevel.ErrorMsg, inMessageFormat)
                Return False
            End If

            If ReadDouble(tWorkingString, 13, tFlange.RatingCurve_Press_15, tWorkingString) = False Then
                If inGraphicalLoggingEnabled Then cLogManager.LogManager.AddMessage($"Flange {tNum} - Unable to read Rating Curve - Pressure - 15", eMessageLevel.ErrorMsg, inMessageFormat)
                Return False
            End If

            If ReadDouble(tWorkingString, 13, tFlange.RatingCurve_Press_16, tWorkingString) = False Then
                If inGraphicalLoggingEnabled Then cLogManager.LogManager.AddMessage($"Flange {tNum} - Unable to read Rating Curve - Pressure - 16", eMessageLevel.ErrorMsg, inMessageFormat)
                Return False
            End If

            If ReadDouble(tWorkingString, 13, tFlange.RatingCurve_Press_17, tWorkingString) = False Then
                If inGraphicalLoggingEnabled Then cLogManager.LogManager.AddMessage($"Flange {tNum} - Unable to read Rating Curve - Pressure - 17", eMessageLevel.ErrorMsg, inMessageFormat)
                Return False
            End If

            If ReadDouble(tWorkingString, 13, tFlange.RatingCurve_Press_18, tWorkingString) = False Then
                If inGraphicalLoggingEnabled Then cLogManager.LogManager.AddMessage($"Flange {tNum} - Unable to read Rating Curve - Pressure - 18", eMessageLevel.ErrorMsg, inMessageFormat)
                Return False
            End If

            If ReadDouble(tWorkingString, 13, tFlange.RatingCurve_Press_19, tWorkingString) = False Then
                If inGraphicalLoggingEnabled Then cLogManager.LogManager.AddMessage($"Flange {tNum} - Unable to read Rating Curve - Pressure - 19", eMessageLevel.ErrorMsg, inMessageFormat)
                Return False
            End If

            If ReadDouble(tWorkingString, 13, tFlange.RatingCurve_Press_20, tWorkingString) = False Then
                If inGraphicalLoggingEnabled Then cLogManager.LogManager.AddMessage($"Flange {tNum} - Unable to read Rating Curve - Pressure - 20", eMessageLevel.ErrorMsg, inMessageFormat)
                Return False
            End If

            If ReadDouble(tWorkingString, 13, tFlange.RatingCurve_Press_21, tWorkingString) = False Then
                If inGraphicalLoggingEnabled Then cLogManager.LogManager.AddMessage($"Flange {tNum} - Unable to read Rating Curve - Pressure - 21", eMessageLevel.ErrorMsg, inMessageFormat)
                Return False
            End If

            If ReadDouble(tWorkingString, 13, tFlange.RatingCurve_Press_22, tWorkingString) = False Then
                If inGraphicalLoggingEnabled Then cLogManager.LogManager.AddMessage($"Flange {tNum} - Unable to read Rating Curve - Pressure - 22", eMessageLevel.ErrorMsg, inMessageFormat)
                Return False
            End If

            If ReadDouble(tWorkingString, 13, tFlange.RatingCurve_Press_23, tWorkingString) = False Then
                If inGraphicalLoggingEnabled Then cLogManager.LogManager.AddMessage($"Flange {tNum} - Unable to read Rating Curve - Pressure - 23", eMessageLevel.ErrorMsg, inMessageFormat)
                Return False
            End If

            ' Last field of the record. It ends at 534 + 24 × 13 = 846, the record length given
            ' above, and a following record would begin at character 847.
            If ReadDouble(tWorkingString, 13, tFlange.RatingCurve_Press_24, tWorkingString) = False Then
                If inGraphicalLoggingEnabled Then cLogManager.LogManager.AddMessage($"Flange {tNum} - Unable to read Rating Curve - Pressure - 24", eMessageLevel.ErrorMsg, inMessageFormat)
                Return False
            End If

            ' Reached only after all 63 reads (2 integers, 12 doubles, 1 string, 48 curve values)
            ' have succeeded. The next record's tNum becomes the new Flanges.Count + 1.
            Flanges.Add(tFlange)

            ' Hands back the unread text; the caller's loop decides from its emptiness whether
            ' another record follows.
            outRemainingString = tWorkingString

            ' True here means one record was added, not that the header is finished.
            Return True

        End Function

        ''' <summary>
        ''' Builds one HTML fragment: a heading, then three tables whose rows all walk Flanges in
        ''' the same order, so row k of each table describes Flanges(k - 1). Numbers are written
        ''' with the default formatting of string interpolation, which depends on the current
        ''' culture. Only the class name is HTML-encoded; it is the only text field.
        ''' </summary>
        Public Overrides Function ToHTML() As String
            ' The heading's id attribute and the table ids below (table_flanges1 to
            ' table_flanges3) are fixed strings, so each call's output carries the same ids.
            Dim tOutput As String = "<h1 id=""block_flanges"">#$ FLANGES</h1>"

            ' The first table holds the fixed part of each record: the two integers, the twelve
            ' doubles and the class name, in the order they were parsed.
            tOutput &= "<h2>Part 1 - Items 1 to 24</h2>"

            tOutput &= "<table id=""table_flanges1"" class=""ceasar"">"
            tOutput &= "<thead><tr>"
            tOutput &= "<th>ID</th>"
            tOutput &= "<th>1. From/To</th>"
            tOutput &= "<th>2. Method</th>"
            tOutput &= "<th>3. Gasket or Bolt Circle Diameter</th>"
            tOutput &= "<th>4. Bolt Area</th>"
            tOutput &= "<th>5. SYC</th>"
            tOutput &= "<th>6. SY1</th>"
            tOutput &= "<th>7. SY2</th>"
            tOutput &= "<th>8. SY3</th>"
            tOutput &= "<th>9. SY4</th>"
            tOutput &= "<th>10. SY5</th>"
            tOutput &= "<th>11. SY6</th>"
            tOutput &= "<th>12. SY7</th>"
            tOutput &= "<th>13. SY8</th>"
            tOutput &= "<th>14. SY9</th>"
            tOutput &= "<th>15. Class Name</th>"
            tOutput &= "</tr></thead>"
            tOutput &= "<tbody>"
            ' When Flanges is empty, the table has a header row and an empty tbody.
            For i As Integer = 0 To Flanges.Count - 1
                tOutput &= "<tr>"
                ' The cell id and label use i + 1, the same one-based numbering as tNum during
                ' parsing; the first flange gets id "flanges1_1" and label id(1).
                tOutput &= $"<td id=""flanges1_{i + 1}"">id({i + 1})</td>"
                tOutput &= $"<td>{Flanges(i).FromTo}</td>"
                tOutput &= $"<td>{Flanges(i).Method}</td>"
                tOutput &= $"<td>{Flanges(i).GasketDiameter_BoltCircleDiameter}</td>"
                tOutput &= $"<td>{Flanges(i).BoltArea}</td>"
                tOutput &= $"<td>{Flanges(i).SYC}</td>"
                tOutput &= $"<td>{Flanges(i).SY1}</td>"
                tOutput &= $"<td>{Flanges(i).SY2}</td>"
                tOutput &= $"<td>{Flanges(i).SY3}</td>"
                tOutput &= $"<td>{Flanges(i).SY4}</td>"
                tOutput &= $"<td>{Flanges(i).SY5}</td>"
                tOutput &= $"<td>{Flanges(i).SY6}</td>"
                tOutput &= $"<td>{Flanges(i).SY7}</td>"
                tOutput &= $"<td>{Flanges(i).SY8}</td>"
                tOutput &= $"<td>{Flanges(i).SY9}</td>"
                ' HtmlEncode escapes characters such as <, > and &, so a class name containing
                ' them appears as text instead of changing the surrounding markup.
                tOutput &= $"<td>{System.Net.WebUtility.HtmlEncode(Flanges(i).ClassName)}</td>"
                tOutput &= "</tr>"
            Next
            tOutput &= "</tbody>"
            tOutput &= "</table>"

            ' The second table holds the 24 temperatures of each flange.
            tOutput &= "<h2>Part 2 - Items 25 to 48</h2>"

            tOutput &= "<table id=""table_flanges2"" class=""ceasar"">"
            tOutput &= "<thead><tr>"
            tOutput &= "<th>ID</th>"
            ' Each label shows the item number and the temperature index i - 24: i = 25 gives "25.
            ' Rating Curve Temp 1" and i = 48 gives "Temp 24". The &nbsp; keeps the word and its
            ' index on one line.
            For i As Integer = 25 To 48
                tOutput &= $"<th>{i}. Rating Curve Temp&nbsp;{i - 24}</th>"
            Next
            tOutput &= "</tr></thead>"
            tOutput &= "<tbody>"
            ' Same loop bounds and order as the first table, so the rows of both tables line up by
            ' flange.
            For i As Integer = 0 To Flanges.Count - 1
                tOutput &= "<tr>"
                ' The "flanges2_" prefix keeps these cell ids distinct from the first table's ids
                ' for the same flange.
                tOutput &= $"<td id=""flanges2_{i + 1}"">id({i + 1})</td>"
                ' Cells follow the field order Temp_1 to Temp_24, matching the header labels built
                ' above.
                tOutput &= $"<td>{Flanges(i).RatingCurve_Temp_1}</td>"
                tOutput &= $"<td>{Flanges(i).RatingCurve_Temp_2}</td>"
                tOutput &= $"<td>{Flanges(i).RatingCurve_Temp_3}</td>"
                tOutput &= $"<td>{Flanges(i).RatingCurve_Temp_4}</td>"
                tOutput &= $"<td>{Flanges(i).RatingCurve_Temp_5}</td>"
                tOutput &= $"<td>{Flanges(i).RatingCurve_Temp_6}</td>"
                tOutput &= $"<td>{Flanges(i).RatingCurve_Temp_7}</td>"
                tOutput &= $"<td>{Flanges(i).RatingCurve_Temp_8}</td>"
                tOutput &= $"<td>{Flanges(i).RatingCurve_Temp_9}</td>"
                tOutput &= $"<td>{Flanges(i).RatingCurve_Temp_10}</td>"
                tOutput &= $"<td>{Flanges(i).RatingCurve_Temp_11}</td>"
                tOutput &= $"<td>{Flanges(i).RatingCurve_Temp_12}</td>"
                tOutput &= $"<td>{Flanges(i).RatingCurve_Temp_13}</td>"
                tOutput &= $"<td>{Flanges(i).RatingCurve_Temp_14}</td>"
                tOutput &= $"<td>{Flanges(i).RatingCurve_Temp_15}</td>"
                tOutput &= $"<td>{Flanges(i).RatingCurve_Temp_16}</td>"
                tOutput &= $"<td>{Flanges(i).RatingCurve_Temp_17}</td>"
                tOutput &= $"<td>{Flanges(i).RatingCurve_Temp_18}</td>"
                tOutput &= $"<td>{Flanges(i).RatingCurve_Temp_19}</td>"
                tOutput &= $"<td>{Flanges(i).RatingCurve_Temp_20}</td>"
                tOutput &= $"<td>{Flanges(i).RatingCurve_Temp_21}</td>"
                tOutput &= $"<td>{Flanges(i).RatingCurve_Temp_22}</td>"
                tOutput &= $"<td>{Flanges(i).RatingCurve_Temp_23}</td>"
                tOutput &= $"<td>{Flanges(i).RatingCurve_Temp_24}</td>"
                tOutput &= "</tr>"
            Next
            tOutput &= "</tbody>"
            tOutput &= "</table>"

            ' The third table holds the 24 pressures in the same layout as the temperature table.
            tOutput &= "<h2>Part 3 - Items 49 to 72</h2>"

            tOutput &= "<table id=""table_flanges3"" class=""ceasar"">"
            tOutput &= "<thead><tr>"
            tOutput &= "<th>ID</th>"
            ' The index is i - 48: i = 49 labels pressure 1 and i = 72 labels pressure 24.
            For i As Integer = 49 To 72
                tOutput &= $"<th>{i}. Rating Curve Presure&nbsp;{i - 48}</th>"
            Next
            tOutput &= "</tr></thead>"
            tOutput &= "<tbody>"
            ' Rows again follow Flanges order, so row k here matches row k in both earlier tables.
            For i As Integer = 0 To Flanges.Count - 1
                tOutput &= "<tr>"
                ' The "flanges3_" prefix separates these ids from the other two tables.
                tOutput &= $"<td id=""flanges3_{i + 1}"">id({i + 1})</td>"
                ' Cells follow the field order Press_1 to Press_24, matching the header labels
                ' above.
                tOutput &= $"<td>{Flanges(i).RatingCurve_Press_1}</td>"
                tOutput &= $"<td>{Flanges(i).RatingCurve_Press_2}</td>"
                tOutput &= $"<td>{Flanges(i).RatingCurve_Press_3}</td>"
                tOutput &= $"<td>{Flanges(i).RatingCurve_Press_4}</td>"
                tOutput &= $"<td>{Flanges(i).RatingCurve_Press_5}</td>"
                tOutput &= $"<td>{Flanges(i).RatingCurve_Press_6}</td>"
                tOutput &= $"<td>{Flanges(i).RatingCurve_Press_7}</td>"
                tOutput &= $"<td>{Flanges(i).RatingCurve_Press_8}</td>"
                tOutput &= $"<td>{Flanges(i).RatingCurve_Press_9}</td>"
                tOutput &= $"<td>{Flanges(i).RatingCurve_Press_10}</td>"
                tOutput &= $"<td>{Flanges(i).RatingCurve_Press_11}</td>"
                tOutput &= $"<td>{Flanges(i).RatingCurve_Press_12}</td>"
                tOutput &= $"<td>{Flanges(i).RatingCurve_Press_13}</td>"
                tOutput &= $"<td>{Flanges(i).RatingCurve_Press_14}</td>"
                tOutput &= $"<td>{Flanges(i).RatingCurve_Press_15}</td>"
                tOutput &= $"<td>{Flanges(i).RatingCurve_Press_16}</td>"
                tOutput &= $"<td>{Flanges(i).RatingCurve_Press_17}</td>"
                tOutput &= $"<td>{Flanges(i).RatingCurve_Press_18}</td>"
                tOutput &= $"<td>{Flanges(i).RatingCurve_Press_19}</td>"
                tOutput &= $"<td>{Flanges(i).RatingCurve_Press_20}</td>"
                tOutput &= $"<td>{Flanges(i).RatingCurve_Press_21}</td>"
                tOutput &= $"<td>{Flanges(i).RatingCurve_Press_22}</td>"
                tOutput &= $"<td>{Flanges(i).RatingCurve_Press_23}</td>"
                tOutput &= $"<td>{Flanges(i).RatingCurve_Press_24}</td>"
                tOutput &= "</tr>"
            Next
            tOutput &= "</tbody>"
            tOutput &= "</table>"

            ' Returns only a fragment: no html or body element is added around the heading and
            ' tables.
            Return tOutput

        End Function

#End Region

    End Class

End Namespace
