''' <summary>
''' Pass-through wrapper for cElementDataInfillPanelX. It makes no version check before forwarding a
''' call.
''' </summary>
Friend Class wElementDataInfillPanelX
    Inherits cWrapper(Of cElementDataInfillPanelX)
    Implements cElementDataInfillPanelX

    'Use one of these instead of New just to make it a leetle easier to copy in and out
    Friend Sub New(objInner As Object, version As Double)
        MyBase.New(objInner, version)
    End Sub

#Region "Friend Interface cElementDataInfillPanelX"
    Private Function cElementDataInfillPanelX_NumberProperties() As Integer Implements cElementDataInfillPanelX.NumberProperties
        Return ObjInner.NumberProperties()
    End Function
    ''' <summary>
    ''' The ByRef arrays are owned and sized by the inner object; the caller gets back whatever it
    ''' returns.
    ''' </summary>
    Private Function cElementDataInfillPanelX_PropertyParameters(ByRef Total As Integer, ByRef GroupName As String(), ByRef ElementName As String(), ByRef PropertyType As String(), ByRef PropertyName As String()) As Integer Implements cElementDataInfillPanelX.PropertyParameters
        Return ObjInner.PropertyParameters(Total, GroupName, ElementName, PropertyType, PropertyName)
    End Function
#End Region

End Class
