' Hosts a WPF window that draws the piping model held in a cC2Model and lets the user change how
' it is drawn. Each control handler copies its setting into the model's GraphicsOptions and then
' calls UpdateRendering, which rebuilds every visual in view1 from C2Model.GetGraphics.
' SetColorPickerColor and SetColorFromColorPicker keep the color pickers and the GraphicsOptions
' colors in step. SetDefaultColors runs while SuspendGraphicsUpdating is set, so a color reset
' ends in one redraw. Left clicks in view1 are hit tested and open a pipe or node information
' window built from the model's element and joint data.
Option Strict On
Option Explicit On
Option Infer Off

Imports System.Windows
Imports System.Windows.Controls
Imports System.Windows.Media
Imports System.Windows.Media.Media3D
Imports ZENLELIX.C2Interface.Graphics
Imports ZENLELIX.Math.Gr3D
Imports ColorPicker.Models
Imports ZENLELIX.C2Interface.Structures

Namespace Forms
''' <summary> Interaction logic for fC2Model.xaml </summary>
Partial Public Class fC2Model_Converted
    Inherits Window

    ''' <summary>
    ''' Backing field for C2Model. Window_Loaded reads it directly, so a caller must assign C2Model
    ''' before the window is shown.
    ''' </summary>
    Private _C2Model As cC2Model
    ''' <summary>
    ''' The model this window draws and edits. Child windows opened from the menu receive this same
    ''' instance, so their changes and this window's changes reach one shared object.
    ''' </summary>
    Public Property C2Model As cC2Model
        Get
            Return _C2Model
        End Get
        Set(value As cC2Model)
            _C2Model = value
        End Set
    End Property

    ''' <summary>
    ''' Help text built once by InitializeHelpContent and shown as the tooltip of btnHelp.
    ''' </summary>
    Private Property HelpContent As String

    Public Sub New()
        ' This call is required by the designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        InitializeHelpContent()
        ' The help text appears when the pointer rests on the Help button, which is why the
        ' button's click handler does no work of its own.
        Me.btnHelp.ToolTip = Me.HelpContent
    End Sub

