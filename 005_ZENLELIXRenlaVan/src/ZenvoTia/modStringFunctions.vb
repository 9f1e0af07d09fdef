Imports System.Globalization

Namespace Global.ZENLELIX.ZenvoTia

    ''' <summary>
    ''' String and number helpers that give the same result whatever the culture of the machine.
    ''' A string that is Nothing is taken as "".
    ''' </summary>
    Public Module modStringFunctions

        ''' <summary>
        ''' True when the two strings are equal, ignoring case.
        ''' </summary>
        Public Function StrCompX(string1 As String, string2 As String) As Boolean
            Return String.Equals(If(string1, ""), If(string2, ""), StringComparison.OrdinalIgnoreCase)
        End Function

        ''' <summary>
        ''' Compares like StrComp: -1 when string1 sorts first, 1 when it sorts last and 0 when the
        ''' two are equal under compare.
        ''' </summary>
        Public Function StrCompX(string1 As String, string2 As String, compare As CompareMethod) As Integer
            Return StrComp2(string1, string2, compare)
        End Function

        ''' <summary>
        ''' Upper case of value. With invariant, the rules of the invariant culture are used, else
        ''' those of the current culture.
        ''' </summary>
        Public Function UCASEX(value As String, invariant As Boolean) As String
            If invariant Then
                Return If(value, "").ToUpperInvariant()
            End If
            Return If(value, "").ToUpper()
        End Function

        ''' <summary>
        ''' -1, 0 or 1 as string1 sorts before, equal to or after string2, character by character.
        ''' compare is a CompareMethod: 0 (Binary) tells case apart, 1 (Text) ignores it.
        ''' </summary>
        Public Function StrComp2(string1 As String, string2 As String, compare As Integer) As Integer
            Dim comparison As StringComparison = If(compare = CompareMethod.Text,
                                                     StringComparison.OrdinalIgnoreCase,
                                                     StringComparison.Ordinal)
            Return Math.Sign(String.Compare(If(string1, ""), If(string2, ""), comparison))
        End Function

        ''' <summary>
        ''' As StrComp2, except that two labels that are both numbers are compared as numbers, so
        ''' "2" sorts before "10".
        ''' </summary>
        Public Function StrComp3(string1 As String, string2 As String, compare As Integer) As Integer
            Dim number1 As Double
            Dim number2 As Double
            If Double.TryParse(string1, NumberStyles.Float, CultureInfo.InvariantCulture, number1) AndAlso
               Double.TryParse(string2, NumberStyles.Float, CultureInfo.InvariantCulture, number2) Then
                Return number1.CompareTo(number2)
            End If
            Return StrComp2(string1, string2, compare)
        End Function

        ''' <summary>
        ''' The number in text, read with "." as the decimal point whatever the culture.
        ''' </summary>
        Public Function CDblX(text As String) As Double
            Return Double.Parse(Trim(text), NumberStyles.Float, CultureInfo.InvariantCulture)
        End Function

        ''' <summary>
        ''' Any value as a Double: Nothing, DBNull and text that is no number give 0, text is read
        ''' as by CDblX and other values are converted.
        ''' </summary>
        Public Function CDblXV(value As Object) As Double
            If value Is Nothing OrElse IsDBNull(value) Then Return 0.0
            If TypeOf value Is String Then
                Dim number As Double
                If Double.TryParse(Trim(CStr(value)), NumberStyles.Float, CultureInfo.InvariantCulture, number) Then
                    Return number
                End If
                Return 0.0
            End If
            Return Convert.ToDouble(value, CultureInfo.InvariantCulture)
        End Function

    End Module

End Namespace
