' Abstract base for a database table definition: a concrete table supplies its identity through
' the MustOverride properties and registers its fields in DefineTable through AddFieldToTable.
' Construction runs Initialize, which calls DefineTable, and then validates the key, the default
' names and the import flags, throwing cException on any breach. Export handles one record at a
' time: StartOfRecord, any number of DBInSet calls, then EndOfRecord, passing a two-row string
' array that holds a "Yes" flag and a formatted value per field number. Import reads the current
' row of the shared dbDataTable through CheckField and the ReadField wrappers, and problems are
' logged through the DBErrorMsg family into shared counters and a shared log string.
Imports ZENLELIX.ZenvoTia

Public MustInherit Class cTableBase
    Implements ICloneable

    ''' <summary>
    ''' Holds a table name used by earlier versions, with the version range it was used in;
    ''' AddToPreviousDefaultTableNameList keeps FirstVersionUsed no greater than LastVersionUsed.
    ''' </summary>
    Public Structure S_PreviousDefaultTableName
        Public OldName As String
        Public FirstVersionUsed As Double
        Public LastVersionUsed As Double
        ''' <summary>
        ''' Resets every member to an empty string or zero and always returns True.
        ''' </summary>
        Function Initialize() As Boolean
            OldName = ""
            FirstVersionUsed = 0.0
            LastVersionUsed = 0.0
            Initialize = True
        End Function
        ''' <summary>
        ''' Copies field by field; the members are a string and two doubles, so the result can be
        ''' changed without touching the source.
        ''' </summary>
        Function Clone() As S_PreviousDefaultTableName
            Clone.OldName = OldName
            Clone.FirstVersionUsed = FirstVersionUsed
            Clone.LastVersionUsed = LastVersionUsed
        End Function
    End Structure

    ''' <summary>
    ''' Same as S_PreviousDefaultTableName, but FieldKey ties the old name to one field of the
    ''' table.
    ''' </summary>
    Public Structure S_PreviousDefaultFieldName
        Public FieldKey As String
        Public OldName As String
        Public FirstVersionUsed As Double
        Public LastVersionUsed As Double
        Function Initialize() As Boolean
            FieldKey = ""
            OldName = ""
            FirstVersionUsed = 0.0
            LastVersionUsed = 0.0
            Initialize = True
        End Function
        Function Clone() As S_PreviousDefaultFieldName
            Clone.FieldKey = FieldKey
            Clone.OldName = OldName
            Clone.FirstVersionUsed = FirstVersionUsed
            Clone.LastVersionUsed = LastVersionUsed
        End Function
    End Structure

    ''' <summary>
    ''' The explicit layout overlays two 32-bit integers on one 64-bit value: LeftInt32 shares the
    ''' first four bytes of Int64Value and RightInt32 the next four, so writing one view changes the
    ''' others without any arithmetic.
    ''' </summary>
    <System.Runtime.InteropServices.StructLayout(System.Runtime.InteropServices.LayoutKind.Explicit)>
    Protected Structure Int64ToInt32
        <System.Runtime.InteropServices.FieldOffset(0)>
        Public Int64Value As Long
        <System.Runtime.InteropServices.FieldOffset(0)>
        Public LeftInt32 As Integer
        <System.Runtime.InteropServices.FieldOffset(4)>
        Public RightInt32 As Integer
        ''' <summary>
        ''' Returns 10 raised to the digit count of the argument, so multiplying another integer by
        ''' it leaves room for the argument's digits. For 345, Log10 is about 2.54, adding 1 gives
        ''' 3.54, Fix gives 3 and the result is 1000. For 0 the code substitutes 1, so Log10 is 0
        ''' and the result is 10.
        ''' </summary>
        Public Shared ReadOnly Property Shift(numberToBeCombined As Integer) As Integer
            Get
                Return CInt(10 ^ Fix(Math.Log10(If(numberToBeCombined = 0, 1, numberToBeCombined)) + 1))
            End Get
        End Property
    End Structure

    Protected m_PreviousDefaultNameList As New List(Of S_PreviousDefaultTableName)
    ''' <summary>
    ''' Fields are kept in definition order, and each field's FieldNumber is its one-based position,
    ''' which is also its column in the text data arrays. InitializeMeFrom copies references, so
    ''' tables initialized from one another share cField objects, while the Fields property hands
    ''' out clones.
    ''' </summary>
    Protected m_Fields As New List(Of cField)

    Private Shared m_Tables As New SortedList(Of String, String)

    Public myKey As String
    Public myDefaultName As String
    Public myDescription As String
    Public myIsRepeatedAtTableBreaks As Boolean
    Public myIsImportable As Boolean
    Public myUnitsType As ZENLELIX.ZenvoTia.cDisplayUnit.eType
    Public myBlinkFlag As Integer
    '2023b Updates
    '-New property in column with no name
    Public mySpecialEffect As cField.eSpecialEffect
    Public myInteractiveDatabaseComboBoxList As New List(Of String)

    ''' <summary>
    ''' Import working state used by ImportTable overrides and the helpers below. DBImportTable and
    ''' DBImportField name the current table and field for messages, and DBImportRecord is the
    ''' one-based row of dbDataTable being read. tindex, findex, fname, fnum, fFormatType and
    ''' fFieldType receive the results of GetImpFieldName, SetFieldImportParameters and SetTIndex
    ''' when they are passed in.
    ''' </summary>
    Protected DBImportTable As String
    Public DBImportField As String
    Public FieldExists() As Boolean
    Protected rr As Integer
    Public F As Integer
    Protected NumDBRecords As Integer
    Public DBImportRecord As Integer
    Public tindex As Integer
    Protected tname As String
    Public findex As Integer
    Public fname As String
    Public fFormatType As Integer
    Public fFieldType As Integer
    Public fnum As Integer

    ''' <summary>
    ''' These counters and the log are Shared, so they accumulate over every table instance during
    ''' one import. The DBErrorMsg family appends to DBImportErrorLog and compares each counter with
    ''' its Max value to decide when to prompt. DBLastImportErrorType decides whether the next
    ''' message block starts with a blank line.
    ''' </summary>
    Public Shared DBImportErrorLog As String
    Public Shared NumberDBImportErrors As Integer
    Public Shared MaxDBImportErrors As Integer
    Public Shared NumberDBImportWarnings As Integer
    Public Shared MaxDBImportWarnings As Integer
    Public Shared NumberDBImportInformations As Integer
    Public Shared NumberDBImportFatalErrors As Integer
    Public Shared DBLastImportErrorType As Integer

    Public SAPLabelName As String
    Public nameArray() As String
    ''' <summary>
    ''' StartOfRecord dimensions this array as (2, field count). Index 1 holds "Yes" once a field is
    ''' set and index 2 holds its formatted value, with each column being a field's FieldNumber.
    ''' Column 0 and row 0 are not used.
    ''' </summary>
    Protected m_TextData(,) As String
    ''' <summary>
    ''' Shared existence data, filled for all tables at once by the callback in
    ''' SetItemsExistForTableDefinition.
    ''' </summary>
    Protected Shared ItemTypeExists As modDBExposed.S_ItemTypeExists
    Protected Shared AnalysisCaseTypeExists() As Boolean
    Protected Shared DesignItemExists As modDBExposed.S_DesignItemExists
    Protected Shared DetailedDesignItemExists As modDBExposed.S_DesignItemExists
    Public Shared VersionInFileNumber As Double
    ''' <summary>
    ''' SetExportUnits resets ExportUnits to the model's database units and may let the user change
    ''' them; because it is Shared, one choice serves every table in an export.
    ''' </summary>
    Public Shared ExportUnits As New ZENLELIX.ZenvoTia.cConsistentUnits
    Public Shared ImportUnits As New ZENLELIX.ZenvoTia.cConsistentUnits
    ''' <summary>
    ''' When True, DBVal writes numeric values through the unformatted display path.
    ''' </summary>
    Public Shared DBShowUnformatted As Boolean = False

    ''' <summary>
    ''' Maps each field key to its zero-based index in m_Fields and is built on first use by
    ''' DBInSet. The flag stays False while m_Fields is empty, so the map is rebuilt on each call
    ''' until a field exists.
    ''' </summary>
    Private FieldClassPointer As SortedList(Of String, Integer)
    Private FieldClassPointerIsFilled As Boolean

    Public Shared IndiceListForOneTable As New List(Of Integer)

    ''' <summary>
    ''' Excel export buffer state. ExcelRow counts the rows buffered since the last flush, and
    ''' DBExcelArray holds them as (column, row) with one-based indexes. DBExcelFieldName maps
    ''' columns 1 to DBnfield to field names, and ExcelExportRowOffset counts the rows already
    ''' handed to EndOfRecordForExcel.
    ''' </summary>
    Public ExcelRow As Integer
    Public ExcelCol As Integer
    Public NumExcelCols As Integer
    Public DBExcelArray(,) As Object
    Public ExcelExportRowOffset As Integer
    Public DBExcelFieldName() As String
    Public DBExcelFieldUnitsTypeIsText() As Boolean
    Public DBPointer() As Integer
    Public DBnfield As Integer
    Public DBXRecords As Integer

    ''' <summary>
    ''' The number of rows buffered in DBExcelArray before EndOfRecord flushes them; the constructor
    ''' sets it to 100, and StartOfRecord sizes the buffer from it.
    ''' </summary>
    Public ExcelMaxExportedRowsAtATime As Integer

