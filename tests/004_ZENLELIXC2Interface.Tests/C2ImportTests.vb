' Tests of part 004: the CII import run as the host runs it (New cC2Model,
' VersionDetermined, ParseC2Model), then the rules it rests on. The example's sample.cii
' (examples/004_ZENLELIXC2Interface) holds five elements in two chains (10-20-30-40 and
' 30-50-60), a bend, a restraint, the UNITS block and a COORDS block that puts node 10 at
' (100, 200, 300); the other cases are edits of it.
Imports System.IO
Imports Xunit
Imports ZENLELIX.C2Interface
Imports ZENLELIX.C2Interface.HeaderBlocks
Imports ZENLELIX.Math.Gr3D
Imports ZENLELIX.PropGrid.Logger

' The logger, the current model and the file version are kept process-wide.
<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

Public Class C2ImportTests

    ''' <summary>
    ''' The text is read once from the test assembly's embedded resource and shared by every test;
    ''' each case edits its own copy with Replace or Substring, so the shared text never changes.
    ''' </summary>
    Private Shared ReadOnly SampleText As String =
        New StreamReader(GetType(C2ImportTests).Assembly.GetManifestResourceStream("sample.cii")).ReadToEnd()

#Region "Helpers"

    ''' <summary>
    ''' Does the host's part. Returns whether the version was determined and the parse succeeded.
    ''' </summary>
    Private Shared Function Import(inText As String, ByRef outModel As cC2Model, Optional inIgnoreCoordinates As Boolean = False) As Boolean
        ' The text goes to cC2Model directly, so no file is read here; IgnoreCoordinateBlockData
        ' decides whether COORDS entries anchor the chains, as the coordinate tests below show.
        Dim Options As New cC2ImportOptions("sample.cii") With {.IgnoreCoordinateBlockData = inIgnoreCoordinates}
        outModel = New cC2Model(inText, Options)
        ' AndAlso keeps ParseC2Model from running when the version was not determined, so a
        ' refused file returns False without a parse; the ByRef model is still set for the caller
        ' to inspect.
        Return outModel.VersionDetermined AndAlso outModel.ParseC2Model()
    End Function

    Private Shared Function ParseLog() As cLog
        ' Single fails the test unless exactly one log has this name, which also checks that a
        ' repeated import in one test does not leave a second parse log.
        Return cLogManager.LogManager.Logs.Single(Function(l) l.Name = "CII Model Parse Log")
    End Function

    Private Shared Function LoggedErrors() As List(Of String)
        ' Messages at Major level and above count as errors; their order is kept, so tests compare
        ' exact sequences.
        Return ParseLog().Messages.Where(Function(m) m.Level >= eMessageLevel.Major).Select(Function(m) m.Text).ToList()
    End Function

    Private Shared Sub AssertNode(inLocations As Dictionary(Of Integer, sPoint3D), inNode As Integer, inX As Double, inY As Double, inZ As Double)
        ' Each coordinate must match to six decimal places.
        Assert.Equal(inX, inLocations(inNode).X, 6)
        Assert.Equal(inY, inLocations(inNode).Y, 6)
        Assert.Equal(inZ, inLocations(inNode).Z, 6)
    End Sub

    ''' <summary>
    ''' Replaces the lines of one block, keeping its "#$ NAME" line.
    ''' </summary>
    Private Shared Function WithBlockBody(inText As String, inBlock As String, inBody As String) As String
        ' Adding the block name's length plus 5 skips "#$ " (3 characters) and the CrLf (2), so
        ' Start is the first body line; for RESTRANT that is 13 past the match. The block must be
        ' present and must not be the last one, because Finish looks for the next "#$ ".
        Dim Start As Integer = inText.IndexOf("#$ " & inBlock & vbCrLf) + inBlock.Length + 5
        Dim Finish As Integer = inText.IndexOf("#$ ", Start)
        Return inText.Substring(0, Start) & inBody & inText.Substring(Finish)
    End Function

    Private Shared Function Field(inValue As String) As String
        ' Right-aligns a value in the 13-character field width that the fixed-width edits in these
        ' tests use; PadLeft leaves longer values as they are.
        Return inValue.PadLeft(13)
    End Function

#End Region

