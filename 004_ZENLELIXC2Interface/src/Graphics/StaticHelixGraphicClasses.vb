' Builds the 3D mesh for one pipe element of a loaded C2 model in a HelixToolkit WPF scene.
' Graphics_Pipe draws a capped cylinder between the pipe's two end joints. It takes its colour and
' radius from the model's graphics options, and its element index from a shared helper value read
' at tessellation time. Graphics_Pipe_LineView is a lines visual that only carries the same model
' and element index properties.
Imports System.Windows.Media
Imports ZENLELIX.C2Interface.HeaderBlocks
Imports ZENLELIX.C2Interface.Structures
Imports HelixToolkit.Wpf
Imports System.Windows.Media.Media3D

Namespace Graphics
Public Class Graphics_Pipe
    Inherits MeshElement3D

    Property C2Model As cC2Model
    Property C2ModelElementIndex As Integer

    ' Constructors
    Sub New()
        MyBase.New()
    End Sub
    ''' <summary>
    ''' Sets neither the material nor the index; Tessellate fills both in later.
    ''' </summary>
    Sub New(ByRef inC2Model As cC2Model)
        C2Model = inC2Model
    End Sub
    Sub New(ByRef inC2Model As cC2Model, inPipeIndex As Integer)
        C2Model = inC2Model

        ' A Nothing model falls back to the singleton model, so the colour lookup below still has
        ' a model to read.
        If C2Model Is Nothing Then C2Model = cC2ModelSingleton.C2Model
        C2ModelElementIndex = inPipeIndex
        Me.Material = New EmissiveMaterial(New SolidColorBrush(C2Model.GraphicsOptions.Color_Pipes))
    End Sub

    ' Functions
    Protected Overrides Function Tessellate() As MeshGeometry3D
        Dim MB As HelixToolkit.Wpf.MeshBuilder
        Dim NodeAIndex, NodeBIndex As Integer
        Dim DrawPipe As Boolean
        Dim PipeRadius As Double


        If C2Model Is Nothing Then C2Model = cC2ModelSingleton.C2Model

        ' The index comes from the shared CurrentPipeIndex and replaces any index given to the
        ' constructor, so the caller must set CurrentPipeIndex to this pipe before the mesh is
        ' built.
        C2ModelElementIndex = cHelixToolkitHelper.CurrentPipeIndex
        ' The material is rebuilt on every tessellation, so a changed pipe colour is picked up.
        Me.Material = New EmissiveMaterial(New SolidColorBrush(C2Model.GraphicsOptions.Color_Pipes))


        MB = New HelixToolkit.Wpf.MeshBuilder(True, True, False)

        'Add the pipe to the representation--------------------------------------------------

        NodeAIndex = C2Model.HeaderBlock_Elements.Elements(C2ModelElementIndex).NodeFromNumber
        NodeBIndex = C2Model.HeaderBlock_Elements.Elements(C2ModelElementIndex).NodeToNumber
        DrawPipe = C2Model.ShouldPipeBeDisplayedBasedOnImportStatus(C2ModelElementIndex)

        ' Line uses the multiplier itself as the radius for every pipe. Extruded scales it by
        ' half the outside diameter, so multiplier 1.5 and Pipe_OD 10 give 7.5. Any other view
        ' type leaves the radius at 0.
        Select Case C2Model.GraphicsOptions.ViewType
            Case = cGraphicsOptions.eViewType.Line
                PipeRadius = C2Model.GraphicsOptions.PipeRadiusMultiplier

            Case = cGraphicsOptions.eViewType.Extruded
                PipeRadius = (C2Model.GraphicsOptions.PipeRadiusMultiplier * C2Model.HeaderBlock_Elements.Elements(C2ModelElementIndex).Pipe_OD) / 2
        End Select

        ' When the import status hides the pipe, no cylinder is added and an empty mesh is
        ' returned, so the element stays in the scene but draws nothing.
        If DrawPipe Then
            ' Uses 32 divisions around the circumference, with both ends capped.
            MB.AddCylinder(New Point3D(C2Model.FinalCIIJointLocations(NodeAIndex).X, C2Model.FinalCIIJointLocations(NodeAIndex).Y, C2Model.FinalCIIJointLocations(NodeAIndex).Z),
                           New Point3D(C2Model.FinalCIIJointLocations(NodeBIndex).X, C2Model.FinalCIIJointLocations(NodeBIndex).Y, C2Model.FinalCIIJointLocations(NodeBIndex).Z),
                           PipeRadius, 32, True, True)
        End If

        ' False leaves the mesh unfrozen.
        Return MB.ToMesh(False)

    End Function

End Class

''' <summary>
''' Holds the same model and element index as Graphics_Pipe, but adds no drawing code of its own.
''' </summary>
Public Class Graphics_Pipe_LineView
    Inherits LinesVisual3D

    ' Constructors
    Sub New()
        MyBase.New()
    End Sub

    Property C2Model As cC2Model
    Property C2ModelElementIndex As Integer

End Class
End Namespace
