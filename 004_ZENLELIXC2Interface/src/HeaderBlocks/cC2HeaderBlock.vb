' Parses fixed-width header blocks of a C2 model file into typed fields and renders each block
' back as an HTML table. A block's raw text is handed to the base class, which stores it together
' with the format minor version. ParseHeaderBlockContents in each V5 subclass then consumes that
' text from the left in 13-character fields through ReadInteger and ReadDouble, which share
' ReadStringPortion to split off one field and return the rest. Bend and coordinate blocks repeat
' their record layout until the text is used up, while the control block reads a single fixed
' sequence. ToHTML is meant to run after a successful parse, because it only formats the values
' the parse stored.
Imports ZENLELIX.Math.Gr3D
Imports ZENLELIX.PropGrid.Logger
Imports ZENLELIX.C2Interface.Factory
Imports ZENLELIX.C2Interface.Structures

Namespace HeaderBlocks
    ''' <summary>
    ''' Base for bend blocks that holds the parsed bend records; a version-specific subclass fills
    ''' them through ParseHeaderBlockContents.
    ''' </summary>
    Public MustInherit Class cC2HeaderBlock_Bends
        Inherits cC2HeaderBlock

#Region " Data "

        ''' <summary>
        ''' Records are appended in file order, so a bend's index plus one is the id used in log
        ''' messages and in the HTML id column. The list is never cleared, so parsing twice appends
        ''' a second copy.
        ''' </summary>
        Public Bends As New List(Of sC2Bend)

#End Region

#Region " Constructor "

        ''' <summary>
        ''' Passes the generation data and minor version straight through to the shared base, which
        ''' keeps the raw text for the later parse.
        ''' </summary>
        Protected Sub New(inBlockGenerationData As cHeaderBlockGenerationData, inVersionMinor As cC2ModelFactory.eC2FileVersionMinor)
            MyBase.New(inBlockGenerationData, inVersionMinor)
        End Sub

#End Region

    End Class

    ''' <summary>
    ''' Bend block parser for the V5 layout: 13 fixed-width fields per bend, plus a fourteenth from
    ''' V11 on.
    ''' </summary>
    Public Class cC2HeaderBlock_Bends_V5
        Inherits cC2HeaderBlock_Bends

#Region " Constructor "

        ''' <summary>
        ''' Private, so outside code cannot create an instance without supplying generation data and
        ''' a version through the public constructor.
        ''' </summary>
        Private Sub New()
            MyBase.New(New cHeaderBlockGenerationData, cC2ModelFactory.eC2FileVersionMinor.Unknown)
        End Sub

        Public Sub New(inBlockGenerationData As cHeaderBlockGenerationData, inVersionMinor As cC2ModelFactory.eC2FileVersionMinor)
            MyBase.New(inBlockGenerationData, inVersionMinor)
        End Sub

#End Region

#Region " Methods "

        ''' <summary>
        ''' Repeatedly hands the unread text to ParseElementContents, which reads one bend and hands
        ''' back what is left, until nothing remains. Before V11 a bend takes 13 fields of 13
        ''' characters, which is 169 characters. A 338-character block therefore gives two bends,
        ''' while 340 characters leaves a 2-character tail whose first field read fails, so the
        ''' whole parse returns False. Bends parsed before a failure stay in Bends.
        ''' </summary>
        Friend Overrides Function ParseHeaderBlockContents(Optional inGraphicalLoggingEnabled As Boolean = True, Optional inMessageFormat As cLogManager.eStoredFonts = cLogManager.eStoredFonts.using_log_settings) As Boolean
            Dim currentString As String = m_HeaderContents

            ' The loop ends because each successful call shortens the text by at least 169
            ' characters, and any failed call leaves through Return False.
            Do Until currentString = ""
                If Not ParseElementContents(currentString, currentString,
                                            inGraphicalLoggingEnabled, inMessageFormat) Then
                    Return False
                End If
            Loop

            ' The count is logged only when every record parsed, so it never reports a partial
            ' result.
            If inGraphicalLoggingEnabled Then
                cLogManager.LogManager.AddMessage($"{Me.Bends.Count} Bend Blocks detected",
                                                  eMessageLevel.Info, inMessageFormat)
            End If

            Return True
        End Function

        ''' <summary>
        ''' Reads one complete bend record from the front of inStartingString. outRemainingString is
        ''' written only on success; after a failure the caller's string is unchanged and the caller
        ''' stops.
        ''' </summary>
        Private Function ParseElementContents(inStartingString As String, ByRef outRemainingString As String,
                                              Optional inGraphicalLoggingEnabled As Boolean = True, Optional inMessageFormat As cLogManager.eStoredFonts = cLogManager.eStoredFonts.using_log_settings) As Boolean
            ' Acts as the cursor: each Read call takes 13 characters from its front and stores the
            ' rest back into it.
            Dim temporaryString As String = inStartingString
            ' This is one-based, matching the bend's id(bendNumber) in the table.
            Dim bendNumber As Integer = Me.Bends.Count + 1

            ' The structure is filled locally and added only after every field succeeds, so a
            ' half-read record never reaches Bends.
            Dim bend As New sC2Bend

            ' The field order below is the on-disk column order. Reordering these reads would
            ' shift every later value into the wrong member.
            If Not Me.ReadDouble(temporaryString, 13, bend.BendRadius, temporaryString) Then
                If inGraphicalLoggingEnabled Then
                    cLogManager.LogManager.AddMessage($"Bend {bendNumber} - Unable to read Bend Radius",
                                                      eMessageLevel.Error, inMessageFormat)
                End If
                Return False
            End If

            If Not Me.ReadInteger(temporaryString, 13, bend.BendType, temporaryString) Then
                If inGraphicalLoggingEnabled Then
                    cLogManager.LogManager.AddMessage($"Bend {bendNumber} - Unable to read Bend Type",
                                                      eMessageLevel.Error, inMessageFormat)
                End If
                Return False
            End If

            If Not Me.ReadDouble(temporaryString, 13, bend.BendAngleToNode1, temporaryString) Then
                If inGraphicalLoggingEnabled Then
                    cLogManager.LogManager.AddMessage($"Bend {bendNumber} - Unable to read Bend Angle to Node 1",
                                                      eMessageLevel.Error, inMessageFormat)
                End If
                Return False
            End If

            If Not Me.ReadInteger(temporaryString, 13, bend.Node1, temporaryString) Then
                If inGraphicalLoggingEnabled Then
                    cLogManager.LogManager.AddMessage($"Bend {bendNumber} - Unable to read Node 1",
                                                      eMessageLevel.Error, inMessageFormat)
                End If
                Return False
            End If

            If Not Me.ReadDouble(temporaryString, 13, bend.BendAngleToNode2, temporaryString) Then
                If inGraphicalLoggingEnabled Then
                    cLogManager.LogManager.AddMessage($"Bend {bendNumber} - Unable to read Bend Angle to Node 2",
                                                      eMessageLevel.Error, inMessageFormat)
                End If
                Return False
            End If

            If Not Me.ReadInteger(temporaryString, 13, bend.Node2, temporaryString) Then
                If inGraphicalLoggingEnabled Then
                    cLogManager.LogManager.AddMessage($"Bend {bendNumber} - Unable to read Node 2",
                                                      eMessageLevel.Error, inMessageFormat)
                End If
                Return False
            End If

            If Not Me.ReadDouble(temporaryString, 13, bend.BendAngleToNode3, temporaryString) Then
                If inGraphicalLoggingEnabled Then
                    cLogManager.LogManager.AddMessage($"Bend {bendNumber} - Unable to read Bend Angle to Node 3",
                                                      eMessageLevel.Error, inMessageFormat)
                End If
                Return False
            End If

            If Not Me.ReadInteger(temporaryString, 13, bend.Node3, temporaryString) Then
                If inGraphicalLoggingEnabled Then
                    cLogManager.LogManager.AddMessage($"Bend {bendNumber} - Unable to read Node 3",
                                                      eMessageLevel.Error, inMessageFormat)
                End If
                Return False
            End If

            If Not Me.ReadInteger(temporaryString, 13, bend.NumMiterCuts, temporaryString) Then
                If inGraphicalLoggingEnabled Then
                    cLogManager.LogManager.AddMessage($"Bend {bendNumber} - Unable to read Number of Miter Cuts",
                                                      eMessageLevel.Error, inMessageFormat)
                End If
                Return False
            End If

            If Not Me.ReadDouble(temporaryString, 13, bend.FittingThicknessOfBend, temporaryString) Then
                If inGraphicalLoggingEnabled Then
                    cLogManager.LogManager.AddMessage($"Bend {bendNumber} - Unable to read Fitting Thickness of Bend",
                                                      eMessageLevel.Error, inMessageFormat)
                End If
                Return False
            End If

            If Not Me.ReadInteger(temporaryString, 13, bend.SeamWeld, temporaryString) Then
                If inGraphicalLoggingEnabled Then
                    cLogManager.LogManager.AddMessage($"Bend {bendNumber} - Unable to read Seam Weld",
                                                      eMessageLevel.Error, inMessageFormat)
                End If
                Return False
            End If

            If Not Me.ReadDouble(temporaryString, 13, bend.BendFlexFactor, temporaryString) Then
                If inGraphicalLoggingEnabled Then
                    cLogManager.LogManager.AddMessage($"Bend {bendNumber} - Unable to read Bend Flex Factor",
                                                      eMessageLevel.Error, inMessageFormat)
                End If
                Return False
            End If

            If Not Me.ReadDouble(temporaryString, 13, bend.BendWeldStrengthReductionFactor, temporaryString) Then
                If inGraphicalLoggingEnabled Then
                    cLogManager.LogManager.AddMessage($"Bend {bendNumber} - Unable to read Bend Weld Strength Reduction Factor",
                                                      eMessageLevel.Error, inMessageFormat)
                End If
                Return False
            End If

            ' From V11 on, each record carries an extra overlay thickness field, so a record grows
            ' to 14 fields, which is 182 characters. Parsing V11 data as an older version would
            ' misalign every bend after the first.
            If m_VersionMinor >= cC2ModelFactory.eC2FileVersionMinor.V11 Then
                If Not Me.ReadDouble(temporaryString, 13, bend.OverlayThickness, temporaryString) Then
                    If inGraphicalLoggingEnabled Then
                        cLogManager.LogManager.AddMessage($"Bend {bendNumber} - Unable to read Bend Overlay Thickness",
                                                          eMessageLevel.Error, inMessageFormat)
                    End If
                    Return False
                End If
            End If

            ' Reached only when all fields were read. The record is added before the cursor is
            ' handed back, so the caller sees the list and the remaining text change together.
            Me.Bends.Add(bend)
            outRemainingString = temporaryString
            Return True
        End Function

        ''' <summary>
        ''' Builds a heading plus one table. The numbered column headers follow the parse order of
        ''' the fields, and there is one row per stored bend.
        ''' </summary>
        Public Overrides Function ToHTML() As String

            Dim html As String

            html = "<h1 id=""block_bend"">#$ BEND</h1>"

            html += "<table id=""table_bend1"" class=""ceasar"">"
            html += "<thead><tr>"
            html += "<th>ID</th>"
            html += "<th>1. Bend Radius</th>"
            html += "<th>2. Bend Type (1=Single Flange, 2=Double Flange, 0=Welded</th>"
            html += "<th>3. Angle to Node 1</th>"
            html += "<th>4. Node 1</th>"
            html += "<th>5. Angle to Node 2</th>"
            html += "<th>6. Node 2</th>"
            html += "<th>7. Angle to Node 3</th>"
            html += "<th>8. Node 3</th>"
            html += "<th>9. Num Miter Cuts</th>"
            html += "<th>10. Fitting Thickness of Bend</th>"
            html += "<th>11. Seam Weld</th>"
            html += "<th>12. Bend Flex Factor</th>"
            html += "<th>13. Weld Strenght Red. Factor</th>"
            html += "</tr></thead><tbody>"

            ' An empty Bends list gives a table with headers only.
            For cnt As Integer = 0 To Me.Bends.Count - 1
                html += "<tr>"
                ' The id is one-based, matching the bend number used in parse error messages, so a
                ' logged Bend 3 can be found as row id(3).
                html += $"<td id=""bend_{cnt + 1}"">id({cnt + 1})</td>"
                html += $"<td>{Me.Bends(cnt).BendRadius}</td>"
                html += $"<td>{Me.Bends(cnt).BendType}</td>"
                html += $"<td>{Me.Bends(cnt).BendAngleToNode1}</td>"
                html += $"<td>{Me.Bends(cnt).Node1}</td>"
                html += $"<td>{Me.Bends(cnt).BendAngleToNode2}</td>"
                html += $"<td>{Me.Bends(cnt).Node2}</td>"
                html += $"<td>{Me.Bends(cnt).BendAngleToNode3}</td>"
                html += $"<td>{Me.Bends(cnt).Node3}</td>"
                html += $"<td>{Me.Bends(cnt).NumMiterCuts}</td>"
                html += $"<td>{Me.Bends(cnt).FittingThicknessOfBend}</td>"
                html += $"<td>{Me.Bends(cnt).SeamWeld}</td>"
                html += $"<td>{Me.Bends(cnt).BendFlexFactor}</td>"
                html += $"<td>{Me.Bends(cnt).BendWeldStrengthReductionFactor}</td>"
                html += $"</tr>"
            Next

            html += "</tbody></table>"

            Return html
        End Function

#End Region

    End Class

    ''' <summary>
    ''' Shared base for all header blocks. It holds the raw block text and version, and provides the
    ''' fixed-width field readers that every subclass uses to consume that text.
    ''' </summary>
    Public MustInherit Class cC2HeaderBlock

#Region " Data "

        ''' <summary>
        ''' Raw text of the block that the parsers consume from the front. Subclasses copy it into a
        ''' local cursor, so this field itself is never shortened by parsing.
        ''' </summary>
        Protected m_HeaderContents As String
        ''' <summary>
        ''' Line-split form of the same block, taken from the generation data.
        ''' </summary>
        Protected m_HeaderContentsLines As List(Of String)
        ''' <summary>
        ''' Minor file version. Subclasses compare it to decide whether version-dependent fields are
        ''' present, as the bend parser does for V11.
        ''' </summary>
        Protected m_VersionMinor As cC2ModelFactory.eC2FileVersionMinor

