''' <summary>
''' Pass-through wrapper for cElementDataSimpleBarX. A failed cast leaves ObjInner as Nothing, so
''' calls then throw.
''' </summary>
Friend Class wElementDataSimpleBarX
    Inherits cWrapper(Of cElementDataSimpleBarX)
    Implements cElementDataSimpleBarX

    'Use one of these instead of New just to make it a leetle easier to copy in and out
    Friend Sub New(objInner As Object, version As Double)
        MyBase.New(objInner, version)
    End Sub

#Region "Friend Interface cElementDataSimpleBarX"
    Private Function cElementDataSimpleBarX_NumberProperties() As Integer Implements cElementDataSimpleBarX.NumberProperties
        Return ObjInner.NumberProperties()
    End Function
    ''' <summary>
    ''' All outputs are filled by the inner object; the wrapper only forwards the arguments and the
    ''' result.
    ''' </summary>
    Private Function cElementDataSimpleBarX_PropertyParameters(ByRef Total As Integer, ByRef GroupName As String(), ByRef ElementName As String(), ByRef PropertyType As String(), ByRef PropertyName As String()) As Integer Implements cElementDataSimpleBarX.PropertyParameters
        Return ObjInner.PropertyParameters(Total, GroupName, ElementName, PropertyType, PropertyName)
    End Function
#End Region

End Class
