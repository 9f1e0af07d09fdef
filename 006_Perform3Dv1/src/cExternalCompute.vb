' Declares the COM-visible interface contracts for driving a structural model from outside the
' program. They cover reading analysis results, and adding or listing compound components,
' constraint sets, cross sections, deformation-gage data and elastic components. Each interface
' has a fixed Guid and each member a DispId, so late-bound COM clients dispatch by those numbers
' rather than by member name or position. Members hand back an Integer and pass other data through
' ByRef parameters: an index for each added item, or a count plus a string array for listings. No
' state is declared here; any shared state or required call order belongs to the implementing
' classes.
Imports System.Runtime.InteropServices

#Region "AnalysisResults"
''' <summary>
''' The Guid is the identity COM clients use to find this interface, so changing it breaks every
''' client already built against it. DispIds here run 1 through 29 without gaps or repeats. Four
''' members take at most two Integer arguments and return only an Integer; the other 25, from DispId
''' 5 on, are Read members that all share one output signature.
''' </summary>
<Guid("BD9C21DD-48E9-40D9-B8F4-272BA53B2FC1")> Public Interface cAnalysisResults
    ''' <summary>
    ''' Takes no arguments, so the returned Integer is the only thing it gives back to the caller.
    ''' </summary>
    <DispId(1)> Function InitializeAnalysisSeriesSelectionForOutput() As Integer
    ''' <summary>
    ''' Identifies the target only by AnalysisSeriesIndex. The contract states no valid range or
    ''' base for that index, so its meaning comes from the implementation.
    ''' </summary>
    <DispId(2)> Function SelectAnalysisSeriesModalCaseForOutput(ByVal AnalysisSeriesIndex As Integer) As Integer
    ''' <summary>
    ''' Differs from the modal selector by the extra AnalysesCaseNumber, so a series index plus a
    ''' case number together pick the target. The two selectors are separate dispatch entries, so a
    ''' client chooses between modal and analysis cases by which member it calls, not by a flag.
    ''' </summary>
    <DispId(3)> Function SelectAnalysisSeriesAnalysisCaseForOutput(ByVal AnalysisSeriesIndex As Integer, ByVal AnalysesCaseNumber As Integer) As Integer
    ''' <summary>
    ''' Parameterless like DispId 1 but a separate dispatch entry, so the interface exposes two
    ''' distinct initialization points rather than one.
    ''' </summary>
    <DispId(4)> Function InitializeResultReading() As Integer
    ''' <summary>
    ''' Every Read member fills NumberRows, NumberColumns and a one-dimensional String array. The
    ''' table shape travels only in the two counts, so a caller has to index Results with a layout
    ''' agreed with the implementation. For example, 3 rows by 4 columns describes twelve cells, but
    ''' this declaration fixes neither the entry count of Results nor its order. Values arrive as
    ''' strings, so numeric results must be parsed by the caller.
    ''' </summary>
    <DispId(5)> Function Read01NodalDisplacements(ByRef NumberRows As Integer, ByRef NumberColumns As Integer, ByRef Results As String()) As Integer
    <DispId(6)> Function Read02NodalVelocities(ByRef NumberRows As Integer, ByRef NumberColumns As Integer, ByRef Results As String()) As Integer
    <DispId(7)> Function Read03NodalAccelerationsAbs(ByRef NumberRows As Integer, ByRef NumberColumns As Integer, ByRef Results As String()) As Integer
    ''' <summary>
    ''' The numeric prefixes in these names are not unique: 03, 09, 10 and 12 each appear on more
    ''' than one member. Only the DispId, here 8 against 7 for the absolute variant, tells them
    ''' apart to a dispatch client.
    ''' </summary>
    <DispId(8)> Function Read03NodalAccelerationsRel(ByRef NumberRows As Integer, ByRef NumberColumns As Integer, ByRef Results As String()) As Integer
    ''' <summary>
    ''' The name prefix restarts at 01 after the nodal reads, so it does not follow the DispId
    ''' sequence, and neither number can be worked out from the other.
    ''' </summary>
    <DispId(9)> Function Read01SimpleBarResults(ByRef NumberRows As Integer, ByRef NumberColumns As Integer, ByRef Results As String()) As Integer
    <DispId(10)> Function Read02FrameComponentResults(ByRef NumberRows As Integer, ByRef NumberColumns As Integer, ByRef Results As String()) As Integer
    <DispId(11)> Function Read02FrameDeformationResults(ByRef NumberRows As Integer, ByRef NumberColumns As Integer, ByRef Results As String()) As Integer
    <DispId(12)> Function Read02FrameEndForceResults(ByRef NumberRows As Integer, ByRef NumberColumns As Integer, ByRef Results As String()) As Integer
    <DispId(13)> Function Read03PanelZoneResults(ByRef NumberRows As Integer, ByRef NumberColumns As Integer, ByRef Results As String()) As Integer
    <DispId(14)> Function Read04ShearWallResults(ByRef NumberRows As Integer, ByRef NumberColumns As Integer, ByRef Results As String()) As Integer
    <DispId(15)> Function Read05GeneralWallResults(ByRef NumberRows As Integer, ByRef NumberColumns As Integer, ByRef Results As String()) As Integer
    <DispId(16)> Function Read06SlabShellResults(ByRef NumberRows As Integer, ByRef NumberColumns As Integer, ByRef Results As String()) As Integer
    <DispId(17)> Function Read07InfillPanelResults(ByRef NumberRows As Integer, ByRef NumberColumns As Integer, ByRef Results As String()) As Integer
    <DispId(18)> Function Read08SeismicIsolatorResults(ByRef NumberRows As Integer, ByRef NumberColumns As Integer, ByRef Results As String()) As Integer
    <DispId(19)> Function Read09BRBComponentResults(ByRef NumberRows As Integer, ByRef NumberColumns As Integer, ByRef Results As String()) As Integer
    <DispId(20)> Function Read09BRBSummaryResults(ByRef NumberRows As Integer, ByRef NumberColumns As Integer, ByRef Results As String()) As Integer
    <DispId(21)> Function Read10FluidDamperComponentResults(ByRef NumberRows As Integer, ByRef NumberColumns As Integer, ByRef Results As String()) As Integer
    <DispId(22)> Function Read10FluidDamperSummaryResults(ByRef NumberRows As Integer, ByRef NumberColumns As Integer, ByRef Results As String()) As Integer
    <DispId(23)> Function Read11SupportSpringResults(ByRef NumberRows As Integer, ByRef NumberColumns As Integer, ByRef Results As String()) As Integer
    <DispId(24)> Function Read12DefGageBarResults(ByRef NumberRows As Integer, ByRef NumberColumns As Integer, ByRef Results As String()) As Integer
    <DispId(25)> Function Read12DefGageBeamResults(ByRef NumberRows As Integer, ByRef NumberColumns As Integer, ByRef Results As String()) As Integer
    <DispId(26)> Function Read12DefGageWallResults(ByRef NumberRows As Integer, ByRef NumberColumns As Integer, ByRef Results As String()) As Integer
    ''' <summary>
    ''' Uses the same rows, columns and string array shape as the element reads, so a single caller
    ''' routine can consume any Read member.
    ''' </summary>
    <DispId(27)> Function Read13AnalysisSeriesMass(ByRef NumberRows As Integer, ByRef NumberColumns As Integer, ByRef Results As String()) As Integer
    <DispId(28)> Function Read14ModalEffectiveMassFactor(ByRef NumberRows As Integer, ByRef NumberColumns As Integer, ByRef Results As String()) As Integer
    <DispId(29)> Function Read15ModalPeriods(ByRef NumberRows As Integer, ByRef NumberColumns As Integer, ByRef Results As String()) As Integer
