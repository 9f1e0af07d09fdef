' Holds the display settings for a piping model and draws node markers in a HelixToolkit 3D view.
' cGraphicsOptions stores visibility flags, colours, radius multipliers, a view type and an import
' filter, and its constructor sets their defaults. When HelixToolkit asks a Graphics_Node to
' tessellate, it reads those options from its cC2Model and builds a short capped cylinder at one
' end of a pipe element, sized according to the view type. The element index and node end must be
' set in cHelixToolkitHelper before tessellation, because Tessellate takes them from there and not
' from its constructor arguments.
Imports System.Windows.Media.Media3D
Imports ZENLELIX.Math.Gr3D

Namespace Graphics
    ''' <summary>
    ''' Every property only stores and returns its field with no range checks, so zero or negative
    ''' multipliers pass through unchanged.
    ''' </summary>
    Public Class cGraphicsOptions

        ''' <summary>
        ''' The constructor does not set this, so a new instance starts at All, the first member.
        ''' </summary>
        Enum eObjectImportStatus
            All
            Imported
            NotImported
        End Enum

        ''' <summary>
        ''' Line uses the node multiplier directly as the marker radius, while Extruded scales it by
        ''' half the pipe OD. The constructor does not set this, so new instances start as Line.
        ''' </summary>
        Enum eViewType
            Line
            Extruded
        End Enum

        ''' <summary>
        ''' These defaults are Shared and writable. Changing them affects only instances constructed
        ''' afterwards, because the constructor copies them into the instance fields.
        ''' </summary>
        Public Shared PipeRadiusMultiplierDefault As Double = 1
        ''' <summary>
        ''' In Extruded view a node marker's radius is 1.4 times half the pipe OD, for example 7 for
        ''' an OD of 10.
        ''' </summary>
        Public Shared NodeRadiusMultiplierDefault As Double = 1.4

        'Member variables
        Private _Pipes_Visible As Boolean
        Private _Nodes_Visible As Boolean
        Private _Pipe_Labels_Visible As Boolean
        Private _Node_Labels_Visible As Boolean

        Private _Color_Pipes As System.Windows.Media.Color
        Private _Color_PipesRigid As System.Windows.Media.Color
        Private _Color_PipesWithFlanges As System.Windows.Media.Color
        Private _Color_PipesReducer As System.Windows.Media.Color
        Private _Color_Nodes As System.Windows.Media.Color
        Private _Color_Text As System.Windows.Media.Color

        Private _PipeRadiusMultiplier As Double
        Private _NodeRadiusMultiplier As Double

        Private _ViewType As eViewType

        Private _ObjectImportStatus As eObjectImportStatus

        'Accessors/accessors
        Public Property Pipes_Visible() As Boolean
            Get
                Return _Pipes_Visible
            End Get
            Set(ByVal value As Boolean)
                _Pipes_Visible = value
            End Set
        End Property
        Public Property Nodes_Visible() As Boolean
            Get
                Return _Nodes_Visible
            End Get
            Set(ByVal value As Boolean)
                _Nodes_Visible = value
            End Set
        End Property
        Public Property Pipe_Labels_Visible() As Boolean
            Get
                Return _Pipe_Labels_Visible
            End Get
            Set(ByVal value As Boolean)
                _Pipe_Labels_Visible = value
            End Set
        End Property
        Public Property Node_Labels_Visible() As Boolean
            Get
                Return _Node_Labels_Visible
            End Get
            Set(ByVal value As Boolean)
                _Node_Labels_Visible = value
            End Set
        End Property

        Public Property Color_Pipes As System.Windows.Media.Color
            Get
                Return _Color_Pipes
            End Get
            Set(value As System.Windows.Media.Color)
                _Color_Pipes = value
            End Set
        End Property
        Public Property Color_PipesRigid As System.Windows.Media.Color
            Get
                Return _Color_PipesRigid
            End Get
            Set(value As System.Windows.Media.Color)
                _Color_PipesRigid = value
            End Set
        End Property
        Public Property Color_PipesWithFlanges As System.Windows.Media.Color
            Get
                Return _Color_PipesWithFlanges
            End Get
            Set(value As System.Windows.Media.Color)
                _Color_PipesWithFlanges = value
            End Set
        End Property
        Public Property Color_PipesReducer As System.Windows.Media.Color
            Get
                Return _Color_PipesReducer
            End Get
            Set(value As System.Windows.Media.Color)
                _Color_PipesReducer = value
            End Set
        End Property
        Public Property Color_Nodes As System.Windows.Media.Color
            Get
                Return _Color_Nodes
            End Get
            Set(value As System.Windows.Media.Color)
                _Color_Nodes = value
            End Set
        End Property
        Public Property Color_Text As System.Windows.Media.Color
            Get
                Return _Color_Text
            End Get
            Set(value As System.Windows.Media.Color)
                _Color_Text = value
            End Set
        End Property

        Public Property PipeRadiusMultiplier As Double
            Get
                Return _PipeRadiusMultiplier
            End Get
            Set(value As Double)
                _PipeRadiusMultiplier = value
            End Set
        End Property
        Public Property NodeRadiusMultiplier As Double
            Get
                Return _NodeRadiusMultiplier
            End Get
            Set(value As Double)
                _NodeRadiusMultiplier = value
            End Set
        End Property

        Public Property ViewType() As eViewType
            Get
                Return _ViewType
            End Get
            Set(ByVal value As eViewType)
                _ViewType = value
            End Set
        End Property

        Public Property ObjectImportStatus() As eObjectImportStatus
            Get
                Return _ObjectImportStatus
            End Get
            Set(ByVal value As eObjectImportStatus)
                _ObjectImportStatus = value
            End Set
        End Property

        '===============================================================
        '=========================== Methods ===========================
        '===============================================================

        'Construction
        Sub New()
            ' Colours are set first, then the multipliers are copied from the shared defaults.
            ' Pipes and nodes start visible, and both kinds of label start hidden.
            SetDefaultColors()
            PipeRadiusMultiplier = PipeRadiusMultiplierDefault
            NodeRadiusMultiplier = NodeRadiusMultiplierDefault
            Pipes_Visible = True
            Nodes_Visible = True
            Pipe_Labels_Visible = False
            Node_Labels_Visible = False
        End Sub

        ''' <summary>
        ''' Changes only the four visibility flags. Colours, multipliers, view type and import
        ''' filter keep their values.
        ''' </summary>
        Public Sub SetAllToNotVisible()
            Pipes_Visible = False
            Nodes_Visible = False
            Pipe_Labels_Visible = False
            Node_Labels_Visible = False
        End Sub

        ''' <summary>
        ''' Turns labels on as well, unlike the constructor, which leaves them hidden.
        ''' </summary>
        Public Sub SetAllToVisible()
            Pipes_Visible = True
            Nodes_Visible = True
            Pipe_Labels_Visible = True
            Node_Labels_Visible = True
        End Sub

        ''' <summary>
        ''' Restores only the colours. The constructor also calls this, so changing a colour here
        ''' changes the starting colour of every new instance.
        ''' </summary>
        Public Sub SetDefaultColors()
            Color_Pipes = System.Windows.Media.Colors.Gray
            Color_PipesRigid = System.Windows.Media.Colors.Black
            Color_PipesWithFlanges = System.Windows.Media.Colors.Red
            Color_PipesReducer = System.Windows.Media.Colors.Green
            Color_Nodes = System.Windows.Media.Colors.Cyan
            Color_Text = System.Windows.Media.Colors.Black
        End Sub

    End Class

