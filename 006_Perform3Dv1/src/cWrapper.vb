''' <summary>
''' Base class for all wrappers
''' </summary>
''' <typeparam name="T">Interface that is wrapped</typeparam>
Friend Class cWrapper(Of T As Class)
    Private m_objInner As T
    Private m_OAPIVersionNumberGUI As Double

    ''' <summary>
    ''' Constructor
    ''' </summary>
    ''' <param name="objInner">Inner COM (version-specific) object</param>
    Protected Sub New(objInner As Object, version As Double)
        ' TryCast yields Nothing instead of throwing when objInner does not implement T.
        m_objInner = TryCast(objInner, T)
        m_OAPIVersionNumberGUI = version
    End Sub

    ''' <summary>
    ''' Inner COM object
    ''' </summary>
    ''' <value></value>
    Protected ReadOnly Property ObjInner As T
        Get
            Return m_objInner
        End Get
    End Property


    ''' <summary>
    ''' Returns the OAPI Version Number of the controlling GUI of a COM server.  All COM servers based on this template 
    ''' By default, returns the Version number corresponding to Version 1 of the COM server
    ''' </summary>
    ''' <value></value>
    Protected ReadOnly Property OAPIVersionNumberGUI As Double
        Get
            Return m_OAPIVersionNumberGUI
        End Get
    End Property

    Protected Function CheckVersionMethod(versionImplementedPerform3D As Double) As Boolean
        Return CheckVersion(versionImplementedPerform3D, doThrow:=True)
    End Function
    Protected Function CheckVersionProperty(versionImplementedPerform3D As Double) As Boolean
        Return CheckVersion(versionImplementedPerform3D, doThrow:=False)
    End Function

    ''' <summary>
    ''' Used to check whether a method or property implemented in version versionImplementedPerform3D should perform the implemented code or throw an erro.
    ''' </summary>
    ''' <returns>False if the code should run; if not, throws an exception when doThrow is set, else returns True</returns>
    Private Function CheckVersion(versionImplementedPerform3D As Double, doThrow As Boolean) As Boolean


        Dim programName As String = "Perform3Dv1"

        ' Returns False (code may run) when the program's version is at least the required one.
        ' For example, a program at 1.002 with 1.001 required gives False.
        If Me.OAPIVersionNumberGUI < versionImplementedPerform3D Then
            If doThrow Then
                Dim fullMessage = String.Empty

                Try
                    ' Frame 2 skips CheckVersion and CheckVersionMethod to reach the wrapper
                    ' member that called them. The class name's first letter is then swapped for
                    ' "c", so wFoo becomes cFoo.
                    Dim met = New StackFrame(2, False).GetMethod()
                    Dim intfce = met.ReflectedType.Name
                    intfce = "c" & intfce.Substring(1) 'The GetMethod was being called in the cCOMWrapper, which is odd.

                    fullMessage = String.Format("Method {4}.{0} is not implemented by the program.{1}  Minimum {5} API version needed by client: {2}{1}  {5} API version implemented by program: {3}", met.Name, vbCrLf, versionImplementedPerform3D, Me.OAPIVersionNumberGUI, intfce, programName)
                Catch ex As Exception
                    ' If the stack walk fails, the exception still throws, only with a shorter
                    ' message.
                    fullMessage = String.Format("Method is not implemented by the program")
                End Try

                Throw New Exception(fullMessage)
            Else
                Return True
            End If
        Else
            Return False
        End If

    End Function

    ''' <summary>
    ''' Returns Nothing when the inner object is Nothing or the call throws; the exception is not
    ''' passed on.
    ''' </summary>
    Protected Function SafeProp(Of TRet As Class)(propertyFunc As Func(Of T, TRet)) As TRet
        Dim safeRet As TRet = Nothing

        Try
            If m_objInner IsNot Nothing Then
                safeRet = propertyFunc.Invoke(Me.ObjInner)
            End If
        Catch ex As Exception

        End Try

        Return safeRet
    End Function

End Class
