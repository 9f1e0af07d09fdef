' Parses the #$ WIND header block into a list of sC2Wind records, one per entry, and renders them
' as an HTML table. The abstract class owns the list and creates it at construction. The V5 class
' calls ParseElementContents on the remaining text again and again until nothing is left. Each
' call consumes one six-field entry and appends it. ToHTML then emits one row per list item in
' parse order, using the same one-based numbering that the log messages use.
Option Strict On
Option Explicit On

Imports ZENLELIX.C2Interface.Factory
Imports ZENLELIX.PropGrid.Logger
Imports ZENLELIX.C2Interface.Structures

Namespace HeaderBlocks


    ''' <summary>
    ''' This class corresponds to Block #$ WIND within a c2 file.
    ''' </summary>
    ''' <remarks></remarks>
    ''' 

    Public MustInherit Class cC2HeaderBlock_Wind
        Inherits cC2HeaderBlock

        ' Eg: #$ WIND
        '      2  .10000000000E+01 .20000000000E+01 .30000000000E+01-.10000000000E+01-.10000000000E+01-.10000000000E+01

        Public WindLoads As List(Of sC2Wind)

        Protected Sub New(inBlockGenerationData As cHeaderBlockGenerationData, ByVal inVersionMinor As cC2ModelFactory.eC2FileVersionMinor)
            MyBase.New(inBlockGenerationData, inVersionMinor)
            ' Created here so WindLoads is never Nothing; parsing only appends, so a second parse
            ' adds to the existing entries rather than replacing them.
            WindLoads = New List(Of sC2Wind)
        End Sub


    End Class

    Public Class cC2HeaderBlock_Wind_V5
        Inherits cC2HeaderBlock_Wind

        ''' <summary>
        ''' Private, so callers must pass generation data and a minor version.
        ''' </summary>
        Private Sub New()
            MyBase.New(New cHeaderBlockGenerationData, cC2ModelFactory.eC2FileVersionMinor.Unknown)
        End Sub

        Public Sub New(inBlockGenerationData As cHeaderBlockGenerationData, ByVal inVersionMinor As cC2ModelFactory.eC2FileVersionMinor)
            MyBase.New(inBlockGenerationData, inVersionMinor)
        End Sub

        Friend Overrides Function ParseHeaderBlockContents(Optional inGraphicalLoggingEnabled As Boolean = True, Optional inMessageFormat As cLogManager.eStoredFonts = cLogManager.eStoredFonts.using_log_settings) As Boolean

            ' Setup
            Dim tWorkingString As String = m_HeaderContents

            ' Each pass consumes one entry. VB compares Nothing as equal to an empty string, so
            ' empty or missing contents skip the loop and the method returns True with zero
            ' entries. For the loop to end, each successful call must hand back less text than it
            ' received.
            While (tWorkingString <> "")
                ' A success keeps looping; the first failure returns False at once and leaves the
                ' entries already parsed in WindLoads.
                If (ParseElementContents(tWorkingString, tWorkingString, inGraphicalLoggingEnabled, inMessageFormat)) Then

                Else
                    ' Fail
                    Return False
                End If

            End While

            ' Final message
            If (inGraphicalLoggingEnabled) Then cLogManager.LogManager.AddMessage(String.Format("{0} Wind Blocks detected", Me.WindLoads.Count), eMessageLevel.Information, inMessageFormat)

            ' OK
            Return True

        End Function

        ''' <summary>
        ''' Reads one entry as an integer type followed by five doubles, and each read starts where
        ''' the previous one stopped. The entry is appended and outRemainingString updated only when
        ''' all six reads succeed; on a failure the caller's text is left untouched.
        ''' </summary>
        Private Function ParseElementContents(ByVal inStartingString As String, ByRef outRemainingString As String, Optional inGraphicalLoggingEnabled As Boolean = True, Optional inMessageFormat As cLogManager.eStoredFonts = cLogManager.eStoredFonts.using_log_settings) As Boolean

            ' Setup
            Dim tWorkingString As String = inStartingString

            ' One-based index of the entry being parsed, used only in log messages, matching the
            ' entry's id(n) in the table.
            Dim tWindIndex As Integer = Me.WindLoads.Count + 1
            Dim tNewLoad As New sC2Wind

            ' Entry Type
            If (Not (ReadInteger(tWorkingString, 13, tNewLoad.EntryType, tWorkingString))) Then
                ' Example: with two entries already in the list, tWindIndex is 3, so this logs
                ' "Wind 3 - Unable to read Entry Type".
                If (inGraphicalLoggingEnabled) Then cLogManager.LogManager.AddMessage(String.Format("Wind {0} - Unable to read Entry Type", tWindIndex), eMessageLevel.Major, inMessageFormat)
                Return False
            End If

            ' Wind Shape Factor / Wave Drag Coefficient
            If (Not (ReadDouble(tWorkingString, 13, tNewLoad.WindShapeFactor_WaveDragCoeff, tWorkingString))) Then
                ' Each remaining field follows the same pattern: log with the one-based entry
                ' number if logging is enabled, then return False before anything is added.
                If (inGraphicalLoggingEnabled) Then cLogManager.LogManager.AddMessage(String.Format("Wind {0} - Unable to read Wind Shape Factor / Wave Drag Coefficient", tWindIndex), eMessageLevel.Major, inMessageFormat)
                Return False
            End If

            ' Wave Added Mass Coefficient
            If (Not (ReadDouble(tWorkingString, 13, tNewLoad.WaveAddedMassCoeff, tWorkingString))) Then
                If (inGraphicalLoggingEnabled) Then cLogManager.LogManager.AddMessage(String.Format("Wind {0} - Unable to read Wave Added Mass Coefficient", tWindIndex), eMessageLevel.Major, inMessageFormat)
                Return False
            End If

            ' Wave Lift Coefficient
            If (Not (ReadDouble(tWorkingString, 13, tNewLoad.WaveLiftCoeff, tWorkingString))) Then
                If (inGraphicalLoggingEnabled) Then cLogManager.LogManager.AddMessage(String.Format("Wind {0} - Unable to read Wave Lift Coefficient", tWindIndex), eMessageLevel.Major, inMessageFormat)
                Return False
            End If

            ' Wave Marine Growth
            If (Not (ReadDouble(tWorkingString, 13, tNewLoad.WaveMarineGrowth, tWorkingString))) Then
                If (inGraphicalLoggingEnabled) Then cLogManager.LogManager.AddMessage(String.Format("Wind {0} - Unable to read Wave Marine Growth", tWindIndex), eMessageLevel.Major, inMessageFormat)
                Return False
            End If

            ' Wave Growth Density
            If (Not (ReadDouble(tWorkingString, 13, tNewLoad.WaveGrowthDensity, tWorkingString))) Then
                If (inGraphicalLoggingEnabled) Then cLogManager.LogManager.AddMessage(String.Format("Wind {0} - Unable to read Wave Growth Density", tWindIndex), eMessageLevel.Major, inMessageFormat)
                Return False
            End If

            ' Successfully parsed the new Wind structure, so add to the List.
            Me.WindLoads.Add(tNewLoad)

            ' Finalise the parse and exit.
            outRemainingString = tWorkingString

            ' Exit
            Return True

        End Function

        ''' <summary>
        ''' Produces one table row per entry, in parse order. Row ids are one-based, so the entry
        ''' logged as Wind 1 gets id wind_1. Cross-page links must use this numbering.
        ''' </summary>
        Public Overrides Function ToHTML() As String

            Dim tStringToReturn As String = "<h1 id=""block_wind"">#$ WIND</h1>"
            tStringToReturn &= "<table id=""table_wind1"" class=""ceasar"">"
            tStringToReturn &= "<thead><tr>"
            tStringToReturn &= "<th>ID</th>"
            tStringToReturn &= "<th>1. Entry type</th>"
            tStringToReturn &= "<th>2. Wind shape factor or drag coeff</th>"
            tStringToReturn &= "<th>3. Wave added mass coeff</th>"
            tStringToReturn &= "<th>4. Wave lift coeff</th>"
            tStringToReturn &= "<th>5. Wave marine growth</th>"
            tStringToReturn &= "<th>6. Wave marine growth density</th>"
            tStringToReturn &= "</tr></thead><tbody>"

            ' An empty list yields a table with only the header row.
            For tWindIndex As Integer = 0 To Me.WindLoads.Count - 1
                tStringToReturn &= "<tr>"
                tStringToReturn &= String.Format("<td id=""wind_{0}"">id({0})</td>", tWindIndex + 1)               ' Add an ID tag for the cross-page reference.
                ' String.Format uses the current culture, so decimal separators in the table may
                ' differ from those in the file.
                tStringToReturn &= String.Format("<td>{0}</td>", Me.WindLoads(tWindIndex).EntryType)
                tStringToReturn &= String.Format("<td>{0}</td>", Me.WindLoads(tWindIndex).WindShapeFactor_WaveDragCoeff)
                tStringToReturn &= String.Format("<td>{0}</td>", Me.WindLoads(tWindIndex).WaveAddedMassCoeff)
                tStringToReturn &= String.Format("<td>{0}</td>", Me.WindLoads(tWindIndex).WaveLiftCoeff)
                tStringToReturn &= String.Format("<td>{0}</td>", Me.WindLoads(tWindIndex).WaveMarineGrowth)
                tStringToReturn &= String.Format("<td>{0}</td>", Me.WindLoads(tWindIndex).WaveGrowthDensity)
                tStringToReturn &= "</tr>"

            Next ' tWindIndex

            tStringToReturn &= "</tbody></table>"

            Return tStringToReturn

        End Function ' ToHTML

    End Class

End Namespace
