Namespace Global.ZENLELIX.Math.Gr3D

    ''' <summary>
    ''' A vector in 3D space.
    ''' </summary>
    Public Structure sVector3

        Public X As Double
        Public Y As Double
        Public Z As Double

        ''' <summary>
        ''' The vector from inFrom to inTo, that is inTo - inFrom.
        ''' </summary>
        Public Sub New(inTo As sPoint3D, inFrom As sPoint3D)
            X = inTo.X - inFrom.X
            Y = inTo.Y - inFrom.Y
            Z = inTo.Z - inFrom.Z
        End Sub

        Public Function Length() As Double
            Return System.Math.Sqrt(X * X + Y * Y + Z * Z)
        End Function

        ''' <summary>
        ''' Scales the vector to length 1. A zero vector stays as it is.
        ''' </summary>
        Public Sub Normalize()
            Dim L As Double = Length()
            If L = 0 Then Exit Sub
            X /= L
            Y /= L
            Z /= L
        End Sub

        ''' <summary>
        ''' A copy of the vector multiplied by inFactor.
        ''' </summary>
        Public Function GetScale(inFactor As Double) As sVector3
            Dim Scaled As sVector3 = Me
            Scaled.X *= inFactor
            Scaled.Y *= inFactor
            Scaled.Z *= inFactor
            Return Scaled
        End Function

        ''' <summary>
        ''' The angle between the two vectors in radians, from 0 to π. It is 0 when either vector
        ''' has no length.
        ''' </summary>
        Public Shared Function AngleBetweenTwoVectors(inVector1 As sVector3, inVector2 As sVector3) As Double
            Dim Lengths As Double = inVector1.Length() * inVector2.Length()
            If Lengths = 0 Then Return 0

            Dim Cosine As Double = (inVector1.X * inVector2.X + inVector1.Y * inVector2.Y + inVector1.Z * inVector2.Z) / Lengths
            ' Rounding can push the cosine just past ±1, where Acos gives NaN.
            Cosine = System.Math.Max(-1.0, System.Math.Min(1.0, Cosine))
            Return System.Math.Acos(Cosine)
        End Function

    End Structure

End Namespace
