' Parses the uniform load block into groups of load vectors and renders them as an HTML table.
' ParseHeaderBlockContents hands the block's raw text to ParseElementContents repeatedly. Each
' call reads a number of UX, UY, UZ and GFlag vectors set by the minor version and appends them as
' one record to the inherited UniformLoads list. ToHTML reads that list back and picks its header
' columns from the same m_VersionMinor, so headers and row cells line up only when both use the
' same version.
Imports ZENLELIX.C2Interface.Factory
Imports ZENLELIX.C2Interface.Structures
Imports ZENLELIX.PropGrid.Logger

Namespace HeaderBlocks

    Public Class cC2HeaderBlock_Uniform_V5
        Inherits cC2HeaderBlock_Uniform

#Region "Constructors"

        ''' <summary>
        ''' Private parameterless constructor that chains to the public one with a fresh
        ''' cHeaderBlockGenerationData and an Unknown minor version. A block built this way throws
        ''' on the first record of non-empty content, because Unknown is not among the versions
        ''' ParseElementContents accepts.
        ''' </summary>
        Private Sub New()
            Me.New(New cHeaderBlockGenerationData, cC2ModelFactory.eC2FileVersionMinor.Unknown)
        End Sub

        ''' <summary>
        ''' Passes both arguments to the base constructor, which creates the empty UniformLoads list
        ''' that this class fills.
        ''' </summary>
        Public Sub New(ByVal inBlockGenerationData As cHeaderBlockGenerationData, ByVal inVersionMinor As cC2ModelFactory.eC2FileVersionMinor)
            MyBase.New(inBlockGenerationData, inVersionMinor)


        End Sub

#End Region

#Region "Methods"

