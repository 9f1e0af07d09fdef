' Declares the COM-visible calls that add inelastic elements to a model. Each call takes end
' nodes, element data and orientation values, returns an Integer status, and passes the new
' element's index back through the ByRef OutElementIndex. Most calls also take a group name.
' Several Obsolete members identify sections and materials by Integer index or raw arrays, while
' newer calls such as AddInelasticBarElement and AddSimpleBarElement name them with strings. The
' frame, beam and column variants share most parameters but not their order, so positional calls
' must follow each signature exactly.
Option Strict Off
Imports System.Runtime.InteropServices

''' <summary>
''' ComVisible(True) with a fixed Guid exposes the interface to COM clients, so changing the Guid or
''' reordering members changes the contract those clients were built against.
''' </summary>
<ComVisible(True)>
<Guid("0088DAD4-D26A-4DEB-954E-3BBEDE3B710C")>
Public Interface cElementsInelastic

    ' Inelastic Components Element Add, Delete and Retrieve
    <[Obsolete]>
    Function AddInelasticBar(ByVal NodeI As Integer, ByVal NodeJ As Integer, ByVal IMat As Integer, ByVal ArcX As Double, ByVal ArcY As Double, ByVal ArcZ As Double, ByVal GageType As eGageType, ByVal GageLength As Double, ByVal ArcIJ As Double,
                             ByVal Group As String, ByRef OutElementIndex As Integer) As Integer

    ''' <summary>
    ''' Here Degradation is a two-dimensional array and AxialLoadRatio is a plain Double, whereas
    ''' the PM2M3 hinge calls below take a one-dimensional Degradation and an eAxialLoadRatioKey.
    ''' Shape picks EPP = 0 or Trilinear = 1. Because Obsolete is given without an error flag,
    ''' callers still compile but get a warning.
    ''' </summary>
    <[Obsolete]>
    Function AddPlasticHingeConcreteRotationType(ByVal NodeI As Integer, ByVal NodeJ As Integer, ByVal Shape As eShapeKey,
                                                     ByVal Deformations(,) As Double, ByVal Degradation(,) As Double, ByVal Strengths() As Double, ByVal EnergyFactors() As Double,
                                                     ByVal Arc_X As Double, ByVal Arc_Y As Double, ByVal Arc_Z As Double, ByVal Group As String,
                                                     ByVal Vertex As Integer, ByVal ReduceAxialStrength As eReduceAxialStrengthKey, ByVal CyclicDegradation As eCyclicDegradationKey, ByVal AlternateBuckling As eAlternateBucklingKey, ByVal AxialLoadRatio As Double, ByVal RatioAxialMoment As eRatioAxialMomentKey,
                                                     ByVal GageType As eGageType, ByVal GageLength As Double, ByVal ArcIJ As Double,
                                                     ByVal HingeLength As Double, ByVal DefaultEnergyFactors As eDefaultEnergyFactorKey,
                                                     ByVal PBPC As Double, ByRef OutElementIndex As Integer) As Integer

    ''' <summary>
    ''' This call builds a steel PM2M3 hinge from raw arrays with CapacitySurfaceFormula as a bare
    ''' Integer. It ends with three buckling keys (flange, web and asymmetric strength) that the
    ''' concrete variant below does not take.
    ''' </summary>
    <[Obsolete]>
    Function AddPlasticHingeSteelRotationPM2M3Type(ByVal NodeI As Integer, ByVal NodeJ As Integer, ByVal CapacitySurfaceFormula As Integer,
                                                   ByVal Deformations(,) As Double, ByVal Degradation() As Double, ByVal Strengths() As Double, ByVal EnergyFactors() As Double,
                                                   ByVal Arc_X As Double, ByVal Arc_Y As Double, ByVal Arc_Z As Double, ByVal Group As String,
                                                   ByVal Vertex As Integer, ByVal CyclicDegradation As eCyclicDegradationKey, ByVal AlternateBuckling As eAlternateBucklingKey, ByVal AxialLoadRatio As eAxialLoadRatioKey, ByVal RatioAxialMoment As eRatioAxialMomentKey,
                                                   ByVal GageType As eGageType, ByVal GageLength As Double, ByVal ArcIJ As Double,
                                                   ByVal HingeLength As Double, ByVal DefaultEnergyFactors As eDefaultEnergyFactorKey, ByVal WidthToHeightRatio As Double,
                                                   ByVal FlangeBucklingKey As eLocalFlangeBucklingKey, ByVal WebBucklingKey As eLocalWebBucklingKey, ByVal AsymmetricBucklingKey As eStrengthFromBucklingKey, ByRef OutElementIndex As Integer) As Integer

    ''' <summary>
    ''' The first twenty-two parameters match the steel variant in name and order. The tail then
    ''' replaces the three buckling keys with the Doubles PB_PC, M0_MB2 and M0_MB3, so a call copied
    ''' from the steel form must be edited at its end.
    ''' </summary>
    <[Obsolete]>
    Function AddPlasticHingeConcretePM2M3Type(ByVal NodeI As Integer, ByVal NodeJ As Integer, ByVal CapacitySurfaceFormula As Integer,
                                                   ByVal Deformations(,) As Double, ByVal Degradation() As Double, ByVal Strengths() As Double, ByVal EnergyFactors() As Double,
                                                   ByVal Arc_X As Double, ByVal Arc_Y As Double, ByVal Arc_Z As Double, ByVal Group As String,
                                                   ByVal Vertex As Integer, ByVal CyclicDegradation As eCyclicDegradationKey, ByVal AlternateBuckling As eAlternateBucklingKey, ByVal AxialLoadRatio As eAxialLoadRatioKey, ByVal RatioAxialMoment As eRatioAxialMomentKey,
                                                   ByVal GageType As eGageType, ByVal GageLength As Double, ByVal ArcIJ As Double,
                                                   ByVal HingeLength As Double, ByVal DefaultEnergyFactors As eDefaultEnergyFactorKey, ByVal WidthToHeightRatio As Double,
                                                   ByVal PB_PC As Double, ByVal M0_MB2 As Double, ByVal M0_MB3 As Double, ByRef OutElementIndex As Integer) As Integer

    ' Functions for 2D Elements
    <[Obsolete]>
    Function AddSimpleBar(ByVal NodeI As Integer, ByVal NodeJ As Integer, ByVal CrossSection As Integer, ByVal IMat As Integer, ByVal ArcX As Double, ByVal ArcY As Double, ByVal ArcZ As Double,
                          ByVal GageType As eGageType, ByVal GageLength As Double, ByVal ArcIJ As Double, ByVal Group As String, ByRef OutElementIndex As Integer) As Integer

    ''' <summary>
    ''' Symmetric form: one BendingStrengthSection and one MPos serve both bending directions, and
    ''' CrossSection, AxialInelasticMaterial and BendingStrengthSection are Integer indexes. Unlike
    ''' the later calls, it takes no group name.
    ''' </summary>
    <[Obsolete]>
    Function Add2DElement(ByVal NodeI As Integer, ByVal NodeJ As Integer, ByVal CrossSection As Integer, ByVal AxialInelasticMaterial As Integer, ByVal PP As Double,
                          ByVal BendingStrengthSection As Integer, ByVal MPos As Double, ByVal Lp As Double, ByVal OffsetI As Double, ByVal StrainPenetrationI As Double, ByVal OffsetJ As Double, ByVal StrainPenetrationJ As Double, ByVal CyclicDegradation As eCyclicDegradationKey, ByVal AxialLoadRatio As eAxialLoadRatioKey, ByVal CoffStrNormalH1pos As eCoeffStrengthNormalKey,
                          ByVal ForceFormulation As eForceFormulationKey, ByVal Arcx As Double, ByVal Arcy As Double, ByVal Arcz As Double, ByVal Angle As Double, ByRef OutElementIndex As Integer) As Integer

    ''' <summary>
    ''' The parameter list matches Add2DElement except that the bending section and MPos are split
    ''' into positive and negative pairs. That shifts every later argument two places to the right.
    ''' </summary>
    <[Obsolete]>
    Function AddNonSymm2DElement(ByVal NodeI As Integer, ByVal NodeJ As Integer, ByVal CrossSection As Integer, ByVal AxialInelasticMaterial As Integer, ByVal PP As Double,
                                 ByVal BendingPosStrengthSect As Integer, ByVal BendingNegStrengthSect As Integer, ByVal MPos As Double, ByVal MNeg As Double, ByVal Lp As Double, ByVal OffsetI As Double, ByVal StrainPenetrationI As Double, ByVal OffsetJ As Double, ByVal StrainPenetrationJ As Double, ByVal CyclicDegradation As eCyclicDegradationKey, ByVal AxialLoadRatio As eAxialLoadRatioKey, ByVal CoffStrNormalH1pos As eCoeffStrengthNormalKey,
                                 ByVal ForceFormulation As eForceFormulationKey, ByVal Arcx As Double, ByVal Arcy As Double, ByVal Arcz As Double, ByVal Angle As Double, ByRef OutElementIndex As Integer) As Integer

    ''' <summary>
    ''' NLGeom and NLMat keys come right after CrossSection, and a Shape key follows PP. MostPos and
    ''' MostNeg take the place of MPos and MNeg. There are no strain-penetration values;
    ''' HingeRegionLength follows the offsets, and StrengthLossDependsOnAxial (No = 10, Yes = 11)
    ''' sits before the normal-force coefficient key. The call takes no group.
    ''' </summary>
    <[Obsolete]>
    Function AddFrame2DElement(ByVal NodeI As Integer, ByVal NodeJ As Integer, ByVal CrossSection As Integer, ByVal NLGeom As eNLGeomBeamColumnKey, ByVal NLMat As eMaterialBehaviorKey, ByVal AxialInelasticMaterial As Integer, ByVal PP As Double, ByVal Shape As eShapeKey,
                                ByVal MostPos As Double, ByVal MostNeg As Double, ByVal Lp As Double, ByVal OffsetI As Double, ByVal OffsetJ As Double, ByVal HingeRegionLength As Double,
                                ByVal CyclicDegradation As eCyclicDegradationKey, ByVal AxialLoadRatio As eAxialLoadRatioKey, ByVal StrengthLossDependsOnAxial As eStrenghtLossDependsOnAxialKey, ByVal CoeffStrengNormalForce As eCoeffStrengthNormalKey,
                                ByVal ForceFormulation As eForceFormulationKey, ByVal Arcx As Double, ByVal Arcy As Double, ByVal Arcz As Double, ByVal Angle As Double, ByRef OutElementIndex As Integer) As Integer

    ' Inelastic Components Element Add, Delete and Retrieve
    Function AddInelasticBarElement(ByVal NodeI As Integer, ByVal NodeJ As Integer, ByVal MaterialName As String,
                                    ByVal Arc_X As Double, ByVal Arc_Y As Double, ByVal Arc_Z As Double, ByVal GageType As eGageType,
                                    ByVal GageLength As Double, ByVal Arc_IJ As Double, ByVal Group As String, ByRef OutElementIndex As Integer) As Integer


#Region "Add Force Based Frame Element"

    ''' <summary>
    ''' This frame call is keyed by strings: ComponentName and MaterialName are names, and CrossType
    ''' is typed as eElemenElasticComponentType. P comes before MPos, CyclicDegradation comes before
    ''' ReduceAxialStrength, and NLGeo precedes the arc coordinates.
    ''' </summary>
    Function AddForceBasedFrameElement(ByVal NodeI As Integer, ByVal NodeJ As Integer, ByVal CrossType As eElemenElasticComponentType, ByVal ComponentName As String, ByVal MaterialName As String,
                                 ByVal P As Double, ByVal MPos As Double, ByVal MNeg As Double, ByVal LP_LB As Double, ByVal Offset_I As Double, ByVal Offset_J As Double, ByVal StrainPenetrationI As Double,
                                 ByVal StrainPenetrationJ As Double, ByVal HingeRegionLength As Double, ByVal CyclicDegradation As eCyclicDegradationKey,
                                 ByVal ReduceAxialStrength As eReduceAxialStrengthKey, ByVal AlternateBuckling As eAlternateBucklingKey, ByVal AxialLoadRatio As eAxialLoadRatioKey,
                                 ByVal ForceFormulation As eForceFormulationKey, ByVal NLGeo As eElementFrameNLGeom, ByVal Arc_X As Double, ByVal Arc_Y As Double, ByVal Arc_Z As Double,
                                 ByVal Angle As Double, ByVal Group As String, ByRef OutElementIndex As Integer) As Integer


    ''' <summary>
    ''' Compared with AddForceBasedFrameElement, the shared values are reordered: P moves after
    ''' HingeRegionLength, ReduceAxialStrength now precedes CyclicDegradation, and NLGeo sits after
    ''' M0_MB3. The hinge data added on top are Shape, the energy-factor and buckling keys,
    ''' WidthToHeightRatio, and PB_PC, M0_MB2 and M0_MB3.
    ''' </summary>
    Function AddForceBasedFrameParametricHinge(ByVal NodeI As Integer, ByVal NodeJ As Integer, ByVal CrossType As eElemenElasticComponentType, ByVal ComponentName As String, ByVal MaterialName As String,
                                                     ByVal Shape As eShapeKey,
                                                     ByVal MPos As Double, ByVal MNeg As Double, ByVal LP_LB As Double, ByVal Offset_I As Double, ByVal Offset_J As Double, ByVal StrainPeneration_I As Double,
                                                     ByVal StrainPeneration_J As Double, ByVal HingeRegionLength As Double, ByVal P As Double,
                    ByVal ReduceAxialStrength As eReduceAxialStrengthKey, ByVal CyclicDegradation As eCyclicDegradationKey, ByVal AlternateBuckling As eAlternateBucklingKey,
                    ByVal AxialLoadRatio As eAxialLoadRatioKey, ByVal ForceFormulation As eForceFormulationKey, ByVal DefaultEnergyFactors As eDefaultEnergyFactorKey, ByVal WidthToHeightRatio As Double,
                    ByVal FlangeBucklingKey As eLocalFlangeBucklingKey, ByVal WebBucklingKey As eLocalWebBucklingKey, ByVal StrengthFromBucklingKey As eStrengthFromBucklingKey,
                                                     ByVal PB_PC As Double, ByVal M0_MB2 As Double, ByVal M0_MB3 As Double, ByVal NLGeo As eElementFrameNLGeom,
                    ByVal Arc_X As Double, ByVal Arc_Y As Double, ByVal Arc_Z As Double, ByVal Angle As Double, ByVal Group As String, ByRef OutElementIndex As Integer) As Integer

