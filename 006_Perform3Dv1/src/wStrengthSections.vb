''' <summary>
''' Creates and lists strength sections by passing every call unchanged to the ObjInner object held
''' by the cWrapper base, and returns the inner call's integer result untouched. The Add methods
''' each take a name, force and length units, and section-specific arrays and scalars. The new
''' section's index comes back through OutStrengthSectionIndex. Each Get method pairs with one Add
''' kind and returns that kind's count and names. No state is kept here and no call order is
''' enforced, so any checking or unit handling happens in the inner object. Every array is ByRef, so
''' the inner object may fill or replace it.
''' </summary>
Friend Class wStrengthSections
    Inherits cWrapper (Of cStrengthSections)
    Implements cStrengthSections

#Region "Index"
    '1. Moment Strength Section
    '2. Axial Strength Section
    '3. P-M2-M3 concrete Strength Section
    '4. P-M2-M3 steel Strength Section
#End Region
#Region "Moment Strength Section"
    ''' <summary>
    ''' Differs from the axial variant only by the Symmetry key. The positive and negative capacity
    ''' factor arrays are forwarded in that order, so swapping them at a call site changes meaning
    ''' silently.
    ''' </summary>
    Public Function AddNewMomentStrengthSection(Name As String, ForceUnit As eForceUnit, LengthUnit As eLengthUnit, Symmetry As eSymmetryKey, ByRef Strengths() As Double, ByRef CapacityFactorsPositive() As Double, ByRef CapacityFactorsNegative() As Double, ByRef OutStrengthSectionIndex As Integer) As Integer Implements cStrengthSections.AddNewMomentStrengthSection
        Return ObjInner.AddNewMomentStrengthSection(Name, ForceUnit, LengthUnit, Symmetry, Strengths, CapacityFactorsPositive, CapacityFactorsNegative, OutStrengthSectionIndex)
    End Function


#End Region

#Region "Axial Strength Section"
    ''' <summary>
    ''' Same shape as the moment variant but without a symmetry key. All three arrays are forwarded
    ''' in order, with no length check here.
    ''' </summary>
    Public Function AddNewAxialStrengthSection(Name As String, ForceUnit As eForceUnit, LengthUnit As eLengthUnit, ByRef Strengths() As Double, ByRef CapacityFactorsPositive() As Double, ByRef CapacityFactorsNegative() As Double, ByRef OutStrengthSectionIndex As Integer) As Integer Implements cStrengthSections.AddNewAxialStrengthSection
        Return ObjInner.AddNewAxialStrengthSection(Name, ForceUnit, LengthUnit, Strengths, CapacityFactorsPositive, CapacityFactorsNegative, OutStrengthSectionIndex)
    End Function
#End Region
#Region "New Shear Strength Section"
    ''' <summary>
    ''' ShearDependsKey travels with ShearCapacities and AxialCapacities. Any rule linking the key
    ''' to those arrays belongs to the inner object, since they are forwarded as they arrive.
    ''' </summary>
    Public Function AddNewShearStrengthSection(Name As String, ForceUnit As eForceUnit, LengthUnit As eLengthUnit, ShearDependsKey As eShearDependsOnAxialKey, ByRef ShearCapacities() As Double, ByRef AxialCapacities() As Double, ByRef CapacityFactors() As Double, ByRef OutStrengthSectionIndex As Integer) As Integer Implements cStrengthSections.AddNewShearStrengthSection
        Return ObjInner.AddNewShearStrengthSection(Name, ForceUnit, LengthUnit, ShearDependsKey, ShearCapacities, AxialCapacities, CapacityFactors, OutStrengthSectionIndex)
    End Function
#End Region

