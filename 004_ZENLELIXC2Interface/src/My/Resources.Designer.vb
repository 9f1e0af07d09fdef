Option Strict On
Option Explicit On

Namespace My.Resources

    ''' <summary>
    ''' The project's resources from My/Resources.resx, read as strings.
    ''' </summary>
    <Global.Microsoft.VisualBasic.HideModuleNameAttribute()>
    Friend Module Resources

        Private resourceMan As Global.System.Resources.ResourceManager

        Private resourceCulture As Global.System.Globalization.CultureInfo

        Friend ReadOnly Property ResourceManager() As Global.System.Resources.ResourceManager
            Get
                If Object.ReferenceEquals(resourceMan, Nothing) Then
                    resourceMan = New Global.System.Resources.ResourceManager("ZENLELIX.C2Interface.Resources", GetType(Resources).Assembly)
                End If
                Return resourceMan
            End Get
        End Property

        Friend Property Culture() As Global.System.Globalization.CultureInfo
            Get
                Return resourceCulture
            End Get
            Set(ByVal value As Global.System.Globalization.CultureInfo)
                resourceCulture = value
            End Set
        End Property

        ''' <summary>
        ''' HTML page that the header blocks' ToHTML fill (Resources/CII_file_HTML_template.html).
        ''' </summary>
        Friend ReadOnly Property CII_file_HTML_template() As String
            Get
                Return ResourceManager.GetString("CII_file_HTML_template", resourceCulture)
            End Get
        End Property

        ''' <summary>
        ''' HTML page for the X3D view of the model (Resources/CII_file_X3D_HTML_template.html).
        ''' </summary>
        Friend ReadOnly Property CII_file_X3D_HTML_template() As String
            Get
                Return ResourceManager.GetString("CII_file_X3D_HTML_template", resourceCulture)
            End Get
        End Property

    End Module

End Namespace
