' Parses the SIF and tee header block into sC2SIFTees records and renders them back as an HTML
' table. ParseHeaderBlockContents walks the block's raw text and hands the unread remainder to
' ParseElementContents once per record. Each call reads thirty fields in a fixed order from the
' front of the string. It appends one record to the inherited SIFTees list only after every field
' has been read. ToHTML reads the same list and numbers rows from 1, matching the IDs used in
' parse error messages.
Imports ZENLELIX.C2Interface.Factory
Imports ZENLELIX.C2Interface.Structures
Imports ZENLELIX.PropGrid.Logger

Namespace HeaderBlocks

    ''' <summary>
    ''' The field order in ParseElementContents and the numbered column headers in ToHTML describe
    ''' the same thirty-field record in the same order, so the two must be changed together.
    ''' </summary>
    Public Class cC2HeaderBlock_SIFTees_V5
        Inherits cC2HeaderBlock_SIFTees

#Region "Constructors"

        ''' <summary>
        ''' Private parameterless constructor that chains to the public one with a fresh
        ''' cHeaderBlockGenerationData and an Unknown minor version, so it cannot be called from
        ''' outside the class.
        ''' </summary>
        Private Sub New()
            Me.New(New cHeaderBlockGenerationData, cC2ModelFactory.eC2FileVersionMinor.Unknown)
        End Sub

        ''' <summary>
        ''' Passes both arguments straight to the base constructor; this class adds no state of its
        ''' own and fills the inherited SIFTees list.
        ''' </summary>
        Public Sub New(ByVal inBlockGenerationData As cHeaderBlockGenerationData, ByVal inVersionMinor As cC2ModelFactory.eC2FileVersionMinor)
            MyBase.New(inBlockGenerationData, inVersionMinor)


        End Sub

#End Region 'Constructors

#Region "Methods"

#Region "Parsing"

        ''' <summary>
        ''' Returns True only when the whole block text is consumed record by record, and an empty
        ''' block returns True with zero records. The first record that fails stops parsing and
        ''' returns False, but records parsed before it stay in SIFTees.
        ''' </summary>
        Friend Overrides Function ParseHeaderBlockContents(Optional ByVal inGraphicalLoggingEnabled As Boolean = True, Optional ByVal inMessageFormat As cLogManager.eStoredFonts = cLogManager.eStoredFonts.using_log_settings) As Boolean
            ' Works on a local copy, so m_HeaderContents is left unchanged by parsing.
            Dim RemainingString As String = Me.m_HeaderContents
            ' Each successful ParseElementContents call replaces RemainingString with the text
            ' after the record it consumed, so the loop ends once the last record has taken the
            ' final characters. Passing the same variable as both input and ByRef output works
            ' because the input is copied by value first.
            While RemainingString <> ""
                If Not ParseElementContents(RemainingString, RemainingString, inGraphicalLoggingEnabled:=inGraphicalLoggingEnabled, inMessageFormat:=inMessageFormat) Then
                    Return False
                End If
            End While
            ' The summary counts the whole list, so any records SIFTees already held before this
            ' call are included in the number.
            If inGraphicalLoggingEnabled Then
                cLogManager.LogManager.AddMessage($"{SIFTees.Count} SIF/Tee Blocks detected", eMessageLevel.Info, inMessageFormat)
            End If
            Return True
        End Function

        ''' <summary>
        ''' Reads one record from the front of inStartingString. On success it appends the record to
        ''' SIFTees and sets outRemainingString to the unread rest. On any failure it returns False
        ''' without touching outRemainingString or the list, so the caller's string still starts at
        ''' the bad record.
        ''' </summary>
        Private Function ParseElementContents(ByVal inStartingString As String, ByRef outRemainingString As String, Optional ByVal inGraphicalLoggingEnabled As Boolean = True, Optional ByVal inMessageFormat As cLogManager.eStoredFonts = cLogManager.eStoredFonts.using_log_settings) As Boolean
            Dim RemainingString As String = inStartingString
            ' This is one-based, matching the record's id(CurrentID) in the table.
            Dim CurrentID As Integer = SIFTees.Count + 1
            ' Fields are filled in place on this temporary structure, which reaches SIFTees only
            ' after all thirty reads have succeeded.
            Dim TempTee As New sC2SIFTees

            ' Every read takes the current remainder, the same argument 13 and the target field,
            ' then writes the unread rest back to RemainingString. The reads must therefore stay
            ' in this order to line up with the record's fields. Fields 1 and 2 are read as
            ' integers.
            If Not ReadInteger(RemainingString, 13, TempTee.Node, RemainingString) Then
                If (inGraphicalLoggingEnabled) Then
                    cLogManager.LogManager.AddMessage($"SIF Tee {CurrentID} - Unable to read Node", eMessageLevel.Error, inMessageFormat)
                End If
                Return False
            End If
            If Not ReadInteger(RemainingString, 13, TempTee.Type, RemainingString) Then
                If (inGraphicalLoggingEnabled) Then
                    cLogManager.LogManager.AddMessage($"SIF Tee {CurrentID} - Unable to read Type", eMessageLevel.Error, inMessageFormat)
                End If
                Return False
            End If
            If Not ReadDouble(RemainingString, 13, TempTee.SIFI, RemainingString) Then
                If (inGraphicalLoggingEnabled) Then
                    cLogManager.LogManager.AddMessage($"SIF Tee {CurrentID} - Unable to read SIFI", eMessageLevel.Error, inMessageFormat)
                End If
                Return False
            End If
            If Not ReadDouble(RemainingString, 13, TempTee.SIFO, RemainingString) Then
                If (inGraphicalLoggingEnabled) Then
                    cLogManager.LogManager.AddMessage($"SIF Tee {CurrentID} - Unable to read SIFO", eMessageLevel.Error, inMessageFormat)
                End If
                Return False
            End If
            If Not ReadDouble(RemainingString, 13, TempTee.Weld, RemainingString) Then
                If (inGraphicalLoggingEnabled) Then
                    cLogManager.LogManager.AddMessage($"SIF Tee {CurrentID} - Unable to read Weld", eMessageLevel.Error, inMessageFormat)
                End If
                Return False
            End If
            If Not ReadDouble(RemainingString, 13, TempTee.FilletLength, RemainingString) Then
                If (inGraphicalLoggingEnabled) Then
                    cLogManager.LogManager.AddMessage($"SIF Tee {CurrentID} - Unable to read Fillet Length", eMessageLevel.Error, inMessageFormat)
                End If
                Return False
            End If
            If Not ReadDouble(RemainingString, 13, TempTee.PadThk, RemainingString) Then
                If (inGraphicalLoggingEnabled) Then
                    cLogManager.LogManager.AddMessage($"SIF Tee {CurrentID} - Unable to read PadThk", eMessageLevel.Error, inMessageFormat)
                End If
                Return False
            End If
            If Not ReadDouble(RemainingString, 13, TempTee.FtgRo, RemainingString) Then
                If (inGraphicalLoggingEnabled) Then
                    cLogManager.LogManager.AddMessage($"SIF Tee {CurrentID} - Unable to read FtgRo", eMessageLevel.Error, inMessageFormat)
                End If
                Return False
            End If
            If Not ReadDouble(RemainingString, 13, TempTee.CrotchR, RemainingString) Then
                If (inGraphicalLoggingEnabled) Then
                    cLogManager.LogManager.AddMessage($"SIF Tee {CurrentID} - Unable to read CrotchR", eMessageLevel.Error, inMessageFormat)
                End If
                Return False
            End If
            If Not ReadDouble(RemainingString, 13, TempTee.WeldID, RemainingString) Then
                If (inGraphicalLoggingEnabled) Then
                    cLogManager.LogManager.AddMessage($"SIF Tee {CurrentID} - Unable to read WeldID", eMessageLevel.Error, inMessageFormat)
                End If
                Return False
            End If
            If Not ReadDouble(RemainingString, 13, TempTee.B1, RemainingString) Then
                If (inGraphicalLoggingEnabled) Then
                    cLogManager.LogManager.AddMessage($"SIF Tee {CurrentID} - Unable to read B1", eMessageLevel.Error, inMessageFormat)
                End If
                Return False
            End If
            If Not ReadDouble(RemainingString, 13, TempTee.B2, RemainingString) Then
                If (inGraphicalLoggingEnabled) Then
                    cLogManager.LogManager.AddMessage($"SIF Tee {CurrentID} - Unable to read B2", eMessageLevel.Error, inMessageFormat)
                End If
                Return False
            End If
            If Not ReadDouble(RemainingString, 13, TempTee.InPlaneIndex, RemainingString) Then
                If (inGraphicalLoggingEnabled) Then
                    cLogManager.LogManager.AddMessage($"SIF Tee {CurrentID} - Unable to read InPlaneIndex", eMessageLevel.Error, inMessageFormat)
                End If
                Return False
            End If
            ' Field 14 is stored in OutPlantIndex and labelled OutPlaneIndex in the log message
            ' and in ToHTML.
            If Not ReadDouble(RemainingString, 13, TempTee.OutPlantIndex, RemainingString) Then
                If (inGraphicalLoggingEnabled) Then
                    cLogManager.LogManager.AddMessage($"SIF Tee {CurrentID} - Unable to read OutPlaneIndex", eMessageLevel.Error, inMessageFormat)
                End If
                Return False
            End If
            If Not ReadDouble(RemainingString, 13, TempTee.SIFTorsion, RemainingString) Then
                If (inGraphicalLoggingEnabled) Then
                    cLogManager.LogManager.AddMessage($"SIF Tee {CurrentID} - Unable to read Torsion SIF", eMessageLevel.Error, inMessageFormat)
                End If
                Return False
            End If
            If Not ReadDouble(RemainingString, 13, TempTee.SIFAxial, RemainingString) Then
                If (inGraphicalLoggingEnabled) Then
                    cLogManager.LogManager.AddMessage($"SIF Tee {CurrentID} - Unable to read Axial SIF", eMessageLevel.Error, inMessageFormat)
                End If
                Return False
            End If
            If Not ReadDouble(RemainingString, 13, TempTee.SIFPressure, RemainingString) Then
                If (inGraphicalLoggingEnabled) Then
                    cLogManager.LogManager.AddMessage($"SIF Tee {CurrentID} - Unable to read Pressure SIF", eMessageLevel.Error, inMessageFormat)
                End If
                Return False
            End If
            If Not ReadDouble(RemainingString, 13, TempTee.PressureIndex, RemainingString) Then
                If (inGraphicalLoggingEnabled) Then
                    cLogManager.LogManager.AddMessage($"SIF Tee {CurrentID} - Unable to read Pressure index", eMessageLevel.Error, inMessageFormat)
                End If
                Return False
            End If
            ' Fields 19 to 22 are kept only under the generic names Value19 to Value22 and are
            ' shown in ToHTML as they are.
            If Not ReadDouble(RemainingString, 13, TempTee.Value19, RemainingString) Then
                If (inGraphicalLoggingEnabled) Then
                    cLogManager.LogManager.AddMessage($"SIF Tee {CurrentID} - Unable to read Value 19", eMessageLevel.Error, inMessageFormat)
                End If
                Return False
            End If
            If Not ReadDouble(RemainingString, 13, TempTee.Value20, RemainingString) Then
                If (inGraphicalLoggingEnabled) Then
                    cLogManager.LogManager.AddMessage($"SIF Tee {CurrentID} - Unable to read Value 20", eMessageLevel.Error, inMessageFormat)
                End If
                Return False
            End If
            If Not ReadDouble(RemainingString, 13, TempTee.Value21, RemainingString) Then
                If (inGraphicalLoggingEnabled) Then
                    cLogManager.LogManager.AddMessage($"SIF Tee {CurrentID} - Unable to read Value 21", eMessageLevel.Error, inMessageFormat)
                End If
                Return False
            End If
            If Not ReadDouble(RemainingString, 13, TempTee.Value22, RemainingString) Then
                If (inGraphicalLoggingEnabled) Then
                    cLogManager.LogManager.AddMessage($"SIF Tee {CurrentID} - Unable to read Value 22", eMessageLevel.Error, inMessageFormat)
                End If
                Return False
            End If
            ' Fields 23 and 24 are the only text fields kept in the record, so they are read with
            ' ReadString rather than a numeric reader.
            If Not ReadString(RemainingString, 13, TempTee.Note1, RemainingString) Then
                If (inGraphicalLoggingEnabled) Then
                    cLogManager.LogManager.AddMessage($"SIF Tee {CurrentID} - Unable to read Note 1", eMessageLevel.Error, inMessageFormat)
                End If
                Return False
            End If
            If Not ReadString(RemainingString, 13, TempTee.Note2, RemainingString) Then
                If (inGraphicalLoggingEnabled) Then
                    cLogManager.LogManager.AddMessage($"SIF Tee {CurrentID} - Unable to read Note 2", eMessageLevel.Error, inMessageFormat)
                End If
                Return False
            End If
            ' Fields 25 and 26 come after the two notes in the record, so the axial and torsion
            ' indexes are read here rather than next to the pressure index.
            If Not ReadDouble(RemainingString, 13, TempTee.AxialIndex, RemainingString) Then
                If (inGraphicalLoggingEnabled) Then
                    cLogManager.LogManager.AddMessage($"SIF Tee {CurrentID} - Unable to read Axial Index", eMessageLevel.Error, inMessageFormat)
                End If
                Return False
            End If
            If Not ReadDouble(RemainingString, 13, TempTee.TorsionIndex, RemainingString) Then
                If (inGraphicalLoggingEnabled) Then
                    cLogManager.LogManager.AddMessage($"SIF Tee {CurrentID} - Unable to read Torsion Index", eMessageLevel.Error, inMessageFormat)
                End If
                Return False
            End If

            'Read last 4 fillers
            Dim TempString As String = ""
            ' Fields 27 to 30 must still be consumed so the next record starts at the right place,
            ' but their text goes into the throwaway TempString and is not stored. The loop
            ' counter doubles as the field number in the error, so a failure on the second filler
            ' reports Filler 28.
            For i As Integer = 27 To 30
                If Not ReadString(RemainingString, 13, TempString, RemainingString) Then
                    If (inGraphicalLoggingEnabled) Then
                        cLogManager.LogManager.AddMessage($"SIF Tee {CurrentID} - Unable to read Filler {i}", eMessageLevel.Error, inMessageFormat)
                    End If
                    Return False
                End If
            Next

            'We successfully parsed...
            'Add the element data
            SIFTees.Add(TempTee)

            'Set out params
            outRemainingString = RemainingString

            'Return result
            Return True
        End Function

