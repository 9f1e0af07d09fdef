''' <summary>
''' Forwards both members of cDeformationGageDataBeamTypeRotationX to the inner object kept by
''' cWrapper and returns its Integer result unchanged.
''' </summary>
Friend Class wDeformationGageDataBeamTypeRotationX
    Inherits cWrapper(Of cDeformationGageDataBeamTypeRotationX)
    Implements cDeformationGageDataBeamTypeRotationX

    'Use one of these instead of New just to make it a leetle easier to copy in and out
    Friend Sub New(objInner As Object, version As Double)
        ' The version is stored in cWrapper, but neither member here checks it.
        MyBase.New(objInner, version)
    End Sub

#Region "Friend Interface cDeformationGageDataBeamTypeRotationX"
    Private Function cDeformationGageDataBeamTypeRotationX_NumberProperties() As Integer Implements cDeformationGageDataBeamTypeRotationX.NumberProperties
        Return ObjInner.NumberProperties()
    End Function
    Private Function cDeformationGageDataBeamTypeRotationX_PropertyParameters(ByRef Total As Integer, ByRef GroupName As String(), ByRef ElementName As String(), ByRef PropertyType As String(), ByRef PropertyName As String()) As Integer Implements cDeformationGageDataBeamTypeRotationX.PropertyParameters
        ' All five arguments are ByRef, so Total and the four arrays return as the inner object
        ' wrote them; Total is never compared with the array lengths.
        Return ObjInner.PropertyParameters(Total, GroupName, ElementName, PropertyType, PropertyName)
    End Function
#End Region

End Class
