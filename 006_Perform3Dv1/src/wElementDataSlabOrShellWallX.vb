''' <summary>
''' Pass-through wrapper for cElementDataSlabOrShellWallX. It makes no version check, so calls reach
''' the inner object directly.
''' </summary>
Friend Class wElementDataSlabOrShellWallX
    Inherits cWrapper(Of cElementDataSlabOrShellWallX)
    Implements cElementDataSlabOrShellWallX

    'Use one of these instead of New just to make it a leetle easier to copy in and out
    Friend Sub New(objInner As Object, version As Double)
        MyBase.New(objInner, version)
    End Sub

#Region "Friend Interface cElementDataSlabOrShellWallX"
    Private Function cElementDataSlabOrShellWallX_NumberProperties() As Integer Implements cElementDataSlabOrShellWallX.NumberProperties
        Return ObjInner.NumberProperties()
    End Function
    ''' <summary>
    ''' Group, element, type and name arrays are set by the inner object together with Total;
    ''' nothing is checked here.
    ''' </summary>
    Private Function cElementDataSlabOrShellWallX_PropertyParameters(ByRef Total As Integer, ByRef GroupName As String(), ByRef ElementName As String(), ByRef PropertyType As String(), ByRef PropertyName As String()) As Integer Implements cElementDataSlabOrShellWallX.PropertyParameters
        Return ObjInner.PropertyParameters(Total, GroupName, ElementName, PropertyType, PropertyName)
    End Function
#End Region

End Class
