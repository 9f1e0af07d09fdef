' Turns the text of an allowables header block into a list of records, then renders those records
' as three HTML tables. ParseHeaderBlockContents walks the block's stored contents and passes the
' unread remainder to ParseElementContents again and again until no text is left. Each call reads
' 153 items in a fixed order: items 1 to 126 go into fields of a new record, and items 127 to 153
' are read and thrown away. A record is appended to Allowables only when every one of its items
' was read, and the first failed read stops the whole parse. ToHTML renders whatever Allowables
' holds when it is called. It uses the same item numbering to split each record's items across the
' three tables.
Imports ZENLELIX.PropGrid

Namespace HeaderBlocks
''' <summary>
''' Version 5 reader for the allowables block. The base class supplies the stored contents in
''' m_HeaderContents, the Allowables list, and the ReadDouble and ReadString helpers. This class
''' fixes the order and number of items in one record and the layout of the HTML. Both overrides
''' number the items 1 to 153 the same way. Adding, removing or reordering an item therefore means
''' changing the reads, the table headers and the body cells together, or the columns will no longer
''' match the values.
''' </summary>
Public Class cC2HeaderBlock_Allowables_V5
    Inherits ZENLELIX.C2Interface.HeaderBlocks.cC2HeaderBlock_Allowables

    ''' <summary>
    ''' For V5 Empty Constructor is private and not used to fulfill the requirement of an abstract base class.
    ''' </summary>
    Private Sub New()
        ' Nothing in this class calls this constructor. The fresh cHeaderBlockGenerationData and
        ' the Unknown minor version it passes to the base are therefore never reached by outside
        ' code. Any instance built from outside carries the generation data and minor version
        ' given to the public constructor below.
        MyBase.New(New Factory.cHeaderBlockGenerationData, Factory.cC2ModelFactory.eC2FileVersionMinor.Unknown)
    End Sub
    ''' <summary>
    ''' Standard Constructor for Version 5.
    ''' </summary>
    ''' <param name="inBlockGenerationData"></param>
    Public Sub New(inBlockGenerationData As Factory.cHeaderBlockGenerationData, inVersionMinor As Factory.cC2ModelFactory.eC2FileVersionMinor)
        ' Hands both arguments straight to the base constructor. This class declares no fields of
        ' its own, so everything it later parses is stored through members of the base, such as
        ' m_HeaderContents and Allowables.
        MyBase.New(inBlockGenerationData, inVersionMinor)
    End Sub

    ''' <summary>
    ''' Parses the whole block by calling ParseElementContents repeatedly. Each call consumes one
    ''' complete record from the front of the remaining text and appends it to Allowables. The
    ''' method returns True only when the text is used up exactly at a record boundary, and returns
    ''' False as soon as one record fails. Both optional arguments are passed unchanged to every
    ''' call. Turning off graphical logging here therefore silences the per-item warnings as well as
    ''' the final count message.
    ''' </summary>
    Friend Overrides Function ParseHeaderBlockContents(Optional inGraphicalLoggingEnabled As Boolean = True, Optional inMessageFormat As Logger.cLogManager.eStoredFonts = Logger.cLogManager.eStoredFonts.using_log_settings) As Boolean

        ' Works on a local copy of the stored contents, so m_HeaderContents itself is left as it
        ' was and a later parse would start again from its beginning. Allowables is not cleared
        ' here, so records from an earlier call stay in front of the new ones, and the record
        ' numbers in log messages continue on from them.
        Dim lcRemainingString As String = m_HeaderContents

        ' The loop stops only when the remainder is exactly empty. In Visual Basic a Nothing
        ' string compares equal to "", so empty or missing contents skip the loop entirely and go
        ' straight to the count message with no records added. Any leftover text that is not empty
        ' starts another record attempt, however short that text is.
        Do Until lcRemainingString = ""

            ' The same variable is passed as the starting text and as the ByRef output. After a
            ' successful call it holds only the text that follows the record just read, and the
            ' next pass of the loop continues from there. On failure the output is not assigned,
            ' so the variable still starts at the failed record.
            If ParseElementContents(lcRemainingString, lcRemainingString, inGraphicalLoggingEnabled, inMessageFormat) = False Then
                ' Records that parsed before the failure stay in Allowables, and the count message
                ' below is skipped. Example: starting from an empty list with three records in the
                ' text, if the second record fails, Allowables keeps one record and this method
                ' returns False.
                Return False
            End If

        Loop

        ' The count is logged only on the success path and only when graphical logging is on. A
        ' failed parse leaves the per-item warning as its last message instead.
        If inGraphicalLoggingEnabled Then
            ' Allowables.Count is the size of the whole list, so it includes any records that were
            ' already there before this call, not only those found in this pass. The message is
            ' logged at debug level, unlike the per-item warnings.
            Logger.cLogManager.LogManager.AddMessage($"{ Allowables.Count} Allowable Blocks detected", Logger.eMessageLevel.mDebug, inMessageFormat)
        End If


        ' Reaching this line means every record parsed and the text was used up. An empty block
        ' also reaches here and counts as success with zero records.
        Return True

    End Function

    ''' <summary>
    ''' Reads one record from the front of inStartingString. Items 1 to 126 go into fields of a new
    ''' sC2Allowables, and items 127 to 153 are read and discarded. Each read takes its item off the
    ''' front of a local remainder. The first failing read logs a warning naming the record and the
    ''' item, then returns False without touching outRemainingString or Allowables. On success the
    ''' record is appended, and outRemainingString receives the text that follows item 153.
    ''' </summary>
    Private Function ParseElementContents(inStartingString As String, ByRef outRemainingString As String, Optional inGraphicalLoggingEnabled As Boolean = True, Optional inMessageFormat As Logger.cLogManager.eStoredFonts = Logger.cLogManager.eStoredFonts.using_log_settings) As Boolean

        ' Every read below both consumes from this local remainder and writes back to it.
        ' inStartingString is passed by value and is not changed. Because outRemainingString is
        ' assigned only at the very end, a failed record leaves the caller's variable pointing at
        ' the start of that record.
        Dim lcRemainingString As String = inStartingString
        ' This is one-based and used only in log messages, so log index 1 matches the row
        ' labelled id(1) in ToHTML.
        Dim lcIndex As Integer = Allowables.Count + 1
        ' A fresh record is created on each call, so no field carries over from the previous
        ' record. Other code can see it only after it is added to Allowables at the end.
        Dim lcAllowables As New C2Interface.Structures.sC2Allowables

        'PRE-1996 tABLES
