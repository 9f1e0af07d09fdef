Imports ZENLELIX.ZenvoTia

''' <summary>
''' The constants, shared state and procedures that the table classes use for export and import.
''' The host program (or the caller that stands in for it) sets the writers, the Excel sheet, the
''' table list and the import records before it asks a table to export or import.
''' </summary>
Public Module modDBGlobals

#Region " Constants "

    'export types handed to cTableBase.FillTable, StartOfRecord, DBInSet and EndOfRecord
    Public Const exportText_Rpt_MT As Integer = 1       'model template text for reports
    Public Const exportExcel_Rpt As Integer = 2         'Excel report
    Public Const exportExcel_DB As Integer = 3          'Excel database sheet
    Public Const exportText_Rpt_Units As Integer = 4    'XML table data for reports
    Public Const exportText_DB As Integer = 5           'text database file
    Public Const exportInterface As Integer = 6         'data table of the interactive database
    Public Const exportAPI As Integer = 7               'XML table data for the API

    'field data types of the import records
    Public Const dbDataType_Long As Integer = 4
    Public Const dbDataType_Single As Integer = 6
    Public Const dbDataType_Double As Integer = 7
    Public Const dbDataType_String As Integer = 10

    'type of the last message written to the import log
    Public Const dbLastImportMessage_Error As Integer = 1
    Public Const dbLastImportMessage_Warning As Integer = 2

#End Region

#Region " Structures "

    ''' <summary>
    ''' One table in DBFullTableList: its current table and sheet names and the class that
    ''' defines it.
    ''' </summary>
    Public Structure S_DBTable
        Public tname As String
        Public ExcelName As String
        Public IsUserTableName As Boolean
        Public IsUserExcelName As Boolean
        Public TableClassFullName As String
        Function Clone() As S_DBTable
            Clone.tname = tname
            Clone.ExcelName = ExcelName
            Clone.IsUserTableName = IsUserTableName
            Clone.IsUserExcelName = IsUserExcelName
            Clone.TableClassFullName = TableClassFullName
        End Function
    End Structure

    ''' <summary>
    ''' One field of a table being imported. n is the column of the field in dbDataTable (-1 when
    ''' the imported data has no such column), formatindex its units type and fieldtype its
    ''' dbDataType.
    ''' </summary>
    Public Structure S_DBImportField
        Public Key As String
        Public Name As String
        Public n As Integer
        Public formatindex As Integer
        Public fieldtype As Integer
    End Structure

    ''' <summary>
    ''' One table being imported: DBImport(n), with its fields in field(1..nfields).
    ''' </summary>
    Public Structure S_DBImport
        Public tablekey As String
        Public n As Integer
        Public nfields As Integer
        Public field() As S_DBImportField
    End Structure

    ''' <summary>
    ''' How the import log treats its messages. type is the kind of import (above 1 when the
    ''' model was saved to a backup before the import).
    ''' </summary>
    Public Structure S_DBImportOptions
        Public type As Integer
        Public DoNotShowErrorMessages As Boolean
        Public DoNotShowWarningMessages As Boolean
        Public DoNotShowInformationMessages As Boolean
        Public NeverAbortDueToErrors As Boolean
        Public NeverAbortDueToWarnings As Boolean
    End Structure

#End Region

#Region " Shared state "

    'all tables of the program by table key
    Public DBFullTableList As New SortedList(Of String, S_DBTable)(StringComparer.OrdinalIgnoreCase)
    Public DBSkipDefineTableMethod As Boolean
    Public DBShowAllFields As Boolean

    'Excel export
    Public MaxExcelRows As Integer = 1048576
    Public DBExcelSheet As Object
    Public DBTruncatedTable As New List(Of String)
    Public DBTableWasTruncated As Boolean

    'text export
    Public DBTextFileWriter As IO.TextWriter
    Public TextExportDataWritten As Boolean

    'XML table data export
    Public DBTmpXMLTableDataWriter As IO.TextWriter
    Public DBXMLSpecialTableName As String
    'table name -> name of its temporary XML table data file
    Public ReportTableDataXML As New Dictionary(Of String, String)(StringComparer.OrdinalIgnoreCase)

    'interface export and import
    Public dbDataTable As cDBDataTable
    Public DBThisSaveIsForImport As Boolean
    Public DBImport() As S_DBImport
    Public NumberDBImports As Integer
    Public DBImportOptions As S_DBImportOptions
    Public DBImportFilePathOfContainingDB As String
    Public DBInteractive As Boolean
    Public IsAPIDBInteractiveImport As Boolean

#End Region

#Region " Procedures "

    ''' <summary>
    ''' Finds a table in DBFullTableList. With findKey, tableKey is set from tableName, or from
    ''' excelName when that is given; otherwise tableName is set from tableKey. A tableNumber
    ''' above 0 takes the table at that 1-based position instead. Returns False, leaving both
    ''' unchanged, when no table fits.
    ''' </summary>
    Public Function GetTableName(ByRef tableKey As String,
                                 ByRef tableName As String,
                                 findKey As Boolean,
                                 tableNumber As Integer,
                                 excelName As String) As Boolean
        If tableNumber > 0 Then
            If tableNumber > DBFullTableList.Count Then Return False
            tableKey = DBFullTableList.Keys(tableNumber - 1)
            tableName = DBFullTableList.Values(tableNumber - 1).tname
            Return True
        End If
        If findKey Then
            For Each kvp As KeyValuePair(Of String, S_DBTable) In DBFullTableList
                If If(excelName <> "", StrCompX(kvp.Value.ExcelName, excelName), StrCompX(kvp.Value.tname, tableName)) Then
                    tableKey = kvp.Key
                    tableName = kvp.Value.tname
                    Return True
                End If
            Next kvp
            Return False
        End If
        If Not DBFullTableList.ContainsKey(tableKey) Then Return False
        tableName = DBFullTableList.Item(tableKey).tname
        Return True
    End Function

    ''' <summary>
    ''' Writes one line to the text database file.
    ''' </summary>
    Public Sub DBPrint(text As String)
        DBTextFileWriter.WriteLine(text)
    End Sub

    ''' <summary>
    ''' True when value holds a double or single quote, so it must be written in double quotes
    ''' in the text file. Double quotes inside value are then doubled.
    ''' </summary>
    Public Function ParseCharsInString(ByRef value As String) As Boolean
        If value.Contains("""") OrElse value.Contains("'") Then
            value = value.Replace("""", """""")
            Return True
        End If
        Return False
    End Function

    ''' <summary>
    ''' Writes one field of a table record to the XML table data file as an element named after
    ''' the field. A value of a units type arrives in database units and is written in the export
    ''' units (cTableBase.ExportUnits, chosen by SetExportUnits). value must already be XML-encoded.
    ''' </summary>
    Public Sub WriteXMLTableDataLine(writer As IO.TextWriter,
                                     fieldName As String,
                                     value As String,
                                     unitsType As cDisplayUnit.eType)
        Select Case unitsType
            Case cDisplayUnit.eType.nameType, cDisplayUnit.eType.yesNoType, cDisplayUnit.eType.integerType
                'written as it is
            Case Else
                If cDisplayUnit.CheckNum(value, False, False) Then
                    Dim databaseUnits As cConsistentUnits = xApplication.ObjectModel.DatabaseUnits
                    Dim exportUnits As cConsistentUnits = cTableBase.ExportUnits
                    Dim number As Double = CDblX(value) * New cDisplayUnit(unitsType, exportUnits, databaseUnits).ConversionFactor
                    If unitsType = cDisplayUnit.eType.AbsoluteTemperatureUnits Then
                        number = cDisplayUnit.ConvertAbsTempUnits(number, databaseUnits.Temperature, exportUnits.Temperature)
                    ElseIf unitsType = cDisplayUnit.eType.DampNLTransitionVelocityOnFrequency Then
                        number = cDisplayUnit.ConvertDampNLTrans(number, databaseUnits.Length, databaseUnits.Force,
                                                                 exportUnits.Length, exportUnits.Force)
                    End If
                    If cTableBase.DBShowUnformatted Then
                        value = cDisplayUnit.GetDisplayValueWithNoFormatting(number, unitsType)
                    Else
                        value = cDisplayUnit.GetDisplayValue(number, unitsType)
                    End If
                End If
        End Select
        Dim elementName As String = Xml.XmlConvert.EncodeLocalName(fieldName)
        writer.WriteLine(Space(4) & "<" & elementName & ">" & value & "</" & elementName & ">")
    End Sub

    ''' <summary>
    ''' The temporary XML table data file xmlFileName, kept in the folder of the database file
    ''' filePathOfContainingDB.
    ''' </summary>
    Public Function GetPathToTmpXMLFileForTable(filePathOfContainingDB As String, xmlFileName As String) As String
        Return IO.Path.Combine(IO.Path.GetDirectoryName(IO.Path.GetFullPath(filePathOfContainingDB)), xmlFileName)
    End Function

    ''' <summary>
    ''' Writes a block of records to DBExcelSheet. recArray is indexed (row, column) from 0 and
    ''' holds nRows records of nCols fields. Rows 1 to 3 of the sheet hold the table's headings,
    ''' so the block starts on row rowOffset + 4.
    ''' </summary>
    Public Sub EndOfRecordForExcel(rowOffset As Integer, nRows As Integer, nCols As Integer, recArray(,) As Object)
        If nRows < 1 OrElse nCols < 1 Then Exit Sub
        Dim firstCell As Object = DBExcelSheet.Cells(rowOffset + 4, 1)
        Dim lastCell As Object = DBExcelSheet.Cells(rowOffset + 3 + nRows, nCols)
        DBExcelSheet.Range(firstCell, lastCell).Value = recArray
    End Sub

#End Region

End Module
