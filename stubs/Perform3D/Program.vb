' Stand-in for the Perform3D analysis program: a host program that can't be had here.
' It carries the program's file version (10.0.0) for the registration tool. On start it registers
' its API object as the running object "!<ProgID>:<process id>", where the client's helper finds it.
Module Program
    Sub Main(args As String())
        Console.WriteLine("Perform3D stand-in")
        Dim api As New Pf3DObject()
        AppDomain.CurrentDomain.SetData(Pf3DObject.RunningName, api)
        If args.Length > 1 Then
            ' Started by the helper, which waits on the event named by the second argument until
            ' the program is ready; the program then runs until ApplicationExit.
            Threading.EventWaitHandle.OpenExisting(args(1)).Set()
            api.Exited.WaitOne()
        End If
    End Sub
End Module
