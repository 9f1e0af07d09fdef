' Exposes the inelastic-component operations of an inner object through the cInelasticComponents
' interface, with one forwarding method for each interface member. The wrapper is built from an
' inner object and a version number, both handed to the cWrapper base, and each method then
' reaches the inner object through ObjInner. Most methods come in pairs: an AddNew... or Add...
' call that passes a component definition through and receives an index back in
' OutInelasticComponentIndex, and a GetAll... call that receives a count and a string array. No
' method here checks, converts or reorders its arguments or catches errors, so values, array
' contents, Integer results and exceptions all move between caller and inner object unchanged.
Imports System.Xml.Serialization


''' <summary>
''' Every member is Private and bound with Implements, so callers can reach these methods only
''' through a cInelasticComponents reference, not through a wInelasticComponents variable. A member
''' added to the interface needs a matching forwarder here, or the class will not compile.
''' </summary>
Friend Class wInelasticComponents
    Inherits cWrapper(Of cInelasticComponents)
    Implements cInelasticComponents

    ''' <summary>
    ''' objInner is typed Object and goes to the base constructor together with version, untouched.
    ''' This class declares no fields of its own, so every later forwarding call depends on the
    ''' state the base constructor sets up from these two values.
    ''' </summary>
    Friend Sub New(ByVal objInner As Object, ByVal version As Double)
        ' In VB, MyBase.New must be the first statement of a derived constructor, so no setup of
        ' any kind can run before the base receives the inner object.
        MyBase.New(objInner, version)
    End Sub

#Region "Functions and Subs"


    ''' <summary>
    ''' Sends an infill panel shear type definition to the inner object. Besides the name, the units
    ''' and the five behaviour keys (ShapeKey through CyclicDegradationKey), it carries K0, positive
    ''' and negative force and deformation arrays, FRFUPos and FRFUNeg, four energy-factor arrays,
    ''' two deformation-capacity arrays, StrengthLossInteractionFactor and SelfWeight. The Integer
    ''' result is whatever the inner call returns.
    ''' </summary>
    Private Function AddNewInfillPanelShearType(ByVal Name As String, ByVal ForceUnit As eForceUnit, ByVal LengthUnit As eLengthUnit, ByVal ShapeKey As eShapeKey, ByVal Symmetry As eSymmetryKey, _
ByVal StrengthLossKey As eStrengthLossKey, ByVal DeformationCapacitiesKey As eDeformationCapacitiesKey, ByVal CyclicDegradationKey As eCyclicDegradationKey, ByVal K0 As Double, _
ByRef ForceArrayPos() As Double, ByRef ForceArrayNeg() As Double, ByRef DeformationArrayPos() As Double, ByRef DeformationArrayNeg() As Double, _
ByVal FRFUPos As Double, ByVal FRFUNeg As Double, _
ByRef EnergyFactorsPos() As Double, ByRef EnergyFactorsNeg() As Double, _
ByRef DeformationsEnergyFactorsPos() As Double, ByRef DeformationsEnergyFactorsNeg() As Double, _
ByRef DeformationCapacitiesPositive() As Double, ByRef DeformationCapacitiesNegative() As Double, _
ByVal StrengthLossInteractionFactor As Double, ByVal SelfWeight As Double, ByRef OutInelasticComponentIndex As Integer) As Integer Implements cInelasticComponents.AddNewInfillPanelShearType
        ' The 24 arguments go out by position in declaration order, with none renamed or dropped.
        ' Runs of Double and Double() parameters sit side by side, so swapping two of them still
        ' compiles but silently changes the definition. Any edit to this list must therefore
        ' follow the inner signature exactly.
        Return ObjInner.AddNewInfillPanelShearType(Name, ForceUnit, LengthUnit, ShapeKey, Symmetry, StrengthLossKey, DeformationCapacitiesKey, CyclicDegradationKey, K0, ForceArrayPos, _
ForceArrayNeg, DeformationArrayPos, DeformationArrayNeg, FRFUPos, FRFUNeg, EnergyFactorsPos, EnergyFactorsNeg, DeformationsEnergyFactorsPos, DeformationsEnergyFactorsNeg, _
DeformationCapacitiesPositive, DeformationCapacitiesNegative, StrengthLossInteractionFactor, SelfWeight, OutInelasticComponentIndex)
    End Function

    ''' <summary>
    ''' Query partner of the infill panel shear add. NumberItems and ComponentNames are both ByRef,
    ''' so after the call they hold whatever the inner call left in them, and the Integer result
    ''' passes back unaltered.
    ''' </summary>
    Private Function GetAllInfillPanelShearTypes(ByRef NumberItems As Integer, ByRef ComponentNames() As String) As Integer _
