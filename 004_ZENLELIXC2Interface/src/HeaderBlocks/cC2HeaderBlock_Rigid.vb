' Holds the rigid-element header block of a C2 model and, for the V5 format, reads it from
' fixed-width text and renders it as HTML. cC2HeaderBlock_Rigid is the abstract base that owns the
' RigidElements list. cC2HeaderBlock_Rigid_V5 fills that list by consuming one element record at a
' time from the front of m_HeaderContents until nothing remains, and its ToHTML lists the stored
' weights.
Imports ZENLELIX.C2Interface.Structures

Namespace HeaderBlocks
''' <summary>
''' class to store C2 header block 'rigid'.
''' </summary>
Public MustInherit Class cC2HeaderBlock_Rigid
    Inherits cC2HeaderBlock

    Protected Sub New(ByVal inBlockGenerationData As Factory.cHeaderBlockGenerationData, inVersionMinor As Factory.cC2ModelFactory.eC2FileVersionMinor)
        MyBase.New(inBlockGenerationData, inVersionMinor)
    End Sub
    ''' <summary>
    ''' The parser fills this in file order, one entry per rigid record, and sets only Weight on
    ''' each entry.
    ''' </summary>
    Public RigidElements As New List(Of sC2Rigid)
End Class

''' <summary>
''' class to store C2 header block 'rigid'
''' </summary>
Friend Class cC2HeaderBlock_Rigid_V5
    Inherits cC2HeaderBlock_Rigid
    Private Sub New()
        MyBase.New(New Factory.cHeaderBlockGenerationData, Factory.cC2ModelFactory.eC2FileVersionMinor.Unknown)
    End Sub
    Public Sub New(ByVal inBlockGenerationData As Factory.cHeaderBlockGenerationData, inVersionMinor As Factory.cC2ModelFactory.eC2FileVersionMinor)
        MyBase.New(inBlockGenerationData, inVersionMinor)
    End Sub

    ''' <summary>
    ''' Stops at the first record that fails and returns False, leaving earlier elements in
    ''' RigidElements; an empty m_HeaderContents returns True with no elements.
    ''' </summary>
    Friend Overrides Function ParseHeaderBlockContents(Optional inGraphicalLoggingEnabled As Boolean = True, Optional inMessageFormat As PropGrid.Logger.cLogManager.eStoredFonts = PropGrid.Logger.cLogManager.eStoredFonts.using_log_settings) As Boolean
        Dim lRemainingString As String = m_HeaderContents
        While lRemainingString <> ""
            If Not ParseElementContents(lRemainingString, lRemainingString, inGraphicalLoggingEnabled, inMessageFormat) Then Return False
        End While

        If inGraphicalLoggingEnabled Then PropGrid.Logger.cLogManager.LogManager.AddMessage(String.Format("{0} Rigid Element Blocks detected", RigidElements.Count), PropGrid.Logger.eMessageLevel.Debug, inMessageFormat)
        Return True
    End Function

    ''' <summary>
    ''' Reads one record: a weight of width 13, plus, for minor versions at or above BBv27, a second
    ''' value of the same width. outRemainingString is set only on success, so a failure leaves the
    ''' caller's string unchanged.
    ''' </summary>
    Public Function ParseElementContents(ByVal inStartingString As String, ByRef outRemainingString As String, Optional inGraphicalLoggingEnabled As Boolean = True, Optional inMessageFormat As PropGrid.Logger.cLogManager.eStoredFonts = PropGrid.Logger.cLogManager.eStoredFonts.using_log_settings) As Boolean
        Dim lRemainingString As String = inStartingString
        Dim lCurrentElement As New sC2Rigid
        ' This is the count before the element is added, so log messages number elements from 1.
        Dim lCurrentIndex As Integer = RigidElements.Count

        Dim lSecondValue As Double

        If Not ReadDouble(lRemainingString, 13, lCurrentElement.Weight, lRemainingString) Then
            If inGraphicalLoggingEnabled Then PropGrid.Logger.cLogManager.LogManager.AddMessage(String.Format("Rigid Element {0} - Unable to read Rigid Element Weight", lCurrentIndex + 1), PropGrid.Logger.eMessageLevel.Severe, inMessageFormat)
            Return False
        End If

        ' The comparison depends on the order of the enum values. The second value is read only to
        ' move past it; lSecondValue is never stored.
        If m_VersionMinor >= Factory.cC2ModelFactory.eC2FileVersionMinor.BBv27 Then
            If Not ReadDouble(lRemainingString, 13, lSecondValue, lRemainingString) Then
                If inGraphicalLoggingEnabled Then PropGrid.Logger.cLogManager.LogManager.AddMessage(String.Format("Rigid Element {0} - Unable to read Rigid Element value 2 (not documented in the documentation)", lCurrentIndex + 1), PropGrid.Logger.eMessageLevel.Severe, inMessageFormat)
                Return False
            End If
        End If

        RigidElements.Add(lCurrentElement)
        outRemainingString = lRemainingString

        Return True
    End Function

    ''' <summary>
    ''' Writes one row per element with its ID and weight; for example, the third element gets cell
    ''' id "rigid_3" and text id(3).
    ''' </summary>
    Public Overrides Function ToHTML() As String
        ToHTML = "<h1 id=""block_rigid"">#$ RIGID</h1>"

        ToHTML &= "<table id=""table_rigid1"" class=""ceasar"">"
        ToHTML &= "<thead><tr>"
        ToHTML &= "<th>" & "ID" & "</th>"
        ToHTML &= "<th>" & "1. Rigid Weight" & "</th>"
        ToHTML &= "</tr></thead>"
        ToHTML &= "<tbody>"

        For lRigidIndex = 0 To RigidElements.Count - 1
            ToHTML &= "<tr>"
            ToHTML &= String.Format("<td id=""rigid_{1}"">id({0})</td>", lRigidIndex + 1, lRigidIndex + 1)
            ToHTML &= String.Format("<td>{0}</td>", RigidElements.Item(lRigidIndex).Weight)
            ToHTML &= "</tr>"
        Next
        ToHTML &= "</tbody></table>"
    End Function
End Class

End Namespace
