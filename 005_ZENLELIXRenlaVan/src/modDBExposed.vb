''' <summary>
''' Types that the table classes share with the host program through CallBackDefinitions.
''' </summary>
Public Module modDBExposed

    Public Enum DBTableType
        DBTABLETYPE_INPUT
        DBTABLETYPE_OUTPUT
        DBTABLETYPE_DESIGN_DEFINITION_DATA
    End Enum

    ''' <summary>
    ''' Which item types the model holds, one flag per item type number. The host fills it in
    ''' (CallBackDefinitions.SetItemsExistForTableDefinition) and a table's DefineTable reads it.
    ''' </summary>
    Public Structure S_ItemTypeExists
        Public ItemType() As Boolean
    End Structure

    ''' <summary>
    ''' Which design items the model holds, one flag per design item number.
    ''' </summary>
    Public Structure S_DesignItemExists
        Public DesignItem() As Boolean
    End Structure

    ''' <summary>
    ''' The output options of one table, handed to the host's output options form.
    ''' </summary>
    Public Structure S_DBTableControl
        Public TableKey As String
    End Structure

    ''' <summary>
    ''' The kind of tables an export is for.
    ''' </summary>
    Public Structure S_TableTypeForDB
        Public TableType As DBTableType
    End Structure

    ''' <summary>
    ''' One item of a selection list (load case, combination): its name and whether it is chosen.
    ''' </summary>
    Public Structure S_ItemSelectionData
        Public Name As String
        Public IsSelected As Boolean
    End Structure

End Module
