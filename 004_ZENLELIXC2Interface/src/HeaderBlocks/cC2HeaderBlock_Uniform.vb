' Base for uniform load blocks: the constructor starts UniformLoads empty, and derived parsers
' such as cC2HeaderBlock_Uniform_V5 add one inner list of load vectors per record.
Imports ZENLELIX.C2Interface.Factory
Imports ZENLELIX.C2Interface.Structures

Namespace HeaderBlocks

    Public MustInherit Class cC2HeaderBlock_Uniform
        Inherits cC2HeaderBlock

#Region "Variables"


#End Region 'Variables

#Region "Constructors"

        Protected Sub New(ByVal inBlockGenerationData As cHeaderBlockGenerationData, ByVal inVersionMinor As cC2ModelFactory.eC2FileVersionMinor)
            MyBase.New(inBlockGenerationData, inVersionMinor)

            UniformLoads = New List(Of List(Of sC2Uniform))

        End Sub

#End Region 'Constructors

#Region "Members"

        Public UniformLoads As List(Of List(Of sC2Uniform))

#End Region 'Members
    End Class

End Namespace