Implements cInelasticComponents.GetAllInfillPanelShearTypes
        ' Neither output is reset before forwarding. If the inner call writes nothing, the caller
        ' keeps the values its own variables held before the call.
        Return ObjInner.GetAllInfillPanelShearTypes(NumberItems, ComponentNames)
    End Function

    ''' <summary>
    ''' Takes exactly the same parameter list as the infill panel shear add, SelfWeight included.
    ''' Only the interface member it implements and the inner method it invokes differ.
    ''' </summary>
    Private Function AddNewInfillPanelStrutType(ByVal Name As String, ByVal ForceUnit As eForceUnit, ByVal LengthUnit As eLengthUnit, ByVal ShapeKey As eShapeKey, ByVal Symmetry As eSymmetryKey, _
                    ByVal StrengthLossKey As eStrengthLossKey, ByVal DeformationCapacitiesKey As eDeformationCapacitiesKey, ByVal CyclicDegradationKey As eCyclicDegradationKey, ByVal K0 As Double, _
                    ByRef ForceArrayPos() As Double, ByRef ForceArrayNeg() As Double, ByRef DeformationArrayPos() As Double, ByRef DeformationArrayNeg() As Double, _
                    ByVal FRFUPos As Double, ByVal FRFUNeg As Double, _
                    ByRef EnergyFactorsPos() As Double, ByRef EnergyFactorsNeg() As Double, _
                    ByRef DeformationsEnergyFactorsPos() As Double, ByRef DeformationsEnergyFactorsNeg() As Double, _
                    ByRef DeformationCapacitiesPositive() As Double, ByRef DeformationCapacitiesNegative() As Double, _
                    ByVal StrengthLossInteractionFactor As Double, ByVal SelfWeight As Double, ByRef OutInelasticComponentIndex As Integer) As Integer Implements cInelasticComponents.AddNewInfillPanelStrutType
        ' Forwards in the same order as the shear variant. The list ends with
        ' StrengthLossInteractionFactor, then SelfWeight, then the ByRef index, which receives the
        ' value assigned by the inner call.
        Return ObjInner.AddNewInfillPanelStrutType(Name, ForceUnit, LengthUnit, ShapeKey, Symmetry, StrengthLossKey, DeformationCapacitiesKey, CyclicDegradationKey, K0, ForceArrayPos, _
ForceArrayNeg, DeformationArrayPos, DeformationArrayNeg, FRFUPos, FRFUNeg, EnergyFactorsPos, EnergyFactorsNeg, DeformationsEnergyFactorsPos, DeformationsEnergyFactorsNeg, _
DeformationCapacitiesPositive, DeformationCapacitiesNegative, StrengthLossInteractionFactor, SelfWeight, OutInelasticComponentIndex)
    End Function

    ''' <summary>
    ''' Strut-type query. The ByRef count and string array are filled only by the inner strut-type
    ''' method.
    ''' </summary>
    Private Function GetAllInfillPanelStrutTypes(ByRef NumberItems As Integer, ByRef ComponentNames() As String) As Integer _
 Implements cInelasticComponents.GetAllInfillPanelStrutTypes
        ' A plain pass-through. Any exception thrown by the inner call is not caught here and
        ' reaches the caller directly.
        Return ObjInner.GetAllInfillPanelStrutTypes(NumberItems, ComponentNames)
    End Function

    ''' <summary>
    ''' Semi-rigid moment connection add. Its layout matches the infill panel adds up to
    ''' StrengthLossInteractionFactor, but it has no SelfWeight, so the ByRef index follows the
    ''' interaction factor directly.
    ''' </summary>
    Private Function AddNewSemiRigidMomentConnection(ByVal Name As String, ByVal ForceUnit As eForceUnit, ByVal LengthUnit As eLengthUnit, ByVal ShapeKey As eShapeKey, ByVal Symmetry As eSymmetryKey, _
                        ByVal StrengthLossKey As eStrengthLossKey, ByVal DeformationCapacitiesKey As eDeformationCapacitiesKey, ByVal CyclicDegradationKey As eCyclicDegradationKey, ByVal K0 As Double, _
                        ByRef ForceArrayPos() As Double, ByRef ForceArrayNeg() As Double, ByRef DeformationArrayPos() As Double, ByRef DeformationArrayNeg() As Double, _
                        ByVal FRFUPos As Double, ByVal FRFUNeg As Double, _
                        ByRef EnergyFactorsPos() As Double, ByRef EnergyFactorsNeg() As Double, _
                        ByRef DeformationsEnergyFactorsPos() As Double, ByRef DeformationsEnergyFactorsNeg() As Double, _
                        ByRef DeformationCapacitiesPositive() As Double, ByRef DeformationCapacitiesNegative() As Double, _
                        ByVal StrengthLossInteractionFactor As Double, ByRef OutInelasticComponentIndex As Integer) As Integer Implements cInelasticComponents.AddNewSemiRigidMomentConnection
        ' Forwards 23 arguments, against 24 for the infill panel forwarders, and SelfWeight is the
        ' only difference. K0 stays ninth, right after CyclicDegradationKey.
        Return ObjInner.AddNewSemiRigidMomentConnection(Name, ForceUnit, LengthUnit, ShapeKey, Symmetry, StrengthLossKey, DeformationCapacitiesKey, CyclicDegradationKey, K0, ForceArrayPos, _
                                                        ForceArrayNeg, DeformationArrayPos, DeformationArrayNeg, FRFUPos, FRFUNeg, EnergyFactorsPos, EnergyFactorsNeg, DeformationsEnergyFactorsPos, DeformationsEnergyFactorsNeg, _
                                                        DeformationCapacitiesPositive, DeformationCapacitiesNegative, StrengthLossInteractionFactor, OutInelasticComponentIndex)
    End Function

    ''' <summary>
    ''' Count and name array for semi-rigid moment connections come back only through the two ByRef
    ''' parameters.
    ''' </summary>
    Private Function GetAllSemiRigidMomentConnections(ByRef NumberItems As Integer, ByRef ComponentNames() As String) As Integer _
 Implements cInelasticComponents.GetAllSemiRigidMomentConnections
        ' The Integer result of the inner query is returned as is. This class gives it no meaning
        ' and does not inspect it.
        Return ObjInner.GetAllSemiRigidMomentConnections(NumberItems, ComponentNames)
    End Function

    ''' <summary>
    ''' Semi-rigid axial connection add. Its parameter list matches the moment connection forwarder
    ''' argument for argument, including K0 and the absence of SelfWeight.
    ''' </summary>
    Private Function AddNewSemiRigidAxialConnection(ByVal Name As String, ByVal ForceUnit As eForceUnit, ByVal LengthUnit As eLengthUnit, ByVal ShapeKey As eShapeKey, _
                    ByVal Symmetry As eSymmetryKey, _
                    ByVal StrengthLossKey As eStrengthLossKey, ByVal DeformationCapacitiesKey As eDeformationCapacitiesKey, ByVal CyclicDegradationKey As eCyclicDegradationKey, ByVal K0 As Double, _
                    ByRef ForceArrayPos() As Double, ByRef ForceArrayNeg() As Double, ByRef DeformationArrayPos() As Double, ByRef DeformationArrayNeg() As Double, _
                    ByVal FRFUPos As Double, ByVal FRFUNeg As Double, _
                    ByRef EnergyFactorsPos() As Double, ByRef EnergyFactorsNeg() As Double, _
                    ByRef DeformationsEnergyFactorsPos() As Double, ByRef DeformationsEnergyFactorsNeg() As Double, _
                    ByRef DeformationCapacitiesPositive() As Double, ByRef DeformationCapacitiesNegative() As Double, _
                    ByVal StrengthLossInteractionFactor As Double, ByRef OutInelasticComponentIndex As Integer) As Integer Implements cInelasticComponents.AddNewSemiRigidAxialConnection
        ' As in the moment connection forwarder, the 23 arguments keep declaration order. The
        ' force arrays start at position ten, after K0.
        Return ObjInner.AddNewSemiRigidAxialConnection(Name, ForceUnit, LengthUnit, ShapeKey, Symmetry, StrengthLossKey, DeformationCapacitiesKey, CyclicDegradationKey, K0, ForceArrayPos, _
                                            ForceArrayNeg, DeformationArrayPos, DeformationArrayNeg, FRFUPos, FRFUNeg, EnergyFactorsPos, EnergyFactorsNeg, DeformationsEnergyFactorsPos, DeformationsEnergyFactorsNeg, _
                                            DeformationCapacitiesPositive, DeformationCapacitiesNegative, StrengthLossInteractionFactor, OutInelasticComponentIndex)
    End Function

    ''' <summary>
    ''' Query for semi-rigid axial connections. Both parameters are ByRef outputs supplied by the
    ''' inner method.
    ''' </summary>
    Private Function GetAllSemiRigidAxialConnections(ByRef NumberItems As Integer, ByRef ComponentNames() As String) As Integer _
Implements cInelasticComponents.GetAllSemiRigidAxialConnections
        ' Passes the two ByRef variables straight on, so any writes the inner call makes to them
        ' reach the caller's variables.
        Return ObjInner.GetAllSemiRigidAxialConnections(NumberItems, ComponentNames)
    End Function

    ''' <summary>
    ''' Inelastic bar add. The single K0 is replaced by Modulus followed by Area, so everything
    ''' after CyclicDegradationKey moves back one place. ForceArrayPos is eleventh here instead of
    ''' tenth, and the call has 24 arguments in total.
    ''' </summary>
    Private Function AddNewInelasticBar(ByVal Name As String, ByVal ForceUnit As eForceUnit, ByVal LengthUnit As eLengthUnit, ByVal ShapeKey As eShapeKey, _
                    ByVal Symmetry As eSymmetryKey, _
                    ByVal StrengthLossKey As eStrengthLossKey, ByVal DeformationCapacitiesKey As eDeformationCapacitiesKey, ByVal CyclicDegradationKey As eCyclicDegradationKey, ByVal Modulus As Double, ByVal Area As Double, _
                    ByRef ForceArrayPos() As Double, ByRef ForceArrayNeg() As Double, ByRef DeformationArrayPos() As Double, ByRef DeformationArrayNeg() As Double, _
                    ByVal FRFUPos As Double, ByVal FRFUNeg As Double, _
                    ByRef EnergyFactorsPos() As Double, ByRef EnergyFactorsNeg() As Double, _
                    ByRef DeformationsEnergyFactorsPos() As Double, ByRef DeformationsEnergyFactorsNeg() As Double, _
                    ByRef DeformationCapacitiesPositive() As Double, ByRef DeformationCapacitiesNegative() As Double, _
                    ByVal StrengthLossInteractionFactor As Double, ByRef OutInelasticComponentIndex As Integer) As Integer Implements cInelasticComponents.AddNewInelasticBar
        ' Modulus must come before Area in the call. Both are Double, so reversing them would
        ' still compile and would pass the area as the modulus.
        Return ObjInner.AddNewInelasticBar(Name, ForceUnit, LengthUnit, ShapeKey, Symmetry, StrengthLossKey, DeformationCapacitiesKey, CyclicDegradationKey, Modulus, Area, ForceArrayPos, ForceArrayNeg, DeformationArrayPos, _
                        DeformationArrayNeg, FRFUPos, FRFUNeg, EnergyFactorsPos, EnergyFactorsNeg, DeformationsEnergyFactorsPos, DeformationsEnergyFactorsNeg, DeformationCapacitiesPositive, _
                        DeformationCapacitiesNegative, StrengthLossInteractionFactor, OutInelasticComponentIndex)
    End Function

    ''' <summary>
    ''' Query for inelastic bars, filling the ByRef count and string array from the inner method.
    ''' </summary>
    Private Function GetAllInelasticBars(ByRef NumberItems As Integer, ByRef ComponentNames() As String) As Integer _
 Implements cInelasticComponents.GetAllInelasticBars
        ' No filtering or sorting is applied. The array reaches the caller exactly as the inner
        ' call leaves it.
        Return ObjInner.GetAllInelasticBars(NumberItems, ComponentNames)
    End Function

    ''' <summary>
    ''' Moment hinge rotation add. There is no stiffness scalar: TotalFailureKey (eFailKey) takes
    ''' the ninth slot, and UnloadStiffnessFactor is added after StrengthLossInteractionFactor, for
    ''' 24 arguments in total.
    ''' </summary>
    Private Function AddNewMomentHingeRotationType(ByVal Name As String, ByVal ForceUnit As eForceUnit, ByVal LengthUnit As eLengthUnit, ByVal ShapeKey As eShapeKey, _
                    ByVal Symmetry As eSymmetryKey, ByVal StrengthLossKey As eStrengthLossKey, ByVal DeformationCapacitiesKey As eDeformationCapacitiesKey, ByVal CyclicDegradationKey As eCyclicDegradationKey, _
                    ByVal TotalFailureKey As eFailKey, _
                    ByRef ForceArrayPos() As Double, ByRef ForceArrayNeg() As Double, ByRef DeformationArrayPos() As Double, ByRef DeformationArrayNeg() As Double, _
                    ByVal FRFUPos As Double, ByVal FRFUNeg As Double, _
                    ByRef EnergyFactorsPos() As Double, ByRef EnergyFactorsNeg() As Double, _
                    ByRef DeformationsEnergyFactorsPos() As Double, ByRef DeformationsEnergyFactorsNeg() As Double, _
                    ByRef DeformationCapacitiesPositive() As Double, ByRef DeformationCapacitiesNegative() As Double, _
                    ByVal StrengthLossInteractionFactor As Double, ByVal UnloadStiffnessFactor As Double, ByRef OutInelasticComponentIndex As Integer) As Integer Implements cInelasticComponents.AddNewMomentHingeRotationType
        ' StrengthLossInteractionFactor and UnloadStiffnessFactor are adjacent Doubles. Only their
        ' position in this call tells the inner method which value is which.
        Return ObjInner.AddNewMomentHingeRotationType(Name, ForceUnit, LengthUnit, ShapeKey, Symmetry, StrengthLossKey, DeformationCapacitiesKey, CyclicDegradationKey, TotalFailureKey, _
                        ForceArrayPos, ForceArrayNeg, DeformationArrayPos, DeformationArrayNeg, FRFUPos, FRFUNeg, _
               EnergyFactorsPos, EnergyFactorsNeg, DeformationsEnergyFactorsPos, DeformationsEnergyFactorsNeg, DeformationCapacitiesPositive, DeformationCapacitiesNegative, _
               StrengthLossInteractionFactor, UnloadStiffnessFactor, OutInelasticComponentIndex)
    End Function

    ''' <summary>
    ''' The singular member name GetAllMomentHingeRotationType must match the interface member
    ''' exactly, because the Implements clause binds by that name.
    ''' </summary>
    Private Function GetAllMomentHingeRotationType(ByRef NumberItems As Integer, ByRef ComponentNames() As String) As Integer _
 Implements cInelasticComponents.GetAllMomentHingeRotationType
        ' Forwards the ByRef count and array. The caller sees whatever the inner rotation-hinge
        ' query writes.
        Return ObjInner.GetAllMomentHingeRotationType(NumberItems, ComponentNames)
    End Function

    ''' <summary>
    ''' Curvature variant of the moment hinge add. It has the same list as the rotation type, plus
    ''' YoungsModulus and BendingInertia inserted after TotalFailureKey. That gives 26 arguments,
    ''' with ForceArrayPos at position twelve.
    ''' </summary>
    Private Function AddNewMomentHingeCurvatureType(ByVal Name As String, ByVal ForceUnit As eForceUnit, ByVal LengthUnit As eLengthUnit, ByVal ShapeKey As eShapeKey, _
                ByVal Symmetry As eSymmetryKey, ByVal StrengthLossKey As eStrengthLossKey, ByVal DeformationCapacitiesKey As eDeformationCapacitiesKey, ByVal CyclicDegradationKey As eCyclicDegradationKey, _
                    ByVal TotalFailureKey As eFailKey, ByVal YoungsModulus As Double, ByVal BendingInertia As Double, _
                    ByRef ForceArrayPos() As Double, ByRef ForceArrayNeg() As Double, ByRef DeformationArrayPos() As Double, ByRef DeformationArrayNeg() As Double, _
              ByVal FRFUPos As Double, ByVal FRFUNeg As Double, _
              ByRef EnergyFactorsPos() As Double, ByRef EnergyFactorsNeg() As Double, _
              ByRef DeformationsEnergyFactorsPos() As Double, ByRef DeformationsEnergyFactorsNeg() As Double, _
              ByRef DeformationCapacitiesPositive() As Double, ByRef DeformationCapacitiesNegative() As Double, _
              ByVal StrengthLossInteractionFactor As Double, ByVal UnloadStiffnessFactor As Double, ByRef OutInelasticComponentIndex As Integer) As Integer Implements cInelasticComponents.AddNewMomentHingeCurvatureType
        ' YoungsModulus precedes BendingInertia, and both are Double. Keeping the rest of the
        ' order identical to the rotation forwarder keeps the two easy to compare.
        Return ObjInner.AddNewMomentHingeCurvatureType(Name, ForceUnit, LengthUnit, ShapeKey, Symmetry, StrengthLossKey, DeformationCapacitiesKey, CyclicDegradationKey, TotalFailureKey, _
                        YoungsModulus, BendingInertia, ForceArrayPos, ForceArrayNeg, DeformationArrayPos, DeformationArrayNeg, FRFUPos, FRFUNeg, _
                      EnergyFactorsPos, EnergyFactorsNeg, DeformationsEnergyFactorsPos, DeformationsEnergyFactorsNeg, DeformationCapacitiesPositive, DeformationCapacitiesNegative, _
                      StrengthLossInteractionFactor, UnloadStiffnessFactor, OutInelasticComponentIndex)
    End Function

    ''' <summary>
    ''' Query for curvature-type moment hinges, with its result passed through ByRef.
    ''' </summary>
    Private Function GetAllMomentHingeCurvatureType(ByRef NumberItems As Integer, ByRef ComponentNames() As String) As Integer _
 Implements cInelasticComponents.GetAllMomentHingeCurvatureType
        ' Like every query here, it does no validation, so a failure inside the inner call
        ' surfaces to the caller unchanged.
        Return ObjInner.GetAllMomentHingeCurvatureType(NumberItems, ComponentNames)
    End Function

    ''' <summary>
    ''' Shear hinge displacement add. It has no stiffness scalar, no TotalFailureKey and no
    ''' UnloadStiffnessFactor, so the force arrays follow CyclicDegradationKey directly, for 22
    ''' arguments in total.
    ''' </summary>
    Private Function AddNewShearHingeDisplacementType(ByVal Name As String, ByVal ForceUnit As eForceUnit, ByVal LengthUnit As eLengthUnit, ByVal ShapeKey As eShapeKey, _
                 ByVal Symmetry As eSymmetryKey, ByVal StrengthLossKey As eStrengthLossKey, ByVal DeformationCapacitiesKey As eDeformationCapacitiesKey, ByVal CyclicDegradationKey As eCyclicDegradationKey, _
                 ByRef ForceArrayPos() As Double, ByRef ForceArrayNeg() As Double, ByRef DeformationArrayPos() As Double, ByRef DeformationArrayNeg() As Double, _
              ByVal FRFUPos As Double, ByVal FRFUNeg As Double, _
              ByRef EnergyFactorsPos() As Double, ByRef EnergyFactorsNeg() As Double, _
              ByRef DeformationsEnergyFactorsPos() As Double, ByRef DeformationsEnergyFactorsNeg() As Double, _
              ByRef DeformationCapacitiesPositive() As Double, ByRef DeformationCapacitiesNegative() As Double, _
              ByVal StrengthLossInteractionFactor As Double, ByRef OutInelasticComponentIndex As Integer) As Integer Implements cInelasticComponents.AddNewShearHingeDisplacementType
        ' This is the shortest of the curve-based forwarders. The four force and deformation
        ' arrays sit at positions nine to twelve, and the index is last at position 22.
        Return ObjInner.AddNewShearHingeDisplacementType(Name, ForceUnit, LengthUnit, ShapeKey, Symmetry, StrengthLossKey, DeformationCapacitiesKey, CyclicDegradationKey, _
                        ForceArrayPos, ForceArrayNeg, DeformationArrayPos, DeformationArrayNeg, FRFUPos, FRFUNeg, _
                      EnergyFactorsPos, EnergyFactorsNeg, DeformationsEnergyFactorsPos, DeformationsEnergyFactorsNeg, DeformationCapacitiesPositive, DeformationCapacitiesNegative, _
                      StrengthLossInteractionFactor, OutInelasticComponentIndex)
    End Function

    ''' <summary>
    ''' Query for shear hinge displacement types. The count and names come only from the inner call.
    ''' </summary>
    Private Function GetAllShearHingeDisplacementType(ByRef NumberItems As Integer, ByRef ComponentNames() As String) As Integer _
