Imports System.ComponentModel

Namespace Global.ZENLELIX.ZenvoTia

    ''' <summary>
    ''' Converts enum values to the text shown for them: the value's Description attribute, or its
    ''' name where it has none.
    ''' </summary>
    Public Class cEnumTypeConverter

        ''' <summary>
        ''' The text for value. With nameOnly, the member name is returned and any Description is
        ''' ignored.
        ''' </summary>
        Public Shared Function GetEnumDescription(value As [Enum], nameOnly As Boolean) As String
            Dim name As String = value.ToString()
            If nameOnly Then Return name
            Dim member = value.GetType().GetField(name)
            If member IsNot Nothing Then
                Dim attribute = CType(System.Attribute.GetCustomAttribute(member, GetType(DescriptionAttribute)), DescriptionAttribute)
                If attribute IsNot Nothing Then Return attribute.Description
            End If
            Return name
        End Function

        ''' <summary>
        ''' The texts of all values of enumType, in the order of the values.
        ''' </summary>
        Public Shared Function GetEnumDescriptionList(enumType As Type) As String()
            Dim values As Array = [Enum].GetValues(enumType)
            Dim descriptions(values.Length - 1) As String
            For k = 0 To values.Length - 1
                descriptions(k) = GetEnumDescription(CType(values.GetValue(k), [Enum]), False)
            Next k
            Return descriptions
        End Function

    End Class

    ''' <summary>
    ''' The Yes/No choice used by Yes/No fields.
    ''' </summary>
    Public Class cYesNoTypeConverter

        Public Enum eYesNo
            <Description("No")> No = 0
            <Description("Yes")> Yes = 1
        End Enum

    End Class

End Namespace
