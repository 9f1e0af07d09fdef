''' <summary>
''' Gives access to one structure model. StartNewModel, OpenExistingModel, GetProgramInfo and
''' GetVersion forward straight to the inner object. StartNewModel sends inch, kip and 386.4 when
''' those arguments are omitted. Each sub-area, from nodes through results, is a read-only property.
''' It builds its wrapper on first read from SafeProp over the matching inner property and this
''' wrapper's OAPIVersionNumberGUI, stores it in its m_ field and returns that same instance
''' afterwards. Nothing clears these fields, including StartNewModel or OpenExistingModel, so each
''' wrapper stays bound to the inner object fetched at its first read.
''' </summary>
Friend Class wStructureModel
    Inherits cWrapper(Of cStructureModel)
    Implements cStructureModel

    Friend Sub New(ByVal objInner As Object, ByVal version As Double)
        MyBase.New(objInner, version)
    End Sub
    Function StartNewModel(ModelName As String, ModelDescription As String, Optional LengthUnit As eLengthUnit = eLengthUnit.inch, Optional ForceUnit As eForceUnit = eForceUnit.kip, Optional GravityAcc As Double = 386.4) As Integer Implements cStructureModel.StartNewModel
        Return ObjInner.StartNewModel(ModelName, ModelDescription, LengthUnit, ForceUnit, GravityAcc)
    End Function
    Function OpenExistingModel(ModelName As String, ModelFolder As String) As Integer Implements cStructureModel.OpenExistingModel
        Return ObjInner.OpenExistingModel(ModelName, ModelFolder)
    End Function
    Private m_Nodes As cNodes
    Public ReadOnly Property Nodes As cNodes Implements cStructureModel.Nodes
        Get
            If m_Nodes Is Nothing Then
                m_Nodes = New wNodes(SafeProp(Of cNodes)(Function(t) t.Nodes), Me.OAPIVersionNumberGUI)
            End If
            Return m_Nodes
        End Get
    End Property
    Private m_Constraints As cConstraints
    Public ReadOnly Property Constraints As cConstraints Implements cStructureModel.Constraints
        Get
            If m_Constraints Is Nothing Then
                m_Constraints = New wConstraints(SafeProp(Of cConstraints)(Function(t) t.Constraints), Me.OAPIVersionNumberGUI)
            End If
            Return m_Constraints
        End Get
    End Property
    Private m_Masses As cMasses
    Public ReadOnly Property Masses As cMasses Implements cStructureModel.Masses
        Get
            If m_Masses Is Nothing Then
                m_Masses = New wMasses(SafeProp(Of cMasses)(Function(t) t.Masses), Me.OAPIVersionNumberGUI)
            End If
            Return m_Masses
        End Get
    End Property
    Private m_Groups As cGroups
    Public ReadOnly Property Groups As cGroups Implements cStructureModel.Groups
        Get
            If m_Groups Is Nothing Then
                m_Groups = New wGroups(SafeProp(Of cGroups)(Function(t) t.Groups), Me.OAPIVersionNumberGUI)
            End If
            Return m_Groups
        End Get
    End Property
    Private m_Elements As cElements

    Public ReadOnly Property Elements As cElements Implements cStructureModel.Elements
        Get
            If m_Elements Is Nothing Then
                m_Elements = New wElements(SafeProp(Of cElements)(Function(t) t.Elements), Me.OAPIVersionNumberGUI)
            End If
            Return m_Elements
        End Get
    End Property
    Private m_InelasticComponents As cInelasticComponents

    Public ReadOnly Property InelasticComponents As cInelasticComponents Implements cStructureModel.InelasticComponents
        Get
            If m_InelasticComponents Is Nothing Then
                m_InelasticComponents = New wInelasticComponents(SafeProp(Of cInelasticComponents)(Function(t) t.InelasticComponents), Me.OAPIVersionNumberGUI)
            End If
            Return m_InelasticComponents
        End Get
    End Property

    Private m_ElasticComponents As cElasticComponents
    Public ReadOnly Property ElasticComponents As cElasticComponents Implements cStructureModel.ElasticComponents
        Get
            If m_ElasticComponents Is Nothing Then
                m_ElasticComponents = New wElasticComponents(SafeProp(Of cElasticComponents)(Function(t) t.ElasticComponents), Me.OAPIVersionNumberGUI)
            End If
            Return m_ElasticComponents
        End Get
    End Property
    Private m_CrossSections As cCrossSections
    Public ReadOnly Property CrossSections As cCrossSections Implements cStructureModel.CrossSections
        Get
            If m_CrossSections Is Nothing Then
                m_CrossSections = New wCrossSections(SafeProp(Of cCrossSections)(Function(t) t.CrossSections), Me.OAPIVersionNumberGUI)
            End If
            Return m_CrossSections
        End Get
    End Property
    Private m_Materials As cMaterials
    Public ReadOnly Property Materials As cMaterials Implements cStructureModel.Materials
        Get
            If m_Materials Is Nothing Then
                m_Materials = New wMaterials(SafeProp(Of cMaterials)(Function(t) t.Materials), Me.OAPIVersionNumberGUI)
            End If
            Return m_Materials
        End Get
    End Property
    Private m_StrengthSections As cStrengthSections
    Public ReadOnly Property StrengthSections As cStrengthSections Implements cStructureModel.StrengthSections
        Get
            If m_StrengthSections Is Nothing Then
                m_StrengthSections = New wStrengthSections(SafeProp(Of cStrengthSections)(Function(t) t.StrengthSections), Me.OAPIVersionNumberGUI)
            End If
            Return m_StrengthSections
        End Get
    End Property
    Private m_CompoundComponents As cCompoundComponents
    Public ReadOnly Property CompoundComponents As cCompoundComponents Implements cStructureModel.CompoundComponents
        Get
            If m_CompoundComponents Is Nothing Then
                m_CompoundComponents = New wCompoundComponents(SafeProp(Of cCompoundComponents)(Function(t) t.CompoundComponents), Me.OAPIVersionNumberGUI)
            End If
            Return m_CompoundComponents
        End Get
    End Property
    Private m_Results As cAnalysisResults

    Public ReadOnly Property Results As cAnalysisResults Implements cStructureModel.Results
        Get
            If m_Results Is Nothing Then
                m_Results = New wAnalysisResults(SafeProp(Of cAnalysisResults)(Function(t) t.Results), Me.OAPIVersionNumberGUI)
            End If
            Return m_Results
        End Get
    End Property
    Public Function GetProgramInfo(ByRef ProgramName As String, ByRef ProgramVersion As String, ByRef ProgramLevel As String) As Integer Implements cStructureModel.GetProgramInfo
        Return ObjInner.GetProgramInfo(ProgramName, ProgramVersion, ProgramLevel)
    End Function
    Function GetVersion(ByRef Version As String, ByRef VersionNumber As Double) As Integer Implements cStructureModel.GetVersion
        Return ObjInner.GetVersion(Version, VersionNumber)
    End Function

End Class
