''' <summary>
''' Element wrapper. Unlike the sub-areas of the structure model, the per-type element data
''' properties below are not cached: each read wraps the inner object's value anew.
''' </summary>
Friend Class wElements
    Inherits cWrapper(Of cElements)
    Implements cElements

    Friend Sub New(ByVal objInner As Object, ByVal version As Double)
        MyBase.New(objInner, version)
    End Sub
    ''' <summary>
    ''' Returns the inner object's count directly. No value is cached between reads, so a count
    ''' taken before AddElement or DeleteElement goes stale after either one.
    ''' </summary>
    Public Function NumberElements() As Integer Implements cElements.NumberElements
        Return ObjInner.NumberElements
    End Function
    ''' <summary>
    ''' NumberItems and ElementNumbers are passed ByRef, so what the inner object writes into them
    ''' reaches the caller. The Integer returned is the inner call's result, unchanged.
    ''' </summary>
    Public Function GetElementNumbers(ByRef NumberItems As Integer, ByRef ElementNumbers() As Integer) As Integer Implements cElements.GetElementNumbers
        Return ObjInner.GetElementNumbers(NumberItems, ElementNumbers)
    End Function
    ''' <summary>
    ''' Same pass-through pattern as GetElementNumbers, except that the ByRef array receives element
    ''' names instead of numbers.
    ''' </summary>
    Public Function GetElements(ByRef NumberItems As Integer, ByRef ElementNames() As String) As Integer Implements cElements.GetElements
        Return ObjInner.GetElements(NumberItems, ElementNames)
    End Function
    ''' <summary>
    ''' All six arguments go to the inner object in the same order. NodeSequence and OutElementIndex
    ''' are ByRef, so the caller sees whatever the inner call writes back, including the new
    ''' element's index.
    ''' </summary>
    Public Function AddElement(NumberElementAdd As Integer, ElementType As eElementType, ElementGroup As Integer, NodeSequenceIncrement As Integer, ByRef NodeSequence() As Integer, ByRef OutElementIndex As Integer) As Integer Implements cElements.AddElement
        Return ObjInner.AddElement(NumberElementAdd, ElementType, ElementGroup, NodeSequenceIncrement, NodeSequence, OutElementIndex)
    End Function
    Public Function DeleteElement(ElementNumber As Integer) As Integer Implements cElements.DeleteElement
        Return ObjInner.DeleteElement(ElementNumber)
    End Function
    ''' <summary>
    ''' The four read-write properties from here on hold no value of their own. Each get reads the
    ''' inner object and each set writes to it, so reading back after a set returns whatever the
    ''' inner object now reports.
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
    ''' This wrapper keeps no copy of any element data object: two reads return two wrappers, so hold
    ''' the result if one instance is needed across several calls.
    ''' </summary>
    Public ReadOnly Property SimpleBarElement As cElementDataSimpleBarX Implements cElements.SimpleBarElement
        Get
            ' The wrapper's own OAPIVersionNumberGUI is handed to the new wrapper, so each element
            ' data wrapper made here carries the same version number as this one.
            Return New wElementDataSimpleBarX(ObjInner.SimpleBarElement, Me.OAPIVersionNumberGUI)
        End Get
    End Property
    ''' <summary>
    ''' The remaining element data properties follow the same pattern as SimpleBarElement. Each
    ''' builds a fresh typed wrapper around the inner object's matching property and passes on this
    ''' wrapper's version number.
    ''' </summary>
    Public ReadOnly Property FrameElement As cElementDataBeamColumnBraceOtherFrameX Implements cElements.FrameElement
        Get
            Return New wElementDataBeamColumnBraceOtherFrameX(ObjInner.FrameElement, Me.OAPIVersionNumberGUI)
        End Get
    End Property
    Public ReadOnly Property PanelZoneElement As cElementDataPanelZoneX Implements cElements.PanelZoneElement
        Get
            Return New wElementDataPanelZoneX(ObjInner.PanelZoneElement, Me.OAPIVersionNumberGUI)
        End Get
    End Property
    Public ReadOnly Property ShearWallElement As cElementDataShearWallX Implements cElements.ShearWallElement
        Get
            Return New wElementDataShearWallX(ObjInner.ShearWallElement, Me.OAPIVersionNumberGUI)
        End Get
    End Property
    Public ReadOnly Property GeneralWallElement As cElementDataGeneralWallX Implements cElements.GeneralWallElement
        Get
            Return New wElementDataGeneralWallX(ObjInner.GeneralWallElement, Me.OAPIVersionNumberGUI)
        End Get
    End Property
    Public ReadOnly Property SlabOrShellElement As cElementDataSlabOrShellWallX Implements cElements.SlabOrShellElement
        Get
            Return New wElementDataSlabOrShellWallX(ObjInner.SlabOrShellElement, Me.OAPIVersionNumberGUI)
        End Get
    End Property
    Public ReadOnly Property InfillPanelElement As cElementDataInfillPanelX Implements cElements.InfillPanelElement
        Get
            Return New wElementDataInfillPanelX(ObjInner.InfillPanelElement, Me.OAPIVersionNumberGUI)
        End Get
    End Property
    Public ReadOnly Property SeismicIsolatorElement As cElementDataSeismicIsolatorX Implements cElements.SeismicIsolatorElement
        Get
            Return New wElementDataSeismicIsolatorX(ObjInner.SeismicIsolatorElement, Me.OAPIVersionNumberGUI)
        End Get
    End Property
    Public ReadOnly Property BucklingRestrainedBraceElement As cElementDataBucklingRestrainedBraceX Implements cElements.BucklingRestrainedBraceElement
        Get
            Return New wElementDataBucklingRestrainedBraceX(ObjInner.BucklingRestrainedBraceElement, Me.OAPIVersionNumberGUI)
        End Get
    End Property
    Public ReadOnly Property FluidDamperElement As cElementDataFluidDamperX Implements cElements.FluidDamperElement
        Get
            Return New wElementDataFluidDamperX(ObjInner.FluidDamperElement, Me.OAPIVersionNumberGUI)
        End Get
    End Property
    Public ReadOnly Property SupportSpringElement As cElementDataSupportSpringX Implements cElements.SupportSpringElement
        Get
            Return New wElementDataSupportSpringX(ObjInner.SupportSpringElement, Me.OAPIVersionNumberGUI)
        End Get
    End Property
    ''' <summary>
    ''' The three deformation gage properties from here on wrap gage data types rather than element
    ''' data types, but they are built the same way, one new wrapper per read.
    ''' </summary>
    Public ReadOnly Property DeformationGageBarElement As cDeformationGageDataBarTypeAxialStrainX Implements cElements.DeformationGageBarElement
        Get
            Return New wDeformationGageDataBarTypeAxialStrainX(ObjInner.DeformationGageBarElement, Me.OAPIVersionNumberGUI)
        End Get
    End Property
    Public ReadOnly Property DeformationGageBeamElement As cDeformationGageDataBeamTypeRotationX Implements cElements.DeformationGageBeamElement
        Get
            Return New wDeformationGageDataBeamTypeRotationX(ObjInner.DeformationGageBeamElement, Me.OAPIVersionNumberGUI)
        End Get
    End Property
    Public ReadOnly Property DeformationGageWallElement As cDeformationGageDataWallTypeRotationorShearX Implements cElements.DeformationGageWallElement
        Get
            Return New wDeformationGageDataWallTypeRotationorShearX(ObjInner.DeformationGageWallElement, Me.OAPIVersionNumberGUI)
        End Get
    End Property
    ''' <summary>
    ''' Element, Orientation and Angle go to the inner object exactly as given, with no range check
    ''' here, and its Integer result is returned unchanged.
    ''' </summary>
    Public Function ModifyElementOrientationAndTwistAngle(Element As Integer, Orientation As eOrientation, Angle As Double) As Integer Implements cElements.ModifyElementOrientationAndTwistAngle
        Return ObjInner.ModifyElementOrientationAndTwistAngle(Element, Orientation, Angle)
    End Function
End Class
