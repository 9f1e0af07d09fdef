' Declares the COM automation contract for a model-building API as interfaces, each pinned by a
' Guid, whose members carry fixed DispIds for late-bound callers. cElements is the hub for single
' elements and hands out the per-kind element-data and deformation-gage objects through read-only
' properties. cGroups manages element groups by name, cInelasticComponents pairs each AddNew call
' with a GetAll listing, cMasses handles mass patterns, and cHelper returns cOAPI objects. Members
' return an Integer and pass counts, arrays and new indices back through ByRef parameters, and
' clients bind to the Guids, DispIds and member order.
Option Strict On
Option Explicit On
Imports System.Runtime.InteropServices

''' <summary>
''' GuidAttribute fixes the interface identifier that COM clients query for. Without an
''' InterfaceType attribute, the interop default exposes the interface as dual, so it is reachable
''' both through IDispatch and through a vtable whose slot order follows the declaration order.
''' Changing the Guid, or reordering, inserting or removing members, breaks clients compiled against
''' the earlier layout. New members belong at the end with the next DispId.
''' </summary>
<Guid("49ef30f4-3389-401d-aef5-f8b59bb9577d")> _
        Public Interface cElementDataBeamColumnBraceOtherFrameX
        ''' <summary>
        ''' Takes no arguments and returns a count. DispId 1 appears on every interface in this
        ''' file, which is allowed because dispatch ids only have to be unique within one interface,
        ''' not across interfaces.
        ''' </summary>
        <DispId(1)> Function NumberProperties() As Integer
        ''' <summary>
        ''' Every argument is ByRef, so the implementation can overwrite the count and the four
        ''' string arrays. Through COM the arrays travel as SAFEARRAYs by reference, so the callee
        ''' may hand back arrays of a different length than the caller passed. Pass variables, not
        ''' expressions: an expression is copied into a temporary and anything written back to it is
        ''' lost.
        ''' </summary>
        <DispId(2)> Function PropertyParameters(ByRef NumberItems As Integer, ByRef GroupName As String(), ByRef ElementName As String(), ByRef PropertyType As String(), ByRef PropertyName As String()) As Integer
    End Interface
''' <summary>
''' Declares exactly the same two members as cElementDataBeamColumnBraceOtherFrameX, yet it is a
''' separate COM type with its own Guid and no shared base interface. A client cannot query one
''' through the other, so code that treats the element-data interfaces alike still has to handle
''' each type by itself. cElements.BucklingRestrainedBraceElement returns this type.
''' </summary>
<Guid("E25326E5-11AC-467E-9DD2-ED8CBDEFC98A")> _
        Public Interface cElementDataBucklingRestrainedBraceX
        <DispId(1)> Function NumberProperties() As Integer
        <DispId(2)> Function PropertyParameters(ByRef NumberItems As Integer, ByRef GroupName As String(), ByRef ElementName As String(), ByRef PropertyType As String(), ByRef PropertyName As String()) As Integer
    End Interface
''' <summary>
''' Returned by cElements.FluidDamperElement, DispId 20. Only the Guid distinguishes it from its
''' look-alike siblings when COM resolves the type.
''' </summary>
<Guid("34A946B9-2DD5-4E4B-9B8E-5ACF464501A2")> _
        Public Interface cElementDataFluidDamperX
        <DispId(1)> Function NumberProperties() As Integer
        <DispId(2)> Function PropertyParameters(ByRef NumberItems As Integer, ByRef GroupName As String(), ByRef ElementName As String(), ByRef PropertyType As String(), ByRef PropertyName As String()) As Integer
    End Interface
''' <summary>
''' Reached through cElements.GeneralWallElement. This Guid is written in upper case and some others
''' in lower case; Guid parsing ignores case, so both spellings name the identifier exactly.
''' </summary>
<Guid("9C86B8DC-650B-4034-8F7D-421EA094A014")> _
        Public Interface cElementDataGeneralWallX
        <DispId(1)> Function NumberProperties() As Integer
        <DispId(2)> Function PropertyParameters(ByRef NumberItems As Integer, ByRef GroupName As String(), ByRef ElementName As String(), ByRef PropertyType As String(), ByRef PropertyName As String()) As Integer
    End Interface
''' <summary>
''' Reached through cElements.InfillPanelElement. The call shape matches the other element-data
''' interfaces, so retrieval logic can follow one pattern, but the object must still be typed as
''' this interface to call it early-bound.
''' </summary>
<Guid("80DC1ED5-1F6D-416F-A827-2B47ADB37BE5")> _
        Public Interface cElementDataInfillPanelX
        <DispId(1)> Function NumberProperties() As Integer
        <DispId(2)> Function PropertyParameters(ByRef NumberItems As Integer, ByRef GroupName As String(), ByRef ElementName As String(), ByRef PropertyType As String(), ByRef PropertyName As String()) As Integer
    End Interface
''' <summary>
''' Returned by cElements.PanelZoneElement, DispId 13.
''' </summary>
<Guid("D5CD71CA-8D9E-4C32-AE08-67CA166DF34A")> _
        Public Interface cElementDataPanelZoneX
        <DispId(1)> Function NumberProperties() As Integer
        <DispId(2)> Function PropertyParameters(ByRef NumberItems As Integer, ByRef GroupName As String(), ByRef ElementName As String(), ByRef PropertyType As String(), ByRef PropertyName As String()) As Integer
    End Interface
''' <summary>
''' Returned by cElements.SeismicIsolatorElement, DispId 18.
''' </summary>
<Guid("0DAD66D4-7F44-4AEE-B42D-8156FC0187ED")> _
        Public Interface cElementDataSeismicIsolatorX
        <DispId(1)> Function NumberProperties() As Integer
        <DispId(2)> Function PropertyParameters(ByRef NumberItems As Integer, ByRef GroupName As String(), ByRef ElementName As String(), ByRef PropertyType As String(), ByRef PropertyName As String()) As Integer
    End Interface
