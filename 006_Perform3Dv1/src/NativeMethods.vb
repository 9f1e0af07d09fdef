' Finds a program instance that is already running, by name, in one of two ways: through the COM
' active-object table by ProgID, or through the running object table by an item moniker built from
' "!" and the name. On platforms other than Windows NT, both lookups read AppDomain data instead.
' The private external declarations at the bottom bind to ole32 and oleaut32. The three with
' PreserveSig False raise failing HRESULTs as exceptions, while the two returning Integer give
' status codes that GetObjectFromROT checks.
Imports System.Runtime.InteropServices
Imports System.Runtime.InteropServices.ComTypes
Imports System.Security
Namespace Global.NativeMethodsCore
Class NativeMethods
    Friend Const OLEAUT32 As String = "oleaut32.dll"
    Friend Const OLE32 As String = "ole32.dll"

    <SecurityCritical()>
    Public Shared Function GetActiveObject(progID As String) As Object
        ' Off Windows there is no COM: the program registers its object in the AppDomain data instead.
        If Environment.OSVersion.Platform <> PlatformID.Win32NT Then Return AppDomain.CurrentDomain.GetData(progID)
        Dim rslt As Object = Nothing
        Dim clsid As Guid
        ' CLSIDFromProgIDEx is tried first. If it throws, the plain CLSIDFromProgID is tried with
        ' the same ProgID, and any exception from that second call goes up to the caller.
        Try
            CLSIDFromProgIDEx(progID, clsid)
        Catch ex As Exception
            CLSIDFromProgID(progID, clsid)
        End Try

        ' Overload resolution picks the private external GetActiveObject from the Guid and IntPtr
        ' arguments. A failing HRESULT is raised as an exception, so rslt is returned only after a
        ' successful lookup.
        GetActiveObject(clsid, IntPtr.Zero, rslt)
        Return rslt
    End Function
    <SecurityCritical()>
    Public Shared Function GetObjectFromROT(progID As String) As Object
        ' Off Windows the running object is read from the AppDomain data under its item moniker's name.
        If Environment.OSVersion.Platform <> PlatformID.Win32NT Then Return AppDomain.CurrentDomain.GetData("!" & progID)
        Dim result As Object = Nothing
        Dim rot As IRunningObjectTable = Nothing
        ' Each step runs only when the previous call returns zero. Any other status skips the
        ' lookup, and Nothing is returned without an exception.
        If GetRunningObjectTable(0, rot) = 0 Then
            Dim moniker As IMoniker = Nothing
            If CreateItemMoniker("!", progID, moniker) = 0 Then
                rot.GetObject(moniker, result)
            End If
        End If
        Return result
    End Function

    <DllImport(OLE32, EntryPoint:="CLSIDFromProgIDEx", PreserveSig:=False)>
    <SuppressUnmanagedCodeSecurity()>
    <SecurityCritical()>
    Private Shared Sub CLSIDFromProgIDEx(<MarshalAs(UnmanagedType.LPWStr)> ByVal progId As String, <Out> ByRef clsid As Guid)
    End Sub

    <DllImport(OLE32, EntryPoint:="CLSIDFromProgID", PreserveSig:=False)>
    <SuppressUnmanagedCodeSecurity()>
    <SecurityCritical()>
    Private Shared Sub CLSIDFromProgID(<MarshalAs(UnmanagedType.LPWStr)> ByVal progId As String, <Out> ByRef clsid As Guid)
    End Sub

    <DllImport(OLEAUT32, EntryPoint:="GetActiveObject", PreserveSig:=False)>
    <SuppressUnmanagedCodeSecurity()>
    <SecurityCritical()>
    Private Shared Sub GetActiveObject(ByRef rclsid As Guid, ByVal reserved As IntPtr, <Out, MarshalAs(UnmanagedType.Interface)> ByRef ppunk As Object)
    End Sub

    <DllImport("ole32.dll")> Private Shared Function GetRunningObjectTable(ByVal reserved As UInteger, <Out> ByRef pprot As IRunningObjectTable) As Integer
    End Function

    <DllImport("ole32.dll")> Private Shared Function CreateItemMoniker(<MarshalAs(UnmanagedType.LPWStr)> ByVal lpszDelim As String, <MarshalAs(UnmanagedType.LPWStr)> ByVal lpszItem As String, <Out> ByRef ppmk As IMoniker) As Integer
    End Function

End Class
End Namespace
