' Abstract base for a header block holding element, nozzle and hanger counts, lists of element and
' nozzle data, and single hanger-data and execution-options records; the constructor creates every
' list and record, so each starts empty and non-Nothing.
Imports ZENLELIX.C2Interface.Factory
Imports ZENLELIX.PropGrid
Imports ZENLELIX.PropGrid.Logger

Namespace HeaderBlocks
  Public MustInherit Class cC2HeaderBlock_Misc : Inherits cC2HeaderBlock

    ''' <summary>
    ''' No code here keeps these counts in step with the list sizes.
    ''' </summary>
    Public NumElements As Integer
    Public NumNozzles As Integer
    Public NumHangers As Integer

    Public ElementData As List(Of Structures.sC2Misc_ElementData)
    Public NozzleData As List(Of Structures.sC2Misc_NozzleData)
    Public HangerData As Structures.sC2Misc_HangerData
    Public ExecutionOptions As Structures.sC2Misc_ExecutionOptions

    Protected Sub New(ByVal inBlockGenerationData As cHeaderBlockGenerationData, inVersionMinor As cC2ModelFactory.eC2FileVersionMinor)
      MyBase.New(inBlockGenerationData, inVersionMinor)
      ElementData = New List(Of Structures.sC2Misc_ElementData)
      NozzleData = New List(Of Structures.sC2Misc_NozzleData)
      HangerData = New Structures.sC2Misc_HangerData
      ExecutionOptions = New Structures.sC2Misc_ExecutionOptions
    End Sub
  End Class
End Namespace
