''' <summary>
''' Exposes the cDeformationGageDataBarTypeAxialStrainX interface by forwarding each call to the
''' ObjInner object held by the cWrapper base. Each call returns whatever the inner call returns.
''' </summary>
Friend Class wDeformationGageDataBarTypeAxialStrainX
    Inherits cWrapper(Of cDeformationGageDataBarTypeAxialStrainX)
    Implements cDeformationGageDataBarTypeAxialStrainX


    Friend Sub New(ByVal objInner As Object, ByVal version As Double)
        MyBase.New(objInner, version)
    End Sub

    Private Function NumberProperties() As Integer Implements cDeformationGageDataBarTypeAxialStrainX.NumberProperties
        Return ObjInner.NumberProperties()
    End Function

    ''' <summary>
    ''' Total and the four arrays are passed ByRef, so whatever the inner call assigns to them
    ''' reaches the caller. Being Private, this is reachable only through the interface.
    ''' </summary>
    Private Function PropertyParameters(ByRef Total As Integer, ByRef GroupName() As String, ByRef ElementName() As String, ByRef PropertyType() As String, ByRef PropertyName() As String) As Integer Implements cDeformationGageDataBarTypeAxialStrainX.PropertyParameters
        Return ObjInner.PropertyParameters(Total, GroupName, ElementName, PropertyType, PropertyName)
    End Function

End Class