#Region "Event Handling - Window"

    ''' <summary>
    ''' Handles the Loaded event of the Window control.
    ''' </summary>
    ''' <param name="sender">The source of the event.</param>
    ''' <param name="e">The <see cref="RoutedEventArgs"/> instance containing the event data.</param>
    Private Sub Window_Loaded(sender As Object, e As RoutedEventArgs)

        ' Suspending updates means any UpdateRendering call raised while the defaults are pushed
        ' into the pickers returns early instead of rebuilding the scene once per color.
        Me.C2Model.SuspendGraphicsUpdating = True

        Me.SetDefaultColors()

        ' The flag must be cleared before the explicit UpdateRendering call below, or that call
        ' would return early as well and the view would stay empty.
        Me.C2Model.SuspendGraphicsUpdating = False

        ' ... Update graphics.
        Me.UpdateRendering()

    End Sub

    Private Sub Window_Closing(sender As Object, e As System.ComponentModel.CancelEventArgs)
        ' WPF accepts DialogResult only on a window opened with ShowDialog, and then ShowDialog
        ' returns True whichever way the window closes.
        Me.DialogResult = True
    End Sub

#End Region

#Region "Event Handling - Buttons"

    Private Sub btnHelp_Click(sender As Object, e As RoutedEventArgs) Handles btnHelp.Click

        ' This function intentionally left blank.

    End Sub

#End Region

#Region "Event Handling - Graphics Options"

    Private Sub rbExtrudedView_Click(sender As Object, e As RoutedEventArgs) Handles rbExtrudedView.Click
        ' Radio button clicks have no IsLoaded guard because they come from the user after the
        ' window is shown. UpdateRendering reads the checked state and sets ViewType.
        Me.UpdateRendering()
    End Sub

    Private Sub rbLineView_Click(sender As Object, e As RoutedEventArgs) Handles rbLineView.Click
        Me.UpdateRendering()
    End Sub

    Private Sub txtPipeRadiusMultiplier_TextChanged(sender As Object, e As TextChangedEventArgs) Handles txtPipeRadiusMultiplier.TextChanged
        ' Setting Text in XAML during InitializeComponent can raise TextChanged before the model
        ' is loaded, so the redraw waits until the window is loaded.
        If Me.IsLoaded Then Me.UpdateRendering()
    End Sub

    Private Sub txtNodeRadiusMultiplier_TextChanged(sender As Object, e As TextChangedEventArgs) Handles txtNodeRadiusMultiplier.TextChanged
        If Me.IsLoaded Then Me.UpdateRendering()
    End Sub

    Private Sub btnResetViewSettngs_Click(sender As Object, e As RoutedEventArgs) Handles btnResetViewSettngs.Click

        ' Set pipe and node radius multiplier to the default values.
        Me.txtPipeRadiusMultiplier.Text = CStr(cGraphicsOptions.PipeRadiusMultiplierDefault)
        ' Assigning Text raises TextChanged on each box, so this reset redraws the scene through
        ' those handlers and can redraw it twice.
        Me.txtNodeRadiusMultiplier.Text = CStr(cGraphicsOptions.NodeRadiusMultiplierDefault)

    End Sub


    Private Sub chkPipesVisibility_Click(sender As Object, e As RoutedEventArgs) Handles chkPipesVisibility.Click
        If Me.IsLoaded Then Me.UpdateRendering()
    End Sub

    Private Sub chkNodesVisibility_Click(sender As Object, e As RoutedEventArgs) Handles chkNodesVisibility.Click
        If Me.IsLoaded Then Me.UpdateRendering()
    End Sub

    Private Sub chkPipeLabelsVisibility_Click(sender As Object, e As RoutedEventArgs) Handles chkPipeLabelsVisibility.Click
        If Me.IsLoaded Then Me.UpdateRendering()
    End Sub

    Private Sub chkNodeLabelsVisibility_Click(sender As Object, e As RoutedEventArgs) Handles chkNodeLabelsVisibility.Click
        If Me.IsLoaded Then Me.UpdateRendering()
    End Sub

    Private Sub rbDisplayAll_Click(sender As Object, e As RoutedEventArgs) Handles rbDisplayAll.Click
        Me.UpdateRendering()
    End Sub

    Private Sub rbDisplayImported_Click(sender As Object, e As RoutedEventArgs) Handles rbDisplayImported.Click
        Me.UpdateRendering()
    End Sub

    Private Sub rbDisplayNotImported_Click(sender As Object, e As RoutedEventArgs) Handles rbDisplayNotImported.Click
        Me.UpdateRendering()
    End Sub

    Private Sub Close_Click(sender As Object, e As RoutedEventArgs) Handles btnClose.Click
        ' Setting DialogResult on a modal window already starts closing it, and Window_Closing
        ' sets the same value again.
        Me.DialogResult = True
        Me.Close()
    End Sub

    Private Sub colorPicker_Pipe_ColorChanged(sender As Object, e As RoutedEventArgs) Handles colorPicker_Pipe.ColorChanged
        ' The check compares exact types, so only color changes that come from the slider part of
        ' the picker are copied into GraphicsOptions. Changes raised from any other source are
        ' ignored.
        If e.OriginalSource.GetType() = GetType(ColorPicker.ColorSliders) Then
            If Me.IsLoaded Then
                With Me.C2Model.GraphicsOptions
                    ' Color_Pipes is a property that returns a structure, and VB passes it ByRef
                    ' through a temporary copy that it writes back after the call, so the new
                    ' color reaches GraphicsOptions.
                    Me.SetColorFromColorPicker(.Color_Pipes, Me.colorPicker_Pipe.Color)
                End With
                Me.UpdateRendering()
            End If
        End If
    End Sub

    Private Sub colorPicker_PipeRigid_ColorChanged(sender As Object, e As RoutedEventArgs) Handles colorPicker_PipeRigid.ColorChanged
        If e.OriginalSource.GetType() = GetType(ColorPicker.ColorSliders) Then
            If Me.IsLoaded Then
                With Me.C2Model.GraphicsOptions
                    Me.SetColorFromColorPicker(.Color_PipesRigid, Me.colorPicker_PipeRigid.Color)
                End With
                Me.UpdateRendering()
            End If
        End If
    End Sub

    Private Sub colorPicker_PipeWithFlanges_ColorChanged(sender As Object, e As RoutedEventArgs) Handles colorPicker_PipeWithFlanges.ColorChanged
        If e.OriginalSource.GetType() = GetType(ColorPicker.ColorSliders) Then
            If Me.IsLoaded Then
                With Me.C2Model.GraphicsOptions
                    Me.SetColorFromColorPicker(.Color_PipesWithFlanges, Me.colorPicker_PipeWithFlanges.Color)
                End With
                Me.UpdateRendering()
            End If
        End If
    End Sub

    Private Sub colorPicker_PipeReducer_ColorChanged(sender As Object, e As RoutedEventArgs) Handles colorPicker_PipeReducer.ColorChanged
        If e.OriginalSource.GetType() = GetType(ColorPicker.ColorSliders) Then
            If Me.IsLoaded Then
                With Me.C2Model.GraphicsOptions
                    Me.SetColorFromColorPicker(.Color_PipesReducer, Me.colorPicker_PipeReducer.Color)
                End With
                Me.UpdateRendering()
            End If
        End If
    End Sub

    Private Sub colorPicker_Node_ColorChanged(sender As Object, e As RoutedEventArgs) Handles colorPicker_Node.ColorChanged
        If e.OriginalSource.GetType() = GetType(ColorPicker.ColorSliders) Then
            If Me.IsLoaded Then
                With Me.C2Model.GraphicsOptions
                    Me.SetColorFromColorPicker(.Color_Nodes, Me.colorPicker_Node.Color)
                End With
                Me.UpdateRendering()
            End If
        End If
    End Sub

    Private Sub colorPicker_Text_ColorChanged(sender As Object, e As RoutedEventArgs) Handles colorPicker_Text.ColorChanged
        If e.OriginalSource.GetType() = GetType(ColorPicker.ColorSliders) Then
            If Me.IsLoaded Then
                With Me.C2Model.GraphicsOptions
                    Me.SetColorFromColorPicker(.Color_Text, Me.colorPicker_Text.Color)
                End With
                Me.UpdateRendering()
            End If
        End If
    End Sub

    Private Sub colorPicker_Text_Unloaded(sender As Object, e As RoutedEventArgs) Handles colorPicker_Text.Unloaded

    End Sub

    Private Sub btnResetColors_Click(sender As Object, e As RoutedEventArgs) Handles btnResetColors.Click
        ' Same suspend, apply and resume order as in Window_Loaded, so a color reset produces one
        ' redraw after all six pickers are updated.
        Me.C2Model.SuspendGraphicsUpdating = True
        Me.SetDefaultColors()
        Me.C2Model.SuspendGraphicsUpdating = False
        Me.UpdateRendering()
    End Sub

#End Region

#Region "Event Handling - Mouse Clicks on Pipes and Nodes"

    ''' <summary>
    ''' The node, where user clicks the mouse 
    ''' (relative to the location of '_view1')
    ''' </summary>
    Private Sub view1_MouseDown(sender As Object, e As Input.MouseButtonEventArgs) Handles view1.MouseDown

        ' <Start> Hit testing examples obtained from:
        ' https://helix-toolkit.github.io/wiki/Hit_testing.html

        Dim MousePosition As Point
        ' General result of the 2D hit test. Only a mesh hit carries the 3D visual that the code
        ' needs.
        Dim hr As HitTestResult
        Dim rhr As RayMeshGeometry3DHitTestResult

        ' The position is taken relative to view1 because HitTest below expects coordinates in
        ' that element's own space.
        MousePosition = e.GetPosition(Me.view1)
        hr = VisualTreeHelper.HitTest(Me.view1, MousePosition)

        ' A click on empty space returns Nothing, and a hit that is not on a mesh is not a
        ' RayMeshGeometry3DHitTestResult. In both cases the click is ignored.
        If hr Is Nothing OrElse hr.GetType IsNot GetType(RayMeshGeometry3DHitTestResult) Then Return
        rhr = DirectCast(hr, RayMeshGeometry3DHitTestResult)

        ' <Start>  If a Graphics_Pipe was clicked with the mouse.
        If rhr.VisualHit.GetType Is GetType(Graphics_Pipe) Then

            Dim Graphics_Pipe_Item As Graphics_Pipe = DirectCast(rhr.VisualHit, Graphics_Pipe)
            ' C2ModelElementIndex points into HeaderBlock_Elements.Elements, which
            ' ShowPipeInfoForm reads to build its text.
            Me.ShowPipeInfoForm(Graphics_Pipe_Item.C2ModelElementIndex)
            Return


        End If
        ' <End>

        ' <Start>  If a Graphics_Pipe_LineView was clicked with the mouse.
        If rhr.VisualHit.GetType Is GetType(Graphics_Pipe_LineView) Then

            Dim Graphics_Pipe_LineView_Item As Graphics_Pipe_LineView = DirectCast(rhr.VisualHit, Graphics_Pipe_LineView)
            Me.ShowPipeInfoForm(Graphics_Pipe_LineView_Item.C2ModelElementIndex)
            Return

        End If
        ' <End>

        ' <Start> If a Graphics_Node was clicked with the mouse.
        If rhr.VisualHit.GetType Is GetType(Graphics_Node) Then

            Dim Graphics_Node_Item As Graphics_Node = DirectCast(rhr.VisualHit, Graphics_Node)

            ' Get the control point location relative to the selected element.
            ' The location could either be 0 (from/start of pipe section) or 
            ' 1 (to/end of pipe section).
            Dim Graphics_Node_Element As sC2Element = Me.C2Model.HeaderBlock_Elements.Elements(Graphics_Node_Item.C2ModelElementIndex)

            ' Display the node information.
            If Graphics_Node_Item.NodeLocation = 0 Then
                ' From Node
                Me.ShowNodeInfoForm(Graphics_Node_Element.NodeFromNumber)
            Else
                ' To Node
                Me.ShowNodeInfoForm(Graphics_Node_Element.NodeToNumber)
            End If
            Return

        End If
        ' <End>

        ' <Start> If a Graphics_Node_LineView was clicked with the mouse.
        If rhr.VisualHit.GetType Is GetType(Graphics_Node_LineView) Then

            Dim Graphics_Node_LineView_Item As Graphics_Node_LineView = DirectCast(rhr.VisualHit, Graphics_Node_LineView)

            ' Get the control point location relative to the selected element.
            ' The location could either be 0 (from/start of pipe section) or 
            ' 1 (to/end of pipe section).
            Dim Graphics_Node_Element As sC2Element = Me.C2Model.HeaderBlock_Elements.Elements(Graphics_Node_LineView_Item.C2ModelElementIndex)

            ' Print the node information.
            If Graphics_Node_LineView_Item.NodeLocation = 0 Then
                ' From Node
                Me.ShowNodeInfoForm(Graphics_Node_Element.NodeFromNumber)
            Else
                ' To Node
                Me.ShowNodeInfoForm(Graphics_Node_Element.NodeToNumber)
            End If
            Return

        End If
        ' <End>

    End Sub

#End Region

#Region "Methods"

    ''' <summary>
    ''' Display the pipe information.
    ''' </summary>
    Private Sub ShowPipeInfoForm(inPipeIndex As Integer)

        ' inPipeIndex is used directly as an index, so it must be within the bounds of Elements.
        Dim C2PipeSection As sC2Element = Me.C2Model.HeaderBlock_Elements.Elements(inPipeIndex)
        ' The index is stored on the local copy before ToString is called, so the pipe text can
        ' include it.
        C2PipeSection.C2ElementIndex = inPipeIndex

        Dim PipeInfoFOrm As New fPipeInfo() With {
            .Title = $"Pipe Information for Pipe {inPipeIndex}"
        }

        PipeInfoFOrm.SetText(C2PipeSection.ToString())
        ' Show opens a separate window without blocking this one, so several pipe windows can be
        ' open at once.
        PipeInfoFOrm.Show()

    End Sub

    ''' <summary>
    ''' Displays the node information for a single node.
    ''' </summary>
    Private Sub ShowNodeInfoForm(inNodeNumber As Integer)
        ' FinalCIIJointLocations is indexed by node number, not by element index, so the node
        ' number from the clicked element's end is passed through unchanged.
        Dim NodeLocation As sPoint3D = Me.C2Model.FinalCIIJointLocations(inNodeNumber)

        Dim NodeStringBuilder As New System.Text.StringBuilder

        NodeStringBuilder.Append($"Information for Node {inNodeNumber}." & System.Environment.NewLine)
        NodeStringBuilder.Append(System.Environment.NewLine)
        NodeStringBuilder.Append("------ Data Read From the CII File ------" & System.Environment.NewLine)
        NodeStringBuilder.Append(System.Environment.NewLine)
        NodeStringBuilder.Append($"UNITS:" & System.Environment.NewLine)
        NodeStringBuilder.Append(System.Environment.NewLine)
        NodeStringBuilder.Append($"   Length Units= {Me.C2Model.HeaderBlock_UnitConversionData.UnitsData.Label_Length}" & System.Environment.NewLine)
        NodeStringBuilder.Append(System.Environment.NewLine)

        NodeStringBuilder.Append($"VERTICAL AXIS INDICATOR:" & System.Environment.NewLine)
        NodeStringBuilder.Append(System.Environment.NewLine)
        NodeStringBuilder.Append($"   Vertical Axis Indicator = {Me.C2Model.HeaderBlock_Control.VerticalAxisIndicator}")
        ' Only indicator values 0 and 1 print an axis mapping. Any other value writes two blank
        ' lines. For example, with indicator 1, a file point at X=2, Y=3, Z=5 maps by the printed
        ' rules to X=3, Y=-2, Z=5.
        If Me.C2Model.HeaderBlock_Control.VerticalAxisIndicator = 0 Then
            ' Y_C2 axis is up.
            NodeStringBuilder.Append(" (Y_C2File axis is up)" & System.Environment.NewLine)
            NodeStringBuilder.Append($"   X_ZenleLixPlant = - Z_C2File" & System.Environment.NewLine)
            NodeStringBuilder.Append($"   Y_ZenleLixPlant = - X_C2File" & System.Environment.NewLine)
            NodeStringBuilder.Append($"   Z_ZenleLixPlant = Y_C2File" & System.Environment.NewLine)
            NodeStringBuilder.Append(System.Environment.NewLine)
        ElseIf Me.C2Model.HeaderBlock_Control.VerticalAxisIndicator = 1 Then
            ' Z_C2 axis is up.
            NodeStringBuilder.Append(" (Z_C2File axis is up)" & System.Environment.NewLine)
            NodeStringBuilder.Append($"   X_ZenleLixPlant = Y_C2File" & System.Environment.NewLine)
            NodeStringBuilder.Append($"   Y_ZenleLixPlant = - X_C2File" & System.Environment.NewLine)
            NodeStringBuilder.Append($"   Z_ZenleLixPlant = Z_C2File" & System.Environment.NewLine)
            NodeStringBuilder.Append(System.Environment.NewLine)
        Else
            NodeStringBuilder.Append(System.Environment.NewLine)
            NodeStringBuilder.Append(System.Environment.NewLine)
        End If

        NodeStringBuilder.Append($"COORDINATES:" & System.Environment.NewLine)
        NodeStringBuilder.Append(System.Environment.NewLine)
        ' These coordinates come from FinalCIIJointLocations, and the axis mapping text above is
        ' printed only as a description beside them.
        NodeStringBuilder.Append($"   Coordinate X = {NodeLocation.X}" & System.Environment.NewLine)
        NodeStringBuilder.Append($"   Coordinate Y = {NodeLocation.Y}" & System.Environment.NewLine)
        NodeStringBuilder.Append($"   Coordinate Z = {NodeLocation.Z}" & System.Environment.NewLine)

        Dim fNodeInfoForm As New fNodeInfo() With {
            .Title = $"Node Information for Node {inNodeNumber}"
        }

        fNodeInfoForm.SetText(NodeStringBuilder.ToString)
        fNodeInfoForm.Show()

    End Sub

#End Region

#Region "Event Handling - Menu"

    Private Sub MenuItem_Click_File_Contents(sender As Object, e As RoutedEventArgs)
        ' The report window receives this window's model instance, so it shows the same data that
        ' is drawn here.
        Dim FileContentsForm As New fC2Model_HTMLReport() With {
            .C2Model = Me.C2Model
        }
        FileContentsForm.Show()
    End Sub

    ''' <summary>
    ''' Displays the 'fC2Model_NodeGroups' form.
    ''' </summary>
    Private Sub MenuItem_Click_Node_Groups(sender As Object, e As RoutedEventArgs)
        Dim NodeGroupsForm As New fC2Model_NodeGroups() With {
            .C2Model = Me.C2Model
        }
        NodeGroupsForm.Show()
    End Sub

    Private Sub MenuItem_Click_Logs(sender As Object, e As RoutedEventArgs)
        ' The model shows its own import logs, so this window passes nothing to it.
        Me.C2Model.DisplayImportLogs()
    End Sub

