Namespace Global.ZENLELIX.Math.Gr3D

    ''' <summary>
    ''' A point in 3D space.
    ''' </summary>
    Public Structure sPoint3D

        Public X As Double
        Public Y As Double
        Public Z As Double

        Public Sub New(inX As Double, inY As Double, inZ As Double)
            X = inX
            Y = inY
            Z = inZ
        End Sub

        ''' <summary>
        ''' Moves the point by the vector.
        ''' </summary>
        Public Sub Move(inVector As sVector3)
            X += inVector.X
            Y += inVector.Y
            Z += inVector.Z
        End Sub

    End Structure

End Namespace
