Imports System.IO
Imports System.Xml.Linq
Imports RenlaVanExample
Imports Xunit
Imports ZENLELIX.ZenvoTia

''' <summary>
''' One test for each job of the part, run through the example's beam table.
''' </summary>
Public Class JobTests
    Inherits Host

    <Fact>
    Public Sub DefineTableAndValidateNames()
        ' The beam table defines three fields, numbered 1 to 3 in the order they were added.
        Assert.Equal({"Beam", "Span Length", "Point Load"}, Table.Fields.Select(Function(f) f.Name))
        Assert.Equal({1, 2, 3}, Table.Fields.Select(Function(f) f.FieldNumber))
        Assert.True(Table.IsTableImportable)

        ' The Excel name is stored in the table's DBFullTableList entry, which is keyed by the
        ' TableKey BeamProperties.
        Table.TableName = "Beams"
        Table.ExcelName = "Beam Sheet"
        Assert.Equal("Beams", Table.TableName)
        Assert.Equal("Beam Sheet", DBFullTableList.Item("BeamProperties").ExcelName)
        ' A name that differs from the default marks the table name as the user's own.
        Assert.True(Table.IsUserTableName)
        ' A name that equals the default apart from case is taken as the default, in the default's
        ' casing, and is no longer a user name.
        Table.TableName = "beam properties"
        Assert.Equal("Beam Properties", Table.TableName)
        Assert.False(Table.IsUserTableName)

        ' Span is already the key of Span Length, so adding another field with that key throws;
        ' the message has two spaces after the colon.
        Dim ex = Assert.Throws(Of cException)(
            Sub() Table.AddFieldToTable("Span", "Other", "", False, True, cDisplayUnit.eType.Length, 0, cField.eSpecialEffect.None, Nothing))
        Assert.Equal("Duplicate field key:  Span", ex.Message)
    End Sub

    <Fact>
    Public Sub ExportText()
        ' The host hook gives 25 as the line width, so each record wraps after the beam name with
        ' " _" and an indented continuation line.
        MaxCharacters = 25
        ' A name that holds a quote is written quoted, with the quote doubled, just as field names
        ' with spaces are quoted.
        Model.Beams.Add(New Beam("B""3", 300.25, 20))
        Dim text As New StringWriter
        ' Text-mode FillTable writes to the shared DBTextFileWriter.
        DBTextFileWriter = text
        Table.FillTable(exportText_DB)
        Assert.Equal({"   Beam=B1 _",
                      "        ""Span Length""=240   ""Point Load""=12.5",
                      "   Beam=B2 _",
                      "        ""Span Length""=180   ""Point Load""=8",
                      "   Beam=""B""""3"" _",
                      "        ""Span Length""=300.25   ""Point Load""=20"},
                     text.ToString().Split({Environment.NewLine}, StringSplitOptions.RemoveEmptyEntries))
        Assert.True(TextExportDataWritten)
    End Sub

    <Fact>
    Public Sub ExportExcelWorkbook()
        ' three rows in batches of two: a full batch, then a part batch that the host writes
        Model.Beams.Add(New Beam("B3", 300.25, 20))
        ' B3 arrives in the second, partial batch and must still appear as row 6 of the sheet.
        Table.ExcelMaxExportedRowsAtATime = 2
        Dim fileName As String = Path.Combine(Folder, "Beams.xml")
        ExportExcel(Table, fileName)

        Dim ss As XNamespace = "urn:schemas-microsoft-com:office:spreadsheet"
        ' The file is SpreadsheetML, so every element and attribute is in the Office spreadsheet
        ' namespace.
        Dim sheet = XDocument.Load(fileName).Root.Element(ss + "Worksheet")
        Assert.Equal("Beam Properties", sheet.Attribute(ss + "Name").Value)
        Dim rows = sheet.Descendants(ss + "Row").Select(
            Function(r) r.Attribute(ss + "Index").Value & ":" &
                        String.Join(",", r.Descendants(ss + "Data").Select(Function(d) d.Attribute(ss + "Type").Value & "=" & d.Value)))
        ' The rows are the title, the field names, the units (the beam name has none, so only inch
        ' and kip), then one row per beam, with numbers typed Number.
        Assert.Equal({"1:String=TABLE:  Beam Properties", "2:String=Beam,String=Span Length,String=Point Load", "3:String=inch,String=kip",
                      "4:String=B1,Number=240,Number=12.5", "5:String=B2,Number=180,Number=8", "6:String=B3,Number=300.25,Number=20"}, rows)

        ' A record in the caller's text array, with the sheet's columns in another order: each
        ' value stays in its own column, a number as a number.
        Dim textData(0, 0) As String
        ' Index 0 is unused; sheet columns 1 to 3 hold Point Load, Beam and Span Length, which
        ' differs from the table's field order.
        Table.DBExcelFieldName = {"", "Point Load", "Beam", "Span Length"}
        ' With ExcelRow at 0, the record lands in row index 1 of DBExcelArray, which is indexed
        ' column first.
        Table.ExcelRow = 0
        Table.StartOfRecord(exportExcel_DB, textData)
        ' DBInSet takes field keys (Beam, Span, Load), not field names; each value goes to the
        ' column whose Excel name matches its field.
        Table.DBInSet(exportExcel_DB, "Beam", "B4", textData)
        Table.DBInSet(exportExcel_DB, "Span", 120.0, textData)
        Table.DBInSet(exportExcel_DB, "Load", 4.5, textData)
        Table.EndOfRecord(exportExcel_DB, Table.TableName, textData)
        ' Point Load lands in column 1, Beam in 2 and Span Length in 3, and the numbers stay
        ' Double.
        Assert.Equal({4.5, "B4", 120.0}, {Table.DBExcelArray(1, 1), Table.DBExcelArray(2, 1), Table.DBExcelArray(3, 1)})
    End Sub

    <Fact>
    Public Sub ExportXMLInExportUnits()
        ' Lengths are exported in feet, so spans of 240 and 180 inch become 20 and 15; the load
        ' has no length unit and stays 12.5 and 8.
        cTableBase.ExportUnits.Length = cUnits.eLength.ft
        ' The ampersand must survive XML escaping and read back as B&1.
        Model.Beams(0).Name = "B&1"
        Dim xml As New StringWriter
        DBTmpXMLTableDataWriter = xml
        DBXMLSpecialTableName = Table.TableKey
        ' The test writes the root element itself, so the records from both fills parse as one
        ' document.
        xml.WriteLine("<NewDataSet>")
        Table.FillTable(exportAPI)
        Table.FillTable(exportText_Rpt_Units)
        xml.WriteLine("</NewDataSet>")

        ' Spaces in field names become _x0020_ in element names; each fill writes both beams,
        ' giving four records.
        Dim records = XDocument.Parse(xml.ToString()).Root.Elements("BeamProperties").Select(
            Function(r) r.Element("Beam").Value & " " & r.Element("Span_x0020_Length").Value & " " & r.Element("Point_x0020_Load").Value)
        Assert.Equal({"B&1 20 12.5", "B2 15 8", "B&1 20 12.5", "B2 15 8"}, records)
    End Sub

    <Fact>
    Public Sub ExportInterfaceTable()
        ' Interface export fills the shared dbDataTable, which must be created and named before
        ' FillTable runs.
        dbDataTable = New cDBDataTable
        dbDataTable.SetTableName(Table.TableName, False)
        Table.FillTable(exportInterface)
        Dim data = dbDataTable.DataTable
        Assert.Equal("Beam Properties", data.TableName)
        Assert.Equal(2, data.Rows.Count)
        Assert.Equal("B2", data.Rows(1)("Beam"))
        ' Numbers are stored as text in the interface table.
        Assert.Equal("180", data.Rows(1)("Span Length"))
        Assert.Equal("8", data.Rows(1)("Point Load"))
    End Sub

    <Fact>
    Public Sub ImportRecords()
        ' The three records replace B1 and B2; the second B7 is renamed B7-1 and logged as an
        ' information message, not an error.
        Dim log = Import({"Beam", "Span Length", "Point Load"}, {"B7", "10", "1"}, {"B5", "20", "2"}, {"B7", "30", "3"})
        Assert.Equal({"B7 10 1", "B5 20 2", "B7-1 30 3"}, Model.Beams.Select(Function(b) b.Name & " " & b.Span & " " & b.Load))
        ' From index 1, nameArray lists the names in name order, while the model keeps import
        ' order.
        Assert.Equal({"B5", "B7", "B7-1"}, Table.nameArray.Skip(1).Take(3))
        Assert.Contains("Beam B7 is defined twice; the second one is named B7-1.", log)
        Assert.Equal(1, cTableBase.NumberDBImportInformations)
        Assert.Equal(0, cTableBase.NumberDBImportErrors)
    End Sub

    <Fact>
    Public Sub ImportLogMessageTypes()
        ' Record 4 is printed only by the messages whose last argument is True.
        Table.DBImportRecord = 4
        ' Warnings and errors return False, while informations and fatal errors return True; each
        ' message also sets DBLastImportErrorType.
        Assert.False(Table.DBWarningMsg("First warning.", False, False, True))
        Assert.Equal(dbLastImportMessage_Warning, cTableBase.DBLastImportErrorType)
        Assert.False(Table.DBErrorMsg("First error.", False, False, False))
        Assert.True(Table.DBInformationMsg("A note.", False, False, False))
        Assert.True(Table.DBFatalErrorMsg("Stopped.", False, False, True))
        ' The external form takes the table, field and record itself; the names are logged
        ' upper-cased, and error numbering continues at 2.
        Assert.False(cTableBase.DBErrorMsgExternal("Second error.", "Beam Properties", "Span", 2))
        Dim nl = vbNewLine
        ' Only the fatal error message has no number.
        Assert.Equal("*** Warning Message 1 ***" & nl & "Record:  4" & nl & "First warning." & nl & nl &
                     nl & "*** Error Message 1 ***" & nl & "First error." & nl & nl &
                     "*** Informational Message 1 ***" & nl & "A note." & nl & nl &
                     "*** Fatal Error Message ***" & nl & "Record:  4" & nl & "Stopped." & nl & nl &
                     "*** Error Message 2 ***" & nl & "Table name:  BEAM PROPERTIES" & nl & "Field name:  SPAN" & nl &
                     "Record:  2" & nl & "Second error." & nl & nl,
                     cTableBase.DBImportErrorLog)
        Assert.Equal({2, 1, 1, 1}, {cTableBase.NumberDBImportErrors, cTableBase.NumberDBImportWarnings,
                                    cTableBase.NumberDBImportInformations, cTableBase.NumberDBImportFatalErrors})
    End Sub

    <Fact>
    Public Sub GenerateAPISource()
        ' The generated source drops the spaces from field names in parameter names, types the
        ' beam name as String and the numbers as Double.
        Dim lines = Table.WriteGetProperty()
        Assert.Contains("''' <param name=""SpanLength"">Length of the span</param>", lines)
        Assert.Contains("    Public Function PropertyParameters(ByRef Beam() As String, ByRef SpanLength() As Double, ByRef PointLoad() As Double) as short", lines)
        Assert.Contains("'           PointLoad(i) = ", lines)
        Assert.Equal("    End Function", lines.Last())
    End Sub

    <Fact>
    Public Sub ExportUnitsDialog()
        ' The force unit is set only in the database units; the dialog below never touches it.
        xApplication.ObjectModel.DatabaseUnits.Force = cUnits.eForce.kN
        Using answerer As New DialogAnswerer(
            Sub(dialog)
                ' The answerer picks mm in the length box and presses OK once the dialog shows.
                CType(dialog.Controls("cmbLength"), Windows.Forms.ComboBox).SelectedItem = "mm"
                DialogAnswerer.Click(dialog, "OK")
            End Sub)
            ' True means the dialog was closed with OK; the second argument becomes the dialog's
            ' title.
            Assert.True(cTableBase.SetExportUnits(True, "Export units"))
            Assert.Equal("Export units", answerer.Answered.Single().Text)
        End Using
        Assert.Equal(cUnits.eLength.mm, cTableBase.ExportUnits.Length)
        ' Export force follows the database's kN.
        Assert.Equal(cUnits.eForce.kN, cTableBase.ExportUnits.Force)

        Using answerer As New DialogAnswerer(
            Sub(dialog)
                CType(dialog.Controls("cmbLength"), Windows.Forms.ComboBox).SelectedItem = "ft"
                DialogAnswerer.Click(dialog, "Cancel")
            End Sub)
            ' Cancel makes SetExportUnits return False.
            Assert.False(cTableBase.SetExportUnits(True))
        End Using
        ' After Cancel the length is inch: neither the mm chosen before nor the ft picked in this
        ' dialog.
        Assert.Equal(cUnits.eLength.inch, cTableBase.ExportUnits.Length)
    End Sub

    <Fact>
    Public Sub ItemsExistHook()
        ' The hook is shared and stays set after this test, because Host's constructor does not
        ' reset it.
        CallBackDefinitions.SetItemsExistForTableDefinition =
            Function(ByRef itemTypeExists As S_ItemTypeExists, ByRef analysisCaseTypeExists() As Boolean,
                     ByRef designItemExists As S_DesignItemExists, ByRef detailedDesignItemExists As S_DesignItemExists) As Boolean
                itemTypeExists.ItemType = {False, True}
                analysisCaseTypeExists = {True}
                Return True
            End Function
        ' Calls the hook and keeps its results in the shared ItemTypeExists and
        ' AnalysisCaseTypeExists, which are read back through cItemsTable.
        cTableBase.SetItemsExistForTableDefinition()
        Assert.Equal({False, True}, cItemsTable.Items.ItemType)
        Assert.Equal({True}, cItemsTable.CaseTypes)
    End Sub

    <Fact>
    Public Sub Helpers()
        ' A number that has a color name gives that name without spaces, and any other number
        ' gives its digits; GetColorNumber accepts the spaced name or digits.
        Assert.Equal("DarkBlue", Table.GetColorName(8388608))
        Assert.Equal("12345", Table.GetColorName(12345))
        Assert.Equal(8388608, Table.GetColorNumber("Dark Blue"))
        Assert.Equal(12345, Table.GetColorNumber("12345"))
        Dim list As New List(Of String)
        ' The list is filled with the enum's names in order.
        Table.FillComboBoxListFromEnum(GetType(cYesNoTypeConverter.eYesNo), list)
        Assert.Equal({"No", "Yes"}, list)
        Assert.Equal("No, Yes", Table.GetDescriptionStringFromEnum(GetType(cYesNoTypeConverter.eYesNo)))
        ' Yes and no match in any letter case.
        Assert.True(Table.DBYesNoIsYes("YES"))
        Assert.False(Table.DBYesNoIsYes("No"))
        Assert.True(Table.DBYesNoIsNo("no"))
    End Sub

End Class

''' <summary>
''' A beam table that shows the item flags the host's hook stored for table definitions.
''' </summary>
Public Class cItemsTable
    Inherits cBeamTable

    ''' <summary>
    ''' Exposes the base class's shared item flags, which the hook filled, so the test can read
    ''' them.
    ''' </summary>
    Public Shared ReadOnly Property Items As S_ItemTypeExists
        Get
            Return ItemTypeExists
        End Get
    End Property

    ''' <summary>
    ''' Exposes the shared analysis-case flags in the same way.
    ''' </summary>
    Public Shared ReadOnly Property CaseTypes As Boolean()
        Get
            Return AnalysisCaseTypeExists
        End Get
    End Property
End Class
