''' <summary>
''' Pass-through wrapper for cElementDataGeneralWallX. Results and return codes come back from the
''' inner object unchanged.
''' </summary>
Friend Class wElementDataGeneralWallX
    Inherits cWrapper(Of cElementDataGeneralWallX)
    Implements cElementDataGeneralWallX

    'Use one of these instead of New just to make it a leetle easier to copy in and out
    Friend Sub New(objInner As Object, version As Double)
        MyBase.New(objInner, version)
    End Sub

#Region "Friend Interface cElementDataGeneralWallX"
    Private Function cElementDataGeneralWallX_NumberProperties() As Integer Implements cElementDataGeneralWallX.NumberProperties
        Return ObjInner.NumberProperties()
    End Function
    ''' <summary>
    ''' Total and the four arrays are produced by the inner object; their lengths are not compared
    ''' here.
    ''' </summary>
    Private Function cElementDataGeneralWallX_PropertyParameters(ByRef Total As Integer, ByRef GroupName As String(), ByRef ElementName As String(), ByRef PropertyType As String(), ByRef PropertyName As String()) As Integer Implements cElementDataGeneralWallX.PropertyParameters
        Return ObjInner.PropertyParameters(Total, GroupName, ElementName, PropertyType, PropertyName)
    End Function
#End Region

End Class
