' Exposes to COM a results interface with one Integer ReturnCode member.
Option Strict Off
Imports System.Runtime.InteropServices

#Region "Analysis Results Interface Definitions"

<ComVisible(True)>
<Guid("4417405F-7208-49A7-9695-CFE4251FAB3B")>
Public Interface cAnalysisResults

    Function ReturnCode() As Integer

End Interface

#End Region
