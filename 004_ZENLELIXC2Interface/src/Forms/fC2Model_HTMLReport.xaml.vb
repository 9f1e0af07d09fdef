' Shows the model's HTML report (the import file path with ".html" appended) in a WebView2 browser
' control, and closes on the button.
Imports System.Windows
Imports Microsoft.Web.WebView2.Core

Namespace Forms
Public Class fC2Model_HTMLReport

    Public Property C2Model As cC2Model

    Private Sub Window_Loaded(sender As Object, e As RoutedEventArgs)
        ' C2Model and its ImportOptions must be set before the window loads, because this is the
        ' only place they are read; for example, model.cii becomes model.cii.html.
        webWiew.Source = New Uri(C2Model.ImportOptions.CIIFileToImport & ".html")
    End Sub

    Private Sub btnClose_Click(sender As Object, e As RoutedEventArgs) Handles btnClose.Click
        MyBase.Close()
    End Sub
End Class
End Namespace
