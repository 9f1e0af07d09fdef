''' <summary>
''' Holds the settings for a C2 import: the CII file path, which is empty by default, and whether
''' coordinate block data is ignored.
''' </summary>
Public Class cC2ImportOptions

    Public Property CIIFileToImport As String
    Public Property IgnoreCoordinateBlockData As Boolean

    Public Sub New()
        CIIFileToImport = ""
        IgnoreCoordinateBlockData = False
    End Sub

    Public Sub New(inCIIFilePath As String)
        Me.New()
        CIIFileToImport = inCIIFilePath
    End Sub

End Class
