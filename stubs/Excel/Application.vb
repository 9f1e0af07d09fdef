' Stand-in for the Excel application (the spreadsheet host program), which can't be had here.
' It keeps workbooks of cell values in memory and saves them as XML Spreadsheet 2003 files, a
' plain format that spreadsheet programs open. Only the members the table export and its callers
' use are here. VB's CreateObject("Excel.Application") finds the class by its ProgId.
Imports System.Globalization
Imports System.Reflection
Imports System.Xml

<Runtime.InteropServices.ProgId("Excel.Application")>
Public Class Application
    Public ReadOnly Workbooks As New Workbooks
End Class

Public Class Workbooks
    ''' <summary>A new workbook with one empty sheet, "Sheet1".</summary>
    Public Function Add() As Workbook
        Dim book As New Workbook
        book.Worksheets.Add()
        Return book
    End Function
End Class

Public Class Workbook
    Public ReadOnly Worksheets As New Sheets

    ''' <summary>Writes the workbook to fileName as an XML Spreadsheet 2003 file.</summary>
    Public Sub SaveAs(fileName As String)
        Const ns As String = "urn:schemas-microsoft-com:office:spreadsheet"
        Using writer = XmlWriter.Create(fileName, New XmlWriterSettings With {.Indent = True})
            writer.WriteStartDocument()
            writer.WriteProcessingInstruction("mso-application", "progid=""Excel.Sheet""")
            writer.WriteStartElement("Workbook", ns)
            writer.WriteAttributeString("xmlns", "ss", Nothing, ns)
            For Each sheet In Worksheets.Items
                writer.WriteStartElement("Worksheet", ns)
                writer.WriteAttributeString("Name", ns, sheet.Name)
                writer.WriteStartElement("Table", ns)
                For Each row In sheet.m_Cells
                    writer.WriteStartElement("Row", ns)
                    writer.WriteAttributeString("Index", ns, CStr(row.Key))
                    For Each cell In row.Value
                        writer.WriteStartElement("Cell", ns)
                        writer.WriteAttributeString("Index", ns, CStr(cell.Key))
                        writer.WriteStartElement("Data", ns)
                        Dim value As Object = cell.Value
                        If TypeOf value Is Double OrElse TypeOf value Is Integer OrElse TypeOf value Is Single OrElse TypeOf value Is Long Then
                            writer.WriteAttributeString("Type", ns, "Number")
                            writer.WriteString(Convert.ToDouble(value).ToString("R", CultureInfo.InvariantCulture))
                        Else
                            writer.WriteAttributeString("Type", ns, "String")
                            writer.WriteString(CStr(value))
                        End If
                        writer.WriteEndElement()
                        writer.WriteEndElement()
                    Next cell
                    writer.WriteEndElement()
                Next row
                writer.WriteEndElement()
                writer.WriteEndElement()
            Next sheet
            writer.WriteEndElement()
        End Using
    End Sub
End Class

<DefaultMember("Item")>
Public Class Sheets
    Friend ReadOnly Items As New List(Of Worksheet)

    ''' <summary>The sheet at a 1-based position.</summary>
    Default Public ReadOnly Property Item(index As Integer) As Worksheet
        Get
            Return Items(index - 1)
        End Get
    End Property

    ''' <summary>A new empty sheet at the end, named "Sheet" and its position.</summary>
    Public Function Add() As Worksheet
        Dim sheet As New Worksheet With {.Name = "Sheet" & (Items.Count + 1)}
        Items.Add(sheet)
        Return sheet
    End Function
End Class

Public Class Worksheet
    Public Name As String
    ' row -> column -> value; empty cells are not kept
    Friend ReadOnly m_Cells As New SortedDictionary(Of Integer, SortedDictionary(Of Integer, Object))

    Public ReadOnly Property Cells(row As Integer, column As Integer) As Range
        Get
            Return New Range(Me, row, column, row, column)
        End Get
    End Property

    ''' <summary>The block of cells from cell1 to cell2 (two single-cell ranges).</summary>
    Public ReadOnly Property Range(cell1 As Range, cell2 As Range) As Range
        Get
            Return New Range(Me, Math.Min(cell1.Row, cell2.Row), Math.Min(cell1.Column, cell2.Column),
                             Math.Max(cell1.Row, cell2.Row), Math.Max(cell1.Column, cell2.Column))
        End Get
    End Property

    Friend Sub SetCell(row As Integer, column As Integer, value As Object)
        Dim cols As SortedDictionary(Of Integer, Object) = Nothing
        If Not m_Cells.TryGetValue(row, cols) Then
            cols = New SortedDictionary(Of Integer, Object)
            m_Cells.Add(row, cols)
        End If
        If value Is Nothing Then
            cols.Remove(column)
        Else
            cols.Item(column) = value
        End If
    End Sub
End Class

Public Class Range
    Private ReadOnly m_Sheet As Worksheet
    Public ReadOnly Row As Integer
    Public ReadOnly Column As Integer
    Private ReadOnly m_LastRow As Integer
    Private ReadOnly m_LastColumn As Integer

    Friend Sub New(sheet As Worksheet, row As Integer, column As Integer, lastRow As Integer, lastColumn As Integer)
        m_Sheet = sheet
        Me.Row = row
        Me.Column = column
        m_LastRow = lastRow
        m_LastColumn = lastColumn
    End Sub

    ''' <summary>
    ''' Sets the cells of the range: from a 2-D array, the cells the array covers, starting at its
    ''' first element; from any other value, every cell to that value.
    ''' </summary>
    Public WriteOnly Property Value As Object
        Set(value As Object)
            Dim values = TryCast(value, Array)
            If values Is Nothing OrElse values.Rank <> 2 Then
                For r = Row To m_LastRow
                    For c = Column To m_LastColumn
                        m_Sheet.SetCell(r, c, value)
                    Next c
                Next r
                Exit Property
            End If
            For r = 0 To Math.Min(m_LastRow - Row, values.GetLength(0) - 1)
                For c = 0 To Math.Min(m_LastColumn - Column, values.GetLength(1) - 1)
                    m_Sheet.SetCell(Row + r, Column + c, values.GetValue(values.GetLowerBound(0) + r, values.GetLowerBound(1) + c))
                Next c
            Next r
        End Set
    End Property
End Class
