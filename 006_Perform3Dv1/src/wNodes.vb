''' <summary>
''' Forwards node calls on the cNodes interface to the inner object, keeping the argument order and
''' returning the inner result unchanged. AddNode takes X, Y and Z coordinates and returns the new
''' index through OutNodeIndex. The other calls address a node by its number. GetNodes fills a ByRef
''' count plus four ByRef arrays of names and coordinates. The restraint calls move a Boolean array
''' for one node in either direction. No fields are kept here.
''' </summary>
Friend Class wNodes
    Inherits cWrapper(Of cNodes)
    Implements cNodes

    Friend Sub New(ByVal objInner As Object, ByVal version As Double)
        MyBase.New(objInner, version)
    End Sub
    Public Function NumberNodes() As Integer Implements cNodes.NumberNodes
        Return ObjInner.NumberNodes
    End Function
    Public Function GetNodeNumbers(ByRef NumberItems As Integer, ByRef NodeNumbers() As Integer) As Integer Implements cNodes.GetNodeNumbers
        Return ObjInner.GetNodeNumbers(NumberItems, NodeNumbers)
    End Function
    Public Function GetNodes(ByRef NumberItems As Integer, ByRef NodeNames() As String, ByRef NodeXCoordinates() As Double, ByRef NodeYCoordinates() As Double, ByRef NodeZCoordinates() As Double) As Integer Implements cNodes.GetNodes
        Return ObjInner.GetNodes(NumberItems, NodeNames, NodeXCoordinates, NodeYCoordinates, NodeZCoordinates)
    End Function
    Public Function AddNode(NodeXCoordinate As Double, NodeYCoordinate As Double, NodeZCoordinate As Double, ByRef OutNodeIndex As Integer) As Integer Implements cNodes.AddNode
        Return ObjInner.AddNode(NodeXCoordinate, NodeYCoordinate, NodeZCoordinate, OutNodeIndex)
    End Function
    Public Function DeleteNode(NodeNumber As Integer) As Integer Implements cNodes.DeleteNode
        Return ObjInner.DeleteNode(NodeNumber)
    End Function
    Public Function GetNodeRestraints(NodeNumber As Integer, ByRef Restraints() As Boolean) As Integer Implements cNodes.GetNodeRestraints
        Return ObjInner.GetNodeRestraints(NodeNumber, Restraints)
    End Function
    Public Function SetNodeRestraints(NodeNumber As Integer, ByRef Restraints() As Boolean) As Integer Implements cNodes.SetNodeRestraints
        Return ObjInner.SetNodeRestraints(NodeNumber, Restraints)
    End Function

End Class
