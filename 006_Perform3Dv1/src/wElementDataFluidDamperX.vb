''' <summary>
''' Pass-through wrapper for cElementDataFluidDamperX. A failed cast leaves ObjInner as Nothing, so
''' calls then throw.
''' </summary>
Friend Class wElementDataFluidDamperX
    Inherits cWrapper(Of cElementDataFluidDamperX)
    Implements cElementDataFluidDamperX

    'Use one of these instead of New just to make it a leetle easier to copy in and out
    Friend Sub New(objInner As Object, version As Double)
        MyBase.New(objInner, version)
    End Sub

#Region "Friend Interface cElementDataFluidDamperX"
    Private Function cElementDataFluidDamperX_NumberProperties() As Integer Implements cElementDataFluidDamperX.NumberProperties
        Return ObjInner.NumberProperties()
    End Function
    ''' <summary>
    ''' All five outputs are ByRef and set by the inner object; the wrapper adds no checks of its
    ''' own.
    ''' </summary>
    Private Function cElementDataFluidDamperX_PropertyParameters(ByRef Total As Integer, ByRef GroupName As String(), ByRef ElementName As String(), ByRef PropertyType As String(), ByRef PropertyName As String()) As Integer Implements cElementDataFluidDamperX.PropertyParameters
        Return ObjInner.PropertyParameters(Total, GroupName, ElementName, PropertyType, PropertyName)
    End Function
#End Region

End Class
