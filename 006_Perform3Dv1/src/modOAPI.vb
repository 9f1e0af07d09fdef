Module modOAPI
    ''' <summary>
    ''' Module-level, so one flag serves every wOAPI in the AppDomain and the handler is attached at
    ''' most once.
    ''' </summary>
    Private m_ResolveEventHandlerAdded As Boolean = False

    Friend Sub AddResolveEventHandler()
        If Not m_ResolveEventHandlerAdded Then
            AddHandler AppDomain.CurrentDomain.AssemblyResolve, AddressOf MyResolveEventHandler
            m_ResolveEventHandlerAdded = True
        End If
    End Sub

    Private Function MyResolveEventHandler(ByVal sender As Object, ByVal args As ResolveEventArgs) As System.Reflection.Assembly
        Dim result As System.Reflection.Assembly = Nothing
        Dim thisAssembly As System.Reflection.Assembly = System.Reflection.Assembly.GetExecutingAssembly
        ' Only simple names, the text before the first comma, are compared. Any version or culture
        ' requested under this assembly's name is therefore answered with this file. args.Name
        ' may also be a simple name with no comma, in which case the whole name is compared.
        If thisAssembly.FullName.Substring(0, thisAssembly.FullName.IndexOf(",")) = args.Name.Split(","c)(0) Then
            result = System.Reflection.Assembly.LoadFrom(thisAssembly.Location)
        End If
        ' Returning Nothing leaves the request to other handlers or lets the load fail as usual.
        Return result
    End Function
End Module
