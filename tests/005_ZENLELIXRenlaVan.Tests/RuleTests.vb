Imports System.Windows.Forms
Imports RenlaVanExample
Imports Xunit
Imports ZENLELIX.ZenvoTia

''' <summary>
''' The rules the jobs rest on: name checks, the error limit, field checks and unit conversion
''' on import.
''' </summary>
Public Class RuleTests
    Inherits Host

    <Fact>
    Public Sub InvalidTableSheetAndFieldNamesAreRefused()
        ' Registers a table for the duplicate checks below to hit; "COLUMNS" and "column sheet"
        ' are both refused against "Columns" and "Column Sheet", so those checks ignore case.
        DBFullTableList.Add("Columns", New S_DBTable With {.tname = "Columns", .ExcelName = "Column Sheet"})
        Dim msg As String = ""
        ' msg is reused, and each assertion on it reads the reason written by the name check just
        ' before it.
        Assert.False(Table.TableNameIsValid("", False, msg))
        Assert.Equal("Table name must be defined!", msg)
        ' A 65-character name is one past the 64-character limit that the message states.
        Assert.False(Table.TableNameIsValid(New String("T"c, 65), False, msg))
        Assert.StartsWith("Table name must be 64 characters or less:", msg)
        Assert.False(Table.TableNameIsValid("Beam.Props", False, msg))
        Assert.StartsWith("Table name can not contain the following characters:", msg)
        Assert.False(Table.TableNameIsValid("COLUMNS", False, msg))
        Assert.Equal("Duplicate table name:  COLUMNS", msg)
        Assert.True(Table.TableNameIsValid("Beam Properties", False, msg))

        ' A 32-character name is one past the 31-character limit for Excel names.
        Assert.False(Table.ExcelNameIsValid(New String("S"c, 32), False, msg))
        Assert.StartsWith("Excel name must be 31 characters or less:", msg)
        ' Only the result is checked for the slash, and the next call overwrites msg.
        Assert.False(Table.ExcelNameIsValid("Beams/Props", False, msg))
        Assert.False(Table.ExcelNameIsValid("column sheet", False, msg))
        Assert.Equal("Duplicate Excel name:  column sheet", msg)

        Assert.False(Table.FieldNameIsValid("Span", "", False, msg))
        Assert.Equal("Field name must be defined!", msg)
        ' The table already has a field called "Beam", as the import headers show. Renaming field
        ' Span to "BEAM" is refused, while "Span Length" passes.
        Assert.False(Table.FieldNameIsValid("Span", "BEAM", False, msg))
        Assert.True(Table.FieldNameIsValid("Span", "Span Length", False, msg))

        ' Both tables fail inside their constructors: one for a dot in the key, the other for an
        ' output table whose key is "Results" and whose importable flag is refused.
        Assert.StartsWith("Illegal table key detected:  Bad.Key", Assert.Throws(Of cException)(Function() New cBadKeyTable).Message)
        Assert.StartsWith("Illegal importable flag for table key Results", Assert.Throws(Of cException)(Function() New cBadFlagsTable).Message)
    End Sub

    <Fact>
    Public Sub InvalidNameSetByUserIsShownAndNotKept()
        ' DialogAnswerer presses the given button on each box shown and records it in Answered. An
        ' invalid name shows exactly one box, and the property keeps its old value.
        Using answerer As New DialogAnswerer(Sub(box) DialogAnswerer.Click(box, "OK"))
            Table.TableName = "Beam!"
            Assert.Single(answerer.Answered)
        End Using
        Assert.Equal("Beam Properties", Table.TableName)
    End Sub

    <Fact>
    Public Sub ErrorLimitPromptsAndStopsOrGoesOn()
        ' With a limit of 2, E1 is only counted, and E2 reaches the limit and asks; answering Yes
        ' makes the call return True.
        cTableBase.MaxDBImportErrors = 2
        Using answerer As New DialogAnswerer(Sub(box) DialogAnswerer.Click(box, "Yes"))
            Assert.False(Table.DBErrorMsg("E1", False, False, False))
            Assert.Empty(answerer.Answered)
            Assert.True(Table.DBErrorMsg("E2", False, False, False))
            Assert.Single(answerer.Answered)
        End Using

        ' Answering No at E3 returns False and sets NeverAbortDueToErrors. After that, E4 goes
        ' past the limit without a second box.
        Using answerer As New DialogAnswerer(Sub(box) DialogAnswerer.Click(box, "No"))
            Assert.False(Table.DBErrorMsg("E3", False, False, False))
            Assert.True(DBImportOptions.NeverAbortDueToErrors)
            Assert.False(Table.DBErrorMsg("E4", False, False, False))
            Assert.Single(answerer.Answered)
        End Using

        ' Warnings have their own limit, so with a limit of 1 the first warning already asks.
        cTableBase.MaxDBImportWarnings = 1
        Using answerer As New DialogAnswerer(Sub(box) DialogAnswerer.Click(box, "Yes"))
            Assert.True(Table.DBWarningMsg("W1", False, False, False))
            Assert.Single(answerer.Answered)
        End Using

        ' With messages off, E5 still returns True and is counted, giving five errors in all, but
        ' it adds nothing to the log.
        DBImportOptions.DoNotShowErrorMessages = True
        Dim log As String = cTableBase.DBImportErrorLog
        Assert.True(Table.DBErrorMsg("E5", False, False, False))
        Assert.Equal(log, cTableBase.DBImportErrorLog)
        Assert.Equal(5, cTableBase.NumberDBImportErrors)
    End Sub

    <Fact>
    Public Sub ImportOfMissingEmptyOrNonNumericFieldIsLoggedAndSkipped()
        ' The headers lack the "Point Load" column, and the log reports it as missing field Load
        ' for record 1.
        Dim log = Import({"Beam", "Span Length"}, {"B1", "10"})
        Assert.Contains("*** Error Message 1 ***" & vbNewLine & "Table name:  BEAM PROPERTIES" & vbNewLine &
                        "Record:  1" & vbNewLine & "Missing field Load.", log)

        ' Only the log text is cleared, so the Contains checks below cannot match text left by the
        ' first import.
        cTableBase.DBImportErrorLog = ""
        ' "ten" in record 1 is an error and the empty span in record 2 is a warning; both records
        ' are skipped, leaving only B3.
        log = Import({"Beam", "Span Length", "Point Load"}, {"B1", "ten", "1"}, {"B2", "", "2"}, {"B3", "30", "3"})
        Assert.Contains("Field name:  SPAN LENGTH" & vbNewLine & "Record:  1" & vbNewLine & "Not a number.", log)
        Assert.Contains("*** Warning Message 1 ***" & vbNewLine & "Table name:  BEAM PROPERTIES" & vbNewLine &
                        "Field name:  SPAN LENGTH" & vbNewLine & "Record:  2" & vbNewLine & "Empty field Span Length.", log)
        Assert.Equal({"B3"}, Model.Beams.Select(Function(b) b.Name))
        Assert.Equal({2, 1}, {cTableBase.NumberDBImportErrors, cTableBase.NumberDBImportWarnings})
    End Sub

    <Fact>
    Public Sub ImportConvertsFromDisplayUnitsToDatabaseUnits()
        xApplication.ObjectModel.CurrentDisplayUnitSet.Length = cUnits.eLength.ft
        xApplication.ObjectModel.CurrentDisplayUnitSet.Force = cUnits.eForce.kN
        ' With feet and kN on display, 20 ft is stored as 240 (20 × 12, inches). 44.482216152605
        ' kN is stored as 10, since 1 kip is 4.4482216152605 kN.
        Import({"Beam", "Span Length", "Point Load"}, {"B1", "20", "44.482216152605"})
        Assert.Equal(240.0, Model.Beams.Single().Span, 9)
        Assert.Equal(10.0, Model.Beams.Single().Load, 9)
    End Sub

End Class

''' <summary>
''' A beam table whose only change is a key containing a dot, used only to make its constructor
''' throw.
''' </summary>
Public Class cBadKeyTable
    Inherits cBeamTable
    Public Overrides ReadOnly Property TableKey As String
        Get
            Return "Bad.Key"
        End Get
    End Property
End Class

''' <summary>
''' An output-type beam table with the key "Results", used only to make its constructor refuse the
''' importable flag.
''' </summary>
Public Class cBadFlagsTable
    Inherits cBeamTable
    Public Overrides ReadOnly Property DefaultTableName As String
        Get
            Return "Beam Results"
        End Get
    End Property
    Public Overrides ReadOnly Property DefaultExcelName As String
        Get
            Return "Beam Results"
        End Get
    End Property
    Public Overrides ReadOnly Property TableKey As String
        Get
            Return "Results"
        End Get
    End Property
    Public Overrides ReadOnly Property TableType As DBTableType
        Get
            Return DBTableType.DBTABLETYPE_OUTPUT
        End Get
    End Property
End Class
