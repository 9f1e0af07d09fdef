' Declares the callback signatures and the shared slots through which this table and database code
' reaches back into its host program. Each nested delegate type fixes one signature, and a
' matching Public Shared field of that type holds whatever handler the host assigns. Most
' signatures return a Boolean and also hand values back through ByRef parameters, so a caller has
' two separate results to read. The areas covered include progress display, cancel state, table
' tree counts, import stages, object selection, backup models, table named sets, translation and
' units. Nothing here assigns or invokes a field, so every field stays Nothing until the host sets
' it.
Imports ZENLELIX.ZenvoTia.cUnits

''' <summary>
''' Holds only nested delegate types and Shared fields, with no instance members, so creating an
''' instance of this class gives access to nothing the Shared fields do not already expose.
''' </summary>
Public Class CallBackDefinitions
    ''' <summary>
    ''' The ByRef table control lets the handler replace the caller's variable, not only read it.
    ''' The Boolean return is a separate result from any change made to that argument.
    ''' </summary>
    Public Delegate Function CallBackShowOutputOptionsForm(ByRef oneTableControl As S_DBTableControl) As Boolean
    ''' <summary>
    ''' The message travels ByVal, so the handler cannot alter the caller's string variable.
    ''' </summary>
    Public delegate Function CallBackStatusBarMsg(ByVal msg As String) As Boolean
    ''' <summary>
    ''' In this and the similar getters below, the value comes back through the ByRef argument. A
    ''' caller that reads only the return value never sees it.
    ''' </summary>
    Public delegate Function CallBackGetModelOpen(ByRef value as Boolean) As Boolean
    Public delegate Function CallBackGetModelIsLocked(ByRef value as Boolean) As Boolean
    ''' <summary>
    ''' The total and caption are supplied only here. The update delegate takes no arguments, so any
    ''' running count has to be kept by the handler, starting from the total given at this step.
    ''' </summary>
    Public delegate Function CallBackPercentStart(ByVal totalToBeDoneValue as Integer, ByVal percentCaption as String) As Boolean
    ''' <summary>
    ''' Carries no step size or current value. Every call is identical from the caller's side, and
    ''' the handler decides what one call advances.
    ''' </summary>
    Public delegate Function CallBackPercentUpdate() As Boolean
    Public delegate Function CallBackPercentEnd() As Boolean
    ''' <summary>
    ''' A ByVal setter, unlike the ByRef getters around it. The handler receives a copy of the flag
    ''' and has no way to write back into the caller's variable.
    ''' </summary>
    Public delegate Function CallBackSetBatchFileCanNotOpenAccessForOutput(ByVal value as Boolean) As Boolean
    ''' <summary>
    ''' The maximum character count is returned through the ByRef Integer. The caller's variable
    ''' keeps its old value if the handler does not assign it.
    ''' </summary>
    Public delegate Function CallBackGetTextFileMaxCharacters(ByRef value As Integer) As Boolean
    Public delegate Function CallBackGetModelFileName(ByRef value as String) As Boolean
    Public delegate Function CallBackGetModelFileBackupName(ByRef value as String) As Boolean
    ''' <summary>
    ''' Both export hooks take no arguments, so whatever they prepare or finish has to live in state
    ''' the handler already owns.
    ''' </summary>
    Public delegate Function CallBackDoStuffToPrepareForDBTableExport() As Boolean
    Public delegate Function CallBackDoStuffToFinishDBTableExport() As Boolean
    ''' <summary>
    ''' The cursor is passed ByVal because no ByRef keyword is given. The handler receives the
    ''' reference but cannot swap the caller's variable.
    ''' </summary>
    Public delegate Function CallBackSetScreenMousePointer(Value as Cursor) As Boolean
    Public delegate Function CallBackGetRunningBatchFiles(ByRef value As Boolean) As Boolean
    Public delegate Function CallBackGetAPIAction(ByRef value as Boolean) As Boolean
    Public delegate Function CallBackGetSapResultsReady(ByRef value As Boolean) As Boolean
    Public delegate Function CallBackGetProgramForRelease(ByRef value As Boolean) As Boolean
    ''' <summary>
    ''' Returns two independent flags in one call, the first for the step field and the second for
    ''' the step number field. Both are Boolean, so swapping the arguments compiles without any
    ''' warning.
    ''' </summary>
    Public delegate Function CallBackGetStepFieldParameters(ByRef StepFieldExists as Boolean,ByRef StepNumFieldExists as Boolean) As Boolean
    ''' <summary>
    ''' Both the table control and the flag are ByRef, so the handler can update the caller's table
    ''' control and report the flag at the same time.
    ''' </summary>
    Public delegate Function CallBackSetStepLabelFieldExists(ByRef OneTableControl as S_DBTableControl,ByRef StepLabelFieldExists as Boolean) As Boolean
    Public Delegate Function CallBackSetTableTypeForExport(ByRef TableTypeForDB as S_TableTypeForDB) As Boolean
    Public Delegate Function CallBackInitializeHeaders() As Boolean
    Public Delegate Function CallBackDoCreateOrderArrays() As Boolean
    ''' <summary>
    ''' The four cancel delegates split one piece of cancel state into request, query, last table
    ''' name and reset. That state lives behind the handlers, and nothing in this class clears it.
    ''' </summary>
    Public Delegate Function CallBackDoRequestCancel() As Boolean
    ''' <summary>
    ''' The cancel state is read through the ByRef argument. A caller polling for cancellation must
    ''' check that argument, not the return value.
    ''' </summary>
    Public Delegate Function CallBackGetCancelRequested(ByRef value As Boolean) As Boolean
    ''' <summary>
    ''' Passes the table name ByVal, so the caller's string is not affected by the handler.
    ''' </summary>
    Public Delegate Function CallBackDoSetCancelLastTableName(ByVal tableName As String) As Boolean
    Public Delegate Function CallBackDoSetCancelWasRequestedToFalse() As Boolean
    ''' <summary>
    ''' The window handle comes back as an IntPtr through the ByRef argument. The reference delegate
    ''' on the next line returns the Form object instead.
    ''' </summary>
    Public Delegate Function CallBackGetMDIMeHandle(ByRef value As IntPtr) As Boolean
    Public Delegate Function CallBackGetMDIMeReference(ByRef value As Form) As Boolean
    Public Delegate Function CallBackGetNamedSetDefined(ByRef value As Boolean) As Boolean
    Public Delegate Function CallBackGetDBTableNamedSetDefined(ByRef value As Boolean) As Boolean   'Obsolete - can be removed when ZipTies and Table Limits removed; use CallBackGetNamedSetDefined instead
    Public Delegate Function CallBackGetShowingSelects(ByRef value As Boolean) As Boolean
    ''' <summary>
    ''' This and the next three table tree count delegates all share the same shape: an alive count
    ''' followed by a selected count, both ByRef Integers. Argument order matters because both are
    ''' Integers.
    ''' </summary>
    Public Delegate Function CallBackGetLoadPatternCountForTableTree(ByRef numberLoadPatternsAlive As Integer, ByRef numberLoadPatternsSelected As Integer) As Boolean
    Public Delegate Function CallBackGetCaseComboCountForTableTree(ByRef numberCaseCombosAlive As Integer, ByRef numberCaseCombosSelected As Integer) As Boolean
    Public Delegate Function CallBackGetCaseCountForTableTree(ByRef numberAlive As Integer, ByRef numberSelected As Integer) As Boolean
    Public Delegate Function CallBackGetComboCountForTableTree(ByRef numberAlive As Integer, ByRef numberSelected As Integer) As Boolean
    ''' <summary>
    ''' Initialization for the table tree display and its reset on cancel are two separate hooks, so
    ''' a caller that cancels has to call the reset hook itself.
    ''' </summary>
    Public Delegate Function CallBackDoInitializeForTableTreeDisplay() As Boolean
    Public Delegate Function CallBackDoResetForTableTreeFormCancel() As Boolean
    ''' <summary>
    ''' The DoReset flag is ByVal and selects reset behaviour inside the handler. This class does
    ''' not define which items are set.
    ''' </summary>
    Public Delegate Function CallBackSetTableTreeSelectionItems(ByVal DoReset As Boolean) As Boolean
    ''' <summary>
    ''' The select mode is a plain Integer, and this class declares no constants for its values.
    ''' </summary>
    Public Delegate Function CallBackShowSelectForm(ByVal mySelectMode As Integer) As Boolean
    ''' <summary>
    ''' Twelve ByRef Booleans are filled positionally. Because every one is Boolean, passing the
    ''' arguments in the wrong order still compiles but reads the wrong availability flags. The
    ''' bridge flag is last, and concrete comes after punch.
    ''' </summary>
    Public Delegate Function CallBackGetDesignResultsAvailable(ByRef isSteelResultsAvailable As Boolean, ByRef isCompositeBeamResultsAvailable As Boolean, ByRef isCompositeColumnResultsAvailable As Boolean, ByRef isSteelJoistResultsAvailable As Boolean, ByRef isSteelConnectionResultsAvailable As Boolean, ByRef isPunchAPIResultsAvailable As Boolean, ByRef isConcreteResultsAvailable As Boolean, ByRef isConcreteSlabResultsAvailable As Boolean, ByRef isShearWallResultsAvailable As Boolean, ByRef isAluminumResultsAvailable As Boolean, ByRef isColdFormedResultsAvailable As Boolean, ByRef isBridgeResultsAvailable As Boolean) As Boolean
    ''' <summary>
    ''' Thirteen ByRef strings, in an order that differs from the availability delegate above. Here
    ''' concrete is second and the three bridge codes come last, so positions cannot be copied from
    ''' one signature to the other.
    ''' </summary>
    Public Delegate Function CallBackGetCurrentDesignCodes(ByRef steelPreferencesCode As String, ByRef concretePreferencesCode As String, ByRef aluminumPreferencesCode As String, ByRef coldFormedPreferencesCode As String, ByRef compositeBeamPreferencesCode As String, ByRef compositeColumnPreferencesCode As String, ByRef steelJoistPreferencesCode As String, ByRef steelConnectionPreferencesCode As String, ByRef concreteSlabPreferencesCode As String, ByRef shearWallPreferencesCode As String, ByRef bridgeDesignCode As String, ByRef bridgeSeismicDesignCode As String, ByRef bridgeRatingCode As String) As Boolean
    ''' <summary>
    ''' The Boolean array is passed ByRef, so the handler may resize or replace it as well as fill
    ''' it. The two design item parameters share one type but are separate arguments.
    ''' </summary>
    Public Delegate Function CallBackSetItemsExistForTableDefinition(ByRef ItemTypeExists As S_ItemTypeExists, ByRef AnalysisCaseTypeExists() As Boolean, ByRef DesignItemExists As S_DesignItemExists, ByRef DetailedDesignItemExists As S_DesignItemExists) As Boolean
    Public Delegate Function CallBackDoSetDatabaseTableCaseData() As Boolean
    Public Delegate Function CallBackShowSetOutputSelectionsForm() As Boolean
    Public Delegate Function CallBackGetOutputSelectionsUsedInProgram(ByRef value as Boolean) As Boolean
    Public Delegate Function CallBackGetTableNamedSetsUsedInProgram(ByRef value as Boolean) As Boolean
    ''' <summary>
    ''' Takes the import file path ByVal, so the handler works on its own copy of the path string.
    ''' </summary>
    Public Delegate Function CallBackSetModelNameForImport(ByVal filePath As String) As Boolean
    Public Delegate Function CallBackSetMDICaption() As Boolean
    ''' <summary>
    ''' Two extension getters, one for model text in general and one for export, each returning the
    ''' extension through a ByRef string.
    ''' </summary>
    Public Delegate Function CallBackGetExtensionModelText(ByRef ext As String) As Boolean
    Public Delegate Function CallBackGetExtensionModelTextExport(ByRef ext As String) As Boolean
    Public Delegate Function CallBackDoStuffJustBeforeMultipleXMLImport() As Boolean
    ''' <summary>
    ''' The single ByVal flag tells the handler whether the import adds to an existing model. The
    ''' matching before-import hook takes no arguments.
    ''' </summary>
    Public Delegate Function CallBackDoStuffJustAfterMultipleXMLImport(ByVal isAddToExistingModelImport As Boolean) As Boolean
    ''' <summary>
    ''' Both versions are passed in as Doubles, and the verdict returns through isOK. The Boolean
    ''' return value is a separate result from that verdict.
    ''' </summary>
    Public Delegate Function CallBackIsFileVersionNumberOKForImport(ByVal fileVersion As Double, ByVal currentVersion As Double, ByRef isOK As Boolean) As Boolean
    ''' <summary>
    ''' The current version is obtained separately, so a caller wanting to compare versions can
    ''' fetch it here and pass it to the check above.
    ''' </summary>
    Public Delegate Function CallBackGetCurrentFileVersion(ByRef currentFileVersion As Double) As Boolean
    ''' <summary>
    ''' The import stage hooks are separate fields so that each can be assigned or left unset on its
    ''' own. This class does not enforce any order among them.
    ''' </summary>
    Public Delegate Function CallBackDoItemsAtStartOfImport() As Boolean
    Public Delegate Function CallBackDoSetDBOldCounters() As Boolean
    ''' <summary>
    ''' The ByVal clearArrays flag lets one handler either rebuild or clear the label arrays.
    ''' </summary>
    Public Delegate Function CallBackDoSetDBLabelArrays(ByVal clearArrays As Boolean) As Boolean
    Public Delegate Function CallBackRaiseEventsAfterDatabaseImport() As Boolean
    Public Delegate Function CallBackSetCoordinateRotation() As Boolean
    Public Delegate Function CallBackDoItemsAfterReadingProgramControlTable() As Boolean
    Public Delegate Function CallBackDoItemsAfterReadingAllTables() As Boolean
    ''' <summary>
    ''' Receives both the revert choice and the file version ByVal after the import log is shown, so
    ''' the handler can act on both without reading other state.
    ''' </summary>
    Public Delegate Function CallBackDoItemsAfterImportLogFormDisplayed(ByVal revertToBackup As Boolean, ByVal fileVersion As Double) As Boolean
    Public Delegate Function CallBackDoFinalImportItems() As Boolean
    Public Delegate Function CallBackReadProgramControlTable() As Boolean
    ''' <summary>
    ''' Returns an Integer result through returnValue as well as the Boolean return. The two are
    ''' separate, and the Integer carries more than pass or fail.
    ''' </summary>
    Public Delegate Function CallBackDoDBRead(ByRef returnValue As Integer) As Boolean
    ''' <summary>
    ''' New model and add-to-existing preliminaries have identical signatures but separate fields,
    ''' so a caller must pick the one that matches the import mode.
    ''' </summary>
    Public Delegate Function CallBackDoPreliminaryItemsForNewModelImport(ByRef ok As Boolean) As Boolean
    Public Delegate Function CallBackDoPreliminaryItemsForAddToExistingModelImport(ByRef ok As Boolean) As Boolean
    Public Delegate Function CallBackDoBlinkerOff() As Boolean
    ''' <summary>
    ''' Objects are identified by an Integer type together with a name string. The same pair appears
    ''' in the selection, index lookup and information delegates below.
    ''' </summary>
    Public Delegate Function CallBackDoSetBlinker(ByVal objectType As Integer, ByVal objectName As String) As Boolean
    Public Delegate Function CallBackCheckLoadPatternSelectionForShowTablesForm() As Boolean
    Public Delegate Function CallBackCheckAnalysisCaseSelectionForShowTablesForm() As Boolean
    Public Delegate Function CallBackGetProgramLogoFilePath(ByRef filePath As String) As Boolean
    Public Delegate Function CallBackGetUserLogoFilePath(ByRef filePath As String) As Boolean
    ''' <summary>
    ''' Looks up a group name by Integer index through the ByRef string. Group selection further
    ''' down uses that same index.
    ''' </summary>
    Public Delegate Function CallBackGetGroupName(ByVal groupIndex As Integer, ByRef groupName As String) As Boolean
    Public Delegate Function CallBackIsAnyObjectSelected(ByRef value As Boolean) As Boolean
    Public Delegate Function CallBackIsPreviousSelectAvailable(ByRef value As Boolean) As Boolean
    ''' <summary>
    ''' One signature serves both select and deselect through isDeSelect. Whether a matching object
    ''' existed comes back through objectFound, separate from the Boolean return.
    ''' </summary>
    Public Delegate Function CallBackSelectObjectFromTableRecord(ByVal objectType As Integer, ByVal objectName As String, ByVal isDeSelect As Boolean, ByRef objectFound As Boolean) As Boolean
    Public Delegate Function CallBackDoShowAllSelectedObjects() As Boolean
    Public Delegate Function CallBackDoSelectAll() As Boolean
    Public Delegate Function CallBackDoInvertSelection() As Boolean
    Public Delegate Function CallBackDoGetPreviousSelection() As Boolean
    Public Delegate Function CallBackDoClearSelection() As Boolean
    Public Delegate Function CallBackDoSelectGroup(ByVal groupIndex As Integer) As Boolean
    ''' <summary>
    ''' Converts a type and name pair into an Integer index through the ByRef argument.
    ''' </summary>
    Public Delegate Function CallBackGetObjectIndex(ByVal objectType As Integer, ByVal objectName As String, ByRef objectIndex As Integer) As Boolean
    ''' <summary>
    ''' The list count is passed separately from the two-dimensional array, so the handler can rely
    ''' on that count instead of the array bounds. The array is ByRef and may be replaced.
    ''' </summary>
    Public Delegate Function CallBackDoSelectWithinSelection(ByVal NumberSelectLists As Integer, ByRef SelectList As Integer(,)) As Boolean
    Public Delegate Function CallBackGetCompanyNameForPrintedTables(ByRef value As String) As Boolean
    Public Delegate Function CallBackGetModelNameForPrintedTables(ByRef value As String) As Boolean
    Public Delegate Function CallBackGetLicenseLockingCode(ByRef value As String) As Boolean
    Public Delegate Function CallBackSaveBackupModelForDBInteractive() As Boolean
    ''' <summary>
    ''' Unlike the plain backup save above it, this variant returns the backup file name through the
    ''' ByRef string so the caller can keep it.
    ''' </summary>
    Public Delegate Function CallBackSaveBackupModelForDBInteractiveLastApply(ByRef fileName As String) As Boolean
    Public Delegate Function CallBackOpenBackupModelForDBInteractive() As Boolean
    Public Delegate Function CallBackDoCleanModel() As Boolean
    Public Delegate Function CallBackShowObjectInformation(ByVal objectType As Integer, ByVal objectName As String) As Boolean
    ''' <summary>
    ''' The analysis and other model change flags each have a ByRef getter and a ByVal setter. The
    ''' setters cannot report the prior value back.
    ''' </summary>
    Public Delegate Function CallBackGetAnalysisModelChanged(ByRef value As Boolean) As Boolean
    Public Delegate Function CallBackGetOtherModelChanged(ByRef value As Boolean) As Boolean
    Public Delegate Function CallBackSetAnalysisModelChanged(ByVal value As Boolean) As Boolean
    Public Delegate Function CallBackSetOtherModelChanged(ByVal value As Boolean) As Boolean
    ''' <summary>
    ''' The backup file name goes in ByVal, and the outcome returns through returnValue, which is
    ''' separate from the delegate's own Boolean return.
    ''' </summary>
    Public Delegate Function CallBackOpenDBInteractiveBackUpModelFile(ByVal backupFileName As String, ByRef returnValue As Boolean) As Boolean
    Public Delegate Function CallBackDoChangeAnalysisModel() As Boolean

    Public Delegate Function CallBackDoUpdateView() As Boolean

    ''' <summary>
    ''' The selection lists are ByRef, so the handler can swap the whole list reference. Even
    ''' without ByRef, changes to the list's items would still reach the caller.
    ''' </summary>
    Public Delegate Function CallBackGetAnalysisCaseSelectionData(ByRef selectionList As List(Of S_ItemSelectionData)) As Boolean
    Public Delegate Function CallBackSetAnalysisCaseSelectionData(ByRef selectionList As List(Of S_ItemSelectionData)) As Boolean
    Public Delegate Function CallBackGetComboSelectionData(ByRef selectionList As List(Of S_ItemSelectionData)) As Boolean
    Public Delegate Function CallBackSetComboSelectionData(ByRef selectionList As List(Of S_ItemSelectionData)) As Boolean

    Public Delegate Function CallBackDoPerform3DAnalysisSeriesSelection() As Boolean

    ''' <summary>
    ''' Returns a count alongside the name array. The setter below takes only the array, so when
    ''' setting, the array length is the only size the handler receives.
    ''' </summary>
    Public Delegate Function CallBackGetLoadPatternsSelectedForOutput(ByRef numberSelectedLoadPatterns As Integer, ByRef selectedLoadPatternNames As String()) As Boolean

    Public Delegate Function CallBackSetLoadPatternsSelectedForOutput(ByRef selectedLoadPatternNames As String()) As Boolean

    Public Delegate Function CallBackSetSelectionForTableDisplay(ByVal groupName As String) As Boolean

    Public Delegate Function CallBackClearAllSelections() As Boolean

    ''' <summary>
    ''' The single flag comes back through the ByRef Boolean, in the same way as the other getters.
    ''' </summary>
    Public Delegate Function CallBackGetIsSingleTowerInETABS(ByRef value as Boolean) As Boolean

    ''' <summary>
    ''' All three arguments are ByRef, so the handler can replace the caller's form, help provider
    ''' or topic number.
    ''' </summary>
    Public Delegate Function CallBackSetHelpForForm(ByRef myForm As Form,ByRef myHelpProvider As HelpProvider,ByRef helptopicInteger As Integer) As Boolean
    'ZipTie Named Set Stuff
    Public Delegate Function CallBackSaveTableNamedSetsForNamedSetDefinitionForm() As Boolean
    Public Delegate Function CallBackRestoreTableNamedSetsForNamedSetDefinitionForm() As Boolean
    Public Delegate Function CallBackClearTableNamedSetsForNamedSetDefinitionForm() As Boolean
    ''' <summary>
    ''' The name list is ByRef, so the handler may fill the caller's list or hand back a new list.
    ''' </summary>
    Public Delegate Function CallBackGetTableNamedSetNames(ByRef nameList As List(Of String)) As Boolean
    Public Delegate Function CallBackGetTableNamedSetDefaultName(ByRef name As String) As Boolean
    ''' <summary>
    ''' The duplicate verdict comes back through isDuplicate. The name and index both travel ByVal.
    ''' </summary>
    Public Delegate Function CallBackCheckForDuplicateTableNamedSetName(ByVal name As String, ByVal currentIndex As Integer, ByRef isDuplicate As Boolean) As Boolean

    ''' <summary>
    ''' Saves under a name and an index passed together, matching the arguments of the duplicate
    ''' check above.
    ''' </summary>
    Public Delegate Function CallBackSaveTableNamedSet(ByVal name As String, ByVal currentIndex As Integer) As Boolean
    ''' <summary>
    ''' An existing named set can be loaded by its Integer index here or by its name on the next
    ''' line.
    ''' </summary>
    Public Delegate Function CallBackSetDataForExistingTableNamedSet(ByVal n As Integer) As Boolean
    Public Delegate Function CallBackSetDataForExistingTableNamedSetName(ByVal namedSetName As String) As Boolean
    Public Delegate Function CallBackDeleteTableNamedSet(ByVal namedSetName As String) As Boolean
    Public Delegate Function CallBackSaveTableNamedSetSelections() As Boolean
    Public Delegate Function CallBackRestoreSavedTableNamedSetSelections() As Boolean
    Public Delegate Function CallBackClearSavedTableNamedSetSelections() As Boolean
    ''' <summary>
    ''' Finds a named set's index from its name. The in-range check below can then test that index
    ''' before other index-based calls use it.
    ''' </summary>
    Public Delegate Function CallBackGetTableNamedSetIndex(ByVal namedSetName As String, ByRef namedSetIndex As Integer) As Boolean
    ''' <summary>
    ''' Validity is returned through the ByRef Boolean, not the return value.
    ''' </summary>
    Public Delegate Function CallBackTableNamedSetInRangeAndAlive(ByVal namedSetIndex As Integer, ByRef value As Boolean) As Boolean

    ''' <summary>
    ''' The translated text returns through translatedString. mainNode is passed with the input
    ''' string so that both reach the handler.
    ''' </summary>
    Public Delegate Function CallBackDoTranslation(ByVal inputString As String, ByVal mainNode As String, ByRef translatedString As String) As Boolean
    ''' <summary>
    ''' Looks up a translation by Integer index instead of by text.
    ''' </summary>
    Public Delegate Function CallBackGetSpecialImportTranslationByIndex(ByVal inputStringIndex As Integer, ByRef translatedString As String) As Boolean
    Public Delegate Function CallBackDBImportTranslationUpdate() As Boolean
    Public Delegate Function CallBackDBImportTranslationKill() As Boolean

    ''' <summary>
    ''' Returns force, length and temperature units as enums from the imported units module, each
    ''' through its own ByRef argument.
    ''' </summary>
    Public Delegate Function CallBackGetAPIUnits(ByRef forceUnit as eForce,ByRef lengthUnit as eLength,ByRef temperatureUnit as eTemperature) As Boolean
    ''' <summary>
    ''' The form name is ByRef even though it reads as an input, so the handler may overwrite the
    ''' caller's string as well as set the topic number.
    ''' </summary>
    Public Delegate Function CallBackGetHelpTopicInteger(ByRef myFormName as String,ByVal additionalFormInfo As String,ByRef helptopicInteger As Integer) As Boolean

    Public Delegate Function CallBackDBTableFormWasClosed() As Boolean

    ''' <summary>
    ''' Each Shared field starts as Nothing. Calling a field the host never assigned throws a
    ''' NullReferenceException, so a caller must either be sure it is set or check it first. Being
    ''' Shared, one handler per field serves all code in the process, and a later assignment
    ''' replaces the earlier one.
    ''' </summary>
    Public Shared GetModelOpen as CallBackDefinitions.CallBackGetModelOpen
    Public Shared GetModelIsLocked as CallBackDefinitions.CallBackGetModelIsLocked
    ''' <summary>
    ''' A field can hold a combined delegate. With these Function delegates, invoking the
    ''' combination runs every handler in order and returns only the last handler's result.
    ''' </summary>
    Public Shared StatusBarMsg As CallBackDefinitions.CallBackStatusBarMsg
    ''' <summary>
    ''' Together with the update and end fields that follow, these hold the progress trio, and each
    ''' is assigned separately.
    ''' </summary>
    Public Shared PercentStart As CallBackDefinitions.CallBackPercentStart
    Public Shared PercentUpdate As CallBackDefinitions.CallBackPercentUpdate
    Public Shared PercentEnd As CallBackDefinitions.CallBackPercentEnd
    Public Shared SetBatchFileCanNotOpenAccessForOutput As CallBackDefinitions.CallBackSetBatchFileCanNotOpenAccessForOutput
	Public Shared GetTextFileMaxCharacters As CallBackDefinitions.CallBackGetTextFileMaxCharacters
	Public Shared GetModelFileName as CallBackDefinitions.CallBackGetModelFileName
    Public Shared GetModelFileBackupName as CallBackDefinitions.CallBackGetModelFileBackupName
    'the following was used for "Excel_to_database.exe" to allow the right messages to appear during export in regard to 'Model is locked...cannot be saved"
    Public Shared DoStuffToPrepareForDBTableExport As CallBackDefinitions.CallBackDoStuffToPrepareForDBTableExport
    Public Shared DoStuffToFinishDBTableExport As CallBackDefinitions.CallBackDoStuffToFinishDBTableExport
    'end of stuff
    Public Shared SetScreenMousePointer As CallBackDefinitions.CallBackSetScreenMousePointer
    Public Shared GetRunningBatchFiles As CallBackDefinitions.CallBackGetRunningBatchFiles
    Public Shared GetAPIAction As CallBackDefinitions.CallBackGetAPIAction
    Public Shared GetSapResultsReady As CallBackDefinitions.CallBackGetSapResultsReady
    Public Shared GetProgramForRelease As CallBackDefinitions.CallBackGetProgramForRelease
    Public Shared GetStepFieldParameters As CallBackDefinitions.CallBackGetStepFieldParameters
    Public Shared SetStepLabelFieldExists As CallBackDefinitions.CallBackSetStepLabelFieldExists
    Public Shared SetTableTypeForExport As CallBackDefinitions.CallBackSetTableTypeForExport
    Public Shared InitializeHeaders As CallBackDefinitions.CallBackInitializeHeaders
    Public Shared DoCreateOrderArrays As CallBackDefinitions.CallBackDoCreateOrderArrays
    ''' <summary>
    ''' These cancel fields can be assigned to separate handlers. The request, query and reset only
    ''' stay consistent if the assigned handlers share one state.
    ''' </summary>
    Public Shared DoRequestCancel As CallBackDefinitions.CallBackDoRequestCancel
    Public Shared GetCancelRequested As CallBackDefinitions.CallBackGetCancelRequested
    Public Shared DoSetCancelLastTableName As CallBackDefinitions.CallBackDoSetCancelLastTableName
    Public Shared DoSetCancelWasRequestedToFalse As CallBackDefinitions.CallBackDoSetCancelWasRequestedToFalse
    ''' <summary>
    ''' The handle field and the reference field are independent, so assigning one does not provide
    ''' the other.
    ''' </summary>
    Public Shared GetMDIMeHandle As CallBackDefinitions.CallBackGetMDIMeHandle
    Public Shared GetMDIMeReference As CallBackDefinitions.CallBackGetMDIMeReference
    Public Shared GetNamedSetDefined As CallBackDefinitions.CallBackGetNamedSetDefined
    Public Shared GetDBTableNamedSetDefined As CallBackDefinitions.CallBackGetDBTableNamedSetDefined 'Obsolete - can be removed when ZipTies and Table Limits removed; use CallBackGetNamedSetDefined instead
    Public Shared GetShowingSelects As CallBackDefinitions.CallBackGetShowingSelects
    ''' <summary>
    ''' The four table tree count fields are separate, so each count can be supplied by a different
    ''' handler.
    ''' </summary>
    Public Shared GetLoadPatternCountForTableTree As CallBackDefinitions.CallBackGetLoadPatternCountForTableTree
    Public Shared GetCaseComboCountForTableTree As CallBackDefinitions.CallBackGetCaseComboCountForTableTree
    Public Shared GetCaseCountForTableTree As CallBackDefinitions.CallBackGetCaseCountForTableTree
    Public Shared GetComboCountForTableTree As CallBackDefinitions.CallBackGetComboCountForTableTree
    Public Shared DoInitializeForTableTreeDisplay As CallBackDefinitions.CallBackDoInitializeForTableTreeDisplay
    Public Shared DoResetForTableTreeFormCancel As CallBackDefinitions.CallBackDoResetForTableTreeFormCancel

    Public Shared SetTableTreeSelectionItems As CallBackDefinitions.CallBackSetTableTreeSelectionItems
    Public Shared ShowSelectForm As CallBackDefinitions.CallBackShowSelectForm
    ''' <summary>
    ''' Holds the twelve-flag availability handler. Its arguments are positional, as noted on the
    ''' delegate type.
    ''' </summary>
    Public Shared GetDesignResultsAvailable As CallBackDefinitions.CallBackGetDesignResultsAvailable
    Public Shared GetCurrentDesignCodes As CallBackDefinitions.CallBackGetCurrentDesignCodes
    Public Shared SetItemsExistForTableDefinition As CallBackDefinitions.CallBackSetItemsExistForTableDefinition
    Public Shared DoSetDatabaseTableCaseData As CallBackDefinitions.CallBackDoSetDatabaseTableCaseData
    ''' <summary>
    ''' This field's delegate type is the first one declared in the class. The order of declarations
    ''' does not affect how fields are assigned or called.
    ''' </summary>
    Public Shared ShowOutputOptionsForm As CallBackDefinitions.CallBackShowOutputOptionsForm
    Public Shared ShowSetOutputSelectionsForm As CallBackDefinitions.CallBackShowSetOutputSelectionsForm
    Public Shared GetOutputSelectionsUsedInProgram As CallBackDefinitions.CallBackGetOutputSelectionsUsedInProgram
    ''' <summary>
    ''' The lowercase keyword is equivalent to Shared, since Visual Basic keywords are not
    ''' case-sensitive.
    ''' </summary>
    Public shared GetTableNamedSetsUsedInProgram As CallBackDefinitions.CallBackGetTableNamedSetsUsedInProgram
    Public Shared SetModelNameForImport As CallBackDefinitions.CallBackSetModelNameForImport
    Public Shared SetMDICaption As CallBackDefinitions.CallBackSetMDICaption
    Public Shared GetExtensionModelText As CallBackDefinitions.CallBackGetExtensionModelText
    Public Shared GetExtensionModelTextExport As CallBackDefinitions.CallBackGetExtensionModelTextExport
    Public Shared DoStuffJustBeforeMultipleXMLImport As CallBackDefinitions.CallBackDoStuffJustBeforeMultipleXMLImport
    Public Shared DoStuffJustAfterMultipleXMLImport As CallBackDefinitions.CallBackDoStuffJustAfterMultipleXMLImport
    ''' <summary>
    ''' The version check and the current version getter are separate fields, so the caller supplies
    ''' both versions itself when using the check.
    ''' </summary>
    Public Shared IsFileVersionNumberOKForImport As CallBackDefinitions.CallBackIsFileVersionNumberOKForImport
    Public Shared GetCurrentFileVersion As CallBackDefinitions.CallBackGetCurrentFileVersion
    ''' <summary>
    ''' Each import stage field is independent. A stage whose field is still Nothing cannot be
    ''' invoked without a check.
    ''' </summary>
    Public Shared DoItemsAtStartOfImport As CallBackDefinitions.CallBackDoItemsAtStartOfImport
    Public Shared DoSetDBOldCounters As CallBackDefinitions.CallBackDoSetDBOldCounters
    Public Shared DoSetDBLabelArrays As CallBackDefinitions.CallBackDoSetDBLabelArrays
    Public Shared RaiseEventsAfterDatabaseImport As CallBackDefinitions.CallBackRaiseEventsAfterDatabaseImport
    Public Shared SetCoordinateRotation As CallBackDefinitions.CallBackSetCoordinateRotation
    Public Shared DoItemsAfterReadingProgramControlTable As CallBackDefinitions.CallBackDoItemsAfterReadingProgramControlTable
    Public Shared DoItemsAfterReadingAllTables As CallBackDefinitions.CallBackDoItemsAfterReadingAllTables
    Public Shared DoItemsAfterImportLogFormDisplayed As CallBackDefinitions.CallBackDoItemsAfterImportLogFormDisplayed
    Public Shared DoFinalImportItems As CallBackDefinitions.CallBackDoFinalImportItems
    Public Shared ReadProgramControlTable As CallBackDefinitions.CallBackReadProgramControlTable
    ''' <summary>
    ''' Holds the handler that reports its outcome through both an Integer and the Boolean return.
    ''' </summary>
    Public Shared DoDBRead As CallBackDefinitions.CallBackDoDBRead
    Public Shared DoPreliminaryItemsForNewModelImport As CallBackDefinitions.CallBackDoPreliminaryItemsForNewModelImport
    Public Shared DoPreliminaryItemsForAddToExistingModelImport As CallBackDefinitions.CallBackDoPreliminaryItemsForAddToExistingModelImport
    Public Shared DoBlinkerOff As CallBackDefinitions.CallBackDoBlinkerOff
    ''' <summary>
    ''' Shares the Integer type and name pair identification used by the selection fields below.
    ''' </summary>
    Public Shared DoSetBlinker As CallBackDefinitions.CallBackDoSetBlinker
    Public Shared CheckLoadPatternSelectionForShowTablesForm As CallBackDefinitions.CallBackCheckLoadPatternSelectionForShowTablesForm
    Public Shared CheckAnalysisCaseSelectionForShowTablesForm As CallBackDefinitions.CallBackCheckAnalysisCaseSelectionForShowTablesForm
    Public Shared GetProgramLogoFilePath As CallBackDefinitions.CallBackGetProgramLogoFilePath
    Public Shared GetUserLogoFilePath As CallBackDefinitions.CallBackGetUserLogoFilePath
    Public Shared GetGroupName As CallBackDefinitions.CallBackGetGroupName
    Public Shared IsAnyObjectSelected As CallBackDefinitions.CallBackIsAnyObjectSelected
    Public Shared IsPreviousSelectAvailable As CallBackDefinitions.CallBackIsPreviousSelectAvailable
    ''' <summary>
    ''' A single field covers both selecting and deselecting, chosen by the flag the caller passes.
    ''' </summary>
    Public Shared SelectObjectFromTableRecord As CallBackDefinitions.CallBackSelectObjectFromTableRecord
    Public Shared DoShowAllSelectedObjects As CallBackDefinitions.CallBackDoShowAllSelectedObjects
    Public Shared DoSelectAll As CallBackDefinitions.CallBackDoSelectAll
    Public Shared DoInvertSelection As CallBackDefinitions.CallBackDoInvertSelection
    Public Shared DoGetPreviousSelection As CallBackDefinitions.CallBackDoGetPreviousSelection
    Public Shared DoClearSelection As CallBackDefinitions.CallBackDoClearSelection
    Public Shared DoSelectGroup As CallBackDefinitions.CallBackDoSelectGroup
    Public Shared GetObjectIndex As CallBackDefinitions.CallBackGetObjectIndex
    Public Shared DoSelectWithinSelection As CallBackDefinitions.CallBackDoSelectWithinSelection
    Public Shared GetCompanyNameForPrintedTables As CallBackDefinitions.CallBackGetCompanyNameForPrintedTables
    Public Shared GetModelNameForPrintedTables As CallBackDefinitions.CallBackGetModelNameForPrintedTables
    Public Shared GetLicenseLockingCode As CallBackDefinitions.CallBackGetLicenseLockingCode
    ''' <summary>
    ''' The plain backup save and the last-apply variant are separate fields. Only the last-apply
    ''' variant returns a file name.
    ''' </summary>
    Public Shared SaveBackupModelForDBInteractive As CallBackDefinitions.CallBackSaveBackupModelForDBInteractive
    Public Shared SaveBackupModelForDBInteractiveLastApply As CallBackDefinitions.CallBackSaveBackupModelForDBInteractiveLastApply
    Public Shared OpenBackupModelForDBInteractive As CallBackDefinitions.CallBackOpenBackupModelForDBInteractive
    Public Shared DoCleanModel As CallBackDefinitions.CallBackDoCleanModel
    Public Shared ShowObjectInformation As CallBackDefinitions.CallBackShowObjectInformation
    ''' <summary>
    ''' The getters and setters for the two change flags are separate fields. A get only reflects a
    ''' set if both handlers use the same state.
    ''' </summary>
    Public Shared GetAnalysisModelChanged As CallBackDefinitions.CallBackGetAnalysisModelChanged
    Public Shared GetOtherModelChanged As CallBackDefinitions.CallBackGetOtherModelChanged
    Public Shared SetAnalysisModelChanged As CallBackDefinitions.CallBackSetAnalysisModelChanged
    Public Shared SetOtherModelChanged As CallBackDefinitions.CallBackSetOtherModelChanged
    Public Shared OpenDBInteractiveBackUpModelFile As CallBackDefinitions.CallBackOpenDBInteractiveBackUpModelFile
    Public Shared DoChangeAnalysisModel As CallBackDefinitions.CallBackDoChangeAnalysisModel
    Public Shared DoUpdateView As CallBackDefinitions.CallBackDoUpdateView
    ''' <summary>
    ''' The analysis case and combination selection data each use a get and set pair of the same
    ''' list shape.
    ''' </summary>
    Public Shared GetAnalysisCaseSelectionData As CallBackDefinitions.CallBackGetAnalysisCaseSelectionData
    Public Shared SetAnalysisCaseSelectionData As CallBackDefinitions.CallBackSetAnalysisCaseSelectionData

    Public Shared GetComboSelectionData As CallBackDefinitions.CallBackGetComboSelectionData
    Public Shared SetComboSelectionData As CallBackDefinitions.CallBackSetComboSelectionData
    Public Shared DoPerform3DAnalysisSeriesSelection As CallBackDefinitions.CallBackDoPerform3DAnalysisSeriesSelection

    ''' <summary>
    ''' The get field returns both a count and the names, while the set field receives only the
    ''' names.
    ''' </summary>
    Public Shared GetLoadPatternsSelectedForOutput As CallBackDefinitions.CallBackGetLoadPatternsSelectedForOutput
    Public Shared SetLoadPatternsSelectedForOutput As CallBackDefinitions.CallBackSetLoadPatternsSelectedForOutput
    Public Shared SetSelectionForTableDisplay As CallBackDefinitions.CallBackSetSelectionForTableDisplay
    Public Shared ClearAllSelections As CallBackDefinitions.CallBackClearAllSelections
    Public Shared GetIsSingleTowerInETABS As CallBackDefinitions.CallBackGetIsSingleTowerInETABS
    ''' <summary>
    ''' The named set definition form hooks come in save, restore and clear variants, each assigned
    ''' separately.
    ''' </summary>
    Public Shared SaveTableNamedSetsForNamedSetDefinitionForm As CallBackDefinitions.CallBackSaveTableNamedSetsForNamedSetDefinitionForm
    Public Shared RestoreTableNamedSetsForNamedSetDefinitionForm As CallBackDefinitions.CallBackRestoreTableNamedSetsForNamedSetDefinitionForm
    Public Shared ClearTableNamedSetsForNamedSetDefinitionForm As CallBackDefinitions.CallBackClearTableNamedSetsForNamedSetDefinitionForm
    Public Shared GetTableNamedSetNames As CallBackDefinitions.CallBackGetTableNamedSetNames
    Public Shared GetTableNamedSetDefaultName As CallBackDefinitions.CallBackGetTableNamedSetDefaultName
    Public Shared CheckForDuplicateTableNamedSetName As CallBackDefinitions.CallBackCheckForDuplicateTableNamedSetName
    Public Shared SaveTableNamedSet As CallBackDefinitions.CallBackSaveTableNamedSet
    Public Shared SetDataForExistingTableNamedSet As CallBackDefinitions.CallBackSetDataForExistingTableNamedSet
    Public Shared SetDataForExistingTableNamedSetName As CallBackDefinitions.CallBackSetDataForExistingTableNamedSetName
    Public Shared DeleteTableNamedSet As CallBackDefinitions.CallBackDeleteTableNamedSet
    Public Shared SaveTableNamedSetSelections As CallBackDefinitions.CallBackSaveTableNamedSetSelections
    Public Shared RestoreSavedTableNamedSetSelections As CallBackDefinitions.CallBackRestoreSavedTableNamedSetSelections
    Public Shared ClearSavedTableNamedSetSelections As CallBackDefinitions.CallBackClearSavedTableNamedSetSelections
    ''' <summary>
    ''' The index lookup and the in-range check are separate fields, and both must be assigned for a
    ''' name-to-index-then-validate sequence.
    ''' </summary>
    Public Shared GetTableNamedSetIndex As CallBackDefinitions.CallBackGetTableNamedSetIndex
    Public Shared TableNamedSetInRangeAndAlive As CallBackDefinitions.CallBackTableNamedSetInRangeAndAlive

    ''' <summary>
    ''' The translation fields cover text lookup, index lookup, update and kill, each as its own
    ''' handler.
    ''' </summary>
    Public Shared DoTranslation As CallBackDefinitions.CallBackDoTranslation
    Public Shared GetSpecialImportTranslationByIndex As CallBackDefinitions.CallBackGetSpecialImportTranslationByIndex
    Public Shared DBImportTranslationUpdate As CallBackDefinitions.CallBackDBImportTranslationUpdate
    Public Shared DBImportTranslationKill As CallBackDefinitions.CallBackDBImportTranslationKill

    ''' <summary>
    ''' The units field, the help topic getter and the help setter are independent and may be left
    ''' unassigned separately.
    ''' </summary>
    Public Shared GetAPIUnits As CallBackDefinitions.CallBackGetAPIUnits
    Public Shared GetHelpTopicInteger As CallBackDefinitions.CallBackGetHelpTopicInteger
    Public Shared SetHelpForForm As CallBackDefinitions.CallBackSetHelpForForm

    ''' <summary>
    ''' Like every other field in this class, this one stays Nothing until the host assigns a
    ''' handler to it.
    ''' </summary>
    Public Shared DBTableFormWasClosed As CallBackDefinitions.CallBackDBTableFormWasClosed


End Class