#Region " Class Definitions "

    ''' <summary>
    ''' Satisfies ICloneable by forwarding to the typed Clone that each concrete table supplies.
    ''' </summary>
    Private Function ICloneable_Clone() As Object Implements ICloneable.Clone
        Return Clone()
    End Function

    Public MustOverride Function Clone() As cTableBase

    ''' <summary>
    ''' Default construction runs the full Initialize, so DefineTable has registered the fields
    ''' before the validations run.
    ''' </summary>
    Sub New()
        Me.New(True)
    End Sub

    ''' <summary>
    ''' VB runs the base constructor before a derived class's field initializers and constructor
    ''' body. DefineTable and the MustOverride properties such as TableKey, DefaultTableName and
    ''' ImportType are therefore called here on a partly built instance and must not depend on state
    ''' the derived constructor assigns. Passing False skips DefineTable and leaves m_Fields empty,
    ''' but the validations still run.
    ''' </summary>
    Sub New(DoInitialize As Boolean)

        If DoInitialize Then
            Call Initialize()
        End If

        ' Each validation throws on failure, so a table with a bad key never reaches the name and
        ' import-flag checks.
        Call ValidateTableKey()
        Call ValidateDefaultTableName()
        Call ValidateDefaultExcelName()
        Call ValidateImportableFlags()

        ExcelMaxExportedRowsAtATime = 100

    End Sub

    ''' <summary>
    ''' Passing Nothing forces the path that clears the previous names and runs DefineTable.
    ''' </summary>
    Sub Initialize()
        Call InitializeMeFrom(Nothing)
    End Sub

    ''' <summary>
    ''' Copies the previous names and the field list from value; passing Nothing behaves like
    ''' Initialize.
    ''' </summary>
    Sub InitializeFrom(value As cTableBase)
        Call InitializeMeFrom(value)
    End Sub

    ''' <summary>
    ''' With a cTableBase source, the previous default names are cloned, the fields are copied by
    ''' reference, and DefineTable is not run. With Nothing, the previous name list is cleared and
    ''' DefineTable repopulates the table unless the global DBSkipDefineTableMethod is set. m_Fields
    ''' is not cleared on that path, so calling Initialize again on a defined table leaves the
    ''' existing fields in place, and re-adding a key throws in AddFieldToTable.
    ''' </summary>
    Protected Overridable Sub InitializeMeFrom(value As cTableBase)

        Dim InitializeFlag = True

        'copy everything in value if value
        'is not during initialization
        If Not value Is Nothing Then
            Dim v = TryCast(value, cTableBase)
            If Not v Is Nothing Then
                InitializeFlag = False
                m_PreviousDefaultNameList.Clear()
                For Each previousItem In v.m_PreviousDefaultNameList
                    m_PreviousDefaultNameList.Add(previousItem.Clone())
                Next previousItem
                m_Fields.Clear()
                For Each myField In v.m_Fields
                    m_Fields.Add(myField)
                Next myField
            End If
        End If

        If InitializeFlag Then
            m_PreviousDefaultNameList.Clear()
            If Not DBSkipDefineTableMethod Then
                Call DefineTable()
            End If
        End If

    End Sub

    ''' <summary>
    ''' Looks up the display name in the shared DBFullTableList under TableKey, returning the
    ''' default name until that registry exists and holds this table. The setter does nothing when
    ''' the table is not registered or when TableNameIsValid rejects the value, and in that case
    ''' TableNameIsValid shows its message box.
    ''' </summary>
    Public Property TableName As String
        Get
            If (DBFullTableList Is Nothing) OrElse
              (Not DBFullTableList.ContainsKey(TableKey)) Then
                Return DefaultTableName
            Else
                Return DBFullTableList.Item(TableKey).tname
            End If
        End Get
        Set(value As String)
            If (DBFullTableList IsNot Nothing) AndAlso
             DBFullTableList.ContainsKey(TableKey) Then
                Dim errorMessage As String = ""
                If TableNameIsValid(value, True, errorMessage) Then
                    ' The entry is read as a clone, changed, and written back whole, so the
                    ' registry changes only at the final assignment.
                    Dim myDBTable As S_DBTable = DBFullTableList.Item(TableKey).Clone
                    ' A value equal to the default under StrCompX stores the default's own
                    ' spelling and clears the user flag, so the table goes back to following its
                    ' default name instead of holding a user name.
                    If StrCompX(value, DefaultTableName) Then
                        myDBTable.tname = DefaultTableName
                        myDBTable.IsUserTableName = False
                    Else
                        myDBTable.tname = value
                        myDBTable.IsUserTableName = True
                    End If
                    DBFullTableList.Item(TableKey) = myDBTable.Clone
                End If
            End If
        End Set
    End Property

    ''' <summary>
    ''' Uses the same lookup and write-back as TableName, applied to the Excel sheet name and
    ''' validated with ExcelNameIsValid.
    ''' </summary>
    Public Property ExcelName As String
        Get
            If (DBFullTableList Is Nothing) OrElse
             (Not DBFullTableList.ContainsKey(TableKey)) Then
                Return DefaultExcelName
            Else
                Return DBFullTableList.Item(TableKey).ExcelName
            End If
        End Get
        Set(value As String)
            If (DBFullTableList IsNot Nothing) AndAlso
             (DBFullTableList.ContainsKey(TableKey)) Then
                Dim errorMessage As String = ""
                If ExcelNameIsValid(value, True, errorMessage) Then
                    Dim myDBTable As S_DBTable = DBFullTableList.Item(TableKey).Clone
                    If StrCompX(value, DefaultExcelName) Then
                        myDBTable.ExcelName = DefaultExcelName
                        myDBTable.IsUserExcelName = False
                    Else
                        myDBTable.ExcelName = value
                        myDBTable.IsUserExcelName = True
                    End If
                    DBFullTableList.Item(TableKey) = myDBTable.Clone
                End If
            End If
        End Set
    End Property

    ''' <summary>
    ''' Returns False whenever the registry has no entry, which matches TableName falling back to
    ''' the default.
    ''' </summary>
    Public ReadOnly Property IsUserTableName As Boolean
        Get
            If (DBFullTableList Is Nothing) OrElse
             (Not DBFullTableList.ContainsKey(TableKey)) Then
                Return False
            Else
                Return DBFullTableList.Item(TableKey).IsUserTableName
            End If
        End Get
    End Property

    ''' <summary>
    ''' The import levels are nested (importable, then interactive, then interactive while the model
    ''' is locked), and each of these properties derives from ImportType alone.
    ''' </summary>
    Public ReadOnly Property IsTableImportable As Boolean
        Get
            Return (ImportType <> eImportType.NotImportable)
        End Get
    End Property

    Public ReadOnly Property IsTableInteractivelyImportable As Boolean
        Get
            Return ((ImportType = eImportType.ImportablePlusInteractive) OrElse
                   (ImportType = eImportType.ImportablePlusInteractivePlusLockedModel))
        End Get
    End Property

    Public ReadOnly Property IsTableInteractivelyImportableWhenModelIsLocked As Boolean
        Get
            Return (ImportType = eImportType.ImportablePlusInteractivePlusLockedModel)
        End Get
    End Property

    Public Enum eExternalImportReturnValue
        OK = 0
        NextRecord = 1
        AbortRead = 2
    End Enum

    Public Enum eImportType
        NotImportable
        Importable
        ImportablePlusInteractive
        ImportablePlusInteractivePlusLockedModel
    End Enum

    ''' <summary>
    ''' Builds a new list of cloned fields on every call, so callers cannot change the table's own
    ''' fields through it, and each call costs a full copy.
    ''' </summary>
    Public ReadOnly Property Fields As List(Of cField)
        Get
            Fields = New List(Of cField)
            For Each myField In m_Fields
                Fields.Add(myField.Clone())
            Next myField
        End Get
    End Property

    ''' <summary>
    ''' Derived tables override this to report support; the base returns False.
    ''' </summary>
    Protected Overridable Function CanFillTableFromModelThreaded() As Boolean
        Return False
    End Function

    Public MustOverride Sub DefineTable()

    Public MustOverride Sub FillTable(ByVal exportType As Integer)

    Public MustOverride Sub ImportTable()

    ''' <summary>
    ''' Enforces the key rules before the name checks rely on TableKey: a length from 1 to 64 and
    ''' none of the characters ! [ ] ' or period. All violations are collected into one cException
    ''' message; for example, key "A.B!" reports length 4 and lists "!  .".
    ''' </summary>
    Private Sub ValidateTableKey()

        Dim IsValid As Boolean = True
        Dim InvalidCharsList As New List(Of String)

        'table key must be non-zero length and 64 or fewer characters
        If TableKey.Length = 0 Then IsValid = False
        If TableKey.Length > 64 Then IsValid = False

        'table key must not include any of the following characters: ![]'.
        Dim badChar As String
        ' Each pass tests one forbidden character, so each one found is recorded once, in the
        ' order ! [ ] ' period.
        For k = 1 To 5
            Select Case k
                Case 1 : badChar = "!"
                Case 2 : badChar = "["
                Case 3 : badChar = "]"
                Case 4 : badChar = "'"
                Case 5 : badChar = "."
            End Select
            If TableKey.Contains(badChar) Then
                IsValid = False
                InvalidCharsList.Add(badChar)
            End If
        Next k

        If Not IsValid Then
            Dim errorMessage As New System.Text.StringBuilder
            errorMessage.Append("Illegal table key detected" & ":")
            errorMessage.Append(Space(2))
            errorMessage.Append(TableKey)
            errorMessage.Append(vbLf)
            errorMessage.Append(vbLf)
            errorMessage.Append("Table key must be between 1 and 64 characters in length.")
            errorMessage.Append(vbLf)
            errorMessage.Append("Table key can not contain the following characters:  !  [  ]  '  or .")
            errorMessage.Append(vbLf)
            errorMessage.Append(vbLf)
            errorMessage.Append("Specified table key length" & ":")
            errorMessage.Append(Space(2))
            errorMessage.Append(CStr(TableKey.Length))
            If InvalidCharsList.Count > 0 Then
                errorMessage.Append(vbLf)
                errorMessage.Append("Illegal characters included in table name" & ":")
                errorMessage.Append(Space(2))
                Dim k As Integer
                For k = 0 To InvalidCharsList.Count - 1
                    errorMessage.Append(InvalidCharsList(k))
                    If k < (InvalidCharsList.Count - 1) Then
                        errorMessage.Append(Space(2))
                    End If
                Next
            End If
            errorMessage.Append(vbLf)
            Throw New cException(errorMessage.ToString)
        End If

        Return

    End Sub

    ''' <summary>
    ''' Default names are checked with messages off, so a bad default shows up only as the thrown
    ''' cException text, which includes a clash with another registered table's current name.
    ''' </summary>
    Private Sub ValidateDefaultTableName()
        Dim errorMessage As String = ""
        If Not TableNameIsValid(DefaultTableName, False, errorMessage) Then
            Throw New cException(errorMessage)
        End If
    End Sub

    Private Sub ValidateDefaultExcelName()
        Dim errorMessage As String = ""
        If Not ExcelNameIsValid(DefaultExcelName, False, errorMessage) Then
            Throw New cException(errorMessage)
        End If
    End Sub

    ''' <summary>
    ''' Rejects combinations where a lower import level is missing. Importable tables must be input
    ''' or design-definition-data tables, and each interactive level requires the levels below it.
    ''' </summary>
    Private Sub ValidateImportableFlags()
        Dim IsValid As Boolean = True
        If IsTableImportable AndAlso
           (TableType <> DBTableType.DBTABLETYPE_INPUT) AndAlso
           (TableType <> DBTableType.DBTABLETYPE_DESIGN_DEFINITION_DATA) Then
            IsValid = False
        End If
        If IsTableInteractivelyImportable AndAlso Not IsTableImportable Then
            IsValid = False
        End If
        If IsTableInteractivelyImportableWhenModelIsLocked AndAlso Not IsTableInteractivelyImportable Then
            IsValid = False
        End If
        If Not IsValid Then
            Dim errorMessage As New System.Text.StringBuilder
            errorMessage.Append("Illegal importable flag for table key" & Space(1) & TableKey)
            errorMessage.Append(vbLf)
            errorMessage.Append(vbLf)
            errorMessage.Append("IsImportable property can only be True when the TableType property is either DBTABLETYPE_INPUT or DBTABLETYPE_DESIGN_ASSIGNMENT.")
            errorMessage.Append(vbLf)
            errorMessage.Append(vbLf)
            errorMessage.Append("IsTableInteractivelyImportable property can only be True when the IsImportable property is True.")
            errorMessage.Append(vbLf)
            errorMessage.Append(vbLf)
            errorMessage.Append("IsTableImportableWhenModelIsLocked property can only be True when the IsTableInteractivelyImportable property is True.")
            errorMessage.Append(vbLf)
            Throw New cException(errorMessage.ToString)
        End If
    End Sub

    ''' <summary>
    ''' Checks run in a fixed order and stop at the first failure: an empty name, more than 64
    ''' characters, a forbidden character, and then a clash with another table's current name.
    ''' errorMessage is reset first and then holds the failing reason, and a message box appears
    ''' only when showMessages is True.
    ''' </summary>
    Public Function TableNameIsValid(tableName As String, showMessages As Boolean, Optional ByRef errorMessage As String = "") As Boolean

        errorMessage = ""

        'table name must be defined
        If (tableName.Length = 0) Then
            errorMessage = "Table name must be defined!"
            If showMessages Then
                cPgmMsgBox.Display(errorMessage, MsgBoxStyle.Exclamation, "", False)
            End If
            Return False
        End If

        'table name must be 64 or fewer characters
        If (tableName.Length > 64) Then
            errorMessage = "Table name must be 64 characters or less:" & Space(2) & tableName
            If showMessages Then
                cPgmMsgBox.Display(errorMessage, MsgBoxStyle.Exclamation, "", False)
            End If
            Return False
        End If

        'table name must not contain any illegal characters
        If tableName.Contains("!") OrElse
           tableName.Contains("[") OrElse
           tableName.Contains("]") OrElse
           tableName.Contains("'") OrElse
           tableName.Contains(".") Then
            errorMessage = "Table name can not contain the following characters:  !  [  ]  ' or ." &
                vbLf & vbLf & tableName
            If showMessages Then
                cPgmMsgBox.Display(errorMessage, MsgBoxStyle.Exclamation, "", False)
            End If
            Return False
        End If

        'check for any duplicates
        For Each kvp As KeyValuePair(Of String, S_DBTable) In DBFullTableList
            If Not StrCompX(kvp.Key, Me.TableKey) Then
                If StrCompX(kvp.Value.tname, tableName) Then
                    errorMessage = "Duplicate table name:" & Space(2) & tableName
                    If showMessages Then
                        cPgmMsgBox.Display(errorMessage, MsgBoxStyle.Exclamation, "", False)
                    End If
                    Return False
                End If
            End If
        Next

        'everything checks out?
        Return True

    End Function

    ''' <summary>
    ''' Checks only that the name is non-empty and not a duplicate within this table. The field
    ''' whose key equals fieldKey is skipped, so a field may keep its own name.
    ''' </summary>
    Public Function FieldNameIsValid(fieldKey As String,
                                     fieldName As String,
                                     showMessages As Boolean,
                                     Optional ByRef errorMessage As String = "") As Boolean


        errorMessage = ""

        'field name must be defined
        If (fieldName.Length = 0) Then
            errorMessage = "Field name must be defined!"
            If showMessages Then
                cPgmMsgBox.Display(errorMessage, MsgBoxStyle.Exclamation, "", False)
            End If
            Return False
        End If

        'check for any duplicates
        For Each myField As cField In m_Fields
            If Not StrCompX(myField.Key, fieldKey) Then
                If (StrCompX(myField.Name, fieldName)) Then
                    If showMessages Then
                        cPgmMsgBox.Display("Duplicate field name:" & Space(2) & fieldName, MsgBoxStyle.Exclamation, "", False)
                    End If
                    Return False
                End If
            End If
        Next

        'everything checks out?
        Return True

    End Function

    ''' <summary>
    ''' Uses the same order as TableNameIsValid but with Excel's limits: at most 31 characters and
    ''' none of : \ / ? [ ] or '. Duplicates are checked against the ExcelName of every other
    ''' registered table.
    ''' </summary>
    Public Function ExcelNameIsValid(excelName As String, showMessages As Boolean, Optional ByRef errorMessage As String = "") As Boolean

        errorMessage = ""

        'excel name must be defined
        If (excelName.Length = 0) Then
            errorMessage = "Excel name must be defined!"
            If showMessages Then
                cPgmMsgBox.Display(errorMessage, MsgBoxStyle.Exclamation, "", False)
            End If
            Return False
        End If

        'excel name must be 31 or fewer characters
        If (excelName.Length > 31) Then
            errorMessage = "Excel name must be 31 characters or less:" & Space(2) & excelName
            If showMessages Then
                cPgmMsgBox.Display(errorMessage, MsgBoxStyle.Exclamation, "", False)
            End If
            Return False
        End If

        'excel name must not contain any illegal characters
        If excelName.Contains(":") OrElse
           excelName.Contains("\") OrElse
           excelName.Contains("/") OrElse
           excelName.Contains("?") OrElse
           excelName.Contains("[") OrElse
           excelName.Contains("]") OrElse
           excelName.Contains("'") Then
            errorMessage = "Table name can not contain the following characters:  :  \  /  ?  [  ] or '" &
                vbLf & vbLf & excelName
            If showMessages Then
                cPgmMsgBox.Display(errorMessage, MsgBoxStyle.Exclamation, "", False)
            End If
            Return False
        End If

        'check for any duplicates
        For Each kvp As KeyValuePair(Of String, S_DBTable) In DBFullTableList
            If Not StrCompX(kvp.Key, Me.TableKey) Then
                If StrCompX(kvp.Value.ExcelName, excelName) Then
                    errorMessage = "Duplicate Excel name:" & Space(2) & excelName
                    If showMessages Then
                        cPgmMsgBox.Display(errorMessage, MsgBoxStyle.Exclamation, "", False)
                    End If
                    Return False
                End If
            End If
        Next

        'everything checks out?
        Return True

    End Function

    Public MustOverride ReadOnly Property TableVersion As Integer

    Public MustOverride ReadOnly Property TableKey As String

    Public MustOverride ReadOnly Property TableId As Guid

    Public MustOverride ReadOnly Property DefaultExcelName As String

    Public MustOverride ReadOnly Property DefaultTableName As String

    Public MustOverride ReadOnly Property ApplicablePrograms As List(Of String)

    Public MustOverride ReadOnly Property IsUserTableAndFieldNamesAllowed As Boolean

    Public MustOverride ReadOnly Property TableType As modDBExposed.DBTableType

    Public MustOverride ReadOnly Property TableTreeNode() As cTableTreeNode.eTreeNode

    Public MustOverride ReadOnly Property ImportType As eImportType

    Public MustOverride ReadOnly Property PreviousDefaultTableNameList() As List(Of S_PreviousDefaultTableName)

    Public MustOverride ReadOnly Property PreviousDefaultFieldNameList() As List(Of S_PreviousDefaultFieldName)

    Public MustOverride ReadOnly Property DesignCode As String

    Public MustOverride ReadOnly Property IsTableDataAvailable As Boolean

#End Region

#Region " Subroutines and Functions "

#Region " Define the table and field attributes "

    ''' <summary>
    ''' Nothing or empty names are silently ignored. A reversed range is swapped, so (5.0, 3.0) is
    ''' stored as first 3.0 and last 5.0. A name already present under StrCompX throws cException,
    ''' so DefineTable must list each old name once.
    ''' </summary>
    Public Sub AddToPreviousDefaultTableNameList(oldTableName As String,
                                           firstVersionUsed As Double,
                                           lastVersionUsed As Double)
        If (oldTableName Is Nothing) OrElse (oldTableName = "") Then Exit Sub
        Dim firstV As Double
        Dim lastV As Double
        If lastVersionUsed >= firstVersionUsed Then
            firstV = firstVersionUsed
            lastV = lastVersionUsed
        Else
            firstV = lastVersionUsed
            lastV = firstVersionUsed
        End If
        For Each previousItem In m_PreviousDefaultNameList
            If StrCompX(previousItem.OldName, oldTableName) Then
                Dim errorMessage As String = String.Format("{0} is a duplicate previous default table name", oldTableName)
                Throw New cException(errorMessage)
            End If
        Next previousItem
        Dim myPreviousItem As S_PreviousDefaultTableName = Nothing
        myPreviousItem.OldName = oldTableName
        myPreviousItem.FirstVersionUsed = firstV
        myPreviousItem.LastVersionUsed = lastV
        m_PreviousDefaultNameList.Add(myPreviousItem)
    End Sub

    ''' <summary>
    ''' Builds the field with this table's key and rejects it if its key or default name matches an
    ''' existing field under StrCompX. The new field is then numbered one past the current count, so
    ''' the first field gets 1 and the third gets 3. DBInSet and EndOfRecord rely on this numbering
    ''' to index the text array and on m_Fields(FieldNumber - 1) to find the field again.
    ''' </summary>
    Public Sub AddFieldToTable(key As String,
                                defaultName As String,
                                description As String,
                                isRepeatedAtTableBreaks As Boolean,
                                isImportable As Boolean,
                                unitsType As ZENLELIX.ZenvoTia.cDisplayUnit.eType,
                                blinkFlag As Integer,
                                specialEffect As cField.eSpecialEffect,
                                interactiveDatabaseComboBoxList As List(Of String))

        Dim myField As New cField(TableKey, key, defaultName, description, isRepeatedAtTableBreaks, isImportable, unitsType, blinkFlag, specialEffect, interactiveDatabaseComboBoxList)

        For Each checkField As cField In m_Fields
            Dim errorMessage As String
            If StrCompX(checkField.Key, myField.Key) Then
                errorMessage = "Duplicate field key:" & Space(2) & myField.Key
                Throw New cException(errorMessage)
            End If
            If StrCompX(checkField.DefaultName, myField.DefaultName) Then
                errorMessage = "Duplicate field default name:" & Space(2) & myField.DefaultName
                Throw New cException(errorMessage)
            End If
        Next

        myField.FieldNumber = m_Fields.Count + 1
        m_Fields.Add(myField)

    End Sub

    ''' <summary>
    ''' Appends the enum's descriptions in the order returned, without clearing the list first.
    ''' </summary>
    Public Sub FillComboBoxListFromEnum(myEnumType As Type,
                                        myInteractiveDatabaseComboBoxList As List(Of String))
        Dim descriptions() As String = ZENLELIX.ZenvoTia.cEnumTypeConverter.GetEnumDescriptionList(myEnumType)
        For k = 0 To descriptions.Length - 1
            myInteractiveDatabaseComboBoxList.Add(descriptions(k))
        Next
    End Sub

    ''' <summary>
    ''' Joins the descriptions with a comma and a space, so descriptions A, B, C give "A, B, C", and
    ''' an enum with no descriptions gives an empty string.
    ''' </summary>
    Public Function GetDescriptionStringFromEnum(myEnumType As Type) As String
        Dim value As New System.Text.StringBuilder
        Dim descriptions() As String = ZENLELIX.ZenvoTia.cEnumTypeConverter.GetEnumDescriptionList(myEnumType)
        For k = 0 To descriptions.Length - 1
            If k > 0 Then
                value.Append(",")
                value.Append(Space(1))
            End If
            value.Append(descriptions(k))
        Next
        Return value.ToString
    End Function

    ''' <summary>
    ''' True only when value matches the Yes description of eYesNo under StrCompX; other text counts
    ''' as neither yes nor no for this pair of functions.
    ''' </summary>
    Public Function DBYesNoIsYes(value As String) As Boolean
        Dim YesNoNoDescription As String = ZENLELIX.ZenvoTia.cEnumTypeConverter.GetEnumDescription(ZENLELIX.ZenvoTia.cYesNoTypeConverter.eYesNo.No, False)
        Dim YesNoYesDescription As String = ZENLELIX.ZenvoTia.cEnumTypeConverter.GetEnumDescription(ZENLELIX.ZenvoTia.cYesNoTypeConverter.eYesNo.Yes, False)
        Return StrCompX(value, YesNoYesDescription)
    End Function

    Public Function DBYesNoIsNo(value As String) As Boolean
        Dim YesNoNoDescription As String = ZENLELIX.ZenvoTia.cEnumTypeConverter.GetEnumDescription(ZENLELIX.ZenvoTia.cYesNoTypeConverter.eYesNo.No, False)
        Return StrCompX(value, YesNoNoDescription)
    End Function


    ''' <summary>
    ''' Maps the listed color numbers to names, and any other number, including negatives, comes
    ''' back as its decimal text, so 12345 gives "12345". Each name returned matches a case of
    ''' GetColorNumber once trimmed and upper-cased, so the number can be read back.
    ''' </summary>
    Public Function GetColorName(ByRef colornum As Integer) As String

        GetColorName = CStr(colornum)
        Select Case colornum
            Case 0 : GetColorName = "Black"
            Case 255 : GetColorName = "Red"
            Case 33023 : GetColorName = "Orange"
            Case 65535 : GetColorName = "Yellow"
            Case 65280 : GetColorName = "Green"
            Case 16776960 : GetColorName = "Cyan"
            Case 16711680 : GetColorName = "Blue"
            Case 16711935 : GetColorName = "Magenta"
            Case 16777215 : GetColorName = "White"
            Case 128 : GetColorName = "DarkRed"
            Case 32896 : GetColorName = "DarkYellow"
            Case 32768 : GetColorName = "DarkGreen"
            Case 8421376 : GetColorName = "DarkCyan"
            Case 8388608 : GetColorName = "DarkBlue"
            Case 8388736 : GetColorName = "DarkMagenta"
            Case 8421504 : GetColorName = "Gray8Dark"
            Case 9474192 : GetColorName = "Gray7"
            Case 10526880 : GetColorName = "Gray6"
            Case 11579568 : GetColorName = "Gray5"
            Case 12632256 : GetColorName = "Gray4"
            Case 13684944 : GetColorName = "Gray3"
            Case 14737632 : GetColorName = "Gray2"
            Case 15790320 : GetColorName = "Gray1Light"
        End Select

    End Function
    ''' <summary>
    ''' Accepts a number or a name. Numeric text is used directly when it is not negative, so "255"
    ''' gives 255 and "-5" gives 0, and CInt rounds, so "3.7" gives 4. The name Select then
    ''' overrides only on a listed name, which numeric text never matches. Names are trimmed and
    ''' upper-cased, and both spaced and joined forms are accepted; an unknown name gives 0, the
    ''' same as black.
    ''' </summary>
    Public Function GetColorNumber(ByRef colorname As String) As Integer

        Dim num As Integer

        GetColorNumber = 0

        '2023a Updates
        '-Allows color value export as number, rather than colour name
        num = 0
        If IsNumeric(colorname) Then
            num = CInt(colorname)
            If num >= 0 Then
                'Value is directly a color value, not a string
                GetColorNumber = num
            End If
        End If

        'Value is color name
        Select Case Trim(UCASEX(colorname, True))
            Case "BLACK" : GetColorNumber = 0
            Case "RED" : GetColorNumber = 255
            Case "ORANGE" : GetColorNumber = 33023
            Case "YELLOW" : GetColorNumber = 65535
            Case "GREEN" : GetColorNumber = 65280
            Case "CYAN" : GetColorNumber = 16776960
            Case "BLUE" : GetColorNumber = 16711680
            Case "MAGENTA" : GetColorNumber = 16711935
            Case "WHITE" : GetColorNumber = 16777215
            Case "DARK RED", "DARKRED" : GetColorNumber = 128
            Case "DARK YELLOW", "DARKYELLOW" : GetColorNumber = 32896
            Case "DARK GREEN", "DARKGREEN" : GetColorNumber = 32768
            Case "DARK CYAN", "DARKCYAN" : GetColorNumber = 8421376
            Case "DARK BLUE", "DARKBLUE" : GetColorNumber = 8388608
            Case "DARK MAGENTA", "DARKMAGENTA" : GetColorNumber = 8388736
            Case "GRAY8DARK", "GRAY8", "GRAY8 (DARK)" : GetColorNumber = 8421504
            Case "GRAY7" : GetColorNumber = 9474192
            Case "GRAY6" : GetColorNumber = 10526880
            Case "GRAY5" : GetColorNumber = 11579568
            Case "GRAY4" : GetColorNumber = 12632256
            Case "GRAY3" : GetColorNumber = 13684944
            Case "GRAY2" : GetColorNumber = 14737632
            Case "GRAY1LIGHT", "GRAY1", "GRAY1 (LIGHT)" : GetColorNumber = 15790320
        End Select

    End Function

    ''' <summary>
    ''' Prepares one record. For Excel database export it advances ExcelRow, resets ExcelCol to 1,
    ''' and allocates DBExcelArray only on the first row after a flush, so rows accumulate until
    ''' EndOfRecord flushes them. The text, interface, API and units paths allocate a fresh (2,
    ''' field count) text array. The report-only types change nothing.
    ''' </summary>
    Public Sub StartOfRecord(ByVal exportType As Integer,
                             Optional ByRef TextDataIn As String(,) = Nothing)

        Select Case exportType
            Case exportText_Rpt_MT, exportExcel_Rpt
                'do nothing

            Case exportExcel_DB

                ExcelRow = ExcelRow + 1
                ExcelCol = 1
                If ExcelRow = 1 Then
                    ' ReDim gives upper bounds, so columns 0 to NumExcelCols and rows 0 to
                    ' ExcelMaxExportedRowsAtATime exist and one-based indexes fit; with the
                    ' default of 100, rows 1 to 100 are buffered.
                    ReDim DBExcelArray(NumExcelCols, ExcelMaxExportedRowsAtATime)
                End If

                ' Reallocates either the caller's array through ByRef or m_TextData. DBInSet and
                ' EndOfRecord make the same choice, so the same TextDataIn, or Nothing, must be
                ' passed to all three for one record.
                If (TextDataIn Is Nothing) Then
                    ReDim m_TextData(2, m_Fields.Count)
                Else
                    ReDim TextDataIn(2, m_Fields.Count)
                End If

            Case exportText_Rpt_Units, exportText_DB, exportInterface, exportAPI

                If (TextDataIn Is Nothing) Then
                    ReDim m_TextData(2, m_Fields.Count)
                Else
                    ReDim TextDataIn(2, m_Fields.Count)
                End If

        End Select

    End Sub

    ''' <summary>
    ''' Finishes one record according to exportType. Excel database export merges the text array
    ''' into the buffer and flushes a full buffer. Text database export writes one name=value line,
    ''' wrapped as needed. The interface path hands the array to dbDataTable, and the units-report
    ''' and API paths write one XML element holding every non-empty field that was set.
    ''' </summary>
    Public Sub EndOfRecord(ByVal exportType As Integer,
                           tableName As String,
                           Optional ByRef TextDataIn As String(,) = Nothing)

        Dim XX As Integer
        Dim row As Integer
        Dim k As Integer
        Dim maxLineLength As Integer
        Dim TmpTXT As String
        Dim TmpChar As String
        Dim RecArray(,) As Object
        Dim lastExportedAttribue As Integer
        Dim FieldName As String

        Dim usingInputArray As Boolean = TextDataIn IsNot Nothing
        Dim usingArray As String(,) = If((TextDataIn Is Nothing), m_TextData, TextDataIn)

        Select Case exportType
            Case exportText_Rpt_MT 'text export for model template for reporting
                'do nothing

            Case exportExcel_Rpt
                'do nothing

            Case exportExcel_DB
                If usingInputArray Then
                    ' The text array is indexed by field number. Each field set takes the column
                    ' that carries its name, as in DBInSet, unless DBInSet has already stored its
                    ' value there.
                    For k = 1 To m_Fields.Count
                        If StrCompX(usingArray(1, k), "Yes", CompareMethod.Text) = 0 Then
                            For XX = 1 To DBnfield
                                If StrCompX(m_Fields(k - 1).Name, DBExcelFieldName(XX)) AndAlso DBExcelArray(XX, ExcelRow) Is Nothing Then
                                    DBExcelArray(XX, ExcelRow) = usingArray(2, k)
                                End If
                            Next XX
                        End If
                    Next k
                End If

                'export as much of the ExcelArray as Excel will allow
                If ExcelRow >= ExcelMaxExportedRowsAtATime And
                    NumExcelCols > 0 AndAlso ExcelExportRowOffset < MaxExcelRows Then


                    ' The row count is the rows already exported, plus the buffered rows, plus
                    ' three. When that exceeds MaxExcelRows, it is clamped, the table is recorded
                    ' as truncated, and ExcelRow is cut so the flush fits. For example, with an
                    ' offset of 900, 100 buffered rows and a limit of 1000, 1003 is clamped to
                    ' 1000 and ExcelRow becomes 97.
                    DBXRecords = ExcelExportRowOffset + ExcelRow + 3
                    If DBXRecords > MaxExcelRows Then
                        DBXRecords = MaxExcelRows
                        DBTruncatedTable.Add(tableName)
                        DBTableWasTruncated = True
                        ExcelRow = DBXRecords - ExcelExportRowOffset - 3
                    End If

                    ' Transposes the one-based (column, row) buffer into the zero-based (row,
                    ' column) array passed to EndOfRecordForExcel, so DBExcelArray(3, 1) becomes
                    ' RecArray(0, 2).
                    ReDim RecArray(ExcelRow - 1, NumExcelCols - 1)
                    For row = 1 To ExcelRow
                        For k = 1 To NumExcelCols
                            RecArray((row - 1), (k - 1)) = DBExcelArray(k, row)
                        Next k
                    Next row

                    ' After the hand-off, ExcelRow returns to 0 so the next StartOfRecord
                    ' reallocates DBExcelArray, and the offset grows by the full batch size rather
                    ' than by the rows actually written.
                    EndOfRecordForExcel(ExcelExportRowOffset, ExcelRow, NumExcelCols, RecArray)

                    'Assign to object array for InitExcelTable
                    ReDim RecArray(0, 0)

                    'Ready to start filling into Excel array again
                    ExcelRow = 0
                    ExcelExportRowOffset += Me.ExcelMaxExportedRowsAtATime
                End If

            Case exportText_DB
                '       determine last attribute exported
                For XX = m_Fields.Count To 1 Step -1
                    ' Finding the last set field first lets the wrap test below avoid ending the
                    ' record with a continuation marker after its final value.
                    If StrCompX(usingArray(1, XX), "Yes", CompareMethod.Text) = 0 Then
                        lastExportedAttribue = XX
                        Exit For
                    End If
                Next XX

                '       put data into local string then print it to the local file
                TmpTXT = ""
                For XX = 1 To m_Fields.Count
                    If StrCompX(usingArray(1, XX), "Yes", CompareMethod.Text) = 0 Then
                        TmpChar = usingArray(2, XX)
                        If TmpChar <> "" Then
                            FieldName = m_Fields(XX - 1).Name

                            '2014 Add feature
                            '-test on TmpChar before, then '"' is added (TmpChar = '"' & TmpChar & '"')
                            '-allows text string to contain ''" '" \"
                            If FieldName.Contains(" ") Then
                                ' Quoting marks where a spaced name ends, so Load Pattern is
                                ' written as "Load Pattern" before the equals sign.
                                FieldName = """" & FieldName & """"
                            End If

                            '2014 Add feature
                            '-allows text string to contain ''" '" \"
                            If ParseCharsInString(TmpChar) Then
                                'contains " or '
                                TmpChar = space(3) & FieldName & "=" & """" & TmpChar & """"
                            Else
                                'does not contains " or '
                                TmpChar = space(3) & FieldName & "=" & TmpChar
                            End If

                            ' The callback fills maxLineLength with the longest line allowed in the
                            ' text file.
                            Call CallBackDefinitions.GetTextFileMaxCharacters.Invoke(maxLineLength)

                            ' When adding the next pair would pass the line limit and more set
                            ' fields follow, the current line is printed with " _" and the next
                            ' line starts with five spaces. Each pair starts with three spaces, as
                            ' in "   Joint=1", and a single pair longer than the limit is still
                            ' written whole.
                            If Len(TmpTXT & TmpChar) > maxLineLength And XX < lastExportedAttribue Then
                                Call DBPrint(TmpTXT & " _")
                                TmpTXT = Space(5)
                                TextExportDataWritten = True
                            End If

                            TmpTXT = TmpTXT & TmpChar

                        End If
                    End If
                Next XX

                ' A record with no non-empty set fields prints nothing and leaves
                ' TextExportDataWritten as it was.
                If Trim(TmpTXT) <> "" Then
                    Call DBPrint(TmpTXT)

                    TextExportDataWritten = True
                End If

                ReDim usingArray(0, 0)

            ' The interface path passes the whole array, flags and values, and leaves the
            ' conversion to dbDataTable.FillRecord.
            Case exportInterface
                dbDataTable.TextData = usingArray
                dbDataTable.FillRecord()

            Case exportText_Rpt_Units, exportAPI
                'write to tmp xml database file

                'begin DB table
                DBTmpXMLTableDataWriter.WriteLine(Space(2) & "<" & DBXMLSpecialTableName & ">")

                'fields
                For XX = 1 To m_Fields.Count
                    If StrCompX(usingArray(1, XX), "Yes", CompareMethod.Text) = 0 Then
                        'Exclude "Yes (Import)" entries
                        TmpChar = usingArray(2, XX)    'Field value
                        If TmpChar <> "" Then
                            'HTMLENCODE
                            TmpChar = System.Net.WebUtility.HtmlEncode(TmpChar)
                            ' The value is HTML-encoded first, so characters such as < and &
                            ' cannot break the XML element written for the field.
                            WriteXMLTableDataLine(DBTmpXMLTableDataWriter, m_Fields(XX - 1).Name, TmpChar, m_Fields(XX - 1).UnitsType)
                        End If
                    End If
                Next XX

                'end DB table
                DBTmpXMLTableDataWriter.WriteLine(Space(2) & "</" & DBXMLSpecialTableName & ">")

                'release string array memory
                ReDim usingArray(0, 0)

        End Select

    End Sub

    ''' <summary>
    ''' Returns the current display name for a key matched with StrCompX, and throws cException for
    ''' an unknown key instead of returning an empty name.
    ''' </summary>
    Public Function GetFieldName(fieldKey As String) As String

        For Each myField In m_Fields
            If StrCompX(myField.Key, fieldKey) Then
                Return myField.Name
            End If
        Next

        Throw New cException(cException.eType.Code, "Field key not found!")

    End Function

    ''' <summary>
    ''' Stores one field value for the current record. When DBThisSaveIsForImport is set, fields
    ''' that are not importable are dropped. Every database-style export type writes "Yes" and the
    ''' formatted value into the field's FieldNumber column, and Excel database export also places a
    ''' typed value in the buffer.
    ''' </summary>
    Public Sub DBInSet(ByVal exportType As Integer,
                       fieldKey As String,
                       ByVal val As Object,
                       Optional ByRef TextDataIn As String(,) = Nothing)

        Dim X As Object = Nothing
        Dim DBValType As Integer
        Dim k As Integer
        Dim totfields As Integer
        Dim total As Integer
        Dim FieldName As String
        Dim myField As cField = Nothing

        Dim usingArray As String(,) = If((TextDataIn Is Nothing), m_TextData, TextDataIn)

        ' The map is built once per instance, so fields added after the first DBInSet call are
        ' missing from it and raise the field-key error. Keys are matched by the SortedList's
        ' default string comparison rather than by StrCompX.
        If Not FieldClassPointerIsFilled Then
            Call FillFieldClassPointer()
        End If

        'Assign to class variable for development

        Try
            ' Any failure of the lookup, including a missing key, is reported as the same
            ' cException.
            myField = m_Fields.Item(FieldClassPointer.Item(fieldKey))
        Catch ex As Exception
            Throw New cException(cException.eType.Code, "Field key not found!")
        End Try

        If Not DBThisSaveIsForImport OrElse
            myField.IsImportable Then

            Select Case exportType

                Case exportText_Rpt_MT
                    'write to the temporary text input file
                    'do nothing

                Case exportExcel_Rpt
                    'write to the Excel spreadsheet

                Case exportExcel_DB
                    'write to the Excel spreadsheet

                    totfields = DBnfield
                    ' The column is found by matching the field's display name against
                    ' DBExcelFieldName. With no match, ExcelCol keeps its current value.
                    For k = 1 To totfields
                        If StrCompX(myField.Name, DBExcelFieldName(k)) Then
                            ExcelCol = k
                            Exit For
                        End If
                    Next k
                    ' DBVal returns the formatted value, and the Select below converts it back
                    ' into a typed cell value. Integers and other numbers therefore reach the
                    ' sheet as numbers, while name and Yes/No values stay as text.
                    X = DBVal(myField.UnitsType, val)

                    Select Case myField.UnitsType

                        Case cDisplayUnit.eType.nameType, cDisplayUnit.eType.yesNoType 'text strings and Yes/No
                            '2023b Updates
                            '-Editable field
                            'Do nothing


                        Case cDisplayUnit.eType.integerType 'integers
                            '2023b Updates
                            '-Editable field
                            X = CInt(X)

                        Case Else
                            '2023b Updates
                            '-Editable field
                            '-some fields now have numbers to be written (ex. Pressure Load Patterns_PatternName)
                            X = CDblXV(X)

                    End Select

                    ' A row beyond the buffer's second bound is not stored in DBExcelArray, but
                    ' the text array below still receives the value.
                    If ExcelRow <= UBound(DBExcelArray, 2) Then
                        DBExcelArray(ExcelCol, ExcelRow) = X
                    End If

                    ' The formatted text is also stored for Excel so that EndOfRecord, when given
                    ' an input array, can fill cells that are still empty.
                    total = myField.FieldNumber
                    usingArray(1, total) = "Yes"
                    usingArray(2, total) = CStr(DBVal(myField.UnitsType, val))

                Case exportText_DB
                    'write to the text file

                    total = myField.FieldNumber
                    usingArray(1, total) = "Yes"
                    usingArray(2, total) = CStr(DBVal(myField.UnitsType, val))

                Case exportInterface
                    total = myField.FieldNumber
                    usingArray(1, total) = "Yes"
                    usingArray(2, total) = CStr(DBVal(myField.UnitsType, val))

                Case exportText_Rpt_Units
                    'write to the temporary xml data file
                    total = myField.FieldNumber     'field index
                    usingArray(1, total) = "Yes"    'write to XML field file
                    usingArray(2, total) = CStr(DBVal(myField.UnitsType, val))  'write a field value

                Case exportAPI
                    total = myField.FieldNumber
                    usingArray(1, total) = "Yes"
                    usingArray(2, total) = CStr(DBVal(myField.UnitsType, val))

            End Select
        End If

    End Sub
    ''' <summary>
    ''' Name, Yes/No and integer values become trimmed text. Every other units type is treated as a
    ''' number in database units and formatted through cDisplayUnit, using the unformatted path when
    ''' DBShowUnformatted is set. A non-numeric value for a numeric type throws in CDbl.
    ''' </summary>
    Private Function DBVal(unitsType As ZENLELIX.ZenvoTia.cDisplayUnit.eType,
                           ByVal val As Object) As Object

        'convert field value based on type of units
        DBVal = Nothing
        Select Case unitsType
            Case cDisplayUnit.eType.nameType, cDisplayUnit.eType.yesNoType, cDisplayUnit.eType.integerType
                DBVal = Trim(CStr(val))
            Case Else
                'double is rounded below
                If DBShowUnformatted Then
                    '2023a Updates
                    '-Database tables contain only values in database units -> ok
                    DBVal = ZenvoTia.cDisplayUnit.GetDisplayValueWithNoFormatting(CDbl(val), unitsType)
                Else
                    '2023a Updates
                    '-Database tables contain only values in database units -> ok
                    DBVal = ZenvoTia.cDisplayUnit.GetDisplayValue(CDbl(val), unitsType)
                End If
        End Select

    End Function

    ''' <summary>
    ''' Skips empty or all-space text, so the field stays unset and is left out of the record
    ''' instead of being exported as an empty value.
    ''' </summary>
    Public Sub DBInSetTmpText(exportType As Integer,
                              fieldKey As String,
                              tmpText As String,
                              Optional ByRef TextDataIn As String(,) = Nothing)

        If Trim(tmpText) <> "" Then
            Call DBInSet(exportType, fieldKey, tmpText, TextDataIn)
        End If

    End Sub

    ''' <summary>
    ''' Maps each field key to its zero-based index in m_Fields; SortedList.Add throws if a key
    ''' repeats under its comparer.
    ''' </summary>
    Private Sub FillFieldClassPointer()

        Dim k As Integer

        FieldClassPointer = New SortedList(Of String, Integer)
        For k = 0 To (m_Fields.Count - 1)
            FieldClassPointer.Add(m_Fields(k).Key, k)
        Next k
        If FieldClassPointer.Count > 0 Then
            FieldClassPointerIsFilled = True
        End If

    End Sub

    ''' <summary>
    ''' Inserts labelrr into a one-based sorted array of n entries unless an equal entry exists,
    ''' comparing trimmed, upper-cased text with StrComp3. The array needs room at index n + 1. The
    ''' midpoint uses / and is assigned to an Integer, so it rounds half to even: i=1, j=2 gives 2,
    ''' and i=1, j=4 gives 2.
    ''' </summary>
    Public Shared Sub DBLabelInsert(ByRef Sortarray() As String,
                                    ByRef labelrr As String,
                                    ByRef n As Integer)

        Dim F As Integer
        Dim i As Integer
        Dim j As Integer
        Dim k As Integer
        Dim Tmplabelrr As String
        Dim Tmparray As String
        Dim Result As Integer

        'Sortarray is an array of strings to be sorted alphabetically
        'and labelrr is the string to be inserted into Sortarray and n is the
        'number of items in the Sortarray array.  This routine uses a binary
        'search technique to find where in the Sortarray list labelrr should be
        'inserted (unless labelrr matches Sortarray(F) then nothing is done).

        'convert to upper case and delete leading and trailling blanks (trim)
        Tmplabelrr = Trim(UCASEX(labelrr, True))

        'case where list is empty
        If n = 0 Then
            ' The first entry is stored as given, untrimmed and in its original case; later
            ' comparisons normalize it each time.
            Sortarray(1) = labelrr
            n = 1
            Exit Sub
        End If

        'binary search technique used below (when not the first item)
        i = 1
        j = n
        Do While i <= j
            F = ((i + j) / 2)
            Tmparray = Trim(UCASEX(Sortarray(F), True))
            Result = StrComp3(Tmplabelrr, Tmparray, CompareMethod.Binary)
            If Result < 0 Then
                j = F - 1
            ElseIf Result > 0 Then
                i = F + 1
            Else
                'label found, so do not insert into list
                Exit Sub
            End If
        Loop

        'insert labelrr into Sortarray at the appropriate point
        F = i
        ' Shifts the entries from the insertion point up by one, starting at the end so none is
        ' overwritten before it moves. For example, inserting "b" into "A", "C" ends with i = 2,
        ' moves "C" to index 3, puts "b" at index 2 and sets n to 3.
        For k = n To F Step -1
            Sortarray(k + 1) = Sortarray(k)
        Next k
        Sortarray(F) = labelrr

        'incriment number of items in the Sortarray list by 1
        n = n + 1

    End Sub

    ''' <summary>
    ''' Has the callback fill the shared existence structures; because they are Shared, every table
    ''' sees the same result.
    ''' </summary>
    Public Shared Sub SetItemsExistForTableDefinition()
        '2023a Updates
        '-The global arrays are now protected shared variables of base class (cTableBase)
        CallBackDefinitions.SetItemsExistForTableDefinition.Invoke(ItemTypeExists,
                                                                   AnalysisCaseTypeExists,
                                                                   DesignItemExists,
                                                                   DetailedDesignItemExists)

    End Sub

    '''' <summary>
    ''''   Asks user which consistent unit system shall be used for export and saves the users choice in a structure for all tables to get access to it.
    '''' </summary>
    '''' <param name="useUserSpecifiedConsistentUnits">If <c>True</c> user will be asked which units shall be used, else database units will be used.</param>
    '''' <param name="consistentUnitsFormCaption">Optional caption text for the dialog</param>
    '''' <returns>If user doesn't cancel <c>True</c> else <c>False</c></returns>
    Public Shared Function SetExportUnits(ByVal useUserSpecifiedConsistentUnits As Boolean,
                                          Optional ByVal consistentUnitsFormCaption As String = "") As Boolean

        'Developed from cGeneralTablesBase.SetConsistentUnits(ExportUnits, UseUnits)

        'First set the Consistent Units to defaults, then ask user (if desired)
        ExportUnits.Container = ZenvoTia.xApplication.ObjectModel
        ' Length, force and temperature are reset to the database units on every call, so an
        ' earlier choice does not carry over, and the dialog receives ExportUnits after this
        ' reset.
        ExportUnits.Length = ZenvoTia.xApplication.ObjectModel.DatabaseUnits.Length
        ExportUnits.Force = ZenvoTia.xApplication.ObjectModel.DatabaseUnits.Force
        ExportUnits.Temperature = ZenvoTia.xApplication.ObjectModel.DatabaseUnits.Temperature

        If useUserSpecifiedConsistentUnits Then
            'ask user which consistent units shall be used to saving translated values
            Dim dlg As New ZenvoTia.fConsistentUnits(ZenvoTia.xApplication.ObjectModel, ExportUnits)
            If Not String.IsNullOrEmpty(Trim(consistentUnitsFormCaption)) Then
                dlg.Text = consistentUnitsFormCaption
            End If
            dlg.ShowDialog()
            dlg.Dispose()
            ' Cancellation is read from the shared FormCancelled flag after the dialog is
            ' disposed, and a cancel returns False.
            If ZenvoTia.fFormBaseZero.FormCancelled Then
                Return False
            End If
        End If

        Return True

    End Function

    ''' <summary>
    ''' Sizes the flags ten entries beyond the field count and marks every entry present; with 5
    ''' fields, indexes 0 to 15 are True.
    ''' </summary>
    Public Sub InitializeFieldExists()

        Dim k As Integer
        ReDim FieldExists(m_Fields.Count + 10)
        For k = 0 To m_Fields.Count + 10
            FieldExists(k) = True
        Next k

    End Sub