#Region "Allowable Block pt-1"
        'Pre-1996 tables
        'ITEM 1
        If (ReadDouble(lcRemainingString, 13, lcAllowables.ColdAllowableStress, lcRemainingString)) = False Then
            ' Every numeric item follows this pattern. The read gets the current remainder, the
            ' same 13 as its second argument, the record field that receives the value, and the
            ' remainder again to receive the text that is left. Warnings reach the log only when
            ' graphical logging is on. The return of False happens either way, so with logging off
            ' the parse still stops at the same item.
            If inGraphicalLoggingEnabled Then
                ' Messages carry the one-based record number but no item number. The wording of
                ' the warning is therefore the only thing in the log that identifies which of
                ' items 1 to 126 failed.
                Logger.cLogManager.LogManager.AddMessage(String.Format("Allowable {0} - Unable to read Cold Allowable Stress", lcIndex), Logger.eMessageLevel.mWarning, inMessageFormat)
            End If
            ' Returning here drops lcAllowables before any value is kept. Nothing has been added
            ' to Allowables, so the partial record never appears in ToHTML output.
            Return False
        End If

        'ITEM 2
        If (ReadDouble(lcRemainingString, 13, lcAllowables.HotAllowable_ThermalCase1, lcRemainingString)) = False Then
            ' Items 2 to 4 hold the hot allowables for thermal cases 1 to 3, and items 5 to 7 hold
            ' the matching reduction factors. Cases 4 to 9 come later, at items 13 to 18 and 19 to
            ' 24. The case number is therefore not one fixed offset from the item number across
            ' the whole record.
            If inGraphicalLoggingEnabled Then
                Logger.cLogManager.LogManager.AddMessage(String.Format("Allowable {0} - Unable to read Hot Allowable - Thermal Case 1", lcIndex), Logger.eMessageLevel.mWarning, inMessageFormat)
            End If
            Return False
        End If

        'ITEM 3
        If (ReadDouble(lcRemainingString, 13, lcAllowables.HotAllowable_ThermalCase2, lcRemainingString)) = False Then
            If inGraphicalLoggingEnabled Then
                Logger.cLogManager.LogManager.AddMessage(String.Format("Allowable {0} - Unable to read Hot Allowable - Thermal Case 2", lcIndex), Logger.eMessageLevel.mWarning, inMessageFormat)
            End If
            Return False
        End If

        'ITEM 4
        If (ReadDouble(lcRemainingString, 13, lcAllowables.HotAllowable_ThermalCase3, lcRemainingString)) = False Then
            If inGraphicalLoggingEnabled Then
                Logger.cLogManager.LogManager.AddMessage(String.Format("Allowable {0} - Unable to read Hot Allowable - Thermal Case 3", lcIndex), Logger.eMessageLevel.mWarning, inMessageFormat)
            End If
            Return False
        End If

        'ITEM 5
        If (ReadDouble(lcRemainingString, 13, lcAllowables.CodeCycleReductionFactor_ThermalCase1, lcRemainingString)) = False Then
            ' Item 5 fills CodeCycleReductionFactor_ThermalCase1, the first of the three reduction
            ' factors that follow the three hot allowables. Case n of this group is item n+4, so
            ' case 3 is item 7.
            If inGraphicalLoggingEnabled Then
                Logger.cLogManager.LogManager.AddMessage(String.Format("Allowable {0} - Unable to read Cold Cycle Reduction Factor - Thermal Case 1", lcIndex), Logger.eMessageLevel.mWarning, inMessageFormat)
            End If
            Return False
        End If

        'ITEM 6
        If (ReadDouble(lcRemainingString, 13, lcAllowables.CodeCycleReductionFactor_ThermalCase2, lcRemainingString)) = False Then
            If inGraphicalLoggingEnabled Then
                Logger.cLogManager.LogManager.AddMessage(String.Format("Allowable {0} - Unable to read Cold Cycle Reduction Factor - Thermal Case 2", lcIndex), Logger.eMessageLevel.mWarning, inMessageFormat)
            End If
            Return False
        End If

        'ITEM 7
        If (ReadDouble(lcRemainingString, 13, lcAllowables.CodeCycleReductionFactor_ThermalCase3, lcRemainingString)) = False Then
            If inGraphicalLoggingEnabled Then
                Logger.cLogManager.LogManager.AddMessage(String.Format("Allowable {0} - Unable to read Cold Cycle Reduction Factor - Thermal Case 3", lcIndex), Logger.eMessageLevel.mWarning, inMessageFormat)
            End If
            Return False
        End If

        'ITEM 8
        If (ReadDouble(lcRemainingString, 13, lcAllowables.Eff, lcRemainingString)) = False Then
            ' Items 8 to 12 are single values that are not part of any per-case series. They are
            ' stored in Eff, Sy, Fac, PMax and PipingCodeID, in that order.
            If inGraphicalLoggingEnabled Then
                Logger.cLogManager.LogManager.AddMessage(String.Format("Allowable {0} - Unable to read Eff", lcIndex), Logger.eMessageLevel.mWarning, inMessageFormat)
            End If
            Return False
        End If

        'ITEM 9
        If (ReadDouble(lcRemainingString, 13, lcAllowables.Sy, lcRemainingString)) = False Then
            If inGraphicalLoggingEnabled Then
                Logger.cLogManager.LogManager.AddMessage(String.Format("Allowable {0} - Unable to read Sy", lcIndex), Logger.eMessageLevel.mWarning, inMessageFormat)
            End If
            Return False
        End If

        'ITEM 10
        If (ReadDouble(lcRemainingString, 13, lcAllowables.Fac, lcRemainingString)) = False Then
            If inGraphicalLoggingEnabled Then
                Logger.cLogManager.LogManager.AddMessage(String.Format("Allowable {0} - Unable to read Fac", lcIndex), Logger.eMessageLevel.mWarning, inMessageFormat)
            End If
            Return False
        End If

        'ITEM 11
        If (ReadDouble(lcRemainingString, 13, lcAllowables.PMax, lcRemainingString)) = False Then
            If inGraphicalLoggingEnabled Then
                Logger.cLogManager.LogManager.AddMessage(String.Format("Allowable {0} - Unable to read PMax", lcIndex), Logger.eMessageLevel.mWarning, inMessageFormat)
            End If
            Return False
        End If

        'ITEM 12
        If (ReadDouble(lcRemainingString, 13, lcAllowables.PipingCodeID, lcRemainingString)) = False Then
            ' Item 12 ends the first run of single values. After it the hot allowables resume at
            ' case 4. Inserting or removing an item before this point would shift cases 4 to 9 and
            ' everything after them by the same amount.
            If inGraphicalLoggingEnabled Then
                Logger.cLogManager.LogManager.AddMessage(String.Format("Allowable {0} - Unable to read Piping Code ID", lcIndex), Logger.eMessageLevel.mWarning, inMessageFormat)
            End If
            Return False
        End If


        'ITEM 13
        If (ReadDouble(lcRemainingString, 13, lcAllowables.HotAllowable_ThermalCase4, lcRemainingString)) = False Then
            ' Items 13 to 18 are the hot allowables for cases 4 to 9, so case n sits at item n+9
            ' here, while cases 1 to 3 sit at items 2 to 4. Example: case 7 is item 16.
            If inGraphicalLoggingEnabled Then
                Logger.cLogManager.LogManager.AddMessage(String.Format("Allowable {0} - Unable to read Hot Allowable - Thermal Case 4", lcIndex), Logger.eMessageLevel.mWarning, inMessageFormat)
            End If
            Return False
        End If

        'ITEM 14
        If (ReadDouble(lcRemainingString, 13, lcAllowables.HotAllowable_ThermalCase5, lcRemainingString)) = False Then
            If inGraphicalLoggingEnabled Then
                Logger.cLogManager.LogManager.AddMessage(String.Format("Allowable {0} - Unable to read Hot Allowable - Thermal Case 5", lcIndex), Logger.eMessageLevel.mWarning, inMessageFormat)
            End If
            Return False
        End If

        'ITEM 15
        If (ReadDouble(lcRemainingString, 13, lcAllowables.HotAllowable_ThermalCase6, lcRemainingString)) = False Then
            If inGraphicalLoggingEnabled Then
                Logger.cLogManager.LogManager.AddMessage(String.Format("Allowable {0} - Unable to read Hot Allowable - Thermal Case 6", lcIndex), Logger.eMessageLevel.mWarning, inMessageFormat)
            End If
            Return False
        End If

        'ITEM 16
        If (ReadDouble(lcRemainingString, 13, lcAllowables.HotAllowable_ThermalCase7, lcRemainingString)) = False Then
            If inGraphicalLoggingEnabled Then
                Logger.cLogManager.LogManager.AddMessage(String.Format("Allowable {0} - Unable to read Hot Allowable - Thermal Case 7", lcIndex), Logger.eMessageLevel.mWarning, inMessageFormat)
            End If
            Return False
        End If

        'ITEM 17
        If (ReadDouble(lcRemainingString, 13, lcAllowables.HotAllowable_ThermalCase8, lcRemainingString)) = False Then
            If inGraphicalLoggingEnabled Then
                Logger.cLogManager.LogManager.AddMessage(String.Format("Allowable {0} - Unable to read Hot Allowable - Thermal Case 8", lcIndex), Logger.eMessageLevel.mWarning, inMessageFormat)
            End If
            Return False
        End If

        'ITEM 18
        If (ReadDouble(lcRemainingString, 13, lcAllowables.HotAllowable_ThermalCase9, lcRemainingString)) = False Then
            If inGraphicalLoggingEnabled Then
                Logger.cLogManager.LogManager.AddMessage(String.Format("Allowable {0} - Unable to read Hot Allowable - Thermal Case 9", lcIndex), Logger.eMessageLevel.mWarning, inMessageFormat)
            End If
            Return False
        End If

        'ITEM 19
        If (ReadDouble(lcRemainingString, 13, lcAllowables.CodeCycleReductionFactor_ThermalCase4, lcRemainingString)) = False Then
            ' Items 19 to 24 are the reduction factors for cases 4 to 9, so case n is item n+15:
            ' case 4 is item 19 and case 9 is item 24. Together with items 5 to 7 this gives a
            ' factor for each of the nine cases.
            If inGraphicalLoggingEnabled Then
                Logger.cLogManager.LogManager.AddMessage(String.Format("Allowable {0} - Unable to read Code Cyclic Reduction Factor - Thermal Case 4", lcIndex), Logger.eMessageLevel.mWarning, inMessageFormat)
            End If
            Return False
        End If

        'ITEM 20
        If (ReadDouble(lcRemainingString, 13, lcAllowables.CodeCycleReductionFactor_ThermalCase5, lcRemainingString)) = False Then
            If inGraphicalLoggingEnabled Then
                Logger.cLogManager.LogManager.AddMessage(String.Format("Allowable {0} - Unable to read Code Cyclic Reduction Factor - Thermal Case 5", lcIndex), Logger.eMessageLevel.mWarning, inMessageFormat)
            End If
            Return False
        End If

        'ITEM 21
        If (ReadDouble(lcRemainingString, 13, lcAllowables.CodeCycleReductionFactor_ThermalCase6, lcRemainingString)) = False Then
            If inGraphicalLoggingEnabled Then
                Logger.cLogManager.LogManager.AddMessage(String.Format("Allowable {0} - Unable to read Code Cyclic Reduction Factor - Thermal Case 6", lcIndex), Logger.eMessageLevel.mWarning, inMessageFormat)
            End If
            Return False
        End If

        'ITEM 22
        If (ReadDouble(lcRemainingString, 13, lcAllowables.CodeCycleReductionFactor_ThermalCase7, lcRemainingString)) = False Then
            If inGraphicalLoggingEnabled Then
                Logger.cLogManager.LogManager.AddMessage(String.Format("Allowable {0} - Unable to read Code Cyclic Reduction Factor - Thermal Case 7", lcIndex), Logger.eMessageLevel.mWarning, inMessageFormat)
            End If
            Return False
        End If

        'ITEM 23
        If (ReadDouble(lcRemainingString, 13, lcAllowables.CodeCycleReductionFactor_ThermalCase8, lcRemainingString)) = False Then
            If inGraphicalLoggingEnabled Then
                Logger.cLogManager.LogManager.AddMessage(String.Format("Allowable {0} - Unable to read Code Cyclic Reduction Factor - Thermal Case 8", lcIndex), Logger.eMessageLevel.mWarning, inMessageFormat)
            End If
            Return False
        End If

        'ITEM 24
        If (ReadDouble(lcRemainingString, 13, lcAllowables.CodeCycleReductionFactor_ThermalCase9, lcRemainingString)) = False Then
            If inGraphicalLoggingEnabled Then
                Logger.cLogManager.LogManager.AddMessage(String.Format("Allowable {0} - Unable to read Code Cyclic Reduction Factor - Thermal Case 9", lcIndex), Logger.eMessageLevel.mWarning, inMessageFormat)
            End If
            Return False
        End If

        'ITEM 25
        If (ReadDouble(lcRemainingString, 13, lcAllowables.ButtWeldClassDFatiguePairs_Cycles_1, lcRemainingString)) = False Then
            ' Each fatigue class takes sixteen items: eight cycle values, then eight stress
            ' values. For butt weld class D that is items 25 to 32 for cycles 1 to 8 and items 33
            ' to 40 for stresses 1 to 8. Pair n therefore joins item 24+n with item 32+n; for
            ' example, pair 3 is items 27 and 35.
            If inGraphicalLoggingEnabled Then
                Logger.cLogManager.LogManager.AddMessage(String.Format("Allowable {0} - Unable to read Butt Weld Class D Fatigue Pairs - Cycles - 1", lcIndex), Logger.eMessageLevel.mWarning, inMessageFormat)
            End If
            Return False
        End If

        'ITEM 26
        If (ReadDouble(lcRemainingString, 13, lcAllowables.ButtWeldClassDFatiguePairs_Cycles_2, lcRemainingString)) = False Then
            If inGraphicalLoggingEnabled Then
                Logger.cLogManager.LogManager.AddMessage(String.Format("Allowable {0} - Unable to read Butt Weld Class D Fatigue Pairs - Cycles - 2", lcIndex), Logger.eMessageLevel.mWarning, inMessageFormat)
            End If
            Return False
        End If

        'ITEM 27
        If (ReadDouble(lcRemainingString, 13, lcAllowables.ButtWeldClassDFatiguePairs_Cycles_3, lcRemainingString)) = False Then
            If inGraphicalLoggingEnabled Then
                Logger.cLogManager.LogManager.AddMessage(String.Format("Allowable {0} - Unable to read Butt Weld Class D Fatigue Pairs - Cycles - 3", lcIndex), Logger.eMessageLevel.mWarning, inMessageFormat)
            End If
            Return False
        End If

        'ITEM 28
        If (ReadDouble(lcRemainingString, 13, lcAllowables.ButtWeldClassDFatiguePairs_Cycles_4, lcRemainingString)) = False Then
            If inGraphicalLoggingEnabled Then
                Logger.cLogManager.LogManager.AddMessage(String.Format("Allowable {0} - Unable to read Butt Weld Class D Fatigue Pairs - Cycles - 4", lcIndex), Logger.eMessageLevel.mWarning, inMessageFormat)
            End If
            Return False
        End If

        'ITEM 29
        If (ReadDouble(lcRemainingString, 13, lcAllowables.ButtWeldClassDFatiguePairs_Cycles_5, lcRemainingString)) = False Then
            If inGraphicalLoggingEnabled Then
                Logger.cLogManager.LogManager.AddMessage(String.Format("Allowable {0} - Unable to read Butt Weld Class D Fatigue Pairs - Cycles - 5", lcIndex), Logger.eMessageLevel.mWarning, inMessageFormat)
            End If
            Return False
        End If

        'ITEM 30
        If (ReadDouble(lcRemainingString, 13, lcAllowables.ButtWeldClassDFatiguePairs_Cycles_6, lcRemainingString)) = False Then
            If inGraphicalLoggingEnabled Then
                Logger.cLogManager.LogManager.AddMessage(String.Format("Allowable {0} - Unable to read Butt Weld Class D Fatigue Pairs - Cycles - 6", lcIndex), Logger.eMessageLevel.mWarning, inMessageFormat)
            End If
            Return False
        End If

        'ITEM 31
        If (ReadDouble(lcRemainingString, 13, lcAllowables.ButtWeldClassDFatiguePairs_Cycles_7, lcRemainingString)) = False Then
            If inGraphicalLoggingEnabled Then
                Logger.cLogManager.LogManager.AddMessage(String.Format("Allowable {0} - Unable to read Butt Weld Class D Fatigue Pairs - Cycles - 7", lcIndex), Logger.eMessageLevel.mWarning, inMessageFormat)
            End If
            Return False
        End If

        'ITEM 32
        If (ReadDouble(lcRemainingString, 13, lcAllowables.ButtWeldClassDFatiguePairs_Cycles_8, lcRemainingString)) = False Then
            If inGraphicalLoggingEnabled Then
                Logger.cLogManager.LogManager.AddMessage(String.Format("Allowable {0} - Unable to read Butt Weld Class D Fatigue Pairs - Cycles - 8", lcIndex), Logger.eMessageLevel.mWarning, inMessageFormat)
            End If
            Return False
        End If


        'ITEM 33
        If (ReadDouble(lcRemainingString, 13, lcAllowables.ButtWeldClassDFatiguePairs_Stresses_1, lcRemainingString)) = False Then
            ' Class D stress 1, at item 33, pairs with cycles 1 at item 25. The same eight-item
            ' gap holds for every pair from 1 to 8, and stress 8 at item 40 closes the first
            ' region.
            If inGraphicalLoggingEnabled Then
                Logger.cLogManager.LogManager.AddMessage(String.Format("Allowable {0} - Unable to read Butt Weld Class D Fatigue Pairs - Stresses - 1", lcIndex), Logger.eMessageLevel.mWarning, inMessageFormat)
            End If
            Return False
        End If

        'ITEM 34
        If (ReadDouble(lcRemainingString, 13, lcAllowables.ButtWeldClassDFatiguePairs_Stresses_2, lcRemainingString)) = False Then
            If inGraphicalLoggingEnabled Then
                Logger.cLogManager.LogManager.AddMessage(String.Format("Allowable {0} - Unable to read Butt Weld Class D Fatigue Pairs - Stresses - 2", lcIndex), Logger.eMessageLevel.mWarning, inMessageFormat)
            End If
            Return False
        End If

        'ITEM 35
        If (ReadDouble(lcRemainingString, 13, lcAllowables.ButtWeldClassDFatiguePairs_Stresses_3, lcRemainingString)) = False Then
            If inGraphicalLoggingEnabled Then
                Logger.cLogManager.LogManager.AddMessage(String.Format("Allowable {0} - Unable to read Butt Weld Class D Fatigue Pairs - Stresses - 3", lcIndex), Logger.eMessageLevel.mWarning, inMessageFormat)
            End If
            Return False
        End If

        'ITEM 36
        If (ReadDouble(lcRemainingString, 13, lcAllowables.ButtWeldClassDFatiguePairs_Stresses_4, lcRemainingString)) = False Then
            If inGraphicalLoggingEnabled Then
                Logger.cLogManager.LogManager.AddMessage(String.Format("Allowable {0} - Unable to read Butt Weld Class D Fatigue Pairs - Stresses - 4", lcIndex), Logger.eMessageLevel.mWarning, inMessageFormat)
            End If
            Return False
        End If

        'ITEM 37
        If (ReadDouble(lcRemainingString, 13, lcAllowables.ButtWeldClassDFatiguePairs_Stresses_5, lcRemainingString)) = False Then
            If inGraphicalLoggingEnabled Then
                Logger.cLogManager.LogManager.AddMessage(String.Format("Allowable {0} - Unable to read Butt Weld Class D Fatigue Pairs - Stresses - 5", lcIndex), Logger.eMessageLevel.mWarning, inMessageFormat)
            End If
            Return False
        End If

        'ITEM 38
        If (ReadDouble(lcRemainingString, 13, lcAllowables.ButtWeldClassDFatiguePairs_Stresses_6, lcRemainingString)) = False Then
            If inGraphicalLoggingEnabled Then
                Logger.cLogManager.LogManager.AddMessage(String.Format("Allowable {0} - Unable to read Butt Weld Class D Fatigue Pairs - Stresses - 6", lcIndex), Logger.eMessageLevel.mWarning, inMessageFormat)
            End If
            Return False
        End If

        'ITEM 39
        If (ReadDouble(lcRemainingString, 13, lcAllowables.ButtWeldClassDFatiguePairs_Stresses_7, lcRemainingString)) = False Then
            If inGraphicalLoggingEnabled Then
                Logger.cLogManager.LogManager.AddMessage(String.Format("Allowable {0} - Unable to read Butt Weld Class D Fatigue Pairs - Stresses - 7", lcIndex), Logger.eMessageLevel.mWarning, inMessageFormat)
            End If
            Return False
        End If

        'ITEM 40
        If (ReadDouble(lcRemainingString, 13, lcAllowables.ButtWeldClassDFatiguePairs_Stresses_8, lcRemainingString)) = False Then
            If inGraphicalLoggingEnabled Then
                Logger.cLogManager.LogManager.AddMessage(String.Format("Allowable {0} - Unable to read Butt Weld Class D Fatigue Pairs - Stresses - 8", lcIndex), Logger.eMessageLevel.mWarning, inMessageFormat)
            End If
            Return False
        End If
