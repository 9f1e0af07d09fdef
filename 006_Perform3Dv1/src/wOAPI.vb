''' <summary>
''' Top-level wrapper that forwards application calls, such as start, exit, version queries,
''' active-object registration and recent structures, to the inner object. It also hands out the
''' structure model. The constructor calls AddResolveEventHandler, which uses a module flag to
''' register an AssemblyResolve handler only once. StructureModel is built on first read from
''' SafeProp over the inner StructureModel property, then cached in m_StructureModel. Later reads
''' therefore return the same wStructureModel and, through it, the same cached sub-area wrappers.
''' </summary>
Friend Class wOAPI
    Inherits cWrapper(Of cOAPI)
    Implements cOAPI

    Friend Sub New(ByVal objInner As Object, ByVal version As Double)
        MyBase.New(objInner, version)
        AddResolveEventHandler()
    End Sub
    Public Function ApplicationExit() As Integer Implements cOAPI.ApplicationExit
        Return ObjInner.ApplicationExit
    End Function
    Private m_StructureModel As wStructureModel
    Public ReadOnly Property StructureModel As cStructureModel Implements cOAPI.StructureModel
        Get
            If m_StructureModel Is Nothing Then
                m_StructureModel = New wStructureModel(SafeProp(Of cStructureModel)(Function(t) t.StructureModel), Me.OAPIVersionNumberGUI)
            End If
            Return m_StructureModel
        End Get
    End Property
    Function GetOAPIVersionNumber() As Double Implements cOAPI.GetOAPIVersionNumber
        Return ObjInner.GetOAPIVersionNumber
    End Function
    Function SetAsActiveObject() As Integer Implements cOAPI.SetAsActiveObject
        Return ObjInner.SetAsActiveObject
    End Function
    Function UnsetAsActiveObject() As Integer Implements cOAPI.UnsetAsActiveObject
        Return ObjInner.UnsetAsActiveObject
    End Function
    Function ApplicationStart() As Integer Implements cOAPI.ApplicationStart
        Return ObjInner.ApplicationStart
    End Function
    Function GetCurrentInformation() As String Implements cOAPI.GetCurrentInformation
        Return ObjInner.GetCurrentInformation
    End Function
    Public Function GetRecentStructureFolders(ByRef NumberItems As Integer, ByRef folders() As String) As Integer Implements cOAPI.GetRecentStructureFolders
        Return ObjInner.GetRecentStructureFolders(NumberItems, folders)
    End Function
    Public Function GetRecentStructureNames(ByRef NumberItems As Integer, ByRef structureNames() As String) As Integer Implements cOAPI.GetRecentStructureNames
        Return ObjInner.GetRecentStructureNames(NumberItems, structureNames)
    End Function

End Class