#End Region 'Parsing

        ''' <summary>
        ''' Builds the whole table by string concatenation: an ID column and thirty numbered header
        ''' cells, then one row per entry in SIFTees. With no records it still returns the heading
        ''' and an empty table body.
        ''' </summary>
        Public Overrides Function ToHTML() As String

            Dim html As String = "<h1 id=""block_sifandtees"">#$ SIFANDTEES</h1>"

            ' Uses the same ceasar class as the uniform block's table in
            ' cC2HeaderBlock_Uniform_V5.
            html &= "<table id=""table_sifandtees1"" class=""ceasar"">"
            html &= "<thead><tr>"
            html &= "<th>ID</th>"
            html &= "<th>1. Node</th>"
            html &= "<th>2. Type</th>"
            html &= "<th>3. SIFI</th>"
            html &= "<th>4. SIFO</th>"
            html &= "<th>5. Weld</th>"
            html &= "<th>6. Fillet Length</th>"
            html &= "<th>7. PadThk</th>"
            html &= "<th>8. FtgRo</th>"
            html &= "<th>9. CrotchR</th>"
            html &= "<th>10. Weld ID</th>"
            html &= "<th>11. B1</th>"
            html &= "<th>12. B2</th>"
            html &= "<th>13. InPlaneIndex</th>"
            html &= "<th>14. OutPlaneIndex</th>"
            html &= "<th>15. SIF Torsion</th>"
            html &= "<th>16. SIF Axial</th>"
            html &= "<th>17. SIF Pressure</th>"
            html &= "<th>18. Pressure Index</th>"
            html &= "<th>19. Value 19</th>"
            html &= "<th>20. Value 20</th>"
            html &= "<th>21. Value 21</th>"
            html &= "<th>22. Value 22</th>"
            html &= "<th>23. Note 1</th>"
            html &= "<th>24. Note 2</th>"
            html &= "<th>25. Axial Index</th>"
            html &= "<th>26. Torsion Index</th>"
            html &= "<th>27. Unused</th>"
            html &= "<th>28. Unused</th>"
            html &= "<th>29. Unused</th>"
            html &= "<th>30. Unused</th>"
            html &= "</tr></thead><tbody>"

            ' Rows follow list order, so row i holds the record that was parsed (i+1)th. Values
            ' are inserted with their default string conversion.
            For i As Integer = 0 To Me.SIFTees.Count - 1
                html &= "<tr>"

                ' The cell id siftees_N and the label id(N) use the same one-based number that
                ' ParseElementContents logs as CurrentID, so the first record becomes siftees_1
                ' and id(1).
                html &= $"<td id=""siftees_{i + 1}"">id({i + 1})</td>"
                html &= $"<td>{SIFTees(i).Node}</td>"
                html &= $"<td>{SIFTees(i).Type}</td>"
                html &= $"<td>{SIFTees(i).SIFI}</td>"
                html &= $"<td>{SIFTees(i).SIFO}</td>"
                html &= $"<td>{SIFTees(i).Weld}</td>"
                html &= $"<td>{SIFTees(i).FilletLength}</td>"
                html &= $"<td>{SIFTees(i).PadThk}</td>"
                html &= $"<td>{SIFTees(i).FtgRo}</td>"
                html &= $"<td>{SIFTees(i).CrotchR}</td>"
                html &= $"<td>{SIFTees(i).WeldID}</td>"
                html &= $"<td>{SIFTees(i).B1}</td>"
                html &= $"<td>{SIFTees(i).B2}</td>"
                html &= $"<td>{SIFTees(i).InPlaneIndex}</td>"
                html &= $"<td>{SIFTees(i).OutPlantIndex}</td>"
                html &= $"<td>{SIFTees(i).SIFTorsion}</td>"
                html &= $"<td>{SIFTees(i).SIFAxial}</td>"
                html &= $"<td>{SIFTees(i).SIFPressure}</td>"
                html &= $"<td>{SIFTees(i).PressureIndex}</td>"
                html &= $"<td>{SIFTees(i).Value19}</td>"
                html &= $"<td>{SIFTees(i).Value20}</td>"
                html &= $"<td>{SIFTees(i).Value21}</td>"
                html &= $"<td>{SIFTees(i).Value22}</td>"
                html &= $"<td>{SIFTees(i).Note1}</td>"
                html &= $"<td>{SIFTees(i).Note2}</td>"
                html &= $"<td>{SIFTees(i).AxialIndex}</td>"
                html &= $"<td>{SIFTees(i).TorsionIndex}</td>"
                ' Four empty cells take the place of filler fields 27 to 30, which parsing
                ' discards. Each row therefore still has 31 cells, matching the ID column plus
                ' thirty headers.
                html &= $"<td></td>"
                html &= $"<td></td>"
                html &= $"<td></td>"
                html &= $"<td></td>"

                html &= "</tr>"

            Next

            html &= "</tbody></table>"

            Return html

        End Function

#End Region 'Methods

    End Class

End Namespace
