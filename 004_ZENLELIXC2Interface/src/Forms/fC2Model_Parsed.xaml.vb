' Previews a parsed model before import, in a 3D viewport with the HTML report beside it. Every
' change to the view-type radio buttons or the radius multiplier boxes goes through
' UpdateRendering. UpdateRendering writes the choices into the model's GraphicsOptions and then
' rebuilds the viewport from C2Model.GetGraphics. Menu items open the report and node-group
' windows on the same model instance. Import and Cancel close the dialog with True or False as its
' result.
Imports System.Windows
Imports System.Windows.Media.Media3D
Imports ZENLELIX.C2Interface.Graphics
Imports HelixToolkit.Wpf
Imports Microsoft.Web.WebView2.Core

Namespace Forms

Public Class fC2Model_Parsed

    Public Property C2Model As cC2Model

    ''' <summary>
    ''' Renders first and then points the browser at the report, so the 3D view is filled even if
    ''' the report URI cannot be built.
    ''' </summary>
    Private Sub Window_Loaded(sender As Object, e As RoutedEventArgs)
        UpdateRendering()
        webWiew.Source = New Uri(C2Model.ImportOptions.CIIFileToImport + ".html")
    End Sub

    Private Sub rbExtrudedView_Click(sender As Object, e As RoutedEventArgs) Handles rbExtrudedView.Click
        UpdateRendering()
    End Sub

    Private Sub rbLineView_Click(sender As Object, e As RoutedEventArgs) Handles rbLineView.Click
        UpdateRendering()
    End Sub

    ''' <summary>
    ''' TextChanged can fire before the window has loaded; this guard skips rendering until then,
    ''' and Window_Loaded does the first render itself.
    ''' </summary>
    Private Sub txtPipeRadiusMultiplier_TextChanged(sender As Object, e As Controls.TextChangedEventArgs) Handles txtPipeRadiusMultiplier.TextChanged
        If Me.IsLoaded Then UpdateRendering()
    End Sub

    Private Sub txtNodeRadiusMultiplier_TextChanged(sender As Object, e As Controls.TextChangedEventArgs) Handles txtNodeRadiusMultiplier.TextChanged
        If Me.IsLoaded Then UpdateRendering()
    End Sub

    ''' <summary>
    ''' Writing the defaults into the text boxes raises their TextChanged handlers, and that is what
    ''' re-renders the view.
    ''' </summary>
    Private Sub btnResetViewSettngs_Click(sender As Object, e As RoutedEventArgs) Handles btnResetViewSettngs.Click
        txtPipeRadiusMultiplier.Text = CStr(cGraphicsOptions.PipeRadiusMultiplierDefault)
        txtNodeRadiusMultiplier.Text = CStr(cGraphicsOptions.NodeRadiusMultiplierDefault)
    End Sub

    Private Sub MenuItem_Click_File_Contents(sender As Object, e As RoutedEventArgs)
        Dim f = New fC2Model_HTMLReport
        With f
            .C2Model = Me.C2Model
            .Show()
        End With
    End Sub

    Private Sub MenuItem_Click_Node_Groups(sender As Object, e As RoutedEventArgs)
        Dim f = New fC2Model_NodeGroups
        With f
            .C2Model = Me.C2Model
            .Show()
        End With
    End Sub

    Private Sub MenuItem_Click_Logs(sender As Object, e As RoutedEventArgs)
        C2Model.DisplayImportLogs()
    End Sub

    ''' <summary>
    ''' Setting DialogResult only works when the window was opened with ShowDialog; True tells the
    ''' caller that Import was chosen.
    ''' </summary>
    Private Sub Import_Click(sender As Object, e As RoutedEventArgs) Handles Import.Click
        DialogResult = True
        Close()
    End Sub

    Private Sub Cancel_Click(sender As Object, e As RoutedEventArgs) Handles Cancel.Click
        DialogResult = False
        Close()
    End Sub

    Private Sub UpdateRendering()

        ' With no model assigned, falls back to the shared singleton instance, which later renders
        ' then reuse.
        If C2Model Is Nothing Then C2Model = cC2ModelSingleton.C2Model

        ' If neither radio button is checked, ViewType keeps its previous value.
        If rbExtrudedView.IsChecked Then C2Model.GraphicsOptions.ViewType = cGraphicsOptions.eViewType.Extruded
        If rbLineView.IsChecked Then C2Model.GraphicsOptions.ViewType = cGraphicsOptions.eViewType.Line

        C2Model.GraphicsOptions.ObjectImportStatus = cGraphicsOptions.eObjectImportStatus.All

        Dim val As Double
        ' Invalid text falls back to the default; for example, "abc" or an empty box gives
        ' PipeRadiusMultiplierDefault. Parsing uses the current culture's number format.
        If Double.TryParse(txtPipeRadiusMultiplier.Text, val) = False Then val = cGraphicsOptions.PipeRadiusMultiplierDefault
        C2Model.GraphicsOptions.PipeRadiusMultiplier = val

        If Double.TryParse(txtNodeRadiusMultiplier.Text, val) = False Then val = cGraphicsOptions.NodeRadiusMultiplierDefault
        C2Model.GraphicsOptions.NodeRadiusMultiplier = val

        ' Clearing first matters, because GetGraphics returns a full new set each call and old
        ' meshes would otherwise pile up.
        view1.Children.Clear()
        For Each obj In C2Model.GetGraphics()
            view1.Children.Add(obj)
        Next

    End Sub

    ''' <summary>
    ''' A fixed test mesh of three boxes, independent of the model.
    ''' </summary>
    Private Class TestGraphics3D
        Inherits MeshElement3D

        Protected Overrides Function Tessellate() As MeshGeometry3D
            Dim b As MeshBuilder = New MeshBuilder(True, True, False)

            ' Add an box, centered at (0,0,0) with sides of length 10,10,10 facing outward
            b.AddBox(New Point3D(0, 0, 0), 10, 10, 10, BoxFaces.All)

            ' Add an box, centered at (20,20,0) with sides of length 10,10,10 facing outward
            b.AddBox(New Point3D(20, 20, 0), 10, 10, 10, BoxFaces.All)
            ' A 1 by 1 by 20 bar shares the second box's centre, so it reaches 10 up and down in Z
            ' and sticks out 5 beyond the 10-high box on each side.
            b.AddBox(New Point3D(20, 20, 0), 1, 1, 20, BoxFaces.All)

            Return b.ToMesh()

        End Function

    End Class

End Class
End Namespace
