Imports System.Windows
Imports System.Windows.Controls

Namespace Forms
''' <summary>
''' Interaction logic for fNodeInfo.xaml
''' </summary>
Partial Public Class fNodeInfo
    Inherits Window
    ''' <summary>
    '''	Empty Constructor.
    ''' </summary>
    Public Sub New()
        Me.InitializeComponent()
    End Sub

    ''' <summary>
    '''	Click on close button.
    ''' </summary>
    Private Sub btnClose_Click(sender As Object, e As System.Windows.RoutedEventArgs) Handles btnClose.Click
        ' Escape also raises this Click, because the button has IsCancel set.
        Me.Close()
    End Sub


    Public Sub SetText(inText As Object)
        ' Text is a String, so inText is converted at run time.
        txtNodeInfo.Text = inText
    End Sub


End Class
End Namespace
