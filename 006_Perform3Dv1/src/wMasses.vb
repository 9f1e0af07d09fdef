''' <summary>
''' Forwards mass-pattern calls on the cMasses interface to the inner object, keeping the argument
''' order and returning the inner result unchanged. Patterns are created and deleted by name.
''' AddMasstoNode hands over the node number, the pattern name, the ByRef MassValues array, the
''' tributary area and the add-or-replace and mass-type options exactly as given.
''' </summary>
Friend Class wMasses
    Inherits cWrapper(Of cMasses)
    Implements cMasses

    Friend Sub New(ByVal objInner As Object, ByVal version As Double)
        MyBase.New(objInner, version)
    End Sub

    Public Function NumberMassPatterns() As Integer Implements cMasses.NumberMassPatterns
        Return ObjInner.NumberMassPatterns
    End Function
    Public Function AddNewMassPattern(PatternName As String, ByRef OutMassPatternIndex As Integer) As Integer Implements cMasses.AddNewMassPattern
        Return ObjInner.AddNewMassPattern(PatternName, OutMassPatternIndex)
    End Function
    Public Function DeleteMassPattern(PatternName As String) As Integer Implements cMasses.DeleteMassPattern
        Return ObjInner.DeleteMassPattern(PatternName)
    End Function
    Public Function AddMasstoNode(NodeNumber As Integer, PatternName As String, ByRef MassValues() As Double, TributaryArea As Double, AddorReplace As eMassOption, MassType As eMassType) As Integer Implements cMasses.AddMasstoNode
        Return ObjInner.AddMasstoNode(NodeNumber, PatternName, MassValues, TributaryArea, AddorReplace, MassType)
    End Function

End Class
