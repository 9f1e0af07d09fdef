Namespace Global.ZENLELIX.ZenvoTia

    ''' <summary>
    ''' Base of the program's dialogs. FormCancelled is set when a dialog opens and stays set
    ''' unless the dialog clears it on OK, so closing the dialog any other way counts as cancel.
    ''' It is Shared, so it can be read after the dialog has been disposed.
    ''' </summary>
    Public Class fFormBaseZero
        Inherits Form

        Public Shared FormCancelled As Boolean

        Protected Overrides Sub OnLoad(e As EventArgs)
            FormCancelled = True
            MyBase.OnLoad(e)
        End Sub

    End Class

End Namespace
