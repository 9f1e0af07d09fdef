''' <summary>
''' Pass-through wrapper for cElementDataSupportSpringX. Return codes are passed back exactly as the
''' inner object gives them.
''' </summary>
Friend Class wElementDataSupportSpringX
    Inherits cWrapper(Of cElementDataSupportSpringX)
    Implements cElementDataSupportSpringX

    'Use one of these instead of New just to make it a leetle easier to copy in and out
    Friend Sub New(objInner As Object, version As Double)
        MyBase.New(objInner, version)
    End Sub

#Region "Friend Interface cElementDataSupportSpringX"
    Private Function cElementDataSupportSpringX_NumberProperties() As Integer Implements cElementDataSupportSpringX.NumberProperties
        Return ObjInner.NumberProperties()
    End Function
    ''' <summary>
    ''' The four ByRef arrays are replaced or filled by the inner object; their sizes are not
    ''' compared with Total.
    ''' </summary>
    Private Function cElementDataSupportSpringX_PropertyParameters(ByRef Total As Integer, ByRef GroupName As String(), ByRef ElementName As String(), ByRef PropertyType As String(), ByRef PropertyName As String()) As Integer Implements cElementDataSupportSpringX.PropertyParameters
        Return ObjInner.PropertyParameters(Total, GroupName, ElementName, PropertyType, PropertyName)
    End Function
#End Region

End Class
