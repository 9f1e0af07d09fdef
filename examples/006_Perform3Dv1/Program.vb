' Example: reach the analysis program through the helper, start a new model, add nodes and read
' them back.
Imports Perform3Dv1

Module Program
    Sub Main()
        Dim helper As cHelper = New Helper()
        ' No COM here: the program is started in this process, and on start it registers its API
        ' object as the running object of this process.
        AppDomain.CurrentDomain.ExecuteAssembly(IO.Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "Perform3D.exe"))
        Dim api As cOAPI = helper.GetObjectProcess("ZENLELIX.Perform3D.API.Pf3DObject", Process.GetCurrentProcess().Id)
        Console.WriteLine("API version: " & helper.GetOAPIVersionNumber() & " (program: " & api.GetOAPIVersionNumber() & ")")

        Dim model As cStructureModel = api.StructureModel
        model.StartNewModel("Example", "Two nodes")
        Dim nodeNumber As Integer
        model.Nodes.AddNode(0, 0, 0, nodeNumber)
        model.Nodes.AddNode(120, 0, 144, nodeNumber)

        Dim count As Integer, names() As String = Nothing
        Dim x() As Double = Nothing, y() As Double = Nothing, z() As Double = Nothing
        model.Nodes.GetNodes(count, names, x, y, z)
        For i = 0 To count - 1
            Console.WriteLine("Node " & names(i) & ": " & x(i) & ", " & y(i) & ", " & z(i))
        Next
        api.ApplicationExit()
    End Sub
End Module
