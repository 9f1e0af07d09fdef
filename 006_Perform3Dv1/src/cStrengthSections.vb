' Declares strength-section calls in two matched runs. DispIds 1 to 6 add moment, axial, shear,
' concrete PM2M3, steel PM2M3 and V2V3 shear sections, and DispIds 7 to 12 list the names of those
' same kinds in the same order. Each add takes a name, force and length units and data arrays,
' returns an Integer status, and passes the new index out through OutStrengthSectionIndex.
Imports System.Runtime.InteropServices

''' <summary>Interface for strength sections</summary>
<Guid("52C1E6BF-E40B-4AEA-9602-6E8314F829E1")>
Public Interface cStrengthSections

    ''' <summary>
    ''' This is the only add here with a Symmetry key (Yes = 0, No = 1). Apart from that key, the
    ''' axial form that follows has the same signature.
    ''' </summary>
    <DispId(1)>
    Function AddNewMomentStrengthSection(ByVal Name As String, ByVal ForceUnit As eForceUnit, ByVal LengthUnit As eLengthUnit, ByVal Symmetry As eSymmetryKey,
                                         ByRef Strengths() As Double, ByRef CapacityFactorsPositive() As Double, ByRef CapacityFactorsNegative() As Double, ByRef OutStrengthSectionIndex As Integer) As Integer

    <DispId(2)>
    Function AddNewAxialStrengthSection(ByVal Name As String, ByVal ForceUnit As eForceUnit, ByVal LengthUnit As eLengthUnit,
                                        ByRef Strengths() As Double, ByRef CapacityFactorsPositive() As Double, ByRef CapacityFactorsNegative() As Double, ByRef OutStrengthSectionIndex As Integer) As Integer

    ''' <summary>
    ''' ShearDependsKey has Yes = 1 and No = 0, and AxialCapacities is passed next to
    ''' ShearCapacities.
    ''' </summary>
    <DispId(3)>
    Function AddNewShearStrengthSection(ByVal Name As String, ByVal ForceUnit As eForceUnit, ByVal LengthUnit As eLengthUnit, ByVal ShearDependsKey As eShearDependsOnAxialKey,
                                        ByRef ShearCapacities() As Double, ByRef AxialCapacities() As Double, ByRef CapacityFactors() As Double, ByRef OutStrengthSectionIndex As Integer) As Integer

    ''' <summary>
    ''' This call differs from the steel form by the PBPC, M0MB2 and M0MB3 Doubles placed between
    ''' BasicStrengths and YieldParameters.
    ''' </summary>
    <DispId(4)>
    Function AddNewPM2M3StrengthSectionConcrete(ByVal Name As String, ByVal ForceUnit As eForceUnit, ByVal LengthUnit As eLengthUnit, ByRef BasicStrengths() As Double,
                                                ByVal PBPC As Double, ByVal M0MB2 As Double, ByVal M0MB3 As Double,
                                                ByRef YieldParameters() As Double, ByRef CapacityFactors() As Double, ByRef OutStrengthSectionIndex As Integer) As Integer

    <DispId(5)>
    Function AddNewPM2M3StrengthSectionSteel(ByVal Name As String, ByVal ForceUnit As eForceUnit, ByVal LengthUnit As eLengthUnit, ByRef BasicStrengths() As Double,
                                             ByRef YieldParameters() As Double, ByRef CapacityFactors() As Double, ByRef OutStrengthSectionIndex As Integer) As Integer

    ''' <summary>
    ''' The call carries separate V2 and V3 capacity arrays plus the single Double V2V3Ineraction
    ''' before CapacityFactors.
    ''' </summary>
    <DispId(6)>
    Function AddNewV2V3ShearStrengthSection(ByVal Name As String, ByVal ForceUnit As eForceUnit, ByVal LengthUnit As eLengthUnit, ByVal ShearDependsKey As eShearDependsOnAxialKey,
                                            ByRef ShearCapacitiesV2() As Double, ByRef ShearCapacitiesV3() As Double, ByRef AxialCapacities() As Double,
                                            ByVal V2V3Ineraction As Double, ByRef CapacityFactors() As Double, ByRef OutStrengthSectionIndex As Integer) As Integer

    <DispId(7)>
    Function GetMomentStrengthSection(ByRef NumberItems As Integer, ByRef StrengthSectionNames() As String) As Integer

    <DispId(8)>
    Function GetAxialStrengthSection(ByRef NumberItems As Integer, ByRef StrengthSectionNames() As String) As Integer

    <DispId(9)>
    Function GetShearStrengthSection(ByRef NumberItems As Integer, ByRef StrengthSectionNames() As String) As Integer

    <DispId(10)>
    Function GetPM2M3ConcreteStrengthSection(ByRef NumberItems As Integer, ByRef StrengthSectionNames() As String) As Integer

    <DispId(11)>
    Function GetPM2M3SteelStrengthSection(ByRef NumberItems As Integer, ByRef StrengthSectionNames() As String) As Integer

    <DispId(12)>
    Function GetV2V3ShearStrengthSection(ByRef NumberItems As Integer, ByRef StrengthSectionNames() As String) As Integer

End Interface
