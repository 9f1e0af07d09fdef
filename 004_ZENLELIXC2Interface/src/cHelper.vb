Imports ZENLELIX.C2Interface.Factory
Imports ZENLELIX.PropGrid.Logger

Friend Class cHelper

#Region "Structured string to double conversion methods"

    ''' <summary>
    ''' A fixed en-US culture makes "." the decimal separator whatever the machine culture is.
    ''' </summary>
    Protected Shared m_CultureEnUS As New System.Globalization.CultureInfo("en-US")
    ''' <summary>
    ''' The formatinfo to be used when strings are converted to doubles. In CII files, the decimal can be either "." or "," (This is typically based on the language selected when the CII file was created, but ultimately you can put a "," in the text manually). This is true for ARM CII files as well and was identified with forignPRB.c2
    ''' NB: ARM usually contains commas around Labels
    ''' NB: ARM does NOT usually contain decimal commas.
    ''' </summary>
    Protected Shared m_NumberFormatEnUS As System.Globalization.NumberFormatInfo = m_CultureEnUS.NumberFormat
    ''' <summary>
    ''' Attempts to parse a string into a double.
    ''' A "," in the string is treated as the decimal separator, in the same way as ".".
    ''' Examples of valid input: <p></p>
    ''' ".1000000000E+2" "-1E+2", "-1e+2", "-.1e+02", "-.1E+002"
    ''' </summary>
    ''' <param name="inString"></param>
    ''' <param name="outValue"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Friend Shared Function TryParseDouble(ByVal inString As String, ByRef outValue As Double) As Boolean

        ' Use the Double.TryParse function with a formatter forcing the "." format
        ' Return true or false based on the outcome of the Try-Parse.
        If Double.TryParse(inString.Replace(",", m_NumberFormatEnUS.NumberDecimalSeparator), System.Globalization.NumberStyles.Any, m_NumberFormatEnUS, outValue) Then
            ' Reached when the text parses after every comma is turned into ".". For example,
            ' "1,5" gives 1.5 and "-.1e+02" gives -10. A string with both separators, such as
            ' "1,000.5", becomes "1.000.5" and fails. inString must not be Nothing, because
            ' Replace is called on it.
            Return True
        Else
            ' Illegal numeric format
            Return False
        End If

    End Function  ' TryParse

    ''' <summary>
    ''' Does the same parse, but a failure throws with the text in the message. A normal return
    ''' is therefore always True.
    ''' </summary>
    Friend Shared Function ParseDouble(inString As String, ByRef outValue As Double) As Boolean
        Dim tResults As Boolean
        tResults = TryParseDouble(inString, outValue)

        If tResults = True Then
            Return True
        Else
            Throw New Exception(
                $"Unable to parse string ""{inString}"" into Double.")
        End If
    End Function

    ''' <summary>
    ''' Commas are turned into "." here as well. With NumberStyles.Any, a decimal point is
    ''' accepted only when the fraction is zero: "2,0" gives 2, but "2.5" fails.
    ''' </summary>
    Friend Shared Function TryParseInteger(ByVal inString As String, ByRef outValue As Integer) As Boolean


        ' setup the formatter so that we basically ignore the actual decimal separator used in the string
        ' Use the Integer.TryParse function with a formatter forcing the "." format
        ' Return true or false based on the outcome of the Try-Parse.
        If Integer.TryParse(inString.Replace(",", m_NumberFormatEnUS.NumberDecimalSeparator), System.Globalization.NumberStyles.Any, m_NumberFormatEnUS, outValue) Then
            Return True
        Else
            ' Illegal numeric format
            Return False
        End If

    End Function  ' TryParse

#End Region

#Region "Useful helper functions"

    ''' <summary>
    ''' The comparison is strict. A difference equal to inTol counts as unequal, and a tolerance
    ''' of 0 never matches. For example, IsEqual(0, 0.0000005, 0.000001) is True.
    ''' </summary>
    Friend Shared Function IsEqual(ByVal inVal1 As Double, ByVal inVal2 As Double, ByVal inTol As Double) As Boolean

        Dim tResult As Boolean = False
        If (System.Math.Abs(inVal1 - inVal2) < inTol) Then
            tResult = True
        End If

        Return (tResult)
    End Function

#End Region

End Class  ' cHelper
