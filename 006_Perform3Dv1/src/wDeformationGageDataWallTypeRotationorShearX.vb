''' <summary>
''' Passes NumberProperties and PropertyParameters straight through to the inner
''' cDeformationGageDataWallTypeRotationorShearX object held by cWrapper, adding no checks.
''' </summary>
Friend Class wDeformationGageDataWallTypeRotationorShearX
    Inherits cWrapper(Of cDeformationGageDataWallTypeRotationorShearX)
    Implements cDeformationGageDataWallTypeRotationorShearX

    'Use one of these instead of New just to make it a leetle easier to copy in and out
    Friend Sub New(objInner As Object, version As Double)
        MyBase.New(objInner, version)
    End Sub

#Region "Friend Interface cDeformationGageDataWallTypeRotationorShearX"
    Private Function cDeformationGageDataWallTypeRotationorShearX_NumberProperties() As Integer Implements cDeformationGageDataWallTypeRotationorShearX.NumberProperties
        ' Raises a NullReferenceException when the constructor was given an object that does not
        ' implement this interface, because ObjInner is then Nothing.
        Return ObjInner.NumberProperties()
    End Function
    Private Function cDeformationGageDataWallTypeRotationorShearX_PropertyParameters(ByRef Total As Integer, ByRef GroupName As String(), ByRef ElementName As String(), ByRef PropertyType As String(), ByRef PropertyName As String()) As Integer Implements cDeformationGageDataWallTypeRotationorShearX.PropertyParameters
        ' Because the arrays are passed ByRef, the inner object can replace them and the caller
        ' receives the new references.
        Return ObjInner.PropertyParameters(Total, GroupName, ElementName, PropertyType, PropertyName)
    End Function
#End Region

End Class