#End Region

#Region " Constructor "

        ''' <summary>
        ''' Copies content, lines and version from the generation data. A Nothing argument raises a
        ''' NullReferenceException here when Content is read.
        ''' </summary>
        Protected Sub New(inBlockGenerationData As cHeaderBlockGenerationData, inVersionMinor As cC2ModelFactory.eC2FileVersionMinor)
            m_VersionMinor = inVersionMinor
            m_HeaderContents = inBlockGenerationData.Content
            m_HeaderContentsLines = inBlockGenerationData.Lines
        End Sub

#End Region

#Region " Methods "

        ''' <summary>
        ''' Each block type must parse m_HeaderContents into its own fields and return False on the
        ''' first unreadable field. The optional arguments choose whether failures and summaries are
        ''' written to the log, and in which stored font.
        ''' </summary>
        Friend MustOverride Function ParseHeaderBlockContents(Optional inGraphicalLoggingEnabled As Boolean = True, Optional inMessageFormat As cLogManager.eStoredFonts = cLogManager.eStoredFonts.using_log_settings) As Boolean

        ''' <summary>
        ''' Renders the already-parsed fields, so calling it before a successful parse shows default
        ''' or partial values.
        ''' </summary>
        Public MustOverride Function ToHTML() As String

        ''' <summary>
        ''' Splits off an inNumCharacters-wide field and parses it as a Double. If the split
        ''' succeeds but parsing fails, outRemainingString has already moved past the field even
        ''' though False is returned; the callers shown stop at that point anyway.
        ''' </summary>
        Protected Function ReadDouble(inString As String, inNumCharacters As Integer, ByRef outValue As Double, ByRef outRemainingString As String) As Boolean
            Dim doubleString As String = ""

            If ReadStringPortion(inString, inNumCharacters, doubleString, outRemainingString) Then
                If cHelper.TryParseDouble(doubleString, outValue) Then
                    Return True
                End If
            End If

            Return False
        End Function

        ''' <summary>
        ''' Integer version of ReadDouble, with the same behaviour: the remaining text advances as
        ''' soon as the split succeeds, whatever the parse result.
        ''' </summary>
        Protected Function ReadInteger(inString As String, inNumCharacters As Integer, ByRef outValue As Integer, ByRef outRemainingString As String) As Boolean
            Dim integerString As String = ""

            If ReadStringPortion(inString, inNumCharacters, integerString, outRemainingString) Then
                If cHelper.TryParseInteger(integerString, outValue) Then
                    Return True
                End If
            End If

            Return False
        End Function

        ''' <summary>
        ''' Returns the field with leading and trailing whitespace removed. No content check is
        ''' made, so a field of spaces succeeds with an empty string.
        ''' </summary>
        Protected Function ReadString(inString As String, inNumCharacters As Integer, ByRef outValue As String, ByRef outRemainingString As String) As Boolean
            Dim stringToRead As String = ""

            If ReadStringPortion(inString, inNumCharacters, stringToRead, outRemainingString) Then
                outValue = stringToRead.Trim
                Return True
            End If

            Return False
        End Function

        ''' <summary>
        ''' Cuts the first inNumCharacters characters off inString. It fails without touching either
        ''' output when the input is Nothing or empty, when the width is not positive, or when fewer
        ''' characters remain than requested.
        ''' </summary>
        Private Function ReadStringPortion(inString As String, inNumCharacters As Integer, ByRef outStringPortion As String, ByRef outRemainingString As String) As Boolean
            If inString Is Nothing Then
                Return False
            End If

            If inString.Length = 0 Then
                Return False
            End If

            If inNumCharacters <= 0 Then
                Return False
            End If

            ' Example: with 20 characters left, the first 13-character read succeeds and leaves 7,
            ' then the next read fails here because 13 is greater than 7.
            If inNumCharacters > inString.Length Then
                Return False
            End If

            ' inString is ByVal, so the field is taken from the original value even when the
            ' caller passes the same variable as both input and outRemainingString, as every
            ' parser here does.
            outStringPortion = inString.Substring(0, inNumCharacters)
            outRemainingString = inString.Substring(inNumCharacters)

            Return True
        End Function

#End Region

    End Class

    ''' <summary>
    ''' Base for the control block, which holds one count per block type plus the vertical axis
    ''' indicator, all read as integers.
    ''' </summary>
    Public MustInherit Class cC2HeaderBlock_Control
        Inherits cC2HeaderBlock

#Region " Data "

        ''' <summary>
        ''' These fields are declared in a different order from the one they are read in, since
        ''' VerticalAxisIndicator comes before the last count in the file. Match file order in the
        ''' parser, not the order of these declarations.
        ''' </summary>
        Public NumElements As Integer
        Public NumNozzles As Integer
        Public NumSpringHangers As Integer
        Public NumNodeNames As Integer
        Public NumReducers As Integer
        Public NumFlanges As Integer
        Public NumBendBlocks As Integer
        Public NumRigidElementBlocks As Integer
        Public NumExpansionJointBlocks As Integer
        Public NumRestraintBlocks As Integer
        Public NumDisplacementLoadBlocks As Integer
        Public NumForceMomentLoadBlocks As Integer
        Public NumUniformLoadBlocks As Integer
        Public NumWindLoadBlocks As Integer
        Public NumElementOffsetBlocks As Integer
        Public NumAllowableStressBlocks As Integer
        Public NumIntersectionBlocks As Integer
        Public NumNozleEquipmentLimitBlocks As Integer
        Public VerticalAxisIndicator As Integer

