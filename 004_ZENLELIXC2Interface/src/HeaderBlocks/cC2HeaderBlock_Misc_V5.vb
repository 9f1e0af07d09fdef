' Turns the fixed-width text of a miscellaneous header block into element, nozzle, hanger and
' execution-option records, and renders those records back out as an HTML report.
' ParseHeaderBlockContents starts from the inherited m_HeaderContents and passes one shrinking
' string through four section readers in a fixed order. Each reader consumes its fields from the
' front of the string and hands the rest to the next. The counts NumElements, NumNozzles and
' NumHangers decide how many records are read, and the collections ElementData, NozzleData,
' HangerData and ExecutionOptions receive them; ToHTML later reads the same collections. When a
' field fails to read, parsing stops with False and, if graphical logging is on, an error message
' names the section and the 1-based record.
Imports ZENLELIX.C2Interface.Factory
Imports ZENLELIX.C2Interface.Structures
Imports ZENLELIX.PropGrid.Logger

Namespace HeaderBlocks


    ''' <summary>
    ''' Supplies the parse order, the field types and the HTML rendering for this layout of the
    ''' miscellaneous block, and declares no fields of its own. The header text, the record counts
    ''' and the collections it fills are used unqualified from the base class. Parsing and rendering
    ''' use the same slot numbering, so the numbered column headings in ToHTML line up with the
    ''' order in which the readers consume fields.
    ''' </summary>
    Public Class cC2HeaderBlock_Misc_V5
        Inherits cC2HeaderBlock_Misc

        '=========================================================================================
        ' Constructor(s)
        '-----------------------------------------------------------------------------------------
        Private Sub New()
            ' Parameterless construction is private, so code outside the class must supply
            ' generation data and a minor version. This path fills them with a fresh
            ' cHeaderBlockGenerationData and the Unknown minor version, and it can only be reached
            ' from inside the class.
            MyBase.New(New cHeaderBlockGenerationData(), Factory.cC2ModelFactory.eC2FileVersionMinor.Unknown)
        End Sub
        ''' <summary>
        ''' Public construction path: both arguments go to the base constructor unchanged, and
        ''' nothing here checks them.
        ''' </summary>
        Public Sub New(ByVal inBlockGenerationData As cHeaderBlockGenerationData, ByVal inVersionMinor As Factory.cC2ModelFactory.eC2FileVersionMinor)
            MyBase.New(inBlockGenerationData, inVersionMinor)
        End Sub

        '=========================================================================================
        ' Overrides
        '-----------------------------------------------------------------------------------------
        Friend Overrides Function ParseHeaderBlockContents(Optional inGraphicalLoggingEnabled As Boolean = True, Optional inMessageFormat As cLogManager.eStoredFonts = cLogManager.eStoredFonts.using_log_settings) As Boolean
            ' Works on a local copy of the block text. Each section reader receives the current
            ' remainder and writes the unconsumed text back into the same variable through its
            ' ByRef parameter, so the four readers must run in this order; swapped calls would
            ' make a reader start in the middle of another section's fields. The first reader that
            ' returns False ends the parse with False. Records that were already added to the
            ' collections stay there, because nothing removes them.
            Dim currentContent As String = m_HeaderContents

            ' Element
            If ParseElementContents_Element(currentContent, currentContent, inGraphicalLoggingEnabled, inMessageFormat) = False Then Return False

            ' Nozzle
            If ParseElementContents_Nozzle(currentContent, currentContent, inGraphicalLoggingEnabled, inMessageFormat) = False Then Return False

            ' Hanger
            If ParseElementContents_Hanger(currentContent, currentContent, inGraphicalLoggingEnabled, inMessageFormat) = False Then Return False

            ' Execution Options
            If ParseElementContents_ExecutionOptions(currentContent, currentContent, inGraphicalLoggingEnabled, inMessageFormat) = False Then Return False
            ' The detection summary is logged only after all four sections have parsed. A failure
            ' returns earlier, so in that case only the error for the failing field is logged.
            If inGraphicalLoggingEnabled Then cLogManager.LogManager.AddMessage(String.Format("{0} Misc Element Blocks detected", ElementData.Count), eMessageLevel.Info, inMessageFormat)
            If inGraphicalLoggingEnabled Then cLogManager.LogManager.AddMessage(String.Format("{0} Misc Nozzle Blocks detected", NozzleData.Count), eMessageLevel.Info, inMessageFormat)
            If inGraphicalLoggingEnabled Then cLogManager.LogManager.AddMessage(String.Format("{0} Misc Hanger Blocks detected", HangerData.HangerInfo.Count), eMessageLevel.Info, inMessageFormat)
            If inGraphicalLoggingEnabled Then cLogManager.LogManager.AddMessage(String.Format("{0} Misc Opteration Options detected", NozzleData.Count), eMessageLevel.Info, inMessageFormat)

            ' True means every field of every counted record was consumed. Text left after the
            ' execution options is not examined, so trailing content does not cause a failure.
            Return True
        End Function
        ''' <summary>
        ''' Reads one integer material ID per element, NumElements times, and appends each to
        ''' ElementData in file order, so element n sits at list index n-1. When NumElements is zero
        ''' or negative the loop body never runs, nothing is added and the text passes through
        ''' unchanged. On failure the method returns before it assigns outRemainingString, so the
        ''' caller's remainder does not move forward.
        ''' </summary>
        Private Function ParseElementContents_Element(ByVal inStartingString As String, ByRef outRemainingString As String, Optional inGraphicalLoggingEnabled As Boolean = True, Optional inMessageFormat As cLogManager.eStoredFonts = cLogManager.eStoredFonts.using_log_settings) As Boolean
            Dim currentContent As String = inStartingString

            ' Read Elements Data
            For index As Integer = 1 To NumElements
                ' A new record is created on each pass, so no value from the previous element
                ' carries over into the next one.
                Dim newData As New sC2Misc_ElementData
                ' Each element takes one 13-wide integer field. The reader stores the parsed value
                ' in MaterialID and replaces currentContent with the text after that field, which
                ' is how the loop moves forward through the block.
                If Not ReadInteger(currentContent, 13, newData.MaterialID, currentContent) Then
                    ' The message uses the 1-based loop index, the same numbering the HTML report
                    ' shows as id(n).
                    If inGraphicalLoggingEnabled Then cLogManager.LogManager.AddMessage(String.Format("Misc Element {0} - Unable to read Material ID", index), eMessageLevel.Error, inMessageFormat)
                    ' The return comes before the add, so a partly read element never enters
                    ' ElementData; the elements read before the failure stay in the list.
                    Return False
                End If

                ' Add block
                ElementData.Add(newData)
            Next

            ' Resolve
            outRemainingString = currentContent
            Return True
        End Function
        ''' <summary>
        ''' Reads NumNozzles nozzle records into NozzleData. Each record starts with three common
        ''' integers: nozzle node, vessel node and type indicator. The indicator then picks a
        ''' variant reader for the rest of the record. Each of the four variant readers consumes
        ''' seventeen further fields, so a record is twenty fields long whatever its type, and the
        ''' next record or section starts right after it.
        ''' </summary>
        Private Function ParseElementContents_Nozzle(ByVal inStartingString As String, ByRef outRemainingString As String, Optional inGraphicalLoggingEnabled As Boolean = True, Optional inMessageFormat As cLogManager.eStoredFonts = cLogManager.eStoredFonts.using_log_settings) As Boolean
            Dim currentContent As String = inStartingString

            ' Check for nozzle records
            If NumNozzles = 0 Then
                ' With no nozzles there is nothing to consume. The remainder is handed back
                ' unchanged and NozzleData is not touched.
                outRemainingString = currentContent
                Return True
            End If

            ' Read Nozzles Data
            For index As Integer = 1 To NumNozzles

                ' Read Common Nozzle Data
                Dim newData As New sC2Misc_NozzleData

                ' Read Common Nozzle Data
                If Not ReadInteger(currentContent, 13, newData.Common_NozzleNodeNum, currentContent) Then
                    If inGraphicalLoggingEnabled Then cLogManager.LogManager.AddMessage(String.Format("Misc Nozzle {0} - Unable to read Nozzle Node Number", index), eMessageLevel.Error, inMessageFormat)
                    ' Returning here leaves NozzleData with only the nozzles completed before this
                    ' one; the current record is dropped.
                    Return False
                End If
                ' The vessel node is the second common field. These three reads fill slots 1, 2
                ' and 3 of the HTML nozzle tables, in that order.
                If Not ReadInteger(currentContent, 13, newData.Common_VesselNodeNum, currentContent) Then
                    If inGraphicalLoggingEnabled Then cLogManager.LogManager.AddMessage(String.Format("Misc Nozzle {0} - Unable to read Vessel Node Number", index), eMessageLevel.Error, inMessageFormat)
                    Return False
                End If
                ' The indicator has to be read before any variant field, because the Select below
                ' uses it to decide how the following seventeen fields are interpreted.
                If Not ReadInteger(currentContent, 13, newData.Common_NozzleTypeIndicator, currentContent) Then
                    If inGraphicalLoggingEnabled Then cLogManager.LogManager.AddMessage(String.Format("Misc Nozzle {0} - Unable to read Nozzle Type Indicator", index), eMessageLevel.Error, inMessageFormat)
                    Return False
                End If

                ' Worked example: a record whose third field reads 1 goes to the API 650 reader,
                ' which treats slots 6 and 7 as tank outer diameter and wall thickness, where
                ' WRC-297 reads vessel dimensions. A value of 4 or -1 matches no case and stops
                ' the parse. Each variant reader gets newData by reference, so the three common
                ' fields already stored stay in the same record and the variant fields are added
                ' to it.
                Select Case newData.Common_NozzleTypeIndicator
                    Case 0 ' WRC-297
                        ' The variant readers use the same idiom as the section readers:
                        ' currentContent is both the source and the ByRef destination, so the
                        ' variant fields are read straight after the three common integers.
                        If Not ParseElementContents_Nozzle_WRC297(index, currentContent, currentContent, newData, inGraphicalLoggingEnabled, inMessageFormat) Then Return False

                    Case 1 ' API650
                        If Not ParseElementContents_Nozzle_API650(index, currentContent, currentContent, newData, inGraphicalLoggingEnabled, inMessageFormat) Then Return False

                    Case 2 ' PD5500
                        If Not ParseElementContents_Nozzle_PD5500(index, currentContent, currentContent, newData, inGraphicalLoggingEnabled, inMessageFormat) Then Return False

                    Case 3 ' Custom
                        If Not ParseElementContents_Nozzle_Custom(index, currentContent, currentContent, newData, inGraphicalLoggingEnabled, inMessageFormat) Then Return False

                    ' Any indicator outside 0 to 3 ends the parse with False instead of guessing a
                    ' layout, and the record is not added.
                    Case Else
                        If inGraphicalLoggingEnabled Then cLogManager.LogManager.AddMessage(String.Format("Misc Nozzle {0} - Unknown Nozzle Type Indicator Encountered", index), eMessageLevel.Error, inMessageFormat)
                        Return False
                End Select

                ' The record is added only after its variant reader succeeds, so NozzleData never
                ' holds a partly read nozzle.
                NozzleData.Add(newData)
            Next

            ' Resolve
            outRemainingString = currentContent
            Return True
        End Function
        ''' <summary>
        ''' Fills the WRC-297 fields of a nozzle record, slots 4 to 22. Dimensions, distances, the
        ''' vessel centerline direction components and the temperature are doubles. The vessel
        ''' material number is an integer. The spare slots are read as text, so their content is
        ''' kept as found and is never parsed as a number. inDataIndex is used only in error
        ''' messages. outData is ByRef, so the values go directly into the caller's record.
        ''' </summary>
        Private Function ParseElementContents_Nozzle_WRC297(ByVal inDataIndex As Integer, ByVal inStartingString As String, ByRef outRemainingString As String, ByRef outData As sC2Misc_NozzleData, Optional inGraphicalLoggingEnabled As Boolean = True, Optional inMessageFormat As cLogManager.eStoredFonts = cLogManager.eStoredFonts.using_log_settings) As Boolean
            Dim currentContent As String = inStartingString

            ' Slot 4, the nozzle outside diameter, is the first field after the common integers.
            ' Each successful read shortens currentContent by one field.
            If Not ReadDouble(currentContent, 13, outData.WRC297_NozzleOutsideDiameter, currentContent) Then
                If inGraphicalLoggingEnabled Then cLogManager.LogManager.AddMessage(String.Format("Misc Nozzle {0} - Unable to read Nozzle Outside Diameter", inDataIndex), eMessageLevel.Error, inMessageFormat)
                Return False
            End If
            If Not ReadDouble(currentContent, 13, outData.WRC297_NozzleWallThickness, currentContent) Then
                If inGraphicalLoggingEnabled Then cLogManager.LogManager.AddMessage(String.Format("Misc Nozzle {0} - Unable to read Nozzle Wall Thickness", inDataIndex), eMessageLevel.Error, inMessageFormat)
                Return False
            End If
            ' Slots 6 to 8 hold vessel outside diameter, vessel wall thickness and reinforcing pad
            ' thickness, all read as doubles.
            If Not ReadDouble(currentContent, 13, outData.WRC297_VesselOutsideDiameter, currentContent) Then
                If inGraphicalLoggingEnabled Then cLogManager.LogManager.AddMessage(String.Format("Misc Nozzle {0} - Unable to read Vessel Outside Diameter", inDataIndex), eMessageLevel.Error, inMessageFormat)
                Return False
            End If
            If Not ReadDouble(currentContent, 13, outData.WRC297_VesselWallThickness, currentContent) Then
                If inGraphicalLoggingEnabled Then cLogManager.LogManager.AddMessage(String.Format("Misc Nozzle {0} - Unable to read Vessel Wall Thickness", inDataIndex), eMessageLevel.Error, inMessageFormat)
                Return False
            End If
            If Not ReadDouble(currentContent, 13, outData.WRC297_VesselReinforcingPadThickness, currentContent) Then
                If inGraphicalLoggingEnabled Then cLogManager.LogManager.AddMessage(String.Format("Misc Nozzle {0} - Unable to read Vessel Reinforcing Pad Thickness", inDataIndex), eMessageLevel.Error, inMessageFormat)
                Return False
            End If
            ' Slot 9 is read as text, so its content does not have to be numeric; it is still
            ' consumed to keep the later fields in position.
            If Not ReadString(currentContent, 13, outData.WRC297_Spare9, currentContent) Then
                If inGraphicalLoggingEnabled Then cLogManager.LogManager.AddMessage(String.Format("Misc Nozzle {0} - Unable to read Spare 9", inDataIndex), eMessageLevel.Error, inMessageFormat)
                Return False
            End If
            ' Slots 10 and 11 are the two stiffener-or-head distances, read as doubles one after
            ' the other.
            If Not ReadDouble(currentContent, 13, outData.WRC297_DistToStiffeners, currentContent) Then
                If inGraphicalLoggingEnabled Then cLogManager.LogManager.AddMessage(String.Format("Misc Nozzle {0} - Unable to read Distance to Stiffeners", inDataIndex), eMessageLevel.Error, inMessageFormat)
                Return False
            End If
            If Not ReadDouble(currentContent, 13, outData.WRC297_DistToOppositeSideStiffenersOrHead, currentContent) Then
                If inGraphicalLoggingEnabled Then cLogManager.LogManager.AddMessage(String.Format("Misc Nozzle {0} - Unable to read Distance to Opposite Side Stiffeners or Head", inDataIndex), eMessageLevel.Error, inMessageFormat)
                Return False
            End If
            ' Slots 12 to 14 are the X, Y and Z components of the vessel centerline direction,
            ' read in that order as three consecutive doubles.
            If Not ReadDouble(currentContent, 13, outData.WRC297_VesselCenterlineDirectionVectorX, currentContent) Then
                If inGraphicalLoggingEnabled Then cLogManager.LogManager.AddMessage(String.Format("Misc Nozzle {0} - Unable to read Vessel Centerline Direction Vector X", inDataIndex), eMessageLevel.Error, inMessageFormat)
                Return False
            End If
            If Not ReadDouble(currentContent, 13, outData.WRC297_VesselCenterlineDirectionVectorY, currentContent) Then
                If inGraphicalLoggingEnabled Then cLogManager.LogManager.AddMessage(String.Format("Misc Nozzle {0} - Unable to read Vessel Centerline Direction Y", inDataIndex), eMessageLevel.Error, inMessageFormat)
                Return False
            End If
            If Not ReadDouble(currentContent, 13, outData.WRC297_VesselCenterlineDirectionVectorZ, currentContent) Then
                If inGraphicalLoggingEnabled Then cLogManager.LogManager.AddMessage(String.Format("Misc Nozzle {0} - Unable to read Centerline Direction Vector Z", inDataIndex), eMessageLevel.Error, inMessageFormat)
                Return False
            End If
            ' Slot 15, the vessel temperature, is a double here; the Custom variant keeps this
            ' slot as spare text instead.
            If Not ReadDouble(currentContent, 13, outData.WRC297_VesselTemperature, currentContent) Then
                If inGraphicalLoggingEnabled Then cLogManager.LogManager.AddMessage(String.Format("Misc Nozzle {0} - Unable to read Vessel Temperature", inDataIndex), eMessageLevel.Error, inMessageFormat)
                Return False
            End If
            ' Slot 16, the vessel material number, is read as an integer in this variant.
            If Not ReadInteger(currentContent, 13, outData.WRC297_VesselMaterialNum, currentContent) Then
                If inGraphicalLoggingEnabled Then cLogManager.LogManager.AddMessage(String.Format("Misc Nozzle {0} - Unable to read Vessel Material Number", inDataIndex), eMessageLevel.Error, inMessageFormat)
                Return False
            End If
            ' Slots 17 and 18 are not read from the text. They are set to empty strings and the
            ' reader goes straight on to slot 19, so this variant consumes seventeen fields even
            ' though the slots are numbered up to 22. Reading them here would consume two more
            ' fields and move every later field of this and the following records.
            outData.WRC297_Spare17 = "" ' WRC297_Spare17 (Packing Card)
            outData.WRC297_Spare18 = "" ' WRC297_Spare18 (Packing Card)
            ' Slots 19 to 22 are spare text. They are still consumed so that the next nozzle
            ' record, or the hanger section, starts at the right place.
            If Not ReadString(currentContent, 13, outData.WRC297_Spare19, currentContent) Then
                If inGraphicalLoggingEnabled Then cLogManager.LogManager.AddMessage(String.Format("Misc Nozzle {0} - Unable to read Spare 19", inDataIndex), eMessageLevel.Error, inMessageFormat)
                Return False
            End If
            If Not ReadString(currentContent, 13, outData.WRC297_Spare20, currentContent) Then
                If inGraphicalLoggingEnabled Then cLogManager.LogManager.AddMessage(String.Format("Misc Nozzle {0} - Unable to read Spare 20", inDataIndex), eMessageLevel.Error, inMessageFormat)
                Return False
            End If
            If Not ReadString(currentContent, 13, outData.WRC297_Spare21, currentContent) Then
                If inGraphicalLoggingEnabled Then cLogManager.LogManager.AddMessage(String.Format("Misc Nozzle {0} - Unable to read Spare 21", inDataIndex), eMessageLevel.Error, inMessageFormat)
                Return False
            End If
            If Not ReadString(currentContent, 13, outData.WRC297_Spare22, currentContent) Then
                If inGraphicalLoggingEnabled Then cLogManager.LogManager.AddMessage(String.Format("Misc Nozzle {0} - Unable to read Spare 22", inDataIndex), eMessageLevel.Error, inMessageFormat)
                Return False
            End If

            ' Resolve
            outRemainingString = currentContent
            Return True
        End Function
        ''' <summary>
        ''' Fills the API 650 tank-nozzle variant. Slots 4 and 5 match WRC-297 (nozzle diameter and
        ''' wall). Slots 6 and 7 hold tank diameter and wall, and slot 8 is spare text. Slots 9 and
        ''' 12 are integer codes and the rest are doubles. Like the other variants it consumes
        ''' seventeen fields and skips slots 17 and 18.
        ''' </summary>
        Private Function ParseElementContents_Nozzle_API650(ByVal inDataIndex As Integer, ByVal inStartingString As String, ByRef outRemainingString As String, ByRef outData As sC2Misc_NozzleData, Optional inGraphicalLoggingEnabled As Boolean = True, Optional inMessageFormat As cLogManager.eStoredFonts = cLogManager.eStoredFonts.using_log_settings) As Boolean
            Dim currentContent As String = inStartingString

            ' Slots 4 and 5 mean the same here as in WRC-297 and Custom: nozzle outside diameter
            ' and nozzle wall thickness.
            If Not ReadDouble(currentContent, 13, outData.API650_NozzleOutsideDiameter, currentContent) Then
                If inGraphicalLoggingEnabled Then cLogManager.LogManager.AddMessage(String.Format("Misc Nozzle {0} - Unable to read Nozzle Outside Diameter", inDataIndex), eMessageLevel.Error, inMessageFormat)
                Return False
            End If
            If Not ReadDouble(currentContent, 13, outData.API650_NozzleWallThickness, currentContent) Then
                If inGraphicalLoggingEnabled Then cLogManager.LogManager.AddMessage(String.Format("Misc Nozzle {0} - Unable to read Nozzle Wall Thickness", inDataIndex), eMessageLevel.Error, inMessageFormat)
                Return False
            End If
            If Not ReadDouble(currentContent, 13, outData.API650_TankOuterDiameter, currentContent) Then
                If inGraphicalLoggingEnabled Then cLogManager.LogManager.AddMessage(String.Format("Misc Nozzle {0} - Unable to read Tank Outer Diameter", inDataIndex), eMessageLevel.Error, inMessageFormat)
                Return False
            End If
            If Not ReadDouble(currentContent, 13, outData.API650_TankWallThickness, currentContent) Then
                If inGraphicalLoggingEnabled Then cLogManager.LogManager.AddMessage(String.Format("Misc Nozzle {0} - Unable to read Tank Wall Thickness", inDataIndex), eMessageLevel.Error, inMessageFormat)
                Return False
            End If
            ' Slot 8 lies between the tank dimensions and the reinforcement flag. It is kept as
            ' text and nothing in this class uses it as a number.
            If Not ReadString(currentContent, 13, outData.API650_Spare8, currentContent) Then
                If inGraphicalLoggingEnabled Then cLogManager.LogManager.AddMessage(String.Format("Misc Nozzle {0} - Unable to read Spare 8", inDataIndex), eMessageLevel.Error, inMessageFormat)
                Return False
            End If
            ' An integer code. The HTML heading documents 1 for shell and 2 for nozzle, but the
            ' parser does not check the range and stores any integer it reads.
            If Not ReadInteger(currentContent, 13, outData.API650_ReinforcingOnShellOrNozzle, currentContent) Then
                If inGraphicalLoggingEnabled Then cLogManager.LogManager.AddMessage(String.Format("Misc Nozzle {0} - Unable to read Reinforcing On Shell or Nozzle", inDataIndex), eMessageLevel.Error, inMessageFormat)
                Return False
            End If
            ' Nozzle height and fluid height, slots 10 and 11, are doubles read one after the
            ' other.
            If Not ReadDouble(currentContent, 13, outData.API650_NozzleHeight, currentContent) Then
                If inGraphicalLoggingEnabled Then cLogManager.LogManager.AddMessage(String.Format("Misc Nozzle {0} - Unable to read Nozzle Height", inDataIndex), eMessageLevel.Error, inMessageFormat)
                Return False
            End If
            If Not ReadDouble(currentContent, 13, outData.API650_FluidHeight, currentContent) Then
                If inGraphicalLoggingEnabled Then cLogManager.LogManager.AddMessage(String.Format("Misc Nozzle {0} - Unable to read Fluid Height", inDataIndex), eMessageLevel.Error, inMessageFormat)
                Return False
            End If
            ' Another integer code. The report heading gives 1 to 9, with 0 for unused, and again
            ' whatever integer is present is stored without a range check.
            If Not ReadInteger(currentContent, 13, outData.API650_DisplacementVector, currentContent) Then
                If inGraphicalLoggingEnabled Then cLogManager.LogManager.AddMessage(String.Format("Misc Nozzle {0} - Unable to read Displacement Vector", inDataIndex), eMessageLevel.Error, inMessageFormat)
                Return False
            End If
            ' Slots 13 to 16 are fluid and material properties, all doubles: specific gravity,
            ' tank thermal expansion coefficient, temperature change and elastic modulus.
            If Not ReadDouble(currentContent, 13, outData.API650_SpecificGravityOfFluid, currentContent) Then
                If inGraphicalLoggingEnabled Then cLogManager.LogManager.AddMessage(String.Format("Misc Nozzle {0} - Unable to read Specific Gravity of Fluid", inDataIndex), eMessageLevel.Error, inMessageFormat)
                Return False
            End If
            If Not ReadDouble(currentContent, 13, outData.API650_TankThermalExpansionCoefficient, currentContent) Then
                If inGraphicalLoggingEnabled Then cLogManager.LogManager.AddMessage(String.Format("Misc Nozzle {0} - Unable to read Tank Thermal Expansion Coefficient", inDataIndex), eMessageLevel.Error, inMessageFormat)
                Return False
            End If
            If Not ReadDouble(currentContent, 13, outData.API650_DeltaTemperature, currentContent) Then
                If inGraphicalLoggingEnabled Then cLogManager.LogManager.AddMessage(String.Format("Misc Nozzle {0} - Unable to read Delta Temperature", inDataIndex), eMessageLevel.Error, inMessageFormat)
                Return False
            End If
            If Not ReadDouble(currentContent, 13, outData.API650_ElasticModulus, currentContent) Then
                If inGraphicalLoggingEnabled Then cLogManager.LogManager.AddMessage(String.Format("Misc Nozzle {0} - Unable to read Elastic Modulus", inDataIndex), eMessageLevel.Error, inMessageFormat)
                Return False
            End If
            ' As in every variant, slots 17 and 18 take no space in the text. They are set to
            ' empty strings, so the HTML shows blank cells for them.
            outData.API650_Spare17 = "" ' API650_Spare17 (Packing Card)
            outData.API650_Spare18 = "" ' API650_Spare18 (Packing Card)
            ' Slots 19 to 22 are spare text, consumed so the next record starts at its nozzle node
            ' field.
            If Not ReadString(currentContent, 13, outData.API650_Spare19, currentContent) Then
                If inGraphicalLoggingEnabled Then cLogManager.LogManager.AddMessage(String.Format("Misc Nozzle {0} - Unable to read Spare 19", inDataIndex), eMessageLevel.Error, inMessageFormat)
                Return False
            End If
            If Not ReadString(currentContent, 13, outData.API650_Spare20, currentContent) Then
                If inGraphicalLoggingEnabled Then cLogManager.LogManager.AddMessage(String.Format("Misc Nozzle {0} - Unable to read Spare 20", inDataIndex), eMessageLevel.Error, inMessageFormat)
                Return False
            End If
            If Not ReadString(currentContent, 13, outData.API650_Spare21, currentContent) Then
                If inGraphicalLoggingEnabled Then cLogManager.LogManager.AddMessage(String.Format("Misc Nozzle {0} - Unable to read Spare 21", inDataIndex), eMessageLevel.Error, inMessageFormat)
                Return False
            End If
            If Not ReadString(currentContent, 13, outData.API650_Spare22, currentContent) Then
                If inGraphicalLoggingEnabled Then cLogManager.LogManager.AddMessage(String.Format("Misc Nozzle {0} - Unable to read Spare 22", inDataIndex), eMessageLevel.Error, inMessageFormat)
                Return False
            End If

            ' Resolve
            outRemainingString = currentContent
            Return True
        End Function
        ''' <summary>
        ''' Fills the PD 5500 variant. Slot 5 holds an integer vessel type, where the other variants
        ''' hold nozzle wall thickness, and slot 16, the vessel material, is read with the double
        ''' reader. The rest follows WRC-297: vessel dimensions, a spare at slot 9, two distances,
        ''' the centerline vector, the temperature, the two unread packing slots and four spare
        ''' strings.
        ''' </summary>
        Private Function ParseElementContents_Nozzle_PD5500(ByVal inDataIndex As Integer, ByVal inStartingString As String, ByRef outRemainingString As String, ByRef outData As sC2Misc_NozzleData, Optional inGraphicalLoggingEnabled As Boolean = True, Optional inMessageFormat As cLogManager.eStoredFonts = cLogManager.eStoredFonts.using_log_settings) As Boolean
            Dim currentContent As String = inStartingString

            ' Only the nozzle outside diameter is read for the nozzle itself; the vessel type
            ' comes next, and no nozzle wall thickness is read in this variant.
            If Not ReadDouble(currentContent, 13, outData.PD5500_NozzleOutsideDiameter, currentContent) Then
                If inGraphicalLoggingEnabled Then cLogManager.LogManager.AddMessage(String.Format("Misc Nozzle {0} - Unable to read Nozzle Outside Diameter", inDataIndex), eMessageLevel.Error, inMessageFormat)
                Return False
            End If
            ' The vessel type is an integer. The report heading documents 0 for cylinder and 1 for
            ' sphere, but any integer read is stored.
            If Not ReadInteger(currentContent, 13, outData.PD5500_VesselType, currentContent) Then
                If inGraphicalLoggingEnabled Then cLogManager.LogManager.AddMessage(String.Format("Misc Nozzle {0} - Unable to read Vessel Type", inDataIndex), eMessageLevel.Error, inMessageFormat)
                Return False
            End If
            If Not ReadDouble(currentContent, 13, outData.PD5500_VesselOutsideDiamter, currentContent) Then
                If inGraphicalLoggingEnabled Then cLogManager.LogManager.AddMessage(String.Format("Misc Nozzle {0} - Unable to read Vessel Outside Diameter", inDataIndex), eMessageLevel.Error, inMessageFormat)
                Return False
            End If
            If Not ReadDouble(currentContent, 13, outData.PD5500_VesselWallThickness, currentContent) Then
                If inGraphicalLoggingEnabled Then cLogManager.LogManager.AddMessage(String.Format("Misc Nozzle {0} - Unable to read Vessel Wall Thickness", inDataIndex), eMessageLevel.Error, inMessageFormat)
                Return False
            End If
            If Not ReadDouble(currentContent, 13, outData.PD5500_VesselReinforcingPadThickness, currentContent) Then
                If inGraphicalLoggingEnabled Then cLogManager.LogManager.AddMessage(String.Format("Misc Nozzle {0} - Unable to read Vessel Reinforcing Pad Thickness", inDataIndex), eMessageLevel.Error, inMessageFormat)
                Return False
            End If
            ' Spare slot 9, consumed as text so the distances land in slots 10 and 11.
            If Not ReadString(currentContent, 13, outData.PD5500_Spare9, currentContent) Then
                If inGraphicalLoggingEnabled Then cLogManager.LogManager.AddMessage(String.Format("Misc Nozzle {0} - Unable to read Spare 9", inDataIndex), eMessageLevel.Error, inMessageFormat)
                Return False
            End If
            ' Slots 10 to 15 follow the WRC-297 order: two distances, three centerline components
            ' and the temperature, all doubles.
            If Not ReadDouble(currentContent, 13, outData.PD5500_DistToStiffenersOrHead, currentContent) Then
                If inGraphicalLoggingEnabled Then cLogManager.LogManager.AddMessage(String.Format("Misc Nozzle {0} - Unable to read Distance to Stiffeners or Head", inDataIndex), eMessageLevel.Error, inMessageFormat)
                Return False
            End If
            If Not ReadDouble(currentContent, 13, outData.PD5500_DistToOppositeSideStiffenersOrHead, currentContent) Then
                If inGraphicalLoggingEnabled Then cLogManager.LogManager.AddMessage(String.Format("Misc Nozzle {0} - Unable to read Distance to Opposite Side Stiffeners or Head", inDataIndex), eMessageLevel.Error, inMessageFormat)
                Return False
            End If
            If Not ReadDouble(currentContent, 13, outData.PD5500_VesselCenterlineDirectionVectorX, currentContent) Then
                If inGraphicalLoggingEnabled Then cLogManager.LogManager.AddMessage(String.Format("Misc Nozzle {0} - Unable to read Vessel Centerline Direction Vector X", inDataIndex), eMessageLevel.Error, inMessageFormat)
                Return False
            End If
            If Not ReadDouble(currentContent, 13, outData.PD5500_VesselCenterlineDirectionVectorY, currentContent) Then
                If inGraphicalLoggingEnabled Then cLogManager.LogManager.AddMessage(String.Format("Misc Nozzle {0} - Unable to read Vessel Centerline Direction Vector Y", inDataIndex), eMessageLevel.Error, inMessageFormat)
                Return False
            End If
            If Not ReadDouble(currentContent, 13, outData.PD5500_VesselCenterlineDirectionVectorZ, currentContent) Then
                If inGraphicalLoggingEnabled Then cLogManager.LogManager.AddMessage(String.Format("Misc Nozzle {0} - Unable to read Vessel Centerline Direction Vector Z", inDataIndex), eMessageLevel.Error, inMessageFormat)
                Return False
            End If
            If Not ReadDouble(currentContent, 13, outData.PD5500_VesselTemperature, currentContent) Then
                If inGraphicalLoggingEnabled Then cLogManager.LogManager.AddMessage(String.Format("Misc Nozzle {0} - Unable to read Vessel Temperature", inDataIndex), eMessageLevel.Error, inMessageFormat)
                Return False
            End If
            ' The material is read with the double reader here, while WRC-297 and Custom read the
            ' same slot with the integer reader.
            If Not ReadDouble(currentContent, 13, outData.PD5500_VesselMaterial, currentContent) Then
                If inGraphicalLoggingEnabled Then cLogManager.LogManager.AddMessage(String.Format("Misc Nozzle {0} - Unable to read Vessel Material", inDataIndex), eMessageLevel.Error, inMessageFormat)
                Return False
            End If
            ' Packing slots 17 and 18 are set to empty strings and nothing is consumed for them.
            outData.PD5500_Spare17 = "" ' PD5500_Spare17 (Packing Card)
            outData.PD5500_Spare18 = "" ' PD5500_Spare18 (Packing Card)
            ' The last four spare slots are consumed as text to keep following records aligned.
            If Not ReadString(currentContent, 13, outData.PD5500_Spare19, currentContent) Then
                If inGraphicalLoggingEnabled Then cLogManager.LogManager.AddMessage(String.Format("Misc Nozzle {0} - Unable to read Spare 19", inDataIndex), eMessageLevel.Error, inMessageFormat)
                Return False
            End If
            If Not ReadString(currentContent, 13, outData.PD5500_Spare20, currentContent) Then
                If inGraphicalLoggingEnabled Then cLogManager.LogManager.AddMessage(String.Format("Misc Nozzle {0} - Unable to read Spare 20", inDataIndex), eMessageLevel.Error, inMessageFormat)
                Return False
            End If
            If Not ReadString(currentContent, 13, outData.PD5500_Spare21, currentContent) Then
                If inGraphicalLoggingEnabled Then cLogManager.LogManager.AddMessage(String.Format("Misc Nozzle {0} - Unable to read Spare 21", inDataIndex), eMessageLevel.Error, inMessageFormat)
                Return False
            End If
            If Not ReadString(currentContent, 13, outData.PD5500_Spare22, currentContent) Then
                If inGraphicalLoggingEnabled Then cLogManager.LogManager.AddMessage(String.Format("Misc Nozzle {0} - Unable to read Spare 22", inDataIndex), eMessageLevel.Error, inMessageFormat)
                Return False
            End If

            ' Resolve
            outRemainingString = currentContent
            Return True
        End Function
        ''' <summary>
        ''' Fills the user-defined variant. It reuses geometry slots 4 to 8. Slots 9 to 11 and 15
        ''' are spare text. The centerline vector stays at 12 to 14 and the integer material number
        ''' at 16. Slots 19 to 22 hold four stiffness doubles, so this is the only variant whose
        ''' last four slots carry numbers rather than spare text.
        ''' </summary>
        Private Function ParseElementContents_Nozzle_Custom(ByVal inDataIndex As Integer, ByVal inStartingString As String, ByRef outRemainingString As String, ByRef outData As sC2Misc_NozzleData, Optional inGraphicalLoggingEnabled As Boolean = True, Optional inMessageFormat As cLogManager.eStoredFonts = cLogManager.eStoredFonts.using_log_settings) As Boolean
            Dim currentContent As String = inStartingString

            If Not ReadDouble(currentContent, 13, outData.Custom_NozzleOutsideDiameter, currentContent) Then
                If inGraphicalLoggingEnabled Then cLogManager.LogManager.AddMessage(String.Format("Misc Nozzle {0} - Unable to read Nozzle Outside Diameter", inDataIndex), eMessageLevel.Error, inMessageFormat)
                Return False
            End If
            If Not ReadDouble(currentContent, 13, outData.Custom_NozzleWallThickness, currentContent) Then
                If inGraphicalLoggingEnabled Then cLogManager.LogManager.AddMessage(String.Format("Misc Nozzle {0} - Unable to read Nozzle Wall Thickness", inDataIndex), eMessageLevel.Error, inMessageFormat)
                Return False
            End If
            If Not ReadDouble(currentContent, 13, outData.Custom_VesselOutsideDiameter, currentContent) Then
                If inGraphicalLoggingEnabled Then cLogManager.LogManager.AddMessage(String.Format("Misc Nozzle {0} - Unable to read Vessel Outside Diameter", inDataIndex), eMessageLevel.Error, inMessageFormat)
                Return False
            End If
            If Not ReadDouble(currentContent, 13, outData.Custom_VesselWallThickness, currentContent) Then
                If inGraphicalLoggingEnabled Then cLogManager.LogManager.AddMessage(String.Format("Misc Nozzle {0} - Unable to read Vessel Wall Thickness", inDataIndex), eMessageLevel.Error, inMessageFormat)
                Return False
            End If
            If Not ReadDouble(currentContent, 13, outData.Custom_VesselReinforcingPadThickness, currentContent) Then
                If inGraphicalLoggingEnabled Then cLogManager.LogManager.AddMessage(String.Format("Misc Nozzle {0} - Unable to read Vessel Reinforcing Pad Thickness", inDataIndex), eMessageLevel.Error, inMessageFormat)
                Return False
            End If
            ' Three spare text fields in a row, slots 9 to 11. Consuming them puts the centerline
            ' vector at slots 12 to 14, where the other variants keep it.
            If Not ReadString(currentContent, 13, outData.Custom_Spare9, currentContent) Then
                If inGraphicalLoggingEnabled Then cLogManager.LogManager.AddMessage(String.Format("Misc Nozzle {0} - Unable to read Spare 9", inDataIndex), eMessageLevel.Error, inMessageFormat)
                Return False
            End If
            If Not ReadString(currentContent, 13, outData.Custom_Spare10, currentContent) Then
                If inGraphicalLoggingEnabled Then cLogManager.LogManager.AddMessage(String.Format("Misc Nozzle {0} - Unable to read Spare 10", inDataIndex), eMessageLevel.Error, inMessageFormat)
                Return False
            End If
            If Not ReadString(currentContent, 13, outData.Custom_Spare11, currentContent) Then
                If inGraphicalLoggingEnabled Then cLogManager.LogManager.AddMessage(String.Format("Misc Nozzle {0} - Unable to read Spare 11", inDataIndex), eMessageLevel.Error, inMessageFormat)
                Return False
            End If
            ' Centerline components X, Y and Z in slots 12 to 14, in the same positions as in
            ' WRC-297 and PD5500.
            If Not ReadDouble(currentContent, 13, outData.Custom_VesselCenterlineDirectionVectorX, currentContent) Then
                If inGraphicalLoggingEnabled Then cLogManager.LogManager.AddMessage(String.Format("Misc Nozzle {0} - Unable to read Centerline Direction Vector X", inDataIndex), eMessageLevel.Error, inMessageFormat)
                Return False
            End If
            If Not ReadDouble(currentContent, 13, outData.Custom_VesselCenterlineDirectionVectorY, currentContent) Then
                If inGraphicalLoggingEnabled Then cLogManager.LogManager.AddMessage(String.Format("Misc Nozzle {0} - Unable to read Centerline Direction Vector Y", inDataIndex), eMessageLevel.Error, inMessageFormat)
                Return False
            End If
            If Not ReadDouble(currentContent, 13, outData.Custom_VesselCenterlineDirectionVectorZ, currentContent) Then
                If inGraphicalLoggingEnabled Then cLogManager.LogManager.AddMessage(String.Format("Misc Nozzle {0} - Unable to read Vessel Centerline Direction Vector Z", inDataIndex), eMessageLevel.Error, inMessageFormat)
                Return False
            End If
            ' Slot 15 is spare text here, where WRC-297 and PD5500 read a vessel temperature.
            If Not ReadString(currentContent, 13, outData.Custom_Spare15, currentContent) Then
                If inGraphicalLoggingEnabled Then cLogManager.LogManager.AddMessage(String.Format("Misc Nozzle {0} - Unable to read Spare 15", inDataIndex), eMessageLevel.Error, inMessageFormat)
                Return False
            End If
            ' Integer material number in slot 16, read the same way as in WRC-297.
            If Not ReadInteger(currentContent, 13, outData.Custom_VesselMaterialNum, currentContent) Then
                If inGraphicalLoggingEnabled Then cLogManager.LogManager.AddMessage(String.Format("Misc Nozzle {0} - Unable to read Vessel Material Number", inDataIndex), eMessageLevel.Error, inMessageFormat)
                Return False
            End If
            ' Slots 17 and 18 are set to empty strings without reading, so the next field consumed
            ' is the axial stiffness in slot 19.
            outData.Custom_Spare17 = "" ' Custom_Spare17 (Packing Card)
            outData.Custom_Spare18 = "" ' Custom_Spare18 (Packing Card)
            ' Slots 19 to 22 are doubles in this variant: axial, in-plane, out-of-plane and
            ' torsional stiffness, in that order.
            If Not ReadDouble(currentContent, 13, outData.Custom_AxialStiffness, currentContent) Then
                If inGraphicalLoggingEnabled Then cLogManager.LogManager.AddMessage(String.Format("Misc Nozzle {0} - Unable to read Axial Stiffness", inDataIndex), eMessageLevel.Error, inMessageFormat)
                Return False
            End If
            If Not ReadDouble(currentContent, 13, outData.Custom_InPlaneStiffness, currentContent) Then
                If inGraphicalLoggingEnabled Then cLogManager.LogManager.AddMessage(String.Format("Misc Nozzle {0} - Unable to read In Plane Stiffness", inDataIndex), eMessageLevel.Error, inMessageFormat)
                Return False
            End If
            If Not ReadDouble(currentContent, 13, outData.Custom_OutOfPlaneStiffness, currentContent) Then
                If inGraphicalLoggingEnabled Then cLogManager.LogManager.AddMessage(String.Format("Misc Nozzle {0} - Unable to read Out of Plane Stiffness", inDataIndex), eMessageLevel.Error, inMessageFormat)
                Return False
            End If
            If Not ReadDouble(currentContent, 13, outData.Custom_TorsionalStiffness, currentContent) Then
                If inGraphicalLoggingEnabled Then cLogManager.LogManager.AddMessage(String.Format("Misc Nozzle {0} - Unable to read Torsional Stiffness", inDataIndex), eMessageLevel.Error, inMessageFormat)
                Return False
            End If

            ' Resolve
            outRemainingString = currentContent
            Return True
        End Function
        ''' <summary>
        ''' Reads the hanger section. When hangers are present it reads eleven settings common to
        ''' all hangers, then the per-hanger values in several passes: node numbers for all hangers;
        ''' slots 13 to 27 for each hanger in turn; slots 28 to 31 for each hanger; then one pass
        ''' each for slots 32, 33, 34 and 35. Example with two hangers A and B: node A, node B, A's
        ''' 13-27, B's 13-27, A's 28-31, B's 28-31, then 32, 33, 34 and 35, each for A and then B.
        ''' </summary>
        Private Function ParseElementContents_Hanger(ByVal inStartingString As String, ByRef outRemainingString As String, Optional inGraphicalLoggingEnabled As Boolean = True, Optional inMessageFormat As cLogManager.eStoredFonts = cLogManager.eStoredFonts.using_log_settings) As Boolean
            Dim currentContent As String = inStartingString

            ' Check for hanger records
            If NumHangers = 0 Then
                ' With no hangers the common settings are not read either. Only a new empty list
                ' is assigned, so ToHTML's per-hanger table has no rows and the common settings
                ' keep whatever values they already held.
                With HangerData
                    .HangerInfo = New List(Of sC2Misc_HangerData.sHangerInfo)
                End With
                outRemainingString = currentContent
                Return True
            End If

            ' Part 6
            With HangerData
                ' Part 6, the eleven common settings, is read in a fixed order of integers and
                ' doubles. It is the same order as rows 1 to 11 of the HTML common-settings table.
                If Not ReadInteger(currentContent, 13, .DefaultHangerTable, currentContent) Then
                    If inGraphicalLoggingEnabled Then cLogManager.LogManager.AddMessage("Misc Hanger Data - Unable to read Default Hanger Table", eMessageLevel.Error, inMessageFormat)
                    Return False
                End If
                ' Slots 2 to 4 are doubles: default allowed load variation, rigid support
                ' displacement criterion and maximum allowed travel.
                If Not ReadDouble(currentContent, 13, .DefaultAllowedLoadVariation, currentContent) Then
                    If inGraphicalLoggingEnabled Then cLogManager.LogManager.AddMessage("Misc Hanger Data - Unable to read Default Allowed Load Variation", eMessageLevel.Error, inMessageFormat)
                    Return False
                End If
                If Not ReadDouble(currentContent, 13, .DefaultRigidSupportDisplacementCriteria, currentContent) Then
                    If inGraphicalLoggingEnabled Then cLogManager.LogManager.AddMessage("Misc Hanger Data - Unable to read Default for Rigid Support Displacement Criteria", eMessageLevel.Error, inMessageFormat)
                    Return False
                End If
                If Not ReadDouble(currentContent, 13, .DefaultMaxAllowedTravel, currentContent) Then
                    If inGraphicalLoggingEnabled Then cLogManager.LogManager.AddMessage("Misc Hanger Data - Unable to read Deafult for Maximum Allowed Travel", eMessageLevel.Error, inMessageFormat)
                    Return False
                End If
                ' Allow short range springs and the default multi-load-case design option are read
                ' with the double reader.
                If Not ReadDouble(currentContent, 13, .AllowShortRangeSprings, currentContent) Then
                    If inGraphicalLoggingEnabled Then cLogManager.LogManager.AddMessage("Misc Hanger Data - Unable to read Default for Allowable Short Range Springs", eMessageLevel.Error, inMessageFormat)
                    Return False
                End If
                If Not ReadDouble(currentContent, 13, .DefaultMultiLoadCaseDesignOption, currentContent) Then
                    If inGraphicalLoggingEnabled Then cLogManager.LogManager.AddMessage("Misc Hanger Data - Unable to read Default for Multi-Load Case Design Options", eMessageLevel.Error, inMessageFormat)
                    Return False
                End If
                ' Slots 7 to 11, the last common settings, are all read as integers.
                If Not ReadInteger(currentContent, 13, .DefaultNumOfHangerDesignOperatingCases, currentContent) Then
                    If inGraphicalLoggingEnabled Then cLogManager.LogManager.AddMessage("Misc Hanger Data - Unable to read Default Number of Hanger Design Operating Cases", eMessageLevel.Error, inMessageFormat)
                    Return False
                End If
                If Not ReadInteger(currentContent, 13, .DefaultColdLoadCalculationSwitch, currentContent) Then
                    If inGraphicalLoggingEnabled Then cLogManager.LogManager.AddMessage("Misc Hanger Data - Unable to read Default Cold Load Calculation Switch", eMessageLevel.Error, inMessageFormat)
                    Return False
                End If
                If Not ReadInteger(currentContent, 13, .NumHangerOperatingLoads, currentContent) Then
                    If inGraphicalLoggingEnabled Then cLogManager.LogManager.AddMessage("Misc Hanger Data - Unable to read Number of Hanger Operating Loads", eMessageLevel.Error, inMessageFormat)
                    Return False
                End If
                ' Slot 10 is stored as read and is not compared with NumHangerOperatingLoads or
                ' any other value.
                If Not ReadInteger(currentContent, 13, .LoadCaseDefinitingActualColdLoads, currentContent) Then
                    If inGraphicalLoggingEnabled Then cLogManager.LogManager.AddMessage("Misc Hanger Data - Unable to read Load Case Defining Actual Cold Loads", eMessageLevel.Error, inMessageFormat)
                    Return False
                End If
                If Not ReadInteger(currentContent, 13, .MultiLoadCaseDesignOption, currentContent) Then
                    If inGraphicalLoggingEnabled Then cLogManager.LogManager.AddMessage("Misc Hanger Data - Unable to read Multi-Load Case Design Option", eMessageLevel.Error, inMessageFormat)
                    Return False
                End If

                ' A new list replaces any earlier one only after all common settings have been
                ' read. It starts empty because the later passes find each record by position,
                ' with hanger n at index n-1.
                .HangerInfo = New List(Of sC2Misc_HangerData.sHangerInfo)
            End With

            ' Get hanger data
            For hangerIndex As Integer = 1 To NumHangers
                ' First pass: one node number per hanger. This is the only pass that adds records.
                ' Every later pass fetches the record at hangerIndex - 1, fills more fields and
                ' stores it back, so this pass sets both the number and the order of the entries
                ' in HangerInfo.
                Dim newHangerInfo As New Structures.sC2Misc_HangerData.sHangerInfo

                ' Read the information into a separate struct
                '' ID 12
                If Not ReadInteger(currentContent, 13, newHangerInfo.NodeNum, currentContent) Then
                    If inGraphicalLoggingEnabled Then cLogManager.LogManager.AddMessage(String.Format("Misc Hanger Data - Hanger Node {0} - Unable to read Node Number", hangerIndex), eMessageLevel.Error, inMessageFormat)
                    Return False
                End If

                ' Add it
                HangerData.HangerInfo.Add(newHangerInfo)
            Next
            ' Second pass: all of one hanger's slots 13 to 27 are read before the next hanger
            ' starts, unlike the single-slot passes that follow.
            For hangerIndex As Integer = 1 To NumHangers
                ' The record is taken from the list, filled, and stored back at the end of the
                ' iteration. If sHangerInfo is a value type, the fetched record is a separate
                ' copy, and these values would be lost without that final assignment.
                Dim newHangerInfo As Structures.sC2Misc_HangerData.sHangerInfo = HangerData.HangerInfo(hangerIndex - 1)

                ' Read the information into a separate struct
                '' ID 13
                If Not ReadDouble(currentContent, 13, newHangerInfo.HangerStiffness, currentContent) Then
                    If inGraphicalLoggingEnabled Then cLogManager.LogManager.AddMessage(String.Format("Misc Hanger Data - Hanger Data {0} - Unable to read Hanger Stiffness", hangerIndex), eMessageLevel.Error, inMessageFormat)
                    Return False
                End If

                '' ID 14
                If Not ReadDouble(currentContent, 13, newHangerInfo.AllowableLoadVariation, currentContent) Then
                    If inGraphicalLoggingEnabled Then cLogManager.LogManager.AddMessage(String.Format("Misc Hanger Data - Hanger Data {0} - Unable to read Allowable Load Variation", hangerIndex), eMessageLevel.Error, inMessageFormat)
                    Return False
                End If

                '' ID 15
                If Not ReadDouble(currentContent, 13, newHangerInfo.RigidSupportDisplacementCriteria, currentContent) Then
                    If inGraphicalLoggingEnabled Then cLogManager.LogManager.AddMessage(String.Format("Misc Hanger Data - Hanger Data {0} - Unable to read Rigid Support Displacement Criteria", hangerIndex), eMessageLevel.Error, inMessageFormat)
                    Return False
                End If

                '' ID 16
                If Not ReadDouble(currentContent, 13, newHangerInfo.AllowedSpaceForHanger, currentContent) Then
                    If inGraphicalLoggingEnabled Then cLogManager.LogManager.AddMessage(String.Format("Misc Hanger Data - Hanger Data {0} - Unable to read Allowed Space for Hanger", hangerIndex), eMessageLevel.Error, inMessageFormat)
                    Return False
                End If

                '' ID 17
                If Not ReadDouble(currentContent, 13, newHangerInfo.ColdLoad1, currentContent) Then
                    If inGraphicalLoggingEnabled Then cLogManager.LogManager.AddMessage(String.Format("Misc Hanger Data - Hanger Data {0} - Unable to read Cold Load 1", hangerIndex), eMessageLevel.Error, inMessageFormat)
                    Return False
                End If

                '' ID 18
                If Not ReadDouble(currentContent, 13, newHangerInfo.HotLoad1, currentContent) Then
                    If inGraphicalLoggingEnabled Then cLogManager.LogManager.AddMessage(String.Format("Misc Hanger Data - Hanger Data {0} - Unable to read Hot Load 1", hangerIndex), eMessageLevel.Error, inMessageFormat)
                    Return False
                End If

                '' ID 19
                If Not ReadDouble(currentContent, 13, newHangerInfo.UserDefinedOperatingLoad, currentContent) Then
                    If inGraphicalLoggingEnabled Then cLogManager.LogManager.AddMessage(String.Format("Misc Hanger Data - Hanger Data {0} - Unable to read User Defined Operating Load", hangerIndex), eMessageLevel.Error, inMessageFormat)
                    Return False
                End If

                '' ID 20
                If Not ReadDouble(currentContent, 13, newHangerInfo.MaximumAllowedTravelLimit, currentContent) Then
                    If inGraphicalLoggingEnabled Then cLogManager.LogManager.AddMessage(String.Format("Misc Hanger Data - Hanger Data {0} - Unable to read Maximum Allowed Travel Limit", hangerIndex), eMessageLevel.Error, inMessageFormat)
                    Return False
                End If

                '' ID 21
                If Not ReadDouble(currentContent, 13, newHangerInfo.MultipleLoadCaseDesignOption, currentContent) Then
                    If inGraphicalLoggingEnabled Then cLogManager.LogManager.AddMessage(String.Format("Misc Hanger Data - Hanger Data {0} - Unable to read Multiple Load Cae Design Option", hangerIndex), eMessageLevel.Error, inMessageFormat)
                    Return False
                End If

                '' ID 22
                If Not ReadDouble(currentContent, 13, newHangerInfo.HangerHardwareWeight, currentContent) Then
                    If inGraphicalLoggingEnabled Then cLogManager.LogManager.AddMessage(String.Format("Misc Hanger Data - Hanger Data {0} - Unable to read Hanger Hardware Weight", hangerIndex), eMessageLevel.Error, inMessageFormat)
                    Return False
                End If

                '' ID 23
                If Not ReadDouble(currentContent, 13, newHangerInfo.ConstantEffortSupportLoad, currentContent) Then
                    If inGraphicalLoggingEnabled Then cLogManager.LogManager.AddMessage(String.Format("Misc Hanger Data - Hanger Data {0} - Unable to read Constant Effort Support Load", hangerIndex), eMessageLevel.Error, inMessageFormat)
                    Return False
                End If

                '' ID 24
                If Not ReadInteger(currentContent, 10, newHangerInfo.HangerNameLength, currentContent) Then
                    If inGraphicalLoggingEnabled Then cLogManager.LogManager.AddMessage(String.Format("Misc Hanger Data - Hanger Data {0} - Unable to read Hanger Name Length", hangerIndex), eMessageLevel.Error, inMessageFormat)
                    Return False
                End If
                ' ID 25
                newHangerInfo.HangerName = ""
                ' The name length came from a 10-wide field, narrower than the usual 13, and sets
                ' how many characters the name takes. With length 6, six characters become
                ' HangerName. With 0 or a negative value the else branch runs instead. HangerName
                ' is cleared beforehand, so a length that is not positive leaves it empty.
                If newHangerInfo.HangerNameLength > 0 Then
                    If Not ReadString(currentContent, newHangerInfo.HangerNameLength, newHangerInfo.HangerName, currentContent) Then
                        If inGraphicalLoggingEnabled Then cLogManager.LogManager.AddMessage(String.Format("Misc Hanger Data - Hanger Data {0} - Unable to read Hanger Name", hangerIndex), eMessageLevel.Error, inMessageFormat)
                        Return False
                    End If
                Else
                    ' A zero or negative length still consumes one character, which is thrown
                    ' away. Without this read, every field after the name would start one
                    ' character earlier.
                    Dim dummyString As String = ""
                    If Not ReadString(currentContent, 1, dummyString, currentContent) Then
                        If inGraphicalLoggingEnabled Then cLogManager.LogManager.AddMessage(String.Format("Misc Hanger Data - Hanger Data {0} - Unable to read Hanger Name", hangerIndex), eMessageLevel.Error, inMessageFormat)
                        Return False
                    End If
                End If

                '' ID 26
                If Not ReadInteger(currentContent, 10, newHangerInfo.HangerGUIDLength, currentContent) Then
                    If inGraphicalLoggingEnabled Then cLogManager.LogManager.AddMessage(String.Format("Misc Hanger Data - Hanger Data {0} - Unable to read Hanger GUID Length", hangerIndex), eMessageLevel.Error, inMessageFormat)
                    Return False
                End If
                '' ID 27
                newHangerInfo.HangerGUID = ""
                ' The GUID uses the same scheme as the name: a 10-wide length field, then that
                ' many characters, or one discarded character when the length is not positive.
                If newHangerInfo.HangerGUIDLength > 0 Then
                    If Not ReadString(currentContent, newHangerInfo.HangerGUIDLength, newHangerInfo.HangerGUID, currentContent) Then
                        If inGraphicalLoggingEnabled Then cLogManager.LogManager.AddMessage(String.Format("Misc Hanger Data - Hanger Data {0} - Unable to read Hanger GUID", hangerIndex), eMessageLevel.Error, inMessageFormat)
                        Return False
                    End If
                Else
                    Dim dummyString As String = ""
                    If Not ReadString(currentContent, 1, dummyString, currentContent) Then
                        If inGraphicalLoggingEnabled Then cLogManager.LogManager.AddMessage(String.Format("Misc Hanger Data - Hanger Data {0} - Unable to read Hanger GUID", hangerIndex), eMessageLevel.Error, inMessageFormat)
                        Return False
                    End If
                End If

                ' Add it
                HangerData.HangerInfo.Item(hangerIndex - 1) = newHangerInfo
            Next

            ' Next part of part 7
            For index As Integer = 1 To NumHangers
                ' Third pass: four integers per hanger, slots 28 to 31, the two anchor nodes to be
                ' freed and their two DOF types, read hanger by hanger.
                Dim newHangerInfo As Structures.sC2Misc_HangerData.sHangerInfo = HangerData.HangerInfo(index - 1)

                '' ID 28
                If Not ReadInteger(currentContent, 13, newHangerInfo.AnchorNodeToBeFreed_1, currentContent) Then
                    If inGraphicalLoggingEnabled Then cLogManager.LogManager.AddMessage(String.Format("Misc Hanger Data - Hanger Data {0} - Unable to read Anchor Node to be Freed - 1", index), eMessageLevel.Error, inMessageFormat)
                    Return False
                End If

                '' ID 29
                If Not ReadInteger(currentContent, 13, newHangerInfo.AnchorNodeToBeFreed_2, currentContent) Then
                    If inGraphicalLoggingEnabled Then cLogManager.LogManager.AddMessage(String.Format("Misc Hanger Data - Hanger Data {0} - Unable to read Anchor Node to be Freed - 2", index), eMessageLevel.Error, inMessageFormat)
                    Return False
                End If

                '' ID 30
                If Not ReadInteger(currentContent, 13, newHangerInfo.DOFType_1, currentContent) Then
                    If inGraphicalLoggingEnabled Then cLogManager.LogManager.AddMessage(String.Format("Misc Hanger Data - Hanger Data {0} - Unable to read DOF Type - 1", index), eMessageLevel.Error, inMessageFormat)
                    Return False
                End If

                '' ID 31
                If Not ReadInteger(currentContent, 13, newHangerInfo.DOFType_2, currentContent) Then
                    If inGraphicalLoggingEnabled Then cLogManager.LogManager.AddMessage(String.Format("Misc Hanger Data - Hanger Data {0} - Unable to read DOF Type - 2", index), eMessageLevel.Error, inMessageFormat)
                    Return False
                End If

                ' Add it
                HangerData.HangerInfo.Item(index - 1) = newHangerInfo
            Next
            ' The last four passes each read one integer for every hanger before moving on to the
            ' next slot. This one reads slot 32, the number of hangers at the location.
            For hangerIndex As Integer = 1 To NumHangers
                Dim newHangerInfo As Structures.sC2Misc_HangerData.sHangerInfo = HangerData.HangerInfo(hangerIndex - 1)

                ' Read the information into a separate struct
                '' ID 32
                If Not ReadInteger(currentContent, 13, newHangerInfo.NumberOfHangersAtLocation, currentContent) Then
                    If inGraphicalLoggingEnabled Then cLogManager.LogManager.AddMessage(String.Format("Misc Hanger Data - Hanger Data {0} - Unable to read Number of Hangers at Location", hangerIndex), eMessageLevel.Error, inMessageFormat)
                    Return False
                End If

                ' Add it
                HangerData.HangerInfo.Item(hangerIndex - 1) = newHangerInfo
            Next
            ' Slot 33, the hanger table number, for every hanger in list order.
            For hangerIndex As Integer = 1 To NumHangers
                Dim newHangerInfo As Structures.sC2Misc_HangerData.sHangerInfo = HangerData.HangerInfo(hangerIndex - 1)

                ' Read the information into a separate struct
                '' ID 33
                If Not ReadInteger(currentContent, 13, newHangerInfo.HangerTableNumber, currentContent) Then
                    If inGraphicalLoggingEnabled Then cLogManager.LogManager.AddMessage(String.Format("Misc Hanger Data - Hanger Data {0} - Unable to read Hanger Table Number", hangerIndex), eMessageLevel.Error, inMessageFormat)
                    Return False
                End If

                ' Add it
                HangerData.HangerInfo.Item(hangerIndex - 1) = newHangerInfo
            Next
            ' Slot 34, short range springs permitted, one integer per hanger; the common settings
            ' read this option as a double.
            For hangerIndex As Integer = 1 To NumHangers
                Dim newHangerInfo As Structures.sC2Misc_HangerData.sHangerInfo = HangerData.HangerInfo(hangerIndex - 1)

                ' Read the information into a separate struct
                '' ID 34
                If Not ReadInteger(currentContent, 13, newHangerInfo.ShortRangeSpringsPermitted, currentContent) Then
                    If inGraphicalLoggingEnabled Then cLogManager.LogManager.AddMessage(String.Format("Misc Hanger Data - Hanger Data {0} - Unable to read Short Range Springs Permitted", hangerIndex), eMessageLevel.Error, inMessageFormat)
                    Return False
                End If

                ' Add it
                HangerData.HangerInfo.Item(hangerIndex - 1) = newHangerInfo
            Next
            ' Slot 35, the connecting node, is the last hanger field. The remainder after this
            ' pass is where the execution options start.
            For hangerIndex As Integer = 1 To NumHangers
                Dim newHangerInfo As Structures.sC2Misc_HangerData.sHangerInfo = HangerData.HangerInfo(hangerIndex - 1)

                ' Read the information into a separate struct
                '' ID 35
                If Not ReadInteger(currentContent, 13, newHangerInfo.ConnectingNodeNumber, currentContent) Then
                    If inGraphicalLoggingEnabled Then cLogManager.LogManager.AddMessage(String.Format("Misc Hanger Data - Hanger Data {0} - Unable to read Connecting Node Number", hangerIndex), eMessageLevel.Error, inMessageFormat)
                    Return False
                End If

                ' Add it
                HangerData.HangerInfo.Item(hangerIndex - 1) = newHangerInfo
            Next

            ' Resolve
            outRemainingString = currentContent
            Return True
        End Function
        ''' <summary>
        ''' Reads the eighteen execution options into ExecutionOptions in a fixed order. No count
        ''' controls this section, so it is always read once, even with no elements, nozzles or
        ''' hangers. Slots 5, 9, 10 and 17 are doubles and the other fourteen are integers. The read
        ''' order matches rows 1 to 18 of the HTML execution-options table.
        ''' </summary>
        Private Function ParseElementContents_ExecutionOptions(ByVal inStartingString As String, ByRef outRemainingString As String, Optional inGraphicalLoggingEnabled As Boolean = True, Optional inMessageFormat As cLogManager.eStoredFonts = cLogManager.eStoredFonts.using_log_settings) As Boolean
            Dim currentContent As String = inStartingString

            ' There is no record loop here, so the error messages name only the option, with no
            ' index.
            If Not ReadInteger(currentContent, 13, ExecutionOptions.PrintForcesOnRigidsAndExpansionJoints, currentContent) Then
                If inGraphicalLoggingEnabled Then cLogManager.LogManager.AddMessage("Misc Execution Options - Unable to read Print Forces on Rigids And Expansion Joints", eMessageLevel.Error, inMessageFormat)
                Return False
            End If
            If Not ReadInteger(currentContent, 13, ExecutionOptions.PrintAlphasAndPipePropsDuringErrorChecking, currentContent) Then
                If inGraphicalLoggingEnabled Then cLogManager.LogManager.AddMessage("Misc Execution Options - Unable to read Print Alphas And Pipe Props During Error Checking", eMessageLevel.Error, inMessageFormat)
                Return False
            End If
            If Not ReadInteger(currentContent, 13, ExecutionOptions.ActiveBourdonPressureEffects, currentContent) Then
                If inGraphicalLoggingEnabled Then cLogManager.LogManager.AddMessage("Misc Execution Options - Unable to read Activate Bourdon Pressure Effects", eMessageLevel.Error, inMessageFormat)
                Return False
            End If
            If Not ReadInteger(currentContent, 13, ExecutionOptions.ActivateBranchErrorAndCoordinatePromps, currentContent) Then
                If inGraphicalLoggingEnabled Then cLogManager.LogManager.AddMessage("Misc Execution Options - Unable to read Activate Branch Error And Coordinate Promps", eMessageLevel.Error, inMessageFormat)
                Return False
            End If
            ' Thermal bowing delta temperature is the first double in the section; if it cannot be
            ' read, the parse fails here like any other field.
            If Not ReadDouble(currentContent, 13, ExecutionOptions.ThermalBowingDeltaTemperature, currentContent) Then
                If inGraphicalLoggingEnabled Then cLogManager.LogManager.AddMessage("Misc Execution Options - Unable to read Thermal Bowing Delta Temperature", eMessageLevel.Error, inMessageFormat)
                Return False
            End If
            If Not ReadInteger(currentContent, 13, ExecutionOptions.UseLiberalStressAllowable, currentContent) Then
                If inGraphicalLoggingEnabled Then cLogManager.LogManager.AddMessage("Misc Execution Options - Unable to read Use Liberal Stress Allowable", eMessageLevel.Error, inMessageFormat)
                Return False
            End If
            If Not ReadInteger(currentContent, 13, ExecutionOptions.UniformLoadInputInGs, currentContent) Then
                If inGraphicalLoggingEnabled Then cLogManager.LogManager.AddMessage("Misc Execution Options - Unable to read Uniform Load Input in g's", eMessageLevel.Error, inMessageFormat)
                Return False
            End If
            If Not ReadInteger(currentContent, 13, ExecutionOptions.StressStiffeningDueToPressure, currentContent) Then
                If inGraphicalLoggingEnabled Then cLogManager.LogManager.AddMessage("Misc Execution Options - Unable to read Stress Stiffening due to Pressure", eMessageLevel.Error, inMessageFormat)
                Return False
            End If
            ' Ambient temperature and FRP expansion, slots 9 and 10, are read as doubles.
            If Not ReadDouble(currentContent, 13, ExecutionOptions.AmbientTemperature, currentContent) Then
                If inGraphicalLoggingEnabled Then cLogManager.LogManager.AddMessage("Misc Execution Options - Unable to read Ambient Temperature", eMessageLevel.Error, inMessageFormat)
                Return False
            End If
            If Not ReadDouble(currentContent, 13, ExecutionOptions.FRPExpansion, currentContent) Then
                If inGraphicalLoggingEnabled Then cLogManager.LogManager.AddMessage("Misc Execution Options - Unable to read FRP Expansion", eMessageLevel.Error, inMessageFormat)
                Return False
            End If
            ' Slots 11 to 16 are integer settings: optimizer, next node selection, final ordering,
            ' Collins ordering, degree determination and user control.
            If Not ReadInteger(currentContent, 13, ExecutionOptions.Optimizer, currentContent) Then
                If inGraphicalLoggingEnabled Then cLogManager.LogManager.AddMessage("Misc Execution Options - Unable to read Optimizer", eMessageLevel.Error, inMessageFormat)
                Return False
            End If
            If Not ReadInteger(currentContent, 13, ExecutionOptions.NextNodeSelection, currentContent) Then
                If inGraphicalLoggingEnabled Then cLogManager.LogManager.AddMessage("Misc Execution Options - Unable to read Next Node Selection", eMessageLevel.Error, inMessageFormat)
                Return False
            End If
            If Not ReadInteger(currentContent, 13, ExecutionOptions.FinalOrdering, currentContent) Then
                If inGraphicalLoggingEnabled Then cLogManager.LogManager.AddMessage("Misc Execution Options - Unable to read Final Ordering", eMessageLevel.Error, inMessageFormat)
                Return False
            End If
            If Not ReadInteger(currentContent, 13, ExecutionOptions.CollinsOrdering, currentContent) Then
                If inGraphicalLoggingEnabled Then cLogManager.LogManager.AddMessage("Misc Execution Options - Unable to read Collins Ordering", eMessageLevel.Error, inMessageFormat)
                Return False
            End If
            If Not ReadInteger(currentContent, 13, ExecutionOptions.DegreeDetermination, currentContent) Then
                If inGraphicalLoggingEnabled Then cLogManager.LogManager.AddMessage("Misc Execution Options - Unable to read Degree Determination", eMessageLevel.Error, inMessageFormat)
                Return False
            End If
            If Not ReadInteger(currentContent, 13, ExecutionOptions.UserControl, currentContent) Then
                If inGraphicalLoggingEnabled Then cLogManager.LogManager.AddMessage("Misc Execution Options - Unable to read User Control", eMessageLevel.Error, inMessageFormat)
                Return False
            End If
            ' FRP shear ratio is the last double. Laminate type, which follows it, is the final
            ' field this class reads from the block.
            If Not ReadDouble(currentContent, 13, ExecutionOptions.FRPShearRatio, currentContent) Then
                If inGraphicalLoggingEnabled Then cLogManager.LogManager.AddMessage("Misc Execution Options - Unable to read FRP Shear Ratio", eMessageLevel.Error, inMessageFormat)
                Return False
            End If
            If Not ReadInteger(currentContent, 13, ExecutionOptions.LaminateType, currentContent) Then
                If inGraphicalLoggingEnabled Then cLogManager.LogManager.AddMessage("Misc Execution Options - Unable to read Laminate Type", eMessageLevel.Error, inMessageFormat)
                Return False
            End If

            ' Resolve
            outRemainingString = currentContent
            Return True
        End Function

        '=========================================================================================
        ' Overrides
        '-----------------------------------------------------------------------------------------
        Public Overrides Function ToHTML() As String
            ' Builds the report by appending to one string: a heading with a fixed anchor id, then
            ' eight sections in the order the parser reads them. Each table has the class ceasar
            ' and an id of the form table_miscelN, and the row ID cells carry element ids of the
            ' form miscelN_k with k 1-based.
            Dim result As String = "<h1 id=""block_miscel_1"">#$ MISCEL_1</h1>"
            ' One index variable is shared by all the loops below; each For sets it again from 0.
            Dim index As Integer

            ' Part 1
            ' Start Table
            result &= $"<h2>Part 1 - Element Data (Material ID)</h2>"
            result &= $"<table id=""table_miscel1"" class=""ceasar"">"
            result &= $"<thead><tr>"
            result &= $"<th>ID</th><th>1. Material ID</th>"
            result &= $"</tr></thead>"
            result &= $"<tbody>"
            ' One row per ElementData entry. The data-sort attribute holds the plain 1-based
            ' number next to the displayed text id(n).
            For index = 0 To ElementData.Count - 1
                result &= $"<tr>"

                ' Add data
                result &= $"<td data-sort=""{index + 1}"" id=""miscel1_{index + 1}"">id({index + 1})</td>"
                result &= $"<td>{ElementData(index).MaterialID}</td>"

                result &= $"</tr>"
            Next
            ' Close body and table
            result &= $"</tbody></table>"

            ' Part 2
            ' Add data in table - WRC-297
            ' Start Table
            result &= $"<h2>Part 2 - Nozzle Data (WRC-297)</h2>"
            ' Part 2 is the first of four nozzle tables. Each lists all 22 slot headings of its
            ' variant in read order and shows only nozzles whose type indicator matches.
            result &= $"<table id=""table_miscel2"" class=""ceasar"">"
            result &= $"<thead><tr>"
            result &= $"<th>ID</th>"
            result &= $"<th>1. Nozzle Node Num</th>"
            result &= $"<th>2. Vessel Node Num</th>"
            result &= $"<th>3. Nozzle Type Indicator</th>"
            result &= $"<th>4. Nozzle Outside Diameter (in)</th>"
            result &= $"<th>5. Nozzle Wall Thickness (in)</th>"
            result &= $"<th>6. Vessel Outside Diameter (in)</th>"
            result &= $"<th>7. Vessel Wall Thickness (in)</th>"
            result &= $"<th>8. Vessel Reinforcing Pad Thickness (in)</th>"
            result &= $"<th>9. Unused</th>"
            result &= $"<th>10. Distance to stiffener or head</th>"
            result &= $"<th>11. Distance to opposite side stiffener or head</th>"
            result &= $"<th>12. Vessel centerline direction vector X</th>"
            result &= $"<th>13. Vessel centerline direction vector Y</th>"
            result &= $"<th>14. Vessel centerline direction vector Z</th>"
            result &= $"<th>15. Vessel temperature (optional) (F)</th>"
            result &= $"<th>16. Vessel material # (optional) (F)</th>"
            result &= $"<th>17. Not used</th>"
            result &= $"<th>18. Not used</th>"
            result &= $"<th>19. Not used</th>"
            result &= $"<th>20. Not used</th>"
            result &= $"<th>21. Not used</th>"
            result &= $"<th>22. Not used</th>"
            result &= $"</tr></thead>"
            result &= $"<tbody>"
            For index = 0 To NozzleData.Count - 1
                ' Only type 0 nozzles appear here. The ID cell numbers each nozzle by its position
                ' in the whole NozzleData list, not within this table. With types 0, 1, 0, this
                ' table shows id(1) and id(3) and the API 650 table shows id(2).
                If NozzleData(index).Common_NozzleTypeIndicator <> 0 Then Continue For
                result &= $"<tr>"

                ' Add data
                result &= $"<td id=""miscel2_{index + 1}"">id({index + 1})</td>"
                result &= $"<td>{NozzleData(index).Common_NozzleNodeNum}</td>"
                result &= $"<td>{NozzleData(index).Common_VesselNodeNum}</td>"
                result &= $"<td>{NozzleData(index).Common_NozzleTypeIndicator}</td>"
                result &= $"<td>{NozzleData(index).WRC297_NozzleOutsideDiameter}</td>"
                result &= $"<td>{NozzleData(index).WRC297_NozzleWallThickness}</td>"
                result &= $"<td>{NozzleData(index).WRC297_VesselOutsideDiameter}</td>"
                result &= $"<td>{NozzleData(index).WRC297_VesselWallThickness}</td>"
                result &= $"<td>{NozzleData(index).WRC297_VesselReinforcingPadThickness}</td>"
                ' Spare slots hold raw text from the block and go through HtmlEncode before
                ' insertion, so characters such as < or & are written as entities. Numeric values
                ' are inserted directly.
                result &= $"<td>{System.Net.WebUtility.HtmlEncode(NozzleData(index).WRC297_Spare9)}</td>"
                result &= $"<td>{NozzleData(index).WRC297_DistToStiffeners}</td>"
                result &= $"<td>{NozzleData(index).WRC297_DistToOppositeSideStiffenersOrHead}</td>"
                result &= $"<td>{NozzleData(index).WRC297_VesselCenterlineDirectionVectorX}</td>"
                result &= $"<td>{NozzleData(index).WRC297_VesselCenterlineDirectionVectorY}</td>"
                result &= $"<td>{NozzleData(index).WRC297_VesselCenterlineDirectionVectorZ}</td>"
                result &= $"<td>{NozzleData(index).WRC297_VesselTemperature}</td>"
                result &= $"<td>{NozzleData(index).WRC297_VesselMaterialNum}</td>"
                ' The parser sets slots 17 and 18 to empty strings, so for parsed records these
                ' two cells are empty.
                result &= $"<td>{System.Net.WebUtility.HtmlEncode(NozzleData(index).WRC297_Spare17)}</td>"
                result &= $"<td>{System.Net.WebUtility.HtmlEncode(NozzleData(index).WRC297_Spare18)}</td>"
                result &= $"<td>{System.Net.WebUtility.HtmlEncode(NozzleData(index).WRC297_Spare19)}</td>"
                result &= $"<td>{System.Net.WebUtility.HtmlEncode(NozzleData(index).WRC297_Spare20)}</td>"
                result &= $"<td>{System.Net.WebUtility.HtmlEncode(NozzleData(index).WRC297_Spare21)}</td>"
                result &= $"<td>{System.Net.WebUtility.HtmlEncode(NozzleData(index).WRC297_Spare22)}</td>"

                result &= $"</tr>"
            Next
            ' Close body and table
            result &= $"</tbody></table>"

            ' Part 3
            ' Add data in table - API650
            ' Start Table
            result &= $"<h2>Part 3 - Nozzle Data (API 650)</h2>"
            ' Part 3 lists type 1 nozzles under API 650 headings. The ID cell again counts
            ' positions in the full nozzle list.
            result &= $"<table id=""table_miscel3"" class=""ceasar"">"
            result &= $"<thead><tr>"
            result &= $"<th>ID</th>"
            result &= $"<th>1. Nozzle Node Num</th>"
            result &= $"<th>2. Vessel Node Num</th>"
            result &= $"<th>3. Nozzle Type Indicator</th>"
            result &= $"<th>4. Nozzle Outside Diameter (in)</th>"
            result &= $"<th>5. Nozzle Wall Thickness (in)</th>"
            result &= $"<th>6. Tank outer diameter (in)</th>"
            result &= $"<th>7. Tank wall thickness (in)</th>"
            result &= $"<th>8. Not used</th>"
            result &= $"<th>9. Reinforcing on shell (1) or nozzle (2)</th>"
            result &= $"<th>10. Nozzle height (in)</th>"
            result &= $"<th>11. Fluid height (in)</th>"
            result &= $"<th>12. Displacement vector (1 to 9, 0 if unused)</th>"
            result &= $"<th>13. Specific gravity of fluid</th>"
            result &= $"<th>14. Tank thermal expansion coeff. (in/in/deg)</th>"
            result &= $"<th>15. Delta temperature (F)</th>"
            result &= $"<th>16. Elastic modulus (psi)</th>"
            result &= $"<th>17. Not used</th>"
            result &= $"<th>18. Not used</th>"
            result &= $"<th>19. Not used</th>"
            result &= $"<th>20. Not used</th>"
            result &= $"<th>21. Not used</th>"
            result &= $"<th>22. Not used</th>"
            result &= $"</tr></thead>"
            result &= $"<tbody>"
            For index = 0 To NozzleData.Count - 1
                If NozzleData(index).Common_NozzleTypeIndicator <> 1 Then Continue For
                result &= $"<tr>"

                ' Add data
                result &= $"<td id=""miscel3_{index + 1}"">id({index + 1})</td>"
                result &= $"<td>{NozzleData(index).Common_NozzleNodeNum}</td>"
                result &= $"<td>{NozzleData(index).Common_VesselNodeNum}</td>"
                result &= $"<td>{NozzleData(index).Common_NozzleTypeIndicator}</td>"
                result &= $"<td>{NozzleData(index).API650_NozzleOutsideDiameter}</td>"
                result &= $"<td>{NozzleData(index).API650_NozzleWallThickness}</td>"
                result &= $"<td>{NozzleData(index).API650_TankOuterDiameter}</td>"
                result &= $"<td>{NozzleData(index).API650_TankWallThickness}</td>"
                result &= $"<td>{System.Net.WebUtility.HtmlEncode(NozzleData(index).API650_Spare8)}</td>"
                result &= $"<td>{NozzleData(index).API650_ReinforcingOnShellOrNozzle}</td>"
                result &= $"<td>{NozzleData(index).API650_NozzleHeight}</td>"
                result &= $"<td>{NozzleData(index).API650_FluidHeight}</td>"
                result &= $"<td>{NozzleData(index).API650_DisplacementVector}</td>"
                result &= $"<td>{NozzleData(index).API650_SpecificGravityOfFluid}</td>"
                result &= $"<td>{NozzleData(index).API650_TankThermalExpansionCoefficient}</td>"
                result &= $"<td>{NozzleData(index).API650_DeltaTemperature}</td>"
                result &= $"<td>{NozzleData(index).API650_ElasticModulus}</td>"
                result &= $"<td>{System.Net.WebUtility.HtmlEncode(NozzleData(index).API650_Spare17)}</td>"
                result &= $"<td>{System.Net.WebUtility.HtmlEncode(NozzleData(index).API650_Spare18)}</td>"
                result &= $"<td>{System.Net.WebUtility.HtmlEncode(NozzleData(index).API650_Spare19)}</td>"
                result &= $"<td>{System.Net.WebUtility.HtmlEncode(NozzleData(index).API650_Spare20)}</td>"
                result &= $"<td>{System.Net.WebUtility.HtmlEncode(NozzleData(index).API650_Spare21)}</td>"
                result &= $"<td>{System.Net.WebUtility.HtmlEncode(NozzleData(index).API650_Spare22)}</td>"

                result &= $"</tr>"
            Next
            ' Close body and table
            result &= $"</tbody></table>"

            ' Part 4
            ' Add data in table - PD5500
            ' Start Table
            result &= $"<h2>Part 4 - Nozzle Data (PD 5500)</h2>"
            ' Part 4 lists type 2 nozzles. Slot 5 shows the vessel type instead of a wall
            ' thickness, and slot 16 shows the material held as a double.
            result &= $"<table id=""table_miscel4"" class=""ceasar"">"
            result &= $"<thead><tr>"
            result &= $"<th>ID</th>"
            result &= $"<th>1. Nozzle Node Num</th>"
            result &= $"<th>2. Vessel Node Num</th>"
            result &= $"<th>3. Nozzle Type Indicator</th>"
            result &= $"<th>4. Nozzle Outside Diameter (in)</th>"
            result &= $"<th>5. Vessel type (0 cylinder, 1 sphere)</th>"
            result &= $"<th>6. Vessel outside diameter (in)</th>"
            result &= $"<th>7. Vessel wall thickness (in)</th>"
            result &= $"<th>8. Vessel reinforcing pad thickness (in)</th>"
            result &= $"<th>9. Not used</th>"
            result &= $"<th>10. Dist. to stiffeners or head (in)</th>"
            result &= $"<th>11. Dist. to opposite side stiffeners or head (in)</th>"
            result &= $"<th>12. Vessel centerline direction vector X</th>"
            result &= $"<th>13. Vessel centerline direction vector Y</th>"
            result &= $"<th>14. Vessel centerline direction vector Z</th>"
            result &= $"<th>15. Vessel Temperature (optional) (F)</th>"
            result &= $"<th>16. Vessel Material # (optional)</th>"
            result &= $"<th>17. Not used</th>"
            result &= $"<th>18. Not used</th>"
            result &= $"<th>19. Not used</th>"
            result &= $"<th>20. Not used</th>"
            result &= $"<th>21. Not used</th>"
            result &= $"<th>22. Not used</th>"
            result &= $"</tr></thead>"
            result &= $"<tbody>"
            For index = 0 To NozzleData.Count - 1
                If NozzleData(index).Common_NozzleTypeIndicator <> 2 Then Continue For
                result &= $"<tr>"

                ' Add data
                result &= $"<td id=""miscel4_{index + 1}"">id({index + 1})</td>"
                result &= $"<td>{NozzleData(index).Common_NozzleNodeNum}</td>"
                result &= $"<td>{NozzleData(index).Common_VesselNodeNum}</td>"
                result &= $"<td>{NozzleData(index).Common_NozzleTypeIndicator}</td>"
                result &= $"<td>{NozzleData(index).PD5500_NozzleOutsideDiameter}</td>"
                result &= $"<td>{NozzleData(index).PD5500_VesselType}</td>"
                result &= $"<td>{NozzleData(index).PD5500_VesselOutsideDiamter}</td>"
                result &= $"<td>{NozzleData(index).PD5500_VesselWallThickness}</td>"
                result &= $"<td>{NozzleData(index).PD5500_VesselReinforcingPadThickness}</td>"
                result &= $"<td>{System.Net.WebUtility.HtmlEncode(NozzleData(index).PD5500_Spare9)}</td>"
                result &= $"<td>{NozzleData(index).PD5500_DistToStiffenersOrHead}</td>"
                result &= $"<td>{NozzleData(index).PD5500_DistToOppositeSideStiffenersOrHead}</td>"
                result &= $"<td>{NozzleData(index).PD5500_VesselCenterlineDirectionVectorX}</td>"
                result &= $"<td>{NozzleData(index).PD5500_VesselCenterlineDirectionVectorY}</td>"
                result &= $"<td>{NozzleData(index).PD5500_VesselCenterlineDirectionVectorZ}</td>"
                result &= $"<td>{NozzleData(index).PD5500_VesselTemperature}</td>"
                result &= $"<td>{NozzleData(index).PD5500_VesselMaterial}</td>"
                result &= $"<td>{System.Net.WebUtility.HtmlEncode(NozzleData(index).PD5500_Spare17)}</td>"
                result &= $"<td>{System.Net.WebUtility.HtmlEncode(NozzleData(index).PD5500_Spare18)}</td>"
                result &= $"<td>{System.Net.WebUtility.HtmlEncode(NozzleData(index).PD5500_Spare19)}</td>"
                result &= $"<td>{System.Net.WebUtility.HtmlEncode(NozzleData(index).PD5500_Spare20)}</td>"
                result &= $"<td>{System.Net.WebUtility.HtmlEncode(NozzleData(index).PD5500_Spare21)}</td>"
                result &= $"<td>{System.Net.WebUtility.HtmlEncode(NozzleData(index).PD5500_Spare22)}</td>"

                result &= $"</tr>"
            Next
            ' Close body and table
            result &= $"</tbody></table>"

            ' Part 5
            ' Add data in table - Custom
            ' Start Table
            result &= $"<h2>Part 5 - Nozzle Data (Custom)</h2>"
            ' Part 5 lists type 3 nozzles. Its last four columns are the stiffness doubles,
            ' inserted without encoding, while the spare columns 9 to 11, 15, 17 and 18 are
            ' encoded.
            result &= $"<table id=""table_miscel5"" class=""ceasar"">"
            result &= $"<thead><tr>"
            result &= $"<th>ID</th>"
            result &= $"<th>1. Nozzle Node Num</th>"
            result &= $"<th>2. Vessel Node Num</th>"
            result &= $"<th>3. Nozzle Type Indicator</th>"
            result &= $"<th>4. Nozzle Outside Diameter (in)</th>"
            result &= $"<th>5. Nozzle Wall Thickness (in)</th>"
            result &= $"<th>6. Vessel Outside Diameter (in)</th>"
            result &= $"<th>7. Vessel Wall Thickness (in)</th>"
            result &= $"<th>8. Vessel Reinforcing Pad Thickness (in)</th>"
            result &= $"<th>9. Not used</th>"
            result &= $"<th>10. Not used</th>"
            result &= $"<th>11. Not used</th>"
            result &= $"<th>12. Vessel centerline direction vector X</th>"
            result &= $"<th>13. Vessel centerline direction vector Y</th>"
            result &= $"<th>14. Vessel centerline direction vector Z</th>"
            result &= $"<th>15. Not used</th>"
            result &= $"<th>16. Vessel Material # (optional)</th>"
            result &= $"<th>17. Not used</th>"
            result &= $"<th>18. Not used</th>"
            result &= $"<th>19. Axial stiffness (lb/in)</th>"
            result &= $"<th>20. In-plane stiffness (in-lb/deg)</th>"
            result &= $"<th>21. Out-of-plane stiffness (in-lb/deg)</th>"
            result &= $"<th>22. Torsional stiffness (in-lb/deg)</th>"
            result &= $"</tr></thead>"
            result &= $"<tbody>"
            For index = 0 To NozzleData.Count - 1
                ' The parser rejects any indicator outside 0 to 3, so each parsed nozzle appears
                ' in exactly one of the four nozzle tables.
                If NozzleData(index).Common_NozzleTypeIndicator <> 3 Then Continue For
                result &= $"<tr>"

                ' Add data
                result &= $"<td id=""miscel5_{index + 1}"">id({index + 1})</td>"
                result &= $"<td>{NozzleData(index).Common_NozzleNodeNum}</td>"
                result &= $"<td>{NozzleData(index).Common_VesselNodeNum}</td>"
                result &= $"<td>{NozzleData(index).Common_NozzleTypeIndicator}</td>"
                result &= $"<td>{NozzleData(index).Custom_NozzleOutsideDiameter}</td>"
                result &= $"<td>{NozzleData(index).Custom_NozzleWallThickness}</td>"
                result &= $"<td>{NozzleData(index).Custom_VesselOutsideDiameter}</td>"
                result &= $"<td>{NozzleData(index).Custom_VesselWallThickness}</td>"
                result &= $"<td>{NozzleData(index).Custom_VesselReinforcingPadThickness}</td>"
                result &= $"<td>{System.Net.WebUtility.HtmlEncode(NozzleData(index).Custom_Spare9)}</td>"
                result &= $"<td>{System.Net.WebUtility.HtmlEncode(NozzleData(index).Custom_Spare10)}</td>"
                result &= $"<td>{System.Net.WebUtility.HtmlEncode(NozzleData(index).Custom_Spare11)}</td>"
                result &= $"<td>{NozzleData(index).Custom_VesselCenterlineDirectionVectorX}</td>"
                result &= $"<td>{NozzleData(index).Custom_VesselCenterlineDirectionVectorY}</td>"
                result &= $"<td>{NozzleData(index).Custom_VesselCenterlineDirectionVectorZ}</td>"
                result &= $"<td>{System.Net.WebUtility.HtmlEncode(NozzleData(index).Custom_Spare15)}</td>"
                result &= $"<td>{NozzleData(index).Custom_VesselMaterialNum}</td>"
                result &= $"<td>{System.Net.WebUtility.HtmlEncode(NozzleData(index).Custom_Spare17)}</td>"
                result &= $"<td>{System.Net.WebUtility.HtmlEncode(NozzleData(index).Custom_Spare18)}</td>"
                result &= $"<td>{NozzleData(index).Custom_AxialStiffness}</td>"
                result &= $"<td>{NozzleData(index).Custom_InPlaneStiffness}</td>"
                result &= $"<td>{NozzleData(index).Custom_OutOfPlaneStiffness}</td>"
                result &= $"<td>{NozzleData(index).Custom_TorsionalStiffness}</td>"

                result &= $"</tr>"
            Next
            ' Close body and table
            result &= $"</tbody></table>"

            ' Part 6
            ' Add data in table - Hanger - Common
            ' Start Table
            result &= $"<h2>Part 6 - Hanger Data (Common To All Hangers)</h2>"
            ' Part 6 is a two-column table of the eleven common hanger settings, numbered 1 to 11
            ' in read order. These rows are written even when NumHangers is 0; in that case the
            ' parser did not read the settings, and the table shows whatever the fields held
            ' before.
            result &= $"<table id=""table_miscel6"" class=""ceasar"">"
            result &= $"<thead><tr>"
            result &= $"<th>Parameter</th>"
            result &= $"<th>Value</th>"
            result &= $"</tr></thead>"
            result &= $"<tbody>"
            ' Values are inserted with default formatting, so doubles follow the current culture's
            ' number formatting.
            result &= $"<tr><td data-sort=""1"">1. Default Hanger Table</td><td>{HangerData.DefaultHangerTable}</td>"
            result &= $"<tr><td data-sort=""2"">2. Default Allowed Load Variation</td><td>{HangerData.DefaultAllowedLoadVariation}</td>"
            result &= $"<tr><td data-sort=""3"">3. Default Rigid Support Displacement Criteria</td><td>{HangerData.DefaultRigidSupportDisplacementCriteria}</td>"
            result &= $"<tr><td data-sort=""4"">4. Default Max Allowed Travel</td><td>{HangerData.DefaultMaxAllowedTravel}</td>"
            result &= $"<tr><td data-sort=""5"">5. Allow Short Range Springs</td><td>{HangerData.AllowShortRangeSprings}</td>"
            result &= $"<tr><td data-sort=""6"">6. Default Multi Load Case Design Option</td><td>{HangerData.DefaultMultiLoadCaseDesignOption}</td>"
            result &= $"<tr><td data-sort=""7"">7. Default Num Of Hanger Design Operating Cases</td><td>{HangerData.DefaultNumOfHangerDesignOperatingCases}</td>"
            result &= $"<tr><td data-sort=""8"">8. Default Cold Load Calculation Switch</td><td>{HangerData.DefaultColdLoadCalculationSwitch}</td>"
            result &= $"<tr><td data-sort=""9"">9. Num Hanger Operating Loads</td><td>{HangerData.NumHangerOperatingLoads}</td>"
            result &= $"<tr><td data-sort=""10"">10. Load Case Definiting Actual Cold Loads</td><td>{HangerData.LoadCaseDefinitingActualColdLoads}</td>"
            result &= $"<tr><td data-sort=""11"">11. Multi Load Case Design Option</td><td>{HangerData.MultiLoadCaseDesignOption}</td>"
            result &= $"</tbody></table>"

            ' Part 7
            ' Add data in table - Hanger - Individual
            ' Start Table
            result &= $"<h2>Part 7 - Hanger Data (Individual Hangers)</h2>"
            ' The parser assigns HangerInfo a list whenever it reaches the hanger section,
            ' including when there are no hangers. The placeholder text below is written only when
            ' the list was never assigned.
            If HangerData.HangerInfo IsNot Nothing Then
                result &= $"<table id=""table_miscel7"" class=""ceasar"">"
                result &= $"<thead><tr>"
                result &= $"<th>ID</th>"
                result &= $"<th>12. Hanger Node Num</th>"
                result &= $"<th>13. Hanger Stiffness</th>"
                result &= $"<th>14. Allowable Load Variation</th>"
                result &= $"<th>15. Rigid Support Displacement Criteria</th>"
                result &= $"<th>16. Allowed Space For Hanger</th>"
                result &= $"<th>17. Cold Load 1</th>"
                result &= $"<th>18. Hot Load 1</th>"
                result &= $"<th>19. User Defined Operating Load</th>"
                result &= $"<th>20. Maximum Allowed Travel Limit</th>"
                result &= $"<th>21. Multiple Load Case Design Option</th>"
                result &= $"<th>22. Hanger Hardware Weight</th>"
                result &= $"<th>23. Constant Effort Support Load</th>"
                result &= $"<th>24. Hanger Name Length</th>"
                result &= $"<th>25. Hanger Name</th>"
                result &= $"<th>26. Hanger GUID Length</th>"
                result &= $"<th>27. Hanger GUID</th>"
                result &= $"<th>28. Anchor Node To Be Freed 1</th>"
                result &= $"<th>29. Anchor Node To Be Freed 2</th>"
                result &= $"<th>30. DOF Type 1</th>"
                result &= $"<th>31. DOF Type 2</th>"
                result &= $"<th>32. Number of Hangers at Location</th>"
                result &= $"<th>33. Hanger Table Number</th>"
                result &= $"<th>34. Short Range Springs Permitted</th>"
                result &= $"<th>35. Connecting Node Number</th>"
                result &= $"</tr></thead>"
                result &= $"<tbody>"
                ' The columns continue the slot numbering from 12 to 35. Rows follow the order in
                ' which hangers were read, and the 1-based id is the list position, not the node
                ' number.
                For index = 0 To HangerData.HangerInfo.Count - 1
                    result &= $"<tr>"

                    ' Add data
                    result &= $"<td id=""miscel7_{index + 1}"">id({index + 1})</td>"
                    result &= $"<td>{HangerData.HangerInfo(index).NodeNum}</td>"
                    result &= $"<td>{HangerData.HangerInfo(index).HangerStiffness}</td>"
                    result &= $"<td>{HangerData.HangerInfo(index).AllowableLoadVariation}</td>"
                    result &= $"<td>{HangerData.HangerInfo(index).RigidSupportDisplacementCriteria}</td>"
                    result &= $"<td>{HangerData.HangerInfo(index).AllowedSpaceForHanger}</td>"
                    result &= $"<td>{HangerData.HangerInfo(index).ColdLoad1}</td>"
                    result &= $"<td>{HangerData.HangerInfo(index).HotLoad1}</td>"
                    result &= $"<td>{HangerData.HangerInfo(index).UserDefinedOperatingLoad}</td>"
                    result &= $"<td>{HangerData.HangerInfo(index).MaximumAllowedTravelLimit}</td>"
                    result &= $"<td>{HangerData.HangerInfo(index).MultipleLoadCaseDesignOption}</td>"
                    result &= $"<td>{HangerData.HangerInfo(index).HangerHardwareWeight}</td>"
                    result &= $"<td>{HangerData.HangerInfo(index).ConstantEffortSupportLoad}</td>"
                    result &= $"<td>{HangerData.HangerInfo(index).HangerNameLength}</td>"
                    ' Name and GUID are text of varying length from the block, so they are
                    ' encoded. A zero length column still corresponds to the one character the
                    ' parser consumed and threw away.
                    result &= $"<td>{System.Net.WebUtility.HtmlEncode(HangerData.HangerInfo(index).HangerName)}</td>"
                    result &= $"<td>{HangerData.HangerInfo(index).HangerGUIDLength}</td>"
                    result &= $"<td>{System.Net.WebUtility.HtmlEncode(HangerData.HangerInfo(index).HangerGUID)}</td>"
                    result &= $"<td>{HangerData.HangerInfo(index).AnchorNodeToBeFreed_1}</td>"
                    result &= $"<td>{HangerData.HangerInfo(index).AnchorNodeToBeFreed_2}</td>"
                    result &= $"<td>{HangerData.HangerInfo(index).DOFType_1}</td>"
                    result &= $"<td>{HangerData.HangerInfo(index).DOFType_2}</td>"
                    result &= $"<td>{HangerData.HangerInfo(index).NumberOfHangersAtLocation}</td>"
                    result &= $"<td>{HangerData.HangerInfo(index).HangerTableNumber}</td>"
                    result &= $"<td>{HangerData.HangerInfo(index).ShortRangeSpringsPermitted}</td>"
                    result &= $"<td>{HangerData.HangerInfo(index).ConnectingNodeNumber}</td>"

                    result &= $"</tr>"
                Next
                ' Close body and table
                result &= $"</tbody></table>"
            Else
                result &= $"<div>No data</div>"
            End If

            ' Part 8
            ' Add data in table - Execution Options
            ' Start Table
            result &= $"<h2>Part 8 - Execution Options</h2>"
            result &= $"<table id=""table_miscel8"" class=""ceasar"">"
            result &= $"<thead><tr>"
            result &= $"<th>Parameter</th><th>Value</th>"
            result &= $"</tr></thead>"
            result &= $"<tbody>"
            ' Rows 1 to 18 follow the read order of ParseElementContents_ExecutionOptions, the
            ' same match the other tables keep with their readers.
            result &= $"<tr><td data-sort=""1"">1. Print Forces on Rigid and Expansion Joints</td><td>{ExecutionOptions.PrintForcesOnRigidsAndExpansionJoints}</td></tr>"
            result &= $"<tr><td data-sort=""2"">2. Print Alphas and Pipe Props During Error Checking</td><td>{ExecutionOptions.PrintAlphasAndPipePropsDuringErrorChecking}</td></tr>"
            result &= $"<tr><td data-sort=""3"">3. Active Bourdon Pressure Effects</td><td>{ExecutionOptions.ActiveBourdonPressureEffects}</td></tr>"
            result &= $"<tr><td data-sort=""4"">4. Activate Branch Error and Coordinate Prompts</td><td>{ExecutionOptions.ActivateBranchErrorAndCoordinatePromps}</td></tr>"
            result &= $"<tr><td data-sort=""5"">5. Thermal Bowing Delta Temperature</td><td>{ExecutionOptions.ThermalBowingDeltaTemperature}</td></tr>"
            result &= $"<tr><td data-sort=""6"">6. Use Liberal Stress Allowable</td><td>{ExecutionOptions.UseLiberalStressAllowable}</td></tr>"
            result &= $"<tr><td data-sort=""7"">7. Uniform Load Input in Gs</td><td>{ExecutionOptions.UniformLoadInputInGs}</td></tr>"
            result &= $"<tr><td data-sort=""8"">8. Stress Stiffening Due to Pressure</td><td>{ExecutionOptions.StressStiffeningDueToPressure}</td></tr>"
            result &= $"<tr><td data-sort=""9"">9. Ambient Temperature</td><td>{ExecutionOptions.AmbientTemperature}</td></tr>"
            result &= $"<tr><td data-sort=""10"">10. FRP Expansion</td><td>{ExecutionOptions.FRPExpansion}</td></tr>"
            result &= $"<tr><td data-sort=""11"">11. Optimizer</td><td>{ExecutionOptions.Optimizer}</td></tr>"
            result &= $"<tr><td data-sort=""12"">12. Next Node Selection</td><td>{ExecutionOptions.NextNodeSelection}</td></tr>"
            result &= $"<tr><td data-sort=""13"">13. Final Ordering</td><td>{ExecutionOptions.FinalOrdering}</td></tr>"
            result &= $"<tr><td data-sort=""14"">14. Collins Ordering</td><td>{ExecutionOptions.CollinsOrdering}</td></tr>"
            result &= $"<tr><td data-sort=""15"">15. Degree Determination</td><td>{ExecutionOptions.DegreeDetermination}</td></tr>"
            result &= $"<tr><td data-sort=""16"">16. User Control</td><td>{ExecutionOptions.UserControl}</td></tr>"
            result &= $"<tr><td data-sort=""17"">17. FRP Shear Ratio</td><td>{ExecutionOptions.FRPShearRatio}</td></tr>"
            result &= $"<tr><td data-sort=""18"">18. Laminate Type</td><td>{ExecutionOptions.LaminateType}</td></tr>"
            ' Close body and table
            result &= $"</tbody></table>"

            ' The returned fragment has no html or body element: it is the heading and the section
            ' tables only.
            Return result
        End Function

    End Class

End Namespace
