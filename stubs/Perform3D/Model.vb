' Stand-in for the Perform3D program's structure model: the model with its nodes, constraints,
' mass patterns, element groups and elements, kept in memory, and for its per-type element data,
' which lists the elements that hold a property; its other lists are kept by Catalog.
Imports System.Runtime.Remoting.Messaging
Imports System.Runtime.Remoting.Proxies
Imports Perform3Dv1

''' <summary>
''' Keeps the model in lists and counters that StartNewModel and OpenExistingModel clear, and serves
''' the node, constraint, mass, group and element interfaces from this one object, with Catalog and
''' ElementData proxies sharing its lists and elements.
''' </summary>
Public Class Model
    Implements cStructureModel, cNodes, cConstraints, cMasses, cGroups, cElements

    Private Class Node
        Public Number As Integer, X As Double, Y As Double, Z As Double
        Public Restraints(5) As Boolean
    End Class
    Private Class Group
        Public Name As String, Type As eElementType, Gage As eGageType
    End Class
    Private Class Element
        Public Number As Integer, Group As Group, Nodes As Integer()
        Public PropertySet As Integer, ComponentGroupType As eElementComponentGroupType, ComponentType As Integer
    End Class

    Friend Name As String = ""
    Friend ReadOnly RecentNames As New List(Of String), RecentFolders As New List(Of String)
    Private ReadOnly m_Nodes As New List(Of Node), m_Groups As New List(Of Group), m_Elements As New List(Of Element)
    Private ReadOnly m_Constraints As New Dictionary(Of String, List(Of Integer)), m_MassPatterns As New List(Of String)
    Private ReadOnly m_Lists As New Dictionary(Of String, List(Of Dictionary(Of String, Object)))
    Private m_LastNode, m_LastElement As Integer

    Private Shared Function Result(ok As Boolean) As Integer
        Return If(ok, eReturnCode.NoError, eReturnCode.UnspecifiedError)
    End Function

    Private Shared Sub Remember(recent As List(Of String), item As String)
        recent.Remove(item)
        recent.Insert(0, item)
    End Sub

    Private Function Open(modelName As String) As Integer
        Name = modelName
        Remember(RecentNames, modelName)
        m_Nodes.Clear() : m_Groups.Clear() : m_Elements.Clear() : m_Constraints.Clear() : m_MassPatterns.Clear() : m_Lists.Clear()
        m_LastNode = 0 : m_LastElement = 0
        Return eReturnCode.NoError
    End Function

#Region "cStructureModel"
    ''' <summary>
    ''' The description, units and gravity are ignored here, and the model keeps no units, whereas
    ''' Perform3D starts the new model with them.
    ''' </summary>
    Public Function StartNewModel(ModelName As String, ModelDescription As String, Optional LengthUnit As eLengthUnit = eLengthUnit.inch, Optional ForceUnit As eForceUnit = eForceUnit.kip, Optional GravityAcc As Double = 386.4) As Integer Implements cStructureModel.StartNewModel
        Return Open(ModelName)
    End Function

    ''' <summary>The stand-in keeps no model files, so the model opens empty; a model folder that does
    ''' not exist is refused and the current model kept.</summary>
    Public Function OpenExistingModel(ModelName As String, ModelFolder As String) As Integer Implements cStructureModel.OpenExistingModel
        If Not IO.Directory.Exists(ModelFolder) Then Return Result(False)
        Remember(RecentFolders, ModelFolder)
        Return Open(ModelName)
    End Function

    Public ReadOnly Property NodesOfModel As cNodes = Me Implements cStructureModel.Nodes
    Public ReadOnly Property ConstraintsOfModel As cConstraints = Me Implements cStructureModel.Constraints
    Public ReadOnly Property MassesOfModel As cMasses = Me Implements cStructureModel.Masses
    Public ReadOnly Property GroupsOfModel As cGroups = Me Implements cStructureModel.Groups
    Public ReadOnly Property ElementsOfModel As cElements = Me Implements cStructureModel.Elements
    Public ReadOnly Property InelasticComponents As cInelasticComponents = Catalog.Create(Of cInelasticComponents)(m_Lists) Implements cStructureModel.InelasticComponents
    Public ReadOnly Property ElasticComponents As cElasticComponents = Catalog.Create(Of cElasticComponents)(m_Lists) Implements cStructureModel.ElasticComponents
    Public ReadOnly Property CrossSections As cCrossSections = Catalog.Create(Of cCrossSections)(m_Lists) Implements cStructureModel.CrossSections
    Public ReadOnly Property Materials As cMaterials = Catalog.Create(Of cMaterials)(m_Lists) Implements cStructureModel.Materials
    Public ReadOnly Property StrengthSections As cStrengthSections = Catalog.Create(Of cStrengthSections)(m_Lists) Implements cStructureModel.StrengthSections
    Public ReadOnly Property CompoundComponents As cCompoundComponents = Catalog.Create(Of cCompoundComponents)(m_Lists) Implements cStructureModel.CompoundComponents
    Public ReadOnly Property Results As cAnalysisResults = Catalog.Create(Of cAnalysisResults)(m_Lists) Implements cStructureModel.Results

    ''' <summary>
    ''' Reports the name and three-part version of the assembly that holds this class, with an empty
    ''' level, not the Perform3D program's own name, version and level.
    ''' </summary>
    Public Function GetProgramInfo(ByRef ProgramName As String, ByRef ProgramVersion As String, ByRef ProgramLevel As String) As Integer Implements cStructureModel.GetProgramInfo
        Dim program = GetType(Model).Assembly.GetName()
        ProgramName = program.Name
        ProgramVersion = program.Version.ToString(3)
        ProgramLevel = ""
        Return eReturnCode.NoError
    End Function

    ''' <summary>
    ''' The version also comes from this assembly rather than from the Perform3D program.
    ''' </summary>
    Public Function GetVersion(ByRef Version As String, ByRef VersionNumber As Double) As Integer Implements cStructureModel.GetVersion
        Dim programVersion = GetType(Model).Assembly.GetName().Version
        Version = programVersion.ToString(3)
        VersionNumber = programVersion.Major + programVersion.Minor / 10
        Return eReturnCode.NoError
    End Function
