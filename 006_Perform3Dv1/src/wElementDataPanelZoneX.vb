''' <summary>
''' Pass-through wrapper for cElementDataPanelZoneX. ObjInner is Nothing if the cast in the base
''' class failed.
''' </summary>
Friend Class wElementDataPanelZoneX
    Inherits cWrapper(Of cElementDataPanelZoneX)
    Implements cElementDataPanelZoneX

    'Use one of these instead of New just to make it a leetle easier to copy in and out
    Friend Sub New(objInner As Object, version As Double)
        MyBase.New(objInner, version)
    End Sub

#Region "Friend Interface cElementDataPanelZoneX"
    Private Function cElementDataPanelZoneX_NumberProperties() As Integer Implements cElementDataPanelZoneX.NumberProperties
        Return ObjInner.NumberProperties()
    End Function
    ''' <summary>
    ''' The five outputs are set by the inner object; the integer result is passed back unchanged.
    ''' </summary>
    Private Function cElementDataPanelZoneX_PropertyParameters(ByRef Total As Integer, ByRef GroupName As String(), ByRef ElementName As String(), ByRef PropertyType As String(), ByRef PropertyName As String()) As Integer Implements cElementDataPanelZoneX.PropertyParameters
        Return ObjInner.PropertyParameters(Total, GroupName, ElementName, PropertyType, PropertyName)
    End Function
#End Region

End Class