End Interface
#End Region

#Region "Compound Components"
''' <summary>
''' Every Add member starts with Name, ForceUnit and LengthUnit and ends with ByRef
''' OutComponentIndex, with type-specific data in between. Every GetAll member returns a count plus
''' a ByRef string array of names, so the implementation can assign a new array to the caller's
''' variable. An Add gives back an index while GetAll lists only names, so the mapping between the
''' two is not exposed here.
''' </summary>
<Guid("928796ED-7CFF-44F7-97AE-74ECBB3C14EA")> Public Interface cCompoundComponents
    ''' <summary>
    ''' Refers to its two parts by the name strings VBarName and LinearBarName rather than by index.
    ''' Those strings therefore have to match whatever names the implementation looks them up
    ''' against.
    ''' </summary>
    <DispId(1)> Function AddFluidDamperCompoundComponent(ByVal Name As String, ByVal ForceUnit As eForceUnit, ByVal LengthUnit As eLengthUnit, ByVal VBarName As String, ByVal LinearBarName As String, ByRef OutComponentIndex As Integer) As Integer
    <DispId(2)> Function GetAllFluidDamperCompoundComponent(ByRef NumberItems As Integer, ByRef CompoundNames() As String) As Integer
    ''' <summary>
    ''' Like the fluid damper, refers to its parts by name, and adds two plain Doubles for the end
    ''' zones. No range or sign rule for these is stated in the contract.
    ''' </summary>
    <DispId(3)> Function AddBRBCompoundComponent(ByVal Name As String, ByVal ForceUnit As eForceUnit, ByVal LengthUnit As eLengthUnit, ByVal BRBName As String, ByVal LinearBarName As String, ByVal EndZoneMultiplier As Double, ByVal SumofEndZoneLengths As Double, ByRef OutComponentIndex As Integer) As Integer
    <DispId(4)> Function GetAllBRBCompoundComponent(ByRef NumberItems As Integer, ByRef CompoundNames() As String) As Integer
    ''' <summary>
    ''' Both the cross section and the shear material are chosen by an enum type paired with a name
    ''' string, so the type narrows the family and the name picks the item within it. The three
    ''' thickness values are separate parameters, one each for horizontal bending, shear and self
    ''' weight.
    ''' </summary>
    <DispId(5)> Function AddShearWallCompoundComponent(ByVal Name As String, ByVal ForceUnit As eForceUnit, ByVal LengthUnit As eLengthUnit, ByVal CrossSectionType As eCrossTypeSectionVerticalAxialBending,
                                           ByVal CrossSectionName As String, ByVal ShearMaterialType As eShearMaterialType, ByVal ShearMaterialName As String, ByVal WallThicknessHrBending As Double,
                                           ByVal YoungsModulusHrBending As Double, ByVal WallThicknessShear As Double, ByVal WallThicknessSelfWeight As Double, ByVal WallDensity As Double, ByRef OutComponentIndex As Integer) As Integer
    ''' <summary>
    ''' Takes separate type and name pairs for the vertical and horizontal cross sections. Both the
    ''' conventional and diagonal shear layers get a material name and a thickness. DiagLayerActive
    ''' is a Boolean passed alongside the two diagonal Doubles, so the diagonal values are supplied
    ''' even when the flag is off.
    ''' </summary>
    <DispId(6)> Function AddGeneralWallCompoundComponent(ByVal Name As String, ByVal ForceUnit As eForceUnit, ByVal LengthUnit As eLengthUnit, ByVal VerticalCrossSectionType As eGeneralWallCrossSectionType,
                                             ByVal VerticalCrossSectionName As String, ByVal HorizontalCrossSectionType As eGeneralWallCrossSectionType, ByVal HorizontalCrossSectionName As String, ByVal ConvShearMaterialName As String, ByVal ConvShearThickness As Double,
                                             ByVal DiagShearMaterialName As String, ByVal DiagShearThickness As Double, ByVal DiagLayerActive As Boolean, ByVal DownwardDiagonal As Double, ByVal UpwardDiagonal As Double, ByVal WallThicknessSelfWeight As Double, ByVal WallDensity As Double,
                                             ByRef OutComponentIndex As Integer) As Integer
    <DispId(7)> Function GetAllShearWallCompoundComponent(ByRef NumberItems As Integer, ByRef CompoundNames() As String) As Integer
    <DispId(8)> Function GetAllGeneralWallCompoundComponent(ByRef NumberItems As Integer, ByRef CompoundNames() As String) As Integer
    ''' <summary>
    ''' NumberComponents sizes four parallel arrays, so entry i of ComponentTypes, ComponentNames,
    ''' LengthTypes and LengthValues together describe one component of the member. The arrays carry
    ''' no lengths of their own in the contract, so keeping them consistent with NumberComponents is
    ''' the caller's job. ComponentTypes and LengthTypes are free strings, not enums.
    ''' </summary>
    <DispId(9)> Function AddBeamColumnCompoundComponent(ByVal Name As String, ByVal ForceUnit As eForceUnit, ByVal LengthUnit As eLengthUnit, ByVal NumberComponents As Integer, ByRef ComponentTypes() As String,
                                ByRef ComponentNames() As String, ByRef LengthTypes() As String, ByRef LengthValues() As Double, ByVal WeightPerUnitLength As Double, ByRef OutComponentIndex As Integer) As Integer
    <DispId(10)> Function GetAllBeamColumnCompoundComponent(ByRef NumberItems As Integer, ByRef CompoundNames() As String) As Integer
    ''' <summary>
    ''' Returns a count and a String array, the same element type as the LengthTypes argument of
    ''' AddBeamColumnCompoundComponent.
    ''' </summary>
    <DispId(11)> Function GetAllBeamColumnComponentLengthTypes(ByRef NumberItems As Integer, ByRef LengthTypes() As String) As Integer
    ''' <summary>
    ''' Returns a count and a String array, the same element type as the ComponentTypes argument of
    ''' AddBeamColumnCompoundComponent.
    ''' </summary>
    <DispId(12)> Function GetAllBeamColumnComponentTypes(ByRef NumberItems As Integer, ByRef ComponentTypes() As String) As Integer
