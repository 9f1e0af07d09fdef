' Declares plain value-type records for a piping analysis model. They cover allowables and fatigue
' curves, bends, displacements, equipment limits, flanges, loads, execution options, hanger and
' nozzle data, offsets, reducers, restraints, rigids, tee indices, unit conversions and wind or
' wave coefficients. There are no methods: other code fills these records and reads them back. A
' Structure is a value type, so assigning one or passing it ByVal copies every field, and changing
' the copy leaves the source untouched. Fields declared with Dim are public; numbers start at
' zero, and String and List fields start as Nothing.
Namespace Structures
    ''' <summary>
    ''' One flat record of allowable-stress data: scalar limits, per-thermal-case hot allowables and
    ''' cycle reduction factors, five fatigue curves of eight points each, and yield and ultimate
    ''' strength in nine temperature slots. Every field is Double, PipingCodeID included, so a
    ''' whole-number identifier arrives as a floating value and must be converted before it is used
    ''' as an index or a Select Case key.
    ''' </summary>
    Public Structure sC2Allowables
        Dim ColdAllowableStress As Double
        Dim HotAllowable_ThermalCase1 As Double
        Dim HotAllowable_ThermalCase2 As Double
        Dim HotAllowable_ThermalCase3 As Double
        Dim CodeCycleReductionFactor_ThermalCase1 As Double
        Dim CodeCycleReductionFactor_ThermalCase2 As Double
        Dim CodeCycleReductionFactor_ThermalCase3 As Double
        Dim Eff As Double
        Dim Sy As Double
        Dim Fac As Double
        Dim PMax As Double
        Dim PipingCodeID As Double
        ''' <summary>
        ''' Cases 4 to 9 continue the set begun by cases 1 to 3 above, giving nine hot allowables in
        ''' two separate blocks. Code handling case n must pick the right block rather than assume
        ''' the nine are adjacent.
        ''' </summary>
        Dim HotAllowable_ThermalCase4 As Double
        Dim HotAllowable_ThermalCase5 As Double
        Dim HotAllowable_ThermalCase6 As Double
        Dim HotAllowable_ThermalCase7 As Double
        Dim HotAllowable_ThermalCase8 As Double
        Dim HotAllowable_ThermalCase9 As Double
        ''' <summary>
        ''' Reduction factors for cases 4 to 9 are split off from cases 1 to 3 in the same way as
        ''' the hot allowables, and also total nine.
        ''' </summary>
        Dim CodeCycleReductionFactor_ThermalCase4 As Double
        Dim CodeCycleReductionFactor_ThermalCase5 As Double
        Dim CodeCycleReductionFactor_ThermalCase6 As Double
        Dim CodeCycleReductionFactor_ThermalCase7 As Double
        Dim CodeCycleReductionFactor_ThermalCase8 As Double
        Dim CodeCycleReductionFactor_ThermalCase9 As Double
        ''' <summary>
        ''' Each fatigue curve is stored as eight cycle slots followed by eight stress slots, and
        ''' suffix n names its point. For example, point 3 of this curve is
        ''' ButtWeldClassDFatiguePairs_Cycles_3 with ButtWeldClassDFatiguePairs_Stresses_3. Adding a
        ''' point therefore means adding a field to both halves.
        ''' </summary>
        Dim ButtWeldClassDFatiguePairs_Cycles_1 As Double
        Dim ButtWeldClassDFatiguePairs_Cycles_2 As Double
        Dim ButtWeldClassDFatiguePairs_Cycles_3 As Double
        Dim ButtWeldClassDFatiguePairs_Cycles_4 As Double
        Dim ButtWeldClassDFatiguePairs_Cycles_5 As Double
        Dim ButtWeldClassDFatiguePairs_Cycles_6 As Double
        Dim ButtWeldClassDFatiguePairs_Cycles_7 As Double
        Dim ButtWeldClassDFatiguePairs_Cycles_8 As Double
        Dim ButtWeldClassDFatiguePairs_Stresses_1 As Double
        Dim ButtWeldClassDFatiguePairs_Stresses_2 As Double
        Dim ButtWeldClassDFatiguePairs_Stresses_3 As Double
        Dim ButtWeldClassDFatiguePairs_Stresses_4 As Double
        Dim ButtWeldClassDFatiguePairs_Stresses_5 As Double
        Dim ButtWeldClassDFatiguePairs_Stresses_6 As Double
        Dim ButtWeldClassDFatiguePairs_Stresses_7 As Double
        Dim ButtWeldClassDFatiguePairs_Stresses_8 As Double
        ''' <summary>
        ''' Same eight-cycle, eight-stress layout as the curve above, matched by suffix.
        ''' </summary>
        Dim FilletWeldClassEFatiguePairs_Cycles_1 As Double
        Dim FilletWeldClassEFatiguePairs_Cycles_2 As Double
        Dim FilletWeldClassEFatiguePairs_Cycles_3 As Double
        Dim FilletWeldClassEFatiguePairs_Cycles_4 As Double
        Dim FilletWeldClassEFatiguePairs_Cycles_5 As Double
        Dim FilletWeldClassEFatiguePairs_Cycles_6 As Double
        Dim FilletWeldClassEFatiguePairs_Cycles_7 As Double
        Dim FilletWeldClassEFatiguePairs_Cycles_8 As Double
        Dim FilletWeldClassEFatiguePairs_Stresses_1 As Double
        Dim FilletWeldClassEFatiguePairs_Stresses_2 As Double
        Dim FilletWeldClassEFatiguePairs_Stresses_3 As Double
        Dim FilletWeldClassEFatiguePairs_Stresses_4 As Double
        Dim FilletWeldClassEFatiguePairs_Stresses_5 As Double
        Dim FilletWeldClassEFatiguePairs_Stresses_6 As Double
        Dim FilletWeldClassEFatiguePairs_Stresses_7 As Double
        Dim FilletWeldClassEFatiguePairs_Stresses_8 As Double
        Dim ClassFFatiguePairs_Cycles_1 As Double
        Dim ClassFFatiguePairs_Cycles_2 As Double
        Dim ClassFFatiguePairs_Cycles_3 As Double
        Dim ClassFFatiguePairs_Cycles_4 As Double
        Dim ClassFFatiguePairs_Cycles_5 As Double
        Dim ClassFFatiguePairs_Cycles_6 As Double
        Dim ClassFFatiguePairs_Cycles_7 As Double
        Dim ClassFFatiguePairs_Cycles_8 As Double
        Dim ClassFFatiguePairs_Stresses_1 As Double
        Dim ClassFFatiguePairs_Stresses_2 As Double
        Dim ClassFFatiguePairs_Stresses_3 As Double
        Dim ClassFFatiguePairs_Stresses_4 As Double
        Dim ClassFFatiguePairs_Stresses_5 As Double
        Dim ClassFFatiguePairs_Stresses_6 As Double
        Dim ClassFFatiguePairs_Stresses_7 As Double
        Dim ClassFFatiguePairs_Stresses_8 As Double
        Dim ClassGFatiguePairs_Cycles_1 As Double
        Dim ClassGFatiguePairs_Cycles_2 As Double
        Dim ClassGFatiguePairs_Cycles_3 As Double
        Dim ClassGFatiguePairs_Cycles_4 As Double
        Dim ClassGFatiguePairs_Cycles_5 As Double
        Dim ClassGFatiguePairs_Cycles_6 As Double
        Dim ClassGFatiguePairs_Cycles_7 As Double
        Dim ClassGFatiguePairs_Cycles_8 As Double
        Dim ClassGFatiguePairs_Stresses_1 As Double
        Dim ClassGFatiguePairs_Stresses_2 As Double
        Dim ClassGFatiguePairs_Stresses_3 As Double
        Dim ClassGFatiguePairs_Stresses_4 As Double
        Dim ClassGFatiguePairs_Stresses_5 As Double
        Dim ClassGFatiguePairs_Stresses_6 As Double
        Dim ClassGFatiguePairs_Stresses_7 As Double
        Dim ClassGFatiguePairs_Stresses_8 As Double
        ''' <summary>
        ''' Last of the five curves, with the same eight-pair layout; all five have exactly eight
        ''' points.
        ''' </summary>
        Dim ClassWFatiguePairs_Cycles_1 As Double
        Dim ClassWFatiguePairs_Cycles_2 As Double
        Dim ClassWFatiguePairs_Cycles_3 As Double
        Dim ClassWFatiguePairs_Cycles_4 As Double
        Dim ClassWFatiguePairs_Cycles_5 As Double
        Dim ClassWFatiguePairs_Cycles_6 As Double
        Dim ClassWFatiguePairs_Cycles_7 As Double
        Dim ClassWFatiguePairs_Cycles_8 As Double
        Dim ClassWFatiguePairs_Stresses_1 As Double
        Dim ClassWFatiguePairs_Stresses_2 As Double
        Dim ClassWFatiguePairs_Stresses_3 As Double
        Dim ClassWFatiguePairs_Stresses_4 As Double
        Dim ClassWFatiguePairs_Stresses_5 As Double
        Dim ClassWFatiguePairs_Stresses_6 As Double
        Dim ClassWFatiguePairs_Stresses_7 As Double
        Dim ClassWFatiguePairs_Stresses_8 As Double
        Dim ElasticModulusCorrection As Double
        ''' <summary>
        ''' Held as Double although the name describes a type selector, so readers compare it as a
        ''' floating value.
        ''' </summary>
        Dim AllowedCyclesMaximum_RestrainedPiping_MaterialCompositionType As Double
        Dim UTSAmbient As Double
        Dim AllowableSyStValue As Double
        ''' <summary>
        ''' Nine yield-strength slots, the same count as the thermal cases above, with suffixes
        ''' running 1 to 9.
        ''' </summary>
        Dim SY_AtTemperature_1 As Double
        Dim SY_AtTemperature_2 As Double
        Dim SY_AtTemperature_3 As Double
        Dim SY_AtTemperature_4 As Double
        Dim SY_AtTemperature_5 As Double
        Dim SY_AtTemperature_6 As Double
        Dim SY_AtTemperature_7 As Double
        Dim SY_AtTemperature_8 As Double
        Dim SY_AtTemperature_9 As Double
        ''' <summary>
        ''' Nine ultimate-strength slots, parallel by suffix to the SY_AtTemperature fields above.
        ''' </summary>
        Dim UTS_AtTemperature_1 As Double
        Dim UTS_AtTemperature_2 As Double
        Dim UTS_AtTemperature_3 As Double
        Dim UTS_AtTemperature_4 As Double
        Dim UTS_AtTemperature_5 As Double
        Dim UTS_AtTemperature_6 As Double
        Dim UTS_AtTemperature_7 As Double
        Dim UTS_AtTemperature_8 As Double
        Dim UTS_AtTemperature_9 As Double
    End Structure

    ''' <summary>
    ''' A bend record with up to three node slots, each paired by suffix with an angle field (Node1
    ''' with BendAngleToNode1, and so on). The record carries no count of used slots. An unused node
    ''' stays at its Integer default of 0, and nothing here tells it apart from a real node 0.
    ''' </summary>
    Public Structure sC2Bend
        Dim BendRadius As Double
        Dim BendType As Integer
        Dim BendAngleToNode1 As Double
        Dim Node1 As Integer
        Dim BendAngleToNode2 As Double
        Dim Node2 As Integer
        Dim BendAngleToNode3 As Double
        Dim Node3 As Integer
        ''' <summary>
        ''' Integer count, so fractional miter values cannot be stored here.
        ''' </summary>
        Dim NumMiterCuts As Integer
        Dim FittingThicknessOfBend As Double
        Dim SeamWeld As Integer
        Dim BendFlexFactor As Double
        Dim BendWeldStrengthReductionFactor As Double
        Dim OverlayThickness As Double
    End Structure

    ''' <summary>
    ''' Three translation and three rotation components for the node in DisplacementNodeNum. All six
    ''' default to zero, so a component nobody set reads as zero rather than as missing.
    ''' </summary>
    Public Structure sC2Displacement
        Dim DisplacementNodeNum As Integer
        Dim DX As Double
        Dim DY As Double
        Dim DZ As Double
        Dim RX As Double
        Dim RY As Double
        Dim RZ As Double
    End Structure

    ''' <summary>
    ''' Six limiting load components for one node, a reference axis as three direction cosines, a
    ''' flange rating and an integer method selector. The cosines are stored as given and nothing
    ''' here normalizes them, so any unit-length requirement falls on the code that fills the
    ''' record.
    ''' </summary>
    Public Structure sC2Equipment
        Dim NodeNum As Integer
        Dim LimitingLoadValue_FX As Double
        Dim LimitingLoadValue_FY As Double
        Dim LimitingLoadValue_FZ As Double
        Dim LimitingLoadValue_MX As Double
        Dim LimitingLoadValue_MY As Double
        Dim LimitingLoadValue_MZ As Double
        Dim RefAxisDirCos_CosX As Double
        Dim RefAxisDirCos_CosY As Double
        Dim RefAxisDirCos_CosZ As Double
        Dim FlangeRating As Double
        Dim InteractingMethod As Integer
    End Structure

    ''' <summary>
    ''' Four stiffnesses and an effective bellows diameter for one joint, all Double.
    ''' </summary>
    Public Structure sC2ExpansionJoint
        Dim AxialStiffness As Double
        Dim TransverseStiffness As Double
        Dim BendingStiffness As Double
        Dim TorsionalStiffness As Double
        Dim EffectiveInsideBellowsDia As Double
    End Structure

    ''' <summary>
    ''' Flange data with SYC plus nine SY slots, the same nine-step count as the temperature fields
    ''' in sC2Allowables. The rating curve is stored as 24 temperature slots followed by 24 pressure
    ''' slots, paired by suffix: point 5 is RatingCurve_Temp_5 with RatingCurve_Press_5.
    ''' </summary>
    Public Structure sC2Flange
        Dim FromTo As Integer
        Dim Method As Integer
        Dim GasketDiameter_BoltCircleDiameter As Double
        Dim BoltArea As Double
        Dim SYC As Double
        Dim SY1 As Double
        Dim SY2 As Double
        Dim SY3 As Double
        Dim SY4 As Double
        Dim SY5 As Double
        Dim SY6 As Double
        Dim SY7 As Double
        Dim SY8 As Double
        Dim SY9 As Double
        ''' <summary>
        ''' The only reference field in this record, and it starts as Nothing, so test for Nothing
        ''' before calling string members on it.
        ''' </summary>
        Dim ClassName As String
        Dim RatingCurve_Temp_1 As Double
        Dim RatingCurve_Temp_2 As Double
        Dim RatingCurve_Temp_3 As Double
        Dim RatingCurve_Temp_4 As Double
        Dim RatingCurve_Temp_5 As Double
        Dim RatingCurve_Temp_6 As Double
        Dim RatingCurve_Temp_7 As Double
        Dim RatingCurve_Temp_8 As Double
        Dim RatingCurve_Temp_9 As Double
        Dim RatingCurve_Temp_10 As Double
        Dim RatingCurve_Temp_11 As Double
        Dim RatingCurve_Temp_12 As Double
        Dim RatingCurve_Temp_13 As Double
        Dim RatingCurve_Temp_14 As Double
        Dim RatingCurve_Temp_15 As Double
        Dim RatingCurve_Temp_16 As Double
        Dim RatingCurve_Temp_17 As Double
        Dim RatingCurve_Temp_18 As Double
        Dim RatingCurve_Temp_19 As Double
        Dim RatingCurve_Temp_20 As Double
        Dim RatingCurve_Temp_21 As Double
        Dim RatingCurve_Temp_22 As Double
        Dim RatingCurve_Temp_23 As Double
        Dim RatingCurve_Temp_24 As Double
        Dim RatingCurve_Press_1 As Double
        Dim RatingCurve_Press_2 As Double
        Dim RatingCurve_Press_3 As Double
        Dim RatingCurve_Press_4 As Double
        Dim RatingCurve_Press_5 As Double
        Dim RatingCurve_Press_6 As Double
        Dim RatingCurve_Press_7 As Double
        Dim RatingCurve_Press_8 As Double
        Dim RatingCurve_Press_9 As Double
        Dim RatingCurve_Press_10 As Double
        Dim RatingCurve_Press_11 As Double
        Dim RatingCurve_Press_12 As Double
        Dim RatingCurve_Press_13 As Double
        Dim RatingCurve_Press_14 As Double
        Dim RatingCurve_Press_15 As Double
        Dim RatingCurve_Press_16 As Double
        Dim RatingCurve_Press_17 As Double
        Dim RatingCurve_Press_18 As Double
        Dim RatingCurve_Press_19 As Double
        Dim RatingCurve_Press_20 As Double
        Dim RatingCurve_Press_21 As Double
        Dim RatingCurve_Press_22 As Double
        Dim RatingCurve_Press_23 As Double
        Dim RatingCurve_Press_24 As Double
    End Structure

    ''' <summary>
    ''' Three forces and three moments at NodeNum, in the same component order as sC2Displacement.
    ''' </summary>
    Public Structure sC2ForceMoment
        Dim NodeNum As Integer
        Dim FX As Double
        Dim FY As Double
        Dim FZ As Double
        Dim MX As Double
        Dim MY As Double
        Dim MZ As Double
    End Structure

    ''' <summary>
    ''' Wraps a single field, yet is still copied by value like every other record here.
    ''' </summary>
    Public Structure sC2Misc_ElementData
        Dim MaterialID As Integer
    End Structure

    ''' <summary>
    ''' Switches are Integer rather than Boolean, so they default to 0 and are compared as numbers.
    ''' The Double fields hold temperatures, an expansion value and a shear ratio.
    ''' </summary>
    Public Structure sC2Misc_ExecutionOptions
        Dim PrintForcesOnRigidsAndExpansionJoints As Integer
        Dim PrintAlphasAndPipePropsDuringErrorChecking As Integer
        Dim ActiveBourdonPressureEffects As Integer
        Dim ActivateBranchErrorAndCoordinatePromps As Integer
        Dim ThermalBowingDeltaTemperature As Double
        Dim UseLiberalStressAllowable As Integer
        Dim UniformLoadInputInGs As Integer
        Dim StressStiffeningDueToPressure As Integer
        Dim AmbientTemperature As Double
        Dim FRPExpansion As Double
        Dim Optimizer As Integer
        Dim NextNodeSelection As Integer
        Dim FinalOrdering As Integer
        Dim CollinsOrdering As Integer
        Dim DegreeDetermination As Integer
        Dim UserControl As Integer
        Dim FRPShearRatio As Double
        Dim LaminateType As Integer
    End Structure

    ''' <summary>
    ''' Job-wide hanger defaults plus one sHangerInfo per hanger in HangerInfo. HangerInfo is a
    ''' List, hence a reference: in a new record it is Nothing and must be created before Add is
    ''' called. Copying the outer structure copies only that reference, so both copies then share
    ''' one list.
    ''' </summary>
    Public Structure sC2Misc_HangerData
        ''' <summary>
        ''' Per-hanger record. Because it is a Structure held in a List, HangerInfo(i) returns a
        ''' copy. To change a field, read the item into a variable, modify it, then assign it back
        ''' to HangerInfo(i); assigning a field straight through the indexer does not compile in VB.
        ''' </summary>
        Public Structure sHangerInfo
            Dim NodeNum As Integer
            Dim HangerStiffness As Double
            Dim AllowableLoadVariation As Double
            Dim RigidSupportDisplacementCriteria As Double
            Dim AllowedSpaceForHanger As Double
            Dim ColdLoad1 As Double
            Dim HotLoad1 As Double
            Dim UserDefinedOperatingLoad As Double
            Dim MaximumAllowedTravelLimit As Double
            Dim MultipleLoadCaseDesignOption As Double
            Dim HangerHardwareWeight As Double
            Dim ConstantEffortSupportLoad As Double
            ''' <summary>
            ''' Each length is stored beside its string and is not tied to it. Whoever sets
            ''' HangerName or HangerGUID must set the matching length too, or the two disagree.
            ''' </summary>
            Dim HangerNameLength As Integer
            Dim HangerName As String
            Dim HangerGUIDLength As Integer
            Dim HangerGUID As String
            ''' <summary>
            ''' Two anchor-node slots, paired by suffix with DOFType_1 and DOFType_2.
            ''' </summary>
            Dim AnchorNodeToBeFreed_1 As Integer
            Dim AnchorNodeToBeFreed_2 As Integer
            Dim DOFType_1 As Integer
            Dim DOFType_2 As Integer
            Dim NumberOfHangersAtLocation As Integer
            Dim HangerTableNumber As Integer
            Dim ShortRangeSpringsPermitted As Integer
            Dim ConnectingNodeNumber As Integer
        End Structure
        Dim DefaultHangerTable As Integer
        Dim DefaultAllowedLoadVariation As Double
        Dim DefaultRigidSupportDisplacementCriteria As Double
        Dim DefaultMaxAllowedTravel As Double
        ''' <summary>
        ''' The job-wide switch is a Double, while the per-hanger ShortRangeSpringsPermitted is an
        ''' Integer, so copying between them needs a conversion.
        ''' </summary>
        Dim AllowShortRangeSprings As Double
        ''' <summary>
        ''' This default is a Double, while MultiLoadCaseDesignOption below is an Integer; moving a
        ''' value between them narrows it.
        ''' </summary>
        Dim DefaultMultiLoadCaseDesignOption As Double
        Dim DefaultNumOfHangerDesignOperatingCases As Integer
        Dim DefaultColdLoadCalculationSwitch As Integer
        Dim NumHangerOperatingLoads As Integer
        Dim LoadCaseDefinitingActualColdLoads As Integer ' “User-Defined Load Case”
        Dim MultiLoadCaseDesignOption As Integer
        Dim HangerInfo As List(Of sHangerInfo)
    End Structure

    ''' <summary>
    ''' One record covers every nozzle method. The three Common_ fields come first, then four
    ''' prefixed groups (WRC297_, API650_, PD5500_, Custom_), each holding positions 4 to 22. The
    ''' record does not mark which group is in use. Unused groups keep their defaults: zero for
    ''' numbers and Nothing for the String spares.
    ''' </summary>
    Public Structure sC2Misc_NozzleData
        Dim Common_NozzleNodeNum As Integer
        Dim Common_VesselNodeNum As Integer
        Dim Common_NozzleTypeIndicator As Integer
        '########################
        Dim WRC297_NozzleOutsideDiameter As Double
        Dim WRC297_NozzleWallThickness As Double
        Dim WRC297_VesselOutsideDiameter As Double
        Dim WRC297_VesselWallThickness As Double
        Dim WRC297_VesselReinforcingPadThickness As Double
        ''' <summary>
        ''' Spare numbers give the field's position counting the three Common_ fields. For example,
        ''' WRC297_NozzleOutsideDiameter is 4 and the pad thickness is 8, so this spare is 9. The
        ''' same numbering keeps all four groups aligned slot for slot.
        ''' </summary>
        Dim WRC297_Spare9 As String
        Dim WRC297_DistToStiffeners As Double
        Dim WRC297_DistToOppositeSideStiffenersOrHead As Double
        Dim WRC297_VesselCenterlineDirectionVectorX As Double
        Dim WRC297_VesselCenterlineDirectionVectorY As Double
        Dim WRC297_VesselCenterlineDirectionVectorZ As Double
        Dim WRC297_VesselTemperature As Double
        ''' <summary>
        ''' Integer here, while the PD5500 group stores its vessel material as Double.
        ''' </summary>
        Dim WRC297_VesselMaterialNum As Integer
        Dim WRC297_Spare17 As String
        Dim WRC297_Spare18 As String
        Dim WRC297_Spare19 As String
        Dim WRC297_Spare20 As String
        Dim WRC297_Spare21 As String
        Dim WRC297_Spare22 As String
        '########################
        Dim API650_NozzleOutsideDiameter As Double
        Dim API650_NozzleWallThickness As Double
        Dim API650_TankOuterDiameter As Double
        Dim API650_TankWallThickness As Double
        ''' <summary>
        ''' In this group slot 8 is the spare and slot 9 holds a value, the reverse of the WRC297
        ''' group.
        ''' </summary>
        Dim API650_Spare8 As String
        Dim API650_ReinforcingOnShellOrNozzle As Integer
        Dim API650_NozzleHeight As Double
        Dim API650_FluidHeight As Double
        Dim API650_DisplacementVector As Integer '1 for from to tank wall to free end,-1 fromfree end to tank wall
        Dim API650_SpecificGravityOfFluid As Double
        Dim API650_TankThermalExpansionCoefficient As Double
        Dim API650_DeltaTemperature As Double
        Dim API650_ElasticModulus As Double
        ''' <summary>
        ''' Slots 17 to 22 are spares in this group, as they are in the WRC297 and PD5500 groups.
        ''' </summary>
        Dim API650_Spare17 As String
        Dim API650_Spare18 As String
        Dim API650_Spare19 As String
        Dim API650_Spare20 As String
        Dim API650_Spare21 As String
        Dim API650_Spare22 As String
        '########################
        Dim PD5500_NozzleOutsideDiameter As Double
        Dim PD5500_VesselType As Integer 'needed for custom and PD5500
        Dim PD5500_VesselOutsideDiamter As Double
        Dim PD5500_VesselWallThickness As Double
        Dim PD5500_VesselReinforcingPadThickness As Double
        Dim PD5500_Spare9 As String
        Dim PD5500_DistToStiffenersOrHead As Double 'actually to head
        Dim PD5500_DistToOppositeSideStiffenersOrHead As Double
        Dim PD5500_VesselCenterlineDirectionVectorX As Double
        Dim PD5500_VesselCenterlineDirectionVectorY As Double
        Dim PD5500_VesselCenterlineDirectionVectorZ As Double
        Dim PD5500_VesselTemperature As Double
        ''' <summary>
        ''' Double, unlike the Integer material numbers in the WRC297 and Custom groups, so any
        ''' lookup must convert it.
        ''' </summary>
        Dim PD5500_VesselMaterial As Double
        Dim PD5500_Spare17 As String
        Dim PD5500_Spare18 As String
        Dim PD5500_Spare19 As String
        Dim PD5500_Spare20 As String
        Dim PD5500_Spare21 As String
        Dim PD5500_Spare22 As String
        '########################
        Dim Custom_NozzleOutsideDiameter As Double
        Dim Custom_NozzleWallThickness As Double
        Dim Custom_VesselOutsideDiameter As Double
        Dim Custom_VesselWallThickness As Double
        Dim Custom_VesselReinforcingPadThickness As Double
        ''' <summary>
        ''' The Custom group leaves positions 9, 10, 11, 15, 17 and 18 as spares.
        ''' </summary>
        Dim Custom_Spare9 As String
        Dim Custom_Spare10 As String
        Dim Custom_Spare11 As String
        Dim Custom_VesselCenterlineDirectionVectorX As Double
        Dim Custom_VesselCenterlineDirectionVectorY As Double
        Dim Custom_VesselCenterlineDirectionVectorZ As Double
        Dim Custom_Spare15 As String
        Dim Custom_VesselMaterialNum As Integer
        Dim Custom_Spare17 As String
        Dim Custom_Spare18 As String
        ''' <summary>
        ''' The Custom group ends in four stiffnesses at positions 19 to 22, where the other groups
        ''' keep Spare19 to Spare22.
        ''' </summary>
        Dim Custom_AxialStiffness As Double
        Dim Custom_InPlaneStiffness As Double
        Dim Custom_OutOfPlaneStiffness As Double
        Dim Custom_TorsionalStiffness As Double
        '########################
    End Structure

    ''' <summary>
    ''' Three offset components for each of the two ends, From and To; all six default to zero.
    ''' </summary>
    Public Structure sC2Offset
        Dim From_Offset_X As Double
        Dim From_Offset_Y As Double
        Dim From_Offset_Z As Double
        Dim To_Offset_X As Double
        Dim To_Offset_Y As Double
        Dim To_Offset_Z As Double
    End Structure

    ''' <summary>
    ''' Diameter2 and Thickness2 hold second-end values; the record has no first-end counterparts,
    ''' and the two radii and the angle are plain Doubles.
    ''' </summary>
    Public Structure sC2Reducer
        Dim Diameter2 As Double
        Dim Thickness2 As Double
        Dim AlphaAngle As Double
        Dim R1 As Double
        Dim R2 As Double
    End Structure

    ''' <summary>
    ''' A restraint with type, stiffness, gap, friction, an optional connecting node and a direction
    ''' given as three cosines. Tag and GUID strings each have a separately stored length, which
    ''' must be kept in step by hand as in sHangerInfo.
    ''' </summary>
    Public Structure sC2Restraint
        Dim RestraintNodeNum As Integer
        Dim RestraintType As Integer
        Dim RestraintStiffness As Double
        Dim RestraintGap As Double
        Dim RestraintFrictionCoeff As Double
        Dim RestraintConnectingNode As Integer
        Dim DirCos_X As Double
        Dim DirCos_Y As Double
        Dim DirCos_Z As Double
        Dim Support_TagLength As Integer
        Dim Support_Tag As String
        Dim Support_GUIDLength As Integer
        Dim Support_GUID As String
    End Structure

    Public Structure sC2Rigid
        Dim Weight As Double
    End Structure

    ''' <summary>
    ''' Tee data whose fields match their position numbers. Counting from Node as 1, PressureIndex
    ''' is 18, so the generic Value19 to Value22 are indeed fields 19 to 22. The two notes follow,
    ''' then AxialIndex and TorsionIndex at the end rather than beside the other indices.
    ''' </summary>
    Public Structure sC2SIFTees
        Dim Node As Integer
        Dim Type As Integer
        Dim SIFI As Double
        Dim SIFO As Double
        Dim Weld As Double
        Dim FilletLength As Double
        Dim PadThk As Double
        Dim FtgRo As Double
        Dim CrotchR As Double
        Dim WeldID As Double
        Dim B1 As Double
        Dim B2 As Double
        Dim InPlaneIndex As Double
        Dim OutPlantIndex As Double
        Dim SIFTorsion As Double
        Dim SIFAxial As Double
        Dim SIFPressure As Double
        Dim PressureIndex As Double
        Dim Value19 As Double
        Dim Value20 As Double
        Dim Value21 As Double
        Dim Value22 As Double
        Dim Note1 As String
        Dim Note2 As String 'not sent to C2
        Dim AxialIndex As Double
        Dim TorsionIndex As Double
    End Structure

    ''' <summary>
    ''' Every Conversion_ factor has a Label_ string with the same suffix, 22 of each, so a new
    ''' quantity needs both. Label_UnitsName and Label_NominalDiametersAllowed are the only labels
    ''' without a factor. An unset factor is 0, not 1.
    ''' </summary>
    Public Structure sC2Units
        '------------------------------------------------------------------
        'Conversion factors
        Dim Conversion_Length As Double
        Dim Conversion_Force As Double
        Dim Conversion_Mass As Double
        ''' <summary>
        ''' Moments get separate input and output factors and labels, so values read in and values
        ''' reported can use different units.
        ''' </summary>
        Dim Conversion_MomentInput As Double
        Dim Conversion_MomentOutput As Double
        Dim Conversion_Stress As Double
        Dim Conversion_Temperature As Double
        ''' <summary>
        ''' Temperature is the only quantity with a second, offset entry besides its factor.
        ''' </summary>
        Dim Conversion_TemperatureOffset As Double
        Dim Conversion_Pressure As Double
        Dim Conversion_YoungsModulus As Double
        Dim Conversion_PipeDensity As Double
        Dim Conversion_InsulationDensity As Double
        Dim Conversion_FluidDensity As Double
        Dim Conversion_TranslationalStiffness As Double
        Dim Conversion_RotationalStiffness As Double
        Dim Conversion_UniformLoad As Double
        Dim Conversion_GLoad As Double
        Dim Conversion_WindLoad As Double
        Dim Conversion_Elevation As Double
        Dim Conversion_CompoundLength As Double
        Dim Conversion_Diameter As Double
        Dim Conversion_WallThickness As Double
        '------------------------------------------------------------------
        'Unit Labels
        Dim Label_UnitsName As String
        Dim Label_NominalDiametersAllowed As String
        Dim Label_Length As String
        Dim Label_Force As String
        Dim Label_Mass As String
        Dim Label_MomentInput As String
        Dim Label_MomentOutput As String
        Dim Label_Stress As String
        Dim Label_Temperature As String
        Dim Label_TemperatureOffset As String
        Dim Label_Pressure As String
        Dim Label_YoungsModulus As String
        Dim Label_PipeDensity As String
        Dim Label_InsulationDensity As String
        Dim Label_FluidDensity As String
        Dim Label_TranslationalStiffness As String
        Dim Label_RotationalStiffness As String
        Dim Label_UniformLoad As String
        Dim Label_GLoad As String
        Dim Label_WindLoad As String
        Dim Label_Elevation As String
        Dim Label_CompoundLength As String
        Dim Label_Diameter As String
        Dim Label_WallThickness As String
        '------------------------------------------------------------------
    End Structure

    ''' <summary>
    ''' One coefficient set serves wind and wave entries. Going by its name, the first Double does
    ''' duty as either the wind shape factor or the wave drag coefficient, while the remaining
    ''' fields are wave-only.
    ''' </summary>
    Public Structure sC2Wind
        Dim EntryType As Integer
        Dim WindShapeFactor_WaveDragCoeff As Double
        Dim WaveAddedMassCoeff As Double
        Dim WaveLiftCoeff As Double
        Dim WaveMarineGrowth As Double
        Dim WaveGrowthDensity As Double
    End Structure
End Namespace