#End Region

#Region " Import-only subs and functions "

    ''' <summary>
    ''' Treats the current import row as empty when every column is Nothing or DBNull, and a table
    ''' with no columns also counts as empty. DBImportRecord is one-based, hence the - 1 on the row
    ''' index.
    ''' </summary>
    Public Function RecordIsNull() As Boolean

        Dim i As Integer

        For i = 0 To dbDataTable.DataTable.Columns.Count - 1
            If Not dbDataTable.DataTable.Rows.Item(DBImportRecord - 1).Item(i) Is Nothing Then
                If Not IsDBNull(dbDataTable.DataTable.Rows.Item(DBImportRecord - 1).Item(i)) Then
                    Return False
                End If
            End If
        Next i

        Return True

    End Function

    ''' <summary>
    ''' Searches the fields of import table tindex for a key matching fkey as text. On success it
    ''' sets fname and findex and returns True; otherwise findex is 0 and fname is unchanged. The
    ''' parameters share names with class fields, which change only when the caller passes them in.
    ''' </summary>
    Public Function GetImpFieldName(tindex As Integer,
                                    fkey As String,
                                    ByRef fname As String,
                                    ByRef findex As Integer) As Boolean

        Dim k As Integer

        GetImpFieldName = False

        findex = 0
        With DBImport(tindex)
            For k = 1 To .nfields
                If StrCompX(.field(k).Key, fkey, CompareMethod.Text) = 0 Then
                    fname = .field(k).Name
                    findex = k
                    Return True
                End If
            Next
        End With

    End Function

    ''' <summary>
    ''' Copies the column number, format index and data type of one import field into the arguments
    ''' that CheckField and ReadField take.
    ''' </summary>
    Public Sub SetFieldImportParameters(tindex As Integer,
                                        findex As Integer,
                                        ByRef fnum As Integer,
                                        ByRef fFormatType As Integer,
                                        ByRef fFieldType As Integer)

        fnum = DBImport(tindex).field(findex).n
        fFormatType = DBImport(tindex).field(findex).formatindex
        fFieldType = DBImport(tindex).field(findex).fieldtype

    End Sub

    ''' <summary>
    ''' Tests one cell of the current import row in order: a negative fnum means the column is
    ''' missing, then an empty cell, then numeric text that fails CheckNum for a Single, Double or
    ''' Long column. A missing column sets FieldExists False and logs an error, an empty cell logs a
    ''' warning, and bad numeric text logs an error. -2 is returned when the logging call returns
    ''' True, and without messages only 0 or -1 can come back.
    ''' </summary>
    Public Function CheckField(fnum As Integer,
                               fFieldType As Integer,
                               ByRef FieldExists As Boolean,
                               messages As Boolean) As Integer

        'Only called from within this class cTableBase
        'fnum is field index on database table
        'if FieldExists = true then field does exist, otherwise it does not exist
        'type = 0 if no problem, -1 if this is a error on error message, and -2 if this table
        'field produces an error and does not have a corresponding interactive database
        'column.

        Dim emsg As String = ""
        Dim ParameterFormat As String = ""
        Dim type As Integer = 0
        Dim IncludeTable As Boolean
        Dim IncludeField As Boolean
        Dim IncludeRecord As Boolean

        If (fnum < 0) Then
            type = -1

            FieldExists = False
            If messages Then
                ' The message texts come from a callback by index: 1 for a missing column, 2 for
                ' an empty cell and 3 for a bad number. Only the first two are used as format
                ' strings filled with a field name.
                Call CallBackDefinitions.GetSpecialImportTranslationByIndex.Invoke(1, ParameterFormat)
                emsg = String.Format(ParameterFormat, DBImportField)
                IncludeTable = True
                IncludeField = False
                IncludeRecord = True
                If DBErrorMsg(emsg, IncludeTable, IncludeField, IncludeRecord) Then
                    type = -2
                End If
            End If

        ElseIf dbDataTable.DataTable.Rows.Item(DBImportRecord - 1).Item(fnum) Is Nothing OrElse
            IsDBNull(dbDataTable.DataTable.Rows.Item(DBImportRecord - 1).Item(fnum)) OrElse
            CStr(dbDataTable.DataTable.Rows.Item(DBImportRecord - 1).Item(fnum)) = "" Then
            'this check should probably be performed with and.  Most of the time should should be empty

            type = -1
            If messages Then
                Call CallBackDefinitions.GetSpecialImportTranslationByIndex.Invoke(2, ParameterFormat)
                emsg = String.Format(ParameterFormat, fname)
                IncludeField = True
                IncludeTable = True
                IncludeRecord = True
                If DBWarningMsg(emsg, IncludeField, IncludeTable, IncludeRecord) Then
                    type = -2
                End If
            End If

        ElseIf fFieldType = dbDataType_Single Or
                fFieldType = dbDataType_Double Or
                fFieldType = dbDataType_Long Then

            If Not ZENLELIX.ZenvoTia.cDisplayUnit.CheckNum(CStr(dbDataTable.DataTable.Rows(DBImportRecord - 1)(fnum)),
                                        fFieldType = dbDataType_Long,
                                        False) Then
                type = -1
                If messages Then
                    Call CallBackDefinitions.GetSpecialImportTranslationByIndex.Invoke(3, emsg)
                    IncludeField = True
                    IncludeTable = True
                    IncludeRecord = True
                    If DBErrorMsg(emsg, IncludeTable, IncludeField, IncludeRecord) Then
                        type = -2
                    End If
                End If
            End If

        End If

        Return type

    End Function

    ''' <summary>
    ''' Always logs and returns True, without checking the import options or prompting, and leaves
    ''' DBLastImportErrorType unchanged. To find the field's display name it creates the table class
    ''' registered for DBImportTable and searches its Fields, with DBShowAllFields set True during
    ''' the lookup and restored afterwards.
    ''' </summary>
    Public Function DBFatalErrorMsg(ByRef fmsg As String,
                                    ByRef IncludeTable As Boolean,
                                    ByRef IncludeField As Boolean,
                                    ByRef IncludeRecord As Boolean) As Boolean

        '2021b Updates
        '-Function that runs when set to treat Errors as Warnings during import

        Dim emsg As String
        Dim tmptname As String = ""
        Dim tmpfname As String = ""
        Dim fkey As String

        DBFatalErrorMsg = False

        NumberDBImportFatalErrors = NumberDBImportFatalErrors + 1
        emsg = "*** Fatal Error Message ***" & VbNewLine

        If IncludeTable Or IncludeField Then
            tmptname = DBImportTable
            Dim tmpDBName As String = ""
            ' GetTableName fills tmpDBName, which is then used as the key into DBFullTableList to
            ' find the table class name.
            Call GetTableName(tmpDBName, tmptname, True, 0, "")
            tmpfname = DBImportField

            Dim tmpDBShowAllFields As Boolean
            tmpDBShowAllFields = DBShowAllFields
            DBShowAllFields = True
            Dim currTable As S_DBTable = DBFullTableList.Item(tmpDBName)
            Dim currTableClass As cTableBase
            currTableClass = TryCast(ZenvoTia.cObjectFactory.NewObjectAny(currTable.TableClassFullName), cTableBase)
            For Each myField In currTableClass.Fields
                If StrCompX(myField.Key, DBImportField) Then
                    tmpfname = myField.Name
                    Exit For
                End If
            Next
            DBShowAllFields = tmpDBShowAllFields

        End If

        If IncludeTable Then
            emsg = emsg & "Table name:  " & UCASEX(tmptname, True) & vbNewLine
        End If

        If IncludeField Then
            emsg = emsg & "Field name:  " & UCASEX(tmpfname, True) & vbNewLine
        End If

        If IncludeRecord Then
            emsg = emsg & "Record:  " & CStr(DBImportRecord) & vbNewLine
        End If

        emsg = emsg & fmsg & vbNewLine & vbNewLine
        DBImportErrorLog = DBImportErrorLog & emsg

        Return True

    End Function

    ''' <summary>
    ''' Counts every error, and when error messages are switched off it returns True at once without
    ''' logging. Otherwise it logs a numbered block with optional table, field and record lines and
    ''' marks the last message as an error. Once the count reaches MaxDBImportErrors, it asks
    ''' whether to abort: Yes returns True, and No sets NeverAbortDueToErrors so no later error
    ''' prompts and returns False. With a limit of 10, the tenth error prompts.
    ''' </summary>
    Public Function DBErrorMsg(ByRef emsg As String,
                               ByRef IncludeTable As Boolean,
                               ByRef IncludeField As Boolean,
                               ByRef IncludeRecord As Boolean) As Boolean

        'returns true when Database import messages are to be aborted

        Dim msg As String
        Dim tmp As String = ""
        Dim tmptname As String = ""
        Dim tmpfname As String = ""
        Dim fkey As String
        Dim resp As MsgBoxResult

        DBErrorMsg = False

        NumberDBImportErrors = NumberDBImportErrors + 1
        If DBImportOptions.DoNotShowErrorMessages Then
            DBErrorMsg = True
            Exit Function
        End If

        ' A blank line separates this block from a preceding warning block; after an error block
        ' it follows directly.
        If DBLastImportErrorType = dbLastImportMessage_Error Then
            tmp = ""
        ElseIf DBLastImportErrorType = dbLastImportMessage_Warning Then
            tmp = vbNewLine
        End If

        msg = tmp & "*** Error Message " & CStr(NumberDBImportErrors) & " ***" & VbNewLine


        If IncludeTable Or IncludeField Then
            tmptname = DBImportTable
            Dim tmpDBName As String = ""
            Call GetTableName(tmpDBName, tmptname, True, 0, "")
            tmpfname = DBImportField

            Dim tmpDBShowAllFields As Boolean
            tmpDBShowAllFields = DBShowAllFields
            DBShowAllFields = True
            Dim currTable As S_DBTable = DBFullTableList.Item(tmpDBName)
            Dim currTableClass As cTableBase
            currTableClass = TryCast(ZenvoTia.cObjectFactory.NewObjectAny(currTable.TableClassFullName), cTableBase)
            For Each myField In currTableClass.Fields
                If StrCompX(myField.Key, DBImportField) Then
                    tmpfname = myField.Name
                    Exit For
                End If
            Next
            DBShowAllFields = tmpDBShowAllFields

        End If

        If IncludeTable Then
            msg = msg & "Table name:  " & UCASEX(tmptname, True) & vbNewLine
        End If

        If IncludeField Then
            msg = msg & "Field name:  " & UCASEX(tmpfname, True) & vbNewLine
        End If

        If IncludeRecord Then
            msg = msg & "Record:  " & CStr(DBImportRecord) & vbNewLine
        End If

        msg = msg & emsg & vbNewLine & vbNewLine
        DBImportErrorLog = DBImportErrorLog & msg

        DBLastImportErrorType = dbLastImportMessage_Error

        If Not DBImportOptions.NeverAbortDueToErrors Then
            If NumberDBImportErrors >= MaxDBImportErrors Then
                tmp = "The specified maximum number of import errors before the import is to "
                tmp = tmp & "be aborted, " & CStr(MaxDBImportErrors) & ", has been reached.  Do you "
                tmp = tmp & "want to abort the import?" & vbNewLine & vbNewLine
                tmp = tmp & "Click Yes to abort the import.  Click No to "
                tmp = tmp & "continue with the import and ignore the limit specified for the "
                tmp = tmp & "maximum number of errors." & vbNewLine & vbNewLine

                ' The backup note is added only for import option types above 1 and only when the
                ' callback returns a non-empty backup name.
                If DBImportOptions.type > 1 Then
                    '2020 Updates
                    '-Added GetModelFileBackupName to hide variable
                    Dim myBackupName As String = ""
                    Call CallBackDefinitions.GetModelFileBackupName.Invoke(myBackupName)
                    If myBackupName <> "" Then
                        tmp = tmp & "Note that you can use the Revert to Backup button on the Import "
                        tmp = tmp & "Log form to load the backup version of your model.  If you want "
                        tmp = tmp & "revert to the backup version after you have closed the Import Log "
                        tmp = tmp & "form then note that the backup version is saved as "
                        tmp = tmp & myBackupName & "."
                    End If
                End If

                resp = ZenvoTia.cPgmMsgBox.Display(tmp, MsgBoxStyle.YesNo, "", False)
                If vbNo = resp Then
                    DBImportOptions.NeverAbortDueToErrors = True
                    msg = ""
                    Return DBErrorMsg
                End If
                msg = ""
                Return True
            End If
        End If

        'controls return to false always

    End Function
    ''' <summary>
    ''' Counts, logs and prompts exactly as DBErrorMsg does, but takes the table name, field name
    ''' and record from its arguments, so it needs no instance or import state. Each of those lines
    ''' is left out when its value is Nothing or empty, or when the record number is 0 or less.
    ''' </summary>
    Public Shared Function DBErrorMsgExternal(emsg As String,
                                              tableName As String,
                                              fieldName As String,
                                              recordNumber As Integer) As Boolean
        'Only called from within cReportWriter, but made as a shared function
        'so that this function of the parent Table class can be called externally
        'by a non-inherited class

        'returns true when Database import messages are to be aborted

        Dim msg As String
        Dim tmp As String = ""
        Dim resp As MsgBoxResult

        DBErrorMsgExternal = False

        NumberDBImportErrors = NumberDBImportErrors + 1
        If DBImportOptions.DoNotShowErrorMessages Then
            DBErrorMsgExternal = True
            Exit Function
        End If

        If DBLastImportErrorType = dbLastImportMessage_Error Then
            tmp = ""
        ElseIf DBLastImportErrorType = dbLastImportMessage_Warning Then
            tmp = vbNewLine
        End If

        msg = tmp & "*** Error Message " & CStr(NumberDBImportErrors) & " ***" & VbNewLine

        If Not (tableName Is Nothing) AndAlso
            tableName <> "" Then
            msg = msg & "Table name:  " & UCASEX(tableName, True) & vbNewLine
        End If

        If Not (fieldName Is Nothing) AndAlso
            fieldName <> "" Then
            msg = msg & "Field name:  " & UCASEX(fieldName, True) & vbNewLine
        End If

        If recordNumber > 0 Then
            msg = msg & "Record:  " & CStr(recordNumber) & vbNewLine
        End If

        msg = msg & emsg & vbNewLine & vbNewLine
        DBImportErrorLog = DBImportErrorLog & msg

        DBLastImportErrorType = dbLastImportMessage_Error

        If Not DBImportOptions.NeverAbortDueToErrors Then
            If NumberDBImportErrors >= MaxDBImportErrors Then
                tmp = "The specified maximum number of import errors before the import is to "
                tmp = tmp & "be aborted, " & CStr(MaxDBImportErrors) & ", has been reached.  Do you "
                tmp = tmp & "want to abort the import?" & vbNewLine & vbNewLine
                tmp = tmp & "Click Yes to abort the import.  Click No to "
                tmp = tmp & "continue with the import and ignore the limit specified for the "
                tmp = tmp & "maximum number of errors." & vbNewLine & vbNewLine

                If DBImportOptions.type > 1 Then
                    '2020 Updates
                    '-Added GetModelFileBackupName to hide variable
                    Dim myBackupName As String = ""
                    Call CallBackDefinitions.GetModelFileBackupName.Invoke(myBackupName)
                    If myBackupName <> "" Then
                        tmp = tmp & "Note that you can use the Revert to Backup button on the Import "
                        tmp = tmp & "Log form to load the backup version of your model.  If you want "
                        tmp = tmp & "revert to the backup version after you have closed the Import Log "
                        tmp = tmp & "form then note that the backup version is saved as "
                        tmp = tmp & myBackupName & "."
                    End If
                End If

                resp = ZenvoTia.cPgmMsgBox.Display(tmp, MsgBoxStyle.YesNo, "", False)
                If vbNo = resp Then
                    DBImportOptions.NeverAbortDueToErrors = True
                    msg = ""
                    Return DBErrorMsgExternal
                End If
                msg = ""
                Return True
            End If
        End If

        'controls return to false always

    End Function

    ''' <summary>
    ''' Warning counterpart of DBErrorMsg, using the warning counter, limit and options. It returns
    ''' True when warnings are switched off or the user chooses to abort at the limit, and answering
    ''' No sets NeverAbortDueToWarnings and returns False.
    ''' </summary>
    Public Function DBWarningMsg(ByRef Wmsg As String,
                                 ByRef IncludeTable As Boolean,
                                 ByRef IncludeField As Boolean,
                                 ByRef IncludeRecord As Boolean) As Boolean

        'returns true when Database import messages are to be aborted

        Dim msg As String
        Dim tmp As String = ""
        Dim tmptname As String = ""
        Dim tmpfname As String = ""
        Dim fkey As String
        Dim resp As MsgBoxResult

        DBWarningMsg = False
        NumberDBImportWarnings = NumberDBImportWarnings + 1
        If DBImportOptions.DoNotShowWarningMessages Then
            DBWarningMsg = True
            Exit Function
        End If

        If DBLastImportErrorType = dbLastImportMessage_Error Then
            tmp = ""
        ElseIf DBLastImportErrorType = dbLastImportMessage_Warning Then
            tmp = vbNewLine
        End If

        msg = tmp & "*** Warning Message " & CStr(NumberDBImportWarnings) & " ***" & VbNewLine

        If IncludeTable Or IncludeField Then
            tmptname = DBImportTable
            Dim tmpDBName As String = ""
            Call GetTableName(tmpDBName, tmptname, True, 0, "")
            tmpfname = DBImportField

            Dim tmpDBShowAllFields As Boolean
            tmpDBShowAllFields = DBShowAllFields
            DBShowAllFields = True
            Dim currTable As S_DBTable = DBFullTableList.Item(tmpDBName)
            Dim currTableClass As cTableBase
            currTableClass = TryCast(ZenvoTia.cObjectFactory.NewObjectAny(currTable.TableClassFullName), cTableBase)
            For Each myField In currTableClass.Fields
                If StrCompX(myField.Key, DBImportField) Then
                    tmpfname = myField.Name
                    Exit For
                End If
            Next
            DBShowAllFields = tmpDBShowAllFields

        End If

        If IncludeTable Then
            msg = msg & "Table name:  " & UCASEX(tmptname, True) & vbNewLine
        End If

        If IncludeField Then
            msg = msg & "Field name:  " & UCASEX(tmpfname, True) & vbNewLine
        End If

        If IncludeRecord Then
            msg = msg & "Record:  " & CStr(DBImportRecord) & vbNewLine
        End If

        msg = msg & Wmsg & vbNewLine & vbNewLine
        DBImportErrorLog = DBImportErrorLog & msg

        DBLastImportErrorType = dbLastImportMessage_Warning

        If Not DBImportOptions.NeverAbortDueToWarnings Then
            If NumberDBImportWarnings >= MaxDBImportWarnings Then
                tmp = "The specified maximum number of import warnings before the import is to "
                tmp = tmp & "be aborted, " & CStr(MaxDBImportWarnings) & ", has been reached.  Do you "
                tmp = tmp & "want to abort the import?" & vbNewLine & vbNewLine
                tmp = tmp & "Click Yes to abort the import.  Click No to "
                tmp = tmp & "continue with the import ignore the limit specified for the "
                tmp = tmp & "maximum number of warnings." & vbNewLine & vbNewLine

                If DBImportOptions.type > 1 Then
                    '2020 Updates
                    '-Added GetModelFileBackupName to hide variable
                    Dim myBackupName As String = ""
                    Call CallBackDefinitions.GetModelFileBackupName.Invoke(myBackupName)
                    If myBackupName <> "" Then
                        tmp = tmp & "Note that you can use the Revert to Backup button on the Import "
                        tmp = tmp & "Log form to load the backup version of your model.  If you want "
                        tmp = tmp & "revert to the backup version after you have closed the Import Log "
                        tmp = tmp & "form then note that the backup version is saved as "
                        tmp = tmp & myBackupName & "."
                    End If
                End If

                resp = ZenvoTia.cPgmMsgBox.Display(tmp, MsgBoxStyle.YesNo, "", False)
                If vbNo = resp Then
                    DBImportOptions.NeverAbortDueToWarnings = True
                    msg = ""
                    Return DBWarningMsg
                End If
                msg = ""
                Return True

            End If
        End If

        'does not abort import

    End Function

    ''' <summary>
    ''' Counts and logs an informational block and returns True in every case, either at once when
    ''' information messages are switched off or after logging; it never prompts.
    ''' </summary>
    Public Function DBInformationMsg(ByRef imsg As String,
                                     ByRef IncludeTable As Boolean,
                                     ByRef IncludeField As Boolean,
                                     ByRef IncludeRecord As Boolean) As Boolean

        Dim msg As String = ""
        Dim tmp As String = ""
        Dim tmptname As String = ""
        Dim tmpfname As String = ""
        Dim fkey As String = ""
        Dim resp As MsgBoxResult

        DBInformationMsg = False
        NumberDBImportInformations = NumberDBImportInformations + 1
        If DBImportOptions.DoNotShowInformationMessages Then
            DBInformationMsg = True
            Exit Function
        End If

        If DBLastImportErrorType = dbLastImportMessage_Error Then
            tmp = ""
        ElseIf DBLastImportErrorType = dbLastImportMessage_Warning Then
            tmp = vbNewLine
        End If

        msg = tmp & "*** Informational Message " & CStr(NumberDBImportInformations) & " ***" & VbNewLine

        If IncludeTable Or IncludeField Then
            tmptname = DBImportTable
            Dim tmpDBName As String = ""
            Call GetTableName(tmpDBName, tmptname, True, 0, "")
            tmpfname = DBImportField

            Dim tmpDBShowAllFields As Boolean
            tmpDBShowAllFields = DBShowAllFields
            DBShowAllFields = True
            Dim currTable As S_DBTable = DBFullTableList.Item(tmpDBName)
            Dim currTableClass As cTableBase
            currTableClass = TryCast(ZenvoTia.cObjectFactory.NewObjectAny(currTable.TableClassFullName), cTableBase)
            For Each myField In currTableClass.Fields
                If StrCompX(myField.Key, DBImportField) Then
                    tmpfname = myField.Name
                    Exit For
                End If
            Next
            DBShowAllFields = tmpDBShowAllFields

        End If

        If IncludeTable Then
            msg = msg & "Table name:  " & UCASEX(tmptname, True) & vbNewLine
        End If

        If IncludeField Then
            msg = msg & "Field name:  " & UCASEX(tmpfname, True) & vbNewLine
        End If

        If IncludeRecord Then
            msg = msg & "Record:  " & CStr(DBImportRecord) & vbNewLine
        End If

        msg = msg & imsg & vbNewLine & vbNewLine
        DBImportErrorLog = DBImportErrorLog & msg

        DBLastImportErrorType = dbLastImportMessage_Error

        DBInformationMsg = True
        Exit Function

    End Function


