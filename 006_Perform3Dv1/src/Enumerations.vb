' Defines the integer-valued enumerations that the COM-visible interfaces take for element,
' component, material, unit and option choices. Each enum carries a fixed Guid and each member a
' DispId. In every enum the DispIds run from 1 in declaration order, independent of the integer
' value, and the integer value is what a caller passes through the interface methods. Several
' enums deliberately share numbers with one another, so converting a value from one enum to
' another keeps its meaning only where the shown values line up.
Imports System.Runtime.InteropServices

<Guid("786E4653-9116-4FD8-9B52-970D42F64C1B")>
Public Enum eConstraintType As Integer
    <DispId(1)> HorizontalRigidFloor = 0
    <DispId(2)> EccentricConnection = 1
    <DispId(3)> FullRigidLink = 2
    <DispId(4)> SimpleEqualDisplacements = 3
End Enum

''' <summary>
''' Values 10 and 11 equal ShearWallInelasticSection and ShearWallElasticSection in
''' eElementCrossSectionComponentType, so CType between the two enums maps each member to the
''' like-named section.
''' </summary>
<Guid("D93E07E8-9F47-44F7-B2F1-68A5D67E1B4C")>
Public Enum eCrossTypeSectionVerticalAxialBending As Integer
    <DispId(1)> ShearWallInelasticFiberSection = 10
    <DispId(2)> ShearWallElasticFiberSection = 11
End Enum

<Guid("1ADBA13D-4544-455C-972F-BD87CFDF8FD1")>
Public Enum eCyclicDegradationKey As Integer
    <DispId(1)> None = 0
    <DispId(2)> YULRX = 1
    <DispId(3)> YX3 = 2
End Enum

''' <summary>
''' Yes is 0 here and in eStrengthCapacitiesKey, eStrengthLossKey, eStressCapacitiesKey,
''' eSymmetryKey and eTensionStrengthKey, so an uninitialized field of any of these types reads as
''' Yes.
''' </summary>
<Guid("2734D540-1BB2-481C-906E-A0E14F896704")>
Public Enum eDeformationCapacitiesKey As Integer
    <DispId(1)> Yes = 0
    <DispId(2)> No = 1
End Enum

<Guid("324248BA-0F1E-4F13-B897-95010C5A3DE1")>
Public Enum eElasticMaterialType As Integer
    <DispId(1)> Isotropic = 0
    <DispId(2)> Orthotropic = 1
End Enum

<Guid("F92C4481-B5BA-4FD9-B1B4-544F6CE47398")>
Public Enum eElemenElasticComponentType As Integer
    <DispId(1)> LinearElasticBar = 0
    <DispId(2)> NonlinearElasticGapHookBar = 1
    <DispId(3)> NonlinearElasticBar = 2
    <DispId(4)> EndZoneForBeamOrColumn = 3
    <DispId(5)> PVMReleaseOrLinearHinge = 4
    <DispId(6)> LinearElasticInfillPanel = 5
    <DispId(7)> AutoElasticConnectionPanelZone = 6
    <DispId(8)> SupportSpring = 7
    <DispId(9)> ElasticConnectionPanelZone = 8
    <DispId(10)> AxialStrainGage2Node = 9
    <DispId(11)> RotationGageBeamType2Node = 10
    <DispId(12)> RotationGageWallType4Node = 11
    <DispId(13)> ShearStrainGage4Node = 12
    <DispId(14)> RotationGageColumnType2Node = 13
End Enum

''' <summary>
''' Compound is 6 while its DispId is 4. Values 4 and 5 are unused, and 0 names no member, so a
''' default-initialized value matches none of these.
''' </summary>
<Guid("D8D95D55-2476-412C-A55C-AF3500D50EEC")>
Public Enum eElementComponentGroupType As Integer
    <DispId(1)> Inelastic = 1
    <DispId(2)> Elastic = 2
    <DispId(3)> CrossSection = 3
    <DispId(4)> Compound = 6
End Enum

