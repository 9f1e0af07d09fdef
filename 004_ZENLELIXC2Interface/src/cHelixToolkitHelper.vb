' Keeps a current pipe index and node location as shared values behind plain properties, so all
' callers in the process read and write one pair.
Imports HelixToolkit.Wpf
Imports System.Windows.Media.Media3D
Public Class cHelixToolkitHelper
    ''' <summary>
    ''' Both start at 0 until they are set.
    ''' </summary>
    Private Shared _CurrentPipeIndex As Integer
    Private Shared _CurrentNodeLocation As Integer

    Public Shared Property CurrentPipeIndex() As Integer
        Get
            Return cHelixToolkitHelper._CurrentPipeIndex
        End Get
        Set(value As Integer)
            cHelixToolkitHelper._CurrentPipeIndex = value
        End Set
    End Property

    Public Shared Property CurrentNodeLocation() As Integer
        Get
            Return cHelixToolkitHelper._CurrentNodeLocation
        End Get
        Set(value As Integer)
            cHelixToolkitHelper._CurrentNodeLocation = value
        End Set
    End Property

End Class
