Imports ZENLELIX.RenlaVan
Imports ZENLELIX.ZenvoTia

''' <summary>
''' The caller's table: the beams of the example model, one record per beam.
''' </summary>
Public Class cBeamTable
    Inherits cTableBase

    ''' <summary>
    ''' Builds a new cBeamTable and hands this table to InitializeFrom; the result is typed
    ''' cTableBase but stays a cBeamTable.
    ''' </summary>
    Public Overrides Function Clone() As cTableBase
        Dim myTable As New cBeamTable
        myTable.InitializeFrom(Me)
        Return myTable
    End Function

    ''' <summary>
    ''' The calls fix the field order Beam, Span, Load, which ImportTable's keys array and
    ''' FieldExists(k + 1) follow; only the name field is repeated at table breaks, and Span and
    ''' Load carry length and force units.
    ''' </summary>
    Public Overrides Sub DefineTable()
        AddFieldToTable("Beam", "Beam", "Beam name", True, True, cDisplayUnit.eType.nameType, 0, cField.eSpecialEffect.None, Nothing)
        AddFieldToTable("Span", "Span Length", "Length of the span", False, True, cDisplayUnit.eType.Length, 0, cField.eSpecialEffect.None, Nothing)
        AddFieldToTable("Load", "Point Load", "Load at midspan", False, True, cDisplayUnit.eType.Force, 0, cField.eSpecialEffect.None, Nothing)
    End Sub

    Public Overrides Sub FillTable(exportType As Integer)
        ' Each beam becomes one record, with StartOfRecord, one DBInSet per field key and
        ' EndOfRecord in that order; the same steps serve every export type, with exportType
        ' telling the base class where to write. The three example beams give three records.
        For Each myBeam In Model.Beams
            StartOfRecord(exportType)
            DBInSet(exportType, "Beam", myBeam.Name)
            DBInSet(exportType, "Span", myBeam.Span)
            DBInSet(exportType, "Load", myBeam.Load)
            EndOfRecord(exportType, TableName)
        Next myBeam
    End Sub

    ''' <summary>
    ''' Reads the beams from the data table of the import. A record with a field that fails its
    ''' check is logged and skipped; a beam name met twice is renamed.
    ''' </summary>
    Public Overrides Sub ImportTable()
        ' These four calls must come before the record loop, which reads dbDataTable, tindex and
        ' FieldExists.
        DBImportTable = TableName
        SetDBDataTable(TableName)
        SetTIndex()
        InitializeFieldExists()
        Dim numRecords As Integer = dbDataTable.DataTable.Rows.Count
        ' Names are kept from index 1 and each record adds at most one, so numNames stays at or
        ' below numRecords; three rows give nameArray(0 To 4).
        ReDim nameArray(numRecords + 1)
        Dim numNames As Integer = 0
        ' The import replaces the beams: a skipped record's beam is not in the model afterwards,
        ' and with no rows Beams ends up empty.
        Model.Beams.Clear()

        For DBImportRecord = 1 To numRecords
            If RecordIsNull() Then Continue For
            Dim ok As Boolean
            Dim values(2) As Object
            Dim keys() As String = {"Beam", "Span", "Load"}
            Dim recordIsOK As Boolean = True
            For k = 0 To 2
                DBImportField = keys(k)
                GetImpFieldName(tindex, keys(k), fname, findex)
                SetFieldImportParameters(tindex, findex, fnum, fFormatType, fFieldType)
                Dim check As Integer = CheckField(fnum, fFieldType, FieldExists(k + 1), True)
                ' Beams read before the abort stay in Model.Beams; the remaining records are not
                ' read.
                If check = -2 Then Exit Sub 'the user chose to abort the import
                ' A failed field ends the checks of this record, and the record is skipped.
                If check = -1 Then
                    recordIsOK = False
                    Exit For
                End If
                If k = 0 Then
                    values(k) = ReadFieldString(fnum, fFormatType, fFieldType, ok)
                Else
                    values(k) = ReadFieldDouble(fnum, fFormatType, fFieldType, ok)
                End If
            Next k
            If Not recordIsOK Then Continue For

            Dim beamName As String = CStr(values(0))
            ' With the example rows B10, B11 and B10, the third row meets B10 again, gets the name
            ' from DBGetNewName and is logged as informational.
            For k = 1 To numNames
                If StrCompX(nameArray(k), beamName) Then
                    Dim newName As String = DBGetNewName(beamName, nameArray, numNames)
                    Dim msg As String = "Beam " & beamName & " is defined twice; the second one is named " & newName & "."
                    DBInformationMsg(msg, True, False, True)
                    beamName = newName
                    Exit For
                End If
            Next k
            ' The chosen name, renamed or not, goes into nameArray so later records are checked
            ' against it too.
            DBLabelInsert(nameArray, beamName, numNames)
            Model.Beams.Add(New Beam(beamName, CDbl(values(1)), CDbl(values(2))))
        Next DBImportRecord
    End Sub

    Public Overrides ReadOnly Property TableVersion As Integer
        Get
            Return 1
        End Get
    End Property

    Public Overrides ReadOnly Property TableKey As String
        Get
            Return "BeamProperties"
        End Get
    End Property

    Public Overrides ReadOnly Property TableId As Guid
        Get
            Return New Guid("6d1f0c4e-2a51-4c0e-9a43-0f6f0b1d2a10")
        End Get
    End Property

    Public Overrides ReadOnly Property DefaultExcelName As String
        Get
            Return "Beam Properties"
        End Get
    End Property

    Public Overrides ReadOnly Property DefaultTableName As String
        Get
            Return "Beam Properties"
        End Get
    End Property

    Public Overrides ReadOnly Property ApplicablePrograms As List(Of String)
        Get
            Return New List(Of String) From {"RenlaVanExample"}
        End Get
    End Property

    Public Overrides ReadOnly Property IsUserTableAndFieldNamesAllowed As Boolean
        Get
            Return True
        End Get
    End Property

    Public Overrides ReadOnly Property TableType As modDBExposed.DBTableType
        Get
            Return modDBExposed.DBTableType.DBTABLETYPE_INPUT
        End Get
    End Property

    Public Overrides ReadOnly Property TableTreeNode As cTableTreeNode.eTreeNode
        Get
            Return cTableTreeNode.eTreeNode.ModelDefinition
        End Get
    End Property

    Public Overrides ReadOnly Property ImportType As eImportType
        Get
            Return eImportType.Importable
        End Get
    End Property

    Public Overrides ReadOnly Property PreviousDefaultTableNameList As List(Of S_PreviousDefaultTableName)
        Get
            ' A new list is returned so a caller changing it leaves m_PreviousDefaultNameList as
            ' it was.
            Return New List(Of S_PreviousDefaultTableName)(m_PreviousDefaultNameList)
        End Get
    End Property

    Public Overrides ReadOnly Property PreviousDefaultFieldNameList As List(Of S_PreviousDefaultFieldName)
        Get
            Return New List(Of S_PreviousDefaultFieldName)
        End Get
    End Property

    Public Overrides ReadOnly Property DesignCode As String
        Get
            Return ""
        End Get
    End Property

    Public Overrides ReadOnly Property IsTableDataAvailable As Boolean
        Get
            ' False when the model holds no beams, such as after an import whose records were all
            ' skipped.
            Return Model.Beams.Count > 0
        End Get
    End Property

End Class
