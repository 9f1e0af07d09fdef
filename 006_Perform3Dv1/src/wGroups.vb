''' <summary>
''' Implements cGroups by forwarding each call to the inner object held by the base class, with the
''' arguments in the same order, and returning the inner result unchanged. Element groups are
''' addressed by name, and the index of a newly added group comes back through the ByRef
''' OutElementGroupIndex. AddNewElementGroup always passes GageType on, so when a caller leaves it
''' out, the inner object receives eGageType.None. ByRef arrays such as Nodes and ElementNumbers
''' pass straight through, so anything the inner call writes to them reaches the caller. No fields
''' are kept here.
''' </summary>
Friend Class wGroups
    Inherits cWrapper(Of cGroups)
    Implements cGroups

    Friend Sub New(ByVal objInner As Object, ByVal version As Double)
        MyBase.New(objInner, version)
    End Sub
    Public Function NumberGroups() As Integer Implements cGroups.NumberGroups
        Return ObjInner.NumberGroups
    End Function
    Public Function AddNewElementGroup(Groupname As String, BetaKFactor As Double, GroupType As eElementType, NLGeomType As eNLGeomType, ByRef OutElementGroupIndex As Integer, Optional GageType As eGageType = eGageType.None) As Integer Implements cGroups.AddNewElementGroup
        Return ObjInner.AddNewElementGroup(Groupname, BetaKFactor, GroupType, NLGeomType, OutElementGroupIndex, GageType)
    End Function
    Public Function AddElement(ByRef Nodes() As Integer, ElementGroupName As String, GroupNodes As eElementGroupNodes) As Integer Implements cGroups.AddElement
        Return ObjInner.AddElement(Nodes, ElementGroupName, GroupNodes)
    End Function
    Public Function RenameElementGroup(CurrentGroupName As String, NewGroupName As String) As Integer Implements cGroups.RenameElementGroup
        Return ObjInner.RenameElementGroup(CurrentGroupName, NewGroupName)
    End Function
    Public Function SetGroupGeometricNonlinearity(GroupName As String, NLGeomType As eNLGeomType) As Integer Implements cGroups.SetGroupGeometricNonlinearity
        Return ObjInner.SetGroupGeometricNonlinearity(GroupName, NLGeomType)
    End Function
    Public Function SetGroupBetaK(GroupName As String, BetaKFactor As Double) As Integer Implements cGroups.SetGroupBetaK
        Return ObjInner.SetGroupBetaK(GroupName, BetaKFactor)
    End Function
    Public Function DeleteElementGroup(Groupname As String) As Integer Implements cGroups.DeleteElementGroup
        Return ObjInner.DeleteElementGroup(Groupname)
    End Function
    Public Function GetAllGroupElements(GroupName As String, ByRef ElementNumbers() As Integer) As Integer Implements cGroups.GetAllGroupElements
        Return ObjInner.GetAllGroupElements(GroupName, ElementNumbers)
    End Function
    Public Function DeleteElement(GroupName As String, ElementNumber As Integer) As Integer Implements cGroups.DeleteElement
        Return ObjInner.DeleteElement(GroupName, ElementNumber)
    End Function

End Class