#End Region

    ''' <summary>
    ''' The order is that of AddForceBasedFrameElement with NLGeo removed and CrossType typed as
    ''' eCrossTypeBeamOrColumn. A frame call ported here drops the argument between ForceFormulation
    ''' and Arc_X.
    ''' </summary>
    Function AddForceBasedBeamElement(ByVal NodeI As Integer, ByVal NodeJ As Integer, ByVal CrossType As eCrossTypeBeamOrColumn, ByVal ComponentName As String, ByVal MaterialName As String,
                                      ByVal P As Double, ByVal MPos As Double, ByVal MNeg As Double, ByVal LP_LB As Double, ByVal Offset_I As Double, ByVal Offset_J As Double,
                                      ByVal StrainPenetrationI As Double, ByVal StrainPenetrationJ As Double, ByVal HingeRegionLength As Double,
                                      ByVal CyclicDegradation As eCyclicDegradationKey, ByVal ReduceAxialStrength As eReduceAxialStrengthKey, ByVal AlternateBuckling As eAlternateBucklingKey,
                                      ByVal AxialLoadRatio As eAxialLoadRatioKey, ByVal ForceFormulation As eForceFormulationKey, ByVal Arc_X As Double, ByVal Arc_Y As Double, ByVal Arc_Z As Double,
                                      ByVal Angle As Double, ByVal Group As String, ByRef OutElementIndex As Integer) As Integer

    ''' <summary>
    ''' The signature is identical to AddForceBasedBeamElement, so the two differ only by name, and
    ''' swapping the names still compiles.
    ''' </summary>
    Function AddForceBasedColumnElement(ByVal NodeI As Integer, ByVal NodeJ As Integer, ByVal CrossType As eCrossTypeBeamOrColumn, ByVal ComponentName As String, ByVal MaterialName As String,
                                    ByVal P As Double, ByVal MPos As Double, ByVal MNeg As Double, ByVal LP_LB As Double, ByVal Offset_I As Double, ByVal Offset_J As Double,
                                    ByVal StrainPenetrationI As Double, ByVal StrainPenetrationJ As Double, ByVal HingeRegionLength As Double,
                                    ByVal CyclicDegradation As eCyclicDegradationKey, ByVal ReduceAxialStrength As eReduceAxialStrengthKey, ByVal AlternateBuckling As eAlternateBucklingKey,
                                    ByVal AxialLoadRatio As eAxialLoadRatioKey, ByVal ForceFormulation As eForceFormulationKey, ByVal Arc_X As Double, ByVal Arc_Y As Double, ByVal Arc_Z As Double,
                                    ByVal Angle As Double, ByVal Group As String, ByRef OutElementIndex As Integer) As Integer

    ''' <summary>
    ''' The parameter list is the same as AddForceBasedColumnElement's; only the method name
    ''' differs.
    ''' </summary>
    Function AddDisplacementBasedColumnElement(ByVal NodeI As Integer, ByVal NodeJ As Integer, ByVal CrossType As eCrossTypeBeamOrColumn, ByVal ComponentName As String, ByVal MaterialName As String,
                                    ByVal P As Double, ByVal MPos As Double, ByVal MNeg As Double, ByVal LP_LB As Double, ByVal Offset_I As Double, ByVal Offset_J As Double,
                                    ByVal StrainPenetrationI As Double, ByVal StrainPenetrationJ As Double, ByVal HingeRegionLength As Double,
                                    ByVal CyclicDegradation As eCyclicDegradationKey, ByVal ReduceAxialStrength As eReduceAxialStrengthKey, ByVal AlternateBuckling As eAlternateBucklingKey,
                                    ByVal AxialLoadRatio As eAxialLoadRatioKey, ByVal ForceFormulation As eForceFormulationKey, ByVal Arc_X As Double, ByVal Arc_Y As Double, ByVal Arc_Z As Double,
                                    ByVal Angle As Double, ByVal Group As String, ByRef OutElementIndex As Integer) As Integer

    ''' <summary>
    ''' The order matches AddForceBasedFrameParametricHinge without NLGeo, with CrossType typed as
    ''' eCrossTypeBeamOrColumn. The column and displacement-based column hinge calls that follow
    ''' repeat this list exactly.
    ''' </summary>
    Function AddForceBasedBeamParametricHinge(ByVal NodeI As Integer, ByVal NodeJ As Integer, ByVal CrossType As eCrossTypeBeamOrColumn, ByVal ComponentName As String, ByVal MaterialName As String,
                                     ByVal Shape As eShapeKey,
                                     ByVal MPos As Double, ByVal MNeg As Double, ByVal LP_LB As Double, ByVal Offset_I As Double, ByVal Offset_J As Double, ByVal StrainPeneration_I As Double,
                                     ByVal StrainPeneration_J As Double, ByVal HingeRegionLength As Double, ByVal P As Double,
                    ByVal ReduceAxialStrength As eReduceAxialStrengthKey, ByVal CyclicDegradation As eCyclicDegradationKey, ByVal AlternateBuckling As eAlternateBucklingKey,
                    ByVal AxialLoadRatio As eAxialLoadRatioKey, ByVal ForceFormulation As eForceFormulationKey, ByVal DefaultEnergyFactors As eDefaultEnergyFactorKey, ByVal WidthToHeightRatio As Double,
                    ByVal FlangeBucklingKey As eLocalFlangeBucklingKey, ByVal WebBucklingKey As eLocalWebBucklingKey, ByVal StrengthFromBucklingKey As eStrengthFromBucklingKey,
                                     ByVal PB_PC As Double, ByVal M0_MB2 As Double, ByVal M0_MB3 As Double,
                    ByVal Arc_X As Double, ByVal Arc_Y As Double, ByVal Arc_Z As Double, ByVal Angle As Double, ByVal Group As String, ByRef OutElementIndex As Integer) As Integer

    ''' <summary>
    ''' Same parameters as AddForceBasedBeamParametricHinge; only the name differs.
    ''' </summary>
    Function AddForceBasedColumnParametricHinge(ByVal NodeI As Integer, ByVal NodeJ As Integer, ByVal CrossType As eCrossTypeBeamOrColumn, ByVal ComponentName As String, ByVal MaterialName As String,
                                     ByVal Shape As eShapeKey,
                                     ByVal MPos As Double, ByVal MNeg As Double, ByVal LP_LB As Double, ByVal Offset_I As Double, ByVal Offset_J As Double, ByVal StrainPeneration_I As Double,
                                     ByVal StrainPeneration_J As Double, ByVal HingeRegionLength As Double, ByVal P As Double,
                    ByVal ReduceAxialStrength As eReduceAxialStrengthKey, ByVal CyclicDegradation As eCyclicDegradationKey, ByVal AlternateBuckling As eAlternateBucklingKey,
                    ByVal AxialLoadRatio As eAxialLoadRatioKey, ByVal ForceFormulation As eForceFormulationKey, ByVal DefaultEnergyFactors As eDefaultEnergyFactorKey, ByVal WidthToHeightRatio As Double,
                    ByVal FlangeBucklingKey As eLocalFlangeBucklingKey, ByVal WebBucklingKey As eLocalWebBucklingKey, ByVal StrengthFromBucklingKey As eStrengthFromBucklingKey,
                                     ByVal PB_PC As Double, ByVal M0_MB2 As Double, ByVal M0_MB3 As Double,
                    ByVal Arc_X As Double, ByVal Arc_Y As Double, ByVal Arc_Z As Double, ByVal Angle As Double, ByVal Group As String, ByRef OutElementIndex As Integer) As Integer


    ''' <summary>
    ''' Same parameters as the force-based beam and column hinge calls; only the name differs.
    ''' </summary>
    Function AddDisplacementBasedColumnParametricHinge(ByVal NodeI As Integer, ByVal NodeJ As Integer, ByVal CrossType As eCrossTypeBeamOrColumn, ByVal ComponentName As String, ByVal MaterialName As String,
                                     ByVal Shape As eShapeKey,
                                     ByVal MPos As Double, ByVal MNeg As Double, ByVal LP_LB As Double, ByVal Offset_I As Double, ByVal Offset_J As Double, ByVal StrainPeneration_I As Double,
                                     ByVal StrainPeneration_J As Double, ByVal HingeRegionLength As Double, ByVal P As Double,
                    ByVal ReduceAxialStrength As eReduceAxialStrengthKey, ByVal CyclicDegradation As eCyclicDegradationKey, ByVal AlternateBuckling As eAlternateBucklingKey,
                    ByVal AxialLoadRatio As eAxialLoadRatioKey, ByVal ForceFormulation As eForceFormulationKey, ByVal DefaultEnergyFactors As eDefaultEnergyFactorKey, ByVal WidthToHeightRatio As Double,
                    ByVal FlangeBucklingKey As eLocalFlangeBucklingKey, ByVal WebBucklingKey As eLocalWebBucklingKey, ByVal StrengthFromBucklingKey As eStrengthFromBucklingKey,
                                     ByVal PB_PC As Double, ByVal M0_MB2 As Double, ByVal M0_MB3 As Double,
                    ByVal Arc_X As Double, ByVal Arc_Y As Double, ByVal Arc_Z As Double, ByVal Angle As Double, ByVal Group As String, ByRef OutElementIndex As Integer) As Integer

