' Shows pipe information text in a window that the caller fills through SetText and the user
' dismisses with the close button.
Imports System.Windows
Imports System.Windows.Controls

Namespace Forms
Partial Public Class fPipeInfo
    Inherits Window
    ''' <summary>
    '''	Empty Constructor.
    ''' </summary>
    Public Sub New()
        ' InitializeComponent must run before SetText so that txtPipeInfo exists.
        Me.InitializeComponent()
    End Sub

    ''' <summary>
    '''	Click on close button.
    ''' </summary>
    Private Sub btnClose_Click(sender As Object, e As System.Windows.RoutedEventArgs) Handles btnClose.Click
        Me.Close()
    End Sub

    Public Sub SetText(inText As Object)
        txtPipeInfo.Text = inText
    End Sub
End Class
End Namespace
