''' <summary>
''' Forwards every cCompoundComponents operation to the inner object held by the cWrapper base. Each
''' member calls the inner method of the same name with the same arguments, in the same order. It
''' returns that call's Integer result untouched, and no member validates, converts, caches or keeps
''' state. Most members pair an Add call with a GetAll call. An Add call takes a name, force and
''' length units, kind-specific data and a ByRef OutComponentIndex. A GetAll call takes a ByRef
''' count and a ByRef name array. The members are Private, so they are reachable only through a
''' cCompoundComponents reference.
''' </summary>
Friend Class wCompoundComponents
    Inherits cWrapper(Of cCompoundComponents)
    Implements cCompoundComponents

    ''' <summary>
    ''' VBarName and LinearBarName are both String and are passed by position, so their order here
    ''' must match the inner member's. Swapping them would still compile but store each bar name in
    ''' the other's slot.
    ''' </summary>
    Private Function AddFluidDamperCompoundComponent(Name As String, ForceUnit As eForceUnit, LengthUnit As eLengthUnit, VBarName As String, LinearBarName As String, ByRef OutComponentIndex As Integer) As Integer Implements cCompoundComponents.AddFluidDamperCompoundComponent
        Return ObjInner.AddFluidDamperCompoundComponent(Name, ForceUnit, LengthUnit, VBarName, LinearBarName, OutComponentIndex)
    End Function

    ''' <summary>
    ''' NumberItems and CompoundNames are ByRef and passed straight on, so whatever the inner call
    ''' assigns to them reaches the caller's variables. The wrapper does not size or clear the array
    ''' beforehand.
    ''' </summary>
    Private Function GetAllFluidDamperCompoundComponent(ByRef NumberItems As Integer, ByRef CompoundNames() As String) As Integer Implements cCompoundComponents.GetAllFluidDamperCompoundComponent
        Return ObjInner.GetAllFluidDamperCompoundComponent(NumberItems, CompoundNames)
    End Function

    ''' <summary>
    ''' EndZoneMultiplier and SumofEndZoneLengths are adjacent Doubles, so the compiler cannot catch
    ''' a swap. With a multiplier of 2.0 and a length sum of 10.0, exchanging them in this call
    ''' would send 10.0 as the multiplier.
    ''' </summary>
    Private Function AddBRBCompoundComponent(Name As String, ForceUnit As eForceUnit, LengthUnit As eLengthUnit, BRBName As String, LinearBarName As String, EndZoneMultiplier As Double, SumofEndZoneLengths As Double, ByRef OutComponentIndex As Integer) As Integer Implements cCompoundComponents.AddBRBCompoundComponent
        Return ObjInner.AddBRBCompoundComponent(Name, ForceUnit, LengthUnit, BRBName, LinearBarName, EndZoneMultiplier, SumofEndZoneLengths, OutComponentIndex)
    End Function

    Private Function GetAllBRBCompoundComponent(ByRef NumberItems As Integer, ByRef CompoundNames() As String) As Integer Implements cCompoundComponents.GetAllBRBCompoundComponent
        Return ObjInner.GetAllBRBCompoundComponent(NumberItems, CompoundNames)
    End Function

    ''' <summary>
    ''' Twelve inputs go across in declaration order. Five of them are consecutive Doubles, from
    ''' WallThicknessHrBending to WallDensity, and no type check protects their relative order. The
    ''' two enum arguments are passed without conversion.
    ''' </summary>
    Private Function AddShearWallCompoundComponent(Name As String, ForceUnit As eForceUnit, LengthUnit As eLengthUnit, CrossSectionType As eCrossTypeSectionVerticalAxialBending, CrossSectionName As String, ShearMaterialType As eShearMaterialType, ShearMaterialName As String, WallThicknessHrBending As Double, YoungsModulusHrBending As Double, WallThicknessShear As Double, WallThicknessSelfWeight As Double, WallDensity As Double, ByRef OutComponentIndex As Integer) As Integer Implements cCompoundComponents.AddShearWallCompoundComponent
        Return ObjInner.AddShearWallCompoundComponent(Name, ForceUnit, LengthUnit, CrossSectionType, CrossSectionName, ShearMaterialType, ShearMaterialName, WallThicknessHrBending, YoungsModulusHrBending, WallThicknessShear, WallThicknessSelfWeight, WallDensity, OutComponentIndex)
    End Function

    ''' <summary>
    ''' DiagLayerActive travels alongside DownwardDiagonal and UpwardDiagonal. The diagonal values
    ''' are forwarded even when DiagLayerActive is False, because this wrapper makes no decision
    ''' based on it.
    ''' </summary>
    Private Function AddGeneralWallCompoundComponent(Name As String, ForceUnit As eForceUnit, LengthUnit As eLengthUnit, VerticalCrossSectionType As eGeneralWallCrossSectionType, VerticalCrossSectionName As String, HorizontalCrossSectionType As eGeneralWallCrossSectionType, HorizontalCrossSectionName As String, ConvShearMaterialName As String, ConvShearThickness As Double, DiagShearMaterialName As String,
        DiagShearThickness As Double, DiagLayerActive As Boolean, DownwardDiagonal As Double, UpwardDiagonal As Double, WallThicknessSelfWeight As Double, WallDensity As Double, ByRef OutComponentIndex As Integer) As Integer Implements cCompoundComponents.AddGeneralWallCompoundComponent
        Return ObjInner.AddGeneralWallCompoundComponent(Name, ForceUnit, LengthUnit, VerticalCrossSectionType, VerticalCrossSectionName, HorizontalCrossSectionType, HorizontalCrossSectionName, ConvShearMaterialName, ConvShearThickness, DiagShearMaterialName, DiagShearThickness, DiagLayerActive, DownwardDiagonal, UpwardDiagonal, WallThicknessSelfWeight, WallDensity, OutComponentIndex)
    End Function

    Private Function GetAllShearWallCompoundComponent(ByRef NumberItems As Integer, ByRef CompoundNames() As String) As Integer Implements cCompoundComponents.GetAllShearWallCompoundComponent
        Return ObjInner.GetAllShearWallCompoundComponent(NumberItems, CompoundNames)
    End Function

    Private Function GetAllGeneralWallCompoundComponent(ByRef NumberItems As Integer, ByRef CompoundNames() As String) As Integer Implements cCompoundComponents.GetAllGeneralWallCompoundComponent
        Return ObjInner.GetAllGeneralWallCompoundComponent(NumberItems, CompoundNames)
    End Function

    ''' <summary>
    ''' NumberComponents is forwarded beside four ByRef arrays without being compared to their
    ''' lengths. A count that disagrees with the arrays reaches the inner call unchanged.
    ''' </summary>
    Private Function AddBeamColumnCompoundComponent(Name As String, ForceUnit As eForceUnit, LengthUnit As eLengthUnit, NumberComponents As Integer, ByRef ComponentTypes() As String, ByRef ComponentNames() As String, ByRef LengthTypes() As String, ByRef LengthValues() As Double, WeightPerUnitLength As Double, ByRef OutComponentIndex As Integer) As Integer Implements cCompoundComponents.AddBeamColumnCompoundComponent
        Return ObjInner.AddBeamColumnCompoundComponent(Name, ForceUnit, LengthUnit, NumberComponents, ComponentTypes, ComponentNames, LengthTypes, LengthValues, WeightPerUnitLength, OutComponentIndex)
    End Function

    Private Function GetAllBeamColumnCompoundComponent(ByRef NumberItems As Integer, ByRef CompoundNames() As String) As Integer Implements cCompoundComponents.GetAllBeamColumnCompoundComponent
        Return ObjInner.GetAllBeamColumnCompoundComponent(NumberItems, CompoundNames)
    End Function

    Private Function GetAllBeamColumnComponentLengthTypes(ByRef NumberItems As Integer, ByRef LengthTypes() As String) As Integer Implements cCompoundComponents.GetAllBeamColumnComponentLengthTypes
        Return ObjInner.GetAllBeamColumnComponentLengthTypes(NumberItems, LengthTypes)
    End Function

    Private Function GetAllBeamColumnComponentTypes(ByRef NumberItems As Integer, ByRef ComponentTypes() As String) As Integer Implements cCompoundComponents.GetAllBeamColumnComponentTypes
        Return ObjInner.GetAllBeamColumnComponentTypes(NumberItems, ComponentTypes)
    End Function

    ''' <summary>
    ''' Hands both arguments unchanged to the cWrapper base constructor. This class does no other
    ''' setup, so any checking of objInner or version can only happen in the base.
    ''' </summary>
    Friend Sub New(objInner As Object, version As Double)
        MyBase.New(objInner, version)
    End Sub
End Class
