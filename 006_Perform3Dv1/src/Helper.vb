Imports System.IO
Imports System.Runtime.InteropServices
Imports NativeMethodsCore

''' <summary>
''' The fixed Guid is the CLSID that COM clients register and create; changing it breaks existing
''' registrations. ClassInterfaceType.None exposes only cHelper to clients.
''' </summary>
<Guid("A6D5D13C-9B1A-4B1D-AF88-997C9F4C8B76")>
<ClassInterface(ClassInterfaceType.None)>
<ComVisible(True)>
Public Class Helper
    Implements cHelper


    Public Sub New()
        'Add the Resolve Event Handler.  
        'The Helper in the API is the first thing that will be loaded.
        AddResolveEventHandler()
    End Sub

    ''' <summary>
    ''' -1 means "not computed yet" and 0 means "file version could not be read". Both values are
    ''' cached, so a failed read is never retried.
    ''' </summary>
    Private Shared m_OAPIVersionNumber As Double = -1

    ''' <summary>
    ''' Automaically generates the OAPI version number for the client.
    ''' </summary>
    ''' <value></value>
    Private Shared ReadOnly Property OAPIVersionNumber As Double
        Get
            If m_OAPIVersionNumber = -1 Then
                Try
                    Dim versionInfo As System.Diagnostics.FileVersionInfo = System.Diagnostics.FileVersionInfo.GetVersionInfo(System.Reflection.Assembly.GetExecutingAssembly.Location)
                    ' The minor part counts as thousandths. For example, file version 1.2 gives 1
                    ' + 0.002 = 1.002, and a minor part of 1000 or more reaches the next major
                    ' number.
                    m_OAPIVersionNumber = versionInfo.FileMajorPart + (1 / 1000) * versionInfo.FileMinorPart
                Catch ex As Exception
                    m_OAPIVersionNumber = 0
                End Try
            End If

            Return m_OAPIVersionNumber
        End Get
    End Property


    ''' <summary>
    ''' Start the backend of the program using the supplied path
    ''' </summary>
    ''' <param name="progID">ProgID of the class to start</param>
    ''' <returns>Handle to API object (null if error)</returns>
    Private Function CreateObjectProgID(progID As String) As cOAPI Implements cHelper.CreateObjectProgID

        Try
            ' check if the environment variable is set for the path 
            ' to the API server executable... if it is the return the object
            Dim envVarPath As String = Environment.GetEnvironmentVariable(progID.Replace(".", "_") & "_PATH")

            ' The environment variable takes priority over the registry. If it names a missing
            ' file, the lookup falls through to the registry.
            If envVarPath IsNot Nothing Then
                If File.Exists(envVarPath) Then
                    Return CreateObject(envVarPath)
                End If
            End If

            ' next try based on the type of CLSID stuff
            Dim clsid As String = GetClassId(progID)

            If Not String.IsNullOrEmpty(clsid) Then
                envVarPath = GetPath(clsid)

                If Not String.IsNullOrEmpty(envVarPath) Then
                    If File.Exists(envVarPath) Then
                        Return CreateObject(envVarPath)
                    End If
                End If
            End If

        Catch ex As Exception
        End Try

        ' Any exception during lookup or startup ends up here as Nothing, not as an error to the
        ' caller.
        Return Nothing
    End Function

    ''' <summary>
    ''' Start the backend of the program using the supplied path
    ''' </summary>
    ''' <param name="fullPath">Full path to program</param>
    ''' <returns>Handle to API object (null if error)</returns>
    Private Function CreateObject(fullPath As String) As cOAPI Implements cHelper.CreateObject
        Return StartAPIWrapper(fullPath)
    End Function

    ''' <summary>
    ''' Attach to the running instance registered under the given ProgID
    ''' </summary>
    ''' <param name="typeName">ProgID of the running object</param>
    ''' <returns>Handle to API object (null if not found)</returns>
    Private Function GetObject(typeName As String) As cOAPI Implements cHelper.GetObject
        Try
            Dim obj = NativeMethods.GetActiveObject(typeName)

            If obj IsNot Nothing Then
                Dim objV1 = TryCast(obj, cOAPI)
                ' An object that does not implement cOAPI gets Double.MaxValue, so every
                ' CheckVersion passes for it.
                Dim version As Double = If(objV1 IsNot Nothing, objV1.GetOAPIVersionNumber(), Double.MaxValue)
                Return New wOAPI(obj, version)
            End If
        Catch ex As Exception
        End Try

        Return Nothing
    End Function

    ''' <summary>
    ''' Attach to the running instance of the given ProgID started by the given process
    ''' </summary>
    ''' <param name="typeName">ProgID of the running object</param>
    ''' <param name="pid">Process ID of the running program</param>
    ''' <returns>Handle to API object (null if not found)</returns>
    Private Function GetObjectProcess(typeName As String, pid As Integer) As cOAPI Implements cHelper.GetObjectProcess
        Try
            ' Looks up the running-object-table item named "<typeName>:<pid>"; for example, "X.Y"
            ' with process 1234 gives "X.Y:1234".
            Dim obj = NativeMethods.GetObjectFromROT(typeName & ":" & CStr(pid))

            If obj IsNot Nothing Then
                Dim objV1 = TryCast(obj, cOAPI)
                Dim version As Double = If(objV1 IsNot Nothing, objV1.GetOAPIVersionNumber(), Double.MaxValue)
                Return New wOAPI(obj, version)
            End If
        Catch ex As Exception
        End Try

        Return Nothing
    End Function

    ''' <summary>
    ''' Returns the version number of this OAPI component.
    ''' </summary>
    Private Function GetOAPIVersionNumber() As Double Implements cHelper.GetOAPIVersionNumber
        ' A cached 0 (version unreadable) is reported to callers as -1.
        If OAPIVersionNumber <> 0 Then
            Return OAPIVersionNumber
        End If
        Return -1
    End Function

    Private Function ShellOut(fullPath As String) As Integer

        'Create two unique, random words
        Dim mainGUID As String
        Dim backendGUID As String

        mainGUID = Guid.NewGuid().ToString()
        ' Each launch gets fresh names, so two clients starting at once never share the ready
        ' event. The backendGUID names the event that the backend sets.
        backendGUID = Guid.NewGuid().ToString()

        'Create the event handler
        ' The backendGUID value gets handed to the backend ... the back end will signal this event when it is ready; it starts as automatic reset, in the state of not signaled
        Using waiter_Frontend As New System.Threading.EventWaitHandle(False, Threading.EventResetMode.AutoReset, backendGUID) 'frontend called to be signaled by backend

            'Start the other process
            Using p As New System.Diagnostics.Process
                Dim clientName As String = System.Reflection.Assembly.GetExecutingAssembly.GetName().Name
                ' This can be "-1" when the version could not be read. Double.ToString uses the current
                ' culture, so the decimal separator may vary.
                Dim minOAPIVersionNumber As String = GetOAPIVersionNumber().ToString()
                With p.StartInfo
                    .FileName = GetCaseSensitivePath(fullPath)
                    .UseShellExecute = False
                    ' The arguments are positional: main name, event name, client name, minimum version,
                    ' then /A, each quoted. The receiver depends on this order.
                    .Arguments = """" & mainGUID & """" &
                                 " """ & backendGUID & """" &
                                 " """ & clientName & """" &
                                 " """ & minOAPIVersionNumber & """" &
                                 " /A"
                    .WorkingDirectory = System.IO.Path.GetDirectoryName(fullPath) 'same as for a normal user double-clicking the exe from explorer
                End With

                p.Start()
                ' This returns after the backend sets the named event, or when the backend process exits
                ' without setting it.
                Using procExit As New ProcessWaitHandle(p.Handle)
                    System.Threading.WaitHandle.WaitAny(New System.Threading.WaitHandle() {waiter_Frontend, procExit}) 'hold up here waiting for the event to be set by the backend which indicates that it is ready to use
                End Using

                ' The process ID becomes part of the running-object-table name used in GetObjectProcess.
                Return p.Id
            End Using
        End Using
    End Function

    Private NotInheritable Class ProcessWaitHandle
        Inherits System.Threading.WaitHandle

        Public Sub New(handle As IntPtr)
            SafeWaitHandle = New Microsoft.Win32.SafeHandles.SafeWaitHandle(handle, False)
        End Sub
    End Class


    Private Function StartAPIWrapper(fullPath As String) As cOAPI

        Dim result As cOAPI = Nothing

        If System.IO.File.Exists(fullPath) Then

            Dim sProgID = String.Empty
            Dim oAPIMinVersionRequired As IComparable = Nothing

            sProgID = "ZENLELIX.Perform3D.API.Pf3DObject"
            oAPIMinVersionRequired = Tuple.Create(10, 0, 0)

            If Not String.IsNullOrEmpty(sProgID) Then
                Dim oFVI = System.Diagnostics.FileVersionInfo.GetVersionInfo(fullPath)

                ' The product version is compared as major, minor, build. Tuple compares item by
                ' item, so 10.0.0 and 10.2.1 pass, while 9.9.9 fails.
                Dim oAPIInstalledVersion = Tuple.Create(oFVI.ProductMajorPart, oFVI.ProductMinorPart, oFVI.ProductBuildPart)

                ' CompareTo <= 0 means the required minimum is at most the installed version.
                If oAPIMinVersionRequired.CompareTo(oAPIInstalledVersion) <= 0 Then
                    'Shell out the backend program and wait for it to be ready.
                    Dim processID = ShellOut(fullPath)

                    'grab the ROT hook to get the object.
                    result = GetObjectProcess(sProgID, processID)
                End If
            End If
        End If

        ' Stays Nothing when the file is missing or the installed version is below 10.0.0.
        Return result

    End Function

#Region "Helper methods copied from ETABS code"
    ''' <summary>
    ''' Return path name stored in registry for specified CLSID
    ''' </summary>
    ''' <param name="clsid">Class ID (format "{53E6F9A1-ED49-11d2-8B14-00C04F79ED50}")</param>
    ''' <returns>Path to server (""=not found)</returns>
    Private Shared Function GetPath(clsid As String) As String

        'List all versions in registry for this CLSID
        'NOTE: Get latest version

        Dim versionMap = New System.Collections.Generic.SortedDictionary(Of Tuple(Of Integer, Integer, Integer, Integer), String)()

        Try
            'Get registry entry
            'NOTE: App might not be run as administrator (so look for CLSID in HKCU first then HKLM)
            'NOTE: Server registered as 32-bit app will be stored in Wow6432Node node of registry

            Dim key As Microsoft.Win32.RegistryKey
            Dim regPaths As New List(Of String)
            If Environment.Is64BitOperatingSystem Then
                'Note that in a 64 bit OS, Wow6432Node will contain the 32 bit stuff.
                key = Microsoft.Win32.RegistryKey.OpenBaseKey(Microsoft.Win32.RegistryHive.ClassesRoot, Microsoft.Win32.RegistryView.Registry64)

                ' For the same version, entries read later overwrite earlier ones in versionMap.
                ' So the plain CLSID path, added second, wins over Wow6432Node.
                regPaths.Add("Wow6432Node\CLSID\" & clsid)

                regPaths.Add("CLSID\" & clsid)                         '64-bit
            Else
                key = Microsoft.Win32.RegistryKey.OpenBaseKey(Microsoft.Win32.RegistryHive.ClassesRoot, Microsoft.Win32.RegistryView.Registry32)
                regPaths.Add("CLSID\" & clsid)
            End If

            If key IsNot Nothing Then
                Using key
                    For Each regPath In regPaths
                        Using keyCLSID = key.OpenSubKey(regPath)
                            If keyCLSID IsNot Nothing Then
                                ' Likewise, InProcServer32 overwrites LocalServer32 when both list
                                ' the same version.
                                For Each server In {"LocalServer32", "InProcServer32"}
                                    Using keyServer = keyCLSID.OpenSubKey(server)
                                        If keyServer IsNot Nothing Then
                                            For Each versname In keyServer.GetSubKeyNames()
                                                Using keyVersion = keyServer.OpenSubKey(versname)
                                                    If keyVersion IsNot Nothing Then
                                                        'Get assembly file
                                                        Dim value As Object = keyVersion.GetValue("CodeBase")
                                                        ' CodeBase is preferred; the key's default value is
                                                        ' used only when CodeBase is absent.
                                                        If value Is Nothing Then
                                                            value = keyVersion.GetValue("")
                                                        End If
                                                        If value IsNot Nothing Then
                                                            ' A value that is neither an absolute URI nor a
                                                            ' rooted path throws here; the outer Catch then ends
                                                            ' the whole scan with whatever versionMap already
                                                            ' holds.
                                                            Dim serverPath = (New Uri(CStr(value))).LocalPath
                                                            If File.Exists(serverPath) Then
                                                                Dim ok = True
                                                                ' Names with fewer than four parts are padded with
                                                                ' zeros, and any part that does not parse excludes
                                                                ' the entry. Names with more than four parts index
                                                                ' past versions(3) and end the scan.
                                                                Dim sVersions As String() = versname.Split("."c)
                                                                Dim countVersions As Integer = sVersions.Length
                                                                Dim versions As Integer() = New Integer(3) {}
                                                                For i As Integer = 0 To countVersions - 1
                                                                    If Not Integer.TryParse(sVersions(i), versions(i)) Then
                                                                        ok = False
                                                                    End If
                                                                Next
                                                                For i As Integer = countVersions To 4 - 1
                                                                    versions(i) = 0
                                                                Next
                                                                If ok Then
                                                                    ' The parts are negated so that SortedDictionary's
                                                                    ' ascending order puts the highest version first.
                                                                    ' For example, 10.2 becomes (-10,-2,0,0) and sorts
                                                                    ' before 9.9 as (-9,-9,0,0).
                                                                    Dim v = Tuple.Create(-versions(0), -versions(1), -versions(2), -versions(3))
                                                                    If versionMap.ContainsKey(v) Then
                                                                        versionMap(v) = serverPath
                                                                    Else
                                                                        versionMap.Add(v, serverPath)
                                                                    End If

                                                                End If
                                                            End If
                                                        End If
                                                    End If
                                                End Using
                                            Next
                                        End If
                                    End Using
                                Next
                            End If
                        End Using
                    Next
                End Using
            End If
        Catch ex As Exception
        End Try
        Dim dllName As String = System.Reflection.Assembly.GetExecutingAssembly.GetName().Name & ".dll"

        ' Check the assembly exists - check the largest version number first
        For Each serverPath In versionMap.Values
            ' A server is accepted only if this assembly's DLL sits in the same folder.
            If File.Exists(Path.Combine(Path.GetDirectoryName(serverPath), dllName)) Then
                Return serverPath
            End If
        Next
        ' Returns an empty string when no registered version has the DLL beside it.
        Return ""
    End Function

    ''' <summary>
    ''' Return CLSID stored in registry for specified Progld (e.g. "Excel.Application") as string in format {53E6F9A1-ED49-11d2-8B14-00C04F79ED50}
    ''' </summary>
    ''' <param name="progId">Prog ID</param>
    ''' <returns>Class ID ('"" = not found)</returns>
    Private Shared Function GetClassId(progId As String) As String
        'Get registry entry
        Using classesRoot = Microsoft.Win32.RegistryKey.OpenBaseKey(Microsoft.Win32.RegistryHive.ClassesRoot, Microsoft.Win32.RegistryView.Default)
            Using keyProgId = classesRoot.OpenSubKey(progId)
                If keyProgId Is Nothing Then
                    Return ""
                End If

                Using keyClsid = keyProgId.OpenSubKey("CLSID\")
                    If keyClsid Is Nothing Then
                        Return ""
                    End If
                    ' Reads the default value of the CLSID subkey; a missing value gives "".
                    Dim value As Object = keyClsid.GetValue(Nothing)
                    If value IsNot Nothing Then
                        Return CStr(value)
                    End If
                End Using
            End Using
        End Using

        Return ""
    End Function

    ''' <summary>
    ''' Case sensitive path
    ''' </summary>
    ''' <param name="filePath">Path</param>
    ''' <returns>Path using case stored in file system</returns>
    Private Shared Function GetCaseSensitivePath(filePath As String) As String
        ' GetFiles is not case sensitive
        ' Answer from http://stackoverflow.xom/questions/325931/getting-actual-file-name-with-proper-casing-on-windows-with-net
        Dim res = filePath
        Try
            Dim dir = Path.GetDirectoryName(filePath)
            Dim fileName = Path.GetFileName(filePath)
            ' GetFiles matches case-insensitively but returns the name as stored on disk.
            Dim resFirst = System.Linq.Enumerable.FirstOrDefault(Of String)(Directory.GetFiles(dir, fileName))
            If Not String.IsNullOrWhiteSpace(resFirst) Then
                res = resFirst
            End If
        Catch ex As Exception
        End Try
        ' On any error or no match, the input path is returned unchanged.
        Return res
    End Function
#End Region

End Class