#End Region

#Region " Constructor "

        Protected Sub New(inBlockGenerationData As cHeaderBlockGenerationData, inVersionMinor As cC2ModelFactory.eC2FileVersionMinor)
            MyBase.New(inBlockGenerationData, inVersionMinor)
        End Sub

#End Region

    End Class

    ''' <summary>
    ''' Control block parser for the V5 layout: 19 consecutive 13-character integer fields.
    ''' </summary>
    Public Class cC2HeaderBlock_Control_V5
        Inherits cC2HeaderBlock_Control

#Region " Constructor "

        ''' <summary>
        ''' Private, so instances must be built through the public constructor with real generation
        ''' data and a version.
        ''' </summary>
        Private Sub New()
            MyBase.New(New cHeaderBlockGenerationData, cC2ModelFactory.eC2FileVersionMinor.Unknown)
        End Sub

        Public Sub New(inBlockGenerationData As cHeaderBlockGenerationData, inVersionMinor As cC2ModelFactory.eC2FileVersionMinor)
            MyBase.New(inBlockGenerationData, inVersionMinor)
        End Sub

#End Region

#Region " Methods "

        ''' <summary>
        ''' Reads the 19 integers in strict file order, which needs at least 247 characters. The
        ''' first unreadable field stops the parse and returns False, and the fields read before it
        ''' keep their values.
        ''' </summary>
        Friend Overrides Function ParseHeaderBlockContents(Optional inGraphicalLoggingEnabled As Boolean = True, Optional inMessageFormat As cLogManager.eStoredFonts = cLogManager.eStoredFonts.using_log_settings) As Boolean
            Dim remainingString As String = Me.m_HeaderContents

            ' remainingString is advanced by each successful read and feeds the next one.
            If Not Me.ReadInteger(remainingString, 13, Me.NumElements, remainingString) Then
                If inGraphicalLoggingEnabled Then
                    cLogManager.LogManager.AddMessage("Unable to read NUMELT", eMessageLevel.Error, inMessageFormat)
                End If
                Return False
            End If

            If Not Me.ReadInteger(remainingString, 13, Me.NumNozzles, remainingString) Then
                If inGraphicalLoggingEnabled Then
                    cLogManager.LogManager.AddMessage("Unable to read NUMNOZ", eMessageLevel.Error, inMessageFormat)
                End If
                Return False
            End If

            If Not Me.ReadInteger(remainingString, 13, Me.NumSpringHangers, remainingString) Then
                If inGraphicalLoggingEnabled Then
                    cLogManager.LogManager.AddMessage("Unable to read NOHGRS", eMessageLevel.Error, inMessageFormat)
                End If
                Return False
            End If

            If Not Me.ReadInteger(remainingString, 13, Me.NumNodeNames, remainingString) Then
                If inGraphicalLoggingEnabled Then
                    cLogManager.LogManager.AddMessage("Unable to read NONAM", eMessageLevel.Error, inMessageFormat)
                End If
                Return False
            End If

            If Not Me.ReadInteger(remainingString, 13, Me.NumReducers, remainingString) Then
                If inGraphicalLoggingEnabled Then
                    cLogManager.LogManager.AddMessage("Unable to read NUMRED", eMessageLevel.Error, inMessageFormat)
                End If
                Return False
            End If

            If Not Me.ReadInteger(remainingString, 13, Me.NumFlanges, remainingString) Then
                If inGraphicalLoggingEnabled Then
                    cLogManager.LogManager.AddMessage("Unable to read NUMFLG", eMessageLevel.Error, inMessageFormat)
                End If
                Return False
            End If

            If Not Me.ReadInteger(remainingString, 13, Me.NumBendBlocks, remainingString) Then
                If inGraphicalLoggingEnabled Then
                    cLogManager.LogManager.AddMessage("Unable to read Number of Bend Blocks", eMessageLevel.Error, inMessageFormat)
                End If
                Return False
            End If

            If Not Me.ReadInteger(remainingString, 13, Me.NumRigidElementBlocks, remainingString) Then
                If inGraphicalLoggingEnabled Then
                    cLogManager.LogManager.AddMessage("Unable to read Number of Rigid Element Blocks", eMessageLevel.Error, inMessageFormat)
                End If
                Return False
            End If

            If Not Me.ReadInteger(remainingString, 13, Me.NumExpansionJointBlocks, remainingString) Then
                If inGraphicalLoggingEnabled Then
                    cLogManager.LogManager.AddMessage("Unable to read Number of Expansion Joint Blocks", eMessageLevel.Error, inMessageFormat)
                End If
                Return False
            End If

            If Not Me.ReadInteger(remainingString, 13, Me.NumRestraintBlocks, remainingString) Then
                If inGraphicalLoggingEnabled Then
                    cLogManager.LogManager.AddMessage("Unable to read Number of Restraint Blocks", eMessageLevel.Error, inMessageFormat)
                End If
                Return False
            End If

            If Not Me.ReadInteger(remainingString, 13, Me.NumDisplacementLoadBlocks, remainingString) Then
                If inGraphicalLoggingEnabled Then
                    cLogManager.LogManager.AddMessage("Unable to read Number of Displacement Blocks", eMessageLevel.Error, inMessageFormat)
                End If
                Return False
            End If

            If Not Me.ReadInteger(remainingString, 13, Me.NumForceMomentLoadBlocks, remainingString) Then
                If inGraphicalLoggingEnabled Then
                    cLogManager.LogManager.AddMessage("Unable to read Number of Force/Moment Blocks", eMessageLevel.Error, inMessageFormat)
                End If
                Return False
            End If

            If Not Me.ReadInteger(remainingString, 13, Me.NumUniformLoadBlocks, remainingString) Then
                If inGraphicalLoggingEnabled Then
                    cLogManager.LogManager.AddMessage("Unable to read Number of Uniform-Load Blocks", eMessageLevel.Error, inMessageFormat)
                End If
                Return False
            End If

            If Not Me.ReadInteger(remainingString, 13, Me.NumWindLoadBlocks, remainingString) Then
                If inGraphicalLoggingEnabled Then
                    cLogManager.LogManager.AddMessage("Unable to read Number of Wind-Load Blocks", eMessageLevel.Error, inMessageFormat)
                End If
                Return False
            End If

            If Not Me.ReadInteger(remainingString, 13, Me.NumElementOffsetBlocks, remainingString) Then
                If inGraphicalLoggingEnabled Then
                    cLogManager.LogManager.AddMessage("Unable to read Number of Element Offset Blocks", eMessageLevel.Error, inMessageFormat)
                End If
                Return False
            End If

            If Not Me.ReadInteger(remainingString, 13, Me.NumAllowableStressBlocks, remainingString) Then
                If inGraphicalLoggingEnabled Then
                    cLogManager.LogManager.AddMessage("Unable to read Number of Allowable Stress Blocks", eMessageLevel.Error, inMessageFormat)
                End If
                Return False
            End If

            If Not Me.ReadInteger(remainingString, 13, Me.NumIntersectionBlocks, remainingString) Then
                If inGraphicalLoggingEnabled Then
                    cLogManager.LogManager.AddMessage("Unable to read Number of Intersection Blocks", eMessageLevel.Error, inMessageFormat)
                End If
                Return False
            End If

            ' In the file the vertical axis indicator comes before the nozzle equipment limit
            ' count, the reverse of the HTML row order below. Swapping these reads would exchange
            ' the two values.
            If Not Me.ReadInteger(remainingString, 13, Me.VerticalAxisIndicator, remainingString) Then
                If inGraphicalLoggingEnabled Then
                    cLogManager.LogManager.AddMessage("Unable to read Vertical Axis Indicator", eMessageLevel.Error, inMessageFormat)
                End If
                Return False
            End If

            If Not Me.ReadInteger(remainingString, 13, Me.NumNozleEquipmentLimitBlocks, remainingString) Then
                If inGraphicalLoggingEnabled Then
                    cLogManager.LogManager.AddMessage("Unable to read Number of Nozzle Equipment Limit Blocks", eMessageLevel.Error, inMessageFormat)
                End If
                Return False
            End If

            ' Characters after the 19th field are not checked, so extra trailing text is accepted
            ' silently.
            Return True
        End Function

        ''' <summary>
        ''' Renders a two-column parameter and value table. The row labels follow the field names,
        ''' not the file's read order.
        ''' </summary>
        Public Overrides Function ToHTML() As String

            Dim html As String

            html = "<h1 id=""block_control"">#$ CONTROL</h1>"

            html += "<table id=""table_control"" class=""ceasar"">"
            html += "<thead><tr>"
            html += "<th>Parameter</th>"
            html += "<th>Value</th>"
            html += "</tr></thead><tbody>"
            html += $"<tr><td>NumElements</td><td>{Me.NumElements}</td></tr>"
            html += $"<tr><td>NumNozzles</td><td>{Me.NumNozzles}</td></tr>"
            html += $"<tr><td>NumSpringHangers</td><td>{Me.NumSpringHangers}</td></tr>"
            html += $"<tr><td>NumNodeNames</td><td>{Me.NumNodeNames}</td></tr>"
            html += $"<tr><td>NumReducers</td><td>{Me.NumReducers}</td></tr>"
            html += $"<tr><td>NumFlanges</td><td>{Me.NumFlanges}</td></tr>"
            html += $"<tr><td>NumBendBlocks</td><td>{Me.NumBendBlocks}</td></tr>"
            html += $"<tr><td>NumRigidElementBlocks</td><td>{Me.NumRigidElementBlocks}</td></tr>"
            html += $"<tr><td>NumExpansionJointBlocks</td><td>{Me.NumExpansionJointBlocks}</td></tr>"
            html += $"<tr><td>NumRestraintBlocks</td><td>{Me.NumRestraintBlocks}</td></tr>"
            html += $"<tr><td>NumDisplacementLoadBlocks</td><td>{Me.NumDisplacementLoadBlocks}</td></tr>"
            html += $"<tr><td>NumForceMomentLoadBlocks</td><td>{Me.NumForceMomentLoadBlocks}</td></tr>"
            html += $"<tr><td>NumUniformLoadBlocks</td><td>{Me.NumUniformLoadBlocks}</td></tr>"
            html += $"<tr><td>NumWindLoadBlocks</td><td>{Me.NumWindLoadBlocks}</td></tr>"
            html += $"<tr><td>NumElementOffsetBlocks</td><td>{Me.NumElementOffsetBlocks}</td></tr>"
            html += $"<tr><td>NumAllowableStressBlocks</td><td>{Me.NumAllowableStressBlocks}</td></tr>"
            html += $"<tr><td>NumIntersectionBlocks</td><td>{Me.NumIntersectionBlocks}</td></tr>"
            ' The label spells the name in full, while the field it shows is
            ' NumNozleEquipmentLimitBlocks.
            html += $"<tr><td>NumNozzleEquipmentLimitBlocks</td><td>{Me.NumNozleEquipmentLimitBlocks}</td></tr>"
            html += $"<tr><td>VerticalAxisIndicator</td><td>{Me.VerticalAxisIndicator}</td></tr>"
            html += "</tbody></table>"

            Return html
        End Function