#End Region

#Region "cNodes"
    Private Function FindNode(number As Integer) As Node
        Return m_Nodes.Find(Function(n) n.Number = number)
    End Function

    Public Function NumberNodes() As Integer Implements cNodes.NumberNodes
        Return m_Nodes.Count
    End Function

    Public Function GetNodeNumbers(ByRef NumberItems As Integer, ByRef NodeNumbers() As Integer) As Integer Implements cNodes.GetNodeNumbers
        NodeNumbers = m_Nodes.Select(Function(n) n.Number).ToArray()
        NumberItems = NodeNumbers.Length
        Return eReturnCode.NoError
    End Function

    Public Function GetNodes(ByRef NumberItems As Integer, ByRef NodeNames() As String, ByRef NodeXCoordinates() As Double, ByRef NodeYCoordinates() As Double, ByRef NodeZCoordinates() As Double) As Integer Implements cNodes.GetNodes
        NumberItems = m_Nodes.Count
        NodeNames = m_Nodes.Select(Function(n) CStr(n.Number)).ToArray()
        NodeXCoordinates = m_Nodes.Select(Function(n) n.X).ToArray()
        NodeYCoordinates = m_Nodes.Select(Function(n) n.Y).ToArray()
        NodeZCoordinates = m_Nodes.Select(Function(n) n.Z).ToArray()
        Return eReturnCode.NoError
    End Function

    Public Function AddNode(NodeXCoordinate As Double, NodeYCoordinate As Double, NodeZCoordinate As Double, ByRef OutNodeIndex As Integer) As Integer Implements cNodes.AddNode
        m_LastNode += 1
        m_Nodes.Add(New Node With {.Number = m_LastNode, .X = NodeXCoordinate, .Y = NodeYCoordinate, .Z = NodeZCoordinate})
        OutNodeIndex = m_LastNode
        Return eReturnCode.NoError
    End Function

    Public Function DeleteNode(NodeNumber As Integer) As Integer Implements cNodes.DeleteNode
        Return Result(m_Nodes.Remove(FindNode(NodeNumber)))
    End Function

    Public Function GetNodeRestraints(NodeNumber As Integer, ByRef Restraints() As Boolean) As Integer Implements cNodes.GetNodeRestraints
        Dim n = FindNode(NodeNumber)
        If n IsNot Nothing Then Restraints = CType(n.Restraints.Clone(), Boolean())
        Return Result(n IsNot Nothing)
    End Function

    Public Function SetNodeRestraints(NodeNumber As Integer, ByRef Restraints() As Boolean) As Integer Implements cNodes.SetNodeRestraints
        Dim n = FindNode(NodeNumber)
        If n IsNot Nothing Then n.Restraints = CType(Restraints.Clone(), Boolean())
        Return Result(n IsNot Nothing)
    End Function
