Namespace Global.ZENLELIX.ZenvoTia

    ''' <summary>
    ''' The program's own exception. Type tells a fault in the data a user gave (General) from a
    ''' fault in the code that calls (Code), such as an unknown field key.
    ''' </summary>
    Public Class cException
        Inherits Exception

        Public Enum eType
            General
            Code
        End Enum

        Public ReadOnly Type As eType

        Sub New(message As String)
            Me.New(eType.General, message)
        End Sub

        Sub New(exceptionType As eType, message As String)
            MyBase.New(message)
            Type = exceptionType
        End Sub

    End Class

End Namespace
