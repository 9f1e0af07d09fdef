Namespace Global.ZENLELIX.PropGrid.Logger

    ''' <summary>
    ''' Importance of a logged message. Names run from the least to the most important, so a
    ''' caller can compare levels: from Major on, a message tells of an error.
    ''' </summary>
    Public Enum eMessageLevel
        BasicMessage
        Trace
        Debug
        mDebug
        Verbose
        Info
        Info_L1
        Information
        Information_L2
        Informational
        Status
        Complete
        mWarning
        Major
        Severe
        [Error]
        Error_L4
        Err
        ErrorMsg
        ErrorInternal
    End Enum

    ''' <summary>
    ''' Font and colours in which a message is meant to be shown.
    ''' </summary>
    Public Structure sMessageFormat

        Public Enum eFontType
            MicrosoftSansSerif
        End Enum

        Public FontType As eFontType
        Public Size As Single
        Public Style As System.Drawing.FontStyle
        Public ForeColor As System.Drawing.Color
        Public BackColor As System.Drawing.Color

        Public Sub New(inFontType As eFontType, inSize As Single, inStyle As System.Drawing.FontStyle,
                       inForeColor As System.Drawing.Color, inBackColor As System.Drawing.Color)
            FontType = inFontType
            Size = inSize
            Style = inStyle
            ForeColor = inForeColor
            BackColor = inBackColor
        End Sub

    End Structure

    ''' <summary>
    ''' One line of a log. A blank line has an empty text.
    ''' </summary>
    Public Class cLogMessage

        Public ReadOnly Property Text As String
        Public ReadOnly Property Level As eMessageLevel
        Public ReadOnly Property Font As cLogManager.eStoredFonts
        ''' <summary>
        ''' The format stored for Font when the message was added, or the default format when the
        ''' message uses the log settings.
        ''' </summary>
        Public ReadOnly Property Format As sMessageFormat

        Friend Sub New(inText As String, inLevel As eMessageLevel, inFont As cLogManager.eStoredFonts, inFormat As sMessageFormat)
            Text = inText
            Level = inLevel
            Font = inFont
            Format = inFormat
        End Sub

        Public Overrides Function ToString() As String
            Return $"[{Level}] {Text}"
        End Function

    End Class

    ''' <summary>
    ''' A named list of messages, kept in the order they were added.
    ''' </summary>
    Public Class cLog

        Public ReadOnly Property Name As String
        Public ReadOnly Property Messages As New List(Of cLogMessage)

        Friend Sub New(inName As String)
            Name = inName
        End Sub

    End Class

    ''' <summary>
    ''' Keeps the logs of the process. A message goes to the log added last.
    ''' </summary>
    Public Class cLogManager

        ''' <summary>
        ''' Font slots a message can name. NullCheck and using_log_settings both mean the log's own
        ''' default format.
        ''' </summary>
        Public Enum eStoredFonts
            NullCheck = -1
            using_log_settings = -1
            UserFont1 = 1
            UserFont2 = 2
            UserFont3 = 3
            UserFont4 = 4
        End Enum

        Private Shared ReadOnly m_LogManager As New cLogManager()

        Private ReadOnly m_Logs As New List(Of cLog)
        Private ReadOnly m_Fonts As New Dictionary(Of eStoredFonts, sMessageFormat)

        Public Shared ReadOnly Property LogManager As cLogManager
            Get
                Return m_LogManager
            End Get
        End Property

        Public ReadOnly Property Logs As IList(Of cLog)
            Get
                Return m_Logs.AsReadOnly()
            End Get
        End Property

        ''' <summary>
        ''' Starts a new log, which takes the messages from now on. Returns its index in Logs.
        ''' </summary>
        Public Function AddLog(inName As String) As Integer
            m_Logs.Add(New cLog(inName))
            Return m_Logs.Count - 1
        End Function

        Public Sub AddMessage(inMessage As String, Optional inLevel As eMessageLevel = eMessageLevel.Info,
                              Optional inMessageFormat As eStoredFonts = eStoredFonts.using_log_settings)
            ' A message added before any log starts an unnamed one rather than being lost.
            If m_Logs.Count = 0 Then AddLog("")

            Dim MessageFormat As sMessageFormat = Nothing
            m_Fonts.TryGetValue(inMessageFormat, MessageFormat)
            m_Logs(m_Logs.Count - 1).Messages.Add(New cLogMessage(inMessage, inLevel, inMessageFormat, MessageFormat))
        End Sub

        Public Sub AddBlank()
            AddMessage("", eMessageLevel.BasicMessage)
        End Sub

        ''' <summary>
        ''' Drops every log, and the stored fonts too when inClearFonts is set.
        ''' </summary>
        Public Sub ClearLogs(Optional inClearFonts As Boolean = False)
            m_Logs.Clear()
            If inClearFonts Then m_Fonts.Clear()
        End Sub

        Public Sub SetFont(inFont As eStoredFonts, inFormat As sMessageFormat)
            m_Fonts(inFont) = inFormat
        End Sub

    End Class

End Namespace
