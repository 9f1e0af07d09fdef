' Abstract restraint header block that keeps restraints grouped as a list of inner lists of
' sC2Restraint and passes its generation data and minor version to the base block.
Imports ZENLELIX.Math

Namespace HeaderBlocks
    Public MustInherit Class cC2HeaderBlock_Restraint
        Inherits cC2HeaderBlock

        Public Restraints As New List(Of List(Of Structures.sC2Restraint))

        Protected Sub New(inBlockGenerationData As Factory.cHeaderBlockGenerationData, inVersionMinor As Factory.cC2ModelFactory.eC2FileVersionMinor)
            MyBase.New(inBlockGenerationData, inVersionMinor)
        End Sub
    End Class

End Namespace