Implements cInelasticComponents.GetAllShearHingeDisplacementType
        ' Passes the same two ByRef variables on unchanged.
        Return ObjInner.GetAllShearHingeDisplacementType(NumberItems, ComponentNames)
    End Function

    ''' <summary>
    ''' Shear hinge plastic strain add. It has the same 22-argument layout as the displacement
    ''' variant; only the member implemented and the inner method invoked differ.
    ''' </summary>
    Private Function AddNewShearHingePlasticStrainType(ByVal Name As String, ByVal ForceUnit As eForceUnit, ByVal LengthUnit As eLengthUnit, ByVal ShapeKey As eShapeKey, _
             ByVal Symmetry As eSymmetryKey, ByVal StrengthLossKey As eStrengthLossKey, ByVal DeformationCapacitiesKey As eDeformationCapacitiesKey, ByVal CyclicDegradationKey As eCyclicDegradationKey, _
             ByRef ForceArrayPos() As Double, ByRef ForceArrayNeg() As Double, ByRef DeformationArrayPos() As Double, ByRef DeformationArrayNeg() As Double, _
          ByVal FRFUPos As Double, ByVal FRFUNeg As Double, _
          ByRef EnergyFactorsPos() As Double, ByRef EnergyFactorsNeg() As Double, _
          ByRef DeformationsEnergyFactorsPos() As Double, ByRef DeformationsEnergyFactorsNeg() As Double, _
          ByRef DeformationCapacitiesPositive() As Double, ByRef DeformationCapacitiesNegative() As Double, _
          ByVal StrengthLossInteractionFactor As Double, ByRef OutInelasticComponentIndex As Integer) As Integer Implements cInelasticComponents.AddNewShearHingePlasticStrainType
        ' Argument order is identical to the displacement forwarder, so both can be checked line
        ' by line against each other.
        Return ObjInner.AddNewShearHingePlasticStrainType(Name, ForceUnit, LengthUnit, ShapeKey, Symmetry, StrengthLossKey, DeformationCapacitiesKey, CyclicDegradationKey, _
ForceArrayPos, ForceArrayNeg, DeformationArrayPos, DeformationArrayNeg, FRFUPos, FRFUNeg, _
      EnergyFactorsPos, EnergyFactorsNeg, DeformationsEnergyFactorsPos, DeformationsEnergyFactorsNeg, DeformationCapacitiesPositive, DeformationCapacitiesNegative, _
      StrengthLossInteractionFactor, OutInelasticComponentIndex)
    End Function

    ''' <summary>
    ''' Query for plastic strain shear hinge types, returned through ByRef outputs.
    ''' </summary>
    Private Function GetAllShearHingePlasticStrainType(ByRef NumberItems As Integer, ByRef ComponentNames() As String) As Integer _
      Implements cInelasticComponents.GetAllShearHingePlasticStrainType
        ' The inner result and any exception reach the caller without being handled here.
        Return ObjInner.GetAllShearHingePlasticStrainType(NumberItems, ComponentNames)
    End Function

    ''' <summary>
    ''' Steel FEMA beam add. It takes the moment hinge rotation layout and adds three ByRef arrays,
    ''' Areas, Inertias and Moduli, right after TotalFailureKey, for 27 arguments in total.
    ''' </summary>
    Private Function AddNewFEMABeamSteelType(ByVal Name As String, ByVal ForceUnit As eForceUnit, ByVal LengthUnit As eLengthUnit, ByVal ShapeKey As eShapeKey, _
          ByVal Symmetry As eSymmetryKey, ByVal StrengthLossKey As eStrengthLossKey, ByVal DeformationCapacitiesKey As eDeformationCapacitiesKey, ByVal CyclicDegradationKey As eCyclicDegradationKey, _
          ByVal TotalFailureKey As eFailKey, ByRef Areas() As Double, ByRef Inertias() As Double, ByRef Moduli() As Double, _
           ByRef ForceArrayPos() As Double, ByRef ForceArrayNeg() As Double, ByRef DeformationArrayPos() As Double, ByRef DeformationArrayNeg() As Double, _
              ByVal FRFUPos As Double, ByVal FRFUNeg As Double, _
              ByRef EnergyFactorsPos() As Double, ByRef EnergyFactorsNeg() As Double, _
              ByRef DeformationsEnergyFactorsPos() As Double, ByRef DeformationsEnergyFactorsNeg() As Double, _
              ByRef DeformationCapacitiesPositive() As Double, ByRef DeformationCapacitiesNegative() As Double, _
              ByVal StrengthLossInteractionFactor As Double, ByVal UnloadStiffnessFactor As Double, ByRef OutInelasticComponentIndex As Integer) As Integer Implements cInelasticComponents.AddNewFEMABeamSteelType
        ' Areas, Inertias and Moduli are all Double(). Their order in this call is the only thing
        ' that tells them apart, so swapping any two would compile without error.
        Return ObjInner.AddNewFEMABeamSteelType(Name, ForceUnit, LengthUnit, ShapeKey, Symmetry, StrengthLossKey, DeformationCapacitiesKey, CyclicDegradationKey, TotalFailureKey, Areas, Inertias, Moduli, _
     ForceArrayPos, ForceArrayNeg, DeformationArrayPos, DeformationArrayNeg, FRFUPos, FRFUNeg, _
     EnergyFactorsPos, EnergyFactorsNeg, DeformationsEnergyFactorsPos, DeformationsEnergyFactorsNeg, DeformationCapacitiesPositive, DeformationCapacitiesNegative, _
     StrengthLossInteractionFactor, UnloadStiffnessFactor, OutInelasticComponentIndex)
    End Function

    ''' <summary>
    ''' Query for steel FEMA beam types, with the ByRef count and array filled by the inner method.
    ''' </summary>
    Private Function GetAllFEMABeamSteelTypes(ByRef NumberItems As Integer, ByRef ComponentNames() As String) As Integer _
  Implements cInelasticComponents.GetAllFEMABeamSteelTypes
        ' A straight forward with no post-processing of the returned names.
        Return ObjInner.GetAllFEMABeamSteelTypes(NumberItems, ComponentNames)
    End Function

    ''' <summary>
    ''' Concrete FEMA beam add. Its 27-parameter list is identical to the steel beam add, including
    ''' the three section arrays and UnloadStiffnessFactor.
    ''' </summary>
    Private Function AddNewFEMABeamConcreteType(ByVal Name As String, ByVal ForceUnit As eForceUnit, ByVal LengthUnit As eLengthUnit, ByVal ShapeKey As eShapeKey, _
          ByVal Symmetry As eSymmetryKey, ByVal StrengthLossKey As eStrengthLossKey, ByVal DeformationCapacitiesKey As eDeformationCapacitiesKey, ByVal CyclicDegradationKey As eCyclicDegradationKey, _
          ByVal TotalFailureKey As eFailKey, ByRef Areas() As Double, ByRef Inertias() As Double, ByRef Moduli() As Double, _
           ByRef ForceArrayPos() As Double, ByRef ForceArrayNeg() As Double, ByRef DeformationArrayPos() As Double, ByRef DeformationArrayNeg() As Double, _
              ByVal FRFUPos As Double, ByVal FRFUNeg As Double, _
              ByRef EnergyFactorsPos() As Double, ByRef EnergyFactorsNeg() As Double, _
              ByRef DeformationsEnergyFactorsPos() As Double, ByRef DeformationsEnergyFactorsNeg() As Double, _
              ByRef DeformationCapacitiesPositive() As Double, ByRef DeformationCapacitiesNegative() As Double, _
              ByVal StrengthLossInteractionFactor As Double, ByVal UnloadStiffnessFactor As Double, ByRef OutInelasticComponentIndex As Integer) As Integer _
