' Declares the abstract base for the SIFTees header block, which holds the public SIFTees list and
' passes generation data and minor version through to cC2HeaderBlock.
Imports ZENLELIX.C2Interface.Structures

Namespace HeaderBlocks
''' <summary>
''' class to store C2 header block 'siftees'.
''' </summary>
Public MustInherit Class cC2HeaderBlock_SIFTees
    Inherits cC2HeaderBlock
    Public SIFTees As New List(Of sC2SIFTees)

    Protected Sub New(ByVal inBlockGenerationData As Factory.cHeaderBlockGenerationData, inVersionMinor As Factory.cC2ModelFactory.eC2FileVersionMinor)
        MyBase.New(inBlockGenerationData, inVersionMinor)
    End Sub

End Class

End Namespace
