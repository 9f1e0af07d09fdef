' Collects a running text log during a C2 import and can write it to a file. The shared singleton
' lazily creates one cTroubleshootingAssistant, whose C2Import object holds the log. Callers
' append text through AddTextToImportLog and later call WriteReport. ClearTroubleshootingAssistant
' swaps in a fresh instance, so anything logged before it is dropped.
Namespace TroubleshootingAssistant

    ''' <summary>
    ''' Provides access to the C2 Import Log
    ''' </summary>
    Public Class cTroubleshootingAssistant

        Private m_C2Import As cTroubleshootingAssistant_C2Import

        Public Sub New()
            m_C2Import = New cTroubleshootingAssistant_C2Import()
        End Sub

        Public ReadOnly Property C2Import As cTroubleshootingAssistant_C2Import
            Get
                Return m_C2Import
            End Get
        End Property
    End Class

    ''' <summary>
    ''' Singleton class for accessing troubleshooting objects
    ''' </summary>
    Public NotInheritable Class cTroubleshootingAssistantSingleton

        Private Shared m_TroubleshootingAssistant As cTroubleshootingAssistant

        Public Shared ReadOnly Property TroubleshootingAssistant As cTroubleshootingAssistant
            Get
                ' Created on first access, so callers of this property never get Nothing.
                If m_TroubleshootingAssistant Is Nothing Then
                    m_TroubleshootingAssistant = New cTroubleshootingAssistant()
                End If

                Return m_TroubleshootingAssistant
            End Get
        End Property

        ''' <summary>
        ''' This replaces the instance rather than emptying it, so a C2Import reference taken
        ''' earlier still holds the old log.
        ''' </summary>
        Friend Shared Sub ClearTroubleshootingAssistant()
            m_TroubleshootingAssistant = New cTroubleshootingAssistant()
        End Sub
    End Class

    Public Class cTroubleshootingAssistant_C2Import

        Friend Property ImportLog As String


        Friend Sub AddTextToImportLog(inText As String, Optional inAddNewLine As Boolean = True)
            ' ImportLog starts as Nothing, and VB string concatenation treats that as empty, so
            ' the first call needs no setup.
            ImportLog += inText
            If inAddNewLine Then
                ImportLog += Environment.NewLine
            End If
        End Sub

        Friend Sub WriteReport(inFilename As String)
            ' Nothing is written unless cC2Model.WriteReportFlag is set. An empty filename falls
            ' back to a log file in the system temp folder.
            If cC2Model.WriteReportFlag Then
                Dim outText = ImportLog
                Dim outFile As String
                If inFilename = "" Then
                    outFile = IO.Path.Combine(IO.Path.GetTempPath(), String.Format("import_c2_file_{0}.log", ""))
                Else
                    outFile = inFilename
                End If

                ' Overwrites any existing file at that path.
                IO.File.WriteAllText(outFile, outText)
            End If
        End Sub

    End Class
End Namespace