Implements cInelasticComponents.AddNewFEMABeamConcreteType
        ' Same positional order as the steel beam forwarder. The section arrays are at positions
        ' ten to twelve, and the index is last.
        Return ObjInner.AddNewFEMABeamConcreteType(Name, ForceUnit, LengthUnit, ShapeKey, Symmetry, StrengthLossKey, DeformationCapacitiesKey, CyclicDegradationKey, TotalFailureKey, Areas, Inertias, Moduli, _
     ForceArrayPos, ForceArrayNeg, DeformationArrayPos, DeformationArrayNeg, FRFUPos, FRFUNeg, _
     EnergyFactorsPos, EnergyFactorsNeg, DeformationsEnergyFactorsPos, DeformationsEnergyFactorsNeg, DeformationCapacitiesPositive, DeformationCapacitiesNegative, _
     StrengthLossInteractionFactor, UnloadStiffnessFactor, OutInelasticComponentIndex)
    End Function

    ''' <summary>
    ''' Query for concrete FEMA beam types, passed through ByRef.
    ''' </summary>
    Private Function GetAllFEMABeamConcreteTypes(ByRef NumberItems As Integer, ByRef ComponentNames() As String) As Integer _
  Implements cInelasticComponents.GetAllFEMABeamConcreteTypes
        ' Returns the inner Integer unchanged.
        Return ObjInner.GetAllFEMABeamConcreteTypes(NumberItems, ComponentNames)
    End Function

    ''' <summary>
    ''' Concrete strut add. It takes only six parameters: a MaterialName string and an Area replace
    ''' the keys and force-deformation arrays used by the curve-based adds.
    ''' </summary>
    Private Function AddNewConcreteStrut(ByVal Name As String, ByVal ForceUnit As eForceUnit, ByVal LengthUnit As eLengthUnit, _
         ByVal MaterialName As String, ByVal Area As Double, ByRef OutInelasticComponentIndex As Integer) As Integer Implements cInelasticComponents.AddNewConcreteStrut
        ' Forwards the six values in order. OutInelasticComponentIndex is the only ByRef value.
        Return ObjInner.AddNewConcreteStrut(Name, ForceUnit, LengthUnit, MaterialName, Area, OutInelasticComponentIndex)
    End Function

    ''' <summary>
    ''' The odd member name GetAllAddNewConcreteStruts is the one the interface declares, so
    ''' renaming it would mean changing both the interface and this Implements clause.
    ''' </summary>
    Private Function GetAllAddNewConcreteStruts(ByRef NumberItems As Integer, ByRef ComponentNames() As String) As Integer _
  Implements cInelasticComponents.GetAllAddNewConcreteStruts
        ' Count and names come back from the inner strut query through ByRef.
        Return ObjInner.GetAllAddNewConcreteStruts(NumberItems, ComponentNames)
    End Function


    ''' <summary>
    ''' Steel bar tie add. It takes eight parameters: an eSteelMaterialType enum and a MaterialName,
    ''' followed by Area and RigidZoneFactor as plain Doubles.
    ''' </summary>
    Private Function AddNewSteelBarTie(ByVal Name As String, ByVal ForceUnit As eForceUnit, ByVal LengthUnit As eLengthUnit, _
        ByVal MaterialType As eSteelMaterialType, ByVal MaterialName As String, ByVal Area As Double, _
        ByVal RigidZoneFactor As Double, ByRef OutInelasticComponentIndex As Integer) As Integer Implements cInelasticComponents.AddNewSteelBarTie
        ' Area and RigidZoneFactor are adjacent Doubles, so their order in this call decides which
        ' is which.
        Return ObjInner.AddNewSteelBarTie(Name, ForceUnit, LengthUnit, MaterialType, MaterialName, Area, RigidZoneFactor, OutInelasticComponentIndex)
    End Function

    ''' <summary>
    ''' Query for steel bar ties, with both outputs supplied by the inner method.
    ''' </summary>
    Private Function GetAllSteelBarTies(ByRef NumberItems As Integer, ByRef ComponentNames() As String) As Integer _
 Implements cInelasticComponents.GetAllSteelBarTies
        ' A pure pass-through of the ByRef count and array.
        Return ObjInner.GetAllSteelBarTies(NumberItems, ComponentNames)
    End Function

    ''' <summary>
    ''' Concrete PM2M3 rotation hinge add. It has no Symmetry key, and single arrays such as
    ''' EnergyFactors and DeformationCapacities replace the Pos/Neg pairs. It adds PBPC, M0MB2,
    ''' M0MB3, the DU, DX and DL deformation arrays, and the Axis2 and Axis3 energy-factor arrays,
    ''' for 25 arguments in total.
    ''' </summary>
    Private Function AddNewPM2M3HingeConcreteRotationType(ByVal Name As String, ByVal ForceUnit As eForceUnit, ByVal LengthUnit As eLengthUnit, _
                                    ByVal ShapeKey As eShapeKey, ByVal StrengthLossKey As eStrengthLossKey, _
                                    ByVal DeformationCapacitiesKey As eDeformationCapacitiesKey, ByVal CyclicDegradationKey As eCyclicDegradationKey, _
                                    ByVal PBPC As Double, _
                                    ByVal M0MB2 As Double, _
                                    ByVal M0MB3 As Double, _
                                    ByRef YieldParameters() As Double, _
                                    ByRef FUStrengths() As Double, _
                                    ByRef DUDeformation() As Double, ByRef DXDeformation() As Double, _
                                    ByVal FYFU As Double, _
                                    ByRef DLDeformation() As Double, _
                                    ByVal DRDL As Double, ByVal FRFUBending As Double, ByVal FRFUAxial As Double, _
                                    ByRef EnergyFactors() As Double, _
                                    ByRef DeformationsEnergyFactorsAxis2() As Double, ByRef DeformationsEnergyFactorsAxis3() As Double, _
                                    ByRef DeformationCapacities() As Double, ByVal DeformationCapacityAxis2Axis3Ratio As Double, _
                                    ByRef OutInelasticComponentIndex As Integer) As Integer Implements cInelasticComponents.AddNewPM2M3HingeConcreteRotationType
        ' PBPC, M0MB2 and M0MB3 are three adjacent Doubles at positions eight to ten, so their
        ' order here must match the inner method exactly.
        Return ObjInner.AddNewPM2M3HingeConcreteRotationType(Name, ForceUnit, LengthUnit, ShapeKey, StrengthLossKey, DeformationCapacitiesKey, CyclicDegradationKey, _
                                                            PBPC, M0MB2, M0MB3, YieldParameters, FUStrengths, DUDeformation, DXDeformation, FYFU, DLDeformation, _
                                                            DRDL, FRFUBending, FRFUAxial, EnergyFactors, DeformationsEnergyFactorsAxis2, DeformationsEnergyFactorsAxis3, _
                                                            DeformationCapacities, DeformationCapacityAxis2Axis3Ratio, OutInelasticComponentIndex)
    End Function

    ''' <summary>
    ''' Query for concrete PM2M3 rotation hinges, passed through ByRef.
    ''' </summary>
    Private Function GetAllPM2M3HingeConcreteRotationTypes(ByRef NumberItems As Integer, ByRef ComponentNames() As String) As Integer _
 Implements cInelasticComponents.GetAllPM2M3HingeConcreteRotationTypes
        ' Forwards the outputs without inspecting them.
        Return ObjInner.GetAllPM2M3HingeConcreteRotationTypes(NumberItems, ComponentNames)
    End Function

    ''' <summary>
    ''' Curvature variant of the concrete PM2M3 add. It drops DUDeformation, adds Modulus, Area,
    ''' Axis2Inertia and Axis3Inertia after YieldParameters, and adds a DUDY scalar after FYFU. That
    ''' takes the count from 25 to 29 arguments.
    ''' </summary>
    Private Function AddNewPM2M3HingeConcreteCurvatureType(ByVal Name As String, ByVal ForceUnit As eForceUnit, ByVal LengthUnit As eLengthUnit, _
                    ByVal ShapeKey As eShapeKey, ByVal StrengthLossKey As eStrengthLossKey, _
                    ByVal DeformationCapacitiesKey As eDeformationCapacitiesKey, ByVal CyclicDegradationKey As eCyclicDegradationKey, _
                    ByVal PBPC As Double, _
                    ByVal M0MB2 As Double, _
                    ByVal M0MB3 As Double, _
                    ByRef YieldParameters() As Double, _
                    ByVal Modulus As Double, ByVal Area As Double, ByVal Axis2Inertia As Double, ByVal Axis3Inertia As Double, _
                    ByRef FUStrengths() As Double, ByRef DXDeformation() As Double, _
                    ByVal FYFU As Double, ByVal DUDY As Double, ByRef DLDeformation() As Double, _
                    ByVal DRDL As Double, ByVal FRFUBending As Double, ByVal FRFUAxial As Double, _
                    ByRef EnergyFactors() As Double, _
                    ByRef DeformationsEnergyFactorsAxis2() As Double, ByRef DeformationsEnergyFactorsAxis3() As Double, _
                    ByRef DeformationCapacities() As Double, ByVal DeformationCapacityAxis2Axis3Ratio As Double, _
                    ByRef OutInelasticComponentIndex As Integer) As Integer Implements cInelasticComponents.AddNewPM2M3HingeConcreteCurvatureType
        ' Modulus, Area, Axis2Inertia and Axis3Inertia are four Doubles in a row, at positions
        ' twelve to fifteen, so an ordering slip here would not be caught by the compiler.
        Return ObjInner.AddNewPM2M3HingeConcreteCurvatureType(Name, ForceUnit, LengthUnit, ShapeKey, StrengthLossKey, DeformationCapacitiesKey, CyclicDegradationKey, PBPC, _
                                                              M0MB2, M0MB3, YieldParameters, Modulus, Area, Axis2Inertia, Axis3Inertia, FUStrengths, DXDeformation, FYFU, DUDY, _
                                                              DLDeformation, DRDL, FRFUBending, FRFUAxial, EnergyFactors, DeformationsEnergyFactorsAxis2, DeformationsEnergyFactorsAxis3, _
                                                              DeformationCapacities, DeformationCapacityAxis2Axis3Ratio, OutInelasticComponentIndex)
    End Function

    ''' <summary>
    ''' Query for concrete PM2M3 curvature hinges, with ByRef outputs.
    ''' </summary>
    Private Function GetAllPM2M3HingeConcreteCurvatureTypes(ByRef NumberItems As Integer, ByRef ComponentNames() As String) As Integer _
Implements cInelasticComponents.GetAllPM2M3HingeConcreteCurvatureTypes
        ' The inner Integer result returns unchanged.
        Return ObjInner.GetAllPM2M3HingeConcreteCurvatureTypes(NumberItems, ComponentNames)
    End Function

    ''' <summary>
    ''' Steel PM2M3 rotation hinge add. LossDependonAxial follows CyclicDegradationKey, and there is
    ''' no PBPC or M0MB group. It carries two parallel groups, AtPU and AtPL, each made of a DL
    ''' array, DRDL, FRFUBending and FRFUAxial, followed by PUForce and PLForce, for 29 arguments in
    ''' total.
    ''' </summary>
    Private Function AddNewPM2M3HingesSteelRotationType(ByVal Name As String, ByVal ForceUnit As eForceUnit, ByVal LengthUnit As eLengthUnit, _
                                    ByVal ShapeKey As eShapeKey, ByVal StrengthLossKey As eStrengthLossKey, _
                                    ByVal DeformationCapacitiesKey As eDeformationCapacitiesKey, ByVal CyclicDegradationKey As eCyclicDegradationKey, ByVal LossDependonAxial As eStrenghtLossDependsOnAxialKey, _
                                    ByRef YieldParameters() As Double, _
                                    ByRef FUStrengths() As Double, _
                                    ByRef DUDeformation() As Double, ByRef DXDeformation() As Double, _
                                    ByVal FYFU As Double, _
                                    ByRef DLDeformationAtPU() As Double, _
                                    ByVal DRDLAtPU As Double, ByVal FRFUBendingAtPU As Double, ByVal FRFUAxialAtPU As Double, _
                                    ByRef DLDeformationAtPL() As Double, _
                                    ByVal DRDLAtPL As Double, ByVal FRFUBendingAtPL As Double, ByVal FRFUAxialAtPL As Double, _
                                    ByVal PUForce As Double, ByVal PLForce As Double, _
                                    ByRef EnergyFactors() As Double, _
                                    ByRef DeformationsEnergyFactorsAxis2() As Double, _
                                    ByRef DeformationsEnergyFactorsAxis3() As Double, _
                                    ByRef DeformationCapacities() As Double, ByVal DeformationCapacityAxis2Axis3Ratio As Double, _
                                    ByRef OutInelasticComponentIndex As Integer) As Integer Implements cInelasticComponents.AddNewPM2M3HingesSteelRotationType
        ' The AtPU group (positions 14 to 17) is passed before the AtPL group (18 to 21). The two
        ' groups have identical types, so swapping them would still compile.
        Return ObjInner.AddNewPM2M3HingesSteelRotationType(Name, ForceUnit, LengthUnit, ShapeKey, StrengthLossKey, DeformationCapacitiesKey, CyclicDegradationKey, LossDependonAxial, _
                                YieldParameters, FUStrengths, DUDeformation, DXDeformation, FYFU, DLDeformationAtPU, DRDLAtPU, FRFUBendingAtPU, FRFUAxialAtPU, _
                                DLDeformationAtPL, DRDLAtPL, FRFUBendingAtPL, FRFUAxialAtPL, PUForce, PLForce, EnergyFactors, DeformationsEnergyFactorsAxis2, _
                                DeformationsEnergyFactorsAxis3, DeformationCapacities, DeformationCapacityAxis2Axis3Ratio, _
                                OutInelasticComponentIndex)
    End Function

    ''' <summary>
    ''' Query for steel PM2M3 rotation hinges, filled through ByRef.
    ''' </summary>
    Private Function GetAllPM2M3HingesSteelRotationTypes(ByRef NumberItems As Integer, ByRef ComponentNames() As String) As Integer _