#End Region

#Region "Allowable Block pt-2"

        'ITEM 41
        If (ReadDouble(lcRemainingString, 13, lcAllowables.FilletWeldClassEFatiguePairs_Cycles_1, lcRemainingString)) = False Then
            ' Items 41 to 104 form the second region and fill the second HTML table. They repeat
            ' the sixteen-item layout for four more classes: fillet weld class E at 41 to 56,
            ' class F at 57 to 72, class G at 73 to 88 and class W at 89 to 104. The k-th class in
            ' this list starts at item 41+16(k-1); class G, the third, starts at 73.
            If inGraphicalLoggingEnabled Then
                Logger.cLogManager.LogManager.AddMessage(String.Format("Allowable {0} - Unable to read Fillet Weld Class E Fatigure Pairs - Cycles - 1", lcIndex), Logger.eMessageLevel.mWarning, inMessageFormat)
            End If
            Return False
        End If

        'ITEM 42
        If (ReadDouble(lcRemainingString, 13, lcAllowables.FilletWeldClassEFatiguePairs_Cycles_2, lcRemainingString)) = False Then
            If inGraphicalLoggingEnabled Then
                Logger.cLogManager.LogManager.AddMessage(String.Format("Allowable {0} - Unable to read Fillet Weld Class E Fatigure Pairs - Cycles - 2", lcIndex), Logger.eMessageLevel.mWarning, inMessageFormat)
            End If
            Return False
        End If

        'ITEM 43
        If (ReadDouble(lcRemainingString, 13, lcAllowables.FilletWeldClassEFatiguePairs_Cycles_3, lcRemainingString)) = False Then
            If inGraphicalLoggingEnabled Then
                Logger.cLogManager.LogManager.AddMessage(String.Format("Allowable {0} - Unable to read Fillet Weld Class E Fatigure Pairs - Cycles - 3", lcIndex), Logger.eMessageLevel.mWarning, inMessageFormat)
            End If
            Return False
        End If

        'ITEM 44
        If (ReadDouble(lcRemainingString, 13, lcAllowables.FilletWeldClassEFatiguePairs_Cycles_4, lcRemainingString)) = False Then
            If inGraphicalLoggingEnabled Then
                Logger.cLogManager.LogManager.AddMessage(String.Format("Allowable {0} - Unable to read Fillet Weld Class E Fatigure Pairs - Cycles - 4", lcIndex), Logger.eMessageLevel.mWarning, inMessageFormat)
            End If
            Return False
        End If

        'ITEM 45
        If (ReadDouble(lcRemainingString, 13, lcAllowables.FilletWeldClassEFatiguePairs_Cycles_5, lcRemainingString)) = False Then
            If inGraphicalLoggingEnabled Then
                Logger.cLogManager.LogManager.AddMessage(String.Format("Allowable {0} - Unable to read Fillet Weld Class E Fatigure Pairs - Cycles - 5", lcIndex), Logger.eMessageLevel.mWarning, inMessageFormat)
            End If
            Return False
        End If

        'ITEM 46
        If (ReadDouble(lcRemainingString, 13, lcAllowables.FilletWeldClassEFatiguePairs_Cycles_6, lcRemainingString)) = False Then
            If inGraphicalLoggingEnabled Then
                Logger.cLogManager.LogManager.AddMessage(String.Format("Allowable {0} - Unable to read Fillet Weld Class E Fatigure Pairs - Cycles - 6", lcIndex), Logger.eMessageLevel.mWarning, inMessageFormat)
            End If
            Return False
        End If

        'ITEM 47
        If (ReadDouble(lcRemainingString, 13, lcAllowables.FilletWeldClassEFatiguePairs_Cycles_7, lcRemainingString)) = False Then
            If inGraphicalLoggingEnabled Then
                Logger.cLogManager.LogManager.AddMessage(String.Format("Allowable {0} - Unable to read Fillet Weld Class E Fatigure Pairs - Cycles - 7", lcIndex), Logger.eMessageLevel.mWarning, inMessageFormat)
            End If
            Return False
        End If

        'ITEM 48
        If (ReadDouble(lcRemainingString, 13, lcAllowables.FilletWeldClassEFatiguePairs_Cycles_8, lcRemainingString)) = False Then
            If inGraphicalLoggingEnabled Then
                Logger.cLogManager.LogManager.AddMessage(String.Format("Allowable {0} - Unable to read Fillet Weld Class E Fatigure Pairs - Cycles - 8", lcIndex), Logger.eMessageLevel.mWarning, inMessageFormat)
            End If
            Return False
        End If


        'ITEM 49
        If (ReadDouble(lcRemainingString, 13, lcAllowables.FilletWeldClassEFatiguePairs_Stresses_1, lcRemainingString)) = False Then
            ' Item 49 starts the class E stresses. Stress n is item 48+n and pairs with cycles n
            ' at item 40+n, so stress 8 at item 56 pairs with item 48.
            If inGraphicalLoggingEnabled Then
                Logger.cLogManager.LogManager.AddMessage(String.Format("Allowable {0} - Unable to read Fillet Weld Class E Fatigue Pairs - Stress - 1", lcIndex), Logger.eMessageLevel.mWarning, inMessageFormat)
            End If
            Return False
        End If

        'ITEM 50
        If (ReadDouble(lcRemainingString, 13, lcAllowables.FilletWeldClassEFatiguePairs_Stresses_2, lcRemainingString)) = False Then
            If inGraphicalLoggingEnabled Then
                Logger.cLogManager.LogManager.AddMessage(String.Format("Allowable {0} - Unable to read Fillet Weld Class E Fatigue Pairs - Stress - 2", lcIndex), Logger.eMessageLevel.mWarning, inMessageFormat)
            End If
            Return False
        End If

        'ITEM 51
        If (ReadDouble(lcRemainingString, 13, lcAllowables.FilletWeldClassEFatiguePairs_Stresses_3, lcRemainingString)) = False Then
            If inGraphicalLoggingEnabled Then
                Logger.cLogManager.LogManager.AddMessage(String.Format("Allowable {0} - Unable to read Fillet Weld Class E Fatigue Pairs - Stress - 3", lcIndex), Logger.eMessageLevel.mWarning, inMessageFormat)
            End If
            Return False
        End If

        'ITEM 52
        If (ReadDouble(lcRemainingString, 13, lcAllowables.FilletWeldClassEFatiguePairs_Stresses_4, lcRemainingString)) = False Then
            If inGraphicalLoggingEnabled Then
                Logger.cLogManager.LogManager.AddMessage(String.Format("Allowable {0} - Unable to read Fillet Weld Class E Fatigue Pairs - Stress - 4", lcIndex), Logger.eMessageLevel.mWarning, inMessageFormat)
            End If
            Return False
        End If

        'ITEM 53
        If (ReadDouble(lcRemainingString, 13, lcAllowables.FilletWeldClassEFatiguePairs_Stresses_5, lcRemainingString)) = False Then
            If inGraphicalLoggingEnabled Then
                Logger.cLogManager.LogManager.AddMessage(String.Format("Allowable {0} - Unable to read Fillet Weld Class E Fatigue Pairs - Stress - 5", lcIndex), Logger.eMessageLevel.mWarning, inMessageFormat)
            End If
            Return False
        End If

        'ITEM 54
        If (ReadDouble(lcRemainingString, 13, lcAllowables.FilletWeldClassEFatiguePairs_Stresses_6, lcRemainingString)) = False Then
            If inGraphicalLoggingEnabled Then
                Logger.cLogManager.LogManager.AddMessage(String.Format("Allowable {0} - Unable to read Fillet Weld Class E Fatigue Pairs - Stress - 6", lcIndex), Logger.eMessageLevel.mWarning, inMessageFormat)
            End If
            Return False
        End If

        'ITEM 55
        If (ReadDouble(lcRemainingString, 13, lcAllowables.FilletWeldClassEFatiguePairs_Stresses_7, lcRemainingString)) = False Then
            If inGraphicalLoggingEnabled Then
                Logger.cLogManager.LogManager.AddMessage(String.Format("Allowable {0} - Unable to read Fillet Weld Class E Fatigue Pairs - Stress - 7", lcIndex), Logger.eMessageLevel.mWarning, inMessageFormat)
            End If
            Return False
        End If

        'ITEM 56
        If (ReadDouble(lcRemainingString, 13, lcAllowables.FilletWeldClassEFatiguePairs_Stresses_8, lcRemainingString)) = False Then
            If inGraphicalLoggingEnabled Then
                Logger.cLogManager.LogManager.AddMessage(String.Format("Allowable {0} - Unable to read Fillet Weld Class E Fatigue Pairs - Stress - 8", lcIndex), Logger.eMessageLevel.mWarning, inMessageFormat)
            End If
            Return False
        End If


        'ITEM 57
        If (ReadDouble(lcRemainingString, 13, lcAllowables.ClassFFatiguePairs_Cycles_1, lcRemainingString)) = False Then
            ' Item 57 starts class F. Items 1 to 56 must all have been read before it, so any
            ' earlier failure means this read is never reached.
            If inGraphicalLoggingEnabled Then
                Logger.cLogManager.LogManager.AddMessage(String.Format("Allowable {0} - Unable to read Class F Fatigue pairs - Cycles - 1", lcIndex), Logger.eMessageLevel.mWarning, inMessageFormat)
            End If
            Return False
        End If

        'ITEM 58
        If (ReadDouble(lcRemainingString, 13, lcAllowables.ClassFFatiguePairs_Cycles_2, lcRemainingString)) = False Then
            If inGraphicalLoggingEnabled Then
                Logger.cLogManager.LogManager.AddMessage(String.Format("Allowable {0} - Unable to read Class F Fatigue pairs - Cycles - 2", lcIndex), Logger.eMessageLevel.mWarning, inMessageFormat)
            End If
            Return False
        End If

        'ITEM 59
        If (ReadDouble(lcRemainingString, 13, lcAllowables.ClassFFatiguePairs_Cycles_3, lcRemainingString)) = False Then
            If inGraphicalLoggingEnabled Then
                Logger.cLogManager.LogManager.AddMessage(String.Format("Allowable {0} - Unable to read Class F Fatigue pairs - Cycles - 3", lcIndex), Logger.eMessageLevel.mWarning, inMessageFormat)
            End If
            Return False
        End If

        'ITEM 60
        If (ReadDouble(lcRemainingString, 13, lcAllowables.ClassFFatiguePairs_Cycles_4, lcRemainingString)) = False Then
            If inGraphicalLoggingEnabled Then
                Logger.cLogManager.LogManager.AddMessage(String.Format("Allowable {0} - Unable to read Class F Fatigue pairs - Cycles - 4", lcIndex), Logger.eMessageLevel.mWarning, inMessageFormat)
            End If
            Return False
        End If

        'ITEM 61
        If (ReadDouble(lcRemainingString, 13, lcAllowables.ClassFFatiguePairs_Cycles_5, lcRemainingString)) = False Then
            If inGraphicalLoggingEnabled Then
                Logger.cLogManager.LogManager.AddMessage(String.Format("Allowable {0} - Unable to read Class F Fatigue pairs - Cycles - 5", lcIndex), Logger.eMessageLevel.mWarning, inMessageFormat)
            End If
            Return False
        End If

        'ITEM 62
        If (ReadDouble(lcRemainingString, 13, lcAllowables.ClassFFatiguePairs_Cycles_6, lcRemainingString)) = False Then
            If inGraphicalLoggingEnabled Then
                Logger.cLogManager.LogManager.AddMessage(String.Format("Allowable {0} - Unable to read Class F Fatigue pairs - Cycles - 6", lcIndex), Logger.eMessageLevel.mWarning, inMessageFormat)
            End If
            Return False
        End If

        'ITEM 63
        If (ReadDouble(lcRemainingString, 13, lcAllowables.ClassFFatiguePairs_Cycles_7, lcRemainingString)) = False Then
            If inGraphicalLoggingEnabled Then
                Logger.cLogManager.LogManager.AddMessage(String.Format("Allowable {0} - Unable to read Class F Fatigue pairs - Cycles - 7", lcIndex), Logger.eMessageLevel.mWarning, inMessageFormat)
            End If
            Return False
        End If

        'ITEM 64
        If (ReadDouble(lcRemainingString, 13, lcAllowables.ClassFFatiguePairs_Cycles_8, lcRemainingString)) = False Then
            If inGraphicalLoggingEnabled Then
                Logger.cLogManager.LogManager.AddMessage(String.Format("Allowable {0} - Unable to read Class F Fatigue pairs - Cycles - 8", lcIndex), Logger.eMessageLevel.mWarning, inMessageFormat)
            End If
            Return False
        End If


        'ITEM 65
        If (ReadDouble(lcRemainingString, 13, lcAllowables.ClassFFatiguePairs_Stresses_1, lcRemainingString)) = False Then
            ' Class F stress n is item 64+n, eight items after its cycle value at item 56+n.
            ' Stress 8 at item 72 ends class F.
            If inGraphicalLoggingEnabled Then
                Logger.cLogManager.LogManager.AddMessage(String.Format("Allowable {0} - Unable to read Class F Fatigue Pairs - Stresses - 1", lcIndex), Logger.eMessageLevel.mWarning, inMessageFormat)
            End If
            Return False
        End If

        'ITEM 66
        If (ReadDouble(lcRemainingString, 13, lcAllowables.ClassFFatiguePairs_Stresses_2, lcRemainingString)) = False Then
            If inGraphicalLoggingEnabled Then
                Logger.cLogManager.LogManager.AddMessage(String.Format("Allowable {0} - Unable to read Class F Fatigue Pairs - Stresses - 2", lcIndex), Logger.eMessageLevel.mWarning, inMessageFormat)
            End If
            Return False
        End If

        'ITEM 67
        If (ReadDouble(lcRemainingString, 13, lcAllowables.ClassFFatiguePairs_Stresses_3, lcRemainingString)) = False Then
            If inGraphicalLoggingEnabled Then
                Logger.cLogManager.LogManager.AddMessage(String.Format("Allowable {0} - Unable to read Class F Fatigue Pairs - Stresses - 3", lcIndex), Logger.eMessageLevel.mWarning, inMessageFormat)
            End If
            Return False
        End If

        'ITEM 68
        If (ReadDouble(lcRemainingString, 13, lcAllowables.ClassFFatiguePairs_Stresses_4, lcRemainingString)) = False Then
            If inGraphicalLoggingEnabled Then
                Logger.cLogManager.LogManager.AddMessage(String.Format("Allowable {0} - Unable to read Class F Fatigue Pairs - Stresses - 4", lcIndex), Logger.eMessageLevel.mWarning, inMessageFormat)
            End If
            Return False
        End If

        'ITEM 69
        If (ReadDouble(lcRemainingString, 13, lcAllowables.ClassFFatiguePairs_Stresses_5, lcRemainingString)) = False Then
            If inGraphicalLoggingEnabled Then
                Logger.cLogManager.LogManager.AddMessage(String.Format("Allowable {0} - Unable to read Class F Fatigue Pairs - Stresses - 5", lcIndex), Logger.eMessageLevel.mWarning, inMessageFormat)
            End If
            Return False
        End If

        'ITEM 70
        If (ReadDouble(lcRemainingString, 13, lcAllowables.ClassFFatiguePairs_Stresses_6, lcRemainingString)) = False Then
            If inGraphicalLoggingEnabled Then
                Logger.cLogManager.LogManager.AddMessage(String.Format("Allowable {0} - Unable to read Class F Fatigue Pairs - Stresses - 6", lcIndex), Logger.eMessageLevel.mWarning, inMessageFormat)
            End If
            Return False
        End If

        'ITEM 71
        If (ReadDouble(lcRemainingString, 13, lcAllowables.ClassFFatiguePairs_Stresses_7, lcRemainingString)) = False Then
            If inGraphicalLoggingEnabled Then
                Logger.cLogManager.LogManager.AddMessage(String.Format("Allowable {0} - Unable to read Class F Fatigue Pairs - Stresses - 7", lcIndex), Logger.eMessageLevel.mWarning, inMessageFormat)
            End If
            Return False
        End If

        'ITEM 72
        If (ReadDouble(lcRemainingString, 13, lcAllowables.ClassFFatiguePairs_Stresses_8, lcRemainingString)) = False Then
            If inGraphicalLoggingEnabled Then
                Logger.cLogManager.LogManager.AddMessage(String.Format("Allowable {0} - Unable to read Class F Fatigue Pairs - Stresses - 8", lcIndex), Logger.eMessageLevel.mWarning, inMessageFormat)
            End If
            Return False
        End If


        'ITEM 73
        If (ReadDouble(lcRemainingString, 13, lcAllowables.ClassGFatiguePairs_Cycles_1, lcRemainingString)) = False Then
            ' Class G cycles n is item 72+n, so cycles 1 is item 73 and cycles 8 is item 80.
            If inGraphicalLoggingEnabled Then
                Logger.cLogManager.LogManager.AddMessage(String.Format("Allowable {0} - Unable to read Class G Fatigue Pairs - Cycles - 1", lcIndex), Logger.eMessageLevel.mWarning, inMessageFormat)
            End If
            Return False
        End If

        'ITEM 74
        If (ReadDouble(lcRemainingString, 13, lcAllowables.ClassGFatiguePairs_Cycles_2, lcRemainingString)) = False Then
            If inGraphicalLoggingEnabled Then
                Logger.cLogManager.LogManager.AddMessage(String.Format("Allowable {0} - Unable to read Class G Fatigue Pairs - Cycles - 2", lcIndex), Logger.eMessageLevel.mWarning, inMessageFormat)
            End If
            Return False
        End If

        'ITEM 75
        If (ReadDouble(lcRemainingString, 13, lcAllowables.ClassGFatiguePairs_Cycles_3, lcRemainingString)) = False Then
            If inGraphicalLoggingEnabled Then
                Logger.cLogManager.LogManager.AddMessage(String.Format("Allowable {0} - Unable to read Class G Fatigue Pairs - Cycles - 3", lcIndex), Logger.eMessageLevel.mWarning, inMessageFormat)
            End If
            Return False
        End If

        'ITEM 76
        If (ReadDouble(lcRemainingString, 13, lcAllowables.ClassGFatiguePairs_Cycles_4, lcRemainingString)) = False Then
            If inGraphicalLoggingEnabled Then
                Logger.cLogManager.LogManager.AddMessage(String.Format("Allowable {0} - Unable to read Class G Fatigue Pairs - Cycles - 4", lcIndex), Logger.eMessageLevel.mWarning, inMessageFormat)
            End If
            Return False
        End If

        'ITEM 77
        If (ReadDouble(lcRemainingString, 13, lcAllowables.ClassGFatiguePairs_Cycles_5, lcRemainingString)) = False Then
            If inGraphicalLoggingEnabled Then
                Logger.cLogManager.LogManager.AddMessage(String.Format("Allowable {0} - Unable to read Class G Fatigue Pairs - Cycles - 5", lcIndex), Logger.eMessageLevel.mWarning, inMessageFormat)
            End If
            Return False
        End If

        'ITEM 78
        If (ReadDouble(lcRemainingString, 13, lcAllowables.ClassGFatiguePairs_Cycles_6, lcRemainingString)) = False Then
            If inGraphicalLoggingEnabled Then
                Logger.cLogManager.LogManager.AddMessage(String.Format("Allowable {0} - Unable to read Class G Fatigue Pairs - Cycles - 6", lcIndex), Logger.eMessageLevel.mWarning, inMessageFormat)
            End If
            Return False
        End If

        'ITEM 79
        If (ReadDouble(lcRemainingString, 13, lcAllowables.ClassGFatiguePairs_Cycles_7, lcRemainingString)) = False Then
            If inGraphicalLoggingEnabled Then
                Logger.cLogManager.LogManager.AddMessage(String.Format("Allowable {0} - Unable to read Class G Fatigue Pairs - Cycles - 7", lcIndex), Logger.eMessageLevel.mWarning, inMessageFormat)
            End If
            Return False
        End If

        'ITEM 80
        If (ReadDouble(lcRemainingString, 13, lcAllowables.ClassGFatiguePairs_Cycles_8, lcRemainingString)) = False Then
            If inGraphicalLoggingEnabled Then
                Logger.cLogManager.LogManager.AddMessage(String.Format("Allowable {0} - Unable to read Class G Fatigue Pairs - Cycles - 8", lcIndex), Logger.eMessageLevel.mWarning, inMessageFormat)
            End If
            Return False
        End If

        'ITEM 81
        If (ReadDouble(lcRemainingString, 13, lcAllowables.ClassGFatiguePairs_Stresses_1, lcRemainingString)) = False Then
            ' Class G stress n is item 80+n and pairs with cycles n at item 72+n. Stress 8 at item
            ' 88 ends class G.
            If inGraphicalLoggingEnabled Then
                Logger.cLogManager.LogManager.AddMessage(String.Format("Allowable {0} - Unable to read Class G Fatigue Pairs - Stresses - 1", lcIndex), Logger.eMessageLevel.mWarning, inMessageFormat)
            End If
            Return False
        End If

        'ITEM 82
        If (ReadDouble(lcRemainingString, 13, lcAllowables.ClassGFatiguePairs_Stresses_2, lcRemainingString)) = False Then
            If inGraphicalLoggingEnabled Then
                Logger.cLogManager.LogManager.AddMessage(String.Format("Allowable {0} - Unable to read Class G Fatigue Pairs - Stresses - 2", lcIndex), Logger.eMessageLevel.mWarning, inMessageFormat)
            End If
            Return False
        End If

        'ITEM 83
        If (ReadDouble(lcRemainingString, 13, lcAllowables.ClassGFatiguePairs_Stresses_3, lcRemainingString)) = False Then
            If inGraphicalLoggingEnabled Then
                Logger.cLogManager.LogManager.AddMessage(String.Format("Allowable {0} - Unable to read Class G Fatigue Pairs - Stresses - 3", lcIndex), Logger.eMessageLevel.mWarning, inMessageFormat)
            End If
            Return False
        End If

        'ITEM 84
        If (ReadDouble(lcRemainingString, 13, lcAllowables.ClassGFatiguePairs_Stresses_4, lcRemainingString)) = False Then
            If inGraphicalLoggingEnabled Then
                Logger.cLogManager.LogManager.AddMessage(String.Format("Allowable {0} - Unable to read Class G Fatigue Pairs - Stresses - 4", lcIndex), Logger.eMessageLevel.mWarning, inMessageFormat)
            End If
            Return False
        End If

        'ITEM 85
        If (ReadDouble(lcRemainingString, 13, lcAllowables.ClassGFatiguePairs_Stresses_5, lcRemainingString)) = False Then
            If inGraphicalLoggingEnabled Then
                Logger.cLogManager.LogManager.AddMessage(String.Format("Allowable {0} - Unable to read Class G Fatigue Pairs - Stresses - 5", lcIndex), Logger.eMessageLevel.mWarning, inMessageFormat)
            End If
            Return False
        End If

        'ITEM 86
        If (ReadDouble(lcRemainingString, 13, lcAllowables.ClassGFatiguePairs_Stresses_6, lcRemainingString)) = False Then
            If inGraphicalLoggingEnabled Then
                Logger.cLogManager.LogManager.AddMessage(String.Format("Allowable {0} - Unable to read Class G Fatigue Pairs - Stresses - 6", lcIndex), Logger.eMessageLevel.mWarning, inMessageFormat)
            End If
            Return False
        End If

        'ITEM 87
        If (ReadDouble(lcRemainingString, 13, lcAllowables.ClassGFatiguePairs_Stresses_7, lcRemainingString)) = False Then
            If inGraphicalLoggingEnabled Then
                Logger.cLogManager.LogManager.AddMessage(String.Format("Allowable {0} - Unable to read Class G Fatigue Pairs - Stresses - 7", lcIndex), Logger.eMessageLevel.mWarning, inMessageFormat)
            End If
            Return False
        End If

        'ITEM 88
        If (ReadDouble(lcRemainingString, 13, lcAllowables.ClassGFatiguePairs_Stresses_8, lcRemainingString)) = False Then
            If inGraphicalLoggingEnabled Then
                Logger.cLogManager.LogManager.AddMessage(String.Format("Allowable {0} - Unable to read Class G Fatigue Pairs - Stresses - 8", lcIndex), Logger.eMessageLevel.mWarning, inMessageFormat)
            End If
            Return False
        End If


        'ITEM 89
        If (ReadDouble(lcRemainingString, 13, lcAllowables.ClassWFatiguePairs_Cycles_1, lcRemainingString)) = False Then
            ' Class W cycles n is item 88+n, so cycles 1 is item 89 and cycles 8 is item 96.
            If inGraphicalLoggingEnabled Then
                Logger.cLogManager.LogManager.AddMessage(String.Format("Allowable {0} - Unable to read Class W Fatigue Pairs - Cycles - 1", lcIndex), Logger.eMessageLevel.mWarning, inMessageFormat)
            End If
            Return False
        End If

        'ITEM 90
        If (ReadDouble(lcRemainingString, 13, lcAllowables.ClassWFatiguePairs_Cycles_2, lcRemainingString)) = False Then
            If inGraphicalLoggingEnabled Then
                Logger.cLogManager.LogManager.AddMessage(String.Format("Allowable {0} - Unable to read Class W Fatigue Pairs - Cycles - 2", lcIndex), Logger.eMessageLevel.mWarning, inMessageFormat)
            End If
            Return False
        End If

        'ITEM 91
        If (ReadDouble(lcRemainingString, 13, lcAllowables.ClassWFatiguePairs_Cycles_3, lcRemainingString)) = False Then
            If inGraphicalLoggingEnabled Then
                Logger.cLogManager.LogManager.AddMessage(String.Format("Allowable {0} - Unable to read Class W Fatigue Pairs - Cycles - 3", lcIndex), Logger.eMessageLevel.mWarning, inMessageFormat)
            End If
            Return False
        End If

        'ITEM 92
        If (ReadDouble(lcRemainingString, 13, lcAllowables.ClassWFatiguePairs_Cycles_4, lcRemainingString)) = False Then
            If inGraphicalLoggingEnabled Then
                Logger.cLogManager.LogManager.AddMessage(String.Format("Allowable {0} - Unable to read Class W Fatigue Pairs - Cycles - 4", lcIndex), Logger.eMessageLevel.mWarning, inMessageFormat)
            End If
            Return False
        End If

        'ITEM 93
        If (ReadDouble(lcRemainingString, 13, lcAllowables.ClassWFatiguePairs_Cycles_5, lcRemainingString)) = False Then
            If inGraphicalLoggingEnabled Then
                Logger.cLogManager.LogManager.AddMessage(String.Format("Allowable {0} - Unable to read Class W Fatigue Pairs - Cycles - 5", lcIndex), Logger.eMessageLevel.mWarning, inMessageFormat)
            End If
            Return False
        End If

        'ITEM 94
        If (ReadDouble(lcRemainingString, 13, lcAllowables.ClassWFatiguePairs_Cycles_6, lcRemainingString)) = False Then
            If inGraphicalLoggingEnabled Then
                Logger.cLogManager.LogManager.AddMessage(String.Format("Allowable {0} - Unable to read Class W Fatigue Pairs - Cycles - 6", lcIndex), Logger.eMessageLevel.mWarning, inMessageFormat)
            End If
            Return False
        End If

        'ITEM 95
        If (ReadDouble(lcRemainingString, 13, lcAllowables.ClassWFatiguePairs_Cycles_7, lcRemainingString)) = False Then
            If inGraphicalLoggingEnabled Then
                Logger.cLogManager.LogManager.AddMessage(String.Format("Allowable {0} - Unable to read Class W Fatigue Pairs - Cycles - 7", lcIndex), Logger.eMessageLevel.mWarning, inMessageFormat)
            End If
            Return False
        End If

        'ITEM 96
        If (ReadDouble(lcRemainingString, 13, lcAllowables.ClassWFatiguePairs_Cycles_8, lcRemainingString)) = False Then
            If inGraphicalLoggingEnabled Then
                Logger.cLogManager.LogManager.AddMessage(String.Format("Allowable {0} - Unable to read Class W Fatigue Pairs - Cycles - 8", lcIndex), Logger.eMessageLevel.mWarning, inMessageFormat)
            End If
            Return False
        End If

        'ITEM 97
        If (ReadDouble(lcRemainingString, 13, lcAllowables.ClassWFatiguePairs_Stresses_1, lcRemainingString)) = False Then
            ' Class W stress n is item 96+n. Stress 8 at item 104 closes the second region.
            If inGraphicalLoggingEnabled Then
                Logger.cLogManager.LogManager.AddMessage(String.Format("Allowable {0} - Unable to read Class W Fatigue Pairs - Stresses - 1", lcIndex), Logger.eMessageLevel.mWarning, inMessageFormat)
            End If
            Return False
        End If

        'ITEM 98
        If (ReadDouble(lcRemainingString, 13, lcAllowables.ClassWFatiguePairs_Stresses_2, lcRemainingString)) = False Then
            If inGraphicalLoggingEnabled Then
                Logger.cLogManager.LogManager.AddMessage(String.Format("Allowable {0} - Unable to read Class W Fatigue Pairs - Stresses - 2", lcIndex), Logger.eMessageLevel.mWarning, inMessageFormat)
            End If
            Return False
        End If

        'ITEM 99
        If (ReadDouble(lcRemainingString, 13, lcAllowables.ClassWFatiguePairs_Stresses_3, lcRemainingString)) = False Then
            If inGraphicalLoggingEnabled Then
                Logger.cLogManager.LogManager.AddMessage(String.Format("Allowable {0} - Unable to read Class W Fatigue Pairs - Stresses - 3", lcIndex), Logger.eMessageLevel.mWarning, inMessageFormat)
            End If
            Return False
        End If

        'ITEM 100
        If (ReadDouble(lcRemainingString, 13, lcAllowables.ClassWFatiguePairs_Stresses_4, lcRemainingString)) = False Then
            If inGraphicalLoggingEnabled Then
                Logger.cLogManager.LogManager.AddMessage(String.Format("Allowable {0} - Unable to read Class W Fatigue Pairs - Stresses - 4", lcIndex), Logger.eMessageLevel.mWarning, inMessageFormat)
            End If
            Return False
        End If

        'ITEM 101
        If (ReadDouble(lcRemainingString, 13, lcAllowables.ClassWFatiguePairs_Stresses_5, lcRemainingString)) = False Then
            If inGraphicalLoggingEnabled Then
                Logger.cLogManager.LogManager.AddMessage(String.Format("Allowable {0} - Unable to read Class W Fatigue Pairs - Stresses - 5", lcIndex), Logger.eMessageLevel.mWarning, inMessageFormat)
            End If
            Return False
        End If

        'ITEM 102
        If (ReadDouble(lcRemainingString, 13, lcAllowables.ClassWFatiguePairs_Stresses_6, lcRemainingString)) = False Then
            If inGraphicalLoggingEnabled Then
                Logger.cLogManager.LogManager.AddMessage(String.Format("Allowable {0} - Unable to read Class W Fatigue Pairs - Stresses - 6", lcIndex), Logger.eMessageLevel.mWarning, inMessageFormat)
            End If
            Return False
        End If

        'ITEM 103
        If (ReadDouble(lcRemainingString, 13, lcAllowables.ClassWFatiguePairs_Stresses_7, lcRemainingString)) = False Then
            If inGraphicalLoggingEnabled Then
                Logger.cLogManager.LogManager.AddMessage(String.Format("Allowable {0} - Unable to read Class W Fatigue Pairs - Stresses - 7", lcIndex), Logger.eMessageLevel.mWarning, inMessageFormat)
            End If
            Return False
        End If

        'ITEM 104
        If (ReadDouble(lcRemainingString, 13, lcAllowables.ClassWFatiguePairs_Stresses_8, lcRemainingString)) = False Then
            ' A failure at item 104 still discards the 103 values already read into this record.
            ' After a successful read the remainder starts at item 105.
            If inGraphicalLoggingEnabled Then
                Logger.cLogManager.LogManager.AddMessage(String.Format("Allowable {0} - Unable to read Class W Fatigue Pairs - Stresses - 8", lcIndex), Logger.eMessageLevel.mWarning, inMessageFormat)
            End If
            Return False
        End If


