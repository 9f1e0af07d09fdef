Namespace Global.ZENLELIX.ZenvoTia

    ''' <summary>
    ''' A consistent set of force, length and temperature units, and the model it belongs to.
    ''' </summary>
    Public Class cConsistentUnits
        Public Container As cObjectModel
        Public Force As cUnits.eForce = cUnits.eForce.kip
        Public Length As cUnits.eLength = cUnits.eLength.inch
        Public Temperature As cUnits.eTemperature = cUnits.eTemperature.F
    End Class

    ''' <summary>
    ''' The unit set the program shows and reads values in. DisplayUnits gives, for one kind of
    ''' quantity, its units and the factor from the model's database units.
    ''' </summary>
    Public Class cDisplayUnitSet
        Inherits cConsistentUnits

        Public ReadOnly Property DisplayUnits(unitsType As cDisplayUnit.eType) As cDisplayUnit
            Get
                Return New cDisplayUnit(unitsType, Me, Container.DatabaseUnits)
            End Get
        End Property
    End Class

    ''' <summary>
    ''' The model's unit data: the units values are stored in and the current display unit set.
    ''' </summary>
    Public Class cObjectModel
        Public ReadOnly DatabaseUnits As New cConsistentUnits
        Public ReadOnly CurrentDisplayUnitSet As New cDisplayUnitSet

        Sub New()
            DatabaseUnits.Container = Me
            CurrentDisplayUnitSet.Container = Me
        End Sub
    End Class

    ''' <summary>
    ''' The running application and the model it holds.
    ''' </summary>
    Public Class xApplication
        Public Shared ObjectModel As New cObjectModel
    End Class

End Namespace
