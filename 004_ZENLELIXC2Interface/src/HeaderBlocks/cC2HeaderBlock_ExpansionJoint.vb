' Reads the expansion-joint section of a header block's stored text into a list of joints and
' renders that list as an HTML table. Parsing takes one joint of five numeric fields from the
' front of the remaining text until none is left, each read continuing where the last stopped.
' ToHTML writes one row per joint from the list parsing filled.
Option Explicit On
Option Strict On

Imports ZENLELIX.C2Interface.Factory
Imports ZENLELIX.C2Interface.Structures
Imports ZENLELIX.PropGrid.Logger

Namespace HeaderBlocks
    ''' <summary>
    ''' Shared base for the expansion-joint block: it holds the parsed joints, and the subclass
    ''' below fills and renders them.
    ''' </summary>
    Public MustInherit Class cC2HeaderBlock_ExpansionJoint
        Inherits cC2HeaderBlock
        ''' <summary>
        ''' Joints are kept in the order read. Parsing appends and does not clear the list first.
        ''' </summary>
        Public ExpansionJoints As List(Of sC2ExpansionJoint) = New List(Of sC2ExpansionJoint)
        Protected Sub New(ByVal inBlockGenerationData As cHeaderBlockGenerationData, ByVal inVersionMinor As cC2ModelFactory.eC2FileVersionMinor)
            MyBase.New(inBlockGenerationData, inVersionMinor)
        End Sub
    End Class

    Public Class cC2HeaderBlock_ExpansionJoint_V5
        Inherits cC2HeaderBlock_ExpansionJoint
        ''' <summary>
        ''' Private parameterless constructor using fresh generation data and an Unknown minor
        ''' version; it is reachable only from within this class.
        ''' </summary>
        Private Sub New()
            MyBase.New(New cHeaderBlockGenerationData, cC2ModelFactory.eC2FileVersionMinor.Unknown)
        End Sub

        Public Sub New(ByVal inBlockGenerationData As cHeaderBlockGenerationData, ByVal inVersionMinor As cC2ModelFactory.eC2FileVersionMinor)
            MyBase.New(inBlockGenerationData, inVersionMinor)
        End Sub
        ''' <summary>
        ''' Takes joints from the stored contents until the text is empty, returning False at the
        ''' first joint that fails. Joints added before that failure stay in the list. Empty
        ''' contents parse nothing, log 0 and return True.
        ''' </summary>
        Friend Overrides Function ParseHeaderBlockContents(Optional inGraphicalLoggingEnabled As Boolean = True, Optional inMessageFormat As cLogManager.eStoredFonts = cLogManager.eStoredFonts.using_log_settings) As Boolean
            Dim strRemainingText As String = m_HeaderContents
            ' Each pass must consume a whole joint from the front. On failure the method returns
            ' before this test runs again.
            While strRemainingText <> ""
                If Not ParseElementContents(strRemainingText, strRemainingText, inGraphicalLoggingEnabled, inMessageFormat) Then
                    Return False
                End If
            End While
            If inGraphicalLoggingEnabled Then cLogManager.LogManager.AddMessage($"{ExpansionJoints.Count} Expansion Joint Blocks detected", eMessageLevel.Trace, inMessageFormat)

            Return True
        End Function

        ''' <summary>
        ''' Reads the five fields of one joint and adds it to the list only after all five succeed.
        ''' On failure it logs the joint number and field, returns False, and leaves
        ''' outRemainingString unset.
        ''' </summary>
        Private Function ParseElementContents(ByVal inStartingString As String, ByRef outRemainingString As String, Optional inGraphicalLoggingEnabled As Boolean = True, Optional inMessageFormat As cLogManager.eStoredFonts = cLogManager.eStoredFonts.using_log_settings) As Boolean
            Dim strWorkingText = inStartingString
            ' This is one-based, as ToHTML numbers the same joint.
            Dim intExpansionJointIndex = Me.ExpansionJoints.Count + 1
            'Local Elements
            Dim localExpansionJoints As New sC2ExpansionJoint

            ' The fields are read in the order axial, transverse, bending and torsional stiffness,
            ' then effective inside bellows diameter. Each read starts on the text the previous
            ' one left, so this order must match the text.
            If Not ReadDouble(strWorkingText, 13, localExpansionJoints.AxialStiffness, strWorkingText) Then
                If inGraphicalLoggingEnabled Then cLogManager.LogManager.AddMessage($"Expansion Joint {intExpansionJointIndex} - Unable to read Axial Stiffness", eMessageLevel.ErrorInternal, inMessageFormat)
                Return False
            End If
            If Not ReadDouble(strWorkingText, 13, localExpansionJoints.TransverseStiffness, strWorkingText) Then
                If inGraphicalLoggingEnabled Then cLogManager.LogManager.AddMessage($"Expansion Joint {intExpansionJointIndex} - Unable to read Transverse Stiffness", eMessageLevel.ErrorInternal, inMessageFormat)
                Return False
            End If
            If Not ReadDouble(strWorkingText, 13, localExpansionJoints.BendingStiffness, strWorkingText) Then
                If inGraphicalLoggingEnabled Then cLogManager.LogManager.AddMessage($"Expansion Joint {intExpansionJointIndex} - Unable to read Bending Stiffness", eMessageLevel.ErrorInternal, inMessageFormat)
                Return False
            End If
            If Not ReadDouble(strWorkingText, 13, localExpansionJoints.TorsionalStiffness, strWorkingText) Then
                If inGraphicalLoggingEnabled Then cLogManager.LogManager.AddMessage($"Expansion Joint {intExpansionJointIndex} - Unable to read Torsional Stiffness", eMessageLevel.ErrorInternal, inMessageFormat)
                Return False
            End If
            If Not ReadDouble(strWorkingText, 13, localExpansionJoints.EffectiveInsideBellowsDia, strWorkingText) Then
                If inGraphicalLoggingEnabled Then cLogManager.LogManager.AddMessage($"Expansion Joint {intExpansionJointIndex} - Unable to read Effective Inside Bellows Diameter", eMessageLevel.ErrorInternal, inMessageFormat)
                Return False
            End If

            'Add data to the list and set remaining string
            Me.ExpansionJoints.Add(localExpansionJoints)
            ' Example: text holding two joints, ten fields in all, takes two calls. The second
            ' call sees a count of 1, so it reports itself as Expansion Joint 2.
            outRemainingString = strWorkingText

            Return True
        End Function

        ''' <summary>
        ''' Builds a heading, a six-column header (ID plus the five fields) and one row per joint.
        ''' An empty list yields only the heading and the header.
        ''' </summary>
        Public Overrides Function ToHTML() As String
            Dim strReturn = "<h1 id=""block_expjt"">#$ EXPJT</h1>"
            strReturn += "<table id=""table_expjt1"" class=""ceasar"">"
            strReturn += "<thead><tr>"
            ' Headers for the values
            strReturn += "<th>ID</th>"
            strReturn += "<th>1. Axial stiffness</th>"
            strReturn += "<th>2. Transverse Stiffness</th>"
            strReturn += "<th>3. Bending Stiffness</th>"
            strReturn += "<th>4. Torsional Stiffness</th>"
            strReturn += "<th>5. Effective Inside Bellows Diameter</th>"
            strReturn += "</tr></thead><tbody>"
            For i = 0 To Me.ExpansionJoints.Count - 1
                strReturn += "<tr>"
                ' The one-based number gives the first joint the cell id "expjt_1" and the text
                ' id(1).
                strReturn += $"<td id=""expjt_{i + 1}"">id({i + 1})</td>"
                strReturn += $"<td>{Me.ExpansionJoints(i).AxialStiffness}</td>"
                strReturn += $"<td>{Me.ExpansionJoints(i).TransverseStiffness}</td>"
                strReturn += $"<td>{Me.ExpansionJoints(i).BendingStiffness}</td>"
                strReturn += $"<td>{Me.ExpansionJoints(i).TorsionalStiffness}</td>"
                strReturn += $"<td>{Me.ExpansionJoints(i).EffectiveInsideBellowsDia}</td>"
                strReturn += "</tr>"
            Next
            strReturn += "</tbody></table>"
            Return strReturn
        End Function
    End Class
End Namespace
