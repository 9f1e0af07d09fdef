' A uniform load vector plus a flag; IsZero returns True when all three components lie within 1e-6
' of zero.
Namespace Structures

    Public Structure sC2Uniform
        Public UX As Double
        Public UY As Double
        Public UZ As Double
        Public GFlag As Integer

        Public Function IsZero() As Boolean

            Dim tTol As Double = 0.000001

            ' The comparison is strict, so a component of exactly 1e-6 does not count as zero.
            If (cHelper.IsEqual(0, Me.UX, tTol) AndAlso
                cHelper.IsEqual(0, Me.UY, tTol) AndAlso
                cHelper.IsEqual(0, Me.UZ, tTol)) Then
                Return True
            Else
                Return False
            End If

        End Function

    End Structure

End Namespace
