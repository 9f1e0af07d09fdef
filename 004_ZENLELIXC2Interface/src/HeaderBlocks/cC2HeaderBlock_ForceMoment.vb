' Turns the text of a force/moment header block into structured records and renders them as an
' HTML table. The abstract base only owns the ForceMoments list, and the V5 subclass fills it.
' ParseHeaderBlockContents passes m_HeaderContents to ParseElementContents again and again. Each
' call consumes one entry and returns the rest, until the text is empty or a read fails. Each
' entry is a pair of nine-row groups, one per node, and ToHTML relies on both groups holding nine
' rows.
Imports ZENLELIX.C2Interface.Factory
Imports ZENLELIX.PropGrid
Imports ZENLELIX.PropGrid.Logger
Imports ZENLELIX.PropGrid.Logger.cLogManager

Namespace HeaderBlocks

  Public MustInherit Class cC2HeaderBlock_ForceMoment : Inherits cC2HeaderBlock

    ''' <summary>
    ''' Each tuple is one parsed entry: Item1 holds the nine rows for the first node and Item2 the
    ''' nine rows for the second. Every row in a group carries that group's single node number, and
    ''' entries are kept in the order they were read.
    ''' </summary>
    Public ForceMoments As List(Of Tuple(Of List(Of Structures.sC2ForceMoment), List(Of Structures.sC2ForceMoment)))

    Protected Sub New(ByVal inBlockGenerationData As cHeaderBlockGenerationData, inVersionMinor As cC2ModelFactory.eC2FileVersionMinor)
      MyBase.New(inBlockGenerationData, inVersionMinor)
      ' Created empty here so parsing can append to it and ToHTML can run with zero entries, which
      ' gives a table with only its header row.
      ForceMoments = New List(Of Tuple(Of List(Of Structures.sC2ForceMoment), List(Of Structures.sC2ForceMoment)))
    End Sub
  End Class

  Public Class cC2HeaderBlock_ForceMoment_V5 : Inherits cC2HeaderBlock_ForceMoment
    Private Sub New()
      ' Parameterless path that fills the base with fresh generation data and an Unknown minor
      ' version; because it is private, only code in this class can call it.
      MyBase.New(New cHeaderBlockGenerationData, cC2ModelFactory.eC2FileVersionMinor.Unknown)
    End Sub

    Public Sub New(ByVal inBlockGenerationData As cHeaderBlockGenerationData, inVersionMinor As cC2ModelFactory.eC2FileVersionMinor)
      MyBase.New(inBlockGenerationData, inVersionMinor)
    End Sub

#Region " Parse & Generation "
    ''' <summary>
    ''' Returns True only if the whole header text was consumed. On the first failing entry it
    ''' returns False at once, which leaves entries parsed before it in ForceMoments and leaves the
    ''' failed one out. Empty text returns True with nothing added.
    ''' </summary>
    Friend Overrides Function ParseHeaderBlockContents(Optional inGraphicalLoggingEnabled As Boolean = True, Optional inMessageFormat As cLogManager.eStoredFonts = cLogManager.eStoredFonts.using_log_settings) As Boolean

      Dim lResult As Boolean
      Dim lRemainingString As String

      lRemainingString = m_HeaderContents
      While lRemainingString <> ""

        ' The same variable is passed as the input and as the ByRef output, so each pass continues
        ' where the previous entry stopped.
        lResult = ParseElementContents(lRemainingString, lRemainingString,
                                      inGraphicalLoggingEnabled, inMessageFormat)

        If lResult = False Then Return False

      End While

      ' The count covers the whole list, which is not cleared here, so it includes any entries
      ' that were already present before this call.
      If inGraphicalLoggingEnabled = True Then LogManager.AddMessage(
      String.Format("{0} Force/Moment Blocks detected",
                    ForceMoments.Count),
      eMessageLevel.Info_L1, inMessageFormat)

      Return True

    End Function

    ''' <summary>
    ''' Reads exactly two groups of nine rows from the front of inStartingString. A group starts
    ''' with one integer node number, then each row has six doubles in the order FX, FY, FZ, MX, MY,
    ''' MZ. One entry therefore takes 2 × (1 + 9 × 6) = 110 reads, each passed 13 and each returning
    ''' the unread rest. outRemainingString is set only on success.
    ''' </summary>
    Private Function ParseElementContents(ByVal inStartingString As String, ByRef outRemainingString As String,
                               Optional ByVal inGraphicalLoggingEnabled As Boolean = True,
                               Optional ByVal inMessageFormat As cLogManager.eStoredFonts = cLogManager.eStoredFonts.using_log_settings) As Boolean

      Dim lWorkingString As String
      Dim lForceMoment As Structures.sC2ForceMoment
      Dim lTempNode1ForceMomentList As List(Of Structures.sC2ForceMoment)
      Dim lTempNode2ForceMomentList As List(Of Structures.sC2ForceMoment)
      Dim lTempNodeNum As Integer
      Dim lCurrentIndex As Integer
      'Start of method


      'Setup working strings
      lWorkingString = inStartingString
      ' One-based, so the third entry is reported as Force/Moment 3, as ToHTML shows it as id(3).
      lCurrentIndex = ForceMoments.Count() + 1
      'Determine if we have a Node1 line
      lTempNode1ForceMomentList = New List(Of Structures.sC2ForceMoment)
      ' Rows 0 to 8 give nine rows, which the error messages report as Dir 1 to Dir 9.
      For lCurrentLine As Integer = 0 To 8

        ' Only row 0 reads a node number; rows 1 to 8 reuse lTempNodeNum, so all nine rows of the
        ' group share it.
        If lCurrentLine = 0 Then
          If Not ReadInteger(lWorkingString, 13, lTempNodeNum, lWorkingString) Then
            'Fail trying to read Node = num!
            If inGraphicalLoggingEnabled = True Then LogManager.AddMessage(
              String.Format("Force/Moment {0} - Node 1 - Dir {1} - Unable to read Node Number",
                            lCurrentIndex, lCurrentLine + 1), eMessageLevel.Error, inMessageFormat)
            ' Returning here skips the remaining reads, and the partly filled group lists are
            ' discarded.
            Return False
          End If
        End If
        ' A new record is created for each row, so every list entry is separate.
        lForceMoment = New Structures.sC2ForceMoment()
        lForceMoment.NodeNum = lTempNodeNum

        If Not ReadDouble(lWorkingString, 13, lForceMoment.FX, lWorkingString) Then
          'Fail trying to read dirs "FX" "FY" "FZ" "CompA" "CompB" "CompC"
          If inGraphicalLoggingEnabled = True Then LogManager.AddMessage(
            String.Format("Force/Moment {0} - Node 1 - Dir {1} - Unable to read FX",
                          lCurrentIndex, lCurrentLine + 1), eMessageLevel.Error, inMessageFormat)
          Return False
        End If
        If Not ReadDouble(lWorkingString, 13, lForceMoment.FY, lWorkingString) Then
          'Fail trying to read dirs "FY" "FZ" "CompA" "CompB" "CompC"
          If inGraphicalLoggingEnabled = True Then LogManager.AddMessage(
            String.Format("Force/Moment {0} - Node 1 - Dir {1} - Unable to read FY",
                          lCurrentIndex, lCurrentLine + 1), eMessageLevel.Error, inMessageFormat)
          Return False
        End If
        If Not ReadDouble(lWorkingString, 13, lForceMoment.FZ, lWorkingString) Then
          'Fail trying to read dirs "FZ" "CompA" "CompB" "CompC"
          If inGraphicalLoggingEnabled = True Then LogManager.AddMessage(
            String.Format("Force/Moment {0} - Node 1 - Dir {1} - Unable to read FZ",
                          lCurrentIndex, lCurrentLine + 1), eMessageLevel.Error, inMessageFormat)
          Return False
        End If
        If Not ReadDouble(lWorkingString, 13, lForceMoment.MX, lWorkingString) Then
          'Fail trying to read dirs "CompA" "CompB" "CompC"
          If inGraphicalLoggingEnabled = True Then LogManager.AddMessage(
            String.Format("Force/Moment {0} - Node 1 - Dir {1} - Unable to read MX",
                          lCurrentIndex, lCurrentLine + 1), eMessageLevel.Error, inMessageFormat)
          Return False
        End If
        If Not ReadDouble(lWorkingString, 13, lForceMoment.MY, lWorkingString) Then
          'Fail trying to read dirs "CompB" "CompC"
          If inGraphicalLoggingEnabled = True Then LogManager.AddMessage(
            String.Format("Force/Moment {0} - Node 1 - Dir {1} - Unable to read MY",
                          lCurrentIndex, lCurrentLine + 1), eMessageLevel.Error, inMessageFormat)
          Return False
        End If
        If Not ReadDouble(lWorkingString, 13, lForceMoment.MZ, lWorkingString) Then
          'Fail trying to read dirs "CompC"
          If inGraphicalLoggingEnabled = True Then LogManager.AddMessage(
            String.Format("Force/Moment {0} - Node 1 - Dir {1} - Unable to read MZ",
                          lCurrentIndex, lCurrentLine + 1), eMessageLevel.Error, inMessageFormat)
          Return False
        End If
        lTempNode1ForceMomentList.Add(lForceMoment)

      Next

      'Determine if we have a Node2 line
      lTempNode2ForceMomentList = New List(Of Structures.sC2ForceMoment)
      ' Same layout as the first group, read from where the first group stopped. A failure here
      ' drops the first group too, because nothing has been added to ForceMoments yet.
      For lCurrentLine As Integer = 0 To 8


        If lCurrentLine = 0 Then
          If Not ReadInteger(lWorkingString, 13, lTempNodeNum, lWorkingString) Then
            'Fail trying to read Node = num!
            If inGraphicalLoggingEnabled = True Then LogManager.AddMessage(
                              String.Format("Force/Moment {0} - Node 2 - Dir {1} - Unable to read Node Number",
                                            lCurrentIndex, lCurrentLine + 1), eMessageLevel.Error, inMessageFormat)
            Return False
          End If
        End If
        Dim lNode2fm As New Structures.sC2ForceMoment()
        lNode2fm.NodeNum = lTempNodeNum

        If Not ReadDouble(lWorkingString, 13, lNode2fm.FX, lWorkingString) Then
          'Fail trying to read dirs "FX" "FY" "FZ" "CompA" "CompB" "CompC"
          If inGraphicalLoggingEnabled = True Then LogManager.AddMessage(
                          String.Format("Force/Moment {0} - Node 2 - Dir {1} - Unable to read FX",
                                        lCurrentIndex, lCurrentLine + 1), eMessageLevel.Error, inMessageFormat)
          Return False
        End If
        If Not ReadDouble(lWorkingString, 13, lNode2fm.FY, lWorkingString) Then
          'Fail trying to read dirs "FY" "FZ" "CompA" "CompB" "CompC"
          If inGraphicalLoggingEnabled = True Then LogManager.AddMessage(
                          String.Format("Force/Moment {0} - Node 2 - Dir {1} - Unable to read FY",
                                        lCurrentIndex, lCurrentLine + 1), eMessageLevel.Error, inMessageFormat)
          Return False
        End If
        If Not ReadDouble(lWorkingString, 13, lNode2fm.FZ, lWorkingString) Then
          'Fail trying to read dirs "FZ" "CompA" "CompB" "CompC"
          If inGraphicalLoggingEnabled = True Then LogManager.AddMessage(
                          String.Format("Force/Moment {0} - Node 2 - Dir {1} - Unable to read FZ",
                                        lCurrentIndex, lCurrentLine + 1), eMessageLevel.Error, inMessageFormat)
          Return False
        End If
        If Not ReadDouble(lWorkingString, 13, lNode2fm.MX, lWorkingString) Then
          'Fail trying to read dirs "CompA" "CompB" "CompC"
          If inGraphicalLoggingEnabled = True Then LogManager.AddMessage(
                          String.Format("Force/Moment {0} - Node 2 - Dir {1} - Unable to read MX",
                                        lCurrentIndex, lCurrentLine + 1), eMessageLevel.Error, inMessageFormat)
          Return False
        End If
        If Not ReadDouble(lWorkingString, 13, lNode2fm.MY, lWorkingString) Then
          'Fail trying to read dirs "CompB" "CompC"
          If inGraphicalLoggingEnabled = True Then LogManager.AddMessage(
                          String.Format("Force/Moment {0} - Node 2 - Dir {1} - Unable to read MY",
                                        lCurrentIndex, lCurrentLine + 1), eMessageLevel.Error, inMessageFormat)
          Return False
        End If
        If Not ReadDouble(lWorkingString, 13, lNode2fm.MZ, lWorkingString) Then
          'Fail trying to read dirs "CompC"
          If inGraphicalLoggingEnabled = True Then LogManager.AddMessage(
                          String.Format("Force/Moment {0} - Node 2 - Dir {1} - Unable to read MZ",
                                        lCurrentIndex, lCurrentLine + 1), eMessageLevel.Error, inMessageFormat)
          Return False
        End If
        lTempNode2ForceMomentList.Add(lNode2fm)

      Next

      'Then add to the code element
      ForceMoments.Add(New Tuple(Of List(Of Structures.sC2ForceMoment), List(Of Structures.sC2ForceMoment))(lTempNode1ForceMomentList, lTempNode2ForceMomentList))

      ' The unread text is handed back only after the entry is stored, so the caller's loop
      ' advances past it.
      outRemainingString = lWorkingString
      Return True

    End Function
