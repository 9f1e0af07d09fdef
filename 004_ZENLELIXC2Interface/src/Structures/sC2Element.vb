' Holds one piping element as read from a CII file, together with a few fields added during
' import, and turns it into a readable text report. The file fields are stored as plain values.
' ToString combines them with model-wide data fetched from cC2ModelSingleton: the end-node
' coordinates from FinalCIIJointLocations, the length unit label and the vertical axis indicator.
' ToString therefore needs the singleton's model loaded with those blocks and joint locations, and
' ImportMessages set, before it is called.
Imports ZENLELIX.Math.Gr3D

Namespace Structures


    ' =====================================================================================================
    '
    '   ELEMENT DATA STRUCTURES
    '
    ' =====================================================================================================


    Public Structure sC2Element

        ''' <summary>
        ''' Node numbers at each end; ToString uses them as keys into the model's
        ''' FinalCIIJointLocations, which must hold both.
        ''' </summary>
        Public NodeFromNumber As Integer
        Public NodeToNumber As Integer
        Public DeltaX As Double
        Public DeltaY As Double
        Public DeltaZ As Double
        Public Pipe_OD As Double
        Public Pipe_WallThickness As Double
        Public Pipe_InsulationThickness As Double
        Public Pipe_CorrosionAllowance As Double
        ''' <summary>
        ''' First of nine thermal values; ToString prints all nine on one line, labelled (1) to (9)
        ''' in field order.
        ''' </summary>
        Public Material_Thermal_Value1 As Double
        Public Material_Thermal_Value2 As Double
        Public Material_Thermal_Value3 As Double
        Public Material_Thermal_Value4 As Double
        Public Material_Thermal_Value5 As Double
        Public Material_Thermal_Value6 As Double
        Public Material_Thermal_Value7 As Double
        Public Material_Thermal_Value8 As Double
        Public Material_Thermal_Value9 As Double
        ''' <summary>
        ''' Nine pressure slots, printed on one line in the same way as the thermal values.
        ''' </summary>
        Public Load_Pressure1 As Double
        Public Load_Pressure2 As Double
        Public Load_Pressure3 As Double
        Public Load_Pressure4 As Double
        Public Load_Pressure5 As Double
        Public Load_Pressure6 As Double
        Public Load_Pressure7 As Double
        Public Load_Pressure8 As Double
        Public Load_Pressure9 As Double
        Public Material_Modulus_Cold As Double
        Public Material_PoissonRatio As Double
        Public Material_PipeDensity As Double
        Public Material_InsulationDensity As Double
        Public Material_FluidDensity As Double
        Public Pipe_MinusMillTolerance As Double
        Public Pipe_PlusMillTolerance As Double
        ''' <summary>
        ''' An Integer, unlike the surrounding doubles, so ToString prints it without a decimal
        ''' part.
        ''' </summary>
        Public Pipe_SeamWeld As Integer
        Public Pipe_HydroPressure As Double
        Public Material_Modulus_Hot_Value1 As Double
        Public Material_Modulus_Hot_Value2 As Double
        Public Material_Modulus_Hot_Value3 As Double
        Public Material_Modulus_Hot_Value4 As Double
        Public Material_Modulus_Hot_Value5 As Double
        Public Material_Modulus_Hot_Value6 As Double
        Public Material_Modulus_Hot_Value7 As Double
        Public Material_Modulus_Hot_Value8 As Double
        Public Material_Modulus_Hot_Value9 As Double
        Public Pipe_wLFactor As Double
        Public Pipe_ElementOrientationAngle_ToEnd As Double
        Public Pipe_ElementOrientationAngle_FromEnd As Double
        Public Pipe_CladdingThickness As Double
        Public Pipe_CladdingDensity As Double
        Public Pipe_InsulationAndCladding_WeightPerLength As Double
        Public Pipe_RefractoryThickness As Double
        Public Pipe_RefractoryDensity As Double
        ''' <summary>
        ''' Kept separately from Pipe_Name; ToString prints both as stored and does not check that
        ''' they agree.
        ''' </summary>
        Public Pipe_NameLength As Integer
        Public Pipe_Name As String
        Public Line_NameLength As Integer
        Public Line_Name As String
        Public Line_Color As Integer
        Public Line_Visibility As Integer
        ''' <summary>
        ''' The Auxiliary_ fields are integers that ToString reports as raw values; it does not
        ''' follow them to any auxiliary data.
        ''' </summary>
        Public Auxiliary_BendPointer As Integer
        Public Auxiliary_RigidElementPointer As Integer
        Public Auxiliary_ExpansionJointPointer As Integer
        Public Auxiliary_RestraintPointer As Integer
        Public Auxiliary_DisplacementPointer As Integer
        Public Auxiliary_ForceMomentPointer As Integer
        Public Auxiliary_UniformLoadPointer As Integer
        Public Auxiliary_WindLoadPointer As Integer
        Public Auxiliary_ElementOffsetPointer As Integer
        Public Auxiliary_AllowableStressPointer As Integer
        Public Auxiliary_IntersectionPointer As Integer
        Public Auxiliary_NodeNamePointer As Integer
        Public Auxiliary_ReducerPointer As Integer
        Public Auxiliary_FlangePointer As Integer
        Public Auxiliary_NozzleEquipmentCheckPointer As Integer

        ' ZenleLix custom embedded data
        Public C2Model As cC2Model
        ''' <summary>
        ''' Reported as the pipe number in the first line of the ToString report.
        ''' </summary>
        Public C2ElementIndex As Integer
        Public WasImported As Boolean
        ''' <summary>
        ''' Must be a list, not Nothing, before ToString runs, because ToString reads its Count; a
        ''' default structure leaves it Nothing.
        ''' </summary>
        Public ImportMessages As List(Of String)

        ''' <summary>
        ''' Builds a plain-text report in sections: units, vertical axis, element data, auxiliary
        ''' pointers and import messages, each followed by a blank line. Apart from returning the
        ''' text, its only effect is setting the C2Model field of the instance it is called on.
        ''' </summary>
        Public Overrides Function ToString() As String

            ' Access to parent model data
            C2Model = cC2ModelSingleton.C2Model

            ' Retrieve the from-node and to-node of the Element
            Dim tNodeFrom As sPoint3D = C2Model.FinalCIIJointLocations(NodeFromNumber)
            ' The two points supply the coordinates printed beside the node numbers further down.
            Dim tNodeTo As sPoint3D = C2Model.FinalCIIJointLocations(NodeToNumber)

            ' StringBuilder collects the sections, and the line breaks come from
            ' Environment.NewLine, so they follow the platform.
            Dim tStringToReturn As New System.Text.StringBuilder

            ' Element and node numbers
            tStringToReturn.Append(
                String.Format("Information for Pipe {0} between nodes {1} and {2}.", Me.C2ElementIndex, NodeFromNumber, NodeToNumber) & System.Environment.NewLine)
            tStringToReturn.Append(System.Environment.NewLine)

            ' TITLE bar for READ-IN data
            tStringToReturn.Append("------ Data Read From the CII File ------" & System.Environment.NewLine)
            tStringToReturn.Append(System.Environment.NewLine)

            ' UNITS
            tStringToReturn.Append("UNITS:" & System.Environment.NewLine)
            tStringToReturn.Append(System.Environment.NewLine)
            ' Only the length unit label is reported; it comes from the model's unit conversion
            ' header block.
            tStringToReturn.Append($"   Length Units= {C2Model.HeaderBlock_UnitConversionData.UnitsData.Label_Length}" & System.Environment.NewLine)
            tStringToReturn.Append(System.Environment.NewLine)

            ' VERTICAL AXIS INDICATOR
            tStringToReturn.Append("VERTICAL AXIS INDICATOR:" & System.Environment.NewLine)
            tStringToReturn.Append(System.Environment.NewLine)
            ' No newline here: each branch below ends this line, either after an up-axis note or,
            ' in the Else branch, with a bare line break.
            tStringToReturn.Append(
                $"   Vertical Axis Indicator = {C2Model.HeaderBlock_Control.VerticalAxisIndicator}")
            ' 0 means Y is up in the file. These lines only describe the axis mapping as text; by
            ' it, a file point (X=2, Y=3, Z=5) reads as plant (-5, -2, 3).
            If (C2Model.HeaderBlock_Control.VerticalAxisIndicator = 0) Then
                tStringToReturn.Append(" (Y_C2File axis is up)" & System.Environment.NewLine)
                tStringToReturn.Append("   X_ZenleLixPlant = - Z_C2File" & System.Environment.NewLine)
                tStringToReturn.Append("   Y_ZenleLixPlant = - X_C2File" & System.Environment.NewLine)
                tStringToReturn.Append("   Z_ZenleLixPlant = Y_C2File" & System.Environment.NewLine)
                tStringToReturn.Append(System.Environment.NewLine)
            ElseIf (C2Model.HeaderBlock_Control.VerticalAxisIndicator = 1) Then
                tStringToReturn.Append(" (Z_C2File axis is up)" & System.Environment.NewLine)
                tStringToReturn.Append("   X_ZenleLixPlant = Y_C2File" & System.Environment.NewLine)
                tStringToReturn.Append("   Y_ZenleLixPlant = - X_C2File" & System.Environment.NewLine)
                tStringToReturn.Append("   Z_ZenleLixPlant = Z_C2File" & System.Environment.NewLine)
                tStringToReturn.Append(System.Environment.NewLine)
            Else
                ' Any other indicator value gets no up-axis note and no mapping, only the line
                ' break that closes the value line.
                tStringToReturn.Append(System.Environment.NewLine)
            End If
            tStringToReturn.Append(System.Environment.NewLine)

            ' Element read-in data
            tStringToReturn.Append("CII MODEL DATA:" & System.Environment.NewLine)
            tStringToReturn.Append(System.Environment.NewLine)
            ' Coordinates are printed exactly as the lookup returns them, with no conversion
            ' applied here.
            tStringToReturn.Append(
                $"   Node From: {NodeFromNumber} (X = {tNodeFrom.X}; Y = {tNodeFrom.Y}; Z = {tNodeFrom.Z})" &
                System.Environment.NewLine)
            tStringToReturn.Append(
                $"   Node To: {NodeToNumber} (X = {tNodeTo.X}; Y = {tNodeTo.Y}; Z = {tNodeTo.Z})" &
                System.Environment.NewLine)
            ' The deltas are the element's stored values, printed independently of the two node
            ' positions above them.
            tStringToReturn.Append($"   DeltaX = {DeltaX}, DeltaY = {DeltaY}, DeltaZ = {DeltaZ}" & System.Environment.NewLine)
            tStringToReturn.Append(System.Environment.NewLine)

            tStringToReturn.Append($"   Pipe OD = {Pipe_OD}" & System.Environment.NewLine)
            tStringToReturn.Append($"   Pipe Wall Thickness = {Pipe_WallThickness}" & System.Environment.NewLine)
            tStringToReturn.Append($"   Pipe Insuration Thickness = {Pipe_InsulationThickness}" & System.Environment.NewLine)
            tStringToReturn.Append($"   Pipe Corrosion Allowance = {Pipe_CorrosionAllowance}" & System.Environment.NewLine)
            tStringToReturn.Append(System.Environment.NewLine)

            tStringToReturn.Append(
                $"   Material Thermal Values: (1) {Material_Thermal_Value1}; (2) {Material_Thermal_Value2}; (3) {Material_Thermal_Value3}; (4) {Material_Thermal_Value4}; (5) {Material_Thermal_Value5}; (6) {Material_Thermal_Value6}; (7) {Material_Thermal_Value7}; (8) {Material_Thermal_Value8}; (9) {Material_Thermal_Value9}" &
                System.Environment.NewLine)
            tStringToReturn.Append(System.Environment.NewLine)
            tStringToReturn.Append(
                $"   Load Pressures: (1) {Load_Pressure1}; (2) {Load_Pressure2}; (3) {Load_Pressure3}; (4) {Load_Pressure4}; (5) {Load_Pressure5}; (6) {Load_Pressure6}; (7) {Load_Pressure7}; (8) {Load_Pressure8}; (9) {Load_Pressure9}" &
                System.Environment.NewLine)
            tStringToReturn.Append(System.Environment.NewLine)
            ' Cold modulus, Poisson ratio and the three densities are single values, printed one
            ' per line.
            tStringToReturn.Append($"   Material Modulus Cold = {Material_Modulus_Cold}" & System.Environment.NewLine)
            tStringToReturn.Append($"   Material Poisson Ratio = {Material_PoissonRatio}" & System.Environment.NewLine)
            tStringToReturn.Append($"   Material Pipe Density = {Material_PipeDensity}" & System.Environment.NewLine)
            tStringToReturn.Append(
                $"   Material Insulation Density = {Material_InsulationDensity}" & System.Environment.NewLine)
            tStringToReturn.Append($"   Material Fluid Density = {Material_FluidDensity}" & System.Environment.NewLine)
            tStringToReturn.Append(System.Environment.NewLine)

            tStringToReturn.Append($"   Pipe Minus Mill Tolerance = {Pipe_MinusMillTolerance}" & System.Environment.NewLine)
            tStringToReturn.Append($"   Pipe Plus Mill Tolerance = {Pipe_PlusMillTolerance}" & System.Environment.NewLine)
            tStringToReturn.Append($"   Pipe Seam Weld = {Pipe_SeamWeld}" & System.Environment.NewLine)
            tStringToReturn.Append($"   Pipe Hydro Pressure = {Pipe_HydroPressure}" & System.Environment.NewLine)
            tStringToReturn.Append(System.Environment.NewLine)

            ' The hot modulus values use the same one-line, nine-slot layout as the thermal values
            ' and the pressures.
            tStringToReturn.Append(
                $"   Material Modulus Hot Values: (1) {Material_Modulus_Hot_Value1}; (2) {Material_Modulus_Hot_Value2}; (3) {Material_Modulus_Hot_Value3}; (4) {Material_Modulus_Hot_Value4}; (5) {Material_Modulus_Hot_Value5}; (6) {Material_Modulus_Hot_Value6}; (7) {Material_Modulus_Hot_Value7}; (8) {Material_Modulus_Hot_Value8}; (9) {Material_Modulus_Hot_Value9}" &
                System.Environment.NewLine)
            tStringToReturn.Append(System.Environment.NewLine)

            tStringToReturn.Append($"   Pipe wL Factor = {Pipe_wLFactor}" & System.Environment.NewLine)
            tStringToReturn.Append(
                $"   Pipe Element Orientation Angle To End = {Pipe_ElementOrientationAngle_ToEnd}" &
                System.Environment.NewLine)
            tStringToReturn.Append(
                $"   Pipe Element Orientation Angle From End = {Pipe_ElementOrientationAngle_FromEnd}" &
                System.Environment.NewLine)
            tStringToReturn.Append(System.Environment.NewLine)

            tStringToReturn.Append($"   Pipe Cladding Thickness = {Pipe_CladdingThickness}" & System.Environment.NewLine)
            tStringToReturn.Append($"   Pipe Cladding Density = {Pipe_CladdingDensity}" & System.Environment.NewLine)
            tStringToReturn.Append(
                $"   Pipe Insulation and Cladding Weight Per Length = {Pipe_InsulationAndCladding_WeightPerLength}" &
                System.Environment.NewLine)
            tStringToReturn.Append(
                $"   Pipe Refractory Thickness = {Pipe_RefractoryThickness}" & System.Environment.NewLine)
            tStringToReturn.Append($"   Pipe Refractory Density = {Pipe_RefractoryDensity}" & System.Environment.NewLine)
            tStringToReturn.Append(System.Environment.NewLine)

            tStringToReturn.Append($"   Pipe Name Length = {Pipe_NameLength}" & System.Environment.NewLine)
            tStringToReturn.Append($"   Pipe Name = {Pipe_Name}" & System.Environment.NewLine)
            tStringToReturn.Append($"   Line Name Length = {Line_NameLength}" & System.Environment.NewLine)
            tStringToReturn.Append($"   Line Name = {Line_Name}" & System.Environment.NewLine)
            tStringToReturn.Append($"   Line Color = {Line_Color}" & System.Environment.NewLine)
            tStringToReturn.Append($"   Line Visibility = {Line_Visibility}" & System.Environment.NewLine)
            tStringToReturn.Append(System.Environment.NewLine)

            ' Auxiliary data
            tStringToReturn.Append("AUXILIARY DATA:" & System.Environment.NewLine)
            tStringToReturn.Append(System.Environment.NewLine)
            tStringToReturn.Append($"   Bend Pointer = {Auxiliary_BendPointer}" & System.Environment.NewLine)
            tStringToReturn.Append(
                $"   Rigid Element Pointer = {Auxiliary_RigidElementPointer}" & System.Environment.NewLine)
            tStringToReturn.Append(
                $"   Expansion Joint Pointer = {Auxiliary_ExpansionJointPointer}" & System.Environment.NewLine)
            tStringToReturn.Append(
                $"   Restraint Pointer = {Auxiliary_RestraintPointer}" & System.Environment.NewLine)
            tStringToReturn.Append(
                $"   Displacement Pointer = {Auxiliary_DisplacementPointer}" & System.Environment.NewLine)
            tStringToReturn.Append(
                $"   Force/Moment Pointer = {Auxiliary_ForceMomentPointer}" & System.Environment.NewLine)
            tStringToReturn.Append(
                $"   Uniform Load Pointer = {Auxiliary_UniformLoadPointer}" & System.Environment.NewLine)
            tStringToReturn.Append(
                $"   Wind Load Pointer = {Auxiliary_WindLoadPointer}" & System.Environment.NewLine)
            tStringToReturn.Append(
                $"   Element Offset Pointer = {Auxiliary_ElementOffsetPointer}" & System.Environment.NewLine)
            tStringToReturn.Append(
                $"   Allowable Stress Pointer = {Auxiliary_AllowableStressPointer}" & System.Environment.NewLine)
            tStringToReturn.Append(
                $"   Intersection Pointer = {Auxiliary_IntersectionPointer}" & System.Environment.NewLine)
            tStringToReturn.Append(
                $"   Node Name Pointer = {Auxiliary_NodeNamePointer}" & System.Environment.NewLine)
            tStringToReturn.Append(
                $"   Reducer Pointer = {Auxiliary_ReducerPointer}" & System.Environment.NewLine)
            tStringToReturn.Append(
                $"   Flange Pointer = {Auxiliary_FlangePointer}" & System.Environment.NewLine)
            tStringToReturn.Append(
                $"   Nozzle Equipment Check Pointer = {Auxiliary_NozzleEquipmentCheckPointer}" & System.Environment.NewLine)
            tStringToReturn.Append(System.Environment.NewLine)

            ' Everything below comes from the import bookkeeping fields rather than from the file.
            tStringToReturn.Append(
                "------ Data Related to Import ------" & System.Environment.NewLine & System.Environment.NewLine)

            ' Import Messages
            tStringToReturn.Append(
                "IMPORT MESSAGES:" & System.Environment.NewLine)
            tStringToReturn.Append(
                "" & System.Environment.NewLine)
            ' An empty list prints a single "No issues" line; otherwise messages are numbered from
            ' 1, so two messages print as [1] and [2].
            If (Me.ImportMessages.Count = 0) Then
                tStringToReturn.Append("   No issues were detected." & System.Environment.NewLine)
            Else

                For tMessageIndex As Integer = 0 To Me.ImportMessages.Count - 1
                    tStringToReturn.Append($" [{tMessageIndex + 1}] {Me.ImportMessages(tMessageIndex)}" & System.Environment.NewLine)
                Next
            End If

            Return tStringToReturn.ToString

        End Function ' ToString

    End Structure

End Namespace
