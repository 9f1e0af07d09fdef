Option Strict Off
Imports System.Runtime.InteropServices

''' <summary>Interface for Groups</summary>
<ComVisible(True)>
<Guid("49E1A8B6-8AF8-4391-904A-DCBA1744A8BA")>
Public Interface cGroups

    ''' <summary> This subroutine returns the number of groups. </summary>
    ''' <returns>The number of groups defined in the model</returns>
    Function NumberGroups() As Integer

    ''' <summary>This function returns the group name and number of nodes within all current system defined groups. This does not create a new group </summary>
    ''' <param name="NumberItems">The Length of the returned arrays</param>
    ''' <param name="GroupNames">An array of returned names</param>
    ''' <param name="NumberGroupNodes">If requested, the array of the number of nodes in each requested group</param>
    ''' <returns>Integer Returned error code, 0 implies no error</returns>
    Function GetSystemGroups(ByRef NumberItems As Integer, ByRef GroupNames() As String, Optional ByRef NumberGroupNodes() As Integer = Nothing) As Integer

    ''' <summary> This function returns the group name, group category, and number of nodes and elements within all current groups. This does not create a new group </summary>
    ''' <param name="NumberItems">The length of the returned arrays</param>
    ''' <param name="GroupNames">An array of returned names</param>
    ''' <param name="NodeGroupCategory">An array of enumerated group categories denoting the major group classification</param>
    ''' <param name="SubGroupCategories">An array containing the group sub-category string name. The actual category depends on the category. </param>
    ''' <param name="NumberGroupNodes">If requested, the array of the number of nodes in each requested group</param>
    ''' <param name="NumberGroupElements">If requested, the array of the number of elements in each requested group</param>
    ''' <returns>Integer Returned error code, 0 implies no error</returns>
    Function GetGroupInfo(ByRef NumberItems As Integer, ByRef GroupNames() As String, ByRef NodeGroupCategory() As eGroupCategory, ByRef SubGroupCategories() As String, Optional ByRef NumberGroupNodes() As Integer = Nothing,
                          Optional ByRef NumberGroupElements() As Integer = Nothing) As Integer


    ''' <summary>This function returns the nodes in any group.  If the concept of "ALL" is mathematically true, no array is returned.   If a string name is specified through the variable GroupName, the program will try to locate a user-supplied group node list whose NodeListName 
    ''' matches the supplied text. </summary>
    ''' <param name="GroupName">The group name in question.</param>
    ''' <param name="ListType">Enumerated integer containing the group name (Use "eGroupCategory" as defined below. Typically eGroupCategory.UnassignedNodeGroup or eGroupCategory.DefinedNodeGroup.</param>
    ''' <param name="NumberNodes">The number of returned nodes.</param>
    ''' <param name="NodeNumbers">An array containing the node numbers </param>
    ''' <param name="NodeNames">If requested, an array containing the node names</param>
    ''' <returns>Integer Returned error code, 0 implies no error</returns>
    Function GetNodesInGroup(ByVal GroupName As String, ByVal ListType As eGroupCategory, ByRef NumberNodes As Integer, ByRef NodeNumbers() As Integer, Optional ByRef NodeNames() As String = Nothing) As Integer

End Interface
