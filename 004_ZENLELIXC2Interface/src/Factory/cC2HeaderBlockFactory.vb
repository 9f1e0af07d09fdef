' Works out how the header blocks of a CII file are built once the file's version is known.
' GetModelFactory searches the whole file text for the version line and records the minor version
' in a shared field. For major version 5 it returns a factory whose Create methods each build the
' matching V5 block class, passing along the recorded minor version. GetModelFactory must
' therefore run before any Create call. Because the minor version is Shared, every factory sees
' the version of the file examined most recently. cHeaderBlockGenerationData carries the raw text
' and lines that a block is built from.
Imports System.Text.RegularExpressions
Imports ZENLELIX.C2Interface.HeaderBlocks
Imports ZENLELIX.PropGrid.Logger

Namespace Factory
    ''' <summary>
    ''' Returns instances of cC2ModelFactory.  This is used because blocks in CII version 11 can be different than CII version 10.
    ''' </summary>
    Public MustInherit Class cC2ModelFactory

        ''' <summary>
        ''' Each abstract Create method takes the input for one header block and returns the block
        ''' object for it. The concrete factory decides which version-specific class is constructed.
        ''' </summary>
        Friend MustOverride Function CreateHeaderBlock_Version(inBlockGenerationData As cHeaderBlockGenerationData) As cC2HeaderBlock_Version

        Friend MustOverride Function CreateHeaderBlock_Control(inBlockGenerationData As cHeaderBlockGenerationData) As cC2HeaderBlock_Control

        Friend MustOverride Function CreateHeaderBlock_Elements(inBlockGenerationData As cHeaderBlockGenerationData) As cC2HeaderBlock_Elements

        Friend MustOverride Function CreateHeaderBlock_Bends(inBlockGenerationData As cHeaderBlockGenerationData) As cC2HeaderBlock_Bends

        Friend MustOverride Function CreateHeaderBlock_Rigid(inBlockGenerationData As cHeaderBlockGenerationData) As cC2HeaderBlock_Rigid

        Friend MustOverride Function CreateHeaderBlock_ExpansionJoint(inBlockGenerationData As cHeaderBlockGenerationData) As cC2HeaderBlock_ExpansionJoint

        Friend MustOverride Function CreateHeaderBlock_Restraint(inBlockGenerationData As cHeaderBlockGenerationData) As cC2HeaderBlock_Restraint

        Friend MustOverride Function CreateHeaderBlock_Displacement(inBlockGenerationData As cHeaderBlockGenerationData) As cC2HeaderBlock_Displacement

        Friend MustOverride Function CreateHeaderBlock_ForceMoment(inBlockGenerationData As cHeaderBlockGenerationData) As cC2HeaderBlock_ForceMoment

        Friend MustOverride Function CreateHeaderBlock_Uniform(inBlockGenerationData As cHeaderBlockGenerationData) As cC2HeaderBlock_Uniform

        Friend MustOverride Function CreateHeaderBlock_Wind(inBlockGenerationData As cHeaderBlockGenerationData) As cC2HeaderBlock_Wind

        Friend MustOverride Function CreateHeaderBlock_Offsets(inBlockGenerationData As cHeaderBlockGenerationData) As cC2HeaderBlock_Offsets

        Friend MustOverride Function CreateHeaderBlock_Allowables(inBlockGenerationData As cHeaderBlockGenerationData) As cC2HeaderBlock_Allowables

        Friend MustOverride Function CreateHeaderBlock_SIFTees(inBlockGenerationData As cHeaderBlockGenerationData) As cC2HeaderBlock_SIFTees

        Friend MustOverride Function CreateHeaderBlock_Reducers(inBlockGenerationData As cHeaderBlockGenerationData) As cC2HeaderBlock_Reducers

        Friend MustOverride Function CreateHeaderBlock_Flanges(inBlockGenerationData As cHeaderBlockGenerationData) As cC2HeaderBlock_Flanges

        Friend MustOverride Function CreateHeaderBlock_Equipment(inBlockGenerationData As cHeaderBlockGenerationData) As cC2HeaderBlock_Equipment

        Friend MustOverride Function CreateHeaderBlock_Misc(inBlockGenerationData As cHeaderBlockGenerationData) As cC2HeaderBlock_Misc

        Friend MustOverride Function CreateHeaderBlock_UnitConversionData(inBlockGenerationData As cHeaderBlockGenerationData) As cC2HeaderBlock_UnitConversionData

        Friend MustOverride Function CreateHeaderBlock_CoordinateData(inBlockGenerationData As cHeaderBlockGenerationData) As cC2HeaderBlock_CoordinateData

        ''' <summary>
        ''' V5 is the only member, so a Dim without an initializer also starts at V5.
        ''' </summary>
        Friend Enum eC2FileVersionMajor
            V5
        End Enum

        ''' <summary>
        ''' The version check below yields only Unknown, V10, V11 or V12.
        ''' </summary>
        Public Enum eC2FileVersionMinor
            Unknown
            V10
            V11
            V12
            V13
            V14
            V522
            BBv27
        End Enum

        ''' <summary>
        ''' GetModelFactory writes this field through DetermineFileVersion's ByRef argument, and
        ''' every Create method of cC2ModelFactory_V5 reads it. Being Shared, it holds one value for
        ''' the whole process, so checking a second file changes the version that the first file's
        ''' factory passes to blocks built afterwards. When no version line matches, a number fails
        ''' to parse, or the major version is not 5, it keeps its previous value.
        ''' </summary>
        Protected Shared m_VersionMinor As eC2FileVersionMinor

        ''' <summary>
        ''' Starts as Unknown, the enum's first member, until a file with major version 5 has been
        ''' checked.
        ''' </summary>
        Friend Shared ReadOnly Property VersionMinor As eC2FileVersionMinor
            Get
                Return m_VersionMinor
            End Get
        End Property

        ''' <summary>
        ''' Determines the file type/version and returns an instance of "Factory.cC2ModelFactory".
        ''' </summary>
        Friend Shared Function GetModelFactory(ByVal inFileContents As String, ByRef outModelFactory As cC2ModelFactory, Optional ByVal inLoggerFont As cLogManager.eStoredFonts = cLogManager.eStoredFonts.using_log_settings) As Boolean

            ' Only consulted after DetermineFileVersion returns True, and that happens only after
            ' this has been set to V5.
            Dim FileVersion As eC2FileVersionMajor

            ' Starts True so that only the failure paths need to change it.
            Dim ReturnValue As Boolean = True

            'Determine the file version.
            If Not DetermineFileVersion(inFileContents, FileVersion, m_VersionMinor, inLoggerFont) Then
                'The file version could not be determined.
                ReturnValue = False
            Else 'we were able to determine the file version
                Select Case FileVersion
                    Case eC2FileVersionMajor.V5
                        Select Case m_VersionMinor
                            Case eC2FileVersionMinor.Unknown
                                'An unknown minor file version was encountered.
                                cLogManager.LogManager.AddMessage("An unknown CII file version was encountered: " & FileVersion.ToString() & " (" & m_VersionMinor.ToString() & ")",
                                                                  eMessageLevel.Error, inLoggerFont)
                                ReturnValue = False
                            Case Else
                                cLogManager.LogManager.AddMessage("Version 5 Detected", eMessageLevel.Status, inLoggerFont)
                                ' Every recognised minor version of major 5 gets the same V5
                                ' factory, and minor-version differences reach the blocks through
                                ' m_VersionMinor. On any False return outModelFactory is not
                                ' assigned, so callers must check the result before using it.
                                outModelFactory = New cC2ModelFactory_V5()
                        End Select
                    Case Else
                        'An unknown file version was encountered.
                        cLogManager.LogManager.AddMessage("An unknown CII file version was encountered: " & FileVersion.ToString(),
                                                          eMessageLevel.Error, inLoggerFont)
                        ReturnValue = False
                End Select

            End If

            Return ReturnValue

        End Function

        ''' <summary>
        ''' Determines the file type/version of the file.
        ''' </summary>
        ''' <returns>Returns true is the file version was determined, false if not.</returns>
        Private Shared Function DetermineFileVersion(ByVal inFileContents As String, ByRef outFileVersionMajor As eC2FileVersionMajor, ByRef outFileVersionMinor As eC2FileVersionMinor, Optional ByVal inLoggerFont As cLogManager.eStoredFonts = cLogManager.eStoredFonts.using_log_settings) As Boolean

            ' Defaults to False so that a missing version line, a failed number parse and an
            ' exception all report failure.
            Dim ReturnValue As Boolean = False

            Try
                Dim MajorVersion As Double
                Dim MinorVersion As Double

                ' Matches the literal "#$ VERSION" followed by whitespace, a run of digits and
                ' dots, more whitespace and a second such run. The two runs become groups 1 and 2.
                ' Regex.Match returns the first occurrence anywhere in the text, so the version
                ' line need not be the file's first line. Example: "#$ VERSION 5.00000 11.0000"
                ' gives the groups "5.00000" and "11.0000".
                Dim RegexPattern As String = "#\$ VERSION[\s]+([\d\.]+)[\s]+([\d\.]+)"
                Dim VersionNumberLine As Match = Regex.Match(inFileContents, RegexPattern)

                ' If the match succeeds but either group fails to parse, nothing is logged and the
                ' function still returns False.
                If VersionNumberLine.Success Then

                    'Values were found which denote the file version.  Let's read them.
                    'The first value denotes the MAJOR version and that it is CIIv5
                    'The second value denotes the MINOR version.
                    If cHelper.TryParseDouble(VersionNumberLine.Groups(1).Value, MajorVersion) AndAlso _
                        cHelper.TryParseDouble(VersionNumberLine.Groups(2).Value, MinorVersion) Then

                        ' The comparison uses the parsed Double, so "5.00000" counts as 5 but
                        ' "5.1" does not.
                        If MajorVersion = 5 Then 'This file is a valid Coade V5 CII file.
                            outFileVersionMajor = eC2FileVersionMajor.V5
                            ' These are exact Double comparisons. "11.0000" parses to 11 and
                            ' selects V11, while a value such as 11.5 falls to Case Else. There it
                            ' is logged as unsupported, the minor version is set to Unknown, and
                            ' the function returns False.
                            Select Case MinorVersion
                                Case Is = 10
                                    outFileVersionMinor = eC2FileVersionMinor.V10
                                    ReturnValue = True
                                Case Is = 11
                                    outFileVersionMinor = eC2FileVersionMinor.V11
                                    ReturnValue = True
                                Case Is = 12
                                    outFileVersionMinor = eC2FileVersionMinor.V12
                                    ReturnValue = True
                                Case Else
                                    outFileVersionMinor = eC2FileVersionMinor.Unknown
                                    cLogManager.LogManager.AddMessage("An unsupported CII file version was encountered: " & MajorVersion.ToString() & " (" & MinorVersion.ToString() & ")", eMessageLevel.Error, inLoggerFont)
                                    ReturnValue = False
                            End Select
                        Else 'The file version is unsupported.
                            ' On this path neither out parameter is assigned, so both keep the
                            ' caller's values.
                            cLogManager.LogManager.AddMessage("An unsupported CII file version was encountered: " & MajorVersion.ToString(), eMessageLevel.Error, inLoggerFont)
                            ReturnValue = False
                        End If

                    End If

                Else 'No matches were found, apparently the file is not a Coade CII file.
                    ReturnValue = False
                End If

            Catch ex As Exception
                ' Any exception during matching or parsing is swallowed without logging and
                ' reported only as False.
                ReturnValue = False
            End Try

            Return ReturnValue

        End Function

    End Class

    ''' <summary>
    ''' Factory for major version 5 files. Each override builds the matching _V5 block class from
    ''' the given block data and the shared minor version, so this one class serves every supported
    ''' minor version.
    ''' </summary>
    Class cC2ModelFactory_V5
        Inherits cC2ModelFactory

        Friend Overrides Function CreateHeaderBlock_Version(inBlockGenerationData As cHeaderBlockGenerationData) As cC2HeaderBlock_Version
            Return New cC2HeaderBlock_Version_V5(inBlockGenerationData, m_VersionMinor)
        End Function

        Friend Overrides Function CreateHeaderBlock_Control(inBlockGenerationData As cHeaderBlockGenerationData) As cC2HeaderBlock_Control
            Return New cC2HeaderBlock_Control_V5(inBlockGenerationData, m_VersionMinor)
        End Function

        Friend Overrides Function CreateHeaderBlock_Elements(inBlockGenerationData As cHeaderBlockGenerationData) As cC2HeaderBlock_Elements
            Return New cC2HeaderBlock_Elements_V5(inBlockGenerationData, m_VersionMinor)
        End Function

        Friend Overrides Function CreateHeaderBlock_Bends(inBlockGenerationData As cHeaderBlockGenerationData) As cC2HeaderBlock_Bends
            Return New cC2HeaderBlock_Bends_V5(inBlockGenerationData, m_VersionMinor)
        End Function

        Friend Overrides Function CreateHeaderBlock_Rigid(inBlockGenerationData As cHeaderBlockGenerationData) As cC2HeaderBlock_Rigid
            Return New cC2HeaderBlock_Rigid_V5(inBlockGenerationData, m_VersionMinor)
        End Function

        Friend Overrides Function CreateHeaderBlock_ExpansionJoint(inBlockGenerationData As cHeaderBlockGenerationData) As cC2HeaderBlock_ExpansionJoint
            Return New cC2HeaderBlock_ExpansionJoint_V5(inBlockGenerationData, m_VersionMinor)
        End Function

        Friend Overrides Function CreateHeaderBlock_Restraint(inBlockGenerationData As cHeaderBlockGenerationData) As cC2HeaderBlock_Restraint
            Return New cC2HeaderBlock_Restraint_V5(inBlockGenerationData, m_VersionMinor)
        End Function

        Friend Overrides Function CreateHeaderBlock_Displacement(inBlockGenerationData As cHeaderBlockGenerationData) As cC2HeaderBlock_Displacement
            Return New cC2HeaderBlock_Displacement_V5(inBlockGenerationData, m_VersionMinor)
        End Function

        Friend Overrides Function CreateHeaderBlock_ForceMoment(inBlockGenerationData As cHeaderBlockGenerationData) As cC2HeaderBlock_ForceMoment
            Return New cC2HeaderBlock_ForceMoment_V5(inBlockGenerationData, m_VersionMinor)
        End Function

        Friend Overrides Function CreateHeaderBlock_Uniform(inBlockGenerationData As cHeaderBlockGenerationData) As cC2HeaderBlock_Uniform
            Return New cC2HeaderBlock_Uniform_V5(inBlockGenerationData, m_VersionMinor)
        End Function

        Friend Overrides Function CreateHeaderBlock_Wind(inBlockGenerationData As cHeaderBlockGenerationData) As cC2HeaderBlock_Wind
            Return New cC2HeaderBlock_Wind_V5(inBlockGenerationData, m_VersionMinor)
        End Function

        Friend Overrides Function CreateHeaderBlock_Offsets(inBlockGenerationData As cHeaderBlockGenerationData) As cC2HeaderBlock_Offsets
            Return New cC2HeaderBlock_Offsets_V5(inBlockGenerationData, m_VersionMinor)
        End Function

        Friend Overrides Function CreateHeaderBlock_Allowables(inBlockGenerationData As cHeaderBlockGenerationData) As cC2HeaderBlock_Allowables
            Return New cC2HeaderBlock_Allowables_V5(inBlockGenerationData, m_VersionMinor)
        End Function

        Friend Overrides Function CreateHeaderBlock_SIFTees(inBlockGenerationData As cHeaderBlockGenerationData) As cC2HeaderBlock_SIFTees
            Return New cC2HeaderBlock_SIFTees_V5(inBlockGenerationData, m_VersionMinor)
        End Function

        Friend Overrides Function CreateHeaderBlock_Reducers(inBlockGenerationData As cHeaderBlockGenerationData) As cC2HeaderBlock_Reducers
            Return New cC2HeaderBlock_Reducers_V5(inBlockGenerationData, m_VersionMinor)
        End Function

        Friend Overrides Function CreateHeaderBlock_Flanges(inBlockGenerationData As cHeaderBlockGenerationData) As cC2HeaderBlock_Flanges
            Return New cC2HeaderBlock_Flanges_V5(inBlockGenerationData, m_VersionMinor)
        End Function

        Friend Overrides Function CreateHeaderBlock_Equipment(inBlockGenerationData As cHeaderBlockGenerationData) As cC2HeaderBlock_Equipment
            Return New cC2HeaderBlock_Equipment_V5(inBlockGenerationData, m_VersionMinor)
        End Function

        Friend Overrides Function CreateHeaderBlock_Misc(inBlockGenerationData As cHeaderBlockGenerationData) As cC2HeaderBlock_Misc
            Return New cC2HeaderBlock_Misc_V5(inBlockGenerationData, m_VersionMinor)
        End Function

        Friend Overrides Function CreateHeaderBlock_UnitConversionData(inBlockGenerationData As cHeaderBlockGenerationData) As cC2HeaderBlock_UnitConversionData
            Return New cC2HeaderBlock_UnitConversionData_V5(inBlockGenerationData, m_VersionMinor)
        End Function

        Friend Overrides Function CreateHeaderBlock_CoordinateData(inBlockGenerationData As cHeaderBlockGenerationData) As cC2HeaderBlock_CoordinateData
            Return New cC2HeaderBlock_CoordinateData_V5(inBlockGenerationData, m_VersionMinor)
        End Function

    End Class

    ''' <summary>
    ''' Carries the input for one header block, as the raw text in Content and as a list of lines.
    ''' Nothing here keeps the two in step.
    ''' </summary>
    Public Class cHeaderBlockGenerationData
        Friend Content As String
        Friend Lines As List(Of String)

        ''' <summary>
        ''' Gives empty text and a new empty list, so this constructor never leaves either field as
        ''' Nothing.
        ''' </summary>
        Public Sub New()
            Content = ""
            Lines = New List(Of String)
        End Sub

        ''' <summary>
        ''' Stores the caller's list object itself rather than a copy, so later changes to that list
        ''' show through here. Nothing is stored as given.
        ''' </summary>
        Public Sub New(ByVal inContent As String, ByVal inLines As List(Of String))
            Content = inContent
            Lines = inLines
        End Sub
    End Class

End Namespace
