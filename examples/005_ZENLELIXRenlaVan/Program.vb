Imports System.IO
Imports ZENLELIX.RenlaVan
Imports ZENLELIX.ZenvoTia

''' <summary>
''' A beam of the example model. Span is in the model's length unit, Load in its force unit.
''' </summary>
Public Class Beam
    Public Name As String
    Public Span As Double
    Public Load As Double
    Sub New(name As String, span As Double, load As Double)
        Me.Name = name
        Me.Span = span
        Me.Load = load
    End Sub
End Class

''' <summary>
''' The example plays the host program: it holds a small model in memory, registers its beam
''' table, sets the hooks the table calls, exports the table to text, an Excel workbook and XML,
''' prints the API source the table generates, and imports beams from a data file with one bad
''' value.
''' </summary>
Public Module Model

    Public Beams As New List(Of Beam) From {
        New Beam("B1", 240, 12.5),
        New Beam("B2", 180, 8),
        New Beam("B3", 300.25, 20)}

    Private Function GetTextFileMaxCharacters(ByRef value As Integer) As Boolean
        value = 25
        Return True
    End Function

    Private Function GetSpecialImportTranslationByIndex(index As Integer, ByRef text As String) As Boolean
        Select Case index
            Case 1 : text = "The table has no field {0}."
            Case 2 : text = "Field {0} has no value; the record is skipped."
            Case 3 : text = "The value is not a number; the record is skipped."
        End Select
        Return True
    End Function

    ''' <summary>
    ''' The host's part of the Excel export: a workbook whose sheet holds the table's headings in
    ''' rows 1 to 3 (table name, field names, database units), the records that FillTable writes
    ''' in full batches and the rows of the last batch that it leaves in DBExcelArray. Saves the
    ''' workbook as fileName.
    ''' </summary>
    Public Sub ExportExcel(table As cTableBase, fileName As String)
        Dim book As Object = CreateObject("Excel.Application").Workbooks.Add()
        DBExcelSheet = book.Worksheets(1)
        DBExcelSheet.Name = table.ExcelName
        table.NumExcelCols = table.Fields.Count
        table.DBnfield = table.Fields.Count
        table.DBExcelFieldName = {""}.Concat(table.Fields.Select(Function(f) f.Name)).ToArray()
        DBExcelSheet.Cells(1, 1).Value = "TABLE:  " & table.TableName
        Dim units = xApplication.ObjectModel.DatabaseUnits
        For Each myField In table.Fields
            DBExcelSheet.Cells(2, myField.FieldNumber).Value = myField.Name
            Select Case myField.UnitsType
                Case cDisplayUnit.eType.Length : DBExcelSheet.Cells(3, myField.FieldNumber).Value = units.Length.ToString()
                Case cDisplayUnit.eType.Force : DBExcelSheet.Cells(3, myField.FieldNumber).Value = units.Force.ToString()
            End Select
        Next myField
        table.ExcelRow = 0
        table.ExcelExportRowOffset = 0
        table.FillTable(exportExcel_DB)
        If table.ExcelRow > 0 Then
            Dim recArray(table.ExcelRow - 1, table.NumExcelCols - 1) As Object
            For row = 1 To table.ExcelRow
                For k = 1 To table.NumExcelCols
                    recArray(row - 1, k - 1) = table.DBExcelArray(k, row)
                Next k
            Next row
            EndOfRecordForExcel(table.ExcelExportRowOffset, table.ExcelRow, table.NumExcelCols, recArray)
        End If
        book.SaveAs(fileName)
    End Sub

    Sub Main()
        CallBackDefinitions.GetTextFileMaxCharacters = AddressOf GetTextFileMaxCharacters
        CallBackDefinitions.GetSpecialImportTranslationByIndex = AddressOf GetSpecialImportTranslationByIndex

        Dim table As New cBeamTable
        DBFullTableList.Add(table.TableKey, New S_DBTable With {
            .tname = table.DefaultTableName,
            .ExcelName = table.DefaultExcelName,
            .TableClassFullName = GetType(cBeamTable).FullName})
        Console.WriteLine("Model units: " & xApplication.ObjectModel.DatabaseUnits.Force.ToString() & ", " &
                          xApplication.ObjectModel.DatabaseUnits.Length.ToString())

        ' text export
        Dim text As New StringWriter
        DBTextFileWriter = text
        DBPrint("TABLE:  """ & table.TableName & """")
        table.FillTable(exportText_DB)
        DBTextFileWriter = Nothing
        Console.WriteLine()
        Console.WriteLine("== Text export ==")
        Console.Write(text.ToString())

        ' Excel export
        Dim workbook As String = Path.Combine(Path.GetTempPath(), "RenlaVanExample.xml")
        ExportExcel(table, workbook)
        Console.WriteLine()
        Console.WriteLine("== Excel export ==")
        Console.WriteLine("Workbook: " & workbook)

        ' XML export, values in the export units (the model's units, length in ft)
        cTableBase.SetExportUnits(False)
        cTableBase.ExportUnits.Length = cUnits.eLength.ft
        Dim xml As New StringWriter
        DBTmpXMLTableDataWriter = xml
        DBXMLSpecialTableName = table.TableKey
        xml.WriteLine("<?xml version=""1.0"" standalone=""yes""?>")
        xml.WriteLine("<NewDataSet>")
        table.FillTable(exportAPI)
        xml.WriteLine("</NewDataSet>")
        DBTmpXMLTableDataWriter = Nothing
        Console.WriteLine()
        Console.WriteLine("== XML export (length in ft) ==")
        Console.Write(xml.ToString())

        ' generated API source
        Console.WriteLine()
        Console.WriteLine("== API source ==")
        For Each line In table.WriteGetProperty()
            If line IsNot Nothing Then Console.WriteLine(line)
        Next line

        ' import: a data file in ft and kip beside the model file, with one bad span
        Dim folder As String = Path.Combine(Path.GetTempPath(), "RenlaVanExample")
        Directory.CreateDirectory(folder)
        Dim data As New DataTable(table.TableKey)
        For Each myField In table.Fields
            data.Columns.Add(myField.Name, GetType(String))
        Next myField
        data.Rows.Add("B10", "20", "5")
        data.Rows.Add("B11", "abc", "6")
        data.Rows.Add("B10", "12.5", "7")
        Dim dataSet As New DataSet("NewDataSet")
        dataSet.Tables.Add(data)
        dataSet.WriteXml(Path.Combine(folder, "BeamProperties.xml"), XmlWriteMode.WriteSchema)
        DBImportFilePathOfContainingDB = Path.Combine(folder, "model.xml")
        ReportTableDataXML.Item(table.TableName) = "BeamProperties.xml"
        xApplication.ObjectModel.CurrentDisplayUnitSet.Length = cUnits.eLength.ft
        cTableBase.MaxDBImportErrors = 10
        cTableBase.MaxDBImportWarnings = 10
        table.ImportTable()

        Console.WriteLine()
        Console.WriteLine("== Import log ==")
        Console.Write(cTableBase.DBImportErrorLog)
        Console.WriteLine("Errors: " & cTableBase.NumberDBImportErrors & ", warnings: " & cTableBase.NumberDBImportWarnings &
                          ", informational: " & cTableBase.NumberDBImportInformations)
        Console.WriteLine()
        Console.WriteLine("== Imported beams (inch, kip) ==")
        For Each myBeam In Beams
            Console.WriteLine(myBeam.Name & "  span " & myBeam.Span & "  load " & myBeam.Load)
        Next myBeam
    End Sub

End Module
