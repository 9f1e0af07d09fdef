''' <summary>
''' Wraps an inner cElementDataBeamColumnBraceOtherFrameX object so that each interface call goes to
''' the inner object and its return value comes back as is.
''' </summary>
Friend Class wElementDataBeamColumnBraceOtherFrameX
    Inherits cWrapper(Of cElementDataBeamColumnBraceOtherFrameX)
    Implements cElementDataBeamColumnBraceOtherFrameX

    'Use one of these instead of New just to make it a leetle easier to copy in and out
    Friend Sub New(objInner As Object, version As Double)
        ' The stored version is never consulted, so unsupported members fail only inside the inner
        ' object.
        MyBase.New(objInner, version)
    End Sub

#Region "Friend Interface cElementDataBeamColumnBraceOtherFrameX"
    Private Function cElementDataBeamColumnBraceOtherFrameX_NumberProperties() As Integer Implements cElementDataBeamColumnBraceOtherFrameX.NumberProperties
        Return ObjInner.NumberProperties()
    End Function
    Private Function cElementDataBeamColumnBraceOtherFrameX_PropertyParameters(ByRef Total As Integer, ByRef GroupName As String(), ByRef ElementName As String(), ByRef PropertyType As String(), ByRef PropertyName As String()) As Integer Implements cElementDataBeamColumnBraceOtherFrameX.PropertyParameters
        ' Total and the four String arrays travel ByRef both ways; the wrapper does not validate
        ' their sizes or contents.
        Return ObjInner.PropertyParameters(Total, GroupName, ElementName, PropertyType, PropertyName)
    End Function
#End Region

End Class
