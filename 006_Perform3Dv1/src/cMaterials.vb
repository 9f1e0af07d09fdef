' Declares the material calls. Each Add method takes a name, force and length units and the
' material's data, returns an Integer status, and passes the new index out through
' OutMaterialIndex. Each Add is paired with a Get that fills a count and a name array, with
' DispIds alternating between add (odd) and get (even).
Imports System.Runtime.InteropServices

''' <summary>Interface for materials</summary>
<Guid("DDB0A1D1-A702-4A9F-9694-F0C20CDFA7FF")>
Public Interface cMaterials

    ''' <summary>
    ''' Positive and negative branches are given separately for forces, deformations, FRFU values,
    ''' energy factors and their deformations. Among the keys, Yes is 0 for Symmetry,
    ''' StrengthLossKey, StrainCapacitiesKey and TensionStrength, but Yes is 11 for TotalFailureKey.
    ''' </summary>
    <DispId(1)>
    Function AddNewInelasticMaterial(ByVal Name As String, ByVal MaterialType As eInelasticMaterialType, ByVal ForceUnit As eForceUnit, ByVal LengthUnit As eLengthUnit, ByVal ShapeKey As eShapeKey,
                                     ByVal Symmetry As eSymmetryKey, ByVal StrengthLossKey As eStrengthLossKey, ByVal StrainCapacitiesKey As eDeformationCapacitiesKey, ByVal CyclicDegradationKey As eCyclicDegradationKey,
                                     ByVal TotalFailureKey As eFailKey, ByVal TensionStrength As eTensionStrengthKey, ByVal ModulusElasticity As Double,
                                     ByRef ForceArrayPos() As Double, ByRef ForceArrayNeg() As Double, ByRef DeformationArrayPos() As Double, ByRef DeformationArrayNeg() As Double,
                                     ByVal FRFUPos As Double, ByVal FRFUNeg As Double, ByRef EnergyFactorsPos() As Double, ByRef EnergyFactorsNeg() As Double,
                                     ByRef DeformationsEnergyFactorsPos() As Double, ByRef DeformationsEnergyFactorsNeg() As Double,
                                     ByRef DeformationCapacitiesTension() As Double, ByRef DeformationCapacitiesCompression() As Double,
                                     ByVal StrengthLossInteractionFactor As Double, ByVal UnloadStiffnessFactor As Double, ByRef OutMaterialIndex As Integer) As Integer

    ''' <summary>
    ''' This is the only getter here filtered by a type. Its eInelasticMaterialType values are not
    ''' in listing order: steel is 0, 7 and 8, concrete is 1, and the wall materials are 2 and 3.
    ''' </summary>
    <DispId(2)>
    Function GetAllMaterialNames(ByRef NumberItems As Integer, ByRef MaterialNames() As String, ByVal MaterialType As eInelasticMaterialType) As Integer

    <DispId(3)>
    Function AddElasticMaterialForFiberSection(ByVal Name As String, ByVal ForceUnit As eForceUnit, ByVal LengthUnit As eLengthUnit, ByVal Symmetry As eSymmetryKey, ByVal StressCapacities As eStressCapacitiesKey,
                                               ByVal Modulus As Double, ByVal PositiveStress As Double, ByVal NegativeStress As Double, ByVal NumberStressCapacities As Integer,
                                               ByRef PositiveStressCapacities() As Double, ByRef NegativeStressCapacities() As Double, ByRef OutMaterialIndex As Integer) As Integer

    <DispId(4)>
    Function GetAllElasticMaterialForFiberSection(ByRef NumberItems As Integer, ByRef MaterialNames() As String) As Integer

    ''' <summary>
    ''' ShearDependsOnAxial uses eShearDependsOnAxialKey, where Yes = 1 and No = 0, the reverse of
    ''' the Yes = 0 keys used elsewhere. NumberStressCapacities accompanies the CapacityFactors
    ''' array.
    ''' </summary>
    <DispId(5)>
    Function AddElasticShearMaterialForWall(ByVal Name As String, ByVal ForceUnit As eForceUnit, ByVal LengthUnit As eLengthUnit, ByVal StressCapacities As eStressCapacitiesKey, ByVal ShearDependsOnAxial As eShearDependsOnAxialKey,
                                            ByVal ShearModulus As Double, ByVal V0 As Double, ByVal VC As Double, ByVal VT As Double, ByVal PC As Double, ByVal PT As Double,
                                            ByVal NumberStressCapacities As Integer, ByRef CapacityFactors() As Double, ByRef OutMaterialIndex As Integer) As Integer

    <DispId(6)>
    Function GetAllElasticShearMaterialForWall(ByRef NumberItems As Integer, ByRef MaterialNames() As String) As Integer

    ''' <summary>
    ''' MaterialType is Isotropic = 0 or Orthotropic = 1. The signature requires ModulusAxis2,
    ''' ModulusAxis3, PoissionRatioV23 and ShearModulus whichever type is chosen.
    ''' </summary>
    <DispId(7)>
    Function AddElasticMaterialForShellorSlab(ByVal Name As String, ByVal ForceUnit As eForceUnit, ByVal LengthUnit As eLengthUnit, ByVal MaterialType As eElasticMaterialType,
                                              ByVal Modulus As Double, ByVal PoissionRatio As Double, ByVal ModulusAxis2 As Double, ByVal ModulusAxis3 As Double,
                                              ByVal PoissionRatioV23 As Double, ByVal ShearModulus As Double, ByRef OutMaterialIndex As Integer) As Integer

    <DispId(8)>
    Function GetAllElasticMaterialForShellorSlab(ByRef NumberItems As Integer, ByRef MaterialNames() As String) As Integer

End Interface