#End Region

#Region "Methods - Graphics Update and Rendering"

    ''' <summary>
    ''' Determines the Graphics Rendering Options based on values set within the UI controls.
    ''' </summary>
    Private Sub UpdateRendering()

        ' Every handler goes through this method, so this flag is the single switch that batches
        ' several setting changes into one redraw.
        If Me.C2Model.SuspendGraphicsUpdating Then
            Exit Sub
        End If

        If Me.C2Model Is Nothing Then
            ' If no model has been assigned, the shared singleton model is used, and it then
            ' becomes this window's model for every later call.
            Me.C2Model = cC2ModelSingleton.C2Model
        End If

        ' ... Read the settings.
        '     Toggle switches report Nullable(Of Boolean).
        '     Must test for true/false before reading .Value.
        ' This statement determines how to render the pipe (as extruded cylinders or as single line).
        If Me.rbExtrudedView.IsChecked Then Me.C2Model.GraphicsOptions.ViewType = cGraphicsOptions.eViewType.Extruded
        ' Line view is checked after extruded view, so it wins if both report checked. If neither
        ' is checked, the previous ViewType is kept.
        If Me.rbLineView.IsChecked Then Me.C2Model.GraphicsOptions.ViewType = cGraphicsOptions.eViewType.Line

        Dim PipeRadiusMultiplier As Double
        ' Text that does not parse, including an empty box, falls back to the default multiplier.
        ' For example, typing "abc" draws pipes at PipeRadiusMultiplierDefault while the box still
        ' shows "abc". Parsing follows the current culture's number format.
        If Double.TryParse(Me.txtPipeRadiusMultiplier.Text, PipeRadiusMultiplier) Then
        Else
            PipeRadiusMultiplier = cGraphicsOptions.PipeRadiusMultiplierDefault
        End If
        Me.C2Model.GraphicsOptions.PipeRadiusMultiplier = PipeRadiusMultiplier

        ' Parsed the same way as the pipe multiplier and falls back to NodeRadiusMultiplierDefault
        ' when the text cannot be read.
        Dim NodeRadiusMultiplier As Double
        If Double.TryParse(Me.txtNodeRadiusMultiplier.Text, NodeRadiusMultiplier) Then
        Else
            NodeRadiusMultiplier = cGraphicsOptions.NodeRadiusMultiplierDefault
        End If
        Me.C2Model.GraphicsOptions.NodeRadiusMultiplier = NodeRadiusMultiplier

        ' Elements (Pipes) must be visually differentiated based on the status of "Imported" flag.


        If Me.rbDisplayAll.IsChecked Then
            Me.C2Model.GraphicsOptions.ObjectImportStatus = cGraphicsOptions.eObjectImportStatus.All
        ElseIf Me.rbDisplayImported.IsChecked Then
            Me.C2Model.GraphicsOptions.ObjectImportStatus = cGraphicsOptions.eObjectImportStatus.Imported
        ElseIf Me.rbDisplayNotImported.IsChecked Then
            Me.C2Model.GraphicsOptions.ObjectImportStatus = cGraphicsOptions.eObjectImportStatus.NotImported
        Else
            ' When no filter radio button is checked, the model is shown unfiltered, the same as
            ' selecting Display All.
            Me.C2Model.GraphicsOptions.ObjectImportStatus = cGraphicsOptions.eObjectImportStatus.All
        End If

        ' IsChecked.Value requires each check box to be either checked or unchecked, not in the
        ' undefined third state.
        Me.C2Model.GraphicsOptions.Pipes_Visible = Me.chkPipesVisibility.IsChecked.Value
        Me.C2Model.GraphicsOptions.Nodes_Visible = Me.chkNodesVisibility.IsChecked.Value
        Me.C2Model.GraphicsOptions.Pipe_Labels_Visible = Me.chkPipeLabelsVisibility.IsChecked.Value
        Me.C2Model.GraphicsOptions.Node_Labels_Visible = Me.chkNodeLabelsVisibility.IsChecked.Value


        ' Clear the graphics data.
        Me.view1.Children.Clear()

        ' The scene is rebuilt from scratch on every call. All children are cleared and every
        ' visual returned by GetGraphics is added again, so no visual from an earlier pass stays
        ' in view1.
        Dim Graphics_Model As List(Of Visual3D)
        Graphics_Model = Me.C2Model.GetGraphics

        For Each Visual3D_Item As Visual3D In Graphics_Model
            Me.view1.Children.Add(Visual3D_Item)
        Next

    End Sub

    ''' <summary>
    ''' Copies a media color into a picker color, channel by channel, as doubles in the range 0 to
    ''' 255. Alpha is copied as well, so transparency set in GraphicsOptions is shown on the picker.
    ''' </summary>
    Private Sub SetColorPickerColor(ByRef outColorPickerColor As NotifyableColor, inColor As Windows.Media.Color)

        outColorPickerColor.RGB_R = CDbl(inColor.R)
        outColorPickerColor.RGB_G = CDbl(inColor.G)
        outColorPickerColor.RGB_B = CDbl(inColor.B)
        outColorPickerColor.A = CDbl(inColor.A)

    End Sub

    ''' <summary>
    ''' CByte rounds each double channel to the nearest whole number, with halves going to the even
    ''' value, so 200.6 becomes 201 and 128.5 becomes 128. A value outside 0 to 255 raises an
    ''' OverflowException.
    ''' </summary>
    Private Sub SetColorFromColorPicker(ByRef outColor As Media.Color, inColorPickerColor As NotifyableColor)

        outColor.R = CByte(inColorPickerColor.RGB_R)
        outColor.G = CByte(inColorPickerColor.RGB_G)
        outColor.B = CByte(inColorPickerColor.RGB_B)
        outColor.A = CByte(inColorPickerColor.A)

    End Sub

    ''' <summary>
    ''' The model's defaults are restored first, and the pickers are then set from them, so the
    ''' pickers show the colors that will be drawn. The caller must suspend graphics updating around
    ''' this call and redraw afterwards.
    ''' </summary>
    Private Sub SetDefaultColors()
        Me.C2Model.GraphicsOptions.SetDefaultColors()
        Me.SetColorPickerColor(Me.colorPicker_Pipe.Color, Me.C2Model.GraphicsOptions.Color_Pipes)
        Me.SetColorPickerColor(Me.colorPicker_PipeRigid.Color, Me.C2Model.GraphicsOptions.Color_PipesRigid)
        Me.SetColorPickerColor(Me.colorPicker_PipeWithFlanges.Color, Me.C2Model.GraphicsOptions.Color_PipesWithFlanges)
        Me.SetColorPickerColor(Me.colorPicker_PipeReducer.Color, Me.C2Model.GraphicsOptions.Color_PipesReducer)
        Me.SetColorPickerColor(Me.colorPicker_Node.Color, Me.C2Model.GraphicsOptions.Color_Nodes)
        Me.SetColorPickerColor(Me.colorPicker_Text.Color, Me.C2Model.GraphicsOptions.Color_Text)
    End Sub

#End Region

#Region "Methods - Help Content for Display in the 'btnHelp' Control"

    ''' <summary>
    ''' Initializes the help content.
    ''' This method allows the variable to be updated from a single location.
    ''' </summary>
    Private Sub InitializeHelpContent()

        ' The text is built in the constructor before the window loads, so it does not depend on
        ' C2Model and stays fixed for the life of the window.
        Dim sbTextEntry As New System.Text.StringBuilder

        ' <Start> Help section for CII Model Graphics
        sbTextEntry.Append("------ CII Model Graphics ------" & System.Environment.NewLine)
        sbTextEntry.Append(System.Environment.NewLine)
        sbTextEntry.Append("The graphics of the CII model located on the left side of this form can be manipulated as follows:" & System.Environment.NewLine)
        sbTextEntry.Append(System.Environment.NewLine)
        sbTextEntry.Append("(1) To zoom in and out, use the mouse scroll." & System.Environment.NewLine)
        sbTextEntry.Append("(2) To rotate the model, press the right mouse button and move the mouse." & System.Environment.NewLine)
        sbTextEntry.Append("(3) To pan the model, press the Shift key on the keyboard, then press right mouse button and move the mouse." & System.Environment.NewLine)
        sbTextEntry.Append("(4) To display detailed information about a single pipe, click on the pipe with the left mouse button." & System.Environment.NewLine)
        sbTextEntry.Append("(5) To display detailed information about a single node, click on the node with the left mouse button." & System.Environment.NewLine)
        sbTextEntry.Append(System.Environment.NewLine)

        sbTextEntry.Append("------ Display Settings ------" & System.Environment.NewLine)
        sbTextEntry.Append(System.Environment.NewLine)
        sbTextEntry.Append("This section of the form enables to control the size of the graphics used to represent pipes and nodes." & System.Environment.NewLine)

        ' Storing the result in HelpContent lets the constructor pass the same string to the Help
        ' button's tooltip.
        Me.HelpContent = sbTextEntry.ToString

    End Sub

#End Region

End Class
End Namespace
