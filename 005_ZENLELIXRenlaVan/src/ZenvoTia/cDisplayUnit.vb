Imports System.Globalization

Namespace Global.ZENLELIX.ZenvoTia

    ''' <summary>
    ''' How the values of one kind of quantity are shown in a unit set. ConversionFactor turns a
    ''' value in the model's database units into the set's units (display = database * factor).
    ''' Absolute temperatures and the damping transition value are not scaled by a factor: their
    ''' factor is 1 and ConvertAbsTempUnits / ConvertDampNLTrans convert them.
    ''' </summary>
    Public Class cDisplayUnit

        Public Enum eType
            nameType = 0
            yesNoType = 1
            integerType = 2
            Length = 3
            Force = 4
            AbsoluteTemperatureUnits = 5
            DampNLTransitionVelocityOnFrequency = 6
        End Enum

        Private ReadOnly m_Type As eType
        Private ReadOnly m_Units As cConsistentUnits
        Private ReadOnly m_DatabaseUnits As cConsistentUnits

        Sub New(unitsType As eType, units As cConsistentUnits, databaseUnits As cConsistentUnits)
            m_Type = unitsType
            m_Units = units
            m_DatabaseUnits = databaseUnits
        End Sub

        Public ReadOnly Property Length As cUnits.eLength
            Get
                Return m_Units.Length
            End Get
        End Property

        Public ReadOnly Property Force As cUnits.eForce
            Get
                Return m_Units.Force
            End Get
        End Property

        Public ReadOnly Property Temperature As cUnits.eTemperature
            Get
                Return m_Units.Temperature
            End Get
        End Property

        Public ReadOnly Property ConversionFactor As Double
            Get
                Select Case m_Type
                    Case eType.Length
                        Return cUnits.LengthFactor(m_DatabaseUnits.Length, m_Units.Length)
                    Case eType.Force
                        Return cUnits.ForceFactor(m_DatabaseUnits.Force, m_Units.Force)
                    Case Else
                        Return 1.0
                End Select
            End Get
        End Property

        ''' <summary>
        ''' True when text is a number (invariant culture, "." as the decimal point). With
        ''' isInteger, it must also be a whole number in the Integer range. With showMessage, a
        ''' failure is also shown in a message box.
        ''' </summary>
        Public Shared Function CheckNum(text As String, isInteger As Boolean, showMessage As Boolean) As Boolean
            Dim value As Double
            Dim isOK As Boolean = Double.TryParse(Trim(text), NumberStyles.Float, CultureInfo.InvariantCulture, value)
            If isOK AndAlso isInteger Then
                isOK = (value = Math.Truncate(value)) AndAlso
                       (value >= Integer.MinValue) AndAlso (value <= Integer.MaxValue)
            End If
            If Not isOK AndAlso showMessage Then
                cPgmMsgBox.Display(If(isInteger, "Not a valid integer:", "Not a valid number:") & Space(2) & text,
                                   MsgBoxStyle.Exclamation, "", False)
            End If
            Return isOK
        End Function

        ''' <summary>
        ''' The value as shown in tables, rounded to the decimals used for its kind of quantity.
        ''' </summary>
        Public Shared Function GetDisplayValue(value As Double, unitsType As eType) As String
            Dim format As String
            Select Case unitsType
                Case eType.integerType : format = "0"
                Case eType.AbsoluteTemperatureUnits : format = "0.##"
                Case eType.DampNLTransitionVelocityOnFrequency : format = "0.######"
                Case Else : format = "0.####"
            End Select
            Dim text As String = value.ToString(format, CultureInfo.InvariantCulture)
            ' Rounding a small negative value must not show "-0".
            If text = "-0" Then text = "0"
            Return text
        End Function

        ''' <summary>
        ''' The value with every digit kept, so it reads back to the same Double.
        ''' </summary>
        Public Shared Function GetDisplayValueWithNoFormatting(value As Double, unitsType As eType) As String
            If unitsType = eType.integerType Then
                Return CLng(value).ToString(CultureInfo.InvariantCulture)
            End If
            Return value.ToString("R", CultureInfo.InvariantCulture)
        End Function

        ''' <summary>
        ''' Converts an absolute temperature between Fahrenheit and Celsius.
        ''' </summary>
        Public Shared Function ConvertAbsTempUnits(value As Double,
                                                   fromUnit As cUnits.eTemperature,
                                                   toUnit As cUnits.eTemperature) As Double
            If fromUnit = toUnit Then Return value
            If fromUnit = cUnits.eTemperature.F Then
                Return (value - 32.0) * 5.0 / 9.0
            End If
            Return value * 9.0 / 5.0 + 32.0
        End Function

        ''' <summary>
        ''' Converts the nonlinear damping transition value (a velocity over a frequency, so a
        ''' length) from one unit set to another. It has no force dimension, so the force units
        ''' leave it unchanged.
        ''' </summary>
        Public Shared Function ConvertDampNLTrans(value As Double,
                                                  fromLength As cUnits.eLength,
                                                  fromForce As cUnits.eForce,
                                                  toLength As cUnits.eLength,
                                                  toForce As cUnits.eForce) As Double
            Return value * cUnits.LengthFactor(fromLength, toLength)
        End Function

    End Class

End Namespace