#End Region

#Region " Printing "
    Public Overrides Function ToHTML() As String
      Dim lOutputString As String
      'Start of Method


      lOutputString = "<h1 id=""block_forcmnt"">#$ FORCMNT</h1>"
      ' The header has an ID column plus 55 numbered columns: the node number is 1, then six
      ' columns per row. For row lNode the first column is (lNode − 1) × 6 + 2; for example, row 3
      ' gives FX 14 through MZ 19, and row 9 ends at 55.
      lOutputString &= "<table id=""table_forcmnt1"" class=""ceasar"">"
      lOutputString &= "<thead><tr>"
      lOutputString &= "<th>ID</th>"
      lOutputString &= "<th>1. Node Number</th>"
      For lNode As Integer = 1 To 9
        lOutputString &= String.Format("<th>{0}. FX (vec&nbsp;{1})</th>", (lNode - 1) * 6 + 2, lNode)
        lOutputString &= String.Format("<th>{0}. FY (vec&nbsp;{1})</th>", (lNode - 1) * 6 + 3, lNode)
        lOutputString &= String.Format("<th>{0}. FZ (vec&nbsp;{1})</th>", (lNode - 1) * 6 + 4, lNode)
        lOutputString &= String.Format("<th>{0}. MX (vec&nbsp;{1})</th>", (lNode - 1) * 6 + 5, lNode)
        lOutputString &= String.Format("<th>{0}. MY (vec&nbsp;{1})</th>", (lNode - 1) * 6 + 6, lNode)
        lOutputString &= String.Format("<th>{0}. MZ (vec&nbsp;{1})</th>", (lNode - 1) * 6 + 7, lNode)
      Next
      lOutputString &= "</tr></thead><tbody>"
      ' Each entry becomes two table rows, labelled id(n)(1) and id(n)(2) with n one-based, one
      ' for each node group. Each row holds 56 cells to match the 56 header cells: the label, the
      ' node number written once before the first row's values, and 9 × 6 values.
      For forcemomentidx As Integer = 0 To ForceMoments.Count - 1
        lOutputString &= "<tr>"
        lOutputString &= String.Format("<td>id({0})(1)</td>", forcemomentidx + 1)
        ' Indexes 0 to 8 assume each group has nine rows, as ParseElementContents always builds
        ' them; a shorter list would throw here.
        For nodeidx As Integer = 0 To 8
          If nodeidx = 0 Then
            lOutputString &= String.Format("<td>{0}</td>", ForceMoments(forcemomentidx).Item1(nodeidx).NodeNum)
          End If
          ' Values go through String.Format with no format string, so they appear in the default
          ' text form for the current culture.
          lOutputString &= String.Format("<td>{0}</td>", ForceMoments(forcemomentidx).Item1(nodeidx).FX)
          lOutputString &= String.Format("<td>{0}</td>", ForceMoments(forcemomentidx).Item1(nodeidx).FY)
          lOutputString &= String.Format("<td>{0}</td>", ForceMoments(forcemomentidx).Item1(nodeidx).FZ)
          lOutputString &= String.Format("<td>{0}</td>", ForceMoments(forcemomentidx).Item1(nodeidx).MX)
          lOutputString &= String.Format("<td>{0}</td>", ForceMoments(forcemomentidx).Item1(nodeidx).MY)
          lOutputString &= String.Format("<td>{0}</td>", ForceMoments(forcemomentidx).Item1(nodeidx).MZ)
        Next
        lOutputString &= "</tr>"
        lOutputString &= "<tr>"
        lOutputString &= String.Format("<td>id({0})(2)</td>", forcemomentidx + 1)
        ' Second table row for the same entry, built from Item2 with the same cell layout as the
        ' first row.
        For nodeidx As Integer = 0 To 8
          If nodeidx = 0 Then
            lOutputString &= String.Format("<td>{0}</td>", ForceMoments(forcemomentidx).Item2(nodeidx).NodeNum)
          End If
          lOutputString &= String.Format("<td>{0}</td>", ForceMoments(forcemomentidx).Item2(nodeidx).FX)
          lOutputString &= String.Format("<td>{0}</td>", ForceMoments(forcemomentidx).Item2(nodeidx).FY)
          lOutputString &= String.Format("<td>{0}</td>", ForceMoments(forcemomentidx).Item2(nodeidx).FZ)
          lOutputString &= String.Format("<td>{0}</td>", ForceMoments(forcemomentidx).Item2(nodeidx).MX)
          lOutputString &= String.Format("<td>{0}</td>", ForceMoments(forcemomentidx).Item2(nodeidx).MY)
          lOutputString &= String.Format("<td>{0}</td>", ForceMoments(forcemomentidx).Item2(nodeidx).MZ)
        Next
        lOutputString &= "</tr>"
      Next

      lOutputString &= "</tbody></table>"
      Return lOutputString

    End Function
#End Region

  End Class
End Namespace
