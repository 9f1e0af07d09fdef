' Example for part 004: does the host's part of a CII import. It reads the CII neutral file named
' on the command line, parses it, prints every node's X, Y and Z, writes the File Contents page
' that the forms show, and prints the errors of the parse log.
Imports System.Globalization
Imports ZENLELIX.C2Interface
Imports ZENLELIX.PropGrid.Logger

Module Program

    Function Main(args As String()) As Integer
        If args.Length <> 1 Then
            Console.Error.WriteLine("usage: mono ZENLELIXC2Interface.Example.exe FILE.cii")
            Return 2
        End If

        Dim FilePath As String = IO.Path.GetFullPath(args(0))
        Dim Model As New cC2Model(IO.File.ReadAllText(FilePath), New cC2ImportOptions(FilePath))
        Dim Parsed As Boolean = Model.VersionDetermined AndAlso Model.ParseC2Model()
        Console.WriteLine($"{IO.Path.GetFileName(FilePath)}: version determined {Model.VersionDetermined}, parsed {Parsed}")

        If Parsed Then
            For Each Node In Model.FinalCIIJointLocations.OrderBy(Function(n) n.Key)
                Console.WriteLine(String.Format(CultureInfo.InvariantCulture, "Node {0}: X = {1}, Y = {2}, Z = {3}",
                                                Node.Key, Node.Value.X, Node.Value.Y, Node.Value.Z))
            Next
            Model.WriteHTMLReport()
            Console.WriteLine($"File Contents page: {FilePath}.html")
        End If

        Dim ParseLog As cLog = cLogManager.LogManager.Logs.Last()
        Dim Errors = ParseLog.Messages.Where(Function(m) m.Level >= eMessageLevel.Major).ToList()
        Console.WriteLine($"Errors in the log ""{ParseLog.Name}"": {Errors.Count}")
        For Each Message In Errors
            Console.WriteLine($"  [{Message.Level}] {Message.Text}")
        Next

        Return If(Parsed, 0, 1)
    End Function

End Module
