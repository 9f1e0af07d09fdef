''' <summary>
''' Pass-through wrapper for cElementDataSeismicIsolatorX. Calls go straight to the inner COM object
''' without CheckVersion.
''' </summary>
Friend Class wElementDataSeismicIsolatorX
    Inherits cWrapper(Of cElementDataSeismicIsolatorX)
    Implements cElementDataSeismicIsolatorX

    'Use one of these instead of New just to make it a leetle easier to copy in and out
    Friend Sub New(objInner As Object, version As Double)
        MyBase.New(objInner, version)
    End Sub

#Region "Friend Interface cElementDataSeismicIsolatorX"
    Private Function cElementDataSeismicIsolatorX_NumberProperties() As Integer Implements cElementDataSeismicIsolatorX.NumberProperties
        Return ObjInner.NumberProperties()
    End Function
    ''' <summary>
    ''' Total and the parallel arrays are written by the inner object; this wrapper neither
    ''' allocates nor validates them.
    ''' </summary>
    Private Function cElementDataSeismicIsolatorX_PropertyParameters(ByRef Total As Integer, ByRef GroupName As String(), ByRef ElementName As String(), ByRef PropertyType As String(), ByRef PropertyName As String()) As Integer Implements cElementDataSeismicIsolatorX.PropertyParameters
        Return ObjInner.PropertyParameters(Total, GroupName, ElementName, PropertyType, PropertyName)
    End Function
#End Region

End Class
