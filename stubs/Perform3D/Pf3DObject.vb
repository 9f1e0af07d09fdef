' Stand-in for the Perform3D program's API object (cOAPI), kept in memory by the stand-in program.
Imports Perform3Dv1

Public Class Pf3DObject
    Implements cOAPI

    Public Const ProgID As String = "ZENLELIX.Perform3D.API.Pf3DObject"
    ''' <summary>Name of the running object: "!" (the item moniker's delimiter), ProgID, process id.</summary>
    Public Shared ReadOnly RunningName As String = "!" & ProgID & ":" & Process.GetCurrentProcess().Id
    ''' <summary>Set by ApplicationExit.</summary>
    Public ReadOnly Exited As New Threading.ManualResetEvent(False)
    Private ReadOnly m_Model As New Model()

    Public Function ApplicationStart() As Integer Implements cOAPI.ApplicationStart
        ' Starts nothing; it only returns NoError.
        Return eReturnCode.NoError
    End Function

    Public Function ApplicationExit() As Integer Implements cOAPI.ApplicationExit
        UnsetAsActiveObject()
        AppDomain.CurrentDomain.SetData(RunningName, Nothing)
        Exited.Set()
        Return eReturnCode.NoError
    End Function

    Public ReadOnly Property StructureModel As cStructureModel Implements cOAPI.StructureModel
        Get
            Return m_Model
        End Get
    End Property

    ''' <summary>The version of the API that this program implements.</summary>
    Public Function GetOAPIVersionNumber() As Double Implements cOAPI.GetOAPIVersionNumber
        Return 1.0
    End Function

    Public Function SetAsActiveObject() As Integer Implements cOAPI.SetAsActiveObject
        ' Keeps this object in AppDomain data under ProgID, visible only inside this process,
        ' where the program's own API registers it in the system's running object table.
        AppDomain.CurrentDomain.SetData(ProgID, Me)
        Return eReturnCode.NoError
    End Function

    Public Function UnsetAsActiveObject() As Integer Implements cOAPI.UnsetAsActiveObject
        If AppDomain.CurrentDomain.GetData(ProgID) Is Me Then AppDomain.CurrentDomain.SetData(ProgID, Nothing)
        Return eReturnCode.NoError
    End Function

    Public Function GetRecentStructureFolders(ByRef NumberItems As Integer, ByRef StructureFolders() As String) As Integer Implements cOAPI.GetRecentStructureFolders
        StructureFolders = m_Model.RecentFolders.ToArray()
        NumberItems = StructureFolders.Length
        Return eReturnCode.NoError
    End Function

    Public Function GetRecentStructureNames(ByRef NumberItems As Integer, ByRef structureNames() As String) As Integer Implements cOAPI.GetRecentStructureNames
        structureNames = m_Model.RecentNames.ToArray()
        NumberItems = structureNames.Length
        Return eReturnCode.NoError
    End Function

    Public Function GetCurrentInformation() As String Implements cOAPI.GetCurrentInformation
        Return m_Model.Name
    End Function
End Class
