''' <summary>
''' One field (column) of a model data table, as declared by the table's DefineTable through
''' cTableBase.AddFieldToTable.
''' </summary>
Public Class cField

    Public Enum eSpecialEffect
        None = 0
        ComboBox = 1
    End Enum

    Public ReadOnly TableKey As String
    Public ReadOnly Key As String
    Public ReadOnly DefaultName As String
    Public ReadOnly Description As String
    Public ReadOnly IsRepeatedAtTableBreaks As Boolean
    Public ReadOnly IsImportable As Boolean
    Public ReadOnly UnitsType As ZENLELIX.ZenvoTia.cDisplayUnit.eType
    Public ReadOnly BlinkFlag As Integer
    Public ReadOnly SpecialEffect As eSpecialEffect
    Public ReadOnly InteractiveDatabaseComboBoxList As List(Of String)

    ''' <summary>
    ''' The 1-based position of the field in its table.
    ''' </summary>
    Public FieldNumber As Integer

    ''' <summary>
    ''' Every argument is stored as given except the combo box list; the ReadOnly members can only
    ''' be set here, so FieldNumber is the one member that can change later.
    ''' </summary>
    Sub New(tableKey As String,
            key As String,
            defaultName As String,
            description As String,
            isRepeatedAtTableBreaks As Boolean,
            isImportable As Boolean,
            unitsType As ZENLELIX.ZenvoTia.cDisplayUnit.eType,
            blinkFlag As Integer,
            specialEffect As eSpecialEffect,
            interactiveDatabaseComboBoxList As List(Of String))
        Me.TableKey = tableKey
        Me.Key = key
        Me.DefaultName = defaultName
        Me.Description = description
        Me.IsRepeatedAtTableBreaks = isRepeatedAtTableBreaks
        Me.IsImportable = isImportable
        Me.UnitsType = unitsType
        Me.BlinkFlag = blinkFlag
        Me.SpecialEffect = specialEffect
        ' A Nothing list becomes a new empty list, so InteractiveDatabaseComboBoxList is never
        ' Nothing after construction.
        Me.InteractiveDatabaseComboBoxList = If(interactiveDatabaseComboBoxList, New List(Of String))
    End Sub

    ''' <summary>
    ''' The name the field is shown, exported and imported under.
    ''' </summary>
    Public ReadOnly Property Name As String
        Get
            ' No separate name is stored, so the field is always shown under DefaultName.
            Return DefaultName
        End Get
    End Property

    Public Function Clone() As cField
        ' The combo box list is copied into a new list, so changing the clone's list leaves this
        ' field's list as it was.
        Dim myField As New cField(TableKey, Key, DefaultName, Description, IsRepeatedAtTableBreaks, IsImportable,
                                  UnitsType, BlinkFlag, SpecialEffect, New List(Of String)(InteractiveDatabaseComboBoxList))
        ' FieldNumber is no constructor argument, so it is copied here; without this step the
        ' clone would have position 0.
        myField.FieldNumber = FieldNumber
        Return myField
    End Function

End Class
