''' <summary>
''' Pass-through wrapper for cElementDataShearWallX. Its only state is the inner object and the
''' version.
''' </summary>
Friend Class wElementDataShearWallX
    Inherits cWrapper(Of cElementDataShearWallX)
    Implements cElementDataShearWallX

    'Use one of these instead of New just to make it a leetle easier to copy in and out
    Friend Sub New(objInner As Object, version As Double)
        MyBase.New(objInner, version)
    End Sub

#Region "Friend Interface cElementDataShearWallX"
    Private Function cElementDataShearWallX_NumberProperties() As Integer Implements cElementDataShearWallX.NumberProperties
        Return ObjInner.NumberProperties()
    End Function
    ''' <summary>
    ''' The ByRef arrays come back from the inner object unchanged, and their lengths are not
    ''' checked against Total.
    ''' </summary>
    Private Function cElementDataShearWallX_PropertyParameters(ByRef Total As Integer, ByRef GroupName As String(), ByRef ElementName As String(), ByRef PropertyType As String(), ByRef PropertyName As String()) As Integer Implements cElementDataShearWallX.PropertyParameters
        Return ObjInner.PropertyParameters(Total, GroupName, ElementName, PropertyType, PropertyName)
    End Function
#End Region

End Class
