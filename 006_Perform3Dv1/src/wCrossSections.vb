''' <summary>
''' Forwards the cCrossSections operations to the inner object held by the cWrapper base. These
''' cover slab and shell, beam, column, shear wall and general wall sections. Each member passes its
''' arguments, in declared order, to the inner member of the same name and returns that call's
''' Integer unchanged. There is no validation, conversion or stored state. Add members take a name,
''' force and length units, section data and a ByRef OutCrossSectionIndex, while GetAll members take
''' a ByRef count and a ByRef name array. Several Add members share an identical parameter list, so
''' the called member name is the only thing that separates them.
''' </summary>
Friend Class wCrossSections
    Inherits cWrapper(Of cCrossSections)
    Implements cCrossSections

    ''' <summary>
    ''' Three same-typed pairs sit next to each other: the two thicknesses, the two material names,
    ''' and WeightThickness with WeightDensity. The positional call must keep each pair in order,
    ''' because a swap compiles and silently exchanges the values.
    ''' </summary>
    Private Function AddCrossSectionElasticSlaborShell(Name As String, ForceUnit As eForceUnit, LengthUnit As eLengthUnit, MembraneThickness As Double, BendingThickness As Double, MembraneMatName As String, BendingMatName As String, WeightThickness As Double, WeightDensity As Double, ByRef OutCrossSectionIndex As Integer) As Integer Implements cCrossSections.AddCrossSectionElasticSlaborShell
        Return ObjInner.AddCrossSectionElasticSlaborShell(Name, ForceUnit, LengthUnit, MembraneThickness, BendingThickness, MembraneMatName, BendingMatName, WeightThickness, WeightDensity, OutCrossSectionIndex)
    End Function

    ''' <summary>
    ''' The count and name array are ByRef and passed straight through, so values the inner call
    ''' assigns reach the caller. Nothing is allocated or reset here.
    ''' </summary>
    Private Function GetAllElasticSlaborShell(ByRef NumberItems As Integer, ByRef CrossSectionNames() As String) As Integer Implements cCrossSections.GetAllElasticSlaborShell
        Return ObjInner.GetAllElasticSlaborShell(NumberItems, CrossSectionNames)
    End Function

    ''' <summary>
    ''' Dimensions, Areas, Inertias and Moduli are ByRef arrays relayed as received. This parameter
    ''' list is identical to AddBeamNonStandardSteelSection, AddColumnReinforcedConcreteSection and
    ''' AddColumnNonStandardSteelSection. An edit that points this body at one of those inner names
    ''' would therefore compile and register the data under the wrong section kind.
    ''' </summary>
    Private Function AddBeamReinforcedConcreteSection(Name As String, ForceUnit As eForceUnit, LengthUnit As eLengthUnit, ByRef Dimensions() As Double, ByRef Areas() As Double, ByRef Inertias() As Double, ByRef Moduli() As Double, ByRef OutCrossSectionIndex As Integer) As Integer Implements cCrossSections.AddBeamReinforcedConcreteSection
        Return ObjInner.AddBeamReinforcedConcreteSection(Name, ForceUnit, LengthUnit, Dimensions, Areas, Inertias, Moduli, OutCrossSectionIndex)
    End Function

    ''' <summary>
    ''' Unlike most listing members here, this inner name ends in Sections. The call uses the exact
    ''' name written, so renaming either side alone breaks the link.
    ''' </summary>
    Private Function GetAllBeamReinforcedConcreteSections(ByRef NumberItems As Integer, ByRef CrossSectionNames() As String) As Integer Implements cCrossSections.GetAllBeamReinforcedConcreteSections
        Return ObjInner.GetAllBeamReinforcedConcreteSections(NumberItems, CrossSectionNames)
    End Function

    ''' <summary>
    ''' The four arrays are passed as the same ByRef variables received. If the inner call assigns
    ''' new arrays to them, the caller's variables see the change.
    ''' </summary>
    Private Function AddBeamNonStandardSteelSection(Name As String, ForceUnit As eForceUnit, LengthUnit As eLengthUnit, ByRef Dimensions() As Double, ByRef Areas() As Double, ByRef Inertias() As Double, ByRef Moduli() As Double, ByRef OutCrossSectionIndex As Integer) As Integer Implements cCrossSections.AddBeamNonStandardSteelSection
        Return ObjInner.AddBeamNonStandardSteelSection(Name, ForceUnit, LengthUnit, Dimensions, Areas, Inertias, Moduli, OutCrossSectionIndex)
    End Function

    Private Function GetAllBeamNonStandardSteelSection(ByRef NumberItems As Integer, ByRef CrossSectionNames() As String) As Integer Implements cCrossSections.GetAllBeamNonStandardSteelSection
        Return ObjInner.GetAllBeamNonStandardSteelSection(NumberItems, CrossSectionNames)
    End Function

    ''' <summary>
    ''' FileName and SectionName are only relayed; this wrapper neither opens the file nor checks
    ''' that the section exists in it. Both Strings go by position, so their order must match the
    ''' inner member.
    ''' </summary>
    Private Function AddBeamStandardSteelSection(Name As String, ForceUnit As eForceUnit, LengthUnit As eLengthUnit, FileName As String, SectionName As String, ByRef OutCrossSectionIndex As Integer) As Integer Implements cCrossSections.AddBeamStandardSteelSection
        Return ObjInner.AddBeamStandardSteelSection(Name, ForceUnit, LengthUnit, FileName, SectionName, OutCrossSectionIndex)
    End Function

    Private Function GetAllBeamStandardSteelSection(ByRef NumberItems As Integer, ByRef CrossSectionNames() As String) As Integer Implements cCrossSections.GetAllBeamStandardSteelSection
        Return ObjInner.GetAllBeamStandardSteelSection(NumberItems, CrossSectionNames)
    End Function

    ''' <summary>
    ''' NumberFibers is forwarded with three per-fiber arrays, and nothing here checks their lengths
    ''' against the count. Nine Doubles follow Materials, from InertiaOutOfPlane to Depth. Unlike
    ''' the column version, this one carries the out-of-plane pair and a single FiberCoordinates
    ''' array.
    ''' </summary>
    Private Function AddBeamInelasticFiberSection(Name As String, ForceUnit As eForceUnit, LengthUnit As eLengthUnit, NumberFibers As Integer, ByRef Areas() As Double, ByRef FiberCoordinates() As Double, ByRef Materials() As String, InertiaOutOfPlane As Double, ModulusOutOfPlane As Double, TorsionInertia As Double, TorsionShearModulus As Double, ShearArea2 As Double, ShearArea3 As Double, ShearModulus As Double, Width As Double, Depth As Double, ByRef OutCrossSectionIndex As Integer) As Integer Implements cCrossSections.AddBeamInelasticFiberSection
        Return ObjInner.AddBeamInelasticFiberSection(Name, ForceUnit, LengthUnit, NumberFibers, Areas, FiberCoordinates, Materials, InertiaOutOfPlane, ModulusOutOfPlane, TorsionInertia, TorsionShearModulus, ShearArea2, ShearArea3, ShearModulus, Width, Depth, OutCrossSectionIndex)
    End Function

    Private Function GetAllBeamInelasticFiberSection(ByRef NumberItems As Integer, ByRef CrossSectionNames() As String) As Integer Implements cCrossSections.GetAllBeamInelasticFiberSection
        Return ObjInner.GetAllBeamInelasticFiberSection(NumberItems, CrossSectionNames)
    End Function

    ''' <summary>
    ''' Same shape as the beam reinforced concrete member. Only the inner name differs, and that
    ''' name is what keeps column data apart from beam data.
    ''' </summary>
    Private Function AddColumnReinforcedConcreteSection(Name As String, ForceUnit As eForceUnit, LengthUnit As eLengthUnit, ByRef Dimensions() As Double, ByRef Areas() As Double, ByRef Inertias() As Double, ByRef Moduli() As Double, ByRef OutCrossSectionIndex As Integer) As Integer Implements cCrossSections.AddColumnReinforcedConcreteSection
        Return ObjInner.AddColumnReinforcedConcreteSection(Name, ForceUnit, LengthUnit, Dimensions, Areas, Inertias, Moduli, OutCrossSectionIndex)
    End Function

    Private Function GetAllColumnReinforcedConcreteSections(ByRef NumberItems As Integer, ByRef CrossSectionNames() As String) As Integer Implements cCrossSections.GetAllColumnReinforcedConcreteSections
        Return ObjInner.GetAllColumnReinforcedConcreteSections(NumberItems, CrossSectionNames)
    End Function

    ''' <summary>
    ''' Column counterpart of AddBeamNonStandardSteelSection. All four arrays are Double arrays, so
    ''' the order Dimensions, Areas, Inertias, Moduli cannot be enforced by the compiler and must be
    ''' kept by hand.
    ''' </summary>
    Private Function AddColumnNonStandardSteelSection(Name As String, ForceUnit As eForceUnit, LengthUnit As eLengthUnit, ByRef Dimensions() As Double, ByRef Areas() As Double, ByRef Inertias() As Double, ByRef Moduli() As Double, ByRef OutCrossSectionIndex As Integer) As Integer Implements cCrossSections.AddColumnNonStandardSteelSection
        Return ObjInner.AddColumnNonStandardSteelSection(Name, ForceUnit, LengthUnit, Dimensions, Areas, Inertias, Moduli, OutCrossSectionIndex)
    End Function

    Private Function GetAllColumnNonStandardSteelSection(ByRef NumberItems As Integer, ByRef CrossSectionNames() As String) As Integer Implements cCrossSections.GetAllColumnNonStandardSteelSection
        Return ObjInner.GetAllColumnNonStandardSteelSection(NumberItems, CrossSectionNames)
    End Function

    ''' <summary>
    ''' Mirrors AddBeamStandardSteelSection parameter for parameter; the inner member name is the
    ''' only difference between the two.
    ''' </summary>
    Private Function AddColumnStandardSteelSection(Name As String, ForceUnit As eForceUnit, LengthUnit As eLengthUnit, FileName As String, SectionName As String, ByRef OutCrossSectionIndex As Integer) As Integer Implements cCrossSections.AddColumnStandardSteelSection
        Return ObjInner.AddColumnStandardSteelSection(Name, ForceUnit, LengthUnit, FileName, SectionName, OutCrossSectionIndex)
    End Function

    Private Function GetAllColumnStandardSteelSection(ByRef NumberItems As Integer, ByRef CrossSectionNames() As String) As Integer Implements cCrossSections.GetAllColumnStandardSteelSection
        Return ObjInner.GetAllColumnStandardSteelSection(NumberItems, CrossSectionNames)
    End Function

    ''' <summary>
    ''' Fiber positions come in two arrays, Fiber2Coordinates then Fiber3Coordinates, which must
    ''' stay in this order because both are Double arrays. Seven Doubles from TorsionInertia to
    ''' Depth follow Materials, with no out-of-plane pair.
    ''' </summary>
    Private Function AddColumnInelasticFiberSection(Name As String, ForceUnit As eForceUnit, LengthUnit As eLengthUnit, NumberFibers As Integer, ByRef Areas() As Double, ByRef Fiber2Coordinates() As Double, ByRef Fiber3Coordinates() As Double, ByRef Materials() As String, TorsionInertia As Double, TorsionShearModulus As Double, ShearArea2 As Double, ShearArea3 As Double, ShearModulus As Double, Width As Double, Depth As Double, ByRef OutCrossSectionIndex As Integer) As Integer Implements cCrossSections.AddColumnInelasticFiberSection
        Return ObjInner.AddColumnInelasticFiberSection(Name, ForceUnit, LengthUnit, NumberFibers, Areas, Fiber2Coordinates, Fiber3Coordinates, Materials, TorsionInertia, TorsionShearModulus, ShearArea2, ShearArea3, ShearModulus, Width, Depth, OutCrossSectionIndex)
    End Function

    Private Function GetAllColumnInelasticFiberSection(ByRef NumberItems As Integer, ByRef CrossSectionNames() As String) As Integer Implements cCrossSections.GetAllColumnInelasticFiberSection
        Return ObjInner.GetAllColumnInelasticFiberSection(NumberItems, CrossSectionNames)
    End Function

    ''' <summary>
    ''' The Auto form takes fiber counts and material names instead of per-fiber arrays, and its
    ''' parameter list matches AddGeneralWallInelasticSectionAuto exactly. Names such as
    ''' BendingThicnkess and PoissionRatio are spelled as declared, but only their positions reach
    ''' the inner call.
    ''' </summary>
    Private Function AddShearWallInelasticSectionAuto(Name As String, ForceUnit As eForceUnit, LengthUnit As eLengthUnit, ConcreteMaterial As String, ConcreteThickness As Double, NumberConcreteFiber As Integer, SteelMaterial As String, SteelAreaType As eSteelAreaType, SteelAreaAsPercentageThickness As Double, NumberSteelFiber As Integer, BendingThicnkess As Double, TorsionThicnkess As Double, Modulus As Double, PoissionRatio As Double, ByRef OutCrossSectionIndex As Integer) As Integer Implements cCrossSections.AddShearWallInelasticSectionAuto
        Return ObjInner.AddShearWallInelasticSectionAuto(Name, ForceUnit, LengthUnit, ConcreteMaterial, ConcreteThickness, NumberConcreteFiber, SteelMaterial, SteelAreaType, SteelAreaAsPercentageThickness, NumberSteelFiber, BendingThicnkess, TorsionThicnkess, Modulus, PoissionRatio, OutCrossSectionIndex)
    End Function

    ''' <summary>
    ''' The Fixed form takes NumberFibers with MaterialNames, Coordinates and Areas arrays, relayed
    ''' with no length check. AddShearWallElasticSectionFixed and both general wall Fixed members
    ''' share this exact list.
    ''' </summary>
    Private Function AddShearWallInelasticSectionFixed(Name As String, ForceUnit As eForceUnit, LengthUnit As eLengthUnit, NumberFibers As Integer, ByRef MaterialNames() As String, ByRef Coordinates() As Double, ByRef Areas() As Double, BendingThicnkess As Double, TorsionThicnkess As Double, Modulus As Double, PoissionRatio As Double, ByRef OutCrossSectionIndex As Integer) As Integer Implements cCrossSections.AddShearWallInelasticSectionFixed
        Return ObjInner.AddShearWallInelasticSectionFixed(Name, ForceUnit, LengthUnit, NumberFibers, MaterialNames, Coordinates, Areas, BendingThicnkess, TorsionThicnkess, Modulus, PoissionRatio, OutCrossSectionIndex)
    End Function

    ''' <summary>
    ''' Elastic and inelastic fixed sections differ here only by the inner member invoked. The four
    ''' Doubles after Areas go across in the order BendingThicnkess, TorsionThicnkess, Modulus,
    ''' PoissionRatio.
    ''' </summary>
    Private Function AddShearWallElasticSectionFixed(Name As String, ForceUnit As eForceUnit, LengthUnit As eLengthUnit, NumberFibers As Integer, ByRef MaterialNames() As String, ByRef Coordinates() As Double, ByRef Areas() As Double, BendingThicnkess As Double, TorsionThicnkess As Double, Modulus As Double, PoissionRatio As Double, ByRef OutCrossSectionIndex As Integer) As Integer Implements cCrossSections.AddShearWallElasticSectionFixed
        Return ObjInner.AddShearWallElasticSectionFixed(Name, ForceUnit, LengthUnit, NumberFibers, MaterialNames, Coordinates, Areas, BendingThicnkess, TorsionThicnkess, Modulus, PoissionRatio, OutCrossSectionIndex)
    End Function

    ''' <summary>
    ''' The elastic Auto form needs only a WallThickness and one MaterialName before the four shared
    ''' Doubles, and it carries no fiber counts.
    ''' </summary>
    Private Function AddShearWallElasticSectionAuto(Name As String, ForceUnit As eForceUnit, LengthUnit As eLengthUnit, WallThickness As Double, MaterialName As String, BendingThicnkess As Double, TorsionThicnkess As Double, Modulus As Double, PoissionRatio As Double, ByRef OutCrossSectionIndex As Integer) As Integer Implements cCrossSections.AddShearWallElasticSectionAuto
        Return ObjInner.AddShearWallElasticSectionAuto(Name, ForceUnit, LengthUnit, WallThickness, MaterialName, BendingThicnkess, TorsionThicnkess, Modulus, PoissionRatio, OutCrossSectionIndex)
    End Function

    ''' <summary>
    ''' Shear wall listings split only by elastic versus inelastic; no member here lists Auto and
    ''' Fixed sections separately.
    ''' </summary>
    Private Function GetAllShearWallInelasticSection(ByRef NumberItems As Integer, ByRef CrossSectionNames() As String) As Integer Implements cCrossSections.GetAllShearWallInelasticSection
        Return ObjInner.GetAllShearWallInelasticSection(NumberItems, CrossSectionNames)
    End Function

    Private Function GetAllShearWallElasticSection(ByRef NumberItems As Integer, ByRef CrossSectionNames() As String) As Integer Implements cCrossSections.GetAllShearWallElasticSection
        Return ObjInner.GetAllShearWallElasticSection(NumberItems, CrossSectionNames)
    End Function

    ''' <summary>
    ''' The argument list and forwarding match AddShearWallInelasticSectionAuto; only the inner
    ''' member called differs.
    ''' </summary>
    Private Function AddGeneralWallInelasticSectionAuto(Name As String, ForceUnit As eForceUnit, LengthUnit As eLengthUnit, ConcreteMaterial As String, ConcreteThickness As Double, NumberConcreteFiber As Integer, SteelMaterial As String, SteelAreaType As eSteelAreaType, SteelAreaAsPercentageThickness As Double, NumberSteelFiber As Integer, BendingThicnkess As Double, TorsionThicnkess As Double, Modulus As Double, PoissionRatio As Double, ByRef OutCrossSectionIndex As Integer) As Integer Implements cCrossSections.AddGeneralWallInelasticSectionAuto
        Return ObjInner.AddGeneralWallInelasticSectionAuto(Name, ForceUnit, LengthUnit, ConcreteMaterial, ConcreteThickness, NumberConcreteFiber, SteelMaterial, SteelAreaType, SteelAreaAsPercentageThickness, NumberSteelFiber, BendingThicnkess, TorsionThicnkess, Modulus, PoissionRatio, OutCrossSectionIndex)
    End Function

    ''' <summary>
    ''' Uses the same list as the shear wall Fixed members. MaterialNames comes before Coordinates
    ''' and Areas, and those two Double arrays must not be swapped.
    ''' </summary>
    Private Function AddGeneralWallInelasticSectionFixed(Name As String, ForceUnit As eForceUnit, LengthUnit As eLengthUnit, NumberFibers As Integer, ByRef MaterialNames() As String, ByRef Coordinates() As Double, ByRef Areas() As Double, BendingThicnkess As Double, TorsionThicnkess As Double, Modulus As Double, PoissionRatio As Double, ByRef OutCrossSectionIndex As Integer) As Integer Implements cCrossSections.AddGeneralWallInelasticSectionFixed
        Return ObjInner.AddGeneralWallInelasticSectionFixed(Name, ForceUnit, LengthUnit, NumberFibers, MaterialNames, Coordinates, Areas, BendingThicnkess, TorsionThicnkess, Modulus, PoissionRatio, OutCrossSectionIndex)
    End Function

    Private Function AddGeneralWallElasticSectionFixed(Name As String, ForceUnit As eForceUnit, LengthUnit As eLengthUnit, NumberFibers As Integer, ByRef MaterialNames() As String, ByRef Coordinates() As Double, ByRef Areas() As Double, BendingThicnkess As Double, TorsionThicnkess As Double, Modulus As Double, PoissionRatio As Double, ByRef OutCrossSectionIndex As Integer) As Integer Implements cCrossSections.AddGeneralWallElasticSectionFixed
        Return ObjInner.AddGeneralWallElasticSectionFixed(Name, ForceUnit, LengthUnit, NumberFibers, MaterialNames, Coordinates, Areas, BendingThicnkess, TorsionThicnkess, Modulus, PoissionRatio, OutCrossSectionIndex)
    End Function

    ''' <summary>
    ''' Counterpart of AddShearWallElasticSectionAuto, with the same parameters relayed in the same
    ''' order.
    ''' </summary>
    Private Function AddGeneralWallElasticSectionAuto(Name As String, ForceUnit As eForceUnit, LengthUnit As eLengthUnit, WallThickness As Double, MaterialName As String, BendingThicnkess As Double, TorsionThicnkess As Double, Modulus As Double, PoissionRatio As Double, ByRef OutCrossSectionIndex As Integer) As Integer Implements cCrossSections.AddGeneralWallElasticSectionAuto
        Return ObjInner.AddGeneralWallElasticSectionAuto(Name, ForceUnit, LengthUnit, WallThickness, MaterialName, BendingThicnkess, TorsionThicnkess, Modulus, PoissionRatio, OutCrossSectionIndex)
    End Function

    Private Function GetAllGeneralWallInelasticSection(ByRef NumberItems As Integer, ByRef CrossSectionNames() As String) As Integer Implements cCrossSections.GetAllGeneralWallInelasticSection
        Return ObjInner.GetAllGeneralWallInelasticSection(NumberItems, CrossSectionNames)
    End Function

    ''' <summary>
    ''' Like every listing member, this one returns the inner Integer as-is. Any meaning of that
    ''' value is defined by the inner object, not here.
    ''' </summary>
    Private Function GetAllGeneralWallElasticSection(ByRef NumberItems As Integer, ByRef CrossSectionNames() As String) As Integer Implements cCrossSections.GetAllGeneralWallElasticSection
        Return ObjInner.GetAllGeneralWallElasticSection(NumberItems, CrossSectionNames)
    End Function

    ''' <summary>
    ''' Only passes objInner and version to the cWrapper base; this class adds no fields.
    ''' </summary>
    Friend Sub New(objInner As Object, version As Double)
        MyBase.New(objInner, version)
    End Sub
End Class