#End Region

    End Class

    ''' <summary>
    ''' Base for coordinate blocks that maps node numbers to 3D points. A version-specific subclass
    ''' fills the map.
    ''' </summary>
    Public MustInherit Class cC2HeaderBlock_CoordinateData
        Inherits cC2HeaderBlock

#Region " Data "

        ''' <summary>
        ''' Keyed by node number, so each node can appear only once across the whole block,
        ''' including across separate groups.
        ''' </summary>
        Public CoordinateData As New Dictionary(Of Integer, sPoint3D)

#End Region

#Region " Constructor "

        Protected Sub New(inBlockGenerationData As cHeaderBlockGenerationData, inVersionMinor As cC2ModelFactory.eC2FileVersionMinor)
            MyBase.New(inBlockGenerationData, inVersionMinor)
        End Sub

#End Region

    End Class

    ''' <summary>
    ''' Coordinate block parser for the V5 layout: groups made of a count followed by that many node
    ''' and X, Y, Z records.
    ''' </summary>
    Public Class cC2HeaderBlock_CoordinateData_V5
        Inherits cC2HeaderBlock_CoordinateData

#Region " Constructor "

        ''' <summary>
        ''' Private, so outside code must go through the public constructor.
        ''' </summary>
        Private Sub New()
            MyBase.New(New cHeaderBlockGenerationData, cC2ModelFactory.eC2FileVersionMinor.Unknown)
        End Sub

        Public Sub New(inBlockGenerationData As cHeaderBlockGenerationData, inVersionMinor As cC2ModelFactory.eC2FileVersionMinor)
            MyBase.New(inBlockGenerationData, inVersionMinor)
        End Sub

#End Region

#Region " Methods "

        ''' <summary>
        ''' Calls ParseElementContents once per group until the text is used up. The text must be
        ''' made of whole groups, since a short leftover tail makes a field read fail and the parse
        ''' return False.
        ''' </summary>
        Friend Overrides Function ParseHeaderBlockContents(Optional inGraphicalLoggingEnabled As Boolean = True, Optional inMessageFormat As cLogManager.eStoredFonts = cLogManager.eStoredFonts.using_log_settings) As Boolean
            Dim currentString As String = Me.m_HeaderContents

            Do Until currentString = ""
                If Not ParseElementContents(currentString, currentString,
                                            inGraphicalLoggingEnabled, inMessageFormat) Then
                    Return False
                End If
            Loop

            ' Logs the number of stored nodes, which is the total point count over all groups, not
            ' the number of groups read.
            If inGraphicalLoggingEnabled Then
                cLogManager.LogManager.AddMessage($"{Me.CoordinateData.Count} Coordinate Data Blocks detected",
                                                  eMessageLevel.Info, inMessageFormat)
            End If

            Return True
        End Function

        ''' <summary>
        ''' Reads one group: a 13-character count N, then N records of four 13-character fields, so
        ''' the group spans 13 + 52N characters. For example N = 2 takes 13 + 104 = 117 characters.
        ''' A count of zero or less skips the loop and consumes only the count field.
        ''' </summary>
        Private Function ParseElementContents(inStartingString As String, ByRef outRemainingString As String,
                                              Optional inGraphicalLoggingEnabled As Boolean = True, Optional inMessageFormat As cLogManager.eStoredFonts = cLogManager.eStoredFonts.using_log_settings) As Boolean
            Dim temporaryString As String = inStartingString
            ' Holds the value of the count field for the group currently being read.
            Dim numPointsCurrently As Integer
            Dim nodeNumber As Integer
            Dim x, y, z As Double

            ' Check for Number of points
            If Not Me.ReadInteger(temporaryString, 13, numPointsCurrently, temporaryString) Then
                If inGraphicalLoggingEnabled Then
                    cLogManager.LogManager.AddMessage("Unable to read Number of Coordinate Data", eMessageLevel.Error, inMessageFormat)
                End If
                Return False
            End If

            ' The loop runs N times, with N taken from the file, so a count larger than the data
            ' actually present makes a later read fail and the group returns False.
            For cnt As Integer = 0 To numPointsCurrently - 1

                ' Check for Node Number
                If Not Me.ReadInteger(temporaryString, 13, nodeNumber, temporaryString) Then
                    If inGraphicalLoggingEnabled Then
                        cLogManager.LogManager.AddMessage("Unable to read Node Number", eMessageLevel.Error, inMessageFormat)
                    End If
                    Return False
                End If

                ' Check for X coordinate
                If Not Me.ReadDouble(temporaryString, 13, x, temporaryString) Then
                    If inGraphicalLoggingEnabled Then
                        cLogManager.LogManager.AddMessage("Unable to read X coordinate", eMessageLevel.Error, inMessageFormat)
                    End If
                    Return False
                End If

                ' Check for Y coordinate
                If Not Me.ReadDouble(temporaryString, 13, y, temporaryString) Then
                    If inGraphicalLoggingEnabled Then
                        cLogManager.LogManager.AddMessage("Unable to read Y coordinate", eMessageLevel.Error, inMessageFormat)
                    End If
                    Return False
                End If

                ' Check for Z coordinate
                If Not Me.ReadDouble(temporaryString, 13, z, temporaryString) Then
                    If inGraphicalLoggingEnabled Then
                        cLogManager.LogManager.AddMessage("Unable to read Z coordinate", eMessageLevel.Error, inMessageFormat)
                    End If
                    Return False
                End If

                ' Dictionary.Add throws an ArgumentException when a node number is already
                ' present, from this group or an earlier one, so a repeated node ends the parse
                ' with an exception rather than a False result.
                Me.CoordinateData.Add(nodeNumber, New sPoint3D(x, y, z))
                outRemainingString = temporaryString
            Next

            ' Also covers a group with a count of zero or less, where the loop body never runs and
            ' only the count field is consumed.
            outRemainingString = temporaryString
            Return True
        End Function

        ''' <summary>
        ''' Renders one row per stored node, with a one-based row id and the node number, X, Y and
        ''' Z.
        ''' </summary>
        Public Overrides Function ToHTML() As String

            Dim html As String

            html = "<h1 id=""block_coords"">#$ COORDS</h1>"

            html += "<table id=""table_coords1"" class=""ceasar"">"
            html += "<thead><tr>"
            html += "<th>ID</th>"
            html += "<th>1. Node Number</th>"
            html += "<th>2. X Coordinate</th>"
            html += "<th>3. Y Coordinate</th>"
            html += "<th>4. Z Coordinate</th>"
            html += "</tr></thead><tbody>"

            ' An empty map gives a table with headers only.
            For cnt As Integer = 0 To Me.CoordinateData.Count - 1
                html += "<tr>"
                html += $"<td id=""coord_{cnt + 1}"">id({cnt + 1})</td>"
                ' The row pairs the cnt-th key with the cnt-th value. Keys and Values of a
                ' Dictionary enumerate in matching order, so each node stays beside its own
                ' coordinates.
                html += $"<td>{Me.CoordinateData.Keys(cnt)}</td>"
                html += $"<td>{Me.CoordinateData.Values(cnt).X}</td>"
                html += $"<td>{Me.CoordinateData.Values(cnt).Y}</td>"
                html += $"<td>{Me.CoordinateData.Values(cnt).Z}</td>"
                html += $"</tr>"
            Next

            html += "</tbody></table>"

            Return html
        End Function

#End Region

    End Class

End Namespace