Implements cInelasticComponents.GetAllPM2M3HingesSteelRotationTypes
        ' A straight pass-through.
        Return ObjInner.GetAllPM2M3HingesSteelRotationTypes(NumberItems, ComponentNames)
    End Function

    ''' <summary>
    ''' Steel PM2M3 curvature add. Compared with the steel rotation add, it drops DUDeformation,
    ''' adds Modulus, Area, Axis2Inertia and Axis3Inertia after YieldParameters, and adds DUDY after
    ''' FYFU, giving 33 arguments. This is the longest list in the class.
    ''' </summary>
    Private Function AddNewPM2M3HingesSteelCurvatureType(ByVal Name As String, ByVal ForceUnit As eForceUnit, ByVal LengthUnit As eLengthUnit, _
               ByVal ShapeKey As eShapeKey, ByVal StrengthLossKey As eStrengthLossKey, _
                                   ByVal DeformationCapacitiesKey As eDeformationCapacitiesKey, ByVal CyclicDegradationKey As eCyclicDegradationKey, ByVal LossDependonAxial As eStrenghtLossDependsOnAxialKey, _
                                   ByRef YieldParameters() As Double, _
                                   ByVal Modulus As Double, ByVal Area As Double, ByVal Axis2Inertia As Double, ByVal Axis3Inertia As Double, _
                                   ByRef FUStrengths() As Double, ByRef DXDeformation() As Double, _
                                   ByVal FYFU As Double, ByVal DUDY As Double, _
                                   ByRef DLDeformationAtPU() As Double, _
                                   ByVal DRDLAtPU As Double, ByVal FRFUBendingAtPU As Double, ByVal FRFUAxialAtPU As Double, _
                                   ByRef DLDeformationAtPL() As Double, _
                                   ByVal DRDLAtPL As Double, ByVal FRFUBendingAtPL As Double, ByVal FRFUAxialAtPL As Double, _
                                   ByVal PUForce As Double, ByVal PLForce As Double, _
                                   ByRef EnergyFactors() As Double, _
                                   ByRef DeformationsEnergyFactorsAxis2() As Double, _
                                   ByRef DeformationsEnergyFactorsAxis3() As Double, _
                                   ByRef DeformationCapacities() As Double, ByVal DeformationCapacityAxis2Axis3Ratio As Double, _
                                   ByRef OutInelasticComponentIndex As Integer) As Integer Implements cInelasticComponents.AddNewPM2M3HingesSteelCurvatureType
        ' The PU and PL groups now sit at positions 18 to 21 and 22 to 25. PUForce and PLForce
        ' follow them at 26 and 27.
        Return ObjInner.AddNewPM2M3HingesSteelCurvatureType(Name, ForceUnit, LengthUnit, ShapeKey, StrengthLossKey, DeformationCapacitiesKey, CyclicDegradationKey, LossDependonAxial, _
                        YieldParameters, Modulus, Area, Axis2Inertia, Axis3Inertia, FUStrengths, DXDeformation, FYFU, DUDY, _
                        DLDeformationAtPU, DRDLAtPU, FRFUBendingAtPU, FRFUAxialAtPU, DLDeformationAtPL, DRDLAtPL, FRFUBendingAtPL, FRFUAxialAtPL, _
                        PUForce, PLForce, EnergyFactors, DeformationsEnergyFactorsAxis2, DeformationsEnergyFactorsAxis3, DeformationCapacities, DeformationCapacityAxis2Axis3Ratio, _
                                        OutInelasticComponentIndex)
    End Function

    ''' <summary>
    ''' Query for steel PM2M3 curvature hinges, passed through ByRef.
    ''' </summary>
    Private Function GetAllPM2M3HingesSteelCurvatureTypes(ByRef NumberItems As Integer, ByRef ComponentNames() As String) As Integer _