<Guid("CCE2E849-ACE3-4871-A581-A2365B7F2C4C")>
Public Enum eElementCompoundComponentType As Integer
    <DispId(1)> SimpleBarCompoundComponent = 1
    <DispId(2)> FrameMemberCompoundComponent = 2
    <DispId(3)> ShearWallCompoundComponent = 3
    <DispId(4)> GeneralWallCompoundComponent = 4
    <DispId(5)> FluidDamperCompoundComponent = 5
    <DispId(6)> BRBCompoundComponent = 6
End Enum

''' <summary>
''' Values run 0 to 15, with each DispId one higher. Values 10 to 13 are shared with the shear-wall
''' and general-wall cross-section enums.
''' </summary>
<Guid("768F7D55-EDC2-433A-9468-4D33C6892CD6")>
Public Enum eElementCrossSectionComponentType As Integer
    <DispId(1)> BarStandardSteelSection = 0
    <DispId(2)> BarNonstandardSection = 1
    <DispId(3)> BeamStandardSteelSection = 2
    <DispId(4)> BeamReinforcedConcreteSection = 3
    <DispId(5)> BeamNonstandardSteelSection = 4
    <DispId(6)> ColumnStandardSteelSection = 5
    <DispId(7)> ColumnReinforcedConcreteSection = 6
    <DispId(8)> ColumnNonstandardSteelSection = 7
    <DispId(9)> SlabOrShellElasticSection = 8
    <DispId(10)> SlabOrShellFiberSection = 9
    <DispId(11)> ShearWallInelasticSection = 10
    <DispId(12)> ShearWallElasticSection = 11
    <DispId(13)> GeneralWallInelasticSection = 12
    <DispId(14)> GeneralWallElasticSection = 13
    <DispId(15)> BeamInelasticFiberSection = 14
    <DispId(16)> ColumnInelasticFiberSection = 15
End Enum

''' <summary>
''' Each value equals the count in its name (One = 1, Two = 2, Four = 4). 3 is not a member, and
''' neither is the default 0.
''' </summary>
<Guid("9848509F-1CAA-446B-8AE1-F92D94279F00")>
Public Enum eElementGroupNodes As Integer
    <DispId(1)> One = 1
    <DispId(2)> Two = 2
    <DispId(3)> Four = 4
End Enum

''' <summary>
''' Values run 0 to 24 with the DispId one higher, then jump to 27 for
''' V2V3ShearHingeDisplacementType at DispId 26. The values 25 and 26 are unused.
''' </summary>
<Guid("A0F90FCA-81E0-413B-953B-1C7FE4229F40")>
Public Enum eElementInelasticComponentType As Integer
    <DispId(1)> InelasticBar = 0
    <DispId(2)> FEMABeamSteelType = 1
    <DispId(3)> FEMABeamConcreteType = 2
    <DispId(4)> MomentHingeRotationType = 3
    <DispId(5)> MomentHingeCurvatureType = 4
    <DispId(6)> SemiRigidMomentConnection = 5
    <DispId(7)> ShearHingeDisplacementType = 6
    <DispId(8)> PM2M3HingeConcreteRotationType = 7
    <DispId(9)> PM2M3HingeConcreteCurvatureType = 8
    <DispId(10)> PM2M3HingeSteelRotationType = 9
    <DispId(11)> PM2M3HingeSteelCurvatureType = 10
    <DispId(12)> InfillPanelShearModel = 11
    <DispId(13)> InfillPanelStrutModel = 12
    <DispId(14)> ConnectionPanelZone = 13
    <DispId(15)> FEMAColumnSteelType = 14
    <DispId(16)> FEMAColumnConcreteType = 15
    <DispId(17)> AutoConnectionPanelZone = 16
    <DispId(18)> BucklingRestrainedBrace = 17
    <DispId(19)> SeismicIsolatorFrictionPendulum = 18
    <DispId(20)> SeismicIsolatorRubberType = 19
    <DispId(21)> FluidDamper = 20
    <DispId(22)> ShearHingePlasticStrainType = 21
    <DispId(23)> SteelBarTieStrut = 22
    <DispId(24)> ConcreteStrut = 23
    <DispId(25)> SemiRigidAxialConnection = 24
    <DispId(26)> V2V3ShearHingeDisplacementType = 27
End Enum

