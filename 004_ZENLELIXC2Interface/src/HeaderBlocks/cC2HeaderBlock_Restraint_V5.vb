' Parses the restraint header block of a C2 model file into groups of restraint records and
' renders them as an HTML table. ParseHeaderBlockContents first tries a fixed-width reading of
' m_HeaderContents, which consumes fields from the front of the string record by record. If any
' field fails, it clears Restraints and rereads the block from m_HeaderContentsLines, four
' whitespace-separated lines per restraint. Both readers build one sC2Restraint per record and
' hand it to GetRestraintListForAddingRestraint, which puts it in the last group of Restraints and
' opens a new group after every six records. ToHTML then walks the groups in order and writes one
' table row per restraint.
Imports ZENLELIX.C2Interface.Constants
Imports ZENLELIX.C2Interface.Structures
Imports ZENLELIX.PropGrid.Logger

Namespace HeaderBlocks
''' <summary>
''' Class implementation of C2 Header Block Restraint for v5 and on
''' </summary>
Public Class cC2HeaderBlock_Restraint_V5
    Inherits cC2HeaderBlock_Restraint
    ''' <summary>
    ''' Private parameterless constructor, so it cannot be called from outside the class; it builds
    ''' the block from a fresh generation-data object with the minor version set to Unknown.
    ''' </summary>
    Private Sub New()
        MyBase.New(New Factory.cHeaderBlockGenerationData, Factory.cC2ModelFactory.eC2FileVersionMinor.Unknown)
    End Sub
    ''' <summary>
    ''' Passes the generation data and the minor file version straight to the base restraint block;
    ''' no state of its own is set here.
    ''' </summary>
    Public Sub New(inBlockGenerationData As Factory.cHeaderBlockGenerationData, inVersionMinor As Factory.cC2ModelFactory.eC2FileVersionMinor)
        MyBase.New(inBlockGenerationData, inVersionMinor)
    End Sub

    ''' <summary>
    ''' Returns True when either format reads the whole block; when the fixed-width attempt fails,
    ''' the whitespace attempt's result is returned. If both fail, Restraints keeps whatever the
    ''' second attempt added before its failing record.
    ''' </summary>
    Friend Overrides Function ParseHeaderBlockContents(Optional inGraphicalLoggingEnabled As Boolean = True, Optional inMessageFormat As cLogManager.eStoredFonts = cLogManager.eStoredFonts.using_log_settings) As Boolean
        'pull out each restraint in turn

        'first try to read restraint data based on fixed width format
        ParseHeaderBlockContents = ParseHeaderBlockContents_FixedWidth(inGraphicalLoggingEnabled, inMessageFormat)
        If Not ParseHeaderBlockContents Then
            ' The fixed-width failure is logged only at Info level; the Severe message naming the
            ' failed field has already come from the fixed-width reader.
            If inGraphicalLoggingEnabled Then cLogManager.LogManager.AddMessage("Parsing based on fixed width format failed. Will attempt to parse based on white space separators.", eMessageLevel.Info, inMessageFormat)

            ' Restraints read before the failed record are dropped, as the second attempt reads
            ' the whole block again.
            Restraints.Clear()

            'previous attempt failed, check if parsing based on white space separators is ok
            ParseHeaderBlockContents = ParseHeaderBlockContents_WhiteSpaceSeparators(inGraphicalLoggingEnabled, inMessageFormat)
            ' Success of the fallback is reported at Complete level; a failure adds no message
            ' here beyond those logged by the whitespace reader.
            If ParseHeaderBlockContents Then
                If inGraphicalLoggingEnabled Then cLogManager.LogManager.AddMessage("Parsing based on white space separators succeeded.", eMessageLevel.Complete, inMessageFormat)
            End If
        End If
    End Function

    ''' <summary>
    ''' Loops until the remaining string is empty, and each pass consumes exactly one restraint
    ''' record and passes the shortened string back in. A record that cannot be read ends the
    ''' attempt with False and leaves the records read so far in Restraints. An empty
    ''' m_HeaderContents skips the loop and returns True with no restraints.
    ''' </summary>
    Private Function ParseHeaderBlockContents_FixedWidth(Optional inGraphicalLoggingEnabled As Boolean = True, Optional inMessageFormat As cLogManager.eStoredFonts = cLogManager.eStoredFonts.using_log_settings) As Boolean
        'pull out each restraint in turn

        Dim lRemainingString As String = m_HeaderContents
        ' The loop ends only through successful reads shortening lRemainingString; there is no
        ' expected record count.
        While lRemainingString <> ""
            If Not ParseElementContents_FixedWidth(lRemainingString, lRemainingString, inGraphicalLoggingEnabled, inMessageFormat) Then
                Return False
            End If
        End While

        ' The logged count is the number of groups of up to six, not the number of restraints; for
        ' example, 13 restraints form groups of 6, 6 and 1 and report 3.
        If inGraphicalLoggingEnabled Then cLogManager.LogManager.AddMessage(String.Format("{0} Restraint Blocks detected", Restraints.Count), eMessageLevel.Debug, inMessageFormat)
        Return True
    End Function


    ''' <summary>
    ''' Reads one restraint record from the front of inStartingString and returns the unread rest
    ''' through outRemainingString. The caller passes the same variable for both, but
    ''' inStartingString is ByVal and outRemainingString is assigned only on success, so a failed
    ''' record leaves the caller's string unchanged.
    ''' </summary>
    Private Function ParseElementContents_FixedWidth(inStartingString As String, ByRef outRemainingString As String, Optional inGraphicalLoggingEnabled As Boolean = True, Optional inMessageFormat As cLogManager.eStoredFonts = cLogManager.eStoredFonts.using_log_settings) As Boolean

        Dim lRemainingString As String = inStartingString
        ' Restraints.Count counts groups, so this one-based index in the log messages is the
        ' group's id(n) in the table rather than a running restraint number.
        Dim lRestraintIndex As Integer = Restraints.Count + 1

        ' Fields fill this local structure, which is stored only once every field has been read,
        ' so a failed record adds nothing to Restraints.
        Dim lRestraint As New sC2Restraint

        ' Each Read call takes the current remaining string, a field width and a target, and
        ' writes the shortened string back into lRemainingString, so the order of these calls
        ' defines the record layout.
        If Not ReadInteger(lRemainingString, 13, lRestraint.RestraintNodeNum, lRemainingString) Then
            If inGraphicalLoggingEnabled Then cLogManager.LogManager.AddMessage(String.Format("Restraint {0} - Unable to read Restraint Node Number", lRestraintIndex), eMessageLevel.Severe, inMessageFormat)
            Return False
        End If

        If Not ReadInteger(lRemainingString, 13, lRestraint.RestraintType, lRemainingString) Then
            If inGraphicalLoggingEnabled Then cLogManager.LogManager.AddMessage(String.Format("Restraint {0} - Unable to read Restraint Type", lRestraintIndex), eMessageLevel.Severe, inMessageFormat)
            Return False
        End If

        If Not ReadDouble(lRemainingString, 13, lRestraint.RestraintStiffness, lRemainingString) Then
            If inGraphicalLoggingEnabled Then cLogManager.LogManager.AddMessage(String.Format("Restraint {0} - Unable to read Restraint Stiffness", lRestraintIndex), eMessageLevel.Severe, inMessageFormat)
            Return False
        End If

        If Not ReadDouble(lRemainingString, 13, lRestraint.RestraintGap, lRemainingString) Then
            If inGraphicalLoggingEnabled Then cLogManager.LogManager.AddMessage(String.Format("Restraint {0} - Unable to read Restraint Gap", lRestraintIndex), eMessageLevel.Severe, inMessageFormat)
            Return False
        End If

        If Not ReadDouble(lRemainingString, 13, lRestraint.RestraintFrictionCoeff, lRemainingString) Then
            If inGraphicalLoggingEnabled Then cLogManager.LogManager.AddMessage(String.Format("Restraint {0} - Unable to read Restraint Friction Coefficient", lRestraintIndex), eMessageLevel.Severe, inMessageFormat)
            Return False
        End If

        If Not ReadInteger(lRemainingString, 13, lRestraint.RestraintConnectingNode, lRemainingString) Then
            If inGraphicalLoggingEnabled Then cLogManager.LogManager.AddMessage(String.Format("Restraint {0} - Unable to read Restraint Connecting Node", lRestraintIndex), eMessageLevel.Severe, inMessageFormat)
            Return False
        End If

        If Not ReadDouble(lRemainingString, 13, lRestraint.DirCos_X, lRemainingString) Then
            If inGraphicalLoggingEnabled Then cLogManager.LogManager.AddMessage(String.Format("Restraint {0} - Unable to read Restraint X Direction Cosine", lRestraintIndex), eMessageLevel.Severe, inMessageFormat)
            Return False
        End If

        If Not ReadDouble(lRemainingString, 13, lRestraint.DirCos_Y, lRemainingString) Then
            If inGraphicalLoggingEnabled Then cLogManager.LogManager.AddMessage(String.Format("Restraint {0} - Unable to read Restraint Y Direction Cosine", lRestraintIndex), eMessageLevel.Severe, inMessageFormat)
            Return False
        End If

        If Not ReadDouble(lRemainingString, 13, lRestraint.DirCos_Z, lRemainingString) Then
            If inGraphicalLoggingEnabled Then cLogManager.LogManager.AddMessage(String.Format("Restraint {0} - Unable to read Restraint Z Direction Cosine", lRestraintIndex), eMessageLevel.Severe, inMessageFormat)
            Return False
        End If

        ' The length fields use a width of 10, unlike the 13 used for the numeric fields before
        ' them.
        If Not ReadInteger(lRemainingString, 10, lRestraint.Support_TagLength, lRemainingString) Then
            If inGraphicalLoggingEnabled Then cLogManager.LogManager.AddMessage(String.Format("Restraint {0} - Unable to read Support Tag Length", lRestraintIndex), eMessageLevel.Severe, inMessageFormat)
            Return False
        End If

        ' The tag is preset to an empty string, so a zero length leaves it empty rather than
        ' Nothing.
        lRestraint.Support_Tag = ""
        ' The target here is a literal, so this call only advances past one character between the
        ' length field and the tag text and discards its value; it runs even when the length is
        ' zero.
        If Not ReadString(lRemainingString, 1, "", lRemainingString) Then
            If inGraphicalLoggingEnabled Then cLogManager.LogManager.AddMessage(String.Format("Restraint {0} - Unable to read Support Tag", lRestraintIndex), eMessageLevel.Severe, inMessageFormat)
            Return False
        End If
        ' Example: a tag length of 4 skips one character, then takes the next 4 characters as the
        ' tag; a length of 0 or less reads no tag text.
        If lRestraint.Support_TagLength > 0 Then
            If Not ReadString(lRemainingString, lRestraint.Support_TagLength, lRestraint.Support_Tag, lRemainingString) Then
                If inGraphicalLoggingEnabled Then cLogManager.LogManager.AddMessage(String.Format("Restraint {0} - Unable to read Support Tag", lRestraintIndex), eMessageLevel.Severe, inMessageFormat)
                Return False
            End If
        End If

        ' The GUID follows the same pattern as the tag: a 10-wide length, one skipped character,
        ' then that many characters when the length is positive.
        If Not ReadInteger(lRemainingString, 10, lRestraint.Support_GUIDLength, lRemainingString) Then
            If inGraphicalLoggingEnabled Then cLogManager.LogManager.AddMessage(String.Format("Restraint {0} - Unable to read Support GUID Length", lRestraintIndex), eMessageLevel.Severe, inMessageFormat)
            Return False
        End If

        lRestraint.Support_GUID = ""
        If Not ReadString(lRemainingString, 1, "", lRemainingString) Then
            If inGraphicalLoggingEnabled Then cLogManager.LogManager.AddMessage(String.Format("Restraint {0} - Unable to read Support GUID", lRestraintIndex), eMessageLevel.Severe, inMessageFormat)
            Return False
        End If
        If lRestraint.Support_GUIDLength > 0 Then
            If Not ReadString(lRemainingString, lRestraint.Support_GUIDLength, lRestraint.Support_GUID, lRemainingString) Then
                If inGraphicalLoggingEnabled Then cLogManager.LogManager.AddMessage(String.Format("Restraint {0} - Unable to read Support GUID", lRestraintIndex), eMessageLevel.Severe, inMessageFormat)
                Return False
            End If
        End If

        ' The new list created here is replaced through the ByRef argument by the group the
        ' restraint belongs in, so adding to lRestraintList adds to a group held inside
        ' Restraints.
        Dim lRestraintList As New List(Of sC2Restraint)
        GetRestraintListForAddingRestraint(lRestraintList)

        lRestraintList.Add(lRestraint)

        ' The remainder is handed back only now, after the record has been stored.
        outRemainingString = lRemainingString
        Return True
    End Function

    ''' <summary>
    ''' Reads m_HeaderContentsLines in blocks of four lines, one block per restraint, and stops at
    ''' the first block that fails. A line count of zero, or one not divisible by four, is rejected
    ''' before any restraint is read; for example, 8 lines give two restraints, while 6 lines fail.
    ''' </summary>
    Private Function ParseHeaderBlockContents_WhiteSpaceSeparators(Optional inGraphicalLoggingEnabled As Boolean = True, Optional inMessageFormat As cLogManager.eStoredFonts = cLogManager.eStoredFonts.using_log_settings) As Boolean

        Dim lNumRestraintLines As Integer = m_HeaderContentsLines.Count

        'header block should have 4 lines for each restraint specified
        If lNumRestraintLines = 0 OrElse lNumRestraintLines Mod 4 <> 0 Then
            If inGraphicalLoggingEnabled Then cLogManager.LogManager.AddMessage("Unexpected number of lines with restraint data in the CII file.", eMessageLevel.Severe, inMessageFormat)
            Return False
        End If

        ' The count is a multiple of four here, so the division is exact; lStartLine runs 0, 4, 8
        ' and so on.
        For lLineIndex As Integer = 0 To CInt(lNumRestraintLines / 4) - 1
            Dim lStartLine As Integer = lLineIndex * 4
            If Not ParseElementContents_WhiteSpaceSeparators(lStartLine, m_HeaderContentsLines, inGraphicalLoggingEnabled, inMessageFormat) Then
                ' This message numbers restraints from 1, as the per-field messages do.
                If inGraphicalLoggingEnabled Then cLogManager.LogManager.AddMessage(String.Format("Unable to parse restraint data for restraint {0}.", lLineIndex + 1), eMessageLevel.Severe, inMessageFormat)
                Return False
            End If
        Next

        Return True
    End Function

    Private Function ParseElementContents_WhiteSpaceSeparators(ByRef inStartLine As Integer, ByRef inLines As List(Of String), Optional inGraphicalLoggingEnabled As Boolean = True, Optional inMessageFormat As cLogManager.eStoredFonts = cLogManager.eStoredFonts.using_log_settings) As Boolean

        Dim lRestraintIndex As Integer = Restraints.Count + 1

        Dim lRestraint As New sC2Restraint

        ' Split with no arguments breaks on whitespace, and runs of spaces leave empty entries
        ' that RemoveAll drops; for example, "  12   1" yields the two values "12" and "1".
        Dim lValues As List(Of String) = inLines(inStartLine).Split.ToList
        lValues.RemoveAll(Function(x) x = "")

        If lValues.Count <> 6 Then
            If inGraphicalLoggingEnabled Then cLogManager.LogManager.AddMessage("Unable to parse line 1 of restraint definition.", eMessageLevel.Severe, inMessageFormat)
            Return False
        End If

        ' Values are parsed by position through cHelper, and the first one that fails returns
        ' False before the restraint is stored.
        If Not cHelper.TryParseInteger(lValues.Item(0), lRestraint.RestraintNodeNum) Then
            If inGraphicalLoggingEnabled Then cLogManager.LogManager.AddMessage(String.Format("Restraint {0} - Unable to read Restraint Node Number", lRestraintIndex), eMessageLevel.Severe, inMessageFormat)
            Return False
        End If

        If Not cHelper.TryParseInteger(lValues.Item(1), lRestraint.RestraintType) Then
            If inGraphicalLoggingEnabled Then cLogManager.LogManager.AddMessage(String.Format("Restraint {0} - Unable to read Restraint Type", lRestraintIndex), eMessageLevel.Severe, inMessageFormat)
            Return False
        End If

        If Not cHelper.TryParseDouble(lValues.Item(2), lRestraint.RestraintStiffness) Then
            If inGraphicalLoggingEnabled Then cLogManager.LogManager.AddMessage(String.Format("Restraint {0} - Unable to read Restraint Stiffness", lRestraintIndex), eMessageLevel.Severe, inMessageFormat)
            Return False
        End If

        If Not cHelper.TryParseDouble(lValues.Item(3), lRestraint.RestraintGap) Then
            If inGraphicalLoggingEnabled Then cLogManager.LogManager.AddMessage(String.Format("Restraint {0} - Unable to read Restraint Gap", lRestraintIndex), eMessageLevel.Severe, inMessageFormat)
            Return False
        End If

        If Not cHelper.TryParseDouble(lValues.Item(4), lRestraint.RestraintFrictionCoeff) Then
            If inGraphicalLoggingEnabled Then cLogManager.LogManager.AddMessage(String.Format("Restraint {0} - Unable to read Restraint Friction Coefficient", lRestraintIndex), eMessageLevel.Severe, inMessageFormat)
            Return False
        End If

        If Not cHelper.TryParseInteger(lValues.Item(5), lRestraint.RestraintConnectingNode) Then
            If inGraphicalLoggingEnabled Then cLogManager.LogManager.AddMessage(String.Format("Restraint {0} - Unable to read Restraint Connecting Node", lRestraintIndex), eMessageLevel.Severe, inMessageFormat)
            Return False
        End If

        lValues = inLines(inStartLine + 1).Split.ToList
        lValues.RemoveAll(Function(x) x = "")

        If lValues.Count <> 3 Then
            If inGraphicalLoggingEnabled Then cLogManager.LogManager.AddMessage("Unable to parse line 2 of restraint definition.", eMessageLevel.Severe, inMessageFormat)
            Return False
        End If

        If Not cHelper.TryParseDouble(lValues.Item(0), lRestraint.DirCos_X) Then
            If inGraphicalLoggingEnabled Then cLogManager.LogManager.AddMessage(String.Format("Restraint {0} - Unable to read Restraint X Direction Cosine", lRestraintIndex), eMessageLevel.Severe, inMessageFormat)
            Return False
        End If

        If Not cHelper.TryParseDouble(lValues.Item(1), lRestraint.DirCos_Y) Then
            If inGraphicalLoggingEnabled Then cLogManager.LogManager.AddMessage(String.Format("Restraint {0} - Unable to read Restraint Y Direction Cosine", lRestraintIndex), eMessageLevel.Severe, inMessageFormat)
            Return False
        End If

        If Not cHelper.TryParseDouble(lValues.Item(2), lRestraint.DirCos_Z) Then
            If inGraphicalLoggingEnabled Then cLogManager.LogManager.AddMessage(String.Format("Restraint {0} - Unable to read Restraint Z Direction Cosine", lRestraintIndex), eMessageLevel.Severe, inMessageFormat)
            Return False
        End If


        'optional stuff

        lValues = inLines(inStartLine + 2).Split.ToList
        lValues.RemoveAll(Function(x) x = "")

        ' Anything other than exactly two values, including a blank line or a tag that itself
        ' contains spaces, goes to the Else branch and records no tag.
        If lValues.Count = 2 Then

            If Not cHelper.TryParseInteger(lValues.Item(0), lRestraint.Support_TagLength) Then
                If inGraphicalLoggingEnabled Then cLogManager.LogManager.AddMessage(String.Format("Restraint {0} - Unable to read Support Tag Length", lRestraintIndex), eMessageLevel.Severe, inMessageFormat)
                Return False
            End If

            lRestraint.Support_Tag = lValues.Item(1).Trim
        Else
            'no tag data found
            lRestraint.Support_TagLength = 0
            lRestraint.Support_Tag = ""
        End If

        lValues = inLines(inStartLine + 3).Split.ToList
        lValues.RemoveAll(Function(x) x = "")

        ' The GUID line follows the same two-value rule as the tag line.
        If lValues.Count = 2 Then

            If Not cHelper.TryParseInteger(lValues.Item(0), lRestraint.Support_GUIDLength) Then
                If inGraphicalLoggingEnabled Then cLogManager.LogManager.AddMessage(String.Format("Restraint {0} - Unable to read Support GUID Length", lRestraintIndex), eMessageLevel.Severe, inMessageFormat)
                Return False
            End If

            lRestraint.Support_GUID = lValues.Item(1).Trim

        Else
            'no guid data found
            lRestraint.Support_GUIDLength = 0
            lRestraint.Support_GUID = ""
        End If

        ' As in the fixed-width reader, the ByRef call swaps in the target group before the add.
        Dim lRestraintList As New List(Of sC2Restraint)
        GetRestraintListForAddingRestraint(lRestraintList)

        lRestraintList.Add(lRestraint)

        Return True
    End Function

    ''' <summary>
    ''' Returns through tCurList the group the next restraint belongs in, creating groups so that
    ''' each holds at most six. When Restraints is empty, the first group is opened; after that, the
    ''' last group is reused until it holds six. Example: with groups of 6 and 2, the next restraint
    ''' goes into the second group; after 6 and 6, a third group is appended.
    ''' </summary>
    Private Sub GetRestraintListForAddingRestraint(ByRef tCurList As List(Of sC2Restraint))
        If Restraints.Count = 0 Then
            tCurList = New List(Of sC2Restraint)
            Restraints.Add(tCurList)
            Exit Sub
        End If

        tCurList = Restraints.Item(Restraints.Count - 1)
        ' A last group already holding six or more is left as is, and a new one is appended.
        If tCurList.Count >= 6 Then
            tCurList = New List(Of sC2Restraint)
            Restraints.Add(tCurList)
        End If
    End Sub

    ''' <summary>
    ''' Builds an HTML section with a heading and one table that has one row per restraint in group
    ''' order; an empty Restraints gives the header row and an empty body.
    ''' </summary>
    Public Overrides Function ToHTML() As String

#Disable Warning BC42016
#Disable Warning BC42016

        ToHTML = "<h1 id=""block_restraint"">#$ RESTRANT</h1>"

        ToHTML &= "<table id=""table_restraint1"" class=""ceasar"">"
        ToHTML &= "<thead><tr>"
        ToHTML &= "<th>" & "ID" & "</th>"
        ToHTML &= "<th>" & "1. Restraint Node Number" & "</th>"
        ToHTML &= "<th>" & "2. Restraint Type" & "</th>"
        ToHTML &= "<th>" & "3. Restraint Stiffness" & "</th>"
        ToHTML &= "<th>" & "4. Restraint Gap" & "</th>"
        ToHTML &= "<th>" & "5. Restraint Friction Coeff" & "</th>"
        ToHTML &= "<th>" & "6. Restraint Connecting Node" & "</th>"
        ToHTML &= "<th>" & "7. Dir Cos X" & "</th>"
        ToHTML &= "<th>" & "8. Dir Cos Y" & "</th>"
        ToHTML &= "<th>" & "9. Dir Cos Z" & "</th>"
        ToHTML &= "<th>" & "1. Support Tag Length" & "</th>"
        ToHTML &= "<th>" & "2. Support Tag" & "</th>"
        ToHTML &= "<th>" & "3. GUID Length" & "</th>"
        ToHTML &= "<th>" & "4. GUID" & "</th>"
        ToHTML &= "</tr></thead>"
        ToHTML &= "<tbody>"


        For lRestraintIndex = 0 To Restraints.Count - 1
            For lRestraintIndex2 = 0 To Restraints.Item(lRestraintIndex).Count - 1
                ToHTML &= "<tr>"

                ' Both {0} and {1} are the one-based group number and {2} is the position within
                ' the group; for example, the third restraint of the second group gets id
                ' "restraint_2_3" and text id(2)(3).
                ToHTML &= String.Format("<td id=""restraint_{1}_{2}"">id({0})({2})</td>", lRestraintIndex + 1, lRestraintIndex + 1, lRestraintIndex2 + 1)
                ToHTML &= String.Format("<td>{0}</td>", Restraints.Item(lRestraintIndex).Item(lRestraintIndex2).RestraintNodeNum)
                ToHTML &= String.Format("<td>{0}</td>", Restraints.Item(lRestraintIndex).Item(lRestraintIndex2).RestraintType)
                ToHTML &= String.Format("<td>{0}</td>", Restraints.Item(lRestraintIndex).Item(lRestraintIndex2).RestraintStiffness)
                ToHTML &= String.Format("<td>{0}</td>", Restraints.Item(lRestraintIndex).Item(lRestraintIndex2).RestraintGap)
                ToHTML &= String.Format("<td>{0}</td>", Restraints.Item(lRestraintIndex).Item(lRestraintIndex2).RestraintFrictionCoeff)
                ToHTML &= String.Format("<td>{0}</td>", Restraints.Item(lRestraintIndex).Item(lRestraintIndex2).RestraintConnectingNode)
                ToHTML &= String.Format("<td>{0}</td>", Restraints.Item(lRestraintIndex).Item(lRestraintIndex2).DirCos_X)
                ToHTML &= String.Format("<td>{0}</td>", Restraints.Item(lRestraintIndex).Item(lRestraintIndex2).DirCos_Y)
                ToHTML &= String.Format("<td>{0}</td>", Restraints.Item(lRestraintIndex).Item(lRestraintIndex2).DirCos_Z)
                ToHTML &= String.Format("<td>{0}</td>", Restraints.Item(lRestraintIndex).Item(lRestraintIndex2).Support_TagLength)
                ' Only the tag and GUID cells are HTML-encoded; the other cells hold numbers
                ' formatted by String.Format, so decimal separators follow the current culture.
                ToHTML &= String.Format("<td>{0}</td>", System.Net.WebUtility.HtmlEncode(Restraints.Item(lRestraintIndex).Item(lRestraintIndex2).Support_Tag))
                ToHTML &= String.Format("<td>{0}</td>", Restraints.Item(lRestraintIndex).Item(lRestraintIndex2).Support_GUIDLength)
                ToHTML &= String.Format("<td>{0}</td>", System.Net.WebUtility.HtmlEncode(Restraints.Item(lRestraintIndex).Item(lRestraintIndex2).Support_GUID))

                ToHTML &= "</tr>"
            Next
        Next

        ToHTML &= "</tbody></table>"

#Enable Warning BC42016
#Enable Warning BC42016

    End Function

End Class

End Namespace