End Interface
#End Region

#Region "Constraints"
''' <summary>
''' The set is named at creation and then addressed by that SetName string when nodes are added or
''' the set is deleted. The index returned on creation is not used by any other member here.
''' </summary>
<Guid("040D6191-D4E1-411E-85A2-CBB709748737")> Public Interface cConstraints
    ''' <summary>
    ''' Unlike most members, returns its result, a count, directly as the Integer rather than
    ''' through a ByRef parameter.
    ''' </summary>
    <DispId(1)> Function NumberConstraintSets() As Integer
    ''' <summary>
    ''' The parameter order differs from the Add members elsewhere: OutConstraintIndex comes before
    ''' the Constraints Boolean array instead of last, which matters to clients that pass arguments
    ''' by position.
    ''' </summary>
    <DispId(2)> Function AddNewConstraintSet(ByVal SetName As String, ByVal ConstraintType As eConstraintType, ByRef OutConstraintIndex As Integer, ByRef Constraints() As Boolean) As Integer
    ''' <summary>
    ''' No separate count is passed, so the length of NodeNumbers is the only record of how many
    ''' nodes are supplied.
    ''' </summary>
    <DispId(3)> Function AddNodesToConstraint(ByVal SetName As String, ByRef NodeNumbers() As Integer) As Integer
    <DispId(4)> Function DeleteConstraintSet(ByVal SetName As String) As Integer
End Interface
#End Region

#Region "Cross Sections"
''' <summary>
''' Holds 30 members in Add and GetAll pairs, one pair per section family. Several families share
''' identical parameter lists, such as the reinforced concrete and non-standard steel sections for
''' both beams and columns. The member called, not any argument, decides which family a section
''' joins.
''' </summary>
<Guid("D634C8D8-C1C9-4EC4-AE5B-ABDB1DAFEDD5")> Public Interface cCrossSections
    <DispId(1)> Function AddCrossSectionElasticSlaborShell(ByVal Name As String, ByVal ForceUnit As eForceUnit, ByVal LengthUnit As eLengthUnit, ByVal MembraneThickness As Double, ByVal BendingThickness As Double, ByVal MembraneMatName As String, ByVal BendingMatName As String, ByVal WeightThickness As Double, ByVal WeightDensity As Double, ByRef OutCrossSectionIndex As Integer) As Integer
    <DispId(2)> Function GetAllElasticSlaborShell(ByRef NumberItems As Integer, ByRef CrossSectionNames() As String) As Integer
    ''' <summary>
    ''' Dimensions, Areas, Inertias and Moduli are passed without counts, so their lengths and the
    ''' meaning of each position are fixed by the implementation rather than the contract.
    ''' </summary>
    <DispId(3)> Function AddBeamReinforcedConcreteSection(ByVal Name As String, ByVal ForceUnit As eForceUnit, ByVal LengthUnit As eLengthUnit, ByRef Dimensions() As Double, ByRef Areas() As Double, ByRef Inertias() As Double, ByRef Moduli() As Double, ByRef OutCrossSectionIndex As Integer) As Integer
    <DispId(4)> Function GetAllBeamReinforcedConcreteSections(ByRef NumberItems As Integer, ByRef CrossSectionNames() As String) As Integer
    <DispId(5)> Function AddBeamNonStandardSteelSection(ByVal Name As String, ByVal ForceUnit As eForceUnit, ByVal LengthUnit As eLengthUnit, ByRef Dimensions() As Double, ByRef Areas() As Double, ByRef Inertias() As Double, ByRef Moduli() As Double, ByRef OutCrossSectionIndex As Integer) As Integer
    <DispId(6)> Function GetAllBeamNonStandardSteelSection(ByRef NumberItems As Integer, ByRef CrossSectionNames() As String) As Integer
    ''' <summary>
    ''' Identifies the section by a FileName plus a SectionName within it, instead of passing
    ''' numeric properties.
    ''' </summary>
    <DispId(7)> Function AddBeamStandardSteelSection(ByVal Name As String, ByVal ForceUnit As eForceUnit, ByVal LengthUnit As eLengthUnit, ByVal FileName As String, ByVal SectionName As String, ByRef OutCrossSectionIndex As Integer) As Integer
    <DispId(8)> Function GetAllBeamStandardSteelSection(ByRef NumberItems As Integer, ByRef CrossSectionNames() As String) As Integer
    ''' <summary>
    ''' The beam fiber section takes one FiberCoordinates array plus an out-of-plane inertia and
    ''' modulus. Its NumberFibers counts the Areas, FiberCoordinates and Materials entries, which
    ''' line up by position.
    ''' </summary>
    <DispId(9)> Function AddBeamInelasticFiberSection(ByVal Name As String, ByVal ForceUnit As eForceUnit, ByVal LengthUnit As eLengthUnit, ByVal NumberFibers As Integer, ByRef Areas() As Double, ByRef FiberCoordinates() As Double, ByRef Materials() As String, ByVal InertiaOutOfPlane As Double, ByVal ModulusOutOfPlane As Double, ByVal TorsionInertia As Double, ByVal TorsionShearModulus As Double, ByVal ShearArea2 As Double, ByVal ShearArea3 As Double, ByVal ShearModulus As Double, ByVal Width As Double, ByVal Depth As Double, ByRef OutCrossSectionIndex As Integer) As Integer
    <DispId(10)> Function GetAllBeamInelasticFiberSection(ByRef NumberItems As Integer, ByRef CrossSectionNames() As String) As Integer
    <DispId(11)> Function AddColumnReinforcedConcreteSection(ByVal Name As String, ByVal ForceUnit As eForceUnit, ByVal LengthUnit As eLengthUnit, ByRef Dimensions() As Double, ByRef Areas() As Double, ByRef Inertias() As Double, ByRef Moduli() As Double, ByRef OutCrossSectionIndex As Integer) As Integer
    <DispId(12)> Function GetAllColumnReinforcedConcreteSections(ByRef NumberItems As Integer, ByRef CrossSectionNames() As String) As Integer
    <DispId(13)> Function AddColumnNonStandardSteelSection(ByVal Name As String, ByVal ForceUnit As eForceUnit, ByVal LengthUnit As eLengthUnit, ByRef Dimensions() As Double, ByRef Areas() As Double, ByRef Inertias() As Double, ByRef Moduli() As Double, ByRef OutCrossSectionIndex As Integer) As Integer
    <DispId(14)> Function GetAllColumnNonStandardSteelSection(ByRef NumberItems As Integer, ByRef CrossSectionNames() As String) As Integer
    <DispId(15)> Function AddColumnStandardSteelSection(ByVal Name As String, ByVal ForceUnit As eForceUnit, ByVal LengthUnit As eLengthUnit, ByVal FileName As String, ByVal SectionName As String, ByRef OutCrossSectionIndex As Integer) As Integer
    <DispId(16)> Function GetAllColumnStandardSteelSection(ByRef NumberItems As Integer, ByRef CrossSectionNames() As String) As Integer
    ''' <summary>
    ''' Unlike the beam fiber section, takes two coordinate arrays, Fiber2Coordinates and
    ''' Fiber3Coordinates, and no out-of-plane inertia or modulus. Each fiber therefore carries both
    ''' of its coordinates here.
    ''' </summary>
    <DispId(17)> Function AddColumnInelasticFiberSection(ByVal Name As String, ByVal ForceUnit As eForceUnit, ByVal LengthUnit As eLengthUnit, ByVal NumberFibers As Integer, ByRef Areas() As Double, ByRef Fiber2Coordinates() As Double, ByRef Fiber3Coordinates() As Double, ByRef Materials() As String, ByVal TorsionInertia As Double, ByVal TorsionShearModulus As Double, ByVal ShearArea2 As Double, ByVal ShearArea3 As Double, ByVal ShearModulus As Double, ByVal Width As Double, ByVal Depth As Double, ByRef OutCrossSectionIndex As Integer) As Integer
    <DispId(18)> Function GetAllColumnInelasticFiberSection(ByRef NumberItems As Integer, ByRef CrossSectionNames() As String) As Integer
    ''' <summary>
    ''' The Auto form describes the wall by concrete and steel material names, a thickness, fiber
    ''' counts and a steel area given through SteelAreaType and a percentage of thickness. The Fixed
    ''' form in the next member lists every fiber explicitly instead.
    ''' </summary>
    <DispId(19)> Function AddShearWallInelasticSectionAuto(ByVal Name As String, ByVal ForceUnit As eForceUnit, ByVal LengthUnit As eLengthUnit, ByVal ConcreteMaterial As String, ByVal ConcreteThickness As Double, ByVal NumberConcreteFiber As Integer, ByVal SteelMaterial As String, ByVal SteelAreaType As eSteelAreaType, ByVal SteelAreaAsPercentageThickness As Double, ByVal NumberSteelFiber As Integer, ByVal BendingThicnkess As Double, ByVal TorsionThicnkess As Double, ByVal Modulus As Double, ByVal PoissionRatio As Double, ByRef OutCrossSectionIndex As Integer) As Integer
    <DispId(20)> Function AddShearWallInelasticSectionFixed(ByVal Name As String, ByVal ForceUnit As eForceUnit, ByVal LengthUnit As eLengthUnit, ByVal NumberFibers As Integer, ByRef MaterialNames() As String, ByRef Coordinates() As Double, ByRef Areas() As Double, ByVal BendingThicnkess As Double, ByVal TorsionThicnkess As Double, ByVal Modulus As Double, ByVal PoissionRatio As Double, ByRef OutCrossSectionIndex As Integer) As Integer
    ''' <summary>
    ''' The elastic Fixed section has exactly the same parameter list as the inelastic Fixed one
    ''' above it, so only the member called separates the two section kinds.
    ''' </summary>
    <DispId(21)> Function AddShearWallElasticSectionFixed(ByVal Name As String, ByVal ForceUnit As eForceUnit, ByVal LengthUnit As eLengthUnit, ByVal NumberFibers As Integer, ByRef MaterialNames() As String, ByRef Coordinates() As Double, ByRef Areas() As Double, ByVal BendingThicnkess As Double, ByVal TorsionThicnkess As Double, ByVal Modulus As Double, ByVal PoissionRatio As Double, ByRef OutCrossSectionIndex As Integer) As Integer
    <DispId(22)> Function AddShearWallElasticSectionAuto(ByVal Name As String, ByVal ForceUnit As eForceUnit, ByVal LengthUnit As eLengthUnit, ByVal WallThickness As Double, ByVal MaterialName As String, ByVal BendingThicnkess As Double, ByVal TorsionThicnkess As Double, ByVal Modulus As Double, ByVal PoissionRatio As Double, ByRef OutCrossSectionIndex As Integer) As Integer
    <DispId(23)> Function GetAllShearWallInelasticSection(ByRef NumberItems As Integer, ByRef CrossSectionNames() As String) As Integer
    <DispId(24)> Function GetAllShearWallElasticSection(ByRef NumberItems As Integer, ByRef CrossSectionNames() As String) As Integer
    ''' <summary>
    ''' The four general wall section members mirror the four shear wall ones parameter for
    ''' parameter, so each maps onto its shear wall counterpart.
    ''' </summary>
    <DispId(25)> Function AddGeneralWallInelasticSectionAuto(ByVal Name As String, ByVal ForceUnit As eForceUnit, ByVal LengthUnit As eLengthUnit, ByVal ConcreteMaterial As String, ByVal ConcreteThickness As Double, ByVal NumberConcreteFiber As Integer, ByVal SteelMaterial As String, ByVal SteelAreaType As eSteelAreaType, ByVal SteelAreaAsPercentageThickness As Double, ByVal NumberSteelFiber As Integer, ByVal BendingThicnkess As Double, ByVal TorsionThicnkess As Double, ByVal Modulus As Double, ByVal PoissionRatio As Double, ByRef OutCrossSectionIndex As Integer) As Integer
    <DispId(26)> Function AddGeneralWallInelasticSectionFixed(ByVal Name As String, ByVal ForceUnit As eForceUnit, ByVal LengthUnit As eLengthUnit, ByVal NumberFibers As Integer, ByRef MaterialNames() As String, ByRef Coordinates() As Double, ByRef Areas() As Double, ByVal BendingThicnkess As Double, ByVal TorsionThicnkess As Double, ByVal Modulus As Double, ByVal PoissionRatio As Double, ByRef OutCrossSectionIndex As Integer) As Integer
    <DispId(27)> Function AddGeneralWallElasticSectionFixed(ByVal Name As String, ByVal ForceUnit As eForceUnit, ByVal LengthUnit As eLengthUnit, ByVal NumberFibers As Integer, ByRef MaterialNames() As String, ByRef Coordinates() As Double, ByRef Areas() As Double, ByVal BendingThicnkess As Double, ByVal TorsionThicnkess As Double, ByVal Modulus As Double, ByVal PoissionRatio As Double, ByRef OutCrossSectionIndex As Integer) As Integer
    <DispId(28)> Function AddGeneralWallElasticSectionAuto(ByVal Name As String, ByVal ForceUnit As eForceUnit, ByVal LengthUnit As eLengthUnit, ByVal WallThickness As Double, ByVal MaterialName As String, ByVal BendingThicnkess As Double, ByVal TorsionThicnkess As Double, ByVal Modulus As Double, ByVal PoissionRatio As Double, ByRef OutCrossSectionIndex As Integer) As Integer
    <DispId(29)> Function GetAllGeneralWallInelasticSection(ByRef NumberItems As Integer, ByRef CrossSectionNames() As String) As Integer
    <DispId(30)> Function GetAllGeneralWallElasticSection(ByRef NumberItems As Integer, ByRef CrossSectionNames() As String) As Integer