#Region "Add Lumped Plasticity based Beam and Column"


    ''' <summary>
    ''' Shear_Pos and Shear_Neg sit where the moment hinge calls have MPos and MNeg, ProportionV2V3
    ''' follows P, and a second eShapeKey, PShape, accompanies Shape. There are no
    ''' cyclic-degradation, reduce-axial, axial-load, force-formulation or local-buckling keys; only
    ''' StrengthFromBucklingKey remains.
    ''' </summary>
    Function AddLumpedPlasticityBeamParametricShearHinge(ByVal NodeI As Integer, ByVal NodeJ As Integer, ByVal CrossType As eCrossTypeBeamOrColumn, ByVal ComponentName As String, ByVal MaterialName As String,
                                     ByVal Shape As eShapeKey,
                                                         ByVal Shear_Pos As Double, ByVal Shear_Neg As Double, ByVal LP_LB As Double, ByVal Offset_I As Double, ByVal Offset_J As Double, ByVal StrainPeneration_I As Double,
                                                         ByVal StrainPeneration_J As Double, ByVal HingeRegionLength As Double, ByVal P As Double, ByVal ProportionV2V3 As Double,
                                                         ByVal PShape As eShapeKey,
                ByVal DefaultEnergyFactors As eDefaultEnergyFactorKey, ByVal WidthToHeightRatio As Double, ByVal StrengthFromBucklingKey As eStrengthFromBucklingKey,
  ByVal Arc_X As Double, ByVal Arc_Y As Double, ByVal Arc_Z As Double, ByVal Angle As Double, ByVal Group As String, ByRef OutElementIndex As Integer) As Integer

