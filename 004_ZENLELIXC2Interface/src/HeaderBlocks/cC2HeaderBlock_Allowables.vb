' Abstract base for the allowables header block of a C2 model, holding its entries as a list of
' sC2Allowables.
Imports ZENLELIX.C2Interface.Factory
Imports ZENLELIX.C2Interface.Structures


Namespace HeaderBlocks
Public MustInherit Class cC2HeaderBlock_Allowables
    Inherits cC2HeaderBlock


    'Variables
    Public Allowables As List(Of sC2Allowables)


    'Constructors
    Protected Sub New(inBlockGenerationData As cHeaderBlockGenerationData, inVersionMinor As cC2ModelFactory.eC2FileVersionMinor)
        MyBase.New(inBlockGenerationData, inVersionMinor)


        ' The list starts empty, so Allowables is never Nothing after construction; derived
        ' classes add the entries.
        Allowables = New List(Of sC2Allowables)
    End Sub


End Class
End Namespace