#End Region

#Region "Allowable Block pt-3"

        'ITEM 105
        If (ReadDouble(lcRemainingString, 13, lcAllowables.ElasticModulusCorrection, lcRemainingString)) = False Then
            ' Items 105 to 153 form the third region and fill the third HTML table. Only items 105
            ' to 126 are stored; the rest are read and discarded further down.
            If inGraphicalLoggingEnabled Then
                Logger.cLogManager.LogManager.AddMessage(String.Format("Allowable {0} - Unable to read Elastic Modulus Correction", lcIndex), Logger.eMessageLevel.mWarning, inMessageFormat)
            End If
            Return False
        End If


        'ITEM 106
        If (ReadDouble(lcRemainingString, 13, lcAllowables.AllowedCyclesMaximum_RestrainedPiping_MaterialCompositionType, lcRemainingString)) = False Then
            ' Item 106 is read as one value into one field, like any other numeric item, even
            ' though its field name and warning text list several subjects.
            If inGraphicalLoggingEnabled Then
                Logger.cLogManager.LogManager.AddMessage(String.Format("Allowable {0} - Unable to read Allowed Cycles Maximum / Restrained Piping / Material Composition|Type", lcIndex), Logger.eMessageLevel.mWarning, inMessageFormat)
            End If
            Return False
        End If

        'ITEM 107
        If (ReadDouble(lcRemainingString, 13, lcAllowables.UTSAmbient, lcRemainingString)) = False Then
            ' UTSAmbient at item 107 is a separate field from the nine UTS-at-temperature values
            ' read later at items 118 to 126.
            If inGraphicalLoggingEnabled Then
                Logger.cLogManager.LogManager.AddMessage(String.Format("Allowable {0} - Unable to read UTS Ambient", lcIndex), Logger.eMessageLevel.mWarning, inMessageFormat)
            End If
            Return False
        End If

        'ITEM 108
        If (ReadDouble(lcRemainingString, 13, lcAllowables.AllowableSyStValue, lcRemainingString)) = False Then
            ' Item 108 goes into AllowableSyStValue. The warning labels it Sy/St, which is the
            ' wording to search for in the log.
            If inGraphicalLoggingEnabled Then
                Logger.cLogManager.LogManager.AddMessage(String.Format("Allowable {0} - Unable to read Sy/St", lcIndex), Logger.eMessageLevel.mWarning, inMessageFormat)
            End If
            Return False
        End If

        'ITEM 109
        If (ReadDouble(lcRemainingString, 13, lcAllowables.SY_AtTemperature_1, lcRemainingString)) = False Then
            ' Items 109 to 117 are Sy at temperatures 1 to 9, with temperature n at item 108+n.
            ' Temperature 4 is therefore item 112.
            If inGraphicalLoggingEnabled Then
                Logger.cLogManager.LogManager.AddMessage(String.Format("Allowable {0} - Unable to read Sy at Temperature 1", lcIndex), Logger.eMessageLevel.mWarning, inMessageFormat)
            End If
            Return False
        End If

        'ITEM 110
        If (ReadDouble(lcRemainingString, 13, lcAllowables.SY_AtTemperature_2, lcRemainingString)) = False Then
            If inGraphicalLoggingEnabled Then
                Logger.cLogManager.LogManager.AddMessage(String.Format("Allowable {0} - Unable to read Sy at Temperature 2", lcIndex), Logger.eMessageLevel.mWarning, inMessageFormat)
            End If
            Return False
        End If

        'ITEM 111
        If (ReadDouble(lcRemainingString, 13, lcAllowables.SY_AtTemperature_3, lcRemainingString)) = False Then
            If inGraphicalLoggingEnabled Then
                Logger.cLogManager.LogManager.AddMessage(String.Format("Allowable {0} - Unable to read Sy at Temperature 3", lcIndex), Logger.eMessageLevel.mWarning, inMessageFormat)
            End If
            Return False
        End If

        'ITEM 112
        If (ReadDouble(lcRemainingString, 13, lcAllowables.SY_AtTemperature_4, lcRemainingString)) = False Then
            If inGraphicalLoggingEnabled Then
                Logger.cLogManager.LogManager.AddMessage(String.Format("Allowable {0} - Unable to read Sy at Temperature 4", lcIndex), Logger.eMessageLevel.mWarning, inMessageFormat)
            End If
            Return False
        End If


        'ITEM 113
        If (ReadDouble(lcRemainingString, 13, lcAllowables.SY_AtTemperature_5, lcRemainingString)) = False Then
            If inGraphicalLoggingEnabled Then
                Logger.cLogManager.LogManager.AddMessage(String.Format("Allowable {0} - Unable to read Sy at Temperature 5", lcIndex), Logger.eMessageLevel.mWarning, inMessageFormat)
            End If
            Return False
        End If


        'ITEM 114
        If (ReadDouble(lcRemainingString, 13, lcAllowables.SY_AtTemperature_6, lcRemainingString)) = False Then
            If inGraphicalLoggingEnabled Then
                Logger.cLogManager.LogManager.AddMessage(String.Format("Allowable {0} - Unable to read Sy at Temperature 6", lcIndex), Logger.eMessageLevel.mWarning, inMessageFormat)
            End If
            Return False
        End If

        'ITEM 115
        If (ReadDouble(lcRemainingString, 13, lcAllowables.SY_AtTemperature_7, lcRemainingString)) = False Then
            If inGraphicalLoggingEnabled Then
                Logger.cLogManager.LogManager.AddMessage(String.Format("Allowable {0} - Unable to read Sy at Temperature 7", lcIndex), Logger.eMessageLevel.mWarning, inMessageFormat)
            End If
            Return False
        End If

        'ITEM 116
        If (ReadDouble(lcRemainingString, 13, lcAllowables.SY_AtTemperature_8, lcRemainingString)) = False Then
            If inGraphicalLoggingEnabled Then
                Logger.cLogManager.LogManager.AddMessage(String.Format("Allowable {0} - Unable to read Sy at Temperature 8", lcIndex), Logger.eMessageLevel.mWarning, inMessageFormat)
            End If
            Return False
        End If

        'ITEM 117
        If (ReadDouble(lcRemainingString, 13, lcAllowables.SY_AtTemperature_9, lcRemainingString)) = False Then
            ' Sy at temperature 9 is item 117. The UTS values for the same nine temperatures
            ' follow directly, so Sy at temperature n and UTS at temperature n are always nine
            ' items apart.
            If inGraphicalLoggingEnabled Then
                Logger.cLogManager.LogManager.AddMessage(String.Format("Allowable {0} - Unable to read Sy at Temperature 9", lcIndex), Logger.eMessageLevel.mWarning, inMessageFormat)
            End If
            Return False
        End If


        'ITEM 118
        If (ReadDouble(lcRemainingString, 13, lcAllowables.UTS_AtTemperature_1, lcRemainingString)) = False Then
            ' UTS at temperature n is item 117+n, so item 118 is temperature 1 and item 126 is
            ' temperature 9.
            If inGraphicalLoggingEnabled Then
                Logger.cLogManager.LogManager.AddMessage(String.Format("Allowable {0} - Unable to read UTS at Temperature 1", lcIndex), Logger.eMessageLevel.mWarning, inMessageFormat)
            End If
            Return False
        End If

        'ITEM 119
        If (ReadDouble(lcRemainingString, 13, lcAllowables.UTS_AtTemperature_2, lcRemainingString)) = False Then
            If inGraphicalLoggingEnabled Then
                Logger.cLogManager.LogManager.AddMessage(String.Format("Allowable {0} - Unable to read UTS at Temperature 2", lcIndex), Logger.eMessageLevel.mWarning, inMessageFormat)
            End If
            Return False
        End If

        'ITEM 120
        If (ReadDouble(lcRemainingString, 13, lcAllowables.UTS_AtTemperature_3, lcRemainingString)) = False Then
            If inGraphicalLoggingEnabled Then
                Logger.cLogManager.LogManager.AddMessage(String.Format("Allowable {0} - Unable to read UTS at Temperature 3", lcIndex), Logger.eMessageLevel.mWarning, inMessageFormat)
            End If
            Return False
        End If

        'ITEM 121
        If (ReadDouble(lcRemainingString, 13, lcAllowables.UTS_AtTemperature_4, lcRemainingString)) = False Then
            If inGraphicalLoggingEnabled Then
                Logger.cLogManager.LogManager.AddMessage(String.Format("Allowable {0} - Unable to read UTS at Temperature 4", lcIndex), Logger.eMessageLevel.mWarning, inMessageFormat)
            End If
            Return False
        End If


        'ITEM 122
        If (ReadDouble(lcRemainingString, 13, lcAllowables.UTS_AtTemperature_5, lcRemainingString)) = False Then
            If inGraphicalLoggingEnabled Then
                Logger.cLogManager.LogManager.AddMessage(String.Format("Allowable {0} - Unable to read UTS at Temperature 5", lcIndex), Logger.eMessageLevel.mWarning, inMessageFormat)
            End If
            Return False
        End If


        'ITEM 123
        If (ReadDouble(lcRemainingString, 13, lcAllowables.UTS_AtTemperature_6, lcRemainingString)) = False Then
            If inGraphicalLoggingEnabled Then
                Logger.cLogManager.LogManager.AddMessage(String.Format("Allowable {0} - Unable to read UTS at Temperature 6", lcIndex), Logger.eMessageLevel.mWarning, inMessageFormat)
            End If
            Return False
        End If

        'ITEM 124
        If (ReadDouble(lcRemainingString, 13, lcAllowables.UTS_AtTemperature_7, lcRemainingString)) = False Then
            If inGraphicalLoggingEnabled Then
                Logger.cLogManager.LogManager.AddMessage(String.Format("Allowable {0} - Unable to read UTS at Temperature 7", lcIndex), Logger.eMessageLevel.mWarning, inMessageFormat)
            End If
            Return False
        End If

        'ITEM 125
        If (ReadDouble(lcRemainingString, 13, lcAllowables.UTS_AtTemperature_8, lcRemainingString)) = False Then
            If inGraphicalLoggingEnabled Then
                Logger.cLogManager.LogManager.AddMessage(String.Format("Allowable {0} - Unable to read UTS at Temperature 8", lcIndex), Logger.eMessageLevel.mWarning, inMessageFormat)
            End If
            Return False
        End If

        'ITEM 126
        If (ReadDouble(lcRemainingString, 13, lcAllowables.UTS_AtTemperature_9, lcRemainingString)) = False Then
            ' Item 126 is the last value this record keeps. Everything after it is read only to
            ' move the remainder past it.
            If inGraphicalLoggingEnabled Then
                Logger.cLogManager.LogManager.AddMessage(String.Format("Allowable {0} - Unable to read UTS at Temperature 9", lcIndex), Logger.eMessageLevel.mWarning, inMessageFormat)
            End If
            Return False
        End If


        ' This one scratch variable receives all 27 unused items and is overwritten by each read,
        ' so nothing from them survives the call.
        Dim lcUnusedString As String = "" 'Not used or reserved 

        'ITEMS 127 to 153 are not used
        For i As Integer = 127 To 153

            ' These 27 reads (127 to 153 inclusive) use ReadString instead of ReadDouble, with the
            ' same 13. The unused items must still be present in the text, because consuming them
            ' is what puts the remainder at the start of the next record. A failed read here fails
            ' the whole record, just like a numeric item.
            If ReadString(lcRemainingString, 13, lcUnusedString, lcRemainingString) = False Then
                ' The logging switch works as it does for the numeric items: it controls the
                ' message only, never the return.
                If inGraphicalLoggingEnabled Then
                    ' Unlike the messages for items 1 to 126, this one names the item by number
                    ' through i. For example, the fourteenth unused item is reported as item 140.
                    Logger.cLogManager.LogManager.AddMessage(String.Format("Allowable {0} - Unable to read Unsed Item {1}", lcIndex, i), Logger.eMessageLevel.mWarning, inMessageFormat)
                End If
                ' Returning from inside the For skips the remaining unused reads. The record,
                ' although all 126 of its values were read, is dropped because the Add below is
                ' never reached.
                Return False
            End If

        Next

