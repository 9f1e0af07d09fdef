' Declares an abstract header block whose public Elements list holds sC2Element entries for
' derived blocks; it is built only through its protected pass-through constructor.
Namespace HeaderBlocks
  Public MustInherit Class cC2HeaderBlock_Elements
    Inherits cC2HeaderBlock

#Region "Shared Resources"
    Public Elements As List(Of Structures.sC2Element) = New List(Of Structures.sC2Element)

#End Region

    Protected Sub New(ByVal inBlockGenerationData As Factory.cHeaderBlockGenerationData, ByVal inVersionMinor As Factory.cC2ModelFactory.eC2FileVersionMinor)
      MyBase.New(inBlockGenerationData, inVersionMinor)
    End Sub

  End Class

End Namespace
