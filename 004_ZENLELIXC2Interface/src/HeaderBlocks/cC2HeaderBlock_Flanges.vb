' Holds a shared base for a flanges header block, which keeps a list of flange records and passes
' its generation data and minor version to the base block.
Option Explicit On
Option Strict On

Imports ZENLELIX.C2Interface.Factory
Imports ZENLELIX.C2Interface.Structures

Namespace HeaderBlocks
    Public MustInherit Class cC2HeaderBlock_Flanges
        Inherits cC2HeaderBlock
        Public Flanges As List(Of sC2Flange) = New List(Of sC2Flange)
        Protected Sub New(ByVal inBlockGenerationData As cHeaderBlockGenerationData, ByVal inVersionMinor As cC2ModelFactory.eC2FileVersionMinor)
            MyBase.New(inBlockGenerationData, inVersionMinor)
        End Sub
    End Class

End Namespace