#Region "Parsing"

        ''' <summary>
        ''' Returns True only when the whole block text is consumed, and an empty block returns True
        ''' with no records. The first failing record stops parsing with False, while earlier
        ''' records remain in UniformLoads. An unexpected minor version surfaces as an
        ''' ArgumentException rather than False.
        ''' </summary>
        Friend Overrides Function ParseHeaderBlockContents(Optional ByVal inGraphicalLoggingEnabled As Boolean = True, Optional ByVal inMessageFormat As cLogManager.eStoredFonts = cLogManager.eStoredFonts.using_log_settings) As Boolean
            Dim RemainingString As String = Me.m_HeaderContents
            While RemainingString <> ""
                If Not ParseElementContents(RemainingString, RemainingString, inGraphicalLoggingEnabled:=inGraphicalLoggingEnabled, inMessageFormat:=inMessageFormat) Then
                    Return False
                End If
            End While
            If inGraphicalLoggingEnabled Then
                ' Counts records, not vectors: ten records of nine vectors each are reported as 10
                ' Uniform Blocks.
                cLogManager.LogManager.AddMessage($"{UniformLoads.Count} Uniform Blocks detected", eMessageLevel.Info, inMessageFormat)
            End If
            Return True
        End Function

        ''' <summary>
        ''' Reads one record of MaxVector load vectors from the front of inStartingString. On
        ''' success it appends them as one inner list to UniformLoads and sets outRemainingString to
        ''' the unread rest. On failure it returns False and leaves both untouched.
        ''' </summary>
        Private Function ParseElementContents(ByVal inStartingString As String, ByRef outRemainingString As String, Optional ByVal inGraphicalLoggingEnabled As Boolean = True, Optional ByVal inMessageFormat As cLogManager.eStoredFonts = cLogManager.eStoredFonts.using_log_settings) As Boolean
            Dim RemainingString As String = inStartingString
            ' This is one-based, matching the record's id(CurrentID) in the table.
            Dim CurrentID As Integer = Me.UniformLoads.Count + 1

            ' Holds this record's vectors and is added to UniformLoads only after every vector has
            ' been read, so a failed record leaves no partial entry.
            Dim TempLoadVectors As New List(Of sC2Uniform)

            'Parse the thing for each vector
            Dim MaxVector As Integer
            ' The vector count depends on the minor version: V10 records hold 3 vectors (12
            ' values), and V11 or V14 records hold 9 vectors (36 values). Any other version,
            ' including Unknown, throws instead of returning False, and nothing here catches the
            ' exception.
            Select Case m_VersionMinor
                Case cC2ModelFactory.eC2FileVersionMinor.V10
                    MaxVector = 3
                Case cC2ModelFactory.eC2FileVersionMinor.V11, cC2ModelFactory.eC2FileVersionMinor.V14
                    MaxVector = 9
                Case Else
                    Throw New ArgumentException("Unexpected minor version.")
            End Select

            ' Each pass reads four fields in order, each with the same argument 13: UX, UY and UZ
            ' as doubles and GFlag as an integer. Errors name both the record and the vector, so a
            ' bad UY in the second vector of the first record logs Uniform Load 1 - Vector 2.
            For i As Integer = 1 To MaxVector
                Dim TEMPLoad As New sC2Uniform
                If Not ReadDouble(RemainingString, 13, TEMPLoad.UX, RemainingString) Then
                    If (inGraphicalLoggingEnabled) Then
                        cLogManager.LogManager.AddMessage($"Uniform Load {CurrentID} - Vector {i} - Unable to read UX", eMessageLevel.Error, inMessageFormat)
                    End If
                    Return False
                End If

                If Not ReadDouble(RemainingString, 13, TEMPLoad.UY, RemainingString) Then
                    If (inGraphicalLoggingEnabled) Then
                        cLogManager.LogManager.AddMessage($"Uniform Load {CurrentID} - Vector {i} - Unable to read UY", eMessageLevel.Error, inMessageFormat)
                    End If
                    Return False
                End If

                If Not ReadDouble(RemainingString, 13, TEMPLoad.UZ, RemainingString) Then
                    If (inGraphicalLoggingEnabled) Then
                        cLogManager.LogManager.AddMessage($"Uniform Load {CurrentID} - Vector {i} - Unable to read UZ", eMessageLevel.Error, inMessageFormat)
                    End If
                    Return False
                End If

                If Not ReadInteger(RemainingString, 13, TEMPLoad.GFlag, RemainingString) Then
                    If (inGraphicalLoggingEnabled) Then
                        cLogManager.LogManager.AddMessage($"Uniform Load {CurrentID} - Vector {i} - Unable to read GFlag", eMessageLevel.Error, inMessageFormat)
                    End If
                    Return False

                End If

                TempLoadVectors.Add(TEMPLoad)
            Next

            'We successfully parsed...
            'Add the element data
            Me.UniformLoads.Add(TempLoadVectors)

            'Set out params
            outRemainingString = RemainingString

            'Return result
            Return True
        End Function

#End Region 'Parsing

        ''' <summary>
        ''' Builds the table by string concatenation: an explanatory paragraph, an ID column, header
        ''' cells for the vectors, then one row per record. With no records it still returns the
        ''' heading, the text and the headers.
        ''' </summary>
        Public Overrides Function ToHTML() As String

            Dim fileOutputString As String = "<h1 id=""block_uniform"">#$ UNIFORM</h1>"
            fileOutputString &= "<div>Three vectors with UX, UY, UZ and G flag are specified. Uniform load pointer in the elements table controls which elements are the loads applied to "
            fileOutputString &= "(the loads are also applied to subsequent elements until new pointer has been set).</div>"
            fileOutputString &= "<table id=""table_uniform1"" class=""ceasar"">"
            fileOutputString &= "<thead><tr>"
            fileOutputString &= "<th>ID</th>"
            fileOutputString &= "<th>1. UX (vec&nbsp;1)</th>"
            fileOutputString &= "<th>2. UY (vec&nbsp;1)</th>"
            fileOutputString &= "<th>3. UZ (vec&nbsp;1)</th>"
            fileOutputString &= "<th>4. G Flag (vec&nbsp;1)</th>"
            fileOutputString &= "<th>5. UX (vec&nbsp;2)</th>"
            fileOutputString &= "<th>6. UY (vec&nbsp;2)</th>"
            fileOutputString &= "<th>7. UZ (vec&nbsp;2)</th>"
            fileOutputString &= "<th>8. G Flag (vec&nbsp;2)</th>"
            fileOutputString &= "<th>9. UX (vec&nbsp;3)</th>"
            fileOutputString &= "<th>10. UY (vec&nbsp;3)</th>"
            fileOutputString &= "<th>11. UZ (vec&nbsp;3)</th>"
            fileOutputString &= "<th>12. G Flag (vec&nbsp;3)</th>"

            ' The first twelve header cells cover the three vectors that every version has. V11
            ' and V14 add 24 more for vectors 4 to 9, giving 36, the same count
            ' ParseElementContents reads for those versions.
            If m_VersionMinor = cC2ModelFactory.eC2FileVersionMinor.V11 OrElse m_VersionMinor = cC2ModelFactory.eC2FileVersionMinor.V14 Then

                fileOutputString &= "<th>13. UX (vec&nbsp;4)</th>"
                fileOutputString &= "<th>14. UY (vec&nbsp;4)</th>"
                fileOutputString &= "<th>15. UZ (vec&nbsp;4)</th>"
                fileOutputString &= "<th>16. G Flag (vec&nbsp;4)</th>"
                fileOutputString &= "<th>17. UX (vec&nbsp;5)</th>"
                fileOutputString &= "<th>18. UY (vec&nbsp;5)</th>"
                fileOutputString &= "<th>19. UZ (vec&nbsp;5)</th>"
                fileOutputString &= "<th>20. G Flag (vec&nbsp;5)</th>"
                fileOutputString &= "<th>21. UX (vec&nbsp;6)</th>"
                fileOutputString &= "<th>22. UY (vec&nbsp;6)</th>"
                fileOutputString &= "<th>23. UZ (vec&nbsp;6)</th>"
                fileOutputString &= "<th>24. G Flag (vec&nbsp;6)</th>"
                fileOutputString &= "<th>25. UX (vec&nbsp;7)</th>"
                fileOutputString &= "<th>26. UY (vec&nbsp;7)</th>"
                fileOutputString &= "<th>27. UZ (vec&nbsp;7)</th>"
                fileOutputString &= "<th>28. G Flag (vec&nbsp;7)</th>"
                fileOutputString &= "<th>29. UX (vec&nbsp;8)</th>"
                fileOutputString &= "<th>30. UY (vec&nbsp;8)</th>"
                fileOutputString &= "<th>31. UZ (vec&nbsp;8)</th>"
                fileOutputString &= "<th>32. G Flag (vec&nbsp;8)</th>"
                fileOutputString &= "<th>33. UX (vec&nbsp;9)</th>"
                fileOutputString &= "<th>34. UY (vec&nbsp;9)</th>"
                fileOutputString &= "<th>35. UZ (vec&nbsp;9)</th>"
                fileOutputString &= "<th>36. G Flag (vec&nbsp;9)</th>"

            End If

            fileOutputString &= "</tr></thead><tbody>"

            ' Row cells come from the stored vectors, not from m_VersionMinor, so each row has
            ' four cells per vector it holds. A V11 record gives 36 data cells plus the ID cell,
            ' matching the 37 header cells.
            For i As Integer = 0 To Me.UniformLoads.Count - 1
                fileOutputString &= "<tr>"

                ' Uses the same one-based number as CurrentID in the parse error messages, so the
                ' first record becomes uniformload_1 and id(1).
                fileOutputString &= $"<td id=""uniformload_{i + 1}"">id({i + 1})</td>"
                For j As Integer = 0 To Me.UniformLoads(i).Count - 1
                    fileOutputString &= $"<td>{Me.UniformLoads(i)(j).UX}</td>"
                    fileOutputString &= $"<td>{Me.UniformLoads(i)(j).UY}</td>"
                    fileOutputString &= $"<td>{Me.UniformLoads(i)(j).UZ}</td>"
                    fileOutputString &= $"<td>{Me.UniformLoads(i)(j).GFlag}</td>"
                Next

                fileOutputString &= "</tr>"
            Next

            fileOutputString &= "</tbody></table>"

            Return fileOutputString

        End Function

#End Region 'Methods

    End Class

End Namespace
