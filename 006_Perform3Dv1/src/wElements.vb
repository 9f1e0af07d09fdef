''' <summary>
''' Element wrapper. Unlike the sub-areas of the structure model, the per-type element data
''' properties below are neither wrapped nor cached. Each read returns the inner object's value
''' directly.
''' </summary>
Friend Class wElements
    Inherits cWrapper(Of cElements)
    Implements cElements

    Friend Sub New(ByVal objInner As Object, ByVal version As Double)
        MyBase.New(objInner, version)
    End Sub
    ''' <summary>
    ''' Exposed as a function, but read from the inner object as a property.
    ''' </summary>
    Public Function NumberElements() As Integer Implements cElements.NumberElements
        Return ObjInner.NumberElements
    End Function
    Public Function GetElementNumbers(ByRef NumberItems As Integer, ByRef ElementNumbers() As Integer) As Integer Implements cElements.GetElementNumbers
        Return ObjInner.GetElementNumbers(NumberItems, ElementNumbers)
    End Function
    Public Function GetElements(ByRef NumberItems As Integer, ByRef ElementNames() As String) As Integer Implements cElements.GetElements
        Return ObjInner.GetElements(NumberItems, ElementNames)
    End Function
    ''' <summary>
    ''' NumberElementAdd, NodeSequenceIncrement and NodeSequence go through unchanged.
    ''' OutElementIndex is set by the inner call and returned by reference.
    ''' </summary>
    Public Function AddElement(NumberElementAdd As Integer, ElementType As eElementType, ElementGroup As Integer, NodeSequenceIncrement As Integer, ByRef NodeSequence() As Integer, ByRef OutElementIndex As Integer) As Integer Implements cElements.AddElement
        Return ObjInner.AddElement(NumberElementAdd, ElementType, ElementGroup, NodeSequenceIncrement, NodeSequence, OutElementIndex)
    End Function
    Public Function DeleteElement(ElementNumber As Integer) As Integer Implements cElements.DeleteElement
        Return ObjInner.DeleteElement(ElementNumber)
    End Function
    ''' <summary>
    ''' CurrentElementNumber, PropertySet, ComponentGroupType and ComponentType hold no value in
    ''' this wrapper. Setting one changes it on the inner object, so every holder of that object
    ''' sees the change.
    ''' </summary>
    Public Property CurrentElementNumber As Integer Implements cElements.CurrentElementNumber
        Get
            Return ObjInner.CurrentElementNumber
        End Get
        Set(value As Integer)
            ObjInner.CurrentElementNumber = value
        End Set
    End Property
    Public Property PropertySet As Integer Implements cElements.PropertySet
        Get
            Return ObjInner.PropertySet
        End Get
        Set(value As Integer)
            ObjInner.PropertySet = value
        End Set
    End Property
    Public Property ComponentGroupType As eElementComponentGroupType Implements cElements.ComponentGroupType
        Get
            Return ObjInner.ComponentGroupType
        End Get
        Set(value As eElementComponentGroupType)
            ObjInner.ComponentGroupType = value
        End Set
    End Property
    Public Property ComponentType As Integer Implements cElements.ComponentType
        Get
            Return ObjInner.ComponentType
        End Get
        Set(value As Integer)
            ObjInner.ComponentType = value
        End Set
    End Property
    ''' <summary>
    ''' This wrapper keeps no copy of any element data object. Whether two reads return the same
    ''' instance depends only on the inner object, so hold the result if one instance is needed
    ''' across several calls.
    ''' </summary>
    Public ReadOnly Property SimpleBarElement As cElementDataSimpleBarX Implements cElements.SimpleBarElement
        Get
            Return ObjInner.SimpleBarElement
        End Get
    End Property
    Public ReadOnly Property FrameElement As cElementDataBeamColumnBraceOtherFrameX Implements cElements.FrameElement
        Get
            Return ObjInner.FrameElement
        End Get
    End Property
    Public ReadOnly Property PanelZoneElement As cElementDataPanelZoneX Implements cElements.PanelZoneElement
        Get
            Return ObjInner.PanelZoneElement
        End Get
    End Property
    Public ReadOnly Property ShearWallElement As cElementDataShearWallX Implements cElements.ShearWallElement
        Get
            Return ObjInner.ShearWallElement
        End Get
    End Property
    Public ReadOnly Property GeneralWallElement As cElementDataGeneralWallX Implements cElements.GeneralWallElement
        Get
            Return ObjInner.GeneralWallElement
        End Get
    End Property
    Public ReadOnly Property SlabOrShellElement As cElementDataSlabOrShellWallX Implements cElements.SlabOrShellElement
        Get
            Return ObjInner.SlabOrShellElement
        End Get
    End Property
    Public ReadOnly Property InfillPanelElement As cElementDataInfillPanelX Implements cElements.InfillPanelElement
        Get
            Return ObjInner.InfillPanelElement
        End Get
    End Property
    Public ReadOnly Property SeismicIsolatorElement As cElementDataSeismicIsolatorX Implements cElements.SeismicIsolatorElement
        Get
            Return ObjInner.SeismicIsolatorElement
        End Get
    End Property
    Public ReadOnly Property BucklingRestrainedBraceElement As cElementDataBucklingRestrainedBraceX Implements cElements.BucklingRestrainedBraceElement
        Get
            Return ObjInner.BucklingRestrainedBraceElement
        End Get
    End Property
    Public ReadOnly Property FluidDamperElement As cElementDataFluidDamperX Implements cElements.FluidDamperElement
        Get
            Return ObjInner.FluidDamperElement
        End Get
    End Property
    Public ReadOnly Property SupportSpringElement As cElementDataSupportSpringX Implements cElements.SupportSpringElement
        Get
            Return ObjInner.SupportSpringElement
        End Get
    End Property
    Public ReadOnly Property DeformationGageBarElement As cDeformationGageDataBarTypeAxialStrainX Implements cElements.DeformationGageBarElement
        Get
            Return ObjInner.DeformationGageBarElement
        End Get
    End Property
    Public ReadOnly Property DeformationGageBeamElement As cDeformationGageDataBeamTypeRotationX Implements cElements.DeformationGageBeamElement
        Get
            Return ObjInner.DeformationGageBeamElement
        End Get
    End Property
    Public ReadOnly Property DeformationGageWallElement As cDeformationGageDataWallTypeRotationorShearX Implements cElements.DeformationGageWallElement
        Get
            Return ObjInner.DeformationGageWallElement
        End Get
    End Property
    ''' <summary>
    ''' Orientation and Angle are forwarded as given, with no range check on Angle here.
    ''' </summary>
    Public Function ModifyElementOrientationAndTwistAngle(Element As Integer, Orientation As eOrientation, Angle As Double) As Integer Implements cElements.ModifyElementOrientationAndTwistAngle
        Return ObjInner.ModifyElementOrientationAndTwistAngle(Element, Orientation, Angle)
    End Function
End Class
