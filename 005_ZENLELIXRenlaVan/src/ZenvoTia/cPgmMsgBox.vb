Namespace Global.ZENLELIX.ZenvoTia

    ''' <summary>
    ''' The program's message box.
    ''' </summary>
    Public Class cPgmMsgBox

        ''' <summary>
        ''' Shows prompt and returns the button the user pressed. An empty title shows the
        ''' application's name. With withBeep, the system sound plays first.
        ''' </summary>
        Public Shared Function Display(prompt As String,
                                       buttons As MsgBoxStyle,
                                       title As String,
                                       withBeep As Boolean) As MsgBoxResult
            If withBeep Then
                Beep()
            End If
            If String.IsNullOrEmpty(title) Then
                Return MsgBox(prompt, buttons)
            End If
            Return MsgBox(prompt, buttons, title)
        End Function

    End Class

End Namespace