#Region "Jobs"

    <Fact>
    Public Sub ParsesEveryHeaderBlock()
        Dim Model As cC2Model = Nothing
        ' The untouched sample must parse with no Major messages, so every header block below is
        ' filled.
        Assert.True(Import(SampleText, Model))

        Assert.IsType(Of cC2HeaderBlock_Elements_V5)(Model.HeaderBlock_Elements)
        Assert.Equal(5, Model.HeaderBlock_Control.NumElements)
        Assert.Equal(1, Model.HeaderBlock_Control.VerticalAxisIndicator)
        ' The from-nodes are 10, 20, 30, 30, 50: the fourth element starts again at node 30, where
        ' the second chain 30-50-60 leaves the first.
        Assert.Equal({10, 20, 30, 30, 50}, Model.HeaderBlock_Elements.Elements.Select(Function(e) e.NodeFromNumber).ToArray())
        Assert.Equal("LINE-1", Model.HeaderBlock_Elements.Elements(0).Pipe_Name)
        Assert.Equal(168.275, Model.HeaderBlock_Elements.Elements(4).Pipe_OD, 6)
        ' Only the second element, from 20 to 30, points to a bend: entry 1 of the bend block.
        Assert.Equal(1, Model.HeaderBlock_Elements.Elements(1).Auxiliary_BendPointer)
        Assert.Equal(228.6, Model.HeaderBlock_Bends.Bends.Single().BendRadius, 6)
        Assert.Equal(10, Model.HeaderBlock_Restraint.Restraints.Single().Single().RestraintNodeNum)
        Assert.Equal("mm", Model.HeaderBlock_UnitConversionData.UnitsData.Label_Length)
        Assert.Equal(5, Model.HeaderBlock_Misc.ElementData.Count)
        ' CoordinateData is keyed by node number, not by entry position.
        Assert.Equal(300.0, Model.HeaderBlock_CoordinateData.CoordinateData(10).Z, 6)
        Assert.Empty(LoggedErrors())
    End Sub

    <Fact>
    Public Sub VersionIsReadFromTheVersionLine()
        Dim Model As cC2Model = Nothing
        Assert.True(Import(SampleText, Model))

        Assert.True(Model.VersionDetermined)
        ' GVersion and RVersion are the two numbers on the version line; the refusal test below
        ' turns RVersion 11 into 13.
        Assert.Equal(5.0, Model.HeaderBlock_Version.GVersion, 6)
        Assert.Equal(11.0, Model.HeaderBlock_Version.RVersion, 6)
        Assert.Contains(ParseLog().Messages, Function(m) m.Text = "Version 5 Detected")
    End Sub

    <Fact>
    Public Sub NodeCoordinatesAreAnchoredOnTheCoordsBlock()
        Dim Model As cC2Model = Nothing
        Assert.True(Import(SampleText, Model))

        Dim Locations As Dictionary(Of Integer, sPoint3D) = Nothing
        Assert.True(Model.GetFinalCIIJointLocations(Locations))
        ' Node 30 is shared by both chains but listed once, giving six distinct nodes.
        Assert.Equal({10, 20, 30, 40, 50, 60}, Locations.Keys.OrderBy(Function(k) k).ToArray())
        ' Node 10 takes its COORDS position and the others follow by adding element deltas: 20 =
        ' 10 + (1000, 0, 0), 30 = 20 + (0, 500, 0), 40 = 30 + (0, 0, -300), 50 = 30 + (0, 0, 400),
        ' 60 = 50 + (-200, 0, 0).
        AssertNode(Locations, 10, 100, 200, 300)
        AssertNode(Locations, 20, 1100, 200, 300)
        AssertNode(Locations, 30, 1100, 700, 300)
        AssertNode(Locations, 40, 1100, 700, 0)
        AssertNode(Locations, 50, 1100, 700, 700)
        AssertNode(Locations, 60, 900, 700, 700)
        ' The model keeps the same result in FinalCIIJointLocations.
        AssertNode(Model.FinalCIIJointLocations, 60, 900, 700, 700)
    End Sub

    <Fact>
    Public Sub KeepsTheLogsAndWritesTheFourReports()
        Dim Reports As String() = {"c2 import 1 - initial list.log", "c2 import 2 - after removing duplicate nodes.log",
                                   "c2 import 3 - after ordering node groups.log", "c2 import 4 - after calculation of final coordinates.log"}
        Dim ReportPaths As String() = Reports.Select(Function(r) Path.Combine(Path.GetTempPath(), r)).ToArray()
        For Each ReportPath In ReportPaths
            ' Old reports are deleted first, so the checks below read only files written by this
            ' run.
            File.Delete(ReportPath)
        Next

        Dim Model As cC2Model = Nothing
        ' WriteReportFlag is shared, so it is reset in Finally even if the import throws;
        ' otherwise every later import would write the reports too.
        cC2Model.WriteReportFlag = True
        Try
            Assert.True(Import(SampleText, Model))
        Finally
            cC2Model.WriteReportFlag = False
        End Try

        ' After the import, exactly these two logs exist, in this order.
        Assert.Equal({"Disclaimer", "CII Model Parse Log"}, cLogManager.LogManager.Logs.Select(Function(l) l.Name).ToArray())
        Assert.Contains(ParseLog().Messages, Function(m) m.Text = "5 Element Blocks detected")
        Assert.Contains(ParseLog().Messages, Function(m) m.Text = "1 Coordinate Data Blocks detected")

        For i As Integer = 0 To 3
            ' Each report begins with its stage number in brackets, [1] to [4].
            Assert.StartsWith($"[{i + 1}]", File.ReadAllText(ReportPaths(i)))
        Next
        Dim FinalReport As String = File.ReadAllText(ReportPaths(3))
        ' The final report lists the second chain's nodes and node 60's computed position, (900,
        ' 700, 700).
        Assert.Contains("Included Nodes = 30, 50, 60", FinalReport)
        Assert.Contains("[X, Y, Z] = 900, 700, 700", FinalReport)
        ' The fourth file is exactly NodeGroups.Report4 followed by one line break.
        Assert.Equal(Model.NodeGroups.Report4 & Environment.NewLine, FinalReport)
    End Sub

    <Fact>
    Public Sub WritesTheFileContentsPage()
        Dim Model As cC2Model = Nothing
        Assert.True(Import(SampleText, Model))
        ' The page is written to CIIFileToImport with ".html" appended, so pointing that path into
        ' the temp folder decides where the page lands.
        Model.ImportOptions.CIIFileToImport = Path.Combine(Path.GetTempPath(), "sample.cii")
        Model.WriteHTMLReport()

        Dim Page As String = File.ReadAllText(Model.ImportOptions.CIIFileToImport & ".html")
        ' Blocks starts at the placeholder comment where the header blocks' HTML is placed, so the
        ' checks below look only at that part of the page.
        Dim Blocks As String = Page.Substring(Page.IndexOf("<!-- The ToHTML of each header block goes here. -->"))
        Assert.StartsWith("<!DOCTYPE html>", Page)
        Assert.EndsWith("</html>", Page.TrimEnd())
        ' The template's CII_BLOCKS marker must have been replaced.
        Assert.DoesNotContain("<!--CII_BLOCKS-->", Page)
        ' A restraint row carries an id built from its two indexes, both 1 here, followed by node
        ' 10.
        Assert.Contains("<td id=""restraint_1_1"">id(1)(1)</td><td>10</td><td>1</td>", Blocks)
        Assert.Contains("<td>10</td><td>100</td><td>200</td><td>300</td>", Blocks)
        ' Each header block writes an h1 with the id block_ and its name; all twenty appear, in
        ' this order.
        Assert.Equal({"version", "control", "elements", "bend", "rigid", "expjt", "restraint", "displmnt", "forcmnt", "uniform", "wind",
                      "offsets", "allowbls", "sifandtees", "reducers", "flanges", "equipmnt", "miscel_1", "units", "coords"},
                     Text.RegularExpressions.Regex.Matches(Blocks, "<h1 id=""block_(\w+)""").Cast(Of Text.RegularExpressions.Match).Select(Function(m) m.Groups(1).Value))
        ' WriteHTMLReport leaves the shape marker in the X3D template contents.
        Assert.Contains("<!--CII_X3D_SHAPES-->", Model.HTMLX3DMarkupTemplateContents)
    End Sub

    <Fact>
    Public Sub ElementInfoText()
        Dim Model As cC2Model = Nothing
        Assert.True(Import(SampleText, Model))

        Dim Element = Model.HeaderBlock_Elements.Elements(1)
        ' ToString names the pipe by C2ElementIndex, so the index is set before the call; this is
        ' the element from node 20 to node 30.
        Element.C2ElementIndex = 1
        Dim Text As String = Element.ToString()

        Assert.StartsWith("Information for Pipe 1 between nodes 20 and 30.", Text)
        Assert.Contains("Length Units= mm", Text)
        ' VerticalAxisIndicator 1 is reported as Z up.
        Assert.Contains("Vertical Axis Indicator = 1 (Z_C2File axis is up)", Text)
        ' The node positions in the text are the final coordinates built from the COORDS anchor.
        Assert.Contains("Node From: 20 (X = 1100; Y = 200; Z = 300)", Text)
        Assert.Contains("Node To: 30 (X = 1100; Y = 700; Z = 300)", Text)
        Assert.Contains("Bend Pointer = 1", Text)
        Assert.Contains("No issues were detected.", Text)
    End Sub

