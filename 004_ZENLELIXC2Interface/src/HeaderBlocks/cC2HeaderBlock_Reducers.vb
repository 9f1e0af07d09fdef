' Parses the reducers section of a header into entries of five numbers and renders them as an HTML
' table. The abstract class holds the Reducers list and the V5 subclass fills it:
' ParseHeaderBlockContents keeps passing the unread text of m_HeaderContents to
' ParseElementContents until none is left, and each call reads diameter 2, thickness 2, alpha
' angle, R1 and R2 through ReadDouble before appending one entry. ToHTML reads the list back by
' position with one-based ids.
Imports ZENLELIX.Math
Imports ZENLELIX.PropGrid.Logger

Namespace HeaderBlocks
    Public MustInherit Class cC2HeaderBlock_Reducers
        Inherits cC2HeaderBlock

        ''' <summary>
        ''' Each element is one complete reducer entry, kept in the order it appears in the block
        ''' text.
        ''' </summary>
        Public Reducers As New List(Of Structures.sC2Reducer)

        Protected Sub New(inBlockGenerationData As Factory.cHeaderBlockGenerationData, inVersionMinor As Factory.cC2ModelFactory.eC2FileVersionMinor)
            MyBase.New(inBlockGenerationData, inVersionMinor)
        End Sub
    End Class

    Public Class cC2HeaderBlock_Reducers_V5 : Inherits cC2HeaderBlock_Reducers

        ''' <summary>
        ''' Private, so outside code must go through the public constructor with generation data and
        ''' a minor version.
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

            ' Repeats until the remaining text is empty; an empty or Nothing header skips the
            ' loop, logs zero blocks and returns True.
            While lStartingString <> ""
                ' The first unreadable field aborts the block with False and no count message,
                ' keeping the reducers already added.
                If Not ParseElementContents(lStartingString, lRemainingString, inGraphicalLoggingEnabled, inMessageFormat) Then
                    Return False
                End If

                lStartingString = lRemainingString
            End While

            If inGraphicalLoggingEnabled Then
                cLogManager.LogManager.AddMessage(String.Format("{0} Reducer Blocks detected", Reducers.Count), inMessageFormat:=inMessageFormat)
            End If

            Return True

        End Function

        Private Function ParseElementContents(inStartingString As String, ByRef outRemainingString As String, Optional inGraphicalLoggingEnabled As Boolean = True, Optional inMessageFormat As cLogManager.eStoredFonts = cLogManager.eStoredFonts.using_log_settings) As Boolean

            Dim lStartingString = inStartingString
            ' One-based index for log messages, as ToHTML shows the same entry.
            Dim lIndex = Reducers.Count + 1
            ' Added only after all five reads succeed, so a failed read never leaves a half-filled
            ' reducer in the list.
            Dim lTemp As New Structures.sC2Reducer

            ' ReadDouble writes the unread remainder back into lStartingString, so these reads
            ' must stay in the field order of the text.
            If Not ReadDouble(lStartingString, 13, lTemp.Diameter2, lStartingString) Then
                If inGraphicalLoggingEnabled Then cLogManager.LogManager.AddMessage(String.Format("Reducer {0} - Unable to read Diameter 2", lIndex), eMessageLevel.Error, inMessageFormat)
                Return False
            End If

            If Not ReadDouble(lStartingString, 13, lTemp.Thickness2, lStartingString) Then
                If inGraphicalLoggingEnabled Then cLogManager.LogManager.AddMessage(String.Format("Reducer {0} - Unable to read Thickness 2", lIndex), eMessageLevel.Error, inMessageFormat)
                Return False
            End If

            If Not ReadDouble(lStartingString, 13, lTemp.AlphaAngle, lStartingString) Then
                If inGraphicalLoggingEnabled Then cLogManager.LogManager.AddMessage(String.Format("Reducer {0} - Unable to read Alpha Angle", lIndex), eMessageLevel.Error, inMessageFormat)
                Return False
            End If

            If Not ReadDouble(lStartingString, 13, lTemp.R1, lStartingString) Then
                If inGraphicalLoggingEnabled Then cLogManager.LogManager.AddMessage(String.Format("Reducer {0} - Unable to read R1", lIndex), eMessageLevel.Error, inMessageFormat)
                Return False
            End If

            If Not ReadDouble(lStartingString, 13, lTemp.R2, lStartingString) Then
                If inGraphicalLoggingEnabled Then cLogManager.LogManager.AddMessage(String.Format("Reducer {0} - Unable to read R2", lIndex), eMessageLevel.Error, inMessageFormat)
                Return False
            End If

            Reducers.Add(lTemp)

            outRemainingString = lStartingString

            Return True

        End Function

        Public Overrides Function ToHTML() As String

            Dim lHTML As String = "<h1 id=""block_reducers"">#$ REDUCERS</h1>"

            lHTML &= "<table id=""table_reducers1"" class=""ceasar"">"
            lHTML &= "<thead><tr>"
            lHTML &= "<th>ID</th>"
            ' Columns 1 to 5 track the read order in ParseElementContents; with no reducers only
            ' the heading and column headers are emitted.
            lHTML &= "<th>1. Diameter2</th>"
            lHTML &= "<th>2. Thicknes2</th>"
            lHTML &= "<th>3. Alpha Angle</th>"
            lHTML &= "<th>4. R1</th>"
            lHTML &= "<th>5. R2</th>"
            lHTML &= "</tr></thead><tbody>"

            For i = 0 To Reducers.Count - 1

                lHTML &= "<tr>"
                lHTML &= String.Format("<td id=""reducer_{0}"">id({0})</td>", i + 1)
                ' String.Format prints each double with the current culture's number format.
                lHTML &= String.Format("<td>{0}</td>", Reducers(i).Diameter2)
                lHTML &= String.Format("<td>{0}</td>", Reducers(i).Thickness2)
                lHTML &= String.Format("<td>{0}</td>", Reducers(i).AlphaAngle)
                lHTML &= String.Format("<td>{0}</td>", Reducers(i).R1)
                lHTML &= String.Format("<td>{0}</td>", Reducers(i).R2)
                lHTML &= "</tr>"

            Next

            lHTML &= "</tbody></table>"

            Return lHTML

        End Function

    End Class

End Namespace
