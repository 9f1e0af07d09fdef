Namespace Global.ZENLELIX.ZenvoTia

    ''' <summary>
    ''' Makes objects from the full name of their class.
    ''' </summary>
    Public Class cObjectFactory

        ''' <summary>
        ''' A new instance, made with the parameterless constructor, of the class whose full name
        ''' is fullTypeName in any assembly loaded in this application. Nothing when no loaded
        ''' assembly has that class.
        ''' </summary>
        Public Shared Function NewObjectAny(fullTypeName As String) As Object
            For Each myAssembly In AppDomain.CurrentDomain.GetAssemblies()
                Dim myType As Type = myAssembly.GetType(fullTypeName, False)
                If myType IsNot Nothing Then
                    Return Activator.CreateInstance(myType)
                End If
            Next myAssembly
            Return Nothing
        End Function

    End Class

End Namespace
