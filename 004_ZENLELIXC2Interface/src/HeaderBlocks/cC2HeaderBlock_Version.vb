' Parses the #$ VERSION header block into two version numbers and a code page string, and renders
' them as an HTML table. The abstract class holds the three fields and passes construction on to
' the base block. The V5 class fills the fields from m_HeaderContents, starting each read from the
' text left over by the previous one. ToHTML prints whatever the fields hold, so it should follow
' a successful parse; before a parse, the two doubles show as 0.
Option Strict On
Option Explicit On

Imports ZENLELIX.C2Interface.Factory
Imports ZENLELIX.PropGrid.Logger

Namespace HeaderBlocks


    ''' <summary>
    ''' This class corresponds to Block #$ VERSION within a c2 file.
    ''' </summary>
    ''' <remarks></remarks>
    ''' 

    Public MustInherit Class cC2HeaderBlock_Version
        Inherits cC2HeaderBlock

        ' Eg: #$ VERSION
        ' 11.220001 - version of .CII file
        ' 11.100000 - version of Ceasar To Save the File
        ' CAESAR

        Public GVersion As Double
        Public RVersion As Double
        ''' <summary>
        ''' Read with width 8 and kept as text; it is the only field that ToHTML HTML-encodes.
        ''' </summary>
        Public ICodePage As String

        ''' <summary>
        ''' Protected, so only derived version classes can construct it; both arguments pass
        ''' straight to the base block.
        ''' </summary>
        Protected Sub New(inBlockGenerationData As cHeaderBlockGenerationData, ByVal inVersionMinor As cC2ModelFactory.eC2FileVersionMinor)
            MyBase.New(inBlockGenerationData, inVersionMinor)
        End Sub

    End Class

    Public Class cC2HeaderBlock_Version_V5
        Inherits cC2HeaderBlock_Version

        ''' <summary>
        ''' Private, so outside code must supply generation data and a minor version.
        ''' </summary>
        Private Sub New()
            MyBase.New(New cHeaderBlockGenerationData, cC2ModelFactory.eC2FileVersionMinor.Unknown)
        End Sub

        Public Sub New(inBlockGenerationData As cHeaderBlockGenerationData, ByVal inVersionMinor As cC2ModelFactory.eC2FileVersionMinor)
            MyBase.New(inBlockGenerationData, inVersionMinor)
        End Sub

        ''' <summary>
        ''' The ElseIf chain stops at the first field that fails and returns False; fields read
        ''' before the failure keep their values and are not reset.
        ''' </summary>
        Friend Overrides Function ParseHeaderBlockContents(Optional inGraphicalLoggingEnabled As Boolean = True, Optional inMessageFormat As cLogManager.eStoredFonts = cLogManager.eStoredFonts.using_log_settings) As Boolean

            ' Setup
            Dim tWorkingString As String = m_HeaderContents

            ' Parse each word at the defined column number for the Version header block.
            If (Not (ReadDouble(tWorkingString, 13, GVersion, tWorkingString))) Then
                ' Logging is optional, but the False return reports the failure either way.
                If (inGraphicalLoggingEnabled) Then cLogManager.LogManager.AddMessage("Unable to read GVERSION", eMessageLevel.Major, inMessageFormat)
                Return False
            ElseIf (Not (ReadDouble(tWorkingString, 13, RVersion, tWorkingString))) Then
                If (inGraphicalLoggingEnabled) Then cLogManager.LogManager.AddMessage("Unable to read RVERSION", eMessageLevel.Major, inMessageFormat)
                Return False
            ElseIf (Not (ReadString(tWorkingString, 8, ICodePage, tWorkingString))) Then
                If (inGraphicalLoggingEnabled) Then cLogManager.LogManager.AddMessage("Unable to read ICODEPAGE", eMessageLevel.Major, inMessageFormat)
                Return False
            Else
                ' OK
                Return True
            End If

        End Function

        Public Overrides Function ToHTML() As String

            Dim tStringToReturn As String = "<h1 id=""block_version"">#$ VERSION</h1>"
            tStringToReturn &= "<table id=""table_version"" class=""ceasar"">"
            tStringToReturn &= "<thead><tr>"
            tStringToReturn &= "<th>Parameter</th>"
            tStringToReturn &= "<th>Value</th>"
            tStringToReturn &= "</tr></thead><tbody>"
            tStringToReturn &= String.Format("<tr><td>Version of .CII file</td><td>{0}</td></tr>", Me.GVersion)
            tStringToReturn &= String.Format("<tr><td>Version of Ceasar To Save the File</td><td>{0}</td></tr>", Me.RVersion)
            tStringToReturn &= String.Format("<tr><td>ICodePage</td><td>{0}</td></tr>", System.Net.WebUtility.HtmlEncode(Me.ICodePage))
            tStringToReturn &= "</tbody></table>"

            Return tStringToReturn

        End Function ' ToHTML


    End Class

End Namespace