#End Region

#Region " Read table data from database into data table class object "

    ''' <summary>
    ''' Assigns database type and column name of the fields of each column and adds them if missing in the table.
    ''' </summary>
    ''' <param name="TableName">Table name to add</param>
    Public Sub SetDBDataTable(ByVal tableName As String)
        ' Replaces the shared dbDataTable with a new one filled from tableName's temporary XML
        ' file for the current import database.
        dbDataTable = New cDBDataTable
        Dim filePathOfContainingDB As String = DBImportFilePathOfContainingDB
        Call SetDBDataTable(dbDataTable, tableName, filePathOfContainingDB)
    End Sub

    ''' <summary>
    ''' Assigns database type and column name of the fields of each column and adds them if missing in the table.
    ''' </summary>
    ''' <param name="myDataTable">Table name to add</param>
    ''' <param name="tableName">Table name to add</param>
    ''' <param name="filePathOfContainingDB">File path to get defined table</param>
    Friend Sub SetDBDataTable(ByRef myDataTable As cDBDataTable, tableName As String, filePathOfContainingDB As String)
        ' The file name comes from ReportTableDataXML under tableName and is combined with the
        ' database path to give the XML file to read.
        Dim filePathOfXMLTableFile As String = GetPathToTmpXMLFileForTable(filePathOfContainingDB, ReportTableDataXML.Item(tableName))
        Call SetDBDataTable2(myDataTable, tableName, filePathOfXMLTableFile)
    End Sub

    ''' <summary>
    ''' Assigns database type and column name of the fields of each column and adds them if missing in the table.
    ''' </summary>
    ''' <param name="myDataTable">Table name to add</param>
    ''' <param name="tableName">Table name to add</param>
    ''' <param name="filePathOfXMLTableFile">File path to table</param>
    ''' <remarks>
    '''   To allow multiple imports at the same time this function reads directly from one table of a 
    '''   DB and each table is filled step by step while in <c>ImportTable</c> function one whole DB 
    '''   is read and FillTable is called only at end of this function.
    ''' </remarks>
    Friend Shared Sub SetDBDataTable2(ByRef myDataTable As cDBDataTable, tableName As String, filePathOfXMLTableFile As String)

        ' Reading the schema before the data gives the columns their declared types instead of
        ' inferred ones, and the first table is copied so the result no longer belongs to the
        ' local DataSet.
        Dim ds As New DataSet
        ds.ReadXmlSchema(filePathOfXMLTableFile)
        ds.ReadXml(filePathOfXMLTableFile)
        myDataTable.DataTable = ds.Tables(0).Copy
        myDataTable.SetTableName(tableName, True)

        'Add the units and importable to the DataTable
        myDataTable.FillFieldUnitsAndImportable()

    End Sub

    ''' <summary>
    ''' Converts ReadField's result to text; callers should test ok before using the value, because
    ''' a failed read returns Nothing from ReadField.
    ''' </summary>
    Public Function ReadFieldString(ByRef fnum As Integer,
                                    ByRef fFormatType As Integer,
                                    ByRef fFieldType As Integer,
                                    ByRef ok As Boolean) As String

        'this function converts the external units to the model internal units
        'the fnum is the field number minus 1 (from ImportTable, fnum = DBImport(tindex).field(findex).n)
        'ok is true if no errors and false if errors

        Return CStr(ReadField(fnum, fFormatType, fFieldType, ok))

    End Function

    Public Function ReadFieldDouble(ByRef fnum As Integer,
                                    ByRef fFormatType As Integer,
                                    ByRef fFieldType As Integer,
                                    ByRef ok As Boolean) As Double

        'this function converts the external units to the model internal units
        'the fnum is the field number minus 1 (from ImportTable, fnum = DBImport(tindex).field(findex).n)
        'ok is true if no errors and false if errors

        Return CDblXV(ReadField(fnum, fFormatType, fFieldType, ok))

    End Function

    ''' <summary>
    ''' CInt of a failed read's Nothing gives 0, so ok is the only sign that the value was not read.
    ''' </summary>
    Public Function ReadFieldInteger(ByRef fnum As Integer,
                                     ByRef fFormatType As Integer,
                                     ByRef fFieldType As Integer,
                                     ByRef ok As Boolean) As Integer

        'this function converts the external units to the model internal units
        'the fnum is the field number minus 1 (from ImportTable, fnum = DBImport(tindex).field(findex).n)
        'ok is true if no errors and false if errors

        Return CInt(ReadField(fnum, fFormatType, fFieldType, ok))

    End Function

    ''' <summary>
    ''' CBool of a failed read's Nothing gives False, so only ok tells a failed read from a stored
    ''' False.
    ''' </summary>
    Public Function ReadFieldBoolean(ByRef fnum As Integer,
                                     ByRef fFormatType As Integer,
                                     ByRef fFieldType As Integer,
                                     ByRef ok As Boolean) As Boolean

        'this function converts the external units to the model internal units
        'the fnum is the field number minus 1 (from ImportTable, fnum = DBImport(tindex).field(findex).n)
        'ok is true if no errors and false if errors

        Return CBool(ReadField(fnum, fFormatType, fFieldType, ok))

    End Function

    ''' <summary>
    ''' Reads column fnum of the one-based record DBImportRecord and converts it to model units. A
    ''' DBNull cell reads as "" for strings and "0" otherwise, so an empty numeric cell imports as
    ''' zero. Long and double values that fail CheckNum return Nothing with ok False. Doubles are
    ''' divided by the display unit's conversion factor for fFormatType, so with a factor of 1000,
    ''' "2500" becomes 2.5.
    ''' </summary>
    Private Function ReadField(ByRef fnum As Integer,
                               ByRef fFormatType As Integer,
                               ByRef fFieldType As Integer,
                               ByRef ok As Boolean) As Object

        'this function converts the external units to the model internal units
        'the fnum is the field number minus 1 (from ImportTable, fnum = DBImport(tindex).field(findex).n)
        'ok is true if no errors and false if errors

        Dim fval As Object = Nothing
        Dim myString As String
        ok = False

        '2024 Updates
        '-Remote ExternalDatabase

        If IsDBNull(dbDataTable.DataTable.Rows.Item(DBImportRecord - 1).Item(fnum)) Then
            If fFieldType = dbDataType_String Then
                myString = ""
            Else
                myString = "0"
            End If
        Else
            myString = CStr(dbDataTable.DataTable.Rows.Item(DBImportRecord - 1).Item(fnum))
        End If

        Select Case fFieldType
            Case dbDataType_String

                If IsDBNull(dbDataTable.DataTable.Rows.Item(DBImportRecord - 1).Item(fnum)) Then
                    fval = ""
                Else
                    fval = Trim(CStr(dbDataTable.DataTable.Rows.Item(DBImportRecord - 1).Item(fnum)))
                End If

            Case dbDataType_Long
                If Not ZENLELIX.ZenvoTia.cDisplayUnit.CheckNum(myString, fFieldType = dbDataType_Long, False) Then Return Nothing
                fval = CInt(myString)

            Case dbDataType_Single, dbDataType_Double
                If DBInteractive AndAlso
                   Not IsAPIDBInteractiveImport Then
                    'database import was performed from the interactive database
                    'or from a command line script
                    If Not ZENLELIX.ZenvoTia.cDisplayUnit.CheckNum(myString, fFieldType = dbDataType_Long, False) Then Return Nothing
                Else
                    'database import was performed from a natively format imported text file
                    If Not ZENLELIX.ZenvoTia.cDisplayUnit.CheckNum(myString, fFieldType = dbDataType_Long, False) Then Return Nothing 'type mismatch
                End If
                'convert using formats
                'this function converts the external units to the model internal units
                'the fnum is the field number minus 1 (from ImportTable, fnum = DBImport(tindex).field(findex).n)
                fval = CDblX(myString) / xApplication.ObjectModel.CurrentDisplayUnitSet.DisplayUnits(fFormatType).ConversionFactor
                'convert absolute temperature not by factor but by offset only
                If fFormatType = ZenvoTia.cDisplayUnit.eType.AbsoluteTemperatureUnits Then
                    fval = ZENLELIX.ZenvoTia.cDisplayUnit.ConvertAbsTempUnits(CDblXV(fval),
                                                             xApplication.ObjectModel.CurrentDisplayUnitSet.DisplayUnits(ZENLELIX.ZenvoTia.cDisplayUnit.eType.AbsoluteTemperatureUnits).Temperature,
                                                             xApplication.ObjectModel.DatabaseUnits.Temperature)
                End If
                ' This units type is converted further using both the display and the database
                ' length and force units, after the division by the factor.
                If fFormatType = ZenvoTia.cDisplayUnit.eType.DampNLTransitionVelocityOnFrequency Then
                    fval = ZENLELIX.ZenvoTia.cDisplayUnit.ConvertDampNLTrans(fval,
                        xApplication.ObjectModel.CurrentDisplayUnitSet.DisplayUnits(cDisplayUnit.eType.Length).Length,
                        xApplication.ObjectModel.CurrentDisplayUnitSet.DisplayUnits(cDisplayUnit.eType.Force).Force,
                        xApplication.ObjectModel.DatabaseUnits.Length,
                        xApplication.ObjectModel.DatabaseUnits.Force)
                End If
        End Select

        ok = True
        Return fval

    End Function


    ''' <summary>
    ''' Binary search over the columns of a two-row array sorted on row 1; it returns the row 2
    ''' entry of the match, or "" when nothing matches or n is 0. Both sides are trimmed,
    ''' upper-cased and compared with StrComp2 in text mode, and the midpoint rounds as in
    ''' DBLabelInsert. labelr is ByVal, so the caller's string is not changed.
    ''' </summary>
    Public Function GetSAPLabelName(ByRef Sortarray(,) As String,
                                    labelr As String,
                                    ByRef n As Integer) As String

        Dim Result As Integer
        Dim X As Integer
        Dim i As Integer
        Dim j As Integer
        Dim F As Integer
        Dim tmpA As String
        Dim tmpB As String

        'Sortarray is a 2 dimensional array of strings to be sorted alphabetically
        'and labelr is the string to be inserted into Sortarray and n is the
        'total number of items in the Sortarray array.  This routine uses a binary
        'search technique to find where in the Sortarray list labelr should be
        'inserted (unless labelr matches Sortarray(F) then nothing is done).

        GetSAPLabelName = ""

        'convert to upper case and delete leading and trailling blanks (trim)
        labelr = Trim(UCASEX(labelr, True))

        'case where list is empty
        If n = 0 Then
            Exit Function
        End If

        'binary search technique used below (when not the first item)
        i = 1
        j = n
        Do While i <= j
            F = ((i + j) / 2)
            'convert to upper case and delete leading and trailling blanks (trim)
            tmpA = Trim(UCASEX(Sortarray(1, F), True))
            Result = StrComp2(labelr, tmpA, CompareMethod.Text)
            If Result < 0 Then
                j = F - 1
            ElseIf Result > 0 Then
                i = F + 1
            Else
                'label found so set GetSAPLabelName to SAPLabelName for label
                GetSAPLabelName = Sortarray(2, F)
                Exit Function
            End If
        Loop

    End Function
    ''' <summary>
    ''' Takes currname up to its first dash, trims it, and appends "-" plus the smallest n from 1
    ''' upward not found among nameArray entries 1 to num, each trimmed. For "Beam--A" with "Beam-1"
    ''' and "Beam-2" present, the result is "Beam-3"; with num 0 it is "Beam-1". The nameArray
    ''' parameter shadows the class field of the same name.
    ''' </summary>
    Public Function DBGetNewName(ByRef currname As String,
                                 ByRef nameArray() As String,
                                 ByRef num As Integer) As String

        Dim tmpname As String    'potential new design name
        Dim k As Integer
        Dim n As Integer
        Dim ddash As Integer     'dash position in currname
        Dim baseName As String   'default name of existing design item
        Dim nameExists As Boolean    'true if tmpname already exists

        'This function creates a new name for a design item to be imported.  The
        'existing interactive database and the input string array (nameArray) are
        'checked to make sure that the new name is unique prior to performing the
        'import.

        'names in the interactive data base have the form "default name" + "--" + "special name"
        'so first form the default database design item name (baseName)
        baseName = currname
        ddash = InStr(1, currname, "-", CompareMethod.Binary)
        If ddash > 0 Then
            baseName = Left(currname, ddash - 1)
        End If

        baseName = Trim(baseName)

        'check to ensure that "baseName-" + n is unique for each n
        n = 0
        Do
            'increment n to next value
            n = n + 1
            nameExists = False
            tmpname = baseName + "-" + CStr(n)
            'NOTE: We trim the incoming values here to avoid having the English caption
            ' have some spaces > 1 which cause an incorrect name comparison later on.
            For k = 1 To num
                If tmpname = Trim(nameArray(k)) Then
                    'note that tmpname already exists in the list, so go on to n+1
                    nameExists = True
                    Exit For
                End If
            Next k
        Loop While nameExists

        Return tmpname

    End Function


#End Region

    ''' <summary>
    ''' Returns True when the field index is negative or the current record's cell is DBNull, and
    ''' False otherwise.
    ''' </summary>
    Protected Function WriteErrorMsg(ByRef FieldNum As Integer) As Boolean

        WriteErrorMsg = False
        If FieldNum < 0 Then
            Return True
        End If
        If IsDBNull(dbDataTable.DataTable.Rows.Item(DBImportRecord - 1).Item(FieldNum)) Then
            Return True
        End If

    End Function

    ''' <summary>
    ''' Finds this table's entry in DBImport by table key and stores its n, leaving tindex at 0 when
    ''' no entry matches.
    ''' </summary>
    Protected Sub SetTIndex()

        'below sets tindex (overrides value set in ImportTable, tindex is value associated with class)

        'developed from SetTableImportParameters

        Dim k As Integer

        tindex = 0
        For k = 1 To NumberDBImports
            If StrCompX(Me.TableKey, DBImport(k).tablekey) Then
                tindex = DBImport(k).n
                Exit Sub
            End If
        Next k

    End Sub

    ''' <summary>
    ''' Generates source text for a PropertyParameters function with one ByRef array parameter per
    ''' field; element 0 stays unset and lines start at element 1. The array starts with 10001
    ''' entries and is trimmed to the last line written. Parameter types follow the units type: name
    ''' gives String, Yes/No gives Boolean, integer gives Integer, and all others give Double.
    ''' </summary>
    Public Function WriteGetProperty() As String()

        '2020 Updates
        '-Rapidly creates the text for XXX.GetProperty given the needed code
        'for each field in the table. Useful for RPC 10000 fields! Resolved
        'CopyArray ambiguity error.

        Dim myTextArray(10000) As String
        myTextArray(1) = "''' <summary>"

        'coded for one parameter--the table name
        myTextArray(2) = "''' Returns Property parameters"
        myTextArray(3) = "''' </summary>"

        Dim k As Integer = 3
        For Each myField In m_Fields
            Dim myFieldDefaultName As String = Me.CleanFieldNameForVariable(myField.DefaultName) 'remove spaces and - , . : ; in name
            Dim myFieldDescription As String = myField.Description
            k += 1
            myTextArray(k) = "''' <param name=" & Chr(34) & myFieldDefaultName & Chr(34) & ">" & myFieldDescription & "</param>"
        Next myField
        k += 1
        myTextArray(k) = "''' <returns></returns>"
        k += 1
        ' Every parameter is appended to this one line, and the last field closes it with ") as
        ' short".
        myTextArray(k) = "    Public Function PropertyParameters("
        Dim totfields As Integer = 0
        For Each myField In m_Fields
            Dim myFieldDefaultName As String = Me.CleanFieldNameForVariable(myField.DefaultName)  'remove spaces and - , . : ; in name
            Dim paramType As String = "Double"
            Select Case myField.UnitsType
                Case cDisplayUnit.eType.nameType
                    paramType = "String"
                Case cDisplayUnit.eType.yesNoType
                    paramType = "Boolean"
                Case cDisplayUnit.eType.integerType
                    paramType = "Integer"
            End Select
            totfields += 1
            myTextArray(k) &= "ByRef " & myFieldDefaultName & "() As "
            myTextArray(k) &= paramType
            If totfields = m_Fields.Count Then
                myTextArray(k) &= ") as short"
            Else
                myTextArray(k) &= ", "
            End If
        Next myField
        k += 1
        ' The remaining lines use &= on unset elements, which in VB concatenates with Nothing as
        ' if it were an empty string.
        myTextArray(k) &= "        StructureModelObject.Pf3DObject.InitializeCurrentException()"
        k += 1
        myTextArray(k) &= "        Try"
        k += 1
        myTextArray(k) &= "   "
        k += 1
        myTextArray(k) &= "            Dim TotProps As Integer"
        k += 1
        myTextArray(k) &= "            For i As Integer = 1 To TotProps"
        For Each myField In m_Fields
            Dim myFieldDefaultName As String = Me.CleanFieldNameForVariable(myField.DefaultName)  'remove spaces and - , . : ; in name
            k += 1
            myTextArray(k) &= "'           " & myFieldDefaultName & "(i) = "
        Next myField
        k += 1
        myTextArray(k) &= "            Next i"
        k += 1
        myTextArray(k) &= "   "
        k += 1
        myTextArray(k) &= "        Catch ex As Exception"
        k += 1
        myTextArray(k) &= "            StructureModelObject.Pf3DObject.SetCurrentException(ex)"
        k += 1
        myTextArray(k) &= "            Return 255"
        k += 1
        myTextArray(k) &= "        End Try"
        k += 1
        myTextArray(k) &= "   "
        k += 1
        myTextArray(k) &= "        Return 0"
        k += 1
        myTextArray(k) &= "    End Function"
        ReDim Preserve myTextArray(k)
        Return myTextArray

    End Function

    ''' <summary>
    ''' Removes spaces, dashes, commas, periods, colons and semicolons, so "Load Pat-1, a.b" becomes
    ''' "LoadPat1ab", and two names that differ only in these characters give the same result.
    ''' </summary>
    Private Function CleanFieldNameForVariable(InName As String) As String
        Dim myName As String = InName.Replace(" ", "")
        myName = myName.Replace("-", "")
        myName = myName.Replace(",", "")
        myName = myName.Replace(".", "")
        myName = myName.Replace(":", "")
        myName = myName.Replace(";", "")
        Return myName
    End Function

#End Region

End Class