#End Region
        

        'Everything Parsed correctly, add it to the list.
        Allowables.Add(lcAllowables)
        ' The remainder is handed back only here, after Add. The caller therefore moves past a
        ' record exactly when that record is in Allowables, and a record cannot be skipped or
        ' counted twice.
        outRemainingString = lcRemainingString
        ' True tells the caller to continue with whatever text is left, including none, in which
        ' case its loop ends.
        Return True

    End Function

    ''' <summary>
    ''' Renders every record in Allowables as three HTML tables under one heading, covering items 1
    ''' to 40, items 41 to 104, and items 105 to 153. Each table has an ID column followed by one
    ''' column per item, in parse order. Each record gives one row in each table, so row n of every
    ''' table shows the same record. With no records, the tables still have their header rows and an
    ''' empty tbody.
    ''' </summary>
    Public Overrides Function ToHTML() As String

        ' Everything is built by appending to one string in document order: the heading, then for
        ' each table its sub-heading, header row, body rows and closing tags. Moving a block of
        ' appends moves that part of the page.
        Dim lcRet As String = "<h1 id=""block_allowbls"">#$ ALLOWBLS</h1>"

        ' Each sub-heading states the item range of its table. It must be changed together with
        ' the header and body cells if the split between tables changes.
        lcRet += "<h2>Part 1 - Items 1 to 40</h2>"

        'Write the Header
        lcRet += "<table id=""table_allowbls1"" class=""ceasar"">"
        ' The header row has 41 cells: one ID cell plus items 1 to 40. This matches the 41 cells
        ' each body row writes below.
        lcRet += "<thead><tr>"
        ' The ID column holds the one-based record number written in each body row.
        lcRet += "<th>ID</th>"
        ' Each header label begins with its item number, so column k+1 of this table shows item k.
        ' The label wording is fixed text and is not taken from the field names.
        lcRet += "<th>1. Cold Allowable Stress</th>"
        lcRet += "<th>2. Hot Allowable Thermal Case 1</th>"
        lcRet += "<th>3. Hot Allowable Thermal Case 2</th>"
        lcRet += "<th>4. Hot Allowable Thermal Case 3</th>"
        lcRet += "<th>5. Cyclic Red. Factor Case 1</th>"
        lcRet += "<th>6. Cyclic Red. Factor Case 2</th>"
        lcRet += "<th>7. Cyclic Red. Factor Case 3</th>"
        lcRet += "<th>8. Eff</th>"
        lcRet += "<th>9. Sy</th>"
        lcRet += "<th>10. Fac</th>"
        lcRet += "<th>11. Pmax</th>"
        lcRet += "<th>12. Piping code id</th>"
        lcRet += "<th>13. Hot Allowable Thermal Case 4</th>"
        lcRet += "<th>14. Hot Allowable Thermal Case 5</th>"
        lcRet += "<th>15. Hot Allowable Thermal Case 6</th>"
        lcRet += "<th>16. Hot Allowable Thermal Case 7</th>"
        lcRet += "<th>17. Hot Allowable Thermal Case 8</th>"
        lcRet += "<th>18. Hot Allowable Thermal Case 9</th>"
        lcRet += "<th>19. Cyclic Red. Factor Case 4</th>"
        lcRet += "<th>20. Cyclic Red. Factor Case 5</th>"
        lcRet += "<th>21. Cyclic Red. Factor Case 6</th>"
        lcRet += "<th>22. Cyclic Red. Factor Case 7</th>"
        lcRet += "<th>23. Cyclic Red. Factor Case 8</th>"
        lcRet += "<th>24. Cyclic Red. Factor Case 9</th>"
        ' Items 25 to 40 give eight cycle columns followed by eight stress columns, in the same
        ' order as the reads, so item 33 sits in column 34.
        lcRet += "<th>25. Butt Weld Class FD Fat. Pairs Cycles 1</th>"
        lcRet += "<th>26. Butt Weld Class FD Fat. Pairs Cycles 2</th>"
        lcRet += "<th>27. Butt Weld Class FD Fat. Pairs Cycles 3</th>"
        lcRet += "<th>28. Butt Weld Class FD Fat. Pairs Cycles 4</th>"
        lcRet += "<th>29. Butt Weld Class FD Fat. Pairs Cycles 5</th>"
        lcRet += "<th>30. Butt Weld Class FD Fat. Pairs Cycles 6</th>"
        lcRet += "<th>31. Butt Weld Class FD Fat. Pairs Cycles 7</th>"
        lcRet += "<th>32. Butt Weld Class FD Fat. Pairs Cycles 8</th>"
        lcRet += "<th>33. Butt Weld Class FD Fat. Pairs Stresses 1</th>"
        lcRet += "<th>34. Butt Weld Class FD Fat. Pairs Stresses 2</th>"
        lcRet += "<th>35. Butt Weld Class FD Fat. Pairs Stresses 3</th>"
        lcRet += "<th>36. Butt Weld Class FD Fat. Pairs Stresses 4</th>"
        lcRet += "<th>37. Butt Weld Class FD Fat. Pairs Stresses 5</th>"
        lcRet += "<th>38. Butt Weld Class FD Fat. Pairs Stresses 6</th>"
        lcRet += "<th>39. Butt Weld Class FD Fat. Pairs Stresses 7</th>"
        lcRet += "<th>40. Butt Weld Class FD Fat. Pairs Stresses 8</th>"
        ' Closes the header and opens the body in a single append. Every row written below sits
        ' inside this tbody until the closing tags after the loop.
        lcRet += "</tr></thead><tbody>"
        'Write the Body

        For lcIndex As Integer = 0 To Allowables.Count - 1

            ' One row per record in list order, so the first record parsed is the first row.
            ' Records left from an earlier parse appear ahead of newer ones.
            lcRet += "<tr>"
            ' Ids are one-based and prefixed per table, as allowables1_, allowables2_ and
            ' allowables3_, so the same record has a distinct id in each table. Log messages from
            ' parsing use the same one-based index, so log index 1 is id(1) here.
            lcRet += String.Format("<td id=""allowables1_{0}"">id({0})</td>", lcIndex + 1)
            ' Each value goes through String.Format with no format provider, so its text follows
            ' the current culture's default formatting. For example, a Double of 1.5 appears as
            ' 1,5 under a culture that uses a decimal comma.
            lcRet += String.Format("<td>{0}</td>", Allowables(lcIndex).ColdAllowableStress)
            lcRet += String.Format("<td>{0}</td>", Allowables(lcIndex).HotAllowable_ThermalCase1)
            lcRet += String.Format("<td>{0}</td>", Allowables(lcIndex).HotAllowable_ThermalCase2)
            lcRet += String.Format("<td>{0}</td>", Allowables(lcIndex).HotAllowable_ThermalCase3)
            lcRet += String.Format("<td>{0}</td>", Allowables(lcIndex).CodeCycleReductionFactor_ThermalCase1)
            lcRet += String.Format("<td>{0}</td>", Allowables(lcIndex).CodeCycleReductionFactor_ThermalCase2)
            lcRet += String.Format("<td>{0}</td>", Allowables(lcIndex).CodeCycleReductionFactor_ThermalCase3)
            lcRet += String.Format("<td>{0}</td>", Allowables(lcIndex).Eff)
            lcRet += String.Format("<td>{0}</td>", Allowables(lcIndex).Sy)
            lcRet += String.Format("<td>{0}</td>", Allowables(lcIndex).Fac)
            lcRet += String.Format("<td>{0}</td>", Allowables(lcIndex).PMax)
            lcRet += String.Format("<td>{0}</td>", Allowables(lcIndex).PipingCodeID)

            ' Cells continue in item order with no gap between items 12 and 13, matching the order
            ' of the reads.
            lcRet += String.Format("<td>{0}</td>", Allowables(lcIndex).HotAllowable_ThermalCase4)
            lcRet += String.Format("<td>{0}</td>", Allowables(lcIndex).HotAllowable_ThermalCase5)
            lcRet += String.Format("<td>{0}</td>", Allowables(lcIndex).HotAllowable_ThermalCase6)
            lcRet += String.Format("<td>{0}</td>", Allowables(lcIndex).HotAllowable_ThermalCase7)
            lcRet += String.Format("<td>{0}</td>", Allowables(lcIndex).HotAllowable_ThermalCase8)
            lcRet += String.Format("<td>{0}</td>", Allowables(lcIndex).HotAllowable_ThermalCase9)
            lcRet += String.Format("<td>{0}</td>", Allowables(lcIndex).CodeCycleReductionFactor_ThermalCase4)
            lcRet += String.Format("<td>{0}</td>", Allowables(lcIndex).CodeCycleReductionFactor_ThermalCase5)
            lcRet += String.Format("<td>{0}</td>", Allowables(lcIndex).CodeCycleReductionFactor_ThermalCase6)
            lcRet += String.Format("<td>{0}</td>", Allowables(lcIndex).CodeCycleReductionFactor_ThermalCase7)
            lcRet += String.Format("<td>{0}</td>", Allowables(lcIndex).CodeCycleReductionFactor_ThermalCase8)
            lcRet += String.Format("<td>{0}</td>", Allowables(lcIndex).CodeCycleReductionFactor_ThermalCase9)
            ' Cells for items 25 to 40 follow the header order: eight cycle values, then eight
            ' stress values.
            lcRet += String.Format("<td>{0}</td>", Allowables(lcIndex).ButtWeldClassDFatiguePairs_Cycles_1)
            lcRet += String.Format("<td>{0}</td>", Allowables(lcIndex).ButtWeldClassDFatiguePairs_Cycles_2)
            lcRet += String.Format("<td>{0}</td>", Allowables(lcIndex).ButtWeldClassDFatiguePairs_Cycles_3)
            lcRet += String.Format("<td>{0}</td>", Allowables(lcIndex).ButtWeldClassDFatiguePairs_Cycles_4)
            lcRet += String.Format("<td>{0}</td>", Allowables(lcIndex).ButtWeldClassDFatiguePairs_Cycles_5)
            lcRet += String.Format("<td>{0}</td>", Allowables(lcIndex).ButtWeldClassDFatiguePairs_Cycles_6)
            lcRet += String.Format("<td>{0}</td>", Allowables(lcIndex).ButtWeldClassDFatiguePairs_Cycles_7)
            lcRet += String.Format("<td>{0}</td>", Allowables(lcIndex).ButtWeldClassDFatiguePairs_Cycles_8)
            lcRet += String.Format("<td>{0}</td>", Allowables(lcIndex).ButtWeldClassDFatiguePairs_Stresses_1)
            lcRet += String.Format("<td>{0}</td>", Allowables(lcIndex).ButtWeldClassDFatiguePairs_Stresses_2)
            lcRet += String.Format("<td>{0}</td>", Allowables(lcIndex).ButtWeldClassDFatiguePairs_Stresses_3)
            lcRet += String.Format("<td>{0}</td>", Allowables(lcIndex).ButtWeldClassDFatiguePairs_Stresses_4)
            lcRet += String.Format("<td>{0}</td>", Allowables(lcIndex).ButtWeldClassDFatiguePairs_Stresses_5)
            lcRet += String.Format("<td>{0}</td>", Allowables(lcIndex).ButtWeldClassDFatiguePairs_Stresses_6)
            lcRet += String.Format("<td>{0}</td>", Allowables(lcIndex).ButtWeldClassDFatiguePairs_Stresses_7)
            lcRet += String.Format("<td>{0}</td>", Allowables(lcIndex).ButtWeldClassDFatiguePairs_Stresses_8)
            ' Closing the row here leaves each row with 41 cells. Adding a field means adding both
            ' a header cell and a body cell in the same position, or every later column shifts.
            lcRet += "</tr>"
        Next

        ' Ends table 1 before the sub-heading for table 2 is written.
        lcRet += "</tbody></table>"

        ' The second table covers the four classes of the second parse region, with no ID gap, so
        ' records line up row for row with table 1.
        lcRet += "<h2>Part 2 - Items 41 to 104</h2>"

        'Write the Header
        lcRet += "<table id=""table_allowbls2"" class=""ceasar"">"
        ' The table 2 header has 65 cells: the ID plus the 64 items 41 to 104.
        lcRet += "<thead><tr>"
        lcRet += "<th>ID</th>"
        ' Item k appears in column k-39 of this table, so item 41 is column 2 and item 104 is
        ' column 65.
        lcRet += "<th>41. Fillet Weld Class E Fatique Pairs Cycles 1</th>"
        lcRet += "<th>42. Fillet Weld Class E Fatique Pairs Cycles 2</th>"
        lcRet += "<th>43. Fillet Weld Class E Fatique Pairs Cycles 3</th>"
        lcRet += "<th>44. Fillet Weld Class E Fatique Pairs Cycles 4</th>"
        lcRet += "<th>45. Fillet Weld Class E Fatique Pairs Cycles 5</th>"
        lcRet += "<th>46. Fillet Weld Class E Fatique Pairs Cycles 6</th>"
        lcRet += "<th>47. Fillet Weld Class E Fatique Pairs Cycles 7</th>"
        lcRet += "<th>48. Fillet Weld Class E Fatique Pairs Cycles 8</th>"
        lcRet += "<th>49. Fillet Weld Class E Fatique Pairs Stresses 1</th>"
        lcRet += "<th>50. Fillet Weld Class E Fatique Pairs Stresses 2</th>"
        lcRet += "<th>51. Fillet Weld Class E Fatique Pairs Stresses 3</th>"
        lcRet += "<th>52. Fillet Weld Class E Fatique Pairs Stresses 4</th>"
        lcRet += "<th>53. Fillet Weld Class E Fatique Pairs Stresses 5</th>"
        lcRet += "<th>54. Fillet Weld Class E Fatique Pairs Stresses 6</th>"
        lcRet += "<th>55. Fillet Weld Class E Fatique Pairs Stresses 7</th>"
        lcRet += "<th>56. Fillet Weld Class E Fatique Pairs Stresses 8</th>"
        ' Class F labels, items 57 to 72, again eight cycle labels and then eight stress labels,
        ' matching the sixteen cells per class in the body below.
        lcRet += "<th>57. Class F Fatigue Pairs Cycles 1</th>"
        lcRet += "<th>58. Class F Fatigue Pairs Cycles 2</th>"
        lcRet += "<th>59. Class F Fatigue Pairs Cycles 3</th>"
        lcRet += "<th>60. Class F Fatigue Pairs Cycles 4</th>"
        lcRet += "<th>61. Class F Fatigue Pairs Cycles 5</th>"
        lcRet += "<th>62. Class F Fatigue Pairs Cycles 6</th>"
        lcRet += "<th>63. Class F Fatigue Pairs Cycles 7</th>"
        lcRet += "<th>64. Class F Fatigue Pairs Cycles 8</th>"
        lcRet += "<th>65. Class F Fatigue Pairs Stresses 1</th>"
        lcRet += "<th>66. Class F Fatigue Pairs Stresses 2</th>"
        lcRet += "<th>67. Class F Fatigue Pairs Stresses 3</th>"
        lcRet += "<th>68. Class F Fatigue Pairs Stresses 4</th>"
        lcRet += "<th>69. Class F Fatigue Pairs Stresses 5</th>"
        lcRet += "<th>70. Class F Fatigue Pairs Stresses 6</th>"
        lcRet += "<th>71. Class F Fatigue Pairs Stresses 7</th>"
        lcRet += "<th>72. Class F Fatigue Pairs Stresses 8</th>"
        ' Class G labels cover items 73 to 88, columns 34 to 49 of this table.
        lcRet += "<th>73. Class G Fatigue Pairs Cycles 1</th>"
        lcRet += "<th>74. Class G Fatigue Pairs Cycles 2</th>"
        lcRet += "<th>75. Class G Fatigue Pairs Cycles 3</th>"
        lcRet += "<th>76. Class G Fatigue Pairs Cycles 4</th>"
        lcRet += "<th>77. Class G Fatigue Pairs Cycles 5</th>"
        lcRet += "<th>78. Class G Fatigue Pairs Cycles 6</th>"
        lcRet += "<th>79. Class G Fatigue Pairs Cycles 7</th>"
        lcRet += "<th>80. Class G Fatigue Pairs Cycles 8</th>"
        lcRet += "<th>81. Class G Fatigue Pairs Stresses 1</th>"
        lcRet += "<th>82. Class G Fatigue Pairs Stresses 2</th>"
        lcRet += "<th>83. Class G Fatigue Pairs Stresses 3</th>"
        lcRet += "<th>84. Class G Fatigue Pairs Stresses 4</th>"
        lcRet += "<th>85. Class G Fatigue Pairs Stresses 5</th>"
        lcRet += "<th>86. Class G Fatigue Pairs Stresses 6</th>"
        lcRet += "<th>87. Class G Fatigue Pairs Stresses 7</th>"
        lcRet += "<th>88. Class G Fatigue Pairs Stresses 8</th>"
        ' Class W labels cover items 89 to 104, the last sixteen columns of the table.
        lcRet += "<th>89. Class W Fatigue Pairs Cycles 1</th>"
        lcRet += "<th>90. Class W Fatigue Pairs Cycles 2</th>"
        lcRet += "<th>91. Class W Fatigue Pairs Cycles 3</th>"
        lcRet += "<th>92. Class W Fatigue Pairs Cycles 4</th>"
        lcRet += "<th>93. Class W Fatigue Pairs Cycles 5</th>"
        lcRet += "<th>94. Class W Fatigue Pairs Cycles 6</th>"
        lcRet += "<th>95. Class W Fatigue Pairs Cycles 7</th>"
        lcRet += "<th>96. Class W Fatigue Pairs Cycles 8</th>"
        lcRet += "<th>97. Class W Fatigue Pairs Stresses 1</th>"
        lcRet += "<th>98. Class W Fatigue Pairs Stresses 2</th>"
        lcRet += "<th>99. Class W Fatigue Pairs Stresses 3</th>"
        lcRet += "<th>100. Class W Fatigue Pairs Stresses 4</th>"
        lcRet += "<th>101. Class W Fatigue Pairs Stresses 5</th>"
        lcRet += "<th>102. Class W Fatigue Pairs Stresses 6</th>"
        lcRet += "<th>103. Class W Fatigue Pairs Stresses 7</th>"
        lcRet += "<th>104. Class W Fatigue Pairs Stresses 8</th>"
        ' Header ends and body begins, as in table 1.
        lcRet += "</tr></thead><tbody>"
        'Write the Body

        For lcIndex As Integer = 0 To Allowables.Count - 1

            ' One row per record, in the same order as table 1, so row n here and row n there
            ' describe the same record.
            lcRet += "<tr>"
            ' The id here uses the allowables2_ prefix, so record 1 gets allowables2_1.
            lcRet += String.Format("<td id=""allowables2_{0}"">id({0})</td>", lcIndex + 1)

            ' Class E cells, items 41 to 56, in the order of the labels above.
            lcRet += String.Format("<td>{0}</td>", Allowables(lcIndex).FilletWeldClassEFatiguePairs_Cycles_1)
            lcRet += String.Format("<td>{0}</td>", Allowables(lcIndex).FilletWeldClassEFatiguePairs_Cycles_2)
            lcRet += String.Format("<td>{0}</td>", Allowables(lcIndex).FilletWeldClassEFatiguePairs_Cycles_3)
            lcRet += String.Format("<td>{0}</td>", Allowables(lcIndex).FilletWeldClassEFatiguePairs_Cycles_4)
            lcRet += String.Format("<td>{0}</td>", Allowables(lcIndex).FilletWeldClassEFatiguePairs_Cycles_5)
            lcRet += String.Format("<td>{0}</td>", Allowables(lcIndex).FilletWeldClassEFatiguePairs_Cycles_6)
            lcRet += String.Format("<td>{0}</td>", Allowables(lcIndex).FilletWeldClassEFatiguePairs_Cycles_7)
            lcRet += String.Format("<td>{0}</td>", Allowables(lcIndex).FilletWeldClassEFatiguePairs_Cycles_8)
            lcRet += String.Format("<td>{0}</td>", Allowables(lcIndex).FilletWeldClassEFatiguePairs_Stresses_1)
            lcRet += String.Format("<td>{0}</td>", Allowables(lcIndex).FilletWeldClassEFatiguePairs_Stresses_2)
            lcRet += String.Format("<td>{0}</td>", Allowables(lcIndex).FilletWeldClassEFatiguePairs_Stresses_3)
            lcRet += String.Format("<td>{0}</td>", Allowables(lcIndex).FilletWeldClassEFatiguePairs_Stresses_4)
            lcRet += String.Format("<td>{0}</td>", Allowables(lcIndex).FilletWeldClassEFatiguePairs_Stresses_5)
            lcRet += String.Format("<td>{0}</td>", Allowables(lcIndex).FilletWeldClassEFatiguePairs_Stresses_6)
            lcRet += String.Format("<td>{0}</td>", Allowables(lcIndex).FilletWeldClassEFatiguePairs_Stresses_7)
            lcRet += String.Format("<td>{0}</td>", Allowables(lcIndex).FilletWeldClassEFatiguePairs_Stresses_8)

            ' Class F cells, items 57 to 72, eight cycle values and then eight stress values.
            lcRet += String.Format("<td>{0}</td>", Allowables(lcIndex).ClassFFatiguePairs_Cycles_1)
            lcRet += String.Format("<td>{0}</td>", Allowables(lcIndex).ClassFFatiguePairs_Cycles_2)
            lcRet += String.Format("<td>{0}</td>", Allowables(lcIndex).ClassFFatiguePairs_Cycles_3)
            lcRet += String.Format("<td>{0}</td>", Allowables(lcIndex).ClassFFatiguePairs_Cycles_4)
            lcRet += String.Format("<td>{0}</td>", Allowables(lcIndex).ClassFFatiguePairs_Cycles_5)
            lcRet += String.Format("<td>{0}</td>", Allowables(lcIndex).ClassFFatiguePairs_Cycles_6)
            lcRet += String.Format("<td>{0}</td>", Allowables(lcIndex).ClassFFatiguePairs_Cycles_7)
            lcRet += String.Format("<td>{0}</td>", Allowables(lcIndex).ClassFFatiguePairs_Cycles_8)
            lcRet += String.Format("<td>{0}</td>", Allowables(lcIndex).ClassFFatiguePairs_Stresses_1)
            lcRet += String.Format("<td>{0}</td>", Allowables(lcIndex).ClassFFatiguePairs_Stresses_2)
            lcRet += String.Format("<td>{0}</td>", Allowables(lcIndex).ClassFFatiguePairs_Stresses_3)
            lcRet += String.Format("<td>{0}</td>", Allowables(lcIndex).ClassFFatiguePairs_Stresses_4)
            lcRet += String.Format("<td>{0}</td>", Allowables(lcIndex).ClassFFatiguePairs_Stresses_5)
            lcRet += String.Format("<td>{0}</td>", Allowables(lcIndex).ClassFFatiguePairs_Stresses_6)
            lcRet += String.Format("<td>{0}</td>", Allowables(lcIndex).ClassFFatiguePairs_Stresses_7)
            lcRet += String.Format("<td>{0}</td>", Allowables(lcIndex).ClassFFatiguePairs_Stresses_8)

            ' Class G cells, items 73 to 88.
            lcRet += String.Format("<td>{0}</td>", Allowables(lcIndex).ClassGFatiguePairs_Cycles_1)
            lcRet += String.Format("<td>{0}</td>", Allowables(lcIndex).ClassGFatiguePairs_Cycles_2)
            lcRet += String.Format("<td>{0}</td>", Allowables(lcIndex).ClassGFatiguePairs_Cycles_3)
            lcRet += String.Format("<td>{0}</td>", Allowables(lcIndex).ClassGFatiguePairs_Cycles_4)
            lcRet += String.Format("<td>{0}</td>", Allowables(lcIndex).ClassGFatiguePairs_Cycles_5)
            lcRet += String.Format("<td>{0}</td>", Allowables(lcIndex).ClassGFatiguePairs_Cycles_6)
            lcRet += String.Format("<td>{0}</td>", Allowables(lcIndex).ClassGFatiguePairs_Cycles_7)
            lcRet += String.Format("<td>{0}</td>", Allowables(lcIndex).ClassGFatiguePairs_Cycles_8)
            lcRet += String.Format("<td>{0}</td>", Allowables(lcIndex).ClassGFatiguePairs_Stresses_1)
            lcRet += String.Format("<td>{0}</td>", Allowables(lcIndex).ClassGFatiguePairs_Stresses_2)
            lcRet += String.Format("<td>{0}</td>", Allowables(lcIndex).ClassGFatiguePairs_Stresses_3)
            lcRet += String.Format("<td>{0}</td>", Allowables(lcIndex).ClassGFatiguePairs_Stresses_4)
            lcRet += String.Format("<td>{0}</td>", Allowables(lcIndex).ClassGFatiguePairs_Stresses_5)
            lcRet += String.Format("<td>{0}</td>", Allowables(lcIndex).ClassGFatiguePairs_Stresses_6)
            lcRet += String.Format("<td>{0}</td>", Allowables(lcIndex).ClassGFatiguePairs_Stresses_7)
            lcRet += String.Format("<td>{0}</td>", Allowables(lcIndex).ClassGFatiguePairs_Stresses_8)

            ' Class W cells, items 89 to 104. The last of them closes the 65-cell row.
            lcRet += String.Format("<td>{0}</td>", Allowables(lcIndex).ClassWFatiguePairs_Cycles_1)
            lcRet += String.Format("<td>{0}</td>", Allowables(lcIndex).ClassWFatiguePairs_Cycles_2)
            lcRet += String.Format("<td>{0}</td>", Allowables(lcIndex).ClassWFatiguePairs_Cycles_3)
            lcRet += String.Format("<td>{0}</td>", Allowables(lcIndex).ClassWFatiguePairs_Cycles_4)
            lcRet += String.Format("<td>{0}</td>", Allowables(lcIndex).ClassWFatiguePairs_Cycles_5)
            lcRet += String.Format("<td>{0}</td>", Allowables(lcIndex).ClassWFatiguePairs_Cycles_6)
            lcRet += String.Format("<td>{0}</td>", Allowables(lcIndex).ClassWFatiguePairs_Cycles_7)
            lcRet += String.Format("<td>{0}</td>", Allowables(lcIndex).ClassWFatiguePairs_Cycles_8)
            lcRet += String.Format("<td>{0}</td>", Allowables(lcIndex).ClassWFatiguePairs_Stresses_1)
            lcRet += String.Format("<td>{0}</td>", Allowables(lcIndex).ClassWFatiguePairs_Stresses_2)
            lcRet += String.Format("<td>{0}</td>", Allowables(lcIndex).ClassWFatiguePairs_Stresses_3)
            lcRet += String.Format("<td>{0}</td>", Allowables(lcIndex).ClassWFatiguePairs_Stresses_4)
            lcRet += String.Format("<td>{0}</td>", Allowables(lcIndex).ClassWFatiguePairs_Stresses_5)
            lcRet += String.Format("<td>{0}</td>", Allowables(lcIndex).ClassWFatiguePairs_Stresses_6)
            lcRet += String.Format("<td>{0}</td>", Allowables(lcIndex).ClassWFatiguePairs_Stresses_7)
            lcRet += String.Format("<td>{0}</td>", Allowables(lcIndex).ClassWFatiguePairs_Stresses_8)

            ' Each row ends with 65 cells, matching the header.
            lcRet += "</tr>"
        Next


        'Write the Footer
        lcRet += "</tbody></table>"

        ' The sub-heading states 105 to 153, the full third parse region, including the items that
        ' are not stored.
        lcRet += "<h2>Part 3 - Items 105 to 153</h2>"

        'Write the Header
        lcRet += "<table id=""table_allowbls3"" class=""ceasar"">"
        ' The table 3 header has 50 cells: the ID, 22 labelled items 105 to 126, and 27 Unused
        ' labels for 127 to 153.
        lcRet += "<thead><tr>"
        lcRet += "<th>ID</th>"
        ' Item k sits in column k-103, so item 105 is column 2 and item 126 is column 23.
        lcRet += "<th>105. Elastic Modulus Correction</th>"
        lcRet += "<th>106. Allowed Cycles Maximum / Restrained Piping / Material Composition</th>"
        lcRet += "<th>107. UTS Ambient</th>"
        lcRet += "<th>108. Allowable Sy/St Value</th>"
        lcRet += "<th>109. Sy Value At Temperature 1</th>"
        lcRet += "<th>110. Sy Value At Temperature 2</th>"
        lcRet += "<th>111. Sy Value At Temperature 3</th>"
        lcRet += "<th>112. Sy Value At Temperature 4</th>"
        lcRet += "<th>113. Sy Value At Temperature 5</th>"
        lcRet += "<th>114. Sy Value At Temperature 6</th>"
        lcRet += "<th>115. Sy Value At Temperature 7</th>"
        lcRet += "<th>116. Sy Value At Temperature 8</th>"
        lcRet += "<th>117. Sy Value At Temperature 9</th>"

        ' The UTS labels follow the nine Sy labels, with the same temperature numbering as the
        ' reads.
        lcRet += "<th>118. UTS Value At Temperature 1</th>"
        lcRet += "<th>119. UTS Value At Temperature 2</th>"
        lcRet += "<th>120. UTS Value At Temperature 3</th>"
        lcRet += "<th>121. UTS Value At Temperature 4</th>"
        lcRet += "<th>122. UTS Value At Temperature 5</th>"
        lcRet += "<th>123. UTS Value At Temperature 6</th>"
        lcRet += "<th>124. UTS Value At Temperature 7</th>"
        lcRet += "<th>125. UTS Value At Temperature 8</th>"
        lcRet += "<th>126. UTS Value At Temperature 9</th>"

        ' The Unused labels are generated in a loop, reading 127. Unused through 153. Unused. The
        ' bounds match the parse loop that skips the same items.
        For lcIndex As Integer = 127 To 153
            lcRet += String.Format("<th>{0}. Unused</th>", lcIndex)
        Next

        ' Header ends and body begins, as in the other two tables.
        lcRet += "</tr></thead><tbody>"
        'Write the Body

        For lcIndex As Integer = 0 To Allowables.Count - 1

            ' One row per record, in list order, matching the rows of tables 1 and 2.
            lcRet += "<tr>"
            ' The id here uses the allowables3_ prefix, so record 2 gets allowables3_2.
            lcRet += String.Format("<td id=""allowables3_{0}"">id({0})</td>", lcIndex + 1)

            ' The stored items 105 to 108 come first, in the same order as their reads.
            lcRet += String.Format("<td>{0}</td>", Allowables(lcIndex).ElasticModulusCorrection)
            lcRet += String.Format("<td>{0}</td>", Allowables(lcIndex).AllowedCyclesMaximum_RestrainedPiping_MaterialCompositionType)
            lcRet += String.Format("<td>{0}</td>", Allowables(lcIndex).UTSAmbient)
            lcRet += String.Format("<td>{0}</td>", Allowables(lcIndex).AllowableSyStValue)
            lcRet += String.Format("<td>{0}</td>", Allowables(lcIndex).SY_AtTemperature_1)
            lcRet += String.Format("<td>{0}</td>", Allowables(lcIndex).SY_AtTemperature_2)
            lcRet += String.Format("<td>{0}</td>", Allowables(lcIndex).SY_AtTemperature_3)
            lcRet += String.Format("<td>{0}</td>", Allowables(lcIndex).SY_AtTemperature_4)
            lcRet += String.Format("<td>{0}</td>", Allowables(lcIndex).SY_AtTemperature_5)
            lcRet += String.Format("<td>{0}</td>", Allowables(lcIndex).SY_AtTemperature_6)
            lcRet += String.Format("<td>{0}</td>", Allowables(lcIndex).SY_AtTemperature_7)
            lcRet += String.Format("<td>{0}</td>", Allowables(lcIndex).SY_AtTemperature_8)
            lcRet += String.Format("<td>{0}</td>", Allowables(lcIndex).SY_AtTemperature_9)

            ' UTS values for temperatures 1 to 9 fill columns 15 to 23.
            lcRet += String.Format("<td>{0}</td>", Allowables(lcIndex).UTS_AtTemperature_1)
            lcRet += String.Format("<td>{0}</td>", Allowables(lcIndex).UTS_AtTemperature_2)
            lcRet += String.Format("<td>{0}</td>", Allowables(lcIndex).UTS_AtTemperature_3)
            lcRet += String.Format("<td>{0}</td>", Allowables(lcIndex).UTS_AtTemperature_4)
            lcRet += String.Format("<td>{0}</td>", Allowables(lcIndex).UTS_AtTemperature_5)
            lcRet += String.Format("<td>{0}</td>", Allowables(lcIndex).UTS_AtTemperature_6)
            lcRet += String.Format("<td>{0}</td>", Allowables(lcIndex).UTS_AtTemperature_7)
            lcRet += String.Format("<td>{0}</td>", Allowables(lcIndex).UTS_AtTemperature_8)
            lcRet += String.Format("<td>{0}</td>", Allowables(lcIndex).UTS_AtTemperature_9)

            ' The parser keeps nothing for items 127 to 153, so each row gets 27 empty cells to
            ' line up with the 27 Unused headers. The loop variable serves only as a counter.
            For lcSpacerIndex As Integer = 127 To 153
                lcRet += "<td></td>"
            Next

            ' Each row ends with 50 cells, matching the header.
            lcRet += "</tr>"
        Next


        'Write the Footer
        lcRet += "</tbody></table>"
        ' Returns the complete markup for all three tables as one string. The caller places it in
        ' a page.
        Return lcRet

    End Function


End Class
End Namespace
