''' <summary>
''' Forwards material definition and lookup calls on the cMaterials interface to the inner object,
''' keeping the argument order and returning the inner result unchanged. Nothing is validated or
''' converted here. The Add methods take units, option keys and numeric properties and report the
''' new material's index through the ByRef OutMaterialIndex. The GetAll methods fill a ByRef count
''' and name array. Many arguments are positional Doubles or Double arrays of the same type, such as
''' FRFUPos and FRFUNeg, so a swapped pair still compiles and is passed on silently. Any signature
''' change must therefore keep the inner call's order in step.
''' </summary>
Friend Class wMaterials
    Inherits cWrapper(Of cMaterials)
    Implements cMaterials

    Friend Sub New(ByVal objInner As Object, ByVal version As Double)
        MyBase.New(objInner, version)
    End Sub

    Public Function AddNewInelasticMaterial(Name As String, MaterialType As eInelasticMaterialType, ForceUnit As eForceUnit, LengthUnit As eLengthUnit, ShapeKey As eShapeKey, Symmetry As eSymmetryKey, StrengthLossKey As eStrengthLossKey, StrainCapacitiesKey As eDeformationCapacitiesKey, CyclicDegradationKey As eCyclicDegradationKey, TotalFailureKey As eFailKey, TensionStrength As eTensionStrengthKey, ModulusElasticity As Double, ByRef ForceArrayPos() As Double, ByRef ForceArrayNeg() As Double, ByRef DeformationArrayPos() As Double, ByRef DeformationArrayNeg() As Double, FRFUPos As Double, FRFUNeg As Double, ByRef EnergyFactorsPos() As Double, ByRef EnergyFactorsNeg() As Double, ByRef DeformationsEnergyFactorsPos() As Double, ByRef DeformationsEnergyFactorsNeg() As Double, ByRef DeformationCapacitiesTension() As Double, ByRef DeformationCapacitiesCompression() As Double, StrengthLossInteractionFactor As Double, UnloadStiffnessFactor As Double, ByRef OutMaterialIndex As Integer) As Integer Implements cMaterials.AddNewInelasticMaterial
        Return ObjInner.AddNewInelasticMaterial(Name, MaterialType, ForceUnit, LengthUnit, ShapeKey, Symmetry, StrengthLossKey, StrainCapacitiesKey, CyclicDegradationKey, TotalFailureKey, TensionStrength, ModulusElasticity, ForceArrayPos, ForceArrayNeg, DeformationArrayPos, DeformationArrayNeg, FRFUPos, FRFUNeg, EnergyFactorsPos, EnergyFactorsNeg, DeformationsEnergyFactorsPos, DeformationsEnergyFactorsNeg, DeformationCapacitiesTension, DeformationCapacitiesCompression, StrengthLossInteractionFactor, UnloadStiffnessFactor, OutMaterialIndex)
    End Function
    Public Function GetAllMaterialNames(ByRef NumberItems As Integer, ByRef MaterialNames() As String, MaterialType As eInelasticMaterialType) As Integer Implements cMaterials.GetAllMaterialNames
        Return ObjInner.GetAllMaterialNames(NumberItems, MaterialNames, MaterialType)
    End Function
    Public Function AddElasticMaterialForFiberSection(Name As String, ForceUnit As eForceUnit, LengthUnit As eLengthUnit, Symmetry As eSymmetryKey, StressCapacities As eStressCapacitiesKey, Modulus As Double, PositiveStress As Double, NegativeStress As Double, NumberStressCapacities As Integer, ByRef PositiveStressCapacities() As Double, ByRef NegativeStressCapacities() As Double, ByRef OutMaterialIndex As Integer) As Integer Implements cMaterials.AddElasticMaterialForFiberSection
        Return ObjInner.AddElasticMaterialForFiberSection(Name, ForceUnit, LengthUnit, Symmetry, StressCapacities, Modulus, PositiveStress, NegativeStress, NumberStressCapacities, PositiveStressCapacities, NegativeStressCapacities, OutMaterialIndex)
    End Function
    Public Function AddElasticShearMaterialForWall(Name As String, ForceUnit As eForceUnit, LengthUnit As eLengthUnit, StressCapacities As eStressCapacitiesKey, ShearDependsOnAxial As eShearDependsOnAxialKey, ShearModulus As Double, V0 As Double, VC As Double, VT As Double, PC As Double, PT As Double, NumberStressCapacities As Integer, ByRef CapacityFactors() As Double, ByRef OutMaterialIndex As Integer) As Integer Implements cMaterials.AddElasticShearMaterialForWall
        Return ObjInner.AddElasticShearMaterialForWall(Name, ForceUnit, LengthUnit, StressCapacities, ShearDependsOnAxial, ShearModulus, V0, VC, VT, PC, PT, NumberStressCapacities, CapacityFactors, OutMaterialIndex)
    End Function
    Public Function AddElasticMaterialForShellorSlab(Name As String, ForceUnit As eForceUnit, LengthUnit As eLengthUnit, MaterialType As eElasticMaterialType, Modulus As Double, PoissionRatio As Double, ModulusAxis2 As Double, ModulusAxis3 As Double, PoissionRatioV23 As Double, ShearModulus As Double, ByRef OutMaterialIndex As Integer) As Integer Implements cMaterials.AddElasticMaterialForShellorSlab
        Return ObjInner.AddElasticMaterialForShellorSlab(Name, ForceUnit, LengthUnit, MaterialType, Modulus, PoissionRatio, ModulusAxis2, ModulusAxis3, PoissionRatioV23, ShearModulus, OutMaterialIndex)
    End Function
    Public Function GetAllElasticMaterialForFiberSection(ByRef NumberItems As Integer, ByRef MaterialNames() As String) As Integer Implements cMaterials.GetAllElasticMaterialForFiberSection
        Return ObjInner.GetAllElasticMaterialForFiberSection(NumberItems, MaterialNames)
    End Function
    Public Function GetAllElasticShearMaterialForWall(ByRef NumberItems As Integer, ByRef MaterialNames() As String) As Integer Implements cMaterials.GetAllElasticShearMaterialForWall
        Return ObjInner.GetAllElasticShearMaterialForWall(NumberItems, MaterialNames)
    End Function
    Public Function GetAllElasticMaterialForShellorSlab(ByRef NumberItems As Integer, ByRef MaterialNames() As String) As Integer Implements cMaterials.GetAllElasticMaterialForShellorSlab
        Return ObjInner.GetAllElasticMaterialForShellorSlab(NumberItems, MaterialNames)
    End Function

End Class
