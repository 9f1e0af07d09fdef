Imports System.IO
Imports System.Windows.Forms
Imports RenlaVanExample
Imports ZENLELIX.ZenvoTia

<Assembly: Xunit.CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>
''' Plays the host program for the tests: resets the shared table state, registers the example's
''' beam table and sets the hooks the table calls. Each test class inherits it, so every test
''' starts from the same state.
''' </summary>
Public MustInherit Class Host

    Protected ReadOnly Table As cBeamTable
    Protected ReadOnly Folder As String = Path.Combine(Path.GetTempPath(), "RenlaVanTests")

    Protected Sub New()
        DBFullTableList.Clear()
        ReportTableDataXML.Clear()
        DBTruncatedTable.Clear()
        DBTableWasTruncated = False
        NumberDBImports = 0
        DBImport = Nothing
        DBImportOptions = New S_DBImportOptions
        cTableBase.DBImportErrorLog = ""
        cTableBase.NumberDBImportErrors = 0
        cTableBase.NumberDBImportWarnings = 0
        cTableBase.NumberDBImportInformations = 0
        cTableBase.NumberDBImportFatalErrors = 0
        cTableBase.DBLastImportErrorType = 0
        cTableBase.MaxDBImportErrors = 100
        cTableBase.MaxDBImportWarnings = 100
        xApplication.ObjectModel = New cObjectModel
        cTableBase.ExportUnits = New cConsistentUnits
        MaxCharacters = 80
        CallBackDefinitions.GetTextFileMaxCharacters = AddressOf GetTextFileMaxCharacters
        CallBackDefinitions.GetSpecialImportTranslationByIndex = AddressOf GetSpecialImportTranslationByIndex
        CallBackDefinitions.GetModelFileBackupName = AddressOf GetModelFileBackupName
        Model.Beams.Clear()
        Model.Beams.AddRange({New Beam("B1", 240, 12.5), New Beam("B2", 180, 8)})

        Table = New cBeamTable
        DBFullTableList.Add(Table.TableKey, New S_DBTable With {
            .tname = Table.DefaultTableName,
            .ExcelName = Table.DefaultExcelName,
            .TableClassFullName = GetType(cBeamTable).FullName})
        Directory.CreateDirectory(Folder)
    End Sub

    Protected Shared MaxCharacters As Integer

    Private Shared Function GetTextFileMaxCharacters(ByRef value As Integer) As Boolean
        value = MaxCharacters
        Return True
    End Function

    Private Shared Function GetSpecialImportTranslationByIndex(index As Integer, ByRef text As String) As Boolean
        text = Choose(index, "Missing field {0}.", "Empty field {0}.", "Not a number.").ToString()
        Return True
    End Function

    Private Shared Function GetModelFileBackupName(ByRef value As String) As Boolean
        value = "model.bak"
        Return True
    End Function

    ''' <summary>
    ''' Writes rows (text columns named after columns) as the XML table data file of the beam
    ''' table and imports it. Returns the import log.
    ''' </summary>
    Protected Function Import(columns() As String, ParamArray rows()() As String) As String
        Dim data As New DataTable(Table.TableKey)
        For Each column In columns
            data.Columns.Add(column, GetType(String))
        Next column
        For Each row In rows
            data.Rows.Add(row)
        Next row
        Dim dataSet As New DataSet("NewDataSet")
        dataSet.Tables.Add(data)
        dataSet.WriteXml(Path.Combine(Folder, "Beams.xml"), XmlWriteMode.WriteSchema)
        DBImportFilePathOfContainingDB = Path.Combine(Folder, "model.xml")
        ReportTableDataXML.Item(Table.TableName) = "Beams.xml"
        Table.ImportTable()
        Return cTableBase.DBImportErrorLog
    End Function

End Class

''' <summary>
''' Answers the dialogs that open while it is alive, as a user would: a WinForms timer on the
''' test's thread finds each new open form and hands it to answer. Needs a display (Xvfb).
''' </summary>
Public NotInheritable Class DialogAnswerer
    Implements IDisposable

    Public ReadOnly Answered As New List(Of Form)
    Private ReadOnly m_Timer As New Timer With {.Interval = 100}

    Sub New(answer As Action(Of Form))
        AddHandler m_Timer.Tick,
            Sub()
                For Each myForm In Application.OpenForms.Cast(Of Form).ToList()
                    If myForm.Visible AndAlso Not Answered.Contains(myForm) Then
                        Answered.Add(myForm)
                        answer(myForm)
                    End If
                Next myForm
            End Sub
        m_Timer.Start()
    End Sub

    Public Shared Sub Click(myForm As Form, caption As String)
        For Each myButton In myForm.Controls.OfType(Of Button)()
            If myButton.Text.Replace("&", "") = caption Then
                myButton.PerformClick()
                Exit Sub
            End If
        Next myButton
        Throw New InvalidOperationException("No button " & caption)
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        m_Timer.Stop()
        m_Timer.Dispose()
    End Sub

End Class