#Region "class Graphics_Node"

    ''' <summary>
    ''' Mesh for one node marker. Which element and which end it draws are decided when Tessellate
    ''' runs, not by the constructor.
    ''' </summary>
    Public Class Graphics_Node
        Inherits HelixToolkit.Wpf.MeshElement3D

        ' Default constructor - needed to properly create TwoDTextVisual3Ds.
        Public Sub New()
            MyBase.New()
        End Sub

        Public Sub New(ByRef inC2Model As cC2Model)
            ' Keeps only the given model and, unlike the three-argument constructor, does not fall
            ' back to the singleton. Tessellate does that later if the model is still Nothing.
            C2Model = inC2Model
        End Sub

        Public Sub New(ByRef inC2Model As cC2Model, ByVal inPipeIndex As Integer, ByVal inNodeLocation As Integer)
            C2Model = inC2Model
            ' Falling back to cC2ModelSingleton throws if no model has been registered there.
            If C2Model Is Nothing Then
                C2Model = cC2ModelSingleton.C2Model
            End If
            ' Tessellate overwrites both of these values from cHelixToolkitHelper as soon as it
            ' runs.
            C2ModelElementIndex = inPipeIndex
            NodeLocation = inNodeLocation
        End Sub


        ''' <summary>
        ''' The model the marker reads joint positions, element data and options from. It may be
        ''' Nothing until Tessellate fills it from the singleton.
        ''' </summary>
        Public Property C2Model() As cC2Model


        ''' <summary>
        ''' The index of the C2Model Element that this HelixToolkit Element represents.
        ''' </summary>
        Public Property C2ModelElementIndex() As Integer


        ''' <summary>
        ''' Integer which designates whether this Graphics_Node is at the FROM or TO point of the Cii Element.  0 = FROM, 1 = TO
        ''' </summary>
        Public Property NodeLocation() As Integer

        ''' <summary>
        ''' HelixToolkit calls this to rebuild the geometry. It returns an empty mesh when the
        ''' import-status check rejects the element or when NodeLocation is neither 0 nor 1.
        ''' </summary>
        Protected Overrides Function Tessellate() As MeshGeometry3D
            ' Fallback for instances made with the parameterless constructor or given Nothing.
            If C2Model Is Nothing Then
                C2Model = cC2ModelSingleton.C2Model
            End If

            'Set container global variables
            C2ModelElementIndex = cHelixToolkitHelper.CurrentPipeIndex
            ' Both the element index and the node end are taken from cHelixToolkitHelper's current
            ' values, replacing whatever the constructor set. The helper must therefore point at
            ' this node before the mesh is built.
            NodeLocation = cHelixToolkitHelper.CurrentNodeLocation

            'Set the element's material to emissive so the color is unaffected by a light source.
            Me.Material = New System.Windows.Media.Media3D.EmissiveMaterial(New System.Windows.Media.SolidColorBrush(C2Model.GraphicsOptions.Color_Nodes))

            ' A new builder is made on each call, so each tessellation produces a fresh mesh.
            Dim mb As New HelixToolkit.Wpf.MeshBuilder(True, True, False)

            Dim FromNode As Integer, ToNode As Integer
            Dim Radius As Double

            ' Element data and joint locations are read only after this check passes.
            If C2Model.ShouldPipeBeDisplayedBasedOnImportStatus(C2ModelElementIndex) Then

                FromNode = C2Model.HeaderBlock_Elements.Elements(C2ModelElementIndex).NodeFromNumber
                ToNode = C2Model.HeaderBlock_Elements.Elements(C2ModelElementIndex).NodeToNumber

                ' Example with the default multiplier 1.4: Line gives a radius of 1.4 model units,
                ' while Extruded with a Pipe_OD of 10 gives 1.4 × 10 / 2 = 7.
                Select Case C2Model.GraphicsOptions.ViewType
                    Case cGraphicsOptions.eViewType.Line
                        Radius = C2Model.GraphicsOptions.NodeRadiusMultiplier

                    Case cGraphicsOptions.eViewType.Extruded
                        Radius = (C2Model.GraphicsOptions.NodeRadiusMultiplier * C2Model.HeaderBlock_Elements.Elements(C2ModelElementIndex).Pipe_OD) / 2
                End Select

                ' Direction between the element's two joint locations, normalized so the marker
                ' cylinder is one unit long at either end.
                Dim UnitVector As New sVector3(C2Model.FinalCIIJointLocations(ToNode), C2Model.FinalCIIJointLocations(FromNode))
                UnitVector.Normalize()

                ' End 0 starts at the FROM joint and extends along the unit vector. End 1 starts
                ' at the TO joint and extends along its negation. Both use 32 divisions and are
                ' capped at each end.
                If NodeLocation = 0 Then
                    Dim fromPoint = C2Model.FinalCIIJointLocations(FromNode)
                    Dim toPoint = fromPoint
                    toPoint.Move(UnitVector)
                    mb.AddCylinder(New Point3D(fromPoint.X, fromPoint.Y, fromPoint.Z), New Point3D(toPoint.X, toPoint.Y, toPoint.Z), Radius, 32, True, True)
                ElseIf NodeLocation = 1 Then
                    Dim fromPoint = C2Model.FinalCIIJointLocations(ToNode)
                    Dim toPoint = fromPoint
                    toPoint.Move(UnitVector.GetScale(-1))
                    mb.AddCylinder(New Point3D(fromPoint.X, fromPoint.Y, fromPoint.Z), New Point3D(toPoint.X, toPoint.Y, toPoint.Z), Radius, 32, True, True)
                End If

            End If

            Return mb.ToMesh(False)

        End Function

    End Class

    ''' <summary>
    ''' Point-based variant carrying the same model, element index and node end. Nothing in this
    ''' class assigns or reads them.
    ''' </summary>
    Public Class Graphics_Node_LineView
        Inherits HelixToolkit.Wpf.PointsVisual3D

        Public Sub New()
            MyBase.New()
        End Sub


        Public Property C2Model() As cC2Model

        ''' <summary>
        ''' The index of the C2Model Element that this HelixToolkit Element represents.
        ''' </summary>
        Public Property C2ModelElementIndex() As Integer

        Public Property NodeLocation() As Integer

    End Class

#End Region

End Namespace
