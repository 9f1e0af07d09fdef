Imports System.Net
Imports ZENLELIX.PropGrid.Logger
Imports ZENLELIX.C2Interface.Factory
Imports ZENLELIX.C2Interface.Structures

Namespace HeaderBlocks

  Public Class cC2HeaderBlock_Elements_V5
    Inherits cC2HeaderBlock_Elements

    ''' <summary>
    ''' Private so that every instance is built with generation data and a minor version, which
    ''' decide which optional element fields get read.
    ''' </summary>
    Private Sub New()
      'Never used without parameters
      MyBase.New(New cHeaderBlockGenerationData, cC2ModelFactory.eC2FileVersionMinor.Unknown)

    End Sub

    ''' <summary>
    ''' inVersionMinor is kept as m_VersionMinor; at V522 and later each element also carries a line
    ''' name, line color and line visibility before its auxiliary pointers.
    ''' </summary>
    Public Sub New(inBlockGenerationData As cHeaderBlockGenerationData,
                   inVersionMinor As cC2ModelFactory.eC2FileVersionMinor)

      MyBase.New(inBlockGenerationData, inVersionMinor)

    End Sub

    ''' <summary>
    ''' Splits m_HeaderContents into sC2Element records, one per pass of the loop, until no text is
    ''' left. Returns False as soon as one element fails; elements parsed before that stay in
    ''' Elements. Empty contents give zero elements and True.
    ''' </summary>
    Friend Overrides Function ParseHeaderBlockContents(Optional inGraphicalLoggingEnabled As Boolean = True,
                                              Optional inMessageFormat As cLogManager.eStoredFonts = cLogManager.eStoredFonts.NullCheck) As Boolean
      'Parse the header block based on the known structure of the header block
      Dim mySearchString As String = m_HeaderContents

      'Loop through and try to parse out the element blocks
      Do Until mySearchString = ""
        'Call the element extractor function to extract the string
        If Not ParseElementContents(mySearchString,
                                    mySearchString,
                                    inGraphicalLoggingEnabled,
                                    inMessageFormat) _
        Then
          ' The failed element is never added and mySearchString is left at its start, so nothing
          ' after the bad element is parsed.
          Return False
        End If


      Loop

      ' The count is logged only when logging is on; the return value does not depend on logging.
      If inGraphicalLoggingEnabled Then
        Call cLogManager.LogManager.AddMessage($"{Elements.Count} Element Blocks detected",
                                               eMessageLevel.Verbose,
                                               inMessageFormat)
      End If

      ' Elements.Count here equals the number of complete element records read in this call and
      ' any earlier ones.
      Return True

    End Function

    ''' <summary>
    ''' Reads one element from the front of inStartingString in a fixed field order and appends it
    ''' to Elements. On success outRemainingString gets the text after this element. On any failure
    ''' it returns False, adds nothing and leaves outRemainingString as it was. Worked widths: 53
    ''' leading fields of 13 characters give 689 characters, then a 10-character pipe name length,
    ''' one separator and the name. Before V522, 15 pointers of 13 follow, so a 4-character name
    ''' gives 689 + 10 + 1 + 4 + 195 = 899 characters. From V522, a 10-character line name length,
    ''' one separator, the line name and two 13-character fields come before the pointers, so with
    ''' an empty line name the total becomes 899 + 37 = 936.
    ''' </summary>
    Private Function ParseElementContents(inStartingString As String,
                                   ByRef outRemainingString As String,
                                   Optional inGraphicalLoggingEnabled As Boolean = True,
                                   Optional inMessageFormat As cLogManager.eStoredFonts = cLogManager.eStoredFonts.NullCheck) As Boolean
      ' All reads advance this local copy. The caller's string only moves forward at the end, once
      ' the whole element has been read.
      Dim mySearchString As String = inStartingString

      'Create an element
      Dim myElement As sC2Element
      Dim myElementNumber As Integer = Elements.Count + 1

      ' A fresh record per call, so no field carries over from the previous element.
      myElement = New sC2Element
      ' Each element gets its own list, so messages added for one element never show up on
      ' another.
      myElement.ImportMessages = New List(Of String)


      'Get the next "Set" of characters within the row - Read as Integer:
      If Not ReadInteger(mySearchString, 13, myElement.NodeFromNumber, mySearchString) Then
        ' Logging is optional, but a failed read always ends the element with False.
        If inGraphicalLoggingEnabled Then
          'Log that the "ReadInteger" function has failed
          cLogManager.LogManager.AddMessage($"Element {myElementNumber} - Unable to read Node From Number",
                                eMessageLevel.Error,
                                inMessageFormat)
        End If


        ' Returning here skips Elements.Add and the assignment to outRemainingString, so a
        ' half-read element is never stored.
        Return False
      End If

      If Not ReadInteger(mySearchString, 13, myElement.NodeToNumber, mySearchString) Then
        If inGraphicalLoggingEnabled Then
          'Log that the "ReadInteger" function has failed
          cLogManager.LogManager.AddMessage($"Element {myElementNumber} - Unable to read Node To Number",
                                eMessageLevel.Error,
                                inMessageFormat)
        End If

        Return False
      End If

      '2 - Read the next 13 - Read the delta X:
      If Not ReadDouble(mySearchString, 13, myElement.DeltaX, mySearchString) Then
        If inGraphicalLoggingEnabled Then
          'Log that the "ReadDouble" function has failed
          cLogManager.LogManager.AddMessage($"Element {myElementNumber} - Unable to read Delta X",
                                eMessageLevel.Error,
                                inMessageFormat)
        End If
        Return False
      End If


      ' 3 - Read the next 13 - Read the Delta Y
      If Not ReadDouble(mySearchString, 13, myElement.DeltaY, mySearchString) Then
        If inGraphicalLoggingEnabled Then
          'Log that the "ReadDouble" function has failed
          cLogManager.LogManager.AddMessage($"Element {myElementNumber} - Unable to read Delta Y",
                                eMessageLevel.Error,
                                inMessageFormat)
        End If
        Return False
      End If


      ' 4 - Read the next 13 - Read the Delta Z
      If Not ReadDouble(mySearchString, 13, myElement.DeltaZ, mySearchString) Then
        If inGraphicalLoggingEnabled Then
          'Log that the "ReadDouble" function has failed
          cLogManager.LogManager.AddMessage($"Element {myElementNumber} - Unable to read Delta Z",
                                eMessageLevel.Error,
                                inMessageFormat)
        End If
        Return False
      End If


      ' 5 - Read the next 13 - Read the Pipe Outer Diameter
      If Not ReadDouble(mySearchString, 13, myElement.Pipe_OD, mySearchString) Then
        If inGraphicalLoggingEnabled Then
          'Log that the "ReadDouble" function has failed
          cLogManager.LogManager.AddMessage($"Element {myElementNumber} - Unable to read Pipe Outer Diameter",
                                eMessageLevel.Error,
                                inMessageFormat)
        End If
        Return False
      End If


      ' 6 - Read the next 13 - Read the Pipe Wall Thickness
      If Not ReadDouble(mySearchString, 13, myElement.Pipe_WallThickness, mySearchString) Then
        If inGraphicalLoggingEnabled Then
          'Log that the "ReadDouble" function has failed
          cLogManager.LogManager.AddMessage($"Element {myElementNumber} - Unable to read Pipe Wall Thickness",
                                eMessageLevel.Error,
                                inMessageFormat)
        End If
        Return False
      End If

      ' 7 - Read the next 13 - Read the Pipe Insulation Thickness
      If Not ReadDouble(mySearchString, 13, myElement.Pipe_InsulationThickness, mySearchString) Then
        If inGraphicalLoggingEnabled Then
          'Log that the "ReadDouble" function has failed
          cLogManager.LogManager.AddMessage($"Element {myElementNumber} - Unable to read Pipe Insulation Thickness",
                                eMessageLevel.Error,
                                inMessageFormat)
        End If
        Return False
      End If


      ' 8 - Read the next 13 - Read the Corrosion Allowance
      If Not ReadDouble(mySearchString, 13, myElement.Pipe_CorrosionAllowance, mySearchString) Then
        If inGraphicalLoggingEnabled Then
          'Log that the "ReadDouble" function has failed
          cLogManager.LogManager.AddMessage($"Element {myElementNumber} - Unable to read Pipe Corrosion Allowance",
                                eMessageLevel.Error,
                                inMessageFormat)
        End If
        Return False
      End If


      ' 9 - Read the next 13 - Read Material Thermal Value 1
      If Not ReadDouble(mySearchString, 13, myElement.Material_Thermal_Value1, mySearchString) Then
        If inGraphicalLoggingEnabled Then
          'Log that the "ReadDouble" function has failed
          cLogManager.LogManager.AddMessage($"Element {myElementNumber} - Unable to read Material Thermal Value 1",
                                eMessageLevel.Error,
                                inMessageFormat)
        End If
        Return False
      End If


      ' 10 - Read the next 13 - Read Material Thermal Value 2
      If Not ReadDouble(mySearchString, 13, myElement.Material_Thermal_Value2, mySearchString) Then
        If inGraphicalLoggingEnabled Then
          'Log that the "ReadDouble" function has failed
          cLogManager.LogManager.AddMessage($"Element {myElementNumber} - Unable to read Material Thermal Value 2",
                                eMessageLevel.Error,
                                inMessageFormat)
        End If
        Return False
      End If


      ' 11 - Read the next 13 - Read Material Thermal Value 3
      If Not ReadDouble(mySearchString, 13, myElement.Material_Thermal_Value3, mySearchString) Then
        If inGraphicalLoggingEnabled Then
          'Log that the "ReadDouble" function has failed
          cLogManager.LogManager.AddMessage($"Element {myElementNumber} - Unable to read Material Thermal Value 3",
                                eMessageLevel.Error,
                                inMessageFormat)
        End If
        Return False
      End If


      ' 12 - Read the next 13 - Read Material Thermal Value 4
      If Not ReadDouble(mySearchString, 13, myElement.Material_Thermal_Value4, mySearchString) Then
        If inGraphicalLoggingEnabled Then
          'Log that the "ReadDouble" function has failed
          cLogManager.LogManager.AddMessage($"Element {myElementNumber} - Unable to read Material Thermal Value 4",
                                eMessageLevel.Error,
                                inMessageFormat)
        End If
        Return False
      End If


      ' 13 - Read the next 13 - Read Material Thermal Value 5
      If Not ReadDouble(mySearchString, 13, myElement.Material_Thermal_Value5, mySearchString) Then
        If inGraphicalLoggingEnabled Then
          'Log that the "ReadDouble" function has failed
          cLogManager.LogManager.AddMessage($"Element {myElementNumber} - Unable to read Material Thermal Value 5",
                                eMessageLevel.Error,
                                inMessageFormat)
        End If
        Return False
      End If


      ' 14 - Read the next 13 - Read Material Thermal Value 6
      If Not ReadDouble(mySearchString, 13, myElement.Material_Thermal_Value6, mySearchString) Then
        If inGraphicalLoggingEnabled Then
          'Log that the "ReadDouble" function has failed
          cLogManager.LogManager.AddMessage($"Element {myElementNumber} - Unable to read Material Thermal Value 6",
                                eMessageLevel.Error,
                                inMessageFormat)
        End If
        Return False
      End If

      ' 15 - Read the next 13 - Read Material Thermal Value 7
      If Not ReadDouble(mySearchString, 13, myElement.Material_Thermal_Value7, mySearchString) Then
        If inGraphicalLoggingEnabled Then
          'Log that the "ReadDouble" function has failed
          cLogManager.LogManager.AddMessage($"Element {myElementNumber} - Unable to read Material Thermal Value 7",
                                eMessageLevel.Error,
                                inMessageFormat)
        End If
        Return False
      End If

      ' 16 - Read the next 13 - Read Material Thermal Value 8
      If Not ReadDouble(mySearchString, 13, myElement.Material_Thermal_Value8, mySearchString) Then
        If inGraphicalLoggingEnabled Then
          'Log that the "ReadDouble" function has failed
          cLogManager.LogManager.AddMessage($"Element {myElementNumber} - Unable to read Material Thermal Value 8",
                                eMessageLevel.Error,
                                inMessageFormat)
        End If
        Return False
      End If


      ' 17 - Read the next 13 - Read Material Thermal Value 9
      If Not ReadDouble(mySearchString, 13, myElement.Material_Thermal_Value9, mySearchString) Then
        If inGraphicalLoggingEnabled Then
          'Log that the "ReadDouble" function has failed
          cLogManager.LogManager.AddMessage($"Element {myElementNumber} - Unable to read Material Thermal Value 9",
                                eMessageLevel.Error,
                                inMessageFormat)
        End If
        Return False
      End If

      ' 18 - Read the next 13 - Read Pressure 1
      If Not ReadDouble(mySearchString, 13, myElement.Load_Pressure1, mySearchString) Then
        If inGraphicalLoggingEnabled Then
          'Log that the "ReadDouble" function has failed
          cLogManager.LogManager.AddMessage($"Element {myElementNumber} - Unable to read Pressure 1",
                                eMessageLevel.Error,
                                inMessageFormat)
        End If
        Return False
      End If

      ' 19 - Read the next 13 - Read Pressure 2
      If Not ReadDouble(mySearchString, 13, myElement.Load_Pressure2, mySearchString) Then
        If inGraphicalLoggingEnabled Then
          'Log that the "ReadDouble" function has failed
          cLogManager.LogManager.AddMessage($"Element {myElementNumber} - Unable to read Pressure 2",
                                eMessageLevel.Error,
                                inMessageFormat)
        End If
        Return False
      End If

      ' 20 - Read the next 13 - Read Pressure 3
      If Not ReadDouble(mySearchString, 13, myElement.Load_Pressure3, mySearchString) Then
        If inGraphicalLoggingEnabled Then
          'Log that the "ReadDouble" function has failed
          cLogManager.LogManager.AddMessage($"Element {myElementNumber} - Unable to read Pressure 3",
                                eMessageLevel.Error,
                                inMessageFormat)
        End If
        Return False
      End If

      ' 21 - Read the next 13 - Read Pressure 4
      If Not ReadDouble(mySearchString, 13, myElement.Load_Pressure4, mySearchString) Then
        If inGraphicalLoggingEnabled Then
          'Log that the "ReadDouble" function has failed
          cLogManager.LogManager.AddMessage($"Element {myElementNumber} - Unable to read Pressure 4",
                                eMessageLevel.Error,
                                inMessageFormat)
        End If
        Return False
      End If

      ' 22 - Read the next 13 - Read Pressure 5
      If Not ReadDouble(mySearchString, 13, myElement.Load_Pressure5, mySearchString) Then
        If inGraphicalLoggingEnabled Then
          'Log that the "ReadDouble" function has failed
          cLogManager.LogManager.AddMessage($"Element {myElementNumber} - Unable to read Pressure 5",
                                eMessageLevel.Error,
                                inMessageFormat)
        End If
        Return False
      End If

      ' 23 - Read the next 13 - Read Pressure 6
      If Not ReadDouble(mySearchString, 13, myElement.Load_Pressure6, mySearchString) Then
        If inGraphicalLoggingEnabled Then
          'Log that the "ReadDouble" function has failed
          cLogManager.LogManager.AddMessage($"Element {myElementNumber} - Unable to read Pressure 6",
                                eMessageLevel.Error,
                                inMessageFormat)
        End If
        Return False
      End If

      ' 24 - Read the next 13 - Read Pressure 7
      If Not ReadDouble(mySearchString, 13, myElement.Load_Pressure7, mySearchString) Then
        If inGraphicalLoggingEnabled Then
          'Log that the "ReadDouble" function has failed
          cLogManager.LogManager.AddMessage($"Element {myElementNumber} - Unable to read Pressure 7",
                                eMessageLevel.Error,
                                inMessageFormat)
        End If
        Return False
      End If

      ' 25 - Read the next 13 - Read Pressure 8
      If Not ReadDouble(mySearchString, 13, myElement.Load_Pressure8, mySearchString) Then
        If inGraphicalLoggingEnabled Then
          'Log that the "ReadDouble" function has failed
          cLogManager.LogManager.AddMessage($"Element {myElementNumber} - Unable to read Pressure 8",
                                eMessageLevel.Error,
                                inMessageFormat)
        End If
        Return False
      End If

      ' 26 - Read the next 13 - Read Pressure 9
      If Not ReadDouble(mySearchString, 13, myElement.Load_Pressure9, mySearchString) Then
        If inGraphicalLoggingEnabled Then
          'Log that the "ReadDouble" function has failed
          cLogManager.LogManager.AddMessage($"Element {myElementNumber} - Unable to read Pressure 9",
                                eMessageLevel.Error,
                                inMessageFormat)
        End If
        Return False
      End If

      ' 27 - 39 - Read the next 13 - Read Material Modulus Cold
      If Not ReadDouble(mySearchString, 13, myElement.Material_Modulus_Cold, mySearchString) Then
        If inGraphicalLoggingEnabled Then
          'Log that the "ReadDouble" function has failed
          cLogManager.LogManager.AddMessage($"Element {myElementNumber} - Unable to read Material Modulus Cold",
                                eMessageLevel.Error,
                                inMessageFormat)
        End If
        Return False
      End If

      ' 28 - 40 - Read the next 13 - Read Material Poisson Ratio
      If Not ReadDouble(mySearchString, 13, myElement.Material_PoissonRatio, mySearchString) Then
        If inGraphicalLoggingEnabled Then
          'Log that the "ReadDouble" function has failed
          cLogManager.LogManager.AddMessage($"Element {myElementNumber} - Unable to read Material Poisson Ratio",
                                eMessageLevel.Error,
                                inMessageFormat)
        End If
        Return False
      End If

      ' 29 - 41 - Read the next 13 - Read Material Pipe Density
      If Not ReadDouble(mySearchString, 13, myElement.Material_PipeDensity, mySearchString) Then
        If inGraphicalLoggingEnabled Then
          'Log that the "ReadDouble" function has failed
          cLogManager.LogManager.AddMessage($"Element {myElementNumber} - Unable to read Material Pipe Density",
                                eMessageLevel.Error,
                                inMessageFormat)
        End If
        Return False
      End If

      ' 30 - 42 - Read the next 13 - Read Material Insulation Density
      If Not ReadDouble(mySearchString, 13, myElement.Material_InsulationDensity, mySearchString) Then
        If inGraphicalLoggingEnabled Then
          'Log that the "ReadDouble" function has failed
          cLogManager.LogManager.AddMessage($"Element {myElementNumber} - Unable to read Material Insulation Density",
                                eMessageLevel.Error,
                                inMessageFormat)
        End If
        Return False
      End If

      ' 31 - 43 - Read the next 13 - Read Material Fluid Density
      If Not ReadDouble(mySearchString, 13, myElement.Material_FluidDensity, mySearchString) Then
        If inGraphicalLoggingEnabled Then
          'Log that the "ReadDouble" function has failed
          cLogManager.LogManager.AddMessage($"Element {myElementNumber} - Unable to read Material Fluid Density",
                                eMessageLevel.Error,
                                inMessageFormat)
        End If
        Return False
      End If

      ' 32 - 44 - Read the next 13 - Read Pipe Minus Mill Tolerance
      If Not ReadDouble(mySearchString, 13, myElement.Pipe_MinusMillTolerance, mySearchString) Then
        If inGraphicalLoggingEnabled Then
          'Log that the "ReadDouble" function has failed
          cLogManager.LogManager.AddMessage($"Element {myElementNumber} - Unable to read Pipe Minus Mill Tolerance",
                                eMessageLevel.Error,
                                inMessageFormat)
        End If
        Return False
      End If

      ' 33 - 45 - Read the next 13 - Read Pipe Plus Mill Tolerance
      If Not ReadDouble(mySearchString, 13, myElement.Pipe_PlusMillTolerance, mySearchString) Then
        If inGraphicalLoggingEnabled Then
          'Log that the "ReadDouble" function has failed
          cLogManager.LogManager.AddMessage($"Element {myElementNumber} - Unable to read Pipe Plus Mill Tolerance",
                                eMessageLevel.Error,
                                inMessageFormat)
        End If
        Return False
      End If

      ' 34 - Read the next 13 - Read Pipe Pipe Seam Weld
      If Not ReadInteger(mySearchString, 13, myElement.Pipe_SeamWeld, mySearchString) Then
        If inGraphicalLoggingEnabled Then
          'Log that the "ReadInteger" function has failed
          cLogManager.LogManager.AddMessage($"Element {myElementNumber} - Unable to read Pipe Seam Weld",
                                eMessageLevel.Error,
                                inMessageFormat)
        End If
        Return False
      End If

      ' Hydro pressure comes right after the integer seam weld flag and before the nine hot
      ' modulus values. It is field 36 of the 53 shown in the first table.
      If Not ReadDouble(mySearchString, 13, myElement.Pipe_HydroPressure, mySearchString) Then
        If inGraphicalLoggingEnabled Then
          'Log that the "ReadDouble" function has failed
          cLogManager.LogManager.AddMessage($"Element {myElementNumber} - Unable to read Pipe Hydro Pressure",
                                eMessageLevel.Error,
                                inMessageFormat)
        End If
        Return False
      End If
      ' 35 - 47 - Read the next 13 - Read Material Modulus Hot Value 1
      If Not ReadDouble(mySearchString, 13, myElement.Material_Modulus_Hot_Value1, mySearchString) Then
        If inGraphicalLoggingEnabled Then
          'Log that the "ReadDouble" function has failed
          cLogManager.LogManager.AddMessage($"Element {myElementNumber} - Unable to read Modulus Hot Value 1",
                                eMessageLevel.Error,
                                inMessageFormat)
        End If
        Return False
      End If

      ' 36 - 48 - Read the next 13 - Read Material Modulus Hot Value 2
      If Not ReadDouble(mySearchString, 13, myElement.Material_Modulus_Hot_Value2, mySearchString) Then
        If inGraphicalLoggingEnabled Then
          'Log that the "ReadDouble" function has failed
          cLogManager.LogManager.AddMessage($"Element {myElementNumber} - Unable to read Modulus Hot Value 2",
                                eMessageLevel.Error,
                                inMessageFormat)
        End If
        Return False
      End If

      ' 37 - 49 - Read the next 13 - Read Material Modulus Hot Value 3
      If Not ReadDouble(mySearchString, 13, myElement.Material_Modulus_Hot_Value3, mySearchString) Then
        If inGraphicalLoggingEnabled Then
          'Log that the "ReadDouble" function has failed
          cLogManager.LogManager.AddMessage($"Element {myElementNumber} - Unable to read Modulus Hot Value 3",
                                eMessageLevel.Error,
                                inMessageFormat)
        End If
        Return False
      End If

      ' 38 - 50 - Read the next 13 - Read Material Modulus Hot Value 4
      If Not ReadDouble(mySearchString, 13, myElement.Material_Modulus_Hot_Value4, mySearchString) Then
        If inGraphicalLoggingEnabled Then
          'Log that the "ReadDouble" function has failed
          cLogManager.LogManager.AddMessage($"Element {myElementNumber} - Unable to read Modulus Hot Value 4",
                                eMessageLevel.Error,
                                inMessageFormat)
        End If
        Return False
      End If

      ' 39 - 51 - Read the next 13 - Read Material Modulus Hot Value 5 
      If Not ReadDouble(mySearchString, 13, myElement.Material_Modulus_Hot_Value5, mySearchString) Then
        If inGraphicalLoggingEnabled Then
          'Log that the "ReadDouble" function has failed
          cLogManager.LogManager.AddMessage($"Element {myElementNumber} - Unable to read Modulus Hot Value 5",
                                eMessageLevel.Error,
                                inMessageFormat)
        End If
        Return False
      End If

      ' 40 - 52 - Read the next 13 - Read Material Modulus Hot Value 6
      If Not ReadDouble(mySearchString, 13, myElement.Material_Modulus_Hot_Value6, mySearchString) Then
        If inGraphicalLoggingEnabled Then
          'Log that the "ReadDouble" function has failed
          cLogManager.LogManager.AddMessage($"Element {myElementNumber} - Unable to read Modulus Hot Value 6",
                                eMessageLevel.Error,
                                inMessageFormat)
        End If
        Return False
      End If

      ' 41 - 53 - Read the next 13 - Read Material Modulus Hot Value 7
      If Not ReadDouble(mySearchString, 13, myElement.Material_Modulus_Hot_Value7, mySearchString) Then
        If inGraphicalLoggingEnabled Then
          'Log that the "ReadDouble" function has failed
          cLogManager.LogManager.AddMessage($"Element {myElementNumber} - Unable to read Modulus Hot Value 7",
                                eMessageLevel.Error,
                                inMessageFormat)
        End If
        Return False
      End If

      ' 42 - 54 - Read the next 13 - Read Material Modulus Hot Value 8 
      If Not ReadDouble(mySearchString, 13, myElement.Material_Modulus_Hot_Value8, mySearchString) Then
        If inGraphicalLoggingEnabled Then
          'Log that the "ReadDouble" function has failed
          cLogManager.LogManager.AddMessage($"Element {myElementNumber} - Unable to read Modulus Hot Value 8",
                                eMessageLevel.Error,
                                inMessageFormat)
        End If
        Return False
      End If

      ' 43 - 55 - Read the next 13 - Read Material Modulus Hot Value 9
      If Not ReadDouble(mySearchString, 13, myElement.Material_Modulus_Hot_Value9, mySearchString) Then
        If inGraphicalLoggingEnabled Then
          'Log that the "ReadDouble" function has failed
          cLogManager.LogManager.AddMessage($"Element {myElementNumber} - Unable to read Modulus Hot Value 9",
                                eMessageLevel.Error,
                                inMessageFormat)
        End If
        Return False
      End If

      ' 44 - Read the next 13 - Read Pipe wL Factor
      If Not ReadDouble(mySearchString, 13, myElement.Pipe_wLFactor, mySearchString) Then
        If inGraphicalLoggingEnabled Then
          'Log that the "ReadDouble" function has failed
          cLogManager.LogManager.AddMessage($"Element {myElementNumber} - Unable to read Pipe wL Factor",
                                eMessageLevel.Error,
                                inMessageFormat)
        End If
        Return False
      End If


      ' 45 - 57 - Read the next 13 - Read Pipe Element Orientation Angle To End
      If Not ReadDouble(mySearchString, 13, myElement.Pipe_ElementOrientationAngle_ToEnd, mySearchString) Then
        If inGraphicalLoggingEnabled Then
          'Log that the "ReadDouble" function has failed
          cLogManager.LogManager.AddMessage($"Element {myElementNumber} - Unable to read Pipe Element Orientation Angle - To End",
                                eMessageLevel.Error,
                                inMessageFormat)
        End If
        Return False
      End If

      ' 46 - 58 - Read the next 13 - Read Pipe Element Orientation Angle From End
      If Not ReadDouble(mySearchString, 13, myElement.Pipe_ElementOrientationAngle_FromEnd, mySearchString) Then
        If inGraphicalLoggingEnabled Then
          'Log that the "ReadDouble" function has failed
          cLogManager.LogManager.AddMessage($"Element {myElementNumber} - Unable to read Pipe Element Orientation Angle - From End",
                                eMessageLevel.Error,
                                inMessageFormat)
        End If
        Return False
      End If

      ' 47 - 59 - Read the next 13 - Read Pipe Cladding Thickness
      If Not ReadDouble(mySearchString, 13, myElement.Pipe_CladdingThickness, mySearchString) Then
        If inGraphicalLoggingEnabled Then
          'Log that the "ReadDouble" function has failed
          cLogManager.LogManager.AddMessage($"Element {myElementNumber} - Unable to read Pipe Cladding Thickness",
                                eMessageLevel.Error,
                                inMessageFormat)
        End If
        Return False
      End If

      ' 48 - 60 - Read the next 13 - Read Pipe Cladding Density
      If Not ReadDouble(mySearchString, 13, myElement.Pipe_CladdingDensity, mySearchString) Then
        If inGraphicalLoggingEnabled Then
          'Log that the "ReadDouble" function has failed
          cLogManager.LogManager.AddMessage($"Element {myElementNumber} - Unable to read Pipe Cladding Density",
                                eMessageLevel.Error,
                                inMessageFormat)
        End If
        Return False
      End If


      ' 49 - 61 - Read the next 13 - Read Insulation and Cladding Weight Per Length
      If Not ReadDouble(mySearchString, 13, myElement.Pipe_InsulationAndCladding_WeightPerLength, mySearchString) Then
        If inGraphicalLoggingEnabled Then
          'Log that the "ReadDouble" function has failed
          cLogManager.LogManager.AddMessage($"Element {myElementNumber} - Unable to read Pipe Insulation and Cladding - Weight Per Length",
                                eMessageLevel.Error,
                                inMessageFormat)
        End If
        Return False
      End If


      ' 50 - 62 - Read the next 13 - Read Pipe Refractory Thickness
      If Not ReadDouble(mySearchString, 13, myElement.Pipe_RefractoryThickness, mySearchString) Then
        If inGraphicalLoggingEnabled Then
          'Log that the "ReadDouble" function has failed
          cLogManager.LogManager.AddMessage($"Element {myElementNumber} - Unable to read Pipe Refractory Thickness",
                                eMessageLevel.Error,
                                inMessageFormat)
        End If
        Return False
      End If

      ' 51 - 63 - Read the next 13 - Read Pipe Refractory Density
      If Not ReadDouble(mySearchString, 13, myElement.Pipe_RefractoryDensity, mySearchString) Then
        If inGraphicalLoggingEnabled Then
          'Log that the "ReadDouble" function has failed
          cLogManager.LogManager.AddMessage($"Element {myElementNumber} - Unable to read Pipe Refractory Density",
                                eMessageLevel.Error,
                                inMessageFormat)
        End If
        Return False
      End If


      ' 48 - Read the next 10 - Read the Pipe Length Of Name
      If Not ReadInteger(mySearchString, 10, myElement.Pipe_NameLength, mySearchString) Then
        If inGraphicalLoggingEnabled Then
          'Log that the "ReadInteger" function has failed
          cLogManager.LogManager.AddMessage($"Element {myElementNumber} - Unable to read Pipe Name length",
                                eMessageLevel.Error,
                                inMessageFormat)
        End If
        Return False
      End If


      'Ascii File Note: After the Name Length, there is a single space followed by the text of the name:
      'Verify the space exists::
      myElement.Pipe_Name = ""
      ' The single separator is read into a discarded argument; only whether the read succeeds is
      ' used. It is read even when the name length is zero.
      If Not ReadString(mySearchString, 1, "", mySearchString) Then
        If inGraphicalLoggingEnabled Then
          'Log that the "ReadString" function has failed
          cLogManager.LogManager.AddMessage($"Element {myElementNumber} - Unable to read space before Pipe Name",
                                eMessageLevel.Error,
                                inMessageFormat)
        End If

        Return False
      End If

      'Now get the name if it exists
      If myElement.Pipe_NameLength > 0 Then

        ' The name is taken by its declared length, not up to a delimiter, so spaces inside it are
        ' kept. A wrong length misaligns every later field.
        If Not ReadString(mySearchString, myElement.Pipe_NameLength, myElement.Pipe_Name, mySearchString) Then
          If inGraphicalLoggingEnabled Then
            'Log that the "ReadString" function has failed
            cLogManager.LogManager.AddMessage($"Element {myElementNumber} - Unable to read Pipe Name",
                                  eMessageLevel.Error,
                                  inMessageFormat)
          End If

          Return False
        End If

      End If

      ' Files older than V522 have no line name, line color or line visibility. For them these
      ' reads are skipped and the auxiliary pointers follow the pipe name directly.
      ' Line_NameLength, Line_Color and Line_Visibility then keep whatever New sC2Element set.
      If Me.m_VersionMinor >= cC2ModelFactory.eC2FileVersionMinor.V522 Then
        If Not ReadInteger(mySearchString, 10, myElement.Line_NameLength, mySearchString) Then
          If inGraphicalLoggingEnabled Then
            'Log that the "ReadInteger" function has failed
            cLogManager.LogManager.AddMessage($"Element {myElementNumber} - Unable to read Line Name length",
                                  eMessageLevel.Error,
                                  inMessageFormat)
          End If
          Return False
        End If
      End If

      ' Set before the version check, so elements from older files also hold an empty line name
      ' instead of an unset one.
      myElement.Line_Name = ""
      If Me.m_VersionMinor >= cC2ModelFactory.eC2FileVersionMinor.V522 Then
        ' As with the pipe name, a single separator follows the length field and is read into a
        ' discarded argument.
        If Not ReadString(mySearchString, 1, "", mySearchString) Then
          If inGraphicalLoggingEnabled Then
            'Log that the "ReadString" function has failed
            cLogManager.LogManager.AddMessage($"Element {myElementNumber} - Unable to read space before Line Name",
                                  eMessageLevel.Error,
                                  inMessageFormat)
          End If

          Return False
        End If
        'Now get the name if it exists
        If myElement.Line_NameLength > 0 Then
          ' A length of zero or less skips this read, and Line_Name stays empty.
          If Not ReadString(mySearchString, myElement.Line_NameLength, myElement.Line_Name, mySearchString) Then
            If inGraphicalLoggingEnabled Then
              'Log that the "ReadString" function has failed
              cLogManager.LogManager.AddMessage($"Element {myElementNumber} - Unable to read Line Name",
                                    eMessageLevel.Error,
                                    inMessageFormat)
            End If

            Return False
          End If

        End If
      End If



      ' Color and visibility are both 13-character integers and only exist at V522 or later.
      ' Visibility is read only after color has succeeded.
      If Me.m_VersionMinor >= cC2ModelFactory.eC2FileVersionMinor.V522 Then
        If Not ReadInteger(mySearchString, 13, myElement.Line_Color, mySearchString) Then
          If inGraphicalLoggingEnabled Then
            'Log that the "ReadInteger" function has failed
            cLogManager.LogManager.AddMessage($"Element {myElementNumber} - Unable to read Line Color",
                                  eMessageLevel.Error,
                                  inMessageFormat)
          End If

          Return False
        End If

        If Me.m_VersionMinor >= cC2ModelFactory.eC2FileVersionMinor.V522 Then
          If Not ReadInteger(mySearchString, 13, myElement.Line_Visibility, mySearchString) Then
            If inGraphicalLoggingEnabled Then
              'Log that the "ReadInteger" function has failed
              cLogManager.LogManager.AddMessage($"Element {myElementNumber} - Unable to read Line Visibility",
                                    eMessageLevel.Error,
                                    inMessageFormat)
            End If

            Return False
          End If
        End If

      End If

      ' 52 - 64 - Read the next 13 - Read the Auxiliary Data 16 - Bend Pointer
      If Not ReadInteger(mySearchString, 13, myElement.Auxiliary_BendPointer, mySearchString) Then
        If inGraphicalLoggingEnabled Then
          'Log that the "ReadInteger" function has failed
          cLogManager.LogManager.AddMessage($"Element {myElementNumber} - Unable to read Auxiliary Bend Pointer",
                                eMessageLevel.Error,
                                inMessageFormat)
        End If
        Return False
      End If

      ' 53 - 65 - Read the next 13 - Read the Auxiliary Data 17 - Rigid Element Pointer
      If Not ReadInteger(mySearchString, 13, myElement.Auxiliary_RigidElementPointer, mySearchString) Then
        If inGraphicalLoggingEnabled Then
          'Log that the "ReadInteger" function has failed
          cLogManager.LogManager.AddMessage($"Element {myElementNumber} - Unable to read Auxiliary Rigid Element Pointer",
                                eMessageLevel.Error,
                                inMessageFormat)
        End If
        Return False
      End If

      ' 54 - 66 - Read the next 13 - Read the Auxiliary Data 18 - Expansion Joint Pointer
      If Not ReadInteger(mySearchString, 13, myElement.Auxiliary_ExpansionJointPointer, mySearchString) Then
        If inGraphicalLoggingEnabled Then
          'Log that the "ReadInteger" function has failed
          cLogManager.LogManager.AddMessage($"Element {myElementNumber} - Unable to read Auxiliary Expansion Joint Pointer",
                                eMessageLevel.Error,
                                inMessageFormat)
        End If
        Return False
      End If

      ' 55 - 67 - Read the next 13 - Read the Auxiliary Data 19 - Restraint Pointer
      If Not ReadInteger(mySearchString, 13, myElement.Auxiliary_RestraintPointer, mySearchString) Then
        If inGraphicalLoggingEnabled Then
          'Log that the "ReadInteger" function has failed
          cLogManager.LogManager.AddMessage($"Element {myElementNumber} - Unable to read Auxiliary Restraint Pointer",
                                eMessageLevel.Error,
                                inMessageFormat)
        End If
        Return False
      End If

      ' 56 - 68 - Read the next 13 - Read the Auxiliary Data 20 - Displacement Pointer
      If Not ReadInteger(mySearchString, 13, myElement.Auxiliary_DisplacementPointer, mySearchString) Then
        If inGraphicalLoggingEnabled Then
          'Log that the "ReadInteger" function has failed
          cLogManager.LogManager.AddMessage($"Element {myElementNumber} - Unable to read Auxiliary Dispalcement Pointer",
                                eMessageLevel.Error,
                                inMessageFormat)
        End If
        Return False
      End If

      ' 57 - 69 - Read the next 13 - Read the Auxiliary Data 21 - Force Moment Pointer
      If Not ReadInteger(mySearchString, 13, myElement.Auxiliary_ForceMomentPointer, mySearchString) Then
        If inGraphicalLoggingEnabled Then
          'Log that the "ReadInteger" function has failed
          cLogManager.LogManager.AddMessage($"Element {myElementNumber} - Unable to read Auxiliary Force Moment Pointer",
                                eMessageLevel.Error,
                                inMessageFormat)
        End If
        Return False
      End If

      ' 58 - 70 - Read the next 13 - Read the Auxiliary Data 22 - Uniform Load Pointer
      If Not ReadInteger(mySearchString, 13, myElement.Auxiliary_UniformLoadPointer, mySearchString) Then
        If inGraphicalLoggingEnabled Then
          'Log that the "ReadInteger" function has failed
          cLogManager.LogManager.AddMessage($"Element {myElementNumber} - Unable to read Auxiliary Uniform Load Pointer",
                                eMessageLevel.Error,
                                inMessageFormat)
        End If
        Return False
      End If

      ' 59 - 71 - Read the next 13 - Read the Auxiliary Data 23 - Wind Load Pointer
      If Not ReadInteger(mySearchString, 13, myElement.Auxiliary_WindLoadPointer, mySearchString) Then
        If inGraphicalLoggingEnabled Then
          'Log that the "ReadInteger" function has failed
          cLogManager.LogManager.AddMessage($"Element {myElementNumber} - Unable to read Auxiliary Wind Load Pointer",
                                eMessageLevel.Error,
                                inMessageFormat)
        End If
        Return False
      End If

      ' 60 - 72 - Read the next 13 - Read the Auxiliary Data 24 - Element Offset Pointer
      If Not ReadInteger(mySearchString, 13, myElement.Auxiliary_ElementOffsetPointer, mySearchString) Then
        If inGraphicalLoggingEnabled Then
          'Log that the "ReadInteger" function has failed
          cLogManager.LogManager.AddMessage($"Element {myElementNumber} - Unable to read Auxiliary Element Offset Pointer",
                                eMessageLevel.Error,
                                inMessageFormat)
        End If
        Return False
      End If

      ' 61 - 73 - Read the next 13 - Read the Auxiliary Data 25 - Allowable Stress Pointer
      If Not ReadInteger(mySearchString, 13, myElement.Auxiliary_AllowableStressPointer, mySearchString) Then
        If inGraphicalLoggingEnabled Then
          'Log that the "ReadInteger" function has failed
          cLogManager.LogManager.AddMessage($"Element {myElementNumber} - Unable to read Auxiliary Allowable Stress Pointer",
                                eMessageLevel.Error,
                                inMessageFormat)
        End If
        Return False
      End If

      ' 62 - 74 - Read the next 13 - Read the Auxiliary Data 26 - Intersection Pointer
      If Not ReadInteger(mySearchString, 13, myElement.Auxiliary_IntersectionPointer, mySearchString) Then
        If inGraphicalLoggingEnabled Then
          'Log that the "ReadInteger" function has failed
          cLogManager.LogManager.AddMessage($"Element {myElementNumber} - Unable to read Auxiliary Intersection Pointer",
                                eMessageLevel.Error,
                                inMessageFormat)
        End If
        Return False
      End If

      ' 63 - 75 - Read the next 13 - Read the Auxiliary Data 27 - Node Name Pointer
      If Not ReadInteger(mySearchString, 13, myElement.Auxiliary_NodeNamePointer, mySearchString) Then
        If inGraphicalLoggingEnabled Then
          'Log that the "ReadInteger" function has failed
          cLogManager.LogManager.AddMessage($"Element {myElementNumber} - Unable to read Auxiliary Node Name Pointer",
                                eMessageLevel.Error,
                                inMessageFormat)
        End If
        Return False
      End If


      ' 64 - 76 - Read the next 13 - Read the Auxiliary Data 28 - Reducer Pointer
      If Not ReadInteger(mySearchString, 13, myElement.Auxiliary_ReducerPointer, mySearchString) Then
        If inGraphicalLoggingEnabled Then
          'Log that the "ReadInteger" function has failed
          cLogManager.LogManager.AddMessage($"Element {myElementNumber} - Unable to read Auxiliary Reducer Pointer",
                                eMessageLevel.Error,
                                inMessageFormat)
        End If
        Return False
      End If



      ' 65 - 77 - Read the next 13 - Read the Auxiliary Data 29 - Flange Pointer
      If Not ReadInteger(mySearchString, 13, myElement.Auxiliary_FlangePointer, mySearchString) Then
        If inGraphicalLoggingEnabled Then
          'Log that the "ReadInteger" function has failed
          cLogManager.LogManager.AddMessage($"Element {myElementNumber} - Unable to read Auxiliary Flange Pointer",
                                eMessageLevel.Error,
                                inMessageFormat)
        End If
        Return False
      End If

      ' 66 - 78 - Read the next 13 - Read the Auxiliary Data 30 - Nozzle Equipment Pointer
      If Not ReadInteger(mySearchString, 13, myElement.Auxiliary_NozzleEquipmentCheckPointer, mySearchString) Then
        If inGraphicalLoggingEnabled Then
          'Log that the "ReadInteger" function has failed
          cLogManager.LogManager.AddMessage($"Element {myElementNumber} - Unable to read Auxiliary Nozzle Equipment Check Pointer",
                                eMessageLevel.Error,
                                inMessageFormat)
        End If
        Return False
      End If

      'We have finished reading out the values on the line for this element
      Call Elements.Add(myElement)

      'We have now reached the end of the row
      outRemainingString = mySearchString

      'We've finished processing this element block:
      Return True
    End Function

    ''' <summary>
    ''' Builds two HTML tables over Elements. Part 1 holds the 53 numeric fields in parse order.
    ''' Part 2 holds the pipe name and the 15 auxiliary pointers. With no elements, both tables have
    ''' a header row and an empty body.
    ''' </summary>
    Public Overrides Function ToHTML() As String
      'Set the Title
      Dim myString As String = "<h1 id=""block_elements"">#$ ELEMENTS</h1>"
      ' The same loop variable and record variable are reused by both table loops.
      Dim myElementNumber As Integer
      Dim myElement As sC2Element

      myString &= "<h2>Part 1 - Basic Data</h2>"

      'Set the Table Header
      myString &= "<table id=""table_elements1"" class=""ceasar"">"
      ' The header cells below and the data cells written in the loop must stay in the same order
      ' and count, or values end up under the wrong column.
      myString &= "<thead><tr>"
      myString &= "<th>ID</th>"

      myString &= "<th>1. Node From Number</th>"
      myString &= "<th>2. Node To Number</th>"
      myString &= "<th>3. DeltaX</th>"
      myString &= "<th>4. DeltaY</th>"
      myString &= "<th>5. DeltaZ</th>"
      myString &= "<th>6. OD</th>"
      myString &= "<th>7. Wall Thickness</th>"
      myString &= "<th>8. Insulation Thickness</th>"
      myString &= "<th>9. Corrosion Allowance</th>"
      myString &= "<th>10. Mat. Therm. Value 1</th>"
      myString &= "<th>11. Mat. Therm. Value 2</th>"
      myString &= "<th>12. Mat. Therm. Value 3</th>"
      myString &= "<th>13. Mat. Therm. Value 4</th>"
      myString &= "<th>14. Mat. Therm. Value 5</th>"
      myString &= "<th>15. Mat. Therm. Value 6</th>"
      myString &= "<th>16. Mat. Therm. Value 7</th>"
      myString &= "<th>17. Mat. Therm. Value 8</th>"
      myString &= "<th>18. Mat. Therm. Value 9</th>"
      myString &= "<th>19. Load Pressure 1</th>"
      myString &= "<th>20. Load Pressure 2</th>"
      myString &= "<th>21. Load Pressure 3</th>"
      myString &= "<th>22. Load Pressure 4</th>"
      myString &= "<th>23. Load Pressure 5</th>"
      myString &= "<th>24. Load Pressure 6</th>"
      myString &= "<th>25. Load Pressure 7</th>"
      myString &= "<th>26. Load Pressure 8</th>"
      myString &= "<th>27. Load Pressure 9</th>"
      myString &= "<th>28. Mat. Mod. Cold</th>"
      myString &= "<th>29. Mat. Pois. Rat</th>"
      myString &= "<th>30. Mat. Pipe Density</th>"
      myString &= "<th>31. Mat. Insul. Density</th>"
      myString &= "<th>32. Mat. Fluid Density</th>"
      myString &= "<th>33. Pipe Minus Mill Tolerance</th>"
      myString &= "<th>34. Pipe Plus Mill Tolerance</th>"
      myString &= "<th>35. Pipe Seam Weld (1=Yes, 0=No)</th>"
      myString &= "<th>36. Hydro Pressure</th>"

      myString &= "<th>37. Material Modulus Hot 1</th>"
      myString &= "<th>38. Material Modulus Hot 2</th>"
      myString &= "<th>39. Material Modulus Hot 3</th>"
      myString &= "<th>40. Material Modulus Hot 4</th>"
      myString &= "<th>41. Material Modulus Hot 5</th>"
      myString &= "<th>42. Material Modulus Hot 6</th>"
      myString &= "<th>43. Material Modulus Hot 7</th>"
      myString &= "<th>44. Material Modulus Hot 8</th>"
      myString &= "<th>45. Material Modulus Hot 9</th>"

      myString &= "<th>46. Pipe wL factor</th>"
      myString &= "<th>47. Element Orient. Angle To End</th>"
      myString &= "<th>48. Element Orient. Angle From End</th>"

      myString &= "<th>49. Pipe Cladding Thickness</th>"
      myString &= "<th>50. Pipe Cladding Density</th>"
      myString &= "<th>51. Ins. and Cladding Weight Per Length</th>"
      myString &= "<th>52. Pipe Refractory Thickness</th>"
      myString &= "<th>53. Pipe Refractory Density</th>"
      myString &= "</tr></thead><tbody>"

      'For Each Element in the Header Block - Write the contents of the table
      For myElementNumber = 0 To Me.Elements.Count - 1
        'Set the Leading characters for the row
        myString &= "<tr>"

        'Display the Row Number
        myString &= $"<td data-sort=""{myElementNumber + 1}"">id({myElementNumber + 1})</td>"
        ' Elements is indexed from 0. The ID column shows and sorts by index + 1, so the first row
        ' reads id(1) with data-sort="1".
        myElement = Elements(myElementNumber)

        ' Numeric fields are written without encoding. They come from ReadInteger and ReadDouble,
        ' so they are numbers, not file text.
        myString &= $"<td>{myElement.NodeFromNumber}</td>"
        myString &= $"<td>{myElement.NodeToNumber}</td>"

        ' Interpolating a Double uses the current culture, so the decimal separator in these cells
        ' follows the machine's regional settings.
        myString &= $"<td>{myElement.DeltaX}</td>"
        myString &= $"<td>{myElement.DeltaY}</td>"
        myString &= $"<td>{myElement.DeltaZ}</td>"

        myString &= $"<td>{myElement.Pipe_OD}</td>"
        myString &= $"<td>{myElement.Pipe_WallThickness}</td>"
        myString &= $"<td>{myElement.Pipe_InsulationThickness}</td>"
        myString &= $"<td>{myElement.Pipe_CorrosionAllowance}</td>"
        myString &= $"<td>{myElement.Material_Thermal_Value1}</td>"
        myString &= $"<td>{myElement.Material_Thermal_Value2}</td>"
        myString &= $"<td>{myElement.Material_Thermal_Value3}</td>"
        myString &= $"<td>{myElement.Material_Thermal_Value4}</td>"
        myString &= $"<td>{myElement.Material_Thermal_Value5}</td>"
        myString &= $"<td>{myElement.Material_Thermal_Value6}</td>"
        myString &= $"<td>{myElement.Material_Thermal_Value7}</td>"
        myString &= $"<td>{myElement.Material_Thermal_Value8}</td>"
        myString &= $"<td>{myElement.Material_Thermal_Value9}</td>"

        myString &= $"<td>{myElement.Load_Pressure1}</td>"
        myString &= $"<td>{myElement.Load_Pressure2}</td>"
        myString &= $"<td>{myElement.Load_Pressure3}</td>"
        myString &= $"<td>{myElement.Load_Pressure4}</td>"
        myString &= $"<td>{myElement.Load_Pressure5}</td>"
        myString &= $"<td>{myElement.Load_Pressure6}</td>"
        myString &= $"<td>{myElement.Load_Pressure7}</td>"
        myString &= $"<td>{myElement.Load_Pressure8}</td>"
        myString &= $"<td>{myElement.Load_Pressure9}</td>"

        myString &= $"<td>{myElement.Material_Modulus_Cold}</td>"
        myString &= $"<td>{myElement.Material_PoissonRatio}</td>"
        myString &= $"<td>{myElement.Material_PipeDensity}</td>"
        myString &= $"<td>{myElement.Material_InsulationDensity}</td>"
        myString &= $"<td>{myElement.Material_FluidDensity}</td>"
        myString &= $"<td>{myElement.Pipe_MinusMillTolerance}</td>"
        myString &= $"<td>{myElement.Pipe_PlusMillTolerance}</td>"
        ' Written as the stored integer; the header gives 1 as yes and 0 as no.
        myString &= $"<td>{myElement.Pipe_SeamWeld}</td>"
        myString &= $"<td>{myElement.Pipe_HydroPressure}</td>"

        myString &= $"<td>{myElement.Material_Modulus_Hot_Value1}</td>"
        myString &= $"<td>{myElement.Material_Modulus_Hot_Value2}</td>"
        myString &= $"<td>{myElement.Material_Modulus_Hot_Value3}</td>"
        myString &= $"<td>{myElement.Material_Modulus_Hot_Value4}</td>"
        myString &= $"<td>{myElement.Material_Modulus_Hot_Value5}</td>"
        myString &= $"<td>{myElement.Material_Modulus_Hot_Value6}</td>"
        myString &= $"<td>{myElement.Material_Modulus_Hot_Value7}</td>"
        myString &= $"<td>{myElement.Material_Modulus_Hot_Value8}</td>"
        myString &= $"<td>{myElement.Material_Modulus_Hot_Value9}</td>"

        myString &= $"<td>{myElement.Pipe_wLFactor}</td>"
        myString &= $"<td>{myElement.Pipe_ElementOrientationAngle_ToEnd}</td>"
        myString &= $"<td>{myElement.Pipe_ElementOrientationAngle_FromEnd}</td>"

        myString &= $"<td>{myElement.Pipe_CladdingThickness}</td>"
        myString &= $"<td>{myElement.Pipe_CladdingDensity}</td>"
        myString &= $"<td>{myElement.Pipe_InsulationAndCladding_WeightPerLength}</td>"
        myString &= $"<td>{myElement.Pipe_RefractoryThickness}</td>"
        myString &= $"<td>{myElement.Pipe_RefractoryDensity}</td>"
        myString &= "</tr>"

      Next

      ' Closes table 1 before the Part 2 heading so the two tables stay separate in the page.
      myString &= "</tbody></table>"


      ' Part 2 restarts its column numbers at 1 for the pointers, because they are numbered apart
      ' from the name columns.
      myString &= "<h2>Part 2 - Auxiliary Data</h2>"

      'Set the Table Header
      myString &= "<table id=""table_elements2"" class=""ceasar"">"
      myString &= "<thead><tr>"
      myString &= "<th>ID</th>"

      myString &= "<th>1. Pipe Name Length</th>"
      myString &= "<th>2. Pipe Name</th>"

      myString &= "<th>1. Bend Pointer</th>"
      myString &= "<th>2. Rigid Element Pointer</th>"
      myString &= "<th>3. Expansion Joint Pointer</th>"
      myString &= "<th>4. Restraint Pointer</th>"
      myString &= "<th>5. Displacement Pointer</th>"
      myString &= "<th>6. ForceMoment Pointer</th>"
      myString &= "<th>7. Uniform Load Pointer</th>"
      myString &= "<th>8. Wind Load Pointer</th>"
      myString &= "<th>9. Element Offset Pointer</th>"
      myString &= "<th>10. Allowable Stress Pointer</th>"
      myString &= "<th>11. Intersection Pointer</th>"
      myString &= "<th>12. Node Name Pointer</th>"
      myString &= "<th>13. Reducer Pointer</th>"
      myString &= "<th>14. Flange Pointer</th>"
      myString &= "<th>15. Nozzle Equipment Pointer</th>"

      myString &= "</tr></thead><tbody>"

      'For Each Element in the Header Block - Write the contents of the table
      For myElementNumber = 0 To Me.Elements.Count - 1
        'Set the Leading characters for the row
        myString &= "<tr>"

        'Display the Row Number
        myString &= $"<td data-sort=""{myElementNumber + 1}"">id({myElementNumber + 1})</td>"
        ' Row order matches table 1, so the same ID refers to the same element in both tables.
        myElement = Elements(myElementNumber)

        myString &= $"<td>{myElement.Pipe_NameLength}</td>"
        ' Pipe_Name is free text taken from the file, so it is HTML-encoded before it goes into
        ' the cell.
        myString &= $"<td>{WebUtility.HtmlEncode(myElement.Pipe_Name)}</td>"

        ' Only the bend pointer becomes a link. For example, a pointer of 3 gives href="#bend_3",
        ' which targets an element with id bend_3 elsewhere in the page. The pointer value is also
        ' the link text.
        myString &= $"<td><a href=""#bend_{myElement.Auxiliary_BendPointer}"">{myElement.Auxiliary_BendPointer}</a></td>"
        myString &= $"<td>{myElement.Auxiliary_RigidElementPointer}</td>"
        myString &= $"<td>{myElement.Auxiliary_ExpansionJointPointer}</td>"
        myString &= $"<td>{myElement.Auxiliary_RestraintPointer}</td>"
        myString &= $"<td>{myElement.Auxiliary_DisplacementPointer}</td>"
        myString &= $"<td>{myElement.Auxiliary_ForceMomentPointer}</td>"
        myString &= $"<td>{myElement.Auxiliary_UniformLoadPointer}</td>"
        myString &= $"<td>{myElement.Auxiliary_WindLoadPointer}</td>"
        myString &= $"<td>{myElement.Auxiliary_ElementOffsetPointer}</td>"
        myString &= $"<td>{myElement.Auxiliary_AllowableStressPointer}</td>"
        myString &= $"<td>{myElement.Auxiliary_IntersectionPointer}</td>"
        myString &= $"<td>{myElement.Auxiliary_NodeNamePointer}</td>"
        myString &= $"<td>{myElement.Auxiliary_ReducerPointer}</td>"
        myString &= $"<td>{myElement.Auxiliary_FlangePointer}</td>"
        myString &= $"<td>{myElement.Auxiliary_NozzleEquipmentCheckPointer}</td>"
        myString &= "</tr>"

      Next

      ' The returned string is one HTML fragment: a heading plus two headed tables, with no
      ' enclosing document.
      myString &= "</tbody></table>"

      Return myString

    End Function

  End Class
End Namespace
