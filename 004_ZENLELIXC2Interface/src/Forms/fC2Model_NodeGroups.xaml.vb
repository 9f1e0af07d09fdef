' Lists the model's node groups for viewing. Four prepared report strings go into text boxes, and
' a tree is built with each group at the top level. Each node sits under its group, and two
' children under each node show its delta and absolute coordinates. The caller must set C2Model
' before the window loads, since Window_Loaded reads it straight away.
Imports System.Windows
Imports System.Windows.Controls

Namespace Forms
Public Class fC2Model_NodeGroups

    Public Property C2Model As cC2Model

    Private Sub Window_Loaded(sender As Object, e As RoutedEventArgs)
        ' The four reports are already-formatted text taken as they stand from the node-group
        ' collection; nothing is computed here.
        txtNodeGroups1.Text = C2Model.NodeGroups.Report1
        txtNodeGroups2.Text = C2Model.NodeGroups.Report2
        txtNodeGroups3.Text = C2Model.NodeGroups.Report3
        txtNodeGroups4.Text = C2Model.NodeGroups.Report4

        UpdateTreeView()
    End Sub

    Private Sub btnClose_Click(sender As Object, e As RoutedEventArgs) Handles btnClose.Click
        MyBase.Close()
    End Sub
    ''' <summary>
    ''' Only adds items and never clears the tree, so calling it a second time would duplicate every
    ''' entry; it runs once, from Window_Loaded.
    ''' </summary>
    Private Sub UpdateTreeView()

        For i = 0 To C2Model.NodeGroups.NodeGroups.Count - 1

            Dim treeView_Item_Level1 = New TreeViewItem
            treeView_Item_Level1.Header = C2Model.NodeGroups.NodeGroups(i).ToString
            tvTreeView.Items.Add(treeView_Item_Level1)

            ' A group with no nodes still appears as a leaf with no children.
            For j = 0 To C2Model.NodeGroups.NodeGroups(i).Nodes.Count - 1

                Dim treeView_Item_Level2 = New TreeViewItem
                treeView_Item_Level2.Header = C2Model.NodeGroups.NodeGroups(i).Nodes(j).ToString
                treeView_Item_Level1.Items.Add(treeView_Item_Level2)

                ' Every node gets exactly two children: first the dX/dY/dZ line, then the X/Y/Z
                ' line. The numbers use default Double-to-string formatting.
                Dim treeView_Item_Level3a = New TreeViewItem
                treeView_Item_Level3a.Header = String.Format("[dX, dY, dZ] = {0}, {1}, {2}", C2Model.NodeGroups.NodeGroups(i).Nodes(j).dX, C2Model.NodeGroups.NodeGroups(i).Nodes(j).dY, C2Model.NodeGroups.NodeGroups(i).Nodes(j).dZ)
                treeView_Item_Level2.Items.Add(treeView_Item_Level3a)

                Dim treeView_Item_Level3b = New TreeViewItem
                treeView_Item_Level3b.Header = String.Format("[X, Y, Z] = {0}, {1}, {2}", C2Model.NodeGroups.NodeGroups(i).Nodes(j).X, C2Model.NodeGroups.NodeGroups(i).Nodes(j).Y, C2Model.NodeGroups.NodeGroups(i).Nodes(j).Z)
                treeView_Item_Level2.Items.Add(treeView_Item_Level3b)

            Next
        Next
    End Sub
End Class
End Namespace
