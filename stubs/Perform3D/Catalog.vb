' Stand-in for the Perform3D program's lists of materials, cross sections, strength sections and
' components, and for its analysis results. Each Add method keeps the item it is given, each getter
' hands back the names of the items that its Add methods kept, and every other member (those of the
' analysis results) refuses: the stand-in runs no analysis, so it holds no analysis series to select,
' and each Read, with none selected, gives 0 rows, 0 columns and an empty array.
Imports System.Reflection
Imports System.Runtime.InteropServices
Imports System.Runtime.Remoting.Messaging
Imports System.Runtime.Remoting.Proxies
Imports Perform3Dv1

Public Class Catalog
    Inherits RealProxy

    ''' <summary>The model's items by list name; an item maps each parameter name to the value given.</summary>
    Private ReadOnly m_Lists As Dictionary(Of String, List(Of Dictionary(Of String, Object)))
    ''' <summary>The list that each Add method adds to and each getter reads.</summary>
    Private ReadOnly m_ListOf As New Dictionary(Of String, String)

    Public Shared Function Create(Of T)(lists As Dictionary(Of String, List(Of Dictionary(Of String, Object)))) As T
        Return DirectCast(New Catalog(GetType(T), lists).GetTransparentProxy(), T)
    End Function

    Private Sub New(api As Type, lists As Dictionary(Of String, List(Of Dictionary(Of String, Object))))
        MyBase.New(api)
        m_Lists = lists
        ' The API declares a run of Add methods before the run of getters that list their items, in
        ' the same order; where a run has more Add methods than getters, each getter takes a share.
        Dim adds As New List(Of String), gets As New List(Of String)
        For Each m In api.GetMethods().OrderBy(Function(x) x.GetCustomAttribute(Of DispIdAttribute)().Value)
            If m.Name.StartsWith("Get") Then
                gets.Add(m.Name)
            Else
                If gets.Count > 0 Then Pair(api.Name, adds, gets)
                If m.Name.StartsWith("Add") Then adds.Add(m.Name)
            End If
        Next
        Pair(api.Name, adds, gets)
    End Sub

    Private Sub Pair(api As String, adds As List(Of String), gets As List(Of String))
        Dim share = Math.Max(1, adds.Count \ Math.Max(1, gets.Count))
        For i = 0 To adds.Count - 1
            m_ListOf(adds(i)) = api & "." & If(i \ share < gets.Count, gets(i \ share), adds(i))
        Next
        For Each g In gets
            m_ListOf(g) = api & "." & g
        Next
        adds.Clear()
        gets.Clear()
    End Sub

    Public Overrides Function Invoke(msg As IMessage) As IMessage
        Dim c = DirectCast(msg, IMethodCallMessage)
        Dim args = c.Args, params = c.MethodBase.GetParameters()
        Dim listName As String = Nothing, code = eReturnCode.NoError
        If m_ListOf.TryGetValue(c.MethodName, listName) Then
            If Not m_Lists.ContainsKey(listName) Then m_Lists(listName) = New List(Of Dictionary(Of String, Object))
            Dim items = m_Lists(listName)
            If c.MethodName.StartsWith("Add") Then
                items.Add(params.ToDictionary(Function(p) p.Name, Function(p) args(p.Position)))
                args(args.Length - 1) = items.Count ' Out...Index
            Else
                ' Getters take NumberItems and the names; any further argument filters the items.
                Dim names = items.Where(Function(item) params.Skip(2).All(Function(p) Equals(item(p.Name), args(p.Position)))).
                                  Select(Function(item) CStr(item("Name"))).ToArray()
                args(0) = names.Length
                args(1) = names
            End If
        Else
            code = eReturnCode.UnspecifiedError
            If c.MethodName.StartsWith("Read") Then args(0) = 0 : args(1) = 0 : args(2) = New String() {}
        End If
        Return New ReturnMessage(CInt(code), args, args.Length, c.LogicalCallContext, c)
    End Function
End Class