''' <summary>
''' Returned by cElements.ShearWallElement, DispId 14. It is a distinct type from
''' cElementDataGeneralWallX despite the identical member list.
''' </summary>
<Guid("DD414CA0-0071-43DF-9EAA-A32F60778A44")> _
        Public Interface cElementDataShearWallX
        <DispId(1)> Function NumberProperties() As Integer
        <DispId(2)> Function PropertyParameters(ByRef NumberItems As Integer, ByRef GroupName As String(), ByRef ElementName As String(), ByRef PropertyType As String(), ByRef PropertyName As String()) As Integer
    End Interface
''' <summary>
''' Returned by cElements.SimpleBarElement, DispId 11, which is the first of the element-data
''' accessors.
''' </summary>
<Guid("37F0A53B-3E07-4439-8BED-D7332A0F67BE")> _
        Public Interface cElementDataSimpleBarX
        <DispId(1)> Function NumberProperties() As Integer
        <DispId(2)> Function PropertyParameters(ByRef NumberItems As Integer, ByRef GroupName As String(), ByRef ElementName As String(), ByRef PropertyType As String(), ByRef PropertyName As String()) As Integer
    End Interface
''' <summary>
''' Returned by the accessor named SlabOrShellElement. The property name and this interface name
''' differ, so search by type when tracing its use.
''' </summary>
<Guid("B80250D9-4293-4E05-9BEB-C0A11FB9808F")> _
        Public Interface cElementDataSlabOrShellWallX
        <DispId(1)> Function NumberProperties() As Integer
        <DispId(2)> Function PropertyParameters(ByRef NumberItems As Integer, ByRef GroupName As String(), ByRef ElementName As String(), ByRef PropertyType As String(), ByRef PropertyName As String()) As Integer
    End Interface
''' <summary>
''' Returned by cElements.SupportSpringElement, DispId 21, which is the last of the eleven
''' element-data accessors before the gage accessors.
''' </summary>
<Guid("DABFE70F-BA82-4492-98C1-86985FFFAFA1")> _
        Public Interface cElementDataSupportSpringX
        <DispId(1)> Function NumberProperties() As Integer
        <DispId(2)> Function PropertyParameters(ByRef NumberItems As Integer, ByRef GroupName As String(), ByRef ElementName As String(), ByRef PropertyType As String(), ByRef PropertyName As String()) As Integer
    End Interface
''' <summary>
''' Element-level entry point. It lists, adds and deletes elements, edits orientation and twist, and
''' exposes four read-write properties. From DispId 11 onward it returns one accessor object per
''' element kind: eleven element-data interfaces and three deformation-gage interfaces. Each
''' accessor is ReadOnly, so callers can fetch the sub-object but cannot assign a different one.
''' </summary>
<Guid("b7264c4e-a838-49d6-8307-ff49fa805b97")> _
        Public Interface cElements
        ''' <summary>
        ''' Returns the count directly as its Integer result. The two listing methods below instead
        ''' return their count through a ByRef NumberItems argument.
        ''' </summary>
        <DispId(1)> Function NumberElements() As Integer
        ''' <summary>
        ''' Lists elements as integers, while GetElements below lists them as names. Both write a
        ''' ByRef count and a ByRef array, and the array the caller passed may be replaced rather
        ''' than filled in place.
        ''' </summary>
        <DispId(2)> Function GetElementNumbers(ByRef NumberItems As Integer, ByRef ElementNumbers As Integer()) As Integer
        <DispId(3)> Function GetElements(ByRef NumberItems As Integer, ByRef ElementNames As String()) As Integer
        ''' <summary>
        ''' Scalar inputs are ByVal; the node list and the resulting index are ByRef. The new index
        ''' comes back through OutElementIndex rather than the Integer result, so read it from the
        ''' variable you passed. ElementGroup is an Integer here, whereas cGroups.AddElement names
        ''' the group with a String.
        ''' </summary>
        <DispId(4)> Function AddElement(ByVal NumberElementAdd As Integer, ByVal ElementType As eElementType, ByVal ElementGroup As Integer, ByVal NodeSequenceIncrement As Integer, ByRef NodeSequence As Integer(), ByRef OutElementIndex As Integer) As Integer
        ''' <summary>
        ''' Deletes by element number alone. cGroups.DeleteElement also takes a group name, so the
        ''' two calls are not interchangeable.
        ''' </summary>
        <DispId(5)> Function DeleteElement(ByVal ElementNumber As Integer) As Integer
        ''' <summary>
        ''' A read-write property: one DispId serves both the getter (propget) and the setter
        ''' (propput), so a late-bound client uses DispId 6 for reading and for writing.
        ''' </summary>
        <DispId(6)> Property CurrentElementNumber() As Integer
        <DispId(7)> Property PropertySet() As Integer
        ''' <summary>
        ''' ComponentGroupType is typed by an enum, while ComponentType beside it is a plain
        ''' Integer. In caller code compiled with Option Strict On, an Integer assigned to
        ''' ComponentGroupType needs an explicit CType, while an enum value widens into
        ''' ComponentType without one.
        ''' </summary>
        <DispId(8)> Property ComponentGroupType() As eElementComponentGroupType
        <DispId(9)> Property ComponentType() As Integer
        ''' <summary>
        ''' Identifies the element by number, as DeleteElement does, not by the names that
        ''' GetElements returns. Callers holding names must map them to numbers before calling this.
        ''' </summary>
        <DispId(10)> Function ModifyElementOrientationAndTwistAngle(ByVal ElementNumber As Integer, ByVal Orientation As eOrientation, ByVal Angle As Double) As Integer
        ''' <summary>
        ''' Accessors DispId 11 through 21 each return one element-data interface. All of them share
        ''' the NumberProperties/PropertyParameters shape, so picking the accessor that matches the
        ''' element kind is the only type-specific step.
        ''' </summary>
        <DispId(11)> ReadOnly Property SimpleBarElement() As cElementDataSimpleBarX
        <DispId(12)> ReadOnly Property FrameElement() As cElementDataBeamColumnBraceOtherFrameX
        <DispId(13)> ReadOnly Property PanelZoneElement() As cElementDataPanelZoneX
        <DispId(14)> ReadOnly Property ShearWallElement() As cElementDataShearWallX
        <DispId(15)> ReadOnly Property GeneralWallElement() As cElementDataGeneralWallX
        <DispId(16)> ReadOnly Property SlabOrShellElement() As cElementDataSlabOrShellWallX
        <DispId(17)> ReadOnly Property InfillPanelElement() As cElementDataInfillPanelX
        <DispId(18)> ReadOnly Property SeismicIsolatorElement() As cElementDataSeismicIsolatorX
        <DispId(19)> ReadOnly Property BucklingRestrainedBraceElement() As cElementDataBucklingRestrainedBraceX
        <DispId(20)> ReadOnly Property FluidDamperElement() As cElementDataFluidDamperX
        <DispId(21)> ReadOnly Property SupportSpringElement() As cElementDataSupportSpringX
        ''' <summary>
        ''' DispIds 22 to 24 return bar, beam and wall deformation-gage data types rather than
        ''' cElementData types. Their members should not be assumed to match NumberProperties and
        ''' PropertyParameters.
        ''' </summary>
        <DispId(22)> ReadOnly Property DeformationGageBarElement() As cDeformationGageDataBarTypeAxialStrainX
        <DispId(23)> ReadOnly Property DeformationGageBeamElement() As cDeformationGageDataBeamTypeRotationX
        <DispId(24)> ReadOnly Property DeformationGageWallElement() As cDeformationGageDataWallTypeRotationorShearX
    End Interface
''' <summary>
''' Group-level API. NumberGroups takes nothing and AddNewElementGroup returns a new index through a
''' ByRef argument. Every member that targets an existing group identifies it by a String name, so
''' after RenameElementGroup later calls must use the new name.
''' </summary>
<Guid("0A704481-8106-446B-819F-30F2369680D6")> _
        Public Interface cGroups
        <DispId(1)> Function NumberGroups() As Integer
        ''' <summary>
        ''' Optional GageType defaults to eGageType.None, so callers may omit it. VB requires
        ''' Optional parameters to follow all required ones, which is why it sits after the ByRef
        ''' OutElementGroupIndex. The BetaK and NLGeomType values given here also have their own
        ''' by-name setters, SetGroupBetaK and SetGroupGeometricNonlinearity.
        ''' </summary>
        <DispId(2)> Function AddNewElementGroup(ByVal Groupname As String, ByVal BetaKFactor As Double, ByVal GroupType As eElementType, ByVal NLGeomType As eNLGeomType, ByRef OutElementGroupIndex As Integer, Optional ByVal GageType As eGageType = eGageType.None) As Integer
        ''' <summary>
        ''' Unlike cElements.AddElement, this names the group by String and takes only a ByRef node
        ''' array and an eElementGroupNodes value. It has no ByRef output index.
        ''' </summary>
        <DispId(3)> Function AddElement(ByRef Nodes As Integer(), ByVal ElementGroupName As String, ByVal GroupNodes As eElementGroupNodes) As Integer
        <DispId(4)> Function RenameElementGroup(ByVal CurrentGroupName As String, ByVal NewGroupName As String) As Integer
        <DispId(5)> Function SetGroupGeometricNonlinearity(ByVal GroupName As String, ByVal NLGeomType As eNLGeomType) As Integer
        <DispId(6)> Function SetGroupBetaK(ByVal GroupName As String, ByVal BetaKFactor As Double) As Integer
        <DispId(7)> Function DeleteElementGroup(ByVal Groupname As String) As Integer
        ''' <summary>
        ''' Has no ByRef count argument, unlike the listing methods on cElements, so the caller
        ''' takes the number of elements from the returned array's length.
        ''' </summary>
        <DispId(8)> Function GetAllGroupElements(ByVal GroupName As String, ByRef ElementNumbers As Integer()) As Integer
        ''' <summary>
        ''' Deleting through the group needs both the group name and the element number;
        ''' cElements.DeleteElement needs only the number.
        ''' </summary>
        <DispId(9)> Function DeleteElement(ByVal GroupName As String, ByVal ElementNumber As Integer) As Integer
    End Interface