#End Region

    ''' <summary>
    ''' Like the Obsolete PM2M3 hinge calls, this call is driven by arrays, but it combines Shape
    ''' with CapacitySurfaceFormula. It carries both the three buckling keys and PB_PC, M0_MB2 and
    ''' M0_MB3, and it places ReduceAxialStrength last before OutElementIndex.
    ''' </summary>
    Function AddInelasticF3M3Column(ByVal NodeI As Integer, ByVal NodeJ As Integer, ByVal Shape As eShapeKey, ByVal CapacitySurfaceFormula As Integer,
                                        ByVal Deformations(,) As Double, ByVal Degradation() As Double, ByVal Strengths() As Double, ByVal EnergyFactors() As Double,
                                        ByVal Arc_X As Double, ByVal Arc_Y As Double, ByVal Arc_Z As Double, ByVal Group As String,
                                        ByVal Vertex As Integer, ByVal CyclicDegradation As eCyclicDegradationKey, ByVal AlternateBuckling As eAlternateBucklingKey, ByVal AxialLoadRatio As eAxialLoadRatioKey, ByVal RatioAxialMoment As eRatioAxialMomentKey,
                                        ByVal GageType As eGageType, ByVal GageLength As Double, ByVal ArcIJ As Double,
                                        ByVal HingeLength As Double, ByVal DefaultEnergyFactors As eDefaultEnergyFactorKey, ByVal WidthToHeightRatio As Double,
                                        ByVal FlangeBucklingKey As eLocalFlangeBucklingKey, ByVal WebBucklingKey As eLocalWebBucklingKey, ByVal StrengthFromBucklingKey As eStrengthFromBucklingKey,
                                        ByVal PB_PC As Double, ByVal M0_MB2 As Double, ByVal M0_MB3 As Double, ByVal ReduceAxialStrength As eReduceAxialStrengthKey,
                                        ByRef OutElementIndex As Integer) As Integer

    ''' <summary>
    ''' The signature is identical to AddInelasticF3M3Column. Since this call is Obsolete, callers
    ''' get a compile warning and can move over by renaming the call alone.
    ''' </summary>
    <[Obsolete]>
    Function AddInelasticF3M3Beam(ByVal NodeI As Integer, ByVal NodeJ As Integer, ByVal Shape As eShapeKey, ByVal CapacitySurfaceFormula As Integer,
                                        ByVal Deformations(,) As Double, ByVal Degradation() As Double, ByVal Strengths() As Double, ByVal EnergyFactors() As Double,
                                        ByVal Arc_X As Double, ByVal Arc_Y As Double, ByVal Arc_Z As Double, ByVal Group As String,
                                        ByVal Vertex As Integer, ByVal CyclicDegradation As eCyclicDegradationKey, ByVal AlternateBuckling As eAlternateBucklingKey, ByVal AxialLoadRatio As eAxialLoadRatioKey, ByVal RatioAxialMoment As eRatioAxialMomentKey,
                                        ByVal GageType As eGageType, ByVal GageLength As Double, ByVal ArcIJ As Double,
                                        ByVal HingeLength As Double, ByVal DefaultEnergyFactors As eDefaultEnergyFactorKey, ByVal WidthToHeightRatio As Double,
                                        ByVal FlangeBucklingKey As eLocalFlangeBucklingKey, ByVal WebBucklingKey As eLocalWebBucklingKey, ByVal StrengthFromBucklingKey As eStrengthFromBucklingKey,
                                        ByVal PB_PC As Double, ByVal M0_MB2 As Double, ByVal M0_MB3 As Double, ByVal ReduceAxialStrength As eReduceAxialStrengthKey,
                                        ByRef OutElementIndex As Integer) As Integer

#Region "Add Lumped Plasticity based Beam and Column Frame Elements"

    ''' <summary>
    ''' The call takes a ComponentName but no MaterialName. Strengths come as separate M3 and M2
    ''' positive and negative moments plus PP, V2 and V3. ElementPointsI and ElementPointJ are
    ''' eElementGroupNodes values (One = 1, Two = 2, Four = 4), so 3 is not a named choice.
    ''' </summary>
    Function AddLumpedPlasticityFrameElement(ByVal NodeI As Integer, ByVal NodeJ As Integer, ByVal CrossType As eElemenElasticComponentType, ByVal ComponentName As String, ByVal P As Double,
                                             ByVal M3Pos As Double, ByVal M3Neg As Double,
                    ByVal M2Pos As Double, ByVal M2Neg As Double, ByVal PP As Double, ByVal V2 As Double,
                    ByVal V3 As Double, ByVal CyclicDegradation As eCyclicDegradationKey, ByVal ReduceAxialStrength As eReduceAxialStrengthKey,
                    ByVal AlternateBuckling As eAlternateBucklingKey, ByVal ElementPointsI As eElementGroupNodes, ByVal ElementPointJ As eElementGroupNodes,
                    ByVal Offset_I As Double, ByVal Offset_J As Double, ByVal Arc_X As Double, ByVal Arc_Y As Double, ByVal Arc_Z As Double, ByVal Angle As Double,
                    ByVal Group As String, ByRef OutElementIndex As Integer) As Integer

