' Parses a displacement header block into pairs of per-node vector lists and renders them as an
' HTML table. ParseHeaderBlockContents walks the stored header text and calls ParseElementContents
' repeatedly. Each call consumes one displacement entry from the front of the string, appends it
' to Displacements and hands back the rest. Every read goes through ReadInteger or ReadDouble,
' which return the unread remainder through their last argument. ToHTML reads the same
' Displacements list, so parsing must run first for the table to have any rows.
Imports ZENLELIX.PropGrid.Logger

Namespace HeaderBlocks
  ''' <summary>
  ''' Holds the Displacements list for version-specific displacement blocks; the protected
  ''' constructor only passes its arguments on to cC2HeaderBlock.
  ''' </summary>
  Public MustInherit Class cC2HeaderBlock_Displacement
    Inherits cC2HeaderBlock


    ''' <summary>
    ''' Holds one tuple per displacement entry: Item1 has node 1's nine vectors and Item2 has node
    ''' 2's, and each element carries its node number. ToHTML indexes entries 0 to 8 of both lists,
    ''' so each list must hold at least nine elements.
    ''' </summary>
    Public Displacements As List(Of Tuple(Of List(Of Structures.sC2Displacement), List(Of Structures.sC2Displacement))) = New List(Of Tuple(Of List(Of Structures.sC2Displacement), List(Of Structures.sC2Displacement)))


    Protected Sub New(ByVal inBlockGenerationData As Factory.cHeaderBlockGenerationData, ByVal inVersionMinor As Factory.cC2ModelFactory.eC2FileVersionMinor)
      MyBase.New(inBlockGenerationData, inVersionMinor)
    End Sub

  End Class

  Public Class cC2HeaderBlock_Displacement_V5
    Inherits cC2HeaderBlock_Displacement

    ''' <summary>
    ''' Being private, this constructor means the class can only be built with generation data and a
    ''' minor version.
    ''' </summary>
    Private Sub New()
      MyBase.New(New Factory.cHeaderBlockGenerationData, Factory.cC2ModelFactory.eC2FileVersionMinor.Unknown)    'This is to block the default constructor
    End Sub

    ''' <summary>
    ''' Passes the generation data and minor version straight to the base; nothing is parsed here.
    ''' </summary>
    Public Sub New(ByVal inBlockGenerationData As Factory.cHeaderBlockGenerationData, ByVal inVersionMinor As Factory.cC2ModelFactory.eC2FileVersionMinor)
      MyBase.New(inBlockGenerationData, inVersionMinor)

    End Sub

    ''' <summary>
    ''' Returns False as soon as one entry fails to parse, and entries already appended stay in
    ''' Displacements. An empty header succeeds with no entries added.
    ''' </summary>
    Friend Overrides Function ParseHeaderBlockContents(Optional inGraphicalLoggingEnabled As Boolean = True, Optional inMessageFormat As cLogManager.eStoredFonts = cLogManager.eStoredFonts.using_log_settings) As Boolean
      '---Function Variables---

      '---Function Code---
      Dim l_RestOfHeaderBlock As String = m_HeaderContents


      Do Until l_RestOfHeaderBlock = ""     'While there are Displacement blocks left in this header
        ' The same variable is passed in and out, so each successful call shortens it by one
        ' entry. On failure it is left as it was.
        If Not ParseElementContents(l_RestOfHeaderBlock, l_RestOfHeaderBlock, inGraphicalLoggingEnabled, inMessageFormat) Then Return False

      Loop

      ' The logged count is the list's total, not only the entries added by this call.
      If inGraphicalLoggingEnabled Then cLogManager.LogManager.AddMessage($"{Displacements.Count} Displacement Blocks detected", eMessageLevel.Information_L2, inMessageFormat)

      Return True
    End Function

    ''' <summary>
    ''' Reads one displacement entry in a fixed order: node 1's number, then nine vectors of DX, DY,
    ''' DZ, RX, RY and RZ, then the same for node 2. That makes 110 values in all, since 2 × (1 + 9
    ''' × 6) = 110.
    ''' </summary>
    Private Function ParseElementContents(ByVal inStartingString As String, ByRef outRemainingString As String, Optional inGraphicalLoggingEnabled As Boolean = True, Optional inMessageFormat As cLogManager.eStoredFonts = cLogManager.eStoredFonts.using_log_settings) As Boolean
      '---Function Variables---
      Dim l_WorkingString As String = inStartingString
      ' This is one-based, matching the entry's id(n) in the table. The list is never cleared,
      ' so parsing again continues the numbering.
      Dim l_DisplacmentNum As Integer = Displacements.Count + 1
      ' These are declared outside the loops so the number read at i = 0 is stamped on all nine
      ' entries of that node.
      Dim l_DofFirstNode As Integer
      Dim l_DofSecondNode As Integer
      '---Get each dof for Node1
      Dim l_Node1Array As List(Of Structures.sC2Displacement) = New List(Of Structures.sC2Displacement)
      For i As Integer = 0 To 8     '9 Number of DOF for each node
        If i = 0 Then
          ' Only the first pass reads a node number and passes 1 to 8 reuse it, so in the text the
          ' integer comes right before the first vector.
          If Not ReadInteger(l_WorkingString, 13, l_DofFirstNode, l_WorkingString) Then
            If inGraphicalLoggingEnabled Then cLogManager.LogManager.AddMessage($"Displacement {l_DisplacmentNum} - Node 1 - Dir {i + 1} - Unable to read Displacement Node Number", eMessageLevel.Error_L4, inMessageFormat)
            Return False
          End If
        End If
        Dim l_dof As Structures.sC2Displacement = New Structures.sC2Displacement
        l_dof.DisplacementNodeNum = l_DofFirstNode

        ' The nested chain stops at the first component that fails. It logs that component with
        ' the one-based vector index i + 1 and returns without adding anything.
        If Not ReadDouble(l_WorkingString, 13, l_dof.DX, l_WorkingString) Then
          If inGraphicalLoggingEnabled Then cLogManager.LogManager.AddMessage($"Displacement {l_DisplacmentNum} - Node 1 - Dir {i + 1} - Unable to read DX", eMessageLevel.Error_L4, inMessageFormat)
          Return False
        Else
          If Not ReadDouble(l_WorkingString, 13, l_dof.DY, l_WorkingString) Then
            If inGraphicalLoggingEnabled Then cLogManager.LogManager.AddMessage($"Displacement {l_DisplacmentNum} - Node 1 - Dir {i + 1} - Unable to read DY", eMessageLevel.Error_L4, inMessageFormat)
            Return False
          Else
            If Not ReadDouble(l_WorkingString, 13, l_dof.DZ, l_WorkingString) Then
              If inGraphicalLoggingEnabled Then cLogManager.LogManager.AddMessage($"Displacement {l_DisplacmentNum} - Node 1 - Dir {i + 1} - Unable to read DZ", eMessageLevel.Error_L4, inMessageFormat)
              Return False
            Else
              If Not ReadDouble(l_WorkingString, 13, l_dof.RX, l_WorkingString) Then
                If inGraphicalLoggingEnabled Then cLogManager.LogManager.AddMessage($"Displacement {l_DisplacmentNum} - Node 1 - Dir {i + 1} - Unable to read RX", eMessageLevel.Error_L4, inMessageFormat)
                Return False
              Else
                If Not ReadDouble(l_WorkingString, 13, l_dof.RY, l_WorkingString) Then
                  If inGraphicalLoggingEnabled Then cLogManager.LogManager.AddMessage($"Displacement {l_DisplacmentNum} - Node 1 - Dir {i + 1} - Unable to read RY", eMessageLevel.Error_L4, inMessageFormat)
                  Return False
                Else
                  If Not ReadDouble(l_WorkingString, 13, l_dof.RZ, l_WorkingString) Then
                    If inGraphicalLoggingEnabled Then cLogManager.LogManager.AddMessage($"Displacement {l_DisplacmentNum} - Node 1 - Dir {i + 1} - Unable to read RZ", eMessageLevel.Error_L4, inMessageFormat)
                    Return False
                  End If
                End If
              End If
            End If
          End If
        End If

        l_Node1Array.Add(l_dof)
      Next i

      '---Get each dof for Node 2
      Dim l_Node2Array As List(Of Structures.sC2Displacement) = New List(Of Structures.sC2Displacement)
      ' Mirrors the node 1 loop and continues reading from where that loop stopped.
      For i As Integer = 0 To 8     '9 Number of DOF for each node
        If i = 0 Then
          If Not ReadInteger(l_WorkingString, 13, l_DofSecondNode, l_WorkingString) Then
            If inGraphicalLoggingEnabled Then cLogManager.LogManager.AddMessage($"Displacement {l_DisplacmentNum} - Node 2 - Dir {i + 1} - Unable to read Displacement Node Number", eMessageLevel.Error_L4, inMessageFormat)
            Return False
          End If
        End If
        Dim l_dof As Structures.sC2Displacement = New Structures.sC2Displacement
        l_dof.DisplacementNodeNum = l_DofSecondNode

        If Not ReadDouble(l_WorkingString, 13, l_dof.DX, l_WorkingString) Then
          If inGraphicalLoggingEnabled Then cLogManager.LogManager.AddMessage($"Displacement {l_DisplacmentNum} - Node 2 - Dir {i + 1} - Unable to read DX", eMessageLevel.Error_L4, inMessageFormat)
          Return False
        Else
          If Not ReadDouble(l_WorkingString, 13, l_dof.DY, l_WorkingString) Then
            If inGraphicalLoggingEnabled Then cLogManager.LogManager.AddMessage($"Displacement {l_DisplacmentNum} - Node 2 - Dir {i + 1} - Unable to read DY", eMessageLevel.Error_L4, inMessageFormat)
            Return False
          Else
            If Not ReadDouble(l_WorkingString, 13, l_dof.DZ, l_WorkingString) Then
              If inGraphicalLoggingEnabled Then cLogManager.LogManager.AddMessage($"Displacement {l_DisplacmentNum} - Node 2 - Dir {i + 1} - Unable to read DZ", eMessageLevel.Error_L4, inMessageFormat)
              Return False
            Else
              If Not ReadDouble(l_WorkingString, 13, l_dof.RX, l_WorkingString) Then
                If inGraphicalLoggingEnabled Then cLogManager.LogManager.AddMessage($"Displacement {l_DisplacmentNum} - Node 2 - Dir {i + 1} - Unable to read RX", eMessageLevel.Error_L4, inMessageFormat)
                Return False
              Else
                If Not ReadDouble(l_WorkingString, 13, l_dof.RY, l_WorkingString) Then
                  If inGraphicalLoggingEnabled Then cLogManager.LogManager.AddMessage($"Displacement {l_DisplacmentNum} - Node 2 - Dir {i + 1} - Unable to read RY", eMessageLevel.Error_L4, inMessageFormat)
                  Return False
                Else
                  If Not ReadDouble(l_WorkingString, 13, l_dof.RZ, l_WorkingString) Then
                    If inGraphicalLoggingEnabled Then cLogManager.LogManager.AddMessage($"Displacement {l_DisplacmentNum} - Node 2 - Dir {i + 1} - Unable to read RZ", eMessageLevel.Error_L4, inMessageFormat)
                    Return False
                  End If
                End If
              End If
            End If
          End If
        End If

        l_Node2Array.Add(l_dof)
      Next i

      ' The tuple is added only after both nodes have parsed fully, so a failure partway through
      ' adds nothing for this entry.
      Displacements.Add(New Tuple(Of List(Of Structures.sC2Displacement), List(Of Structures.sC2Displacement))(l_Node1Array, l_Node2Array))
      ' The remainder is written only on success. Every failure path returns before this line, so
      ' the caller's string keeps its old value.
      outRemainingString = l_WorkingString
      Return True
    End Function

    ''' <summary>
    ''' Builds one table with two rows per displacement, node 1 first and then node 2. Each row has
    ''' the node number followed by 54 values.
    ''' </summary>
    Public Overrides Function ToHTML() As String
      Dim l_WorkingString As String = "<h1 id=""block_displmnt"">#$ DISPLMNT</h1>"

      l_WorkingString += $"<table id=""table_displmnt1"" class=""ceasar"">"
      l_WorkingString += $"<thead><tr>"
      l_WorkingString += $"<th>ID</th>"
      l_WorkingString += $"<th>1. Node Number</th>"
      ' Columns are numbered from 1 and the node number is column 1. Vector i takes columns (i −
      ' 1) × 6 + 2 to (i − 1) × 6 + 7, so vector 1 spans 2 to 7 and vector 9 spans 50 to 55.
      For i As Integer = 1 To 9
        l_WorkingString += $"<th>{(i - 1) * 6 + 2}. DX (vec&nbsp;{i})</th>"
        l_WorkingString += $"<th>{(i - 1) * 6 + 3}. DY (vec&nbsp;{i})</th>"
        l_WorkingString += $"<th>{(i - 1) * 6 + 4}. DZ (vec&nbsp;{i})</th>"
        l_WorkingString += $"<th>{(i - 1) * 6 + 5}. RX (vec&nbsp;{i})</th>"
        l_WorkingString += $"<th>{(i - 1) * 6 + 6}. RY (vec&nbsp;{i})</th>"
        l_WorkingString += $"<th>{(i - 1) * 6 + 7}. RZ (vec&nbsp;{i})</th>"
      Next
      l_WorkingString += $"</tr></thead><tbody>"

      For i As Integer = 0 To Displacements.Count - 1
        l_WorkingString += $"<tr>"
        ' The row label is id(n)(1) with n one-based, so the first displacement's node 1 row reads
        ' id(1)(1).
        l_WorkingString += $"<td>id({i + 1})(1)</td>"
        For j As Integer = 0 To 8
          If (j = 0) Then
            ' The node number is written once per row, taken from entry 0, because all nine
            ' entries share it.
            l_WorkingString += $"<td>{Displacements(i).Item1(j).DisplacementNodeNum}</td>"
          End If
          l_WorkingString += $"<td>{Displacements(i).Item1(j).DX}</td>"
          l_WorkingString += $"<td>{Displacements(i).Item1(j).DY}</td>"
          l_WorkingString += $"<td>{Displacements(i).Item1(j).DZ}</td>"
          l_WorkingString += $"<td>{Displacements(i).Item1(j).RX}</td>"
          l_WorkingString += $"<td>{Displacements(i).Item1(j).RY}</td>"
          l_WorkingString += $"<td>{Displacements(i).Item1(j).RZ}</td>"
        Next
        l_WorkingString += $"</tr>"
        l_WorkingString += $"<tr>"
        ' Uses the same layout from Item2, labelled id(n)(2).
        l_WorkingString += $"<td>id({i + 1})(2)</td>"
        For j As Integer = 0 To 8
          If (j = 0) Then
            l_WorkingString += $"<td>{Displacements(i).Item2(j).DisplacementNodeNum}</td>"
          End If
          l_WorkingString += $"<td>{Displacements(i).Item2(j).DX}</td>"
          l_WorkingString += $"<td>{Displacements(i).Item2(j).DY}</td>"
          l_WorkingString += $"<td>{Displacements(i).Item2(j).DZ}</td>"
          l_WorkingString += $"<td>{Displacements(i).Item2(j).RX}</td>"
          l_WorkingString += $"<td>{Displacements(i).Item2(j).RY}</td>"
          l_WorkingString += $"<td>{Displacements(i).Item2(j).RZ}</td>"
        Next
        l_WorkingString += $"</tr>"

      Next

      l_WorkingString += $"</tbody></table>"

      Return l_WorkingString
    End Function

  End Class
End Namespace
