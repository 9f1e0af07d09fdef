' Defines the application entry point: start and exit calls, active-object registration, version
' and recent-structure queries, and a read-only property leading to the structure model.
Imports System.Runtime.InteropServices

''' <summary>Interface for the application object</summary>
<Guid("9C3FE541-2BE0-4CE3-9B22-1CA5B0A52F30")>
Public Interface cOAPI

    <DispId(1)>
    Function ApplicationExit() As Integer

    <DispId(2)>
    Function ApplicationStart() As Integer

    ''' <summary>
    ''' Model editing goes through this property, whose cStructureModel exposes nodes, elements and
    ''' the other sub-interfaces.
    ''' </summary>
    <DispId(3)>
    ReadOnly Property StructureModel As cStructureModel

    <DispId(4)>
    Function GetOAPIVersionNumber() As Double

    <DispId(5)>
    Function SetAsActiveObject() As Integer

    <DispId(6)>
    Function UnsetAsActiveObject() As Integer

    <DispId(7)>
    Function GetRecentStructureFolders(ByRef NumberItems As Integer, ByRef StructureFolders() As String) As Integer

    <DispId(8)>
    Function GetRecentStructureNames(ByRef NumberItems As Integer, ByRef structureNames() As String) As Integer

    <DispId(9)>
    Function GetCurrentInformation() As String

End Interface