#End Region

#Region "cConstraints"
    Public Function NumberConstraintSets() As Integer Implements cConstraints.NumberConstraintSets
        Return m_Constraints.Count
    End Function

    Public Function AddNewConstraintSet(SetName As String, ConstraintType As eConstraintType, ByRef OutConstraintIndex As Integer, ByRef Constraints() As Boolean) As Integer Implements cConstraints.AddNewConstraintSet
        If m_Constraints.ContainsKey(SetName) Then Return Result(False)
        m_Constraints.Add(SetName, New List(Of Integer))
        OutConstraintIndex = m_Constraints.Count
        Return eReturnCode.NoError
    End Function

    Public Function AddNodesToConstraint(SetName As String, ByRef NodeNumbers() As Integer) As Integer Implements cConstraints.AddNodesToConstraint
        If Not m_Constraints.ContainsKey(SetName) Then Return Result(False)
        m_Constraints(SetName).AddRange(NodeNumbers)
        Return eReturnCode.NoError
    End Function

    Public Function DeleteConstraintSet(SetName As String) As Integer Implements cConstraints.DeleteConstraintSet
        Return Result(m_Constraints.Remove(SetName))
    End Function
#End Region

#Region "cMasses"
    Public Function NumberMassPatterns() As Integer Implements cMasses.NumberMassPatterns
        Return m_MassPatterns.Count
    End Function

    Public Function AddNewMassPattern(PatternName As String, ByRef OutMassPatternIndex As Integer) As Integer Implements cMasses.AddNewMassPattern
        If m_MassPatterns.Contains(PatternName) Then Return Result(False)
        m_MassPatterns.Add(PatternName)
        OutMassPatternIndex = m_MassPatterns.Count
        Return eReturnCode.NoError
    End Function

    Public Function DeleteMassPattern(PatternName As String) As Integer Implements cMasses.DeleteMassPattern
        Return Result(m_MassPatterns.Remove(PatternName))
    End Function

    ''' <summary>
    ''' Only checks that the pattern and node exist: the mass values, tributary area, add-or-replace
    ''' option and mass type are dropped, so no mass is kept on the node, unlike Perform3D, which
    ''' assigns it.
    ''' </summary>
    Public Function AddMasstoNode(NodeNumber As Integer, PatternName As String, ByRef MassValues() As Double, TributaryArea As Double, AddorReplace As eMassOption, MassType As eMassType) As Integer Implements cMasses.AddMasstoNode
        Return Result(m_MassPatterns.Contains(PatternName) AndAlso FindNode(NodeNumber) IsNot Nothing)
    End Function
#End Region

#Region "cGroups"
    Private Function FindGroup(groupName As String) As Group
        Return m_Groups.Find(Function(g) g.Name = groupName)
    End Function

    Private Function AddElements(group As Group, count As Integer, increment As Integer, nodes() As Integer) As Integer
        For i = 0 To count - 1
            m_LastElement += 1
            Dim shift = i * increment
            m_Elements.Add(New Element With {.Number = m_LastElement, .Group = group, .Nodes = nodes.Select(Function(n) n + shift).ToArray()})
        Next
        Return m_LastElement - count + 1
    End Function

    Public Function NumberGroups() As Integer Implements cGroups.NumberGroups
        Return m_Groups.Count
    End Function

    ''' <summary>
    ''' BetaKFactor and NLGeomType are accepted but not stored, so no later call can read them back,
    ''' unlike Perform3D, which keeps them on the group.
    ''' </summary>
    Public Function AddNewElementGroup(Groupname As String, BetaKFactor As Double, GroupType As eElementType, NLGeomType As eNLGeomType, ByRef OutElementGroupIndex As Integer, Optional GageType As eGageType = eGageType.None) As Integer Implements cGroups.AddNewElementGroup
        If FindGroup(Groupname) IsNot Nothing Then Return Result(False)
        m_Groups.Add(New Group With {.Name = Groupname, .Type = GroupType, .Gage = GageType})
        OutElementGroupIndex = m_Groups.Count
        Return eReturnCode.NoError
    End Function

    Public Function AddGroupElement(ByRef Nodes() As Integer, ElementGroupName As String, GroupNodes As eElementGroupNodes) As Integer Implements cGroups.AddElement
        Dim g = FindGroup(ElementGroupName)
        If g IsNot Nothing Then AddElements(g, 1, 0, Nodes.Take(GroupNodes).ToArray())
        Return Result(g IsNot Nothing)
    End Function

    Public Function RenameElementGroup(CurrentGroupName As String, NewGroupName As String) As Integer Implements cGroups.RenameElementGroup
        Dim g = FindGroup(CurrentGroupName)
        If g IsNot Nothing Then g.Name = NewGroupName
        Return Result(g IsNot Nothing)
    End Function

    ''' <summary>
    ''' Only checks that the group exists; the nonlinearity setting is discarded, unlike Perform3D,
    ''' which applies it.
    ''' </summary>
    Public Function SetGroupGeometricNonlinearity(GroupName As String, NLGeomType As eNLGeomType) As Integer Implements cGroups.SetGroupGeometricNonlinearity
        Return Result(FindGroup(GroupName) IsNot Nothing)
    End Function

    ''' <summary>
    ''' Only checks that the group exists; the Beta-K factor is discarded, unlike Perform3D, which
    ''' applies it.
    ''' </summary>
    Public Function SetGroupBetaK(GroupName As String, BetaKFactor As Double) As Integer Implements cGroups.SetGroupBetaK
        Return Result(FindGroup(GroupName) IsNot Nothing)
    End Function

    Public Function DeleteElementGroup(Groupname As String) As Integer Implements cGroups.DeleteElementGroup
        Dim g = FindGroup(Groupname)
        m_Elements.RemoveAll(Function(e) e.Group Is g)
        Return Result(m_Groups.Remove(g))
    End Function

    Public Function GetAllGroupElements(GroupName As String, ByRef ElementNumbers() As Integer) As Integer Implements cGroups.GetAllGroupElements
        Dim g = FindGroup(GroupName)
        ElementNumbers = m_Elements.Where(Function(e) e.Group Is g).Select(Function(e) e.Number).ToArray()
        Return Result(g IsNot Nothing)
    End Function

    Public Function DeleteGroupElement(GroupName As String, ElementNumber As Integer) As Integer Implements cGroups.DeleteElement
        Return Result(m_Elements.RemoveAll(Function(e) e.Number = ElementNumber AndAlso e.Group.Name = GroupName) > 0)
    End Function
#End Region

#Region "cElements"
    Public Function NumberElements() As Integer Implements cElements.NumberElements
        Return m_Elements.Count
    End Function

    Public Function GetElementNumbers(ByRef NumberItems As Integer, ByRef ElementNumbers() As Integer) As Integer Implements cElements.GetElementNumbers
        ElementNumbers = m_Elements.Select(Function(e) e.Number).ToArray()
        NumberItems = ElementNumbers.Length
        Return eReturnCode.NoError
    End Function

    Public Function GetElements(ByRef NumberItems As Integer, ByRef ElementNames() As String) As Integer Implements cElements.GetElements
        ElementNames = m_Elements.Select(Function(e) CStr(e.Number)).ToArray()
        NumberItems = ElementNames.Length
        Return eReturnCode.NoError
    End Function

    ''' <summary>Adds NumberElementAdd elements to the group with the given index (from 1), each on the
    ''' node sequence shifted by NodeSequenceIncrement from the one before.</summary>
    Public Function AddElement(NumberElementAdd As Integer, ElementType As eElementType, ElementGroup As Integer, NodeSequenceIncrement As Integer, ByRef NodeSequence() As Integer, ByRef OutElementIndex As Integer) As Integer Implements cElements.AddElement
        If ElementGroup < 1 OrElse ElementGroup > m_Groups.Count Then Return Result(False)
        OutElementIndex = AddElements(m_Groups(ElementGroup - 1), NumberElementAdd, NodeSequenceIncrement, NodeSequence)
        Return eReturnCode.NoError
    End Function

    Public Function DeleteElement(ElementNumber As Integer) As Integer Implements cElements.DeleteElement
        Return Result(m_Elements.RemoveAll(Function(e) e.Number = ElementNumber) > 0)
    End Function

    ''' <summary>The element whose PropertySet, ComponentGroupType and ComponentType are read and set.</summary>
    Public Property CurrentElementNumber As Integer Implements cElements.CurrentElementNumber

    Private Function CurrentElement() As Element
        Dim e = m_Elements.Find(Function(x) x.Number = CurrentElementNumber)
        If e Is Nothing Then Throw New InvalidOperationException("No element has the current element number " & CurrentElementNumber & ".")
        Return e
    End Function

    Public Property PropertySet As Integer Implements cElements.PropertySet
        Get
            Return CurrentElement().PropertySet
        End Get
        Set(value As Integer)
            CurrentElement().PropertySet = value
        End Set
    End Property

    Public Property ComponentGroupType As eElementComponentGroupType Implements cElements.ComponentGroupType
        Get
            Return CurrentElement().ComponentGroupType
        End Get
        Set(value As eElementComponentGroupType)
            CurrentElement().ComponentGroupType = value
        End Set
    End Property

    Public Property ComponentType As Integer Implements cElements.ComponentType
        Get
            Return CurrentElement().ComponentType
        End Get
        Set(value As Integer)
            CurrentElement().ComponentType = value
        End Set
    End Property

    ''' <summary>
    ''' Only checks that the element exists; the orientation and twist angle are discarded, unlike
    ''' Perform3D, which changes the element.
    ''' </summary>
    Public Function ModifyElementOrientationAndTwistAngle(ElementNumber As Integer, Orientation As eOrientation, Angle As Double) As Integer Implements cElements.ModifyElementOrientationAndTwistAngle
        Return Result(m_Elements.Exists(Function(e) e.Number = ElementNumber))
    End Function

    ''' <summary>A per-type element data object: it lists the elements in groups of its types (for a
    ''' deformation gage, of its gage type) that hold a property, i.e. whose ComponentGroupType is set.</summary>
    Private Class ElementData
        Inherits RealProxy

        Private ReadOnly m_Model As Model, m_Gage As eGageType, m_Types As eElementType()

        Public Shared Function Create(Of T)(model As Model, gage As eGageType, ParamArray types As eElementType()) As T
            Return DirectCast(New ElementData(GetType(T), model, gage, types).GetTransparentProxy(), T)
        End Function

        Private Sub New(api As Type, model As Model, gage As eGageType, types As eElementType())
            MyBase.New(api)
            m_Model = model : m_Gage = gage : m_Types = types
        End Sub

        ''' <summary>NumberProperties gives the number of rows; PropertyParameters gives per row the group
        ''' name, the element number, the property type (the component group type's name and the
        ''' component type's number, e.g. "Compound 2") and the property (the property set's number).</summary>
        Public Overrides Function Invoke(msg As IMessage) As IMessage
            Dim c = DirectCast(msg, IMethodCallMessage), args = c.Args
            Dim rows = m_Model.m_Elements.Where(Function(e) e.ComponentGroupType <> 0 AndAlso m_Types.Contains(e.Group.Type) AndAlso e.Group.Gage = m_Gage).ToArray()
            If c.MethodName = "NumberProperties" Then Return New ReturnMessage(rows.Length, args, args.Length, c.LogicalCallContext, c)
            args(0) = rows.Length
            args(1) = rows.Select(Function(e) e.Group.Name).ToArray()
            args(2) = rows.Select(Function(e) CStr(e.Number)).ToArray()
            args(3) = rows.Select(Function(e) e.ComponentGroupType.ToString() & " " & e.ComponentType).ToArray()
            args(4) = rows.Select(Function(e) CStr(e.PropertySet)).ToArray()
            Return New ReturnMessage(0, args, args.Length, c.LogicalCallContext, c)
        End Function
    End Class

    Public ReadOnly Property SimpleBarElement As cElementDataSimpleBarX = ElementData.Create(Of cElementDataSimpleBarX)(Me, eGageType.None, eElementType.SimpleBar) Implements cElements.SimpleBarElement
    Public ReadOnly Property FrameElement As cElementDataBeamColumnBraceOtherFrameX = ElementData.Create(Of cElementDataBeamColumnBraceOtherFrameX)(Me, eGageType.None, eElementType.Beam, eElementType.Column, eElementType.BraceOtherFrame) Implements cElements.FrameElement
    Public ReadOnly Property PanelZoneElement As cElementDataPanelZoneX = ElementData.Create(Of cElementDataPanelZoneX)(Me, eGageType.None, eElementType.PanelZone) Implements cElements.PanelZoneElement
    Public ReadOnly Property ShearWallElement As cElementDataShearWallX = ElementData.Create(Of cElementDataShearWallX)(Me, eGageType.None, eElementType.ShearWall) Implements cElements.ShearWallElement
    Public ReadOnly Property GeneralWallElement As cElementDataGeneralWallX = ElementData.Create(Of cElementDataGeneralWallX)(Me, eGageType.None, eElementType.GeneralWall) Implements cElements.GeneralWallElement
    Public ReadOnly Property SlabOrShellElement As cElementDataSlabOrShellWallX = ElementData.Create(Of cElementDataSlabOrShellWallX)(Me, eGageType.None, eElementType.SlabOrShell) Implements cElements.SlabOrShellElement
    Public ReadOnly Property InfillPanelElement As cElementDataInfillPanelX = ElementData.Create(Of cElementDataInfillPanelX)(Me, eGageType.None, eElementType.InfillPanel) Implements cElements.InfillPanelElement
    Public ReadOnly Property SeismicIsolatorElement As cElementDataSeismicIsolatorX = ElementData.Create(Of cElementDataSeismicIsolatorX)(Me, eGageType.None, eElementType.SeismicIsolator) Implements cElements.SeismicIsolatorElement
    Public ReadOnly Property BucklingRestrainedBraceElement As cElementDataBucklingRestrainedBraceX = ElementData.Create(Of cElementDataBucklingRestrainedBraceX)(Me, eGageType.None, eElementType.BucklingRestrainedBrace) Implements cElements.BucklingRestrainedBraceElement
    Public ReadOnly Property FluidDamperElement As cElementDataFluidDamperX = ElementData.Create(Of cElementDataFluidDamperX)(Me, eGageType.None, eElementType.FluidDamper) Implements cElements.FluidDamperElement
    Public ReadOnly Property SupportSpringElement As cElementDataSupportSpringX = ElementData.Create(Of cElementDataSupportSpringX)(Me, eGageType.None, eElementType.SupportSpring) Implements cElements.SupportSpringElement
    Public ReadOnly Property DeformationGageBarElement As cDeformationGageDataBarTypeAxialStrainX = ElementData.Create(Of cDeformationGageDataBarTypeAxialStrainX)(Me, eGageType.BarTypeAxialStrain, eElementType.DeformationGage) Implements cElements.DeformationGageBarElement
    Public ReadOnly Property DeformationGageBeamElement As cDeformationGageDataBeamTypeRotationX = ElementData.Create(Of cDeformationGageDataBeamTypeRotationX)(Me, eGageType.BeamTypeRotation, eElementType.DeformationGage) Implements cElements.DeformationGageBeamElement
    Public ReadOnly Property DeformationGageWallElement As cDeformationGageDataWallTypeRotationorShearX = ElementData.Create(Of cDeformationGageDataWallTypeRotationorShearX)(Me, eGageType.WallTypeRotationOrShear, eElementType.DeformationGage) Implements cElements.DeformationGageWallElement
#End Region
End Class