#End Region

#Region "Rules"

    <Fact>
    Public Sub FileWithoutVersionLineOrWithUnsupportedVersionIsRefused()
        Dim Model As cC2Model = Nothing

        ' Renaming the VERSION tag leaves no version line; calling ParseC2Model directly
        ' afterwards still fails, and only one error is logged.
        Assert.False(Import(SampleText.Replace("#$ VERSION", "#$ VERSN"), Model))
        Assert.False(Model.VersionDetermined)
        Assert.False(Model.ParseC2Model())
        Assert.Equal({"Unable to determine the CII file version"}, LoggedErrors())

        ' Changing RVersion from 11 to 13 logs the specific refusal first, then the general one.
        Assert.False(Import(SampleText.Replace("      11.0000", "      13.0000"), Model))
        Assert.False(Model.VersionDetermined)
        Assert.Equal({"An unsupported CII file version was encountered: 5 (13)", "Unable to determine the CII file version"}, LoggedErrors())
    End Sub

    <Fact>
    Public Sub MissingRequiredBlockStopsTheParseAndMissingOtherBlockIsOnlyLogged()
        Dim Model As cC2Model = Nothing

        ' UNITS is required: without it the parse fails even though the version was found.
        Assert.False(Import(SampleText.Replace("#$ UNITS", "#$ UNITX"), Model))
        Assert.True(Model.VersionDetermined)
        Assert.Equal({"No Unit Conversion block found."}, LoggedErrors())

        ' WIND is not required: the import succeeds, but the missing block is still logged at
        ' Major level or above.
        Assert.True(Import(SampleText.Replace("#$ WIND", "#$ WINDX"), Model))
        Assert.Equal({"No Wind block found."}, LoggedErrors())
    End Sub

    <Fact>
    Public Sub MalformedElementIsLoggedNotThrown()
        Dim Model As cC2Model = Nothing
        ' Puts letters into element 2's Delta X field; that is the 20-30 element, whose deltas are
        ' 0 and 500.
        Dim Text As String = SampleText.Replace("          0.0        500.0", "          abc        500.0")

        Assert.False(Import(Text, Model))
        ' Element numbers in messages start at 1, and reading stops at the bad element, so only
        ' element 1 is kept.
        Assert.Equal({"Element 2 - Unable to read Delta X"}, LoggedErrors())
        Assert.Single(Model.HeaderBlock_Elements.Elements)
    End Sub

    <Fact>
    Public Sub WithoutCoordsBlockOrWithItIgnoredTheFirstChainStartsAtTheOrigin()
        Dim Model As cC2Model = Nothing

        ' Cut before COORDS: no coordinate block is made, node 10 sits at the origin, and node 60
        ' = (1000 - 200, 500, 400) = (800, 500, 400).
        Assert.True(Import(SampleText.Substring(0, SampleText.IndexOf("#$ COORDS")), Model))
        Assert.Null(Model.HeaderBlock_CoordinateData)
        AssertNode(Model.FinalCIIJointLocations, 10, 0, 0, 0)
        AssertNode(Model.FinalCIIJointLocations, 60, 800, 500, 400)

        ' Ignored entries in both chains: the second chain is still placed from the first.
        Dim Coords As String = "  " & Field("2") & vbCrLf & "  " & Field("10") & Field("100.0") & Field("200.0") & Field("300.0") & vbCrLf &
            "  " & Field("50") & Field("0.0") & Field("0.0") & Field("0.0") & vbCrLf
        ' With IgnoreCoordinateBlockData set, neither entry is used, so positions match the case
        ' without COORDS; for example, node 40 = (1000, 500, 0 - 300).
        Assert.True(Import(SampleText.Substring(0, SampleText.IndexOf("#$ COORDS")) & "#$ COORDS" & vbCrLf & Coords, Model, inIgnoreCoordinates:=True))
        AssertNode(Model.FinalCIIJointLocations, 10, 0, 0, 0)
        AssertNode(Model.FinalCIIJointLocations, 40, 1000, 500, -300)
        AssertNode(Model.FinalCIIJointLocations, 60, 800, 500, 400)
    End Sub

    <Fact>
    Public Sub ChainWithoutAnchorIsPlacedFromTheLinkedChain()
        ' COORDS puts node 50 of the second chain at the origin; the first chain shares node 30.
        Dim Model As cC2Model = Nothing
        ' One COORDS entry: a count of 1, then node 50 at the origin.
        Dim Coords As String = "  " & Field("1") & vbCrLf & "  " & Field("50") & Field("0.0") & Field("0.0") & Field("0.0") & vbCrLf
        Dim Text As String = SampleText.Substring(0, SampleText.IndexOf("#$ COORDS")) & "#$ COORDS" & vbCrLf & Coords

        Assert.True(Import(Text, Model))
        ' Node 30 = 50 - (0, 0, 400) and 60 = 50 + (-200, 0, 0); the first chain then hangs from
        ' 30: 10 = 30 - (1000, 500, 0) and 40 = 30 + (0, 0, -300).
        AssertNode(Model.FinalCIIJointLocations, 30, 0, 0, -400)
        AssertNode(Model.FinalCIIJointLocations, 60, -200, 0, 0)
        AssertNode(Model.FinalCIIJointLocations, 10, -1000, -500, -400)
        AssertNode(Model.FinalCIIJointLocations, 40, 0, 0, -700)
    End Sub

    <Fact>
    Public Sub BlankTemperatureOffsetReadsAsZero()
        Dim Model As cC2Model = Nothing
        ' Units(0) is the "#$ UNITS" line, so Units(2) is the block's second line of factors.
        Dim Units As String() = SampleText.Substring(SampleText.IndexOf("#$ UNITS")).Split({vbCrLf}, StringSplitOptions.None)
        Dim SecondFactorLine As String = Units(2)
        ' Blanks characters 15 to 27: the 13-character field that follows the two leading blanks
        ' and the first field.
        Dim Blanked As String = SecondFactorLine.Substring(0, 15) & New String(" "c, 13) & SecondFactorLine.Substring(28)

        Assert.True(Import(SampleText.Replace(SecondFactorLine, Blanked), Model))
        Assert.Equal(0.0, Model.HeaderBlock_UnitConversionData.UnitsData.Conversion_TemperatureOffset)
        ' The other fields on that line still read normally.
        Assert.Equal(1.0, Model.HeaderBlock_UnitConversionData.UnitsData.Conversion_Pressure)
    End Sub

    <Fact>
    Public Sub RestraintsReadAgainByTheWhitespaceFallbackAreNotDoubled()
        ' The second restraint's tag line has trailing blanks, so the fixed-width pass fails on it
        ' after reading the first restraint, and the whitespace pass reads the block again.
        Dim Model As cC2Model = Nothing
        ' Each restraint takes four lines: a six-field line starting with the node, a three-field
        ' line, and two tag lines, each a 10-wide number followed by a tag.
        Dim Body As String =
            "  " & Field("10") & Field("1") & Field("1.0E+12") & Field("0.0") & Field("0.3") & Field("0") & vbCrLf &
            "  " & Field("0.0") & Field("0.0") & Field("0.0") & vbCrLf &
            "  " & "0".PadLeft(10) & " " & vbCrLf &
            "  " & "0".PadLeft(10) & " " & vbCrLf &
            "  " & Field("40") & Field("2") & Field("1.0E+12") & Field("0.0") & Field("0.3") & Field("0") & vbCrLf &
            "  " & Field("0.0") & Field("0.0") & Field("0.0") & vbCrLf &
            "  " & "3".PadLeft(10) & " S-1      " & vbCrLf &
            "  " & "0".PadLeft(10) & " " & vbCrLf

        Assert.True(Import(WithBlockBody(SampleText, "RESTRANT", Body), Model))
        Dim Restraints = Model.HeaderBlock_Restraint.Restraints.Single()
        ' There are two restraints, not four: the second read of the block does not add to the
        ' first.
        Assert.Equal({10, 40}, Restraints.Select(Function(r) r.RestraintNodeNum).ToArray())
        ' The tag is read without its trailing blanks.
        Assert.Equal("S-1", Restraints(1).Support_Tag)
    End Sub

#End Region

End Class