End Interface
#End Region

#Region "DeformationGageDataBarTypeAxialStrainX"
''' <summary>
''' This interface and the next two have identical members and differ only in Guid. A client
''' therefore selects the gage kind by which interface it queries for.
''' </summary>
<Guid("D1655AEA-C025-4A8D-9CB6-9C0B85D8F574")> Public Interface cDeformationGageDataBarTypeAxialStrainX
    <DispId(1)> Function NumberProperties() As Integer
    ''' <summary>
    ''' Fills four parallel string arrays sized by NumberItems, so entry i of GroupName,
    ''' ElementName, PropertyType and PropertyName describes one property. NumberProperties returns
    ''' a count directly, as a separate call.
    ''' </summary>
    <DispId(2)> Function PropertyParameters(ByRef NumberItems As Integer, ByRef GroupName() As String, ByRef ElementName() As String, ByRef PropertyType() As String, ByRef PropertyName() As String) As Integer
End Interface
#End Region

#Region "DeformationGageDataBeamTypeRotationX"
<Guid("000BC21B-EF85-4487-A377-4A9FFE7A5CDC")> Public Interface cDeformationGageDataBeamTypeRotationX
    <DispId(1)> Function NumberProperties() As Integer
    <DispId(2)> Function PropertyParameters(ByRef NumberItems As Integer, ByRef GroupName() As String, ByRef ElementName() As String, ByRef PropertyType() As String, ByRef PropertyName() As String) As Integer
End Interface
#End Region

#Region "DeformationGageDataWallTypeRotationorShearX"
<Guid("33D5CB5F-6CC0-4D7A-A4CC-64BB97700D57")> Public Interface cDeformationGageDataWallTypeRotationorShearX
    <DispId(1)> Function NumberProperties() As Integer
    <DispId(2)> Function PropertyParameters(ByRef NumberItems As Integer, ByRef GroupName() As String, ByRef ElementName() As String, ByRef PropertyType() As String, ByRef PropertyName() As String) As Integer
End Interface
#End Region

#Region "Elastic Components"
''' <summary>
''' Holds 23 members, mostly Add and GetAll pairs. Every Add member begins with Name, ForceUnit and
''' LengthUnit and ends with ByRef OutElasticComponentIndex.
''' </summary>
<Guid("E660607E-E566-46B8-B221-B059BBC76434")> Public Interface cElasticComponents
    ''' <summary>
    ''' The four gage members take NumberDeformations with a PositiveDeformations and a
    ''' NegativeDeformations array, which by their shared count describe the positive and negative
    ''' sides separately.
    ''' </summary>
    <DispId(1)> Function AddRotationGageWallType(ByVal Name As String, ByVal ForceUnit As eForceUnit, ByVal LengthUnit As eLengthUnit, ByVal NumberDeformations As Integer, ByRef PositiveDeformations() As Double, ByRef NegativeDeformations() As Double, ByRef OutElasticComponentIndex As Integer) As Integer
    <DispId(2)> Function GetAllRotationGageWallType(ByRef NumberItems As Integer, ByRef ElasticComponentNames() As String) As Integer
    <DispId(3)> Function AddShearGageWallType(ByVal Name As String, ByVal ForceUnit As eForceUnit, ByVal LengthUnit As eLengthUnit, ByVal NumberDeformations As Integer, ByRef PositiveDeformations() As Double, ByRef NegativeDeformations() As Double, ByRef OutElasticComponentIndex As Integer) As Integer
    <DispId(4)> Function GetAllShearGageWallType(ByRef NumberItems As Integer, ByRef ElasticComponentNames() As String) As Integer
    <DispId(5)> Function AddRotationGageBeamType(ByVal Name As String, ByVal ForceUnit As eForceUnit, ByVal LengthUnit As eLengthUnit, ByVal NumberDeformations As Integer, ByRef PositiveDeformations() As Double, ByRef NegativeDeformations() As Double, ByRef OutElasticComponentIndex As Integer) As Integer
    <DispId(6)> Function GetAllRotationGageBeamType(ByRef NumberItems As Integer, ByRef ElasticComponentNames() As String) As Integer
    <DispId(7)> Function AddAxialStrainGage(ByVal Name As String, ByVal ForceUnit As eForceUnit, ByVal LengthUnit As eLengthUnit, ByVal NumberDeformations As Integer, ByRef PositiveDeformations() As Double, ByRef NegativeDeformations() As Double, ByRef OutElasticComponentIndex As Integer) As Integer
    <DispId(8)> Function GetAllAxialStrainGage(ByRef NumberItems As Integer, ByRef ElasticComponentNames() As String) As Integer
    ''' <summary>
    ''' The Symmetry and StrengthCapacities keys come with single positive and negative strengths
    ''' plus two capacity arrays sized by NumberStrengthCapacities. This pattern recurs in the bar,
    ''' gap-hook, panel-zone and support-spring members.
    ''' </summary>
    <DispId(9)> Function AddLinearElasticInfillPanel(ByVal Name As String, ByVal ForceUnit As eForceUnit, ByVal LengthUnit As eLengthUnit, ByVal Symmetry As eSymmetryKey, ByVal StrengthCapacities As eStrengthCapacitiesKey, ByVal ShearModulus As Double, ByVal PositiveStrength As Double, ByVal NegativeStrength As Double, ByVal NumberStrengthCapacities As Integer, ByRef PositiveStrengthCapacities() As Double, ByRef NegativeStrengthCapacities() As Double, ByVal SelfWeight As Double, ByRef OutElasticComponentIndex As Integer) As Integer
    <DispId(10)> Function GetAllLinearElasticInfillPanel(ByRef NumberItems As Integer, ByRef ElasticComponentNames() As String) As Integer
    <DispId(11)> Function AddLinearElasticBar(ByVal Name As String, ByVal ForceUnit As eForceUnit, ByVal LengthUnit As eLengthUnit, ByVal Symmetry As eSymmetryKey, ByVal StrengthCapacities As eStrengthCapacitiesKey, ByVal Modulus As Double, ByVal Area As Double, ByVal TensileStrength As Double, ByVal CompressiveStrength As Double, ByVal NumberStrengthCapacities As Integer, ByRef TensileStrengthCapacities() As Double, ByRef CompressiveStrengthCapacities() As Double, ByRef OutElasticComponentIndex As Integer) As Integer
    <DispId(12)> Function GetAllLinearElasticBar(ByRef NumberItems As Integer, ByRef ElasticComponentNames() As String) As Integer
    ''' <summary>
    ''' Unlike the linear bar, takes no Symmetry key. Tension and compression get separate K1, K2,
    ''' D1 and D2 values, with a single K0 shared by both.
    ''' </summary>
    <DispId(13)> Function AddNonLinearElasticBar(ByVal Name As String, ByVal ForceUnit As eForceUnit, ByVal LengthUnit As eLengthUnit, ByVal StrengthCapacities As eStrengthCapacitiesKey, ByVal K0 As Double, ByVal K1Tension As Double, ByVal K1Compression As Double, ByVal K2Tension As Double, ByVal K2Compression As Double, ByVal D1Tension As Double, ByVal D1Compression As Double, ByVal D2Tension As Double, ByVal D2Compression As Double, ByVal TensileStrength As Double, ByVal CompressiveStrength As Double, ByVal NumberStrengthCapacities As Integer, ByRef TensileStrengthCapacities() As Double, ByRef CompressiveStrengthCapacities() As Double, ByRef OutElasticComponentIndex As Integer) As Integer
    <DispId(14)> Function GetAllNonLinearElasticBar(ByRef NumberItems As Integer, ByRef ElasticComponentNames() As String) As Integer
    ''' <summary>
    ''' Takes separate positive and negative stiffnesses and gaps, alongside the usual symmetry and
    ''' strength capacity inputs.
    ''' </summary>
    <DispId(15)> Function AddNonlinearElasticGapHook(ByVal Name As String, ByVal ForceUnit As eForceUnit, ByVal LengthUnit As eLengthUnit, ByVal Symmetry As eSymmetryKey, ByVal StrengthCapacities As eStrengthCapacitiesKey, ByVal KPositive As Double, ByVal KNegative As Double, ByVal GapPositive As Double, ByVal GapNegative As Double, ByVal PositiveStrength As Double, ByVal NegativeStrength As Double, ByVal NumberStrengthCapacities As Integer, ByRef PositiveStrengthCapacities() As Double, ByRef NegativeStrengthCapacities() As Double, ByRef OutElasticComponentIndex As Integer) As Integer
    <DispId(16)> Function GetAllNonlinearElasticGapHook(ByRef NumberItems As Integer, ByRef ElasticComponentNames() As String) As Integer
    ''' <summary>
    ''' ReleaseKeys and ReleaseStiffness are passed with no count, so they are matched by position
    ''' and their lengths are fixed by the implementation.
    ''' </summary>
    <DispId(17)> Function AddPMVLinearRelease(ByVal Name As String, ByVal ForceUnit As eForceUnit, ByVal LengthUnit As eLengthUnit, ByRef ReleaseKeys() As Boolean, ByRef ReleaseStiffness() As Double, ByRef OutElasticComponentIndex As Integer) As Integer
    <DispId(18)> Function GetAllPMVLinearRelease(ByRef NumberItems As Integer, ByRef ElasticComponentNames() As String) As Integer
    ''' <summary>
    ''' Defined entirely by scalar values, a width, a depth and two multipliers, with no arrays.
    ''' </summary>
    <DispId(19)> Function AddElasticEndZone(ByVal Name As String, ByVal ForceUnit As eForceUnit, ByVal LengthUnit As eLengthUnit, ByVal Width As Double, ByVal Depth As Double, ByVal BendingMultipler As Double, ByVal AxialMultipler As Double, ByRef OutElasticComponentIndex As Integer) As Integer
    <DispId(20)> Function GetAllElasticEndZone(ByRef NumberItems As Integer, ByRef ElasticComponentNames() As String) As Integer
    <DispId(21)> Function AddElasticConnectionPanelZone(ByVal Name As String, ByVal ForceUnit As eForceUnit, ByVal LengthUnit As eLengthUnit, ByVal Symmetry As eSymmetryKey, ByVal StrengthCapacities As eStrengthCapacitiesKey, ByVal Width As Double, ByVal Height As Double, ByVal Stiffness As Double, ByVal PositiveStrength As Double, ByVal NegativeStrength As Double, ByVal NumberStrengthCapacities As Integer, ByRef PositiveStrengthCapacities() As Double, ByRef NegativeStrengthCapacities() As Double, ByRef OutElasticComponentIndex As Integer) As Integer
    <DispId(22)> Function GetAllElasticConnectionPanelZones(ByRef NumberItems As Integer, ByRef ElasticComponentNames() As String) As Integer
    ''' <summary>
    ''' SupportKeys is a Boolean array matched by position with the Stiffnesses, PositiveStrengths
    ''' and NegativeStrengths arrays, none of which has a count. The capacity arrays that follow are
    ''' sized by NumberStrengthCapacities, as in the other strength-keyed members.
    ''' </summary>
    <DispId(23)> Function AddSupportSpring(ByVal Name As String, ByVal ForceUnit As eForceUnit, ByVal LengthUnit As eLengthUnit, ByVal Symmetry As eSymmetryKey, ByVal StrengthCapacities As eStrengthCapacitiesKey, ByRef SupportKeys() As Boolean, ByRef Stiffnesses() As Double, ByRef PositiveStrengths() As Double, ByRef NegativeStrengths() As Double, ByVal NumberStrengthCapacities As Integer, ByRef PositiveStrengthCapacities() As Double, ByRef NegativeStrengthCapacities() As Double, ByRef OutElasticComponentIndex As Integer) As Integer
End Interface
#End Region