''' <summary>
''' Values start at 1 and skip 4: BraceOtherFrame is 5 at DispId 4, and from there on every member's
''' value exceeds its DispId by one.
''' </summary>
<Guid("6C78A14D-EAA5-4D36-9EA6-B088A9BE4441")>
Public Enum eElementType As Integer
    <DispId(1)> SimpleBar = 1
    <DispId(2)> Beam = 2
    <DispId(3)> Column = 3
    <DispId(4)> BraceOtherFrame = 5
    <DispId(5)> ShearWall = 6
    <DispId(6)> InfillPanel = 7
    <DispId(7)> PanelZone = 8
    <DispId(8)> FluidDamper = 9
    <DispId(9)> SeismicIsolator = 10
    <DispId(10)> GeneralWall = 11
    <DispId(11)> SlabOrShell = 12
    <DispId(12)> BucklingRestrainedBrace = 13
    <DispId(13)> DeformationGage = 14
    <DispId(14)> SupportSpring = 15
End Enum

''' <summary>
''' No = 0 but Yes = 11, so a test against 1 never matches Yes.
''' </summary>
<Guid("FEA7AAFC-5DA4-4902-9046-2A2513572046")>
Public Enum eFailKey As Integer
    <DispId(1)> No = 0
    <DispId(2)> Yes = 11
End Enum

<Guid("D3C4A688-1181-4D68-B1DE-D3558D124A09")>
Public Enum eForceUnit As Integer
    <DispId(1)> kip = 0
    <DispId(2)> lb = 1
    <DispId(3)> N = 2
    <DispId(4)> kN = 3
    <DispId(5)> kgf = 4
    <DispId(6)> Mgf = 5
End Enum

''' <summary>
''' None is -1, so 0 is BarTypeAxialStrain, and a default-initialized gage type is that bar type
''' rather than None.
''' </summary>
<Guid("8D12742B-7A54-4B6A-AB76-3808AD7D242F")>
Public Enum eGageType As Integer
    <DispId(1)> None = -1
    <DispId(2)> BarTypeAxialStrain = 0
    <DispId(3)> BeamTypeRotation = 1
    <DispId(4)> WallTypeRotationOrShear = 2
End Enum

''' <summary>
''' 12 and 13 equal GeneralWallInelasticSection and GeneralWallElasticSection in
''' eElementCrossSectionComponentType.
''' </summary>
<Guid("B12C5F84-4B6A-49D9-A0E4-8A3F2E789C51")>
Public Enum eGeneralWallCrossSectionType As Integer
    <DispId(1)> InelasticFiberSection = 12
    <DispId(2)> ElasticFiberSection = 13
End Enum

''' <summary>
''' Listing order is not value order. The steel members are 0, 7 and 8 and come first, then concrete
''' at 1 and the wall materials at 2 and 3, so DispId 2 maps to value 7.
''' </summary>
<Guid("069B061C-53DB-4D1F-AE7D-B854B64F6B2E")>
Public Enum eInelasticMaterialType As Integer
    <DispId(1)> InelasticSteelNonBuckling = 0
    <DispId(2)> InelasticSteelTensionOnly = 7
    <DispId(3)> InelasticSteelBuckling = 8
    <DispId(4)> Inelastic1DConcrete = 1
    <DispId(5)> InelasticShearMatForWall = 2
    <DispId(6)> DiagonalCompressionMaterialForWall = 3
End Enum

<Guid("31DDAB41-BD8E-4A35-AAC7-C4FD58807F2B")>
Public Enum eLengthUnit As Integer
    <DispId(1)> inch = 0
    <DispId(2)> ft = 1
    <DispId(3)> mm = 2
    <DispId(4)> cm = 3
    <DispId(5)> m = 4
End Enum

<Guid("0037D66E-688F-4AC1-9C50-7AB0DB5F589D")>
Public Enum eMassOption As Integer
    <DispId(1)> Add = 0
    <DispId(2)> Replace = 1
End Enum

<Guid("8DD641FD-48BD-4473-8C26-95E13F392BB8")>
Public Enum eMassType As Integer
    <DispId(1)> Weight = 0
    <DispId(2)> Mass = 1
End Enum

<Guid("53CC4043-6ABD-4C68-85A1-D958201E4A2D")>
Public Enum eNLGeomType As Integer
    <DispId(1)> None = 0
    <DispId(2)> Pdelta = 1
End Enum

<Guid("A5A8A3C4-DF9B-49D4-94D0-24A1A8EF96AD")>
Public Enum eOrientation As Integer
    <DispId(1)> Up = 1
    <DispId(2)> Down = 2
    <DispId(3)> Right = 3
    <DispId(4)> Left = 4
    <DispId(5)> H1Pos = 5
    <DispId(6)> H2Pos = 6
    <DispId(7)> H1Neg = 7
    <DispId(8)> H2Neg = 8
End Enum

''' <summary>
''' Only 0 and 255 are named; any other integer status has no member.
''' </summary>
<Guid("D9823212-3813-41EB-B4CE-4BBB72A0B442")>
Public Enum eReturnCode As Integer
    <DispId(1)> NoError = 0
    <DispId(2)> UnspecifiedError = 255
