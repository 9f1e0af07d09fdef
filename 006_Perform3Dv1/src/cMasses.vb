Option Strict Off
Imports System.Runtime.InteropServices

''' <summary>Interface for the Mass object </summary>
<ComVisible(True)>
<Guid("348A5D9D-8A15-41DC-A4C3-21D973B4A7FB")>
Public Interface cMasses

    ''' <summary>Adds a mass into the model  </summary>
    ''' <param name="NumberNodes">The number of nodes (length of the arrays)</param>
    ''' <param name="NodeNumbers">The nodal numbers</param>
    ''' <param name="Direction">Vector direction (0.0 to 1.0 with the sum of all directions squared being 1.0). </param>
    ''' <param name="Type">Mass or Weight</param>
    ''' <param name="Amount">The mass or weight</param>
    ''' <param name="Option">Add or replace</param>
    ''' <returns>Error code, 0 means success</returns>
    Function AddMass(ByVal NumberNodes As Integer, ByVal NodeNumbers() As Integer, ByVal Direction As Double(), ByVal Type As eMassType, ByVal Amount As Double,
                     ByVal [Option] As eMassOption) As Integer

    ''' <summary>Deletes a mass from the model </summary>
    ''' <param name="NodeNumber">Node Number</param>
    ''' <param name="Direction">Mass direction (UX, UY, UZ) or (RX, RY, RZ)</param>
    ''' <returns>Return code 0 if no error</returns>
    Function DeleteMass(ByVal NodeNumber As Integer, ByVal Direction As eMassDirection) As Integer

    ''' <summary>Returns the total number of nodes in the model that have applied mass</summary>
    Function NumberMasses() As Integer

    ''' <summary>Retrieves information about the mass at a node  </summary>
    ''' <param name="NodeNumber">Node number to query.</param>
    ''' <param name="ux">Translational mass in the X direction (returned)</param>
    ''' <param name="uY">Translational mass in the Y direction (returned)</param>
    ''' <param name="uZ">Translational mass in the Z direction (returned)</param>
    ''' <param name="rx">Rotational mass in the X axis (returned)</param>
    ''' <param name="ry">Rotational mass in the Y axis (returned)</param>
    ''' <param name="rz">Rotational mass in the Z axis (returned)</param>
    ''' <returns>Return code 0 if no error</returns>
    Function GetMasses(ByVal NodeNumber As Integer, ByRef ux As Double, ByRef uY As Double, ByRef uZ As Double, ByRef rx As Double, ByRef ry As Double, ByRef rz As Double) As Integer


End Interface