''' <summary>
''' Entry-point helper. Every member except GetOAPIVersionNumber returns a cOAPI, obtained by file
''' path, by ProgID, or by ProgID plus a process id.
''' </summary>
<Guid("5ecc4846-8c11-4342-9d5a-aa585e936918")> _
        Public Interface cHelper
        ''' <summary>
        ''' CreateObject identifies its target by a full file path, whereas CreateObjectProgID
        ''' identifies it by a registered COM ProgID string.
        ''' </summary>
        <DispId(1)> Function CreateObject(ByVal FullPath As String) As cOAPI
        ''' <summary>
        ''' GetObject and GetObjectProcess both take a ProgID. GetObjectProcess adds a ProcessID
        ''' Integer, which is the only difference between their signatures.
        ''' </summary>
        <DispId(2)> Function GetObject(ByVal ProgID As String) As cOAPI
        <DispId(3)> Function CreateObjectProgID(ByVal ProgID As String) As cOAPI
        ''' <summary>
        ''' The only member here that returns a Double rather than an object or Integer. Compare it
        ''' numerically, keeping in mind that exact equality on a Double can fail for values that
        ''' are not exactly representable.
        ''' </summary>
        <DispId(4)> Function GetOAPIVersionNumber() As Double
        <DispId(5)> Function GetObjectProcess(ByVal ProgID As String, ByVal ProcessID As Integer) As cOAPI
    End Interface
''' <summary>
''' Defines inelastic components. Members come in pairs: an adder with an odd DispId, followed by a
''' GetAll listing with the next even DispId that returns names through a ByRef count and a ByRef
''' String array. Arguments are positional, and several signatures differ by only one or two
''' arguments, so a call must be matched to its exact list or every later argument shifts.
''' </summary>
<Guid("1fec51db-4a0d-4b50-a21f-2ba45239f28a")> _
        Public Interface cInelasticComponents
        ''' <summary>
        ''' Scalars are ByVal. The force/deformation, energy-factor and deformation-capacity arrays
        ''' are ByRef and come in Pos/Neg pairs, with the pairs in that order. K0 precedes
        ''' ForceArrayPos, and SelfWeight, which appears only in this and the strut variant, sits
        ''' just before OutInelasticComponentIndex.
        ''' </summary>
        <DispId(1)> Function AddNewInfillPanelShearType(ByVal Name As String, ByVal ForceUnit As eForceUnit, ByVal LengthUnit As eLengthUnit, ByVal ShapeKey As eShapeKey, ByVal Symmetry As eSymmetryKey, ByVal StrengthLossKey As eStrengthLossKey, ByVal DeformationCapacitiesKey As eDeformationCapacitiesKey, ByVal CyclicDegradationKey As eCyclicDegradationKey, ByVal K0 As Double, ByRef ForceArrayPos As Double(), ByRef ForceArrayNeg As Double(), ByRef DeformationArrayPos As Double(), ByRef DeformationArrayNeg As Double(), ByVal FRFUPos As Double, ByVal FRFUNeg As Double, ByRef EnergyFactorsPos As Double(), ByRef EnergyFactorsNeg As Double(), ByRef DeformationsEnergyFactorsPos As Double(), ByRef DeformationsEnergyFactorsNeg As Double(), ByRef DeformationCapacitiesPositive As Double(), ByRef DeformationCapacitiesNegative As Double(), ByVal StrengthLossInteractionFactor As Double, ByVal SelfWeight As Double, ByRef OutInelasticComponentIndex As Integer) As Integer
        <DispId(2)> Function GetAllInfillPanelShearTypes(ByRef NumberItems As Integer, ByRef ComponentNames As String()) As Integer
        ''' <summary>
        ''' Has exactly the same parameter list as AddNewInfillPanelShearType; only the name and
        ''' DispId differ. A call to the wrong one of the two still compiles and binds.
        ''' </summary>
        <DispId(3)> Function AddNewInfillPanelStrutType(ByVal Name As String, ByVal ForceUnit As eForceUnit, ByVal LengthUnit As eLengthUnit, ByVal ShapeKey As eShapeKey, ByVal Symmetry As eSymmetryKey, ByVal StrengthLossKey As eStrengthLossKey, ByVal DeformationCapacitiesKey As eDeformationCapacitiesKey, ByVal CyclicDegradationKey As eCyclicDegradationKey, ByVal K0 As Double, ByRef ForceArrayPos As Double(), ByRef ForceArrayNeg As Double(), ByRef DeformationArrayPos As Double(), ByRef DeformationArrayNeg As Double(), ByVal FRFUPos As Double, ByVal FRFUNeg As Double, ByRef EnergyFactorsPos As Double(), ByRef EnergyFactorsNeg As Double(), ByRef DeformationsEnergyFactorsPos As Double(), ByRef DeformationsEnergyFactorsNeg As Double(), ByRef DeformationCapacitiesPositive As Double(), ByRef DeformationCapacitiesNegative As Double(), ByVal StrengthLossInteractionFactor As Double, ByVal SelfWeight As Double, ByRef OutInelasticComponentIndex As Integer) As Integer
        <DispId(4)> Function GetAllInfillPanelStrutTypes(ByRef NumberItems As Integer, ByRef ComponentNames As String()) As Integer
        ''' <summary>
        ''' Same list as the infill variants without SelfWeight, so StrengthLossInteractionFactor is
        ''' followed directly by OutInelasticComponentIndex. AddNewSemiRigidAxialConnection below
        ''' has this same list.
        ''' </summary>
        <DispId(5)> Function AddNewSemiRigidMomentConnection(ByVal Name As String, ByVal ForceUnit As eForceUnit, ByVal LengthUnit As eLengthUnit, ByVal ShapeKey As eShapeKey, ByVal Symmetry As eSymmetryKey, ByVal StrengthLossKey As eStrengthLossKey, ByVal DeformationCapacitiesKey As eDeformationCapacitiesKey, ByVal CyclicDegradationKey As eCyclicDegradationKey, ByVal K0 As Double, ByRef ForceArrayPos As Double(), ByRef ForceArrayNeg As Double(), ByRef DeformationArrayPos As Double(), ByRef DeformationArrayNeg As Double(), ByVal FRFUPos As Double, ByVal FRFUNeg As Double, ByRef EnergyFactorsPos As Double(), ByRef EnergyFactorsNeg As Double(), ByRef DeformationsEnergyFactorsPos As Double(), ByRef DeformationsEnergyFactorsNeg As Double(), ByRef DeformationCapacitiesPositive As Double(), ByRef DeformationCapacitiesNegative As Double(), ByVal StrengthLossInteractionFactor As Double, ByRef OutInelasticComponentIndex As Integer) As Integer
        <DispId(6)> Function GetAllSemiRigidMomentConnections(ByRef NumberItems As Integer, ByRef ComponentNames As String()) As Integer
        <DispId(7)> Function AddNewSemiRigidAxialConnection(ByVal Name As String, ByVal ForceUnit As eForceUnit, ByVal LengthUnit As eLengthUnit, ByVal ShapeKey As eShapeKey, ByVal Symmetry As eSymmetryKey, ByVal StrengthLossKey As eStrengthLossKey, ByVal DeformationCapacitiesKey As eDeformationCapacitiesKey, ByVal CyclicDegradationKey As eCyclicDegradationKey, ByVal K0 As Double, ByRef ForceArrayPos As Double(), ByRef ForceArrayNeg As Double(), ByRef DeformationArrayPos As Double(), ByRef DeformationArrayNeg As Double(), ByVal FRFUPos As Double, ByVal FRFUNeg As Double, ByRef EnergyFactorsPos As Double(), ByRef EnergyFactorsNeg As Double(), ByRef DeformationsEnergyFactorsPos As Double(), ByRef DeformationsEnergyFactorsNeg As Double(), ByRef DeformationCapacitiesPositive As Double(), ByRef DeformationCapacitiesNegative As Double(), ByVal StrengthLossInteractionFactor As Double, ByRef OutInelasticComponentIndex As Integer) As Integer
        <DispId(8)> Function GetAllSemiRigidAxialConnections(ByRef NumberItems As Integer, ByRef ComponentNames As String()) As Integer
        ''' <summary>
        ''' Replaces the single K0 argument with two scalars, Modulus and then Area. Otherwise the
        ''' argument order matches the semi-rigid connections.
        ''' </summary>
        <DispId(9)> Function AddNewInelasticBar(ByVal Name As String, ByVal ForceUnit As eForceUnit, ByVal LengthUnit As eLengthUnit, ByVal ShapeKey As eShapeKey, ByVal Symmetry As eSymmetryKey, ByVal StrengthLossKey As eStrengthLossKey, ByVal DeformationCapacitiesKey As eDeformationCapacitiesKey, ByVal CyclicDegradationKey As eCyclicDegradationKey, ByVal Modulus As Double, ByVal Area As Double, ByRef ForceArrayPos As Double(), ByRef ForceArrayNeg As Double(), ByRef DeformationArrayPos As Double(), ByRef DeformationArrayNeg As Double(), ByVal FRFUPos As Double, ByVal FRFUNeg As Double, ByRef EnergyFactorsPos As Double(), ByRef EnergyFactorsNeg As Double(), ByRef DeformationsEnergyFactorsPos As Double(), ByRef DeformationsEnergyFactorsNeg As Double(), ByRef DeformationCapacitiesPositive As Double(), ByRef DeformationCapacitiesNegative As Double(), ByVal StrengthLossInteractionFactor As Double, ByRef OutInelasticComponentIndex As Integer) As Integer
        <DispId(10)> Function GetAllInelasticBars(ByRef NumberItems As Integer, ByRef ComponentNames As String()) As Integer
        ''' <summary>
        ''' Adds TotalFailureKey after CyclicDegradationKey and UnloadStiffnessFactor before the
        ''' output index, and has no K0, Modulus or Area scalar. The curvature variant below inserts
        ''' YoungsModulus and BendingInertia right after TotalFailureKey.
        ''' </summary>
        <DispId(11)> Function AddNewMomentHingeRotationType(ByVal Name As String, ByVal ForceUnit As eForceUnit, ByVal LengthUnit As eLengthUnit, ByVal ShapeKey As eShapeKey, ByVal Symmetry As eSymmetryKey, ByVal StrengthLossKey As eStrengthLossKey, ByVal DeformationCapacitiesKey As eDeformationCapacitiesKey, ByVal CyclicDegradationKey As eCyclicDegradationKey, ByVal TotalFailureKey As eFailKey, ByRef ForceArrayPos As Double(), ByRef ForceArrayNeg As Double(), ByRef DeformationArrayPos As Double(), ByRef DeformationArrayNeg As Double(), ByVal FRFUPos As Double, ByVal FRFUNeg As Double, ByRef EnergyFactorsPos As Double(), ByRef EnergyFactorsNeg As Double(), ByRef DeformationsEnergyFactorsPos As Double(), ByRef DeformationsEnergyFactorsNeg As Double(), ByRef DeformationCapacitiesPositive As Double(), ByRef DeformationCapacitiesNegative As Double(), ByVal StrengthLossInteractionFactor As Double, ByVal UnloadStiffnessFactor As Double, ByRef OutInelasticComponentIndex As Integer) As Integer
        <DispId(12)> Function GetAllMomentHingeRotationType(ByRef NumberItems As Integer, ByRef ComponentNames As String()) As Integer
        <DispId(13)> Function AddNewMomentHingeCurvatureType(ByVal Name As String, ByVal ForceUnit As eForceUnit, ByVal LengthUnit As eLengthUnit, ByVal ShapeKey As eShapeKey, ByVal Symmetry As eSymmetryKey, ByVal StrengthLossKey As eStrengthLossKey, ByVal DeformationCapacitiesKey As eDeformationCapacitiesKey, ByVal CyclicDegradationKey As eCyclicDegradationKey, ByVal TotalFailureKey As eFailKey, ByVal YoungsModulus As Double, ByVal BendingInertia As Double, ByRef ForceArrayPos As Double(), ByRef ForceArrayNeg As Double(), ByRef DeformationArrayPos As Double(), ByRef DeformationArrayNeg As Double(), ByVal FRFUPos As Double, ByVal FRFUNeg As Double, ByRef EnergyFactorsPos As Double(), ByRef EnergyFactorsNeg As Double(), ByRef DeformationsEnergyFactorsPos As Double(), ByRef DeformationsEnergyFactorsNeg As Double(), ByRef DeformationCapacitiesPositive As Double(), ByRef DeformationCapacitiesNegative As Double(), ByVal StrengthLossInteractionFactor As Double, ByVal UnloadStiffnessFactor As Double, ByRef OutInelasticComponentIndex As Integer) As Integer
        <DispId(14)> Function GetAllMomentHingeCurvatureType(ByRef NumberItems As Integer, ByRef ComponentNames As String()) As Integer
        ''' <summary>
        ''' The shear-hinge pair (this and AddNewShearHingePlasticStrainType) has no TotalFailureKey
        ''' and no scalar before the arrays, so ForceArrayPos follows CyclicDegradationKey directly.
        ''' The two signatures are identical to each other.
        ''' </summary>
        <DispId(15)> Function AddNewShearHingeDisplacementType(ByVal Name As String, ByVal ForceUnit As eForceUnit, ByVal LengthUnit As eLengthUnit, ByVal ShapeKey As eShapeKey, ByVal Symmetry As eSymmetryKey, ByVal StrengthLossKey As eStrengthLossKey, ByVal DeformationCapacitiesKey As eDeformationCapacitiesKey, ByVal CyclicDegradationKey As eCyclicDegradationKey, ByRef ForceArrayPos As Double(), ByRef ForceArrayNeg As Double(), ByRef DeformationArrayPos As Double(), ByRef DeformationArrayNeg As Double(), ByVal FRFUPos As Double, ByVal FRFUNeg As Double, ByRef EnergyFactorsPos As Double(), ByRef EnergyFactorsNeg As Double(), ByRef DeformationsEnergyFactorsPos As Double(), ByRef DeformationsEnergyFactorsNeg As Double(), ByRef DeformationCapacitiesPositive As Double(), ByRef DeformationCapacitiesNegative As Double(), ByVal StrengthLossInteractionFactor As Double, ByRef OutInelasticComponentIndex As Integer) As Integer
        <DispId(16)> Function GetAllShearHingeDisplacementType(ByRef NumberItems As Integer, ByRef ComponentNames As String()) As Integer
        <DispId(17)> Function AddNewShearHingePlasticStrainType(ByVal Name As String, ByVal ForceUnit As eForceUnit, ByVal LengthUnit As eLengthUnit, ByVal ShapeKey As eShapeKey, ByVal Symmetry As eSymmetryKey, ByVal StrengthLossKey As eStrengthLossKey, ByVal DeformationCapacitiesKey As eDeformationCapacitiesKey, ByVal CyclicDegradationKey As eCyclicDegradationKey, ByRef ForceArrayPos As Double(), ByRef ForceArrayNeg As Double(), ByRef DeformationArrayPos As Double(), ByRef DeformationArrayNeg As Double(), ByVal FRFUPos As Double, ByVal FRFUNeg As Double, ByRef EnergyFactorsPos As Double(), ByRef EnergyFactorsNeg As Double(), ByRef DeformationsEnergyFactorsPos As Double(), ByRef DeformationsEnergyFactorsNeg As Double(), ByRef DeformationCapacitiesPositive As Double(), ByRef DeformationCapacitiesNegative As Double(), ByVal StrengthLossInteractionFactor As Double, ByRef OutInelasticComponentIndex As Integer) As Integer
        <DispId(18)> Function GetAllShearHingePlasticStrainType(ByRef NumberItems As Integer, ByRef ComponentNames As String()) As Integer
        ''' <summary>
        ''' Adds three ByRef section arrays, Areas, Inertias and Moduli, between TotalFailureKey and
        ''' the force arrays. AddNewFEMABeamConcreteType below has the same signature.
        ''' </summary>
        <DispId(19)> Function AddNewFEMABeamSteelType(ByVal Name As String, ByVal ForceUnit As eForceUnit, ByVal LengthUnit As eLengthUnit, ByVal ShapeKey As eShapeKey, ByVal Symmetry As eSymmetryKey, ByVal StrengthLossKey As eStrengthLossKey, ByVal DeformationCapacitiesKey As eDeformationCapacitiesKey, ByVal CyclicDegradationKey As eCyclicDegradationKey, ByVal TotalFailureKey As eFailKey, ByRef Areas As Double(), ByRef Inertias As Double(), ByRef Moduli As Double(), ByRef ForceArrayPos As Double(), ByRef ForceArrayNeg As Double(), ByRef DeformationArrayPos As Double(), ByRef DeformationArrayNeg As Double(), ByVal FRFUPos As Double, ByVal FRFUNeg As Double, ByRef EnergyFactorsPos As Double(), ByRef EnergyFactorsNeg As Double(), ByRef DeformationsEnergyFactorsPos As Double(), ByRef DeformationsEnergyFactorsNeg As Double(), ByRef DeformationCapacitiesPositive As Double(), ByRef DeformationCapacitiesNegative As Double(), ByVal StrengthLossInteractionFactor As Double, ByVal UnloadStiffnessFactor As Double, ByRef OutInelasticComponentIndex As Integer) As Integer
        <DispId(20)> Function GetAllFEMABeamSteelTypes(ByRef NumberItems As Integer, ByRef ComponentNames As String()) As Integer
        <DispId(21)> Function AddNewFEMABeamConcreteType(ByVal Name As String, ByVal ForceUnit As eForceUnit, ByVal LengthUnit As eLengthUnit, ByVal ShapeKey As eShapeKey, ByVal Symmetry As eSymmetryKey, ByVal StrengthLossKey As eStrengthLossKey, ByVal DeformationCapacitiesKey As eDeformationCapacitiesKey, ByVal CyclicDegradationKey As eCyclicDegradationKey, ByVal TotalFailureKey As eFailKey, ByRef Areas As Double(), ByRef Inertias As Double(), ByRef Moduli As Double(), ByRef ForceArrayPos As Double(), ByRef ForceArrayNeg As Double(), ByRef DeformationArrayPos As Double(), ByRef DeformationArrayNeg As Double(), ByVal FRFUPos As Double, ByVal FRFUNeg As Double, ByRef EnergyFactorsPos As Double(), ByRef EnergyFactorsNeg As Double(), ByRef DeformationsEnergyFactorsPos As Double(), ByRef DeformationsEnergyFactorsNeg As Double(), ByRef DeformationCapacitiesPositive As Double(), ByRef DeformationCapacitiesNegative As Double(), ByVal StrengthLossInteractionFactor As Double, ByVal UnloadStiffnessFactor As Double, ByRef OutInelasticComponentIndex As Integer) As Integer
        <DispId(22)> Function GetAllFEMABeamConcreteTypes(ByRef NumberItems As Integer, ByRef ComponentNames As String()) As Integer
        ''' <summary>
        ''' Much shorter than the curve-based adders: the component is given by a MaterialName
        ''' string and an Area, with no force/deformation arrays. Its listing partner is
        ''' GetAllAddNewConcreteStruts.
        ''' </summary>
        <DispId(23)> Function AddNewConcreteStrut(ByVal Name As String, ByVal ForceUnit As eForceUnit, ByVal LengthUnit As eLengthUnit, ByVal MaterialName As String, ByVal Area As Double, ByRef OutInelasticComponentIndex As Integer) As Integer
        <DispId(24)> Function GetAllAddNewConcreteStruts(ByRef NumberItems As Integer, ByRef ComponentNames As String()) As Integer
        ''' <summary>
        ''' Follows the concrete strut's shape but inserts an eSteelMaterialType before MaterialName
        ''' and a RigidZoneFactor after Area.
        ''' </summary>
        <DispId(25)> Function AddNewSteelBarTie(ByVal Name As String, ByVal ForceUnit As eForceUnit, ByVal LengthUnit As eLengthUnit, ByVal MaterialType As eSteelMaterialType, ByVal MaterialName As String, ByVal Area As Double, ByVal RigidZoneFactor As Double, ByRef OutInelasticComponentIndex As Integer) As Integer
        <DispId(26)> Function GetAllSteelBarTies(ByRef NumberItems As Integer, ByRef ComponentNames As String()) As Integer
        ''' <summary>
        ''' The PM2M3 adders drop the Symmetry argument and the Pos/Neg array pairs. They take
        ''' YieldParameters and single arrays instead, with separate Axis2 and Axis3 energy-factor
        ''' arrays and a DeformationCapacityAxis2Axis3Ratio. In the concrete rotation type, PBPC,
        ''' M0MB2 and M0MB3 follow CyclicDegradationKey.
        ''' </summary>
        <DispId(27)> Function AddNewPM2M3HingeConcreteRotationType(ByVal Name As String, ByVal ForceUnit As eForceUnit, ByVal LengthUnit As eLengthUnit, ByVal ShapeKey As eShapeKey, ByVal StrengthLossKey As eStrengthLossKey, ByVal DeformationCapacitiesKey As eDeformationCapacitiesKey, ByVal CyclicDegradationKey As eCyclicDegradationKey, ByVal PBPC As Double, ByVal M0MB2 As Double, ByVal M0MB3 As Double, ByRef YieldParameters As Double(), ByRef FUStrengths As Double(), ByRef DUDeformation As Double(), ByRef DXDeformation As Double(), ByVal FYFU As Double, ByRef DLDeformation As Double(), ByVal DRDL As Double, ByVal FRFUBending As Double, ByVal FRFUAxial As Double, ByRef EnergyFactors As Double(), ByRef DeformationsEnergyFactorsAxis2 As Double(), ByRef DeformationsEnergyFactorsAxis3 As Double(), ByRef DeformationCapacities As Double(), ByVal DeformationCapacityAxis2Axis3Ratio As Double, ByRef OutInelasticComponentIndex As Integer) As Integer
        <DispId(28)> Function GetAllPM2M3HingeConcreteRotationTypes(ByRef NumberItems As Integer, ByRef ComponentNames As String()) As Integer
        ''' <summary>
        ''' Curvature variant of the concrete hinge. Modulus, Area, Axis2Inertia and Axis3Inertia
        ''' come after YieldParameters, DXDeformation moves directly after FUStrengths, and the
        ''' DUDeformation array is replaced by a scalar DUDY placed after FYFU.
        ''' </summary>
        <DispId(29)> Function AddNewPM2M3HingeConcreteCurvatureType(ByVal Name As String, ByVal ForceUnit As eForceUnit, ByVal LengthUnit As eLengthUnit, ByVal ShapeKey As eShapeKey, ByVal StrengthLossKey As eStrengthLossKey, ByVal DeformationCapacitiesKey As eDeformationCapacitiesKey, ByVal CyclicDegradationKey As eCyclicDegradationKey, ByVal PBPC As Double, ByVal M0MB2 As Double, ByVal M0MB3 As Double, ByRef YieldParameters As Double(), ByVal Modulus As Double, ByVal Area As Double, ByVal Axis2Inertia As Double, ByVal Axis3Inertia As Double, ByRef FUStrengths As Double(), ByRef DXDeformation As Double(), ByVal FYFU As Double, ByVal DUDY As Double, ByRef DLDeformation As Double(), ByVal DRDL As Double, ByVal FRFUBending As Double, ByVal FRFUAxial As Double, ByRef EnergyFactors As Double(), ByRef DeformationsEnergyFactorsAxis2 As Double(), ByRef DeformationsEnergyFactorsAxis3 As Double(), ByRef DeformationCapacities As Double(), ByVal DeformationCapacityAxis2Axis3Ratio As Double, ByRef OutInelasticComponentIndex As Integer) As Integer
        <DispId(30)> Function GetAllPM2M3HingeConcreteCurvatureTypes(ByRef NumberItems As Integer, ByRef ComponentNames As String()) As Integer
        ''' <summary>
        ''' Steel variants take LossDependonAxial in place of PBPC, M0MB2 and M0MB3. They split the
        ''' later inputs into an AtPU set and an AtPL set, each with a DL array and DRDL,
        ''' FRFUBending and FRFUAxial scalars, followed by the scalars PUForce and PLForce.
        ''' </summary>
        <DispId(31)> Function AddNewPM2M3HingesSteelRotationType(ByVal Name As String, ByVal ForceUnit As eForceUnit, ByVal LengthUnit As eLengthUnit, ByVal ShapeKey As eShapeKey, ByVal StrengthLossKey As eStrengthLossKey, ByVal DeformationCapacitiesKey As eDeformationCapacitiesKey, ByVal CyclicDegradationKey As eCyclicDegradationKey, ByVal LossDependonAxial As eStrenghtLossDependsOnAxialKey, ByRef YieldParameters As Double(), ByRef FUStrengths As Double(), ByRef DUDeformation As Double(), ByRef DXDeformation As Double(), ByVal FYFU As Double, ByRef DLDeformationAtPU As Double(), ByVal DRDLAtPU As Double, ByVal FRFUBendingAtPU As Double, ByVal FRFUAxialAtPU As Double, ByRef DLDeformationAtPL As Double(), ByVal DRDLAtPL As Double, ByVal FRFUBendingAtPL As Double, ByVal FRFUAxialAtPL As Double, ByVal PUForce As Double, ByVal PLForce As Double, ByRef EnergyFactors As Double(), ByRef DeformationsEnergyFactorsAxis2 As Double(), ByRef DeformationsEnergyFactorsAxis3 As Double(), ByRef DeformationCapacities As Double(), ByVal DeformationCapacityAxis2Axis3Ratio As Double, ByRef OutInelasticComponentIndex As Integer) As Integer
        <DispId(32)> Function GetAllPM2M3HingesSteelRotationTypes(ByRef NumberItems As Integer, ByRef ComponentNames As String()) As Integer
        ''' <summary>
        ''' Combines the steel AtPU/AtPL split with the curvature inputs: Modulus, Area and both
        ''' axis inertias after YieldParameters, and a scalar DUDY after FYFU instead of a
        ''' DUDeformation array.
        ''' </summary>
        <DispId(33)> Function AddNewPM2M3HingesSteelCurvatureType(ByVal Name As String, ByVal ForceUnit As eForceUnit, ByVal LengthUnit As eLengthUnit, ByVal ShapeKey As eShapeKey, ByVal StrengthLossKey As eStrengthLossKey, ByVal DeformationCapacitiesKey As eDeformationCapacitiesKey, ByVal CyclicDegradationKey As eCyclicDegradationKey, ByVal LossDependonAxial As eStrenghtLossDependsOnAxialKey, ByRef YieldParameters As Double(), ByVal Modulus As Double, ByVal Area As Double, ByVal Axis2Inertia As Double, ByVal Axis3Inertia As Double, ByRef FUStrengths As Double(), ByRef DXDeformation As Double(), ByVal FYFU As Double, ByVal DUDY As Double, ByRef DLDeformationAtPU As Double(), ByVal DRDLAtPU As Double, ByVal FRFUBendingAtPU As Double, ByVal FRFUAxialAtPU As Double, ByRef DLDeformationAtPL As Double(), ByVal DRDLAtPL As Double, ByVal FRFUBendingAtPL As Double, ByVal FRFUAxialAtPL As Double, ByVal PUForce As Double, ByVal PLForce As Double, ByRef EnergyFactors As Double(), ByRef DeformationsEnergyFactorsAxis2 As Double(), ByRef DeformationsEnergyFactorsAxis3 As Double(), ByRef DeformationCapacities As Double(), ByVal DeformationCapacityAxis2Axis3Ratio As Double, ByRef OutInelasticComponentIndex As Integer) As Integer
        <DispId(34)> Function GetAllPM2M3HingesSteelCurvatureTypes(ByRef NumberItems As Integer, ByRef ComponentNames As String()) As Integer
        ''' <summary>
        ''' Places the Areas, Inertias and Moduli arrays between LossDependonAxial and
        ''' YieldParameters. After that it follows the steel curvature layout, including DUDY and
        ''' the AtPU/AtPL sets.
        ''' </summary>
        <DispId(35)> Function AddNewFEMAHingeSteelType(ByVal Name As String, ByVal ForceUnit As eForceUnit, ByVal LengthUnit As eLengthUnit, ByVal ShapeKey As eShapeKey, ByVal StrengthLossKey As eStrengthLossKey, ByVal DeformationCapacitiesKey As eDeformationCapacitiesKey, ByVal CyclicDegradationKey As eCyclicDegradationKey, ByVal LossDependonAxial As eStrenghtLossDependsOnAxialKey, ByRef Areas As Double(), ByRef Inertias As Double(), ByRef Moduli As Double(), ByRef YieldParameters As Double(), ByRef FUStrengths As Double(), ByRef DXDeformation As Double(), ByVal FYFU As Double, ByVal DUDY As Double, ByRef DLDeformationAtPU As Double(), ByVal DRDLAtPU As Double, ByVal FRFUBendingAtPU As Double, ByVal FRFUAxialAtPU As Double, ByRef DLDeformationAtPL As Double(), ByVal DRDLAtPL As Double, ByVal FRFUBendingAtPL As Double, ByVal FRFUAxialAtPL As Double, ByVal PUForce As Double, ByVal PLForce As Double, ByRef EnergyFactors As Double(), ByRef DeformationsEnergyFactorsAxis2 As Double(), ByRef DeformationsEnergyFactorsAxis3 As Double(), ByRef DeformationCapacities As Double(), ByVal DeformationCapacityAxis2Axis3Ratio As Double, ByRef OutInelasticComponentIndex As Integer) As Integer
        <DispId(36)> Function GetAllFEMAColumnSteelTypes(ByRef NumberItems As Integer, ByRef ComponentNames As String()) As Integer
        ''' <summary>
        ''' Concrete counterpart: PBPC, M0MB2, M0MB3 and YieldParameters come first, then the Areas,
        ''' Inertias and Moduli arrays, then a DUDeformation array rather than a DUDY scalar. Its
        ''' name lacks the New prefix used by the other adders, which matters for late-bound calls
        ''' made by name.
        ''' </summary>
        <DispId(37)> Function AddFEMAColumnConcreteType(ByVal Name As String, ByVal ForceUnit As eForceUnit, ByVal LengthUnit As eLengthUnit, ByVal ShapeKey As eShapeKey, ByVal StrengthLossKey As eStrengthLossKey, ByVal DeformationCapacitiesKey As eDeformationCapacitiesKey, ByVal CyclicDegradationKey As eCyclicDegradationKey, ByVal PBPC As Double, ByVal M0MB2 As Double, ByVal M0MB3 As Double, ByRef YieldParameters As Double(), ByRef Areas As Double(), ByRef Inertias As Double(), ByRef Moduli As Double(), ByRef FUStrengths As Double(), ByRef DUDeformation As Double(), ByRef DXDeformation As Double(), ByVal FYFU As Double, ByRef DLDeformation As Double(), ByVal DRDL As Double, ByVal FRFUBending As Double, ByVal FRFUAxial As Double, ByRef EnergyFactors As Double(), ByRef DeformationsEnergyFactorsAxis2 As Double(), ByRef DeformationsEnergyFactorsAxis3 As Double(), ByRef DeformationCapacities As Double(), ByVal DeformationCapacityAxis2Axis3Ratio As Double, ByRef OutInelasticComponentIndex As Integer) As Integer
        <DispId(38)> Function GetAllFEMAColumnConcreteTypes(ByRef NumberItems As Integer, ByRef ComponentNames As String()) As Integer
    End Interface
''' <summary>
''' Mass-pattern API. Patterns are created, deleted and referenced by a String name, and
''' AddNewMassPattern reports the new pattern's index through a ByRef argument.
''' </summary>
<Guid("dc5c8cc5-f096-4d34-9b97-91aa4d237b9a")> _
        Public Interface cMasses
        <DispId(1)> Function NumberMassPatterns() As Integer
        <DispId(2)> Function AddNewMassPattern(ByVal PatternName As String, ByRef OutMassPatternIndex As Integer) As Integer
        <DispId(3)> Function DeleteMassPattern(ByVal PatternName As String) As Integer
        ''' <summary>
        ''' Picks the node by number and the pattern by name. MassValues is a ByRef Double array
        ''' passed alongside a scalar TributaryArea. AddorReplace and MassType are enum choices
        ''' whose meanings come from eMassOption and eMassType.
        ''' </summary>
        <DispId(4)> Function AddMasstoNode(ByVal NodeNumber As Integer, ByVal PatternName As String, ByRef MassValues As Double(), ByVal TributaryArea As Double, ByVal AddorReplace As eMassOption, ByVal MassType As eMassType) As Integer
    End Interface