#Region "New P-M2-M3 section"
    ''' <summary>
    ''' PBPC, M0MB2 and M0MB3 are ByVal scalars, so they are read-only inputs. The arrays stay
    ''' ByRef.
    ''' </summary>
    Public Function AddNewPM2M3StrengthSectionConcrete(Name As String, ForceUnit As eForceUnit, LengthUnit As eLengthUnit, ByRef BasicStrengths() As Double, PBPC As Double, M0MB2 As Double, M0MB3 As Double, ByRef YieldParameters() As Double, ByRef CapacityFactors() As Double, ByRef OutStrengthSectionIndex As Integer) As Integer Implements cStrengthSections.AddNewPM2M3StrengthSectionConcrete
        Return ObjInner.AddNewPM2M3StrengthSectionConcrete(Name, ForceUnit, LengthUnit, BasicStrengths, PBPC, M0MB2, M0MB3, YieldParameters, CapacityFactors, OutStrengthSectionIndex)
    End Function


    ''' <summary>
    ''' Unlike the concrete variant, this takes no extra scalar values between BasicStrengths and
    ''' YieldParameters.
    ''' </summary>
    Public Function AddNewPM2M3StrengthSectionSteel(Name As String, ForceUnit As eForceUnit, LengthUnit As eLengthUnit, ByRef BasicStrengths() As Double, ByRef YieldParameters() As Double, ByRef CapacityFactors() As Double, ByRef OutStrengthSectionIndex As Integer) As Integer Implements cStrengthSections.AddNewPM2M3StrengthSectionSteel
        Return ObjInner.AddNewPM2M3StrengthSectionSteel(Name, ForceUnit, LengthUnit, BasicStrengths, YieldParameters, CapacityFactors, OutStrengthSectionIndex)
    End Function

#End Region
#Region "New V2V3 shear Strength Section"
    ''' <summary>
    ''' V2V3Ineraction is a single ByVal value. V2 and V3 shear capacities go in as separate arrays
    ''' beside one shared AxialCapacities array.
    ''' </summary>
    Public Function AddNewV2V3ShearStrengthSection(Name As String, ForceUnit As eForceUnit, LengthUnit As eLengthUnit, ShearDependsKey As eShearDependsOnAxialKey, ByRef ShearCapacitiesV2() As Double, ByRef ShearCapacitiesV3() As Double, ByRef AxialCapacities() As Double, V2V3Ineraction As Double, ByRef CapacityFactors() As Double, ByRef OutStrengthSectionIndex As Integer) As Integer Implements cStrengthSections.AddNewV2V3ShearStrengthSection
        Return ObjInner.AddNewV2V3ShearStrengthSection(Name, ForceUnit, LengthUnit, ShearDependsKey, ShearCapacitiesV2, ShearCapacitiesV3, AxialCapacities, V2V3Ineraction, CapacityFactors, OutStrengthSectionIndex)
    End Function
#End Region

#Region "Get Number of Strength Section"

    ''' <summary>
    ''' NumberItems and StrengthSectionNames are outputs set by the inner call. Read them only after
    ''' it returns. The five Get methods below share this pattern.
    ''' </summary>
    Public Function GetMomentStrengthSection(ByRef NumberItems As Integer, ByRef StrengthSectionNames() As String) As Integer Implements cStrengthSections.GetMomentStrengthSection
        Return ObjInner.GetMomentStrengthSection(NumberItems, StrengthSectionNames)
    End Function


    Public Function GetAxialStrengthSection(ByRef NumberItems As Integer, ByRef StrengthSectionNames() As String) As Integer Implements cStrengthSections.GetAxialStrengthSection
        Return ObjInner.GetAxialStrengthSection(NumberItems, StrengthSectionNames)
    End Function
    Public Function GetShearStrengthSection(ByRef NumberItems As Integer, ByRef StrengthSectionNames() As String) As Integer Implements cStrengthSections.GetShearStrengthSection
        Return ObjInner.GetShearStrengthSection(NumberItems, StrengthSectionNames)
    End Function

    Public Function GetPM2M3ConcreteStrengthSection(ByRef NumberItems As Integer, ByRef StrengthSectionNames() As String) As Integer Implements cStrengthSections.GetPM2M3ConcreteStrengthSection
        Return ObjInner.GetPM2M3ConcreteStrengthSection(NumberItems, StrengthSectionNames)
    End Function

    Public Function GetPM2M3SteelStrengthSection(ByRef NumberItems As Integer, ByRef StrengthSectionNames() As String) As Integer Implements cStrengthSections.GetPM2M3SteelStrengthSection
        Return ObjInner.GetPM2M3SteelStrengthSection(NumberItems, StrengthSectionNames)
    End Function

    Public Function GetV2V3ShearStrengthSection(ByRef NumberItems As Integer, ByRef StrengthSectionNames() As String) As Integer Implements cStrengthSections.GetV2V3ShearStrengthSection
        Return ObjInner.GetV2V3ShearStrengthSection(NumberItems, StrengthSectionNames)
    End Function
#End Region


    ''' <summary>
    ''' Passes objInner and version straight to the base constructor. All forwarding above relies on
    ''' the ObjInner that the base keeps.
    ''' </summary>
    Friend Sub New(ByVal objInner As Object, ByVal version As Double)
        MyBase.New(objInner, version)
    End Sub
End Class
