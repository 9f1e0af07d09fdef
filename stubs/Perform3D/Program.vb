' Stand-in for the Perform3D analysis program: a host program that can't be had here.
' It carries the program's file version (10.0.0) for the registration tool.
Module Program
    Sub Main()
        Console.WriteLine("Perform3D stand-in")
    End Sub
End Module
