' Parses the offsets section of a header into entries of six numbers and renders them as an HTML
' table. The abstract class owns the Offsets list and the V5 subclass fills it:
' ParseHeaderBlockContents keeps handing the unread text of m_HeaderContents to
' ParseElementContents, which reads six doubles through ReadDouble and appends one entry. ToHTML
' reads the same list back by position, so row order is text order. Messages go to cLogManager
' only while the graphical logging flag is set.
Imports ZENLELIX.Math
Imports ZENLELIX.PropGrid.Logger

Namespace HeaderBlocks
    Public MustInherit Class cC2HeaderBlock_Offsets
        Inherits cC2HeaderBlock

        ''' <summary>
        ''' Filled in the order entries appear in the block text; each element holds both the from
        ''' and to offsets of one entry, and only complete entries are added.
        ''' </summary>
        Public Offsets As New List(Of Structures.sC2Offset)

        Protected Sub New(inBlockGenerationData As Factory.cHeaderBlockGenerationData, inVersionMinor As Factory.cC2ModelFactory.eC2FileVersionMinor)
            MyBase.New(inBlockGenerationData, inVersionMinor)
        End Sub
    End Class

    Public Class cC2HeaderBlock_Offsets_V5 : Inherits cC2HeaderBlock_Offsets

        ''' <summary>
        ''' Private, so outside code must supply generation data and a version; this one passes a
        ''' newly constructed generation data object and the Unknown minor version.
        ''' </summary>
        Private Sub New()
            MyBase.New(New Factory.cHeaderBlockGenerationData(), Factory.cC2ModelFactory.eC2FileVersionMinor.Unknown)
        End Sub

        Public Sub New(inBlockGenerationData As Factory.cHeaderBlockGenerationData, inVersionMinor As Factory.cC2ModelFactory.eC2FileVersionMinor)
            MyBase.New(inBlockGenerationData, inVersionMinor)
        End Sub

        Friend Overrides Function ParseHeaderBlockContents(Optional inGraphicalLoggingEnabled As Boolean = True, Optional inMessageFormat As cLogManager.eStoredFonts = cLogManager.eStoredFonts.using_log_settings) As Boolean

            Dim lStartingString = m_HeaderContents
            Dim lRemainingString As String = ""

            ' Each pass consumes one entry and hands back the unread tail, so the loop ends once
            ' nothing is left; an empty or Nothing header (VB compares Nothing as equal to "")
            ' logs zero blocks and returns True.
            While lStartingString <> ""
                ' Any unreadable field stops the whole block with False and skips the count
                ' message, while entries parsed before it stay in Offsets.
                If Not ParseElementContents(lStartingString, lRemainingString, inGraphicalLoggingEnabled, inMessageFormat) Then
                    Return False
                End If

                lStartingString = lRemainingString
            End While

            If inGraphicalLoggingEnabled Then
                cLogManager.LogManager.AddMessage(String.Format("{0} Offset Blocks detected", Offsets.Count), inMessageFormat:=inMessageFormat)
            End If

            Return True

        End Function

        Private Function ParseElementContents(inStartingString As String, ByRef outRemainingString As String, Optional inGraphicalLoggingEnabled As Boolean = True, Optional inMessageFormat As cLogManager.eStoredFonts = cLogManager.eStoredFonts.using_log_settings) As Boolean

            Dim lStartingString = inStartingString
            ' One-based, so the third entry logs as "Offset 3", as ToHTML shows it as id(3).
            Dim lIndex = Offsets.Count + 1
            ' Added only after all six reads succeed, so a failure part way never leaves a
            ' half-filled entry in the list.
            Dim lTemp As New Structures.sC2Offset

            ' ReadDouble writes the unread remainder back into lStartingString, so the six reads
            ' consume the entry strictly left to right: from X, Y, Z, then to X, Y, Z.
            If Not ReadDouble(lStartingString, 13, lTemp.From_Offset_X, lStartingString) Then
                If inGraphicalLoggingEnabled Then cLogManager.LogManager.AddMessage(String.Format("Offset {0} - Unable to read From Offset X", lIndex), eMessageLevel.Error, inMessageFormat)
                Return False
            End If

            If Not ReadDouble(lStartingString, 13, lTemp.From_Offset_Y, lStartingString) Then
                If inGraphicalLoggingEnabled Then cLogManager.LogManager.AddMessage(String.Format("Offset {0} - Unable to read From Offset Y", lIndex), eMessageLevel.Error, inMessageFormat)
                Return False
            End If

            If Not ReadDouble(lStartingString, 13, lTemp.From_Offset_Z, lStartingString) Then
                If inGraphicalLoggingEnabled Then cLogManager.LogManager.AddMessage(String.Format("Offset {0} - Unable to read From Offset Z", lIndex), eMessageLevel.Error, inMessageFormat)
                Return False
            End If

            If Not ReadDouble(lStartingString, 13, lTemp.To_Offset_X, lStartingString) Then
                If inGraphicalLoggingEnabled Then cLogManager.LogManager.AddMessage(String.Format("Offset {0} - Unable to read To Offset X", lIndex), eMessageLevel.Error, inMessageFormat)
                Return False
            End If

            If Not ReadDouble(lStartingString, 13, lTemp.To_Offset_Y, lStartingString) Then
                If inGraphicalLoggingEnabled Then cLogManager.LogManager.AddMessage(String.Format("Offset {0} - Unable to read To Offset Y", lIndex), eMessageLevel.Error, inMessageFormat)
                Return False
            End If

            If Not ReadDouble(lStartingString, 13, lTemp.To_Offset_Z, lStartingString) Then
                If inGraphicalLoggingEnabled Then cLogManager.LogManager.AddMessage(String.Format("Offset {0} - Unable to read To Offset Z", lIndex), eMessageLevel.Error, inMessageFormat)
                Return False
            End If

            Offsets.Add(lTemp)

            outRemainingString = lStartingString

            Return True

        End Function

        Public Overrides Function ToHTML() As String

            Dim lHTML As String = "<h1 id=""block_offsets"">#$ OFFSETS</h1>"

            lHTML &= "<table id=""table_offsets1"" class=""ceasar"">"
            lHTML &= "<thead><tr>"
            lHTML &= "<th>ID</th>"
            ' Columns 1 to 6 follow the read order in ParseElementContents, so a new field has to
            ' be added in both places.
            lHTML &= "<th>1. From Node UX Offset</th>"
            lHTML &= "<th>2. From Node UY Offset</th>"
            lHTML &= "<th>3. From Node UZ Offset</th>"
            lHTML &= "<th>4. To Node UX Offset</th>"
            lHTML &= "<th>5. To Node UY Offset</th>"
            lHTML &= "<th>6. To Node UZ Offset</th>"
            lHTML &= "</tr></thead><tbody>"

            ' With no entries only the heading and column headers are emitted.
            For i = 0 To Offsets.Count - 1

                lHTML &= "<tr>"
                ' One-based id, matching the column header numbering and the log index.
                lHTML &= String.Format("<td id=""offset_{0}"">id({0})</td>", i + 1)
                ' String.Format prints each double with the current culture's number format.
                lHTML &= String.Format("<td>{0}</td>", Offsets(i).From_Offset_X)
                lHTML &= String.Format("<td>{0}</td>", Offsets(i).From_Offset_Y)
                lHTML &= String.Format("<td>{0}</td>", Offsets(i).From_Offset_Z)
                lHTML &= String.Format("<td>{0}</td>", Offsets(i).To_Offset_X)
                lHTML &= String.Format("<td>{0}</td>", Offsets(i).To_Offset_Y)
                lHTML &= String.Format("<td>{0}</td>", Offsets(i).To_Offset_Z)
                lHTML &= "</tr>"

            Next

            lHTML &= "</tbody></table>"

            Return lHTML

        End Function
    End Class

End Namespace
