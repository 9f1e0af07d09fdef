''' <summary>
''' Forwards the cElasticComponents operations for gages, bars, panels, releases, zones and springs
''' to the inner object held by the cWrapper base. Each member calls the inner member of the same
''' name with its arguments in declared order and returns the Integer result unchanged. There is no
''' validation, conversion or local state. Add members end with a ByRef OutElasticComponentIndex,
''' and most have a GetAll partner that takes a ByRef count and a name array. Many Add members pair
''' a count such as NumberStrengthCapacities with arrays, and the wrapper never compares the two.
''' </summary>
Friend Class wElasticComponents
    Inherits cWrapper(Of cElasticComponents)
    Implements cElasticComponents
    ''' <summary>
    ''' Sends objInner and version to the cWrapper base unchanged. The constructor is Friend, so
    ''' instances are created only within this assembly.
    ''' </summary>
    Friend Sub New(objInner As Object, version As Double)
        MyBase.New(objInner, version)
    End Sub

    ''' <summary>
    ''' TotalDeformations is forwarded with the PositiveDeformations and NegativeDeformations arrays
    ''' without a length check. AddShearGageWallType, AddRotationGageBeamType and AddAxialStrainGage
    ''' take exactly this parameter list, so the inner member name alone decides which gage kind is
    ''' added.
    ''' </summary>
    Private Function AddRotationGageWallType(Name As String, ForceUnit As eForceUnit, LengthUnit As eLengthUnit, TotalDeformations As Integer, ByRef PositiveDeformations() As Double, ByRef NegativeDeformations() As Double, ByRef OutElasticComponentIndex As Integer) As Integer Implements cElasticComponents.AddRotationGageWallType
        Return ObjInner.AddRotationGageWallType(Name, ForceUnit, LengthUnit, TotalDeformations, PositiveDeformations, NegativeDeformations, OutElasticComponentIndex)
    End Function

    ''' <summary>
    ''' NumberItems and ElasticComponentNames are ByRef and passed straight on, so the inner call's
    ''' assignments reach the caller. Nothing is pre-sized here.
    ''' </summary>
    Private Function GetAllRotationGageWallType(ByRef NumberItems As Integer, ByRef ElasticComponentNames() As String) As Integer Implements cElasticComponents.GetAllRotationGageWallType
        Return ObjInner.GetAllRotationGageWallType(NumberItems, ElasticComponentNames)
    End Function

    ''' <summary>
    ''' The positive array must precede the negative one. Both are Double arrays, so a swap would
    ''' compile without complaint.
    ''' </summary>
    Private Function AddShearGageWallType(Name As String, ForceUnit As eForceUnit, LengthUnit As eLengthUnit, TotalDeformations As Integer, ByRef PositiveDeformations() As Double, ByRef NegativeDeformations() As Double, ByRef OutElasticComponentIndex As Integer) As Integer Implements cElasticComponents.AddShearGageWallType
        Return ObjInner.AddShearGageWallType(Name, ForceUnit, LengthUnit, TotalDeformations, PositiveDeformations, NegativeDeformations, OutElasticComponentIndex)
    End Function

    Private Function GetAllShearGageWallType(ByRef NumberItems As Integer, ByRef ElasticComponentNames() As String) As Integer Implements cElasticComponents.GetAllShearGageWallType
        Return ObjInner.GetAllShearGageWallType(NumberItems, ElasticComponentNames)
    End Function

    ''' <summary>
    ''' Beam counterpart of the wall rotation gage; only the inner member name differs.
    ''' </summary>
    Private Function AddRotationGageBeamType(Name As String, ForceUnit As eForceUnit, LengthUnit As eLengthUnit, TotalDeformations As Integer, ByRef PositiveDeformations() As Double, ByRef NegativeDeformations() As Double, ByRef OutElasticComponentIndex As Integer) As Integer Implements cElasticComponents.AddRotationGageBeamType
        Return ObjInner.AddRotationGageBeamType(Name, ForceUnit, LengthUnit, TotalDeformations, PositiveDeformations, NegativeDeformations, OutElasticComponentIndex)
    End Function

    Private Function GetAllRotationGageBeamType(ByRef NumberItems As Integer, ByRef ElasticComponentNames() As String) As Integer Implements cElasticComponents.GetAllRotationGageBeamType
        Return ObjInner.GetAllRotationGageBeamType(NumberItems, ElasticComponentNames)
    End Function

    Private Function AddAxialStrainGage(Name As String, ForceUnit As eForceUnit, LengthUnit As eLengthUnit, TotalDeformations As Integer, ByRef PositiveDeformations() As Double, ByRef NegativeDeformations() As Double, ByRef OutElasticComponentIndex As Integer) As Integer Implements cElasticComponents.AddAxialStrainGage
        Return ObjInner.AddAxialStrainGage(Name, ForceUnit, LengthUnit, TotalDeformations, PositiveDeformations, NegativeDeformations, OutElasticComponentIndex)
    End Function

    Private Function GetAllAxialStrainGage(ByRef NumberItems As Integer, ByRef ElasticComponentNames() As String) As Integer Implements cElasticComponents.GetAllAxialStrainGage
        Return ObjInner.GetAllAxialStrainGage(NumberItems, ElasticComponentNames)
    End Function

    ''' <summary>
    ''' Symmetry and StrengthCapacities are enums passed without interpretation, so the capacity
    ''' arrays are forwarded whatever those keys select. With ShearModulus 500, PositiveStrength 3
    ''' and NegativeStrength 2, the call sends them as the sixth, seventh and eighth arguments. Any
    ''' reordering in the signature must be copied into this call.
    ''' </summary>
    Private Function AddLinearElasticInfillPanel(Name As String, ForceUnit As eForceUnit, LengthUnit As eLengthUnit, Symmetry As eSymmetryKey, StrengthCapacities As eStrengthCapacitiesKey, ShearModulus As Double, PositiveStrength As Double, NegativeStrength As Double, NumberStrengthCapacities As Integer, ByRef PositiveStrengthCapacities() As Double, ByRef NegativeStrengthCapacities() As Double, SelfWeight As Double, ByRef OutElasticComponentIndex As Integer) As Integer Implements cElasticComponents.AddLinearElasticInfillPanel
        Return ObjInner.AddLinearElasticInfillPanel(Name, ForceUnit, LengthUnit, Symmetry, StrengthCapacities, ShearModulus, PositiveStrength, NegativeStrength, NumberStrengthCapacities, PositiveStrengthCapacities, NegativeStrengthCapacities, SelfWeight, OutElasticComponentIndex)
    End Function

    Private Function GetAllLinearElasticInfillPanel(ByRef NumberItems As Integer, ByRef ElasticComponentNames() As String) As Integer Implements cElasticComponents.GetAllLinearElasticInfillPanel
        Return ObjInner.GetAllLinearElasticInfillPanel(NumberItems, ElasticComponentNames)
    End Function

    ''' <summary>
    ''' Modulus, Area, TensileStrength and CompressiveStrength precede the count and the capacity
    ''' arrays. Tension always comes before compression in this list, and the call keeps that order.
    ''' </summary>
    Private Function AddLinearElasticBar(Name As String, ForceUnit As eForceUnit, LengthUnit As eLengthUnit, Symmetry As eSymmetryKey, StrengthCapacities As eStrengthCapacitiesKey, Modulus As Double, Area As Double, TensileStrength As Double, CompressiveStrength As Double, NumberStrengthCapacities As Integer, ByRef TensileStrengthCapacities() As Double, ByRef CompressiveStrengthCapacities() As Double, ByRef OutElasticComponentIndex As Integer) As Integer Implements cElasticComponents.AddLinearElasticBar
        Return ObjInner.AddLinearElasticBar(Name, ForceUnit, LengthUnit, Symmetry, StrengthCapacities, Modulus, Area, TensileStrength, CompressiveStrength, NumberStrengthCapacities, TensileStrengthCapacities, CompressiveStrengthCapacities, OutElasticComponentIndex)
    End Function

    Private Function GetAllLinearElasticBar(ByRef NumberItems As Integer, ByRef ElasticComponentNames() As String) As Integer Implements cElasticComponents.GetAllLinearElasticBar
        Return ObjInner.GetAllLinearElasticBar(NumberItems, ElasticComponentNames)
    End Function

    ''' <summary>
    ''' Unlike the linear bar, this member takes no Symmetry argument. Eleven Doubles run from K0 to
    ''' CompressiveStrength, alternating tension and compression for each term, so a misplaced name
    ''' would compile and mix tension with compression values.
    ''' </summary>
    Private Function AddNonLinearElasticBar(Name As String, ForceUnit As eForceUnit, LengthUnit As eLengthUnit, StrengthCapacities As eStrengthCapacitiesKey, K0 As Double, K1Tension As Double, K1Compression As Double, K2Tension As Double, K2Compression As Double, D1Tension As Double, D1Compression As Double, D2Tension As Double, D2Compression As Double, TensileStrength As Double, CompressiveStrength As Double, NumberStrengthCapacities As Integer, ByRef TensileStrengthCapacities() As Double, ByRef CompressiveStrengthCapacities() As Double, ByRef OutElasticComponentIndex As Integer) As Integer Implements cElasticComponents.AddNonLinearElasticBar
        Return ObjInner.AddNonLinearElasticBar(Name, ForceUnit, LengthUnit, StrengthCapacities, K0, K1Tension, K1Compression, K2Tension, K2Compression, D1Tension, D1Compression, D2Tension, D2Compression, TensileStrength, CompressiveStrength, NumberStrengthCapacities, TensileStrengthCapacities, CompressiveStrengthCapacities, OutElasticComponentIndex)
    End Function

    Private Function GetAllNonLinearElasticBar(ByRef NumberItems As Integer, ByRef ElasticComponentNames() As String) As Integer Implements cElasticComponents.GetAllNonLinearElasticBar
        Return ObjInner.GetAllNonLinearElasticBar(NumberItems, ElasticComponentNames)
    End Function

    ''' <summary>
    ''' KPositive through NegativeStrength are six adjacent Doubles in positive-then-negative pairs.
    ''' The count and two capacity arrays follow, as in the other strength capacity members.
    ''' </summary>
    Private Function AddNonlinearElasticGapHook(Name As String, ForceUnit As eForceUnit, LengthUnit As eLengthUnit, Symmetry As eSymmetryKey, StrengthCapacities As eStrengthCapacitiesKey, KPositive As Double, KNegative As Double, GapPositive As Double, GapNegative As Double, PositiveStrength As Double, NegativeStrength As Double, NumberStrengthCapacities As Integer, ByRef PositiveStrengthCapacities() As Double, ByRef NegativeStrengthCapacities() As Double, ByRef OutElasticComponentIndex As Integer) As Integer Implements cElasticComponents.AddNonlinearElasticGapHook
        Return ObjInner.AddNonlinearElasticGapHook(Name, ForceUnit, LengthUnit, Symmetry, StrengthCapacities, KPositive, KNegative, GapPositive, GapNegative, PositiveStrength, NegativeStrength, NumberStrengthCapacities, PositiveStrengthCapacities, NegativeStrengthCapacities, OutElasticComponentIndex)
    End Function

    Private Function GetAllNonlinearElasticGapHook(ByRef NumberItems As Integer, ByRef ElasticComponentNames() As String) As Integer Implements cElasticComponents.GetAllNonlinearElasticGapHook
        Return ObjInner.GetAllNonlinearElasticGapHook(NumberItems, ElasticComponentNames)
    End Function

    ''' <summary>
    ''' ReleaseKeys and ReleaseStiffness are parallel ByRef arrays. No count is passed with them,
    ''' and nothing here checks that their lengths agree.
    ''' </summary>
    Private Function AddPMVLinearRelease(Name As String, ForceUnit As eForceUnit, LengthUnit As eLengthUnit, ByRef ReleaseKeys() As Boolean, ByRef ReleaseStiffness() As Double, ByRef OutElasticComponentIndex As Integer) As Integer Implements cElasticComponents.AddPMVLinearRelease
        Return ObjInner.AddPMVLinearRelease(Name, ForceUnit, LengthUnit, ReleaseKeys, ReleaseStiffness, OutElasticComponentIndex)
    End Function

    Private Function GetAllPMVLinearRelease(ByRef NumberItems As Integer, ByRef ElasticComponentNames() As String) As Integer Implements cElasticComponents.GetAllPMVLinearRelease
        Return ObjInner.GetAllPMVLinearRelease(NumberItems, ElasticComponentNames)
    End Function

    ''' <summary>
    ''' Width and Depth, then BendingMultipler and AxialMultipler, go across as four adjacent
    ''' Doubles. Only their positions reach the inner call.
    ''' </summary>
    Private Function AddElasticEndZone(Name As String, ForceUnit As eForceUnit, LengthUnit As eLengthUnit, Width As Double, Depth As Double, BendingMultipler As Double, AxialMultipler As Double, ByRef OutElasticComponentIndex As Integer) As Integer Implements cElasticComponents.AddElasticEndZone
        Return ObjInner.AddElasticEndZone(Name, ForceUnit, LengthUnit, Width, Depth, BendingMultipler, AxialMultipler, OutElasticComponentIndex)
    End Function

    Private Function GetAllElasticEndZone(ByRef NumberItems As Integer, ByRef ElasticComponentNames() As String) As Integer Implements cElasticComponents.GetAllElasticEndZone
        Return ObjInner.GetAllElasticEndZone(NumberItems, ElasticComponentNames)
    End Function

    ''' <summary>
    ''' Width, Height and Stiffness precede the two strengths. After them come the count and the
    ''' positive and negative capacity arrays, all relayed as received.
    ''' </summary>
    Private Function AddElasticConnectionPanelZone(Name As String, ForceUnit As eForceUnit, LengthUnit As eLengthUnit, Symmetry As eSymmetryKey, StrengthCapacities As eStrengthCapacitiesKey, Width As Double, Height As Double, Stiffness As Double, PositiveStrength As Double, NegativeStrength As Double, NumberStrengthCapacities As Integer, ByRef PositiveStrengthCapacities() As Double, ByRef NegativeStrengthCapacities() As Double, ByRef OutElasticComponentIndex As Integer) As Integer Implements cElasticComponents.AddElasticConnectionPanelZone
        Return ObjInner.AddElasticConnectionPanelZone(Name, ForceUnit, LengthUnit, Symmetry, StrengthCapacities, Width, Height, Stiffness, PositiveStrength, NegativeStrength, NumberStrengthCapacities, PositiveStrengthCapacities, NegativeStrengthCapacities, OutElasticComponentIndex)
    End Function

    ''' <summary>
    ''' This listing name ends in Zones, and the call uses that exact spelling, so the inner member
    ''' must match it.
    ''' </summary>
    Private Function GetAllElasticConnectionPanelZones(ByRef NumberItems As Integer, ByRef ElasticComponentNames() As String) As Integer Implements cElasticComponents.GetAllElasticConnectionPanelZones
        Return ObjInner.GetAllElasticConnectionPanelZones(NumberItems, ElasticComponentNames)
    End Function

    ''' <summary>
    ''' Passes six ByRef arrays: SupportKeys, Stiffnesses, PositiveStrengths and NegativeStrengths,
    ''' then the two capacity arrays after NumberStrengthCapacities. None of their lengths is
    ''' checked here against each other or against the count.
    ''' </summary>
    Private Function AddSupportSpring(Name As String, ForceUnit As eForceUnit, LengthUnit As eLengthUnit, Symmetry As eSymmetryKey, StrengthCapacities As eStrengthCapacitiesKey, ByRef SupportKeys() As Boolean, ByRef Stiffnesses() As Double, ByRef PositiveStrengths() As Double, ByRef NegativeStrengths() As Double, NumberStrengthCapacities As Integer, ByRef PositiveStrengthCapacities() As Double, ByRef NegativeStrengthCapacities() As Double, ByRef OutElasticComponentIndex As Integer) As Integer Implements cElasticComponents.AddSupportSpring
        Return ObjInner.AddSupportSpring(Name, ForceUnit, LengthUnit, Symmetry, StrengthCapacities, SupportKeys, Stiffnesses, PositiveStrengths, NegativeStrengths, NumberStrengthCapacities, PositiveStrengthCapacities, NegativeStrengthCapacities, OutElasticComponentIndex)
    End Function
End Class
