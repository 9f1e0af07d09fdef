Imports ZENLELIX.ZenvoTia

''' <summary>
''' The records of one table held in a System.Data.DataTable: filled record by record by the
''' interface export (TextData, FillRecord), or read from an XML table data file for an import.
''' Its columns are named after the fields of the table class listed in DBFullTableList.
''' </summary>
Public Class cDBDataTable

    Public DataTable As DataTable
    ''' <summary>
    ''' The record handed over by cTableBase.EndOfRecord: row 1 holds "Yes" for each field set and
    ''' row 2 its text, both at the field's 1-based FieldNumber.
    ''' </summary>
    Public TextData As String(,)

    Private m_TableKey As String
    Private m_Fields As New List(Of cField)

    ''' <summary>
    ''' Names the data table after tableName and loads that table's fields from its class. With
    ''' makeImportRecord, the table's import record in DBImport is also (re)made from the columns
    ''' the data table holds.
    ''' </summary>
    Public Sub SetTableName(tableName As String, makeImportRecord As Boolean)
        Dim tableKey As String = ""
        If Not GetTableName(tableKey, tableName, True, 0, "") Then
            Throw New cException(cException.eType.Code, "Table not found:" & Space(2) & tableName)
        End If
        m_TableKey = tableKey
        m_Fields = TryCast(cObjectFactory.NewObjectAny(DBFullTableList.Item(tableKey).TableClassFullName), cTableBase).Fields
        If DataTable Is Nothing Then
            DataTable = New DataTable(tableName)
        Else
            DataTable.TableName = tableName
        End If
        If makeImportRecord Then
            Call FillImportRecord()
        End If
    End Sub

    Private Sub FillImportRecord()
        Dim index As Integer = 0
        For k = 1 To NumberDBImports
            If StrCompX(DBImport(k).tablekey, m_TableKey) Then
                index = k
                Exit For
            End If
        Next k
        If index = 0 Then
            NumberDBImports += 1
            index = NumberDBImports
            ReDim Preserve DBImport(NumberDBImports)
        End If

        Dim myImport As New S_DBImport
        myImport.tablekey = m_TableKey
        myImport.n = index
        myImport.nfields = m_Fields.Count
        ReDim myImport.field(m_Fields.Count)
        For k = 1 To m_Fields.Count
            Dim myField As cField = m_Fields(k - 1)
            myImport.field(k).Key = myField.Key
            myImport.field(k).Name = myField.Name
            myImport.field(k).n = DataTable.Columns.IndexOf(myField.Name)
            myImport.field(k).formatindex = myField.UnitsType
            Select Case myField.UnitsType
                Case cDisplayUnit.eType.nameType, cDisplayUnit.eType.yesNoType
                    myImport.field(k).fieldtype = dbDataType_String
                Case cDisplayUnit.eType.integerType
                    myImport.field(k).fieldtype = dbDataType_Long
                Case Else
                    myImport.field(k).fieldtype = dbDataType_Double
            End Select
        Next k
        DBImport(index) = myImport
    End Sub

    ''' <summary>
    ''' Adds TextData as a new row. The columns, one text column per field, are made on the
    ''' first record.
    ''' </summary>
    Public Sub FillRecord()
        If DataTable.Columns.Count = 0 Then
            For Each myField In m_Fields
                DataTable.Columns.Add(myField.Name, GetType(String))
            Next myField
        End If
        Dim row As DataRow = DataTable.NewRow()
        For Each myField In m_Fields
            If StrCompX(TextData(1, myField.FieldNumber), "Yes") Then
                row.Item(myField.Name) = TextData(2, myField.FieldNumber)
            End If
        Next myField
        DataTable.Rows.Add(row)
    End Sub

    ''' <summary>
    ''' Marks each column with the units type ("UnitsType") and import flag ("IsImportable") of
    ''' the field it holds. A column that is no field of the table is not importable.
    ''' </summary>
    Public Sub FillFieldUnitsAndImportable()
        For Each column As DataColumn In DataTable.Columns
            column.ExtendedProperties.Item("IsImportable") = False
            For Each myField In m_Fields
                If StrCompX(myField.Name, column.ColumnName) Then
                    column.ExtendedProperties.Item("UnitsType") = myField.UnitsType
                    column.ExtendedProperties.Item("IsImportable") = myField.IsImportable
                    Exit For
                End If
            Next myField
        Next column
    End Sub

End Class
