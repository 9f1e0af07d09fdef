Namespace Global.ZENLELIX.ZenvoTia

    ''' <summary>
    ''' The force, length and temperature units a unit set is made of, and the factors between
    ''' them. A factor multiplies a value in the first unit to give the value in the second one.
    ''' </summary>
    Public Class cUnits

        Public Enum eForce
            lb = 1
            kip = 2
            N = 3
            kN = 4
            kgf = 5
            tonf = 6
        End Enum

        Public Enum eLength
            inch = 1
            ft = 2
            mm = 3
            cm = 4
            m = 5
        End Enum

        Public Enum eTemperature
            F = 1
            C = 2
        End Enum

        ' One unit expressed in newtons and in metres.
        Private Shared Function Newtons(force As eForce) As Double
            Select Case force
                Case eForce.lb : Return 4.4482216152605
                Case eForce.kip : Return 4448.2216152605
                Case eForce.kN : Return 1000.0
                Case eForce.kgf : Return 9.80665
                Case eForce.tonf : Return 9806.65
                Case Else : Return 1.0
            End Select
        End Function

        Private Shared Function Metres(length As eLength) As Double
            Select Case length
                Case eLength.inch : Return 0.0254
                Case eLength.ft : Return 0.3048
                Case eLength.mm : Return 0.001
                Case eLength.cm : Return 0.01
                Case Else : Return 1.0
            End Select
        End Function

        Public Shared Function ForceFactor(fromUnit As eForce, toUnit As eForce) As Double
            Return Newtons(fromUnit) / Newtons(toUnit)
        End Function

        Public Shared Function LengthFactor(fromUnit As eLength, toUnit As eLength) As Double
            Return Metres(fromUnit) / Metres(toUnit)
        End Function

    End Class

End Namespace
