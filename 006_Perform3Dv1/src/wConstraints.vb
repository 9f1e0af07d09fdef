''' <summary>
''' Exposes constraint-set operations through the cConstraints interface. Each call is forwarded to
''' the inner object given to the base class, with its arguments in the same order, and the inner
''' result is returned unchanged. The ByRef index and arrays are passed straight through, so
''' anything the inner call writes to them reaches the caller. No fields are kept here.
''' </summary>
Friend Class wConstraints
    Inherits cWrapper(Of cConstraints)
    Implements cConstraints

    Friend Sub New(ByVal objInner As Object, ByVal version As Double)
        MyBase.New(objInner, version)
    End Sub
    Public Function NumberConstraintSets() As Integer Implements cConstraints.NumberConstraintSets
        Return ObjInner.NumberConstraintSets
    End Function
    Public Function AddNewConstraintSet(SetName As String, ConstraintType As eConstraintType, ByRef OutConstraintIndex As Integer, ByRef Constraints() As Boolean) As Integer Implements cConstraints.AddNewConstraintSet
        Return ObjInner.AddNewConstraintSet(SetName, ConstraintType, OutConstraintIndex, Constraints)
    End Function
    Public Function AddNodesToConstraint(SetName As String, ByRef NodeNumbers() As Integer) As Integer Implements cConstraints.AddNodesToConstraint
        Return ObjInner.AddNodesToConstraint(SetName, NodeNumbers)
    End Function
    Public Function DeleteConstraintSet(SetName As String) As Integer Implements cConstraints.DeleteConstraintSet
        Return ObjInner.DeleteConstraintSet(SetName)
    End Function

End Class
