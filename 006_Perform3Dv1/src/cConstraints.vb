Option Strict Off
Imports System.Runtime.InteropServices

''' <summary>Interface for constraints </summary>
<ComVisible(True)>
<Guid("CB541EDD-A7D6-4100-B9BF-2AEA7E1246A4")>
Public Interface cConstraints

    ''' <summary> Gets the number of possible constraint forms in the building</summary>
    ''' <param name="ConstraintType">Constraint Type requested (E_Constraint_Type)</param>
    ''' <returns>Number of constraints of the requested type in the model</returns>
    Function NumberConstraints(ByVal ConstraintType As eConstraintType) As Integer

    ''' <summary> Add a horizontal rigid floor constraint to the model </summary>
    ''' <param name="ElevationNodes">An array with the node indexes used in establishing the horizontal rigid floor(s)</param>
    ''' <param name="Master">An array with the nodal index of that node designated as the master node</param>
    ''' <returns>Return code 0 if no error</returns>
    Function AddHorizontalRigidFloor(ByVal ElevationNodes(,) As Integer, ByVal Master() As Integer) As Integer

    ''' <summary> Add a horizontal rigid floor constraint to the model </summary>
    ''' <param name="DirectionalNodes">An array with the directional node indexes, see definitions below.</param>
    ''' <returns>A integer error code; 0 means a success</returns>
    Function AddEccentricConnection(ByVal DirectionalNodes() As Integer) As Integer

    ''' <summary> Adds a full rigid link node restraint in the building </summary>
    ''' <param name="DirectionalNodes">An array with the directional node indexes, see below.</param>
    ''' <returns>A integer error code; 0 means a success</returns>
    Function AddFullRigidLink(ByVal DirectionalNodes() As Integer) As Integer

    ''' <summary>Adds a simple equal displacement constraint in the building</summary>
    ''' <param name="DirectionalNodes">An array with the directional node indexes, see below</param>
    ''' <returns>A integer error code; 0 means a success</returns>
    Function AddSimpleEqualDisplacementConstrain(ByVal DirectionalNodes() As Integer) As Integer

    ''' <summary>Retrieves the horizontal rigid diaphagm constraint data in the building</summary>
    ''' <param name="NumberItems">Vector of the number of levels (returned)</param>
    ''' <param name="ConstraintIndex">Index into the array of constraint indices (1-based) (returned)</param>
    ''' <param name="MasterNodeName">Master node name  (returned)</param>
    ''' <param name="MasterNodeIndex">Master node index (returned)</param>
    ''' <param name="NumberRestrainedNodes">Number of constained nodes per level (returned)</param>
    ''' <param name="RestrainedNodeNames">Names of the restrained nodes on each level (returned)</param>
    ''' <param name="RestrainedNodeIndexes">Index of the restrained nodes on each level (returned)</param>
    ''' <returns>Return code 0 if no error</returns>
    Function GetHorizontalRigidFloors(ByRef NumberItems As Integer, ByRef ConstraintIndex As Integer(), ByRef MasterNodeName As String(), ByRef MasterNodeIndex As Integer(), ByRef NumberRestrainedNodes As Integer(),
    ByRef RestrainedNodeNames As String(,), ByRef RestrainedNodeIndexes As Integer(,)) As Integer

    ''' <summary>Retrieves eccentric connect constraint data in the building</summary>
    ''' <param name="NumberItems">Number of eccentric constraints in the building (returned)</param>
    ''' <param name="ConstraintIndexes">Index into the array of constraint indices (returned)</param>
    ''' <param name="D1NS">Translation node index in 1 Direction for Near Side (returned)</param>
    ''' <param name="D2NS">Translation node index in 2 Direction for Near Side (returned)</param>
    ''' <param name="D3NS">Translation node index in 3 Direction for Near Side (returned)</param>
    ''' <param name="R1NS">Rotation node index in 1 Direction for Near Side (returned)</param>
    ''' <param name="R2NS">Rotation node index in 2 Direction for Near Side (returned)</param>
    ''' <param name="R3NS">Rotation node index in 3 Direction for Near Side (returned)</param>
    ''' <param name="D1FS">Translation node index in 1 Direction for Far Side (returned)</param>
    ''' <param name="D2FS">Translation node index in 2 Direction for Far Side (returned)</param>
    ''' <param name="D3FS">Translation node index in 3 Direction for Far Side (returned)</param>
    ''' <param name="R1FS">Rotation node index in 1 Direction for Far Side (returned)</param>
    ''' <param name="R2FS">Rotation node index in 2 Direction for Far Side (returned)</param>
    ''' <param name="R3FS">Rotation node index in 3 Direction for Far Side (returned)</param>
    ''' <returns>Return code 0 if no error</returns>
    Function GetEccentricConnections(ByRef NumberItems As Integer, ByRef ConstraintIndexes As Integer(), ByRef D1NS As Integer(), ByRef D2NS As Integer(), ByRef D3NS As Integer(), ByRef R1NS As Integer(), ByRef R2NS As Integer(), ByRef R3NS As Integer(),
    ByRef D1FS As Integer(), ByRef D2FS As Integer(), ByRef D3FS As Integer(), ByRef R1FS As Integer(), ByRef R2FS As Integer(), ByRef R3FS As Integer()) As Integer

    ''' <summary>Retrieves full rigid link constraint data in the building</summary>
    ''' <param name="NumberItems">Number of full rigid link constraints in the building (returned)</param>
    ''' <param name="ConstraintIndexes">Index into the array of constraint indices (returned)</param>
    ''' <param name="D1NS">Translation node index in 1 Direction for Near Side (returned)</param>
    ''' <param name="D2NS">Translation node index in 2 Direction for Near Side (returned)</param>
    ''' <param name="D3NS">Translation node index in 3 Direction for Near Side (returned)</param>
    ''' <param name="R1NS">Rotation node index in 1 Direction for Near Side (returned)</param>
    ''' <param name="R2NS">Rotation node index in 2 Direction for Near Side (returned)</param>
    ''' <param name="R3NS">Rotation node index in 3 Direction for Near Side (returned)</param>
    ''' <param name="D1FS">Translation node index in 1 Direction for Far Side (returned)</param>
    ''' <param name="D2FS">Translation node index in 2 Direction for Far Side (returned)</param>
    ''' <param name="D3FS">Translation node index in 3 Direction for Far Side (returned)</param>
    ''' <param name="R1FS">Rotation node index in 1 Direction for Far Side (returned)</param>
    ''' <param name="R2FS">Rotation node index in 2 Direction for Far Side (returned)</param>
    ''' <param name="R3FS">Rotation node index in 3 Direction for Far Side (returned)</param>
    ''' <returns>Return code 0 if no error</returns>
    Function GetFullRigidLinks(ByRef NumberItems As Integer, ByRef ConstraintIndexes As Integer(), ByRef D1NS As Integer(), ByRef D2NS As Integer(), ByRef D3NS As Integer(), ByRef R1NS As Integer(), ByRef R2NS As Integer(), ByRef R3NS As Integer(),
    ByRef D1FS As Integer(), ByRef D2FS As Integer(), ByRef D3FS As Integer(), ByRef R1FS As Integer(), ByRef R2FS As Integer(), ByRef R3FS As Integer()) As Integer

    ''' <summary>Retrieves simple equal displacement constraint data in the building</summary>
    ''' <param name="NumberItems">Number of simple equal displacement constraints in the building (returned)</param>
    ''' <param name="ConstraintIndexes">Index into the array of constraint indices (returned)</param>
    ''' <param name="D1NS">Translation node index in 1 Direction for Near Side (returned)</param>
    ''' <param name="D2NS">Translation node index in 2 Direction for Near Side (returned)</param>
    ''' <param name="D3NS">Translation node index in 3 Direction for Near Side (returned)</param>
    ''' <param name="D1FS">Translation node index in 1 Direction for Far Side (returned)</param>
    ''' <param name="D2FS">Translation node index in 2 Direction for Far Side (returned)</param>
    ''' <param name="D3FS">Translation node index in 3 Direction for Far Side (returns)</param>
    ''' <returns>Return code 0 if no error</returns>
    Function GetSimpleEqualDisplacements(ByRef NumberItems As Integer, ByRef ConstraintIndexes As Integer(), ByRef D1NS As Integer(), ByRef D2NS As Integer(), ByRef D3NS As Integer(), ByRef D1FS As Integer(), ByRef D2FS As Integer(), ByRef D3FS As Integer()) As Integer


End Interface