Implements cInelasticComponents.GetAllPM2M3HingesSteelCurvatureTypes
        ' Returns the inner result as is.
        Return ObjInner.GetAllPM2M3HingesSteelCurvatureTypes(NumberItems, ComponentNames)
    End Function

    ''' <summary>
    ''' FEMA steel hinge add. It follows the steel curvature layout but replaces the four section
    ''' scalars with the Areas, Inertias and Moduli arrays, for 32 arguments. Here the arrays come
    ''' before YieldParameters, whereas the scalars in the curvature add come after it.
    ''' </summary>
    Private Function AddNewFEMAHingeSteelType(ByVal Name As String, ByVal ForceUnit As eForceUnit, ByVal LengthUnit As eLengthUnit, _
                    ByVal ShapeKey As eShapeKey, ByVal StrengthLossKey As eStrengthLossKey, _
                    ByVal DeformationCapacitiesKey As eDeformationCapacitiesKey, ByVal CyclicDegradationKey As eCyclicDegradationKey, ByVal LossDependonAxial As eStrenghtLossDependsOnAxialKey, _
                    ByRef Areas() As Double, ByRef Inertias() As Double, ByRef Moduli() As Double, _
                    ByRef YieldParameters() As Double, _
                    ByRef FUStrengths() As Double, ByRef DXDeformation() As Double, _
                    ByVal FYFU As Double, ByVal DUDY As Double, _
                    ByRef DLDeformationAtPU() As Double, _
                    ByVal DRDLAtPU As Double, ByVal FRFUBendingAtPU As Double, ByVal FRFUAxialAtPU As Double, _
                    ByRef DLDeformationAtPL() As Double, _
                    ByVal DRDLAtPL As Double, ByVal FRFUBendingAtPL As Double, ByVal FRFUAxialAtPL As Double, _
                    ByVal PUForce As Double, ByVal PLForce As Double, _
                    ByRef EnergyFactors() As Double, _
                    ByRef DeformationsEnergyFactorsAxis2() As Double, _
                    ByRef DeformationsEnergyFactorsAxis3() As Double, _
                    ByRef DeformationCapacities() As Double, ByVal DeformationCapacityAxis2Axis3Ratio As Double, _
                    ByRef OutInelasticComponentIndex As Integer) As Integer Implements cInelasticComponents.AddNewFEMAHingeSteelType
        ' After the three section arrays at positions nine to eleven, the order matches the steel
        ' curvature forwarder, from YieldParameters through to the index.
        Return ObjInner.AddNewFEMAHingeSteelType(Name, ForceUnit, LengthUnit, ShapeKey, StrengthLossKey, DeformationCapacitiesKey, CyclicDegradationKey, LossDependonAxial, _
     Areas, Inertias, Moduli, YieldParameters, FUStrengths, DXDeformation, FYFU, DUDY, DLDeformationAtPU, DRDLAtPU, FRFUBendingAtPU, FRFUAxialAtPU, _
     DLDeformationAtPL, DRDLAtPL, FRFUBendingAtPL, FRFUAxialAtPL, PUForce, PLForce, EnergyFactors, DeformationsEnergyFactorsAxis2, DeformationsEnergyFactorsAxis3, _
                                        DeformationCapacities, DeformationCapacityAxis2Axis3Ratio, OutInelasticComponentIndex)
    End Function

    ''' <summary>
    ''' Query under the FEMAColumnSteel name, filling the ByRef count and array from the inner
    ''' method of the same name.
    ''' </summary>
    Private Function GetAllFEMAColumnSteelTypes(ByRef NumberItems As Integer, ByRef ComponentNames() As String) As Integer _
Implements cInelasticComponents.GetAllFEMAColumnSteelTypes
        ' Forwards without any mapping between this name and the add method above it.
        Return ObjInner.GetAllFEMAColumnSteelTypes(NumberItems, ComponentNames)
    End Function

    ''' <summary>
    ''' FEMA concrete column add, named without "New". It is the concrete PM2M3 rotation list with
    ''' Areas, Inertias and Moduli inserted right after YieldParameters, for 28 arguments. Note that
    ''' these arrays sit after YieldParameters here but before it in the FEMA steel hinge add.
    ''' </summary>
    Private Function AddFEMAColumnConcreteType(ByVal Name As String, ByVal ForceUnit As eForceUnit, ByVal LengthUnit As eLengthUnit, _
                    ByVal ShapeKey As eShapeKey, ByVal StrengthLossKey As eStrengthLossKey, _
                    ByVal DeformationCapacitiesKey As eDeformationCapacitiesKey, ByVal CyclicDegradationKey As eCyclicDegradationKey, _
                                    ByVal PBPC As Double, _
                                    ByVal M0MB2 As Double, _
                                    ByVal M0MB3 As Double, _
                                    ByRef YieldParameters() As Double, _
                                    ByRef Areas() As Double, ByRef Inertias() As Double, ByRef Moduli() As Double, _
                                    ByRef FUStrengths() As Double, _
                                    ByRef DUDeformation() As Double, ByRef DXDeformation() As Double, _
                                    ByVal FYFU As Double, _
                                    ByRef DLDeformation() As Double, _
                                    ByVal DRDL As Double, ByVal FRFUBending As Double, ByVal FRFUAxial As Double, _
                                    ByRef EnergyFactors() As Double, _
                                    ByRef DeformationsEnergyFactorsAxis2() As Double, ByRef DeformationsEnergyFactorsAxis3() As Double, _
                                    ByRef DeformationCapacities() As Double, ByVal DeformationCapacityAxis2Axis3Ratio As Double, _
                                    ByRef OutInelasticComponentIndex As Integer) As Integer Implements cInelasticComponents.AddFEMAColumnConcreteType
        ' The three section arrays are at positions twelve to fourteen, between YieldParameters
        ' and FUStrengths.
        Return ObjInner.AddFEMAColumnConcreteType(Name, ForceUnit, LengthUnit, ShapeKey, StrengthLossKey, DeformationCapacitiesKey, CyclicDegradationKey, PBPC, _
     M0MB2, M0MB3, YieldParameters, Areas, Inertias, Moduli, FUStrengths, DUDeformation, DXDeformation, FYFU, DLDeformation, DRDL, FRFUBending, FRFUAxial, _
     EnergyFactors, DeformationsEnergyFactorsAxis2, DeformationsEnergyFactorsAxis3, DeformationCapacities, DeformationCapacityAxis2Axis3Ratio, OutInelasticComponentIndex)
    End Function

    ''' <summary>
    ''' Query for FEMA concrete column types, with both outputs ByRef.
    ''' </summary>
    Private Function GetAllFEMAColumnConcreteTypes(ByRef NumberItems As Integer, ByRef ComponentNames() As String) As Integer _
Implements cInelasticComponents.GetAllFEMAColumnConcreteTypes
        ' Like the other queries, it hands the inner Integer and the ByRef outputs straight back
        ' to the caller.
        Return ObjInner.GetAllFEMAColumnConcreteTypes(NumberItems, ComponentNames)
    End Function

#End Region

End Class