End Enum

<Guid("888CB696-A231-4408-B73E-AFD27647CE30")>
Public Enum eShapeKey As Integer
    <DispId(1)> EPP = 0
    <DispId(2)> Trilinear = 1
End Enum

''' <summary>
''' Unlike the other Yes/No keys, Yes = 1 and No = 0, so the default value of this type is No.
''' </summary>
<Guid("CC3FBA46-92E5-4B84-94F3-DD6B5C3FCC79")>
Public Enum eShearDependsOnAxialKey As Integer
    <DispId(1)> Yes = 1
    <DispId(2)> No = 0
End Enum

''' <summary>
''' InelasticShearMaterial = 2 equals InelasticShearMatForWall in eInelasticMaterialType;
''' ElasticShearMaterial = 5 has no counterpart there.
''' </summary>
<Guid("E5A7629F-49DF-4FB2-87F5-1A4F72F7A3C6")>
Public Enum eShearMaterialType As Integer
    <DispId(1)> ElasticShearMaterial = 5
    <DispId(2)> InelasticShearMaterial = 2
End Enum

<Guid("2670FAEA-85AB-4E33-BE12-3E36737E576E")>
Public Enum eSteelAreaType As Integer
    <DispId(1)> ByPercentOfConcreteArea = 0
    <DispId(2)> ByEffectiveThickness = 1
End Enum

''' <summary>
''' Values 0, 7 and 8 equal the three steel members of eInelasticMaterialType.
''' </summary>
<Guid("7F6D0B92-8C54-4A76-81BA-6E7D9C5FA8B1")>
Public Enum eSteelMaterialType As Integer
    <DispId(1)> SteelNonBuckling = 0
    <DispId(2)> SteelTensionOnly = 7
    <DispId(3)> SteelBuckling = 8
End Enum

''' <summary>
''' No = 10 and Yes = 11; 0 names no member.
''' </summary>
<Guid("7B0F9BAB-0710-44F4-A781-6D83F6D6EFBF")>
Public Enum eStrenghtLossDependsOnAxialKey As Integer
    <DispId(1)> No = 10
    <DispId(2)> Yes = 11
End Enum

<Guid("EAF27E02-C6A2-4ED4-AC7B-B603804FFC75")>
Public Enum eStrengthCapacitiesKey As Integer
    <DispId(1)> Yes = 0
    <DispId(2)> No = 1
End Enum

<Guid("A048AB83-0AD9-4C14-836C-FC8B83AEFD27")>
Public Enum eStrengthLossKey As Integer
    <DispId(1)> Yes = 0
    <DispId(2)> No = 1
End Enum

<Guid("4D117662-76B3-4B9C-857C-23A19A3651C0")>
Public Enum eStressCapacitiesKey As Integer
    <DispId(1)> Yes = 0
    <DispId(2)> No = 1
End Enum

<Guid("68F76DA3-256D-45CB-BBFD-31AE30CAECA8")>
Public Enum eSymmetryKey As Integer
    <DispId(1)> Yes = 0
    <DispId(2)> No = 1
End Enum

<Guid("E7B18B5A-1558-4A88-A7CE-89FF5679B380")>
Public Enum eTensionStrengthKey As Integer
    <DispId(1)> Yes = 0
    <DispId(2)> No = 1
End Enum
