' Reads the equipment section of a header block's stored text into a list of paired equipment
' records and renders that list as an HTML table. Parsing repeatedly takes one pair from the front
' of the remaining text until nothing is left. Each pair is two items of seventeen fields, twelve
' kept and five read and discarded. The text left after each read feeds the next read, so the
' field order here must match the order in the text. ToHTML only reads the list that parsing
' filled, so it shows nothing until ParseHeaderBlockContents has run.
Option Explicit On
Option Strict On

Imports ZENLELIX.C2Interface.Factory
Imports ZENLELIX.C2Interface.Structures
Imports ZENLELIX.PropGrid.Logger

Namespace HeaderBlocks
    ''' <summary>
    ''' Shared base for the equipment block: it holds the parsed pairs, and the subclass below fills
    ''' and renders them.
    ''' </summary>
    Public MustInherit Class cC2HeaderBlock_Equipment
        Inherits cC2HeaderBlock
        ''' <summary>
        ''' Each entry is one pair, where Item1 is the first item read and Item2 the second. Parsing
        ''' appends to this list and never clears it, so parsing the same block twice would add
        ''' every pair again.
        ''' </summary>
        Public Equipment As List(Of Tuple(Of sC2Equipment, sC2Equipment)) = New List(Of Tuple(Of sC2Equipment, sC2Equipment))
        ''' <summary>
        ''' Passes the generation data and minor version straight to the base block unchanged.
        ''' </summary>
        Protected Sub New(ByVal inBlockGenerationData As cHeaderBlockGenerationData, ByVal inVersionMinor As cC2ModelFactory.eC2FileVersionMinor)
            MyBase.New(inBlockGenerationData, inVersionMinor)
        End Sub
    End Class

    Public Class cC2HeaderBlock_Equipment_V5
        Inherits cC2HeaderBlock_Equipment
        ''' <summary>
        ''' Private parameterless constructor: it builds the block with fresh generation data and an
        ''' Unknown minor version, and only code inside this class can call it.
        ''' </summary>
        Private Sub New()
            MyBase.New(New cHeaderBlockGenerationData, cC2ModelFactory.eC2FileVersionMinor.Unknown)
        End Sub

        Public Sub New(ByVal inBlockGenerationData As cHeaderBlockGenerationData, ByVal inVersionMinor As cC2ModelFactory.eC2FileVersionMinor)
            MyBase.New(inBlockGenerationData, inVersionMinor)
        End Sub
        ''' <summary>
        ''' Takes pairs from the stored contents until the text is used up. It returns False at the
        ''' first pair that fails, and pairs already added stay in Equipment. Empty contents run no
        ''' loop, log 0 and return True.
        ''' </summary>
        Friend Overrides Function ParseHeaderBlockContents(Optional inGraphicalLoggingEnabled As Boolean = True, Optional inMessageFormat As cLogManager.eStoredFonts = cLogManager.eStoredFonts.using_log_settings) As Boolean
            Dim strRemainingText As String = m_HeaderContents
            ' The loop stops only when ParseElementContents has consumed the whole text. On
            ' failure it returns before this test is reached again.
            While strRemainingText <> ""
                If Not ParseElementContents(strRemainingText, strRemainingText, inGraphicalLoggingEnabled, inMessageFormat) Then
                    Return False
                End If
            End While
            ' Example: contents holding three full pairs, 102 fields in all, log "3 Equipment
            ' Blocks detected".
            If inGraphicalLoggingEnabled Then cLogManager.LogManager.AddMessage($"{Equipment.Count} Equipment Blocks detected", eMessageLevel.Trace, inMessageFormat)

            Return True
        End Function

        ''' <summary>
        ''' Parses one pair from the start of inStartingString and sets outRemainingString to the
        ''' text after it. On failure neither the list nor outRemainingString is changed.
        ''' </summary>
        Private Function ParseElementContents(ByVal inStartingString As String, ByRef outRemainingString As String, Optional inGraphicalLoggingEnabled As Boolean = True, Optional inMessageFormat As cLogManager.eStoredFonts = cLogManager.eStoredFonts.using_log_settings) As Boolean
            Dim strWorkingText = inStartingString
            ' This is one-based, so log messages number pairs as ToHTML does.
            Dim intEquipmentIndex = Me.Equipment.Count + 1
            'Local Elements
            Dim localEquipmentElement1 As New sC2Equipment
            Dim localEquipmentElement2 As New sC2Equipment

            ' Item 1 is read first and item 2 then continues from the text item 1 left, so the two
            ' items must lie back to back in the text.
            If Not ParseElementContents_Single(intEquipmentIndex, 1, strWorkingText, strWorkingText, localEquipmentElement1, inGraphicalLoggingEnabled, inMessageFormat) Then
                Return False
            End If
            If Not ParseElementContents_Single(intEquipmentIndex, 2, strWorkingText, strWorkingText, localEquipmentElement2, inGraphicalLoggingEnabled, inMessageFormat) Then
                Return False
            End If

            'Add data to the list and set remaining string
            Me.Equipment.Add(New Tuple(Of sC2Equipment, sC2Equipment)(localEquipmentElement1, localEquipmentElement2))
            ' The pair was added just above, only after both items were read. A pair with a bad
            ' second item therefore adds nothing and leaves the caller's text where it was.
            outRemainingString = strWorkingText

            Return True
        End Function

        ''' <summary>
        ''' Reads one item's seventeen fields in a fixed order into outData, each read starting
        ''' where the last stopped. Failure at any field logs which pair, item and field it was and
        ''' returns False, leaving outRemainingString as it was.
        ''' </summary>
        Private Function ParseElementContents_Single(ByVal inEquipmentIndex As Integer, ByVal inItemIndex As Integer, ByVal inStartingString As String, ByRef outRemainingString As String, ByRef outData As sC2Equipment, Optional inGraphicalLoggingEnabled As Boolean = True, Optional inMessageFormat As cLogManager.eStoredFonts = cLogManager.eStoredFonts.using_log_settings) As Boolean
            Dim strWorkingText = inStartingString

            ' The node number is read first, as an integer, and the rest of the item follows from
            ' the text left after it.
            If Not ReadInteger(strWorkingText, 13, outData.NodeNum, strWorkingText) Then
                If inGraphicalLoggingEnabled Then cLogManager.LogManager.AddMessage($"Equipment {inEquipmentIndex} - Item {inItemIndex} - Unable to read ", eMessageLevel.ErrorInternal, inMessageFormat)
                Return False
            End If
            If Not ReadDouble(strWorkingText, 13, outData.LimitingLoadValue_FX, strWorkingText) Then
                If inGraphicalLoggingEnabled Then cLogManager.LogManager.AddMessage($"Equipment {inEquipmentIndex} - Item {inItemIndex} - Unable to read Limiting Load Value - FX", eMessageLevel.ErrorInternal, inMessageFormat)
                Return False
            End If
            If Not ReadDouble(strWorkingText, 13, outData.LimitingLoadValue_FY, strWorkingText) Then
                If inGraphicalLoggingEnabled Then cLogManager.LogManager.AddMessage($"Equipment {inEquipmentIndex} - Item {inItemIndex} - Unable to read Limiting Load Value - FY", eMessageLevel.ErrorInternal, inMessageFormat)
                Return False
            End If
            If Not ReadDouble(strWorkingText, 13, outData.LimitingLoadValue_FZ, strWorkingText) Then
                If inGraphicalLoggingEnabled Then cLogManager.LogManager.AddMessage($"Equipment {inEquipmentIndex} - Item {inItemIndex} - Unable to read Limiting Load Value - FZ", eMessageLevel.ErrorInternal, inMessageFormat)
                Return False
            End If
            If Not ReadDouble(strWorkingText, 13, outData.LimitingLoadValue_MX, strWorkingText) Then
                If inGraphicalLoggingEnabled Then cLogManager.LogManager.AddMessage($"Equipment {inEquipmentIndex} - Item {inItemIndex} - Unable to read Limiting Load Value - MX", eMessageLevel.ErrorInternal, inMessageFormat)
                Return False
            End If
            If Not ReadDouble(strWorkingText, 13, outData.LimitingLoadValue_MY, strWorkingText) Then
                If inGraphicalLoggingEnabled Then cLogManager.LogManager.AddMessage($"Equipment {inEquipmentIndex} - Item {inItemIndex} - Unable to read Limiting Load Value - MY", eMessageLevel.ErrorInternal, inMessageFormat)
                Return False
            End If
            If Not ReadDouble(strWorkingText, 13, outData.LimitingLoadValue_MZ, strWorkingText) Then
                If inGraphicalLoggingEnabled Then cLogManager.LogManager.AddMessage($"Equipment {inEquipmentIndex} - Item {inItemIndex} - Unable to read Limiting Load Value - MZ", eMessageLevel.ErrorInternal, inMessageFormat)
                Return False
            End If
            If Not ReadDouble(strWorkingText, 13, outData.RefAxisDirCos_CosX, strWorkingText) Then
                If inGraphicalLoggingEnabled Then cLogManager.LogManager.AddMessage($"Equipment {inEquipmentIndex} - Item {inItemIndex} - Unable to read Reference Axis Direction Cosine X", eMessageLevel.ErrorInternal, inMessageFormat)
                Return False
            End If
            If Not ReadDouble(strWorkingText, 13, outData.RefAxisDirCos_CosY, strWorkingText) Then
                If inGraphicalLoggingEnabled Then cLogManager.LogManager.AddMessage($"Equipment {inEquipmentIndex} - Item {inItemIndex} - Unable to read Reference Axis Direction Cosine Y", eMessageLevel.ErrorInternal, inMessageFormat)
                Return False
            End If
            If Not ReadDouble(strWorkingText, 13, outData.RefAxisDirCos_CosZ, strWorkingText) Then
                If inGraphicalLoggingEnabled Then cLogManager.LogManager.AddMessage($"Equipment {inEquipmentIndex} - Item {inItemIndex} - Unable to read Reference Axis Direction Cosine Z", eMessageLevel.ErrorInternal, inMessageFormat)
                Return False
            End If
            ' The flange rating is read as a double, while the interacting method that follows is
            ' read as an integer like the node number.
            If Not ReadDouble(strWorkingText, 13, outData.FlangeRating, strWorkingText) Then
                If inGraphicalLoggingEnabled Then cLogManager.LogManager.AddMessage($"Equipment {inEquipmentIndex} - Item {inItemIndex} - Unable to read Flange Rating", eMessageLevel.ErrorInternal, inMessageFormat)
                Return False
            End If
            If Not ReadInteger(strWorkingText, 13, outData.InteractingMethod, strWorkingText) Then
                If inGraphicalLoggingEnabled Then cLogManager.LogManager.AddMessage($"Equipment {inEquipmentIndex} - Item {inItemIndex} - Unable to read Interacting Method", eMessageLevel.ErrorInternal, inMessageFormat)
                Return False
            End If

            'filler Element
            Dim strFillerPlaceholder = ""
            ' Fields 13 to 17 are read into a throwaway string only to move past them. Here i
            ' numbers the fields, so a failure at the third filler reports "filler 15", matching
            ' the "15. Unused" column of ToHTML.
            For i = 13 To 17
                If Not ReadString(strWorkingText, 13, strFillerPlaceholder, strWorkingText) Then
                    If inGraphicalLoggingEnabled Then cLogManager.LogManager.AddMessage($"Equipment {inEquipmentIndex} - Item {inItemIndex} - Unable to read filler {i}", eMessageLevel.ErrorInternal, inMessageFormat)
                    Return False
                End If
            Next

            'Set remaining string
            outRemainingString = strWorkingText

            Return True
        End Function

        ''' <summary>
        ''' Builds one HTML string: a heading, an eighteen-column header (ID plus fields 1 to 17),
        ''' then two body rows per pair. An empty list gives just the heading and the header row.
        ''' </summary>
        Public Overrides Function ToHTML() As String
            Dim strReturn = "<h1 id=""block_equipmnt"">#$ EQUIPMENT</h1>"
            strReturn += "<table id=""table_equipment1"" class=""ceasar"">"
            strReturn += "<thead><tr>"
            ' Headers for the values
            strReturn += "<th>ID</th>"
            strReturn += "<th>1. Node Number</th>"
            strReturn += "<th>2. Limiting Load Value FX</th>"
            strReturn += "<th>3. Limiting Load Value FY</th>"
            strReturn += "<th>4. Limiting Load Value FZ</th>"
            strReturn += "<th>5. Limiting Load Value MX</th>"
            strReturn += "<th>6. Limiting Load Value MY</th>"
            strReturn += "<th>7. Limiting Load Value MZ</th>"
            strReturn += "<th>8. Ref. Axis Direction Cosine CosX</th>"
            strReturn += "<th>9. Ref. Axis Direction Cosine CosY</th>"
            strReturn += "<th>10. Ref. Axis Direction Cosine CosZ</th>"
            strReturn += "<th>11. Flange Rating</th>"
            strReturn += "<th>12. Interaction Method</th>"
            strReturn += "<th>13. Unused</th>"
            strReturn += "<th>14. Unused</th>"
            strReturn += "<th>15. Unused</th>"
            strReturn += "<th>16. Unused</th>"
            strReturn += "<th>17. Unused</th>"
            strReturn += "</tr></thead><tbody>"
            ' Pair i is written as the row for Item1 and then the row for Item2. For example,
            ' three pairs give six rows.
            For i = 0 To Me.Equipment.Count - 1
                strReturn += "<tr>"
                ' IDs are one-based. Pair index 0 gives the cell id "reducer_equipment1_1" with
                ' the text id(1)(1), and its second row gives id(1)(2).
                strReturn += $"<td id=""reducer_equipment1_{i + 1}"">id({i + 1})(1)</td>"
                strReturn += $"<td>{Me.Equipment(i).Item1.NodeNum}</td>"
                strReturn += $"<td>{Me.Equipment(i).Item1.LimitingLoadValue_FX}</td>"
                strReturn += $"<td>{Me.Equipment(i).Item1.LimitingLoadValue_FY}</td>"
                strReturn += $"<td>{Me.Equipment(i).Item1.LimitingLoadValue_FZ}</td>"
                strReturn += $"<td>{Me.Equipment(i).Item1.LimitingLoadValue_MX}</td>"
                strReturn += $"<td>{Me.Equipment(i).Item1.LimitingLoadValue_MY}</td>"
                strReturn += $"<td>{Me.Equipment(i).Item1.LimitingLoadValue_MZ}</td>"
                strReturn += $"<td>{Me.Equipment(i).Item1.RefAxisDirCos_CosX}</td>"
                strReturn += $"<td>{Me.Equipment(i).Item1.RefAxisDirCos_CosY}</td>"
                strReturn += $"<td>{Me.Equipment(i).Item1.RefAxisDirCos_CosZ}</td>"
                strReturn += $"<td>{Me.Equipment(i).Item1.FlangeRating}</td>"
                strReturn += $"<td>{Me.Equipment(i).Item1.InteractingMethod}</td>"
                ' The five discarded filler fields are shown as empty cells so each row still has
                ' all eighteen cells under the header.
                For j = 13 To 17
                    strReturn += $"<td></td>"
                Next
                strReturn += "</tr>"
                strReturn += "<tr>"
                strReturn += $"<td id=""reducer_equipment2_{i + 1}"">id({i + 1})(2)</td>"
                strReturn += $"<td>{Me.Equipment(i).Item2.NodeNum}</td>"
                strReturn += $"<td>{Me.Equipment(i).Item2.LimitingLoadValue_FX}</td>"
                strReturn += $"<td>{Me.Equipment(i).Item2.LimitingLoadValue_FY}</td>"
                strReturn += $"<td>{Me.Equipment(i).Item2.LimitingLoadValue_FZ}</td>"
                strReturn += $"<td>{Me.Equipment(i).Item2.LimitingLoadValue_MX}</td>"
                strReturn += $"<td>{Me.Equipment(i).Item2.LimitingLoadValue_MY}</td>"
                strReturn += $"<td>{Me.Equipment(i).Item2.LimitingLoadValue_MZ}</td>"
                strReturn += $"<td>{Me.Equipment(i).Item2.RefAxisDirCos_CosX}</td>"
                strReturn += $"<td>{Me.Equipment(i).Item2.RefAxisDirCos_CosY}</td>"
                strReturn += $"<td>{Me.Equipment(i).Item2.RefAxisDirCos_CosZ}</td>"
                strReturn += $"<td>{Me.Equipment(i).Item2.FlangeRating}</td>"
                strReturn += $"<td>{Me.Equipment(i).Item2.InteractingMethod}</td>"
                For j = 13 To 17
                    strReturn += $"<td></td>"
                Next
                strReturn += "</tr>"
            Next
            ' The table is closed after the last pair's second row.
            strReturn += "</tbody></table>"
            Return strReturn
        End Function
    End Class

End Namespace
