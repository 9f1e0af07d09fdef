Option Strict Off
Imports System.Runtime.InteropServices

''' <summary>Interface for the node object</summary>
<Guid("4965AC5A-EF08-415B-A0D2-526DBA5AC16D")>
Public Interface cNodes

    ''' <summary> Returns the number of nodes in the model</summary>
    <DispId(1)>
    Function NumberNodes() As Integer


    ''' <summary> Returns a list of node numbers in the model. The node numbers are unique identifiers. </summary>
    ''' <param name="NumberItems">The number of elements returned</param>
    ''' <param name="NodeNumbers">A list of the node numbers</param>
    <DispId(2)>
    Function GetNodeNumbers(ByRef NumberItems As Integer, ByRef NodeNumbers() As Integer) As Integer

    ''' <summary> Returns the specified nodes information. The vector returned is the same length 
    ''' as the number of requests nodes in the array RequestedNodes</summary>
    ''' <param name="NumberItems">The number of nodes in the requested node array (returned)</param>
    ''' <param name="NodeNames">The names of the nodes (returned)</param>
    ''' <param name="NodeXCoordinates">The X coordinates of the nodes (returned)</param>
    ''' <param name="NodeYCoordinates">The Y coordinates of the nodes (returned)</param>
    ''' <param name="NodeZCoordinates">The Z coordinates of the nodes (returned)</param>
    <DispId(3)>
    Function GetNodes(ByRef NumberItems As Integer, ByRef NodeNames() As String, ByRef NodeXCoordinates() As Double, ByRef NodeYCoordinates() As Double, ByRef NodeZCoordinates() As Double) As Integer

    ''' <summary> This subroutine alters a node location  </summary>
    ''' <param name="NodeXCoordinate">X coordinate of the node (returned)</param>
    ''' <param name="NodeYCoordinate">Y coordinate of the node (returned)</param>
    ''' <param name="NodeZCoordinate">Z coordinate of the node (returned)</param>
    ''' <param name="OutNodeIndex">The new Node number index (returned)</param>
    <DispId(4)>
    Function AddNode(ByVal NodeXCoordinate As Double, ByVal NodeYCoordinate As Double, ByVal NodeZCoordinate As Double, ByRef OutNodeIndex As Integer) As Integer

    ''' <summary> This subroutine deletes a node </summary>
    ''' <param name="NodeNumber">Number of node to be deleted</param>
    ''' <returns>integer</returns>
    <DispId(5)>
    Function DeleteNode(ByVal NodeNumber As Integer) As Integer

    ''' <summary>Returns the the restraints at the node</summary>
    ''' <param name="NodeNumber">Node being interrogated</param>
    ''' <param name="Restraints">True if constrained translation/rotation, False if free to move in the X-, Y-, Z-, XZ-, YZ-, XY plane (returned)</param>
    <DispId(6)>
    Function GetNodeRestraints(ByVal NodeNumber As Integer, ByRef Restraints() As Boolean) As Integer

    ''' <summary>Inputs the node restraints and converts to global coordinate directions</summary>
    ''' <param name="NodeNumber">Node number in question </param>
    ''' <param name="Restraints">True if restrained translation/rotation, False if not restrained in the X, Y, Z, XZ, YZ, XY plane </param>
    <DispId(7)>
    Function SetNodeRestraints(ByVal NodeNumber As Integer, ByRef Restraints() As Boolean) As Integer

End Interface
