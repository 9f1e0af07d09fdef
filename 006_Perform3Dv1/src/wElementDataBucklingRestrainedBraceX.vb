''' <summary>
''' Implements cElementDataBucklingRestrainedBraceX by forwarding its two members to the inner
''' object that cWrapper keeps, passing the results back unchanged.
''' </summary>
Friend Class wElementDataBucklingRestrainedBraceX
    Inherits cWrapper(Of cElementDataBucklingRestrainedBraceX)
    Implements cElementDataBucklingRestrainedBraceX

    'Use one of these instead of New just to make it a leetle easier to copy in and out
    Friend Sub New(objInner As Object, version As Double)
        MyBase.New(objInner, version)
    End Sub

#Region "Friend Interface cElementDataBucklingRestrainedBraceX"
    Private Function cElementDataBucklingRestrainedBraceX_NumberProperties() As Integer Implements cElementDataBucklingRestrainedBraceX.NumberProperties
        ' Any exception from the inner object propagates unchanged, since SafeProp is not used
        ' here.
        Return ObjInner.NumberProperties()
    End Function
    Private Function cElementDataBucklingRestrainedBraceX_PropertyParameters(ByRef Total As Integer, ByRef GroupName As String(), ByRef ElementName As String(), ByRef PropertyType As String(), ByRef PropertyName As String()) As Integer Implements cElementDataBucklingRestrainedBraceX.PropertyParameters
        ' The ByRef outputs are filled by the inner object alone; this wrapper keeps no copy of
        ' them.
        Return ObjInner.PropertyParameters(Total, GroupName, ElementName, PropertyType, PropertyName)
    End Function
#End Region

End Class
