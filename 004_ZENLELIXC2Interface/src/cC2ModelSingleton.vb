''' <summary>
''' Holds one shared cC2Model for code that has no model reference of its own. Reading it before a
''' model is assigned throws an exception instead of returning Nothing.
''' </summary>
Public NotInheritable Class cC2ModelSingleton

    Public Sub New()

    End Sub

    Private Shared m_C2Model As cC2Model
    Public Shared Property C2Model() As cC2Model
        Get
            If m_C2Model Is Nothing Then
                Throw New System.Exception("m_C2Model is nothing.")
            End If
            Return m_C2Model
        End Get
        Set(ByVal value As cC2Model)
            m_C2Model = value
        End Set
    End Property

End Class