#End Region



    ''' <summary>
    ''' The parameter list is identical to AddMultilinearSlipMaterialGap below, so only the name
    ''' chooses between them. NumberVertices is passed separately from the single MaterialName.
    ''' </summary>
    Function AddZeroLengthMultilinearSlipMaterialGap(ByVal NodeI As Integer, ByVal NodeJ As Integer, ByVal NumberVertices As Integer, ByVal MaterialName As String, ByVal GrapPos As Double,
                                                     ByVal Group As String, ByRef OutElementIndex As Integer) As Integer

    Function AddMultilinearSlipMaterialGap(ByVal NodeI As Integer, ByVal NodeJ As Integer, ByVal NumberVertices As Integer, ByVal MaterialName As String, ByVal GrapPos As Double,
                                                           ByVal Group As String, ByRef OutElementIndex As Integer) As Integer

    ''' <summary>
    ''' The single MaterialName is split into MaterialNamePos and MaterialNameNeg, which adds one
    ''' argument before GrapPos; the rest matches the single-material form.
    ''' </summary>
    Function AddMultilinearSlipMaterialGap2(ByVal NodeI As Integer, ByVal NodeJ As Integer, ByVal NumberVertices As Integer, ByVal MaterialNamePos As String, ByVal MaterialNameNeg As String, ByVal GrapPos As Double,
                                                           ByVal Group As String, ByRef OutElementIndex As Integer) As Integer


    ''' <summary>
    ''' The order mirrors the Obsolete AddSimpleBar, but CrossSection and MaterialName are strings
    ''' rather than Integer indexes, so existing positional calls must change both argument types.
    ''' </summary>
    Function AddSimpleBarElement(ByVal NodeI As Integer, ByVal NodeJ As Integer, ByVal CrossSection As String, ByVal MaterialName As String,
                                         ByVal Arc_X As Double, ByVal Arc_Y As Double, ByVal Arc_Z As Double, ByVal GageType As eGageType,
                                         ByVal GageLength As Double, ByVal Arc_IJ As Double, ByVal Group As String, ByRef OutElementIndex As Integer) As Integer

    ''' <summary>
    ''' This is the only call here with four nodes, NodeI through NodeL. It takes a CrossSection
    ''' name but no material, plus Transverse and Angle alongside the arc coordinates.
    ''' </summary>
    Function AddForceBasedShellElement(ByVal NodeI As Integer, ByVal NodeJ As Integer, ByVal NodeK As Integer, ByVal NodeL As Integer, ByVal CrossSection As String,
                                         ByVal Arc_X As Double, ByVal Arc_Y As Double, ByVal Arc_Z As Double, ByVal Transverse As Double, ByVal Angle As Double, ByVal Group As String, ByRef OutElementIndex As Integer) As Integer


    Function AddInelasticShearFlexureColumn(ByVal NodeI As Integer, ByVal NodeJ As Integer, ByVal CrossSectionName As String, ByVal ShearHingeMatV2 As String, ByVal ShearHingeMatV3 As String, ByVal FlexureHingeMatM2 As String, ByVal FlexureHingeMatM3 As String, ByVal FlexureHingeMatP As String, ByVal ElasticBarMatP As String,
            ByVal ArcX As Double, ByVal ArcY As Double, ByVal ArcZ As Double, ByVal GroupName As String, ByVal ShearHingeOptions As eShearHingeOptions, ByVal FlexuralHingeOptions As eFlexuralHingeOptions, ByVal LpBi As Double,
        ByVal LpBj As Double, ByVal OffsetStrainPenI As Double, ByVal OffsetStrainPenJ As Double, ByVal AxialShearHingeLengthI As Double, ByVal AxialShearHingeLengthJ As Double, ByRef OutElementIndex As Integer) As Integer
End Interface
