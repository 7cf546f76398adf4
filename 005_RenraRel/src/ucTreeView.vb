Imports JalbeRa.Core

''' <summary>
''' Catalogue tree with check boxes. Loading is JalbeRa.Controls.Tree's (root SQL gives root_id,
''' the tree procedure gives id, text, has_children); the checked nodes are kept per form.
''' </summary>
Public Class ucTreeView
    Inherits UserControl

    Private ReadOnly tvTree As New TreeView With {.Dock = DockStyle.Fill, .CheckBoxes = True}
    Private mTree As JalbeRa.Controls.Tree
    Private sFormName As String = ""
    Private sRootText As String = ""

    Public Property ResourceManager As JalbeRa.Region.ResourceManager
    Public Property RootSQL As String

    Public Sub New()
        Controls.Add(tvTree)
        ' The handler is attached in code rather than with Handles, because tvTree is not declared
        ' WithEvents.
        AddHandler tvTree.AfterCheck, AddressOf tvTree_AfterCheck
    End Sub

    Public Sub Initialize(aFormName As String, aRootText As String, aConnection As JalbeRa.MySQL.Connection, aCheckBoxes As Boolean,
                          aRootSql As String, aTreeProcName As String, aCulture As String, aResourcesPath As String, Optional aBaseName As String = "resource")
        sFormName = aFormName
        sRootText = aRootText
        RootSQL = aRootSql
        tvTree.CheckBoxes = aCheckBoxes
        ' Tree receives a MySQL connection string built from aConnection's fields, not the
        ' connection object itself.
        Dim connectionString As String = "server=" & aConnection.Server & ";database=" & aConnection.Database & ";uid=" & aConnection.User &
            ";password=" & aConnection.Password & ";port=" & aConnection.Port & ";charset=utf8;convert zero datetime=True"
        ' mTree stays Nothing until Initialize runs, so TreeLoadMessage and FillTreeView must be
        ' called after it.
        mTree = New JalbeRa.Controls.Tree(tvTree, connectionString, aRootSql, aTreeProcName, aCulture, aResourcesPath, aBaseName)
    End Sub

    Public Sub TreeLoadMessage()
        mTree.TreeLoadMessage()
    End Sub

    ''' <summary>Loads the tree and checks again the nodes kept for the form.</summary>
    Public Sub FillTreeView()
        mTree.FillTreeView(sRootText)
        ' Commas are added on both sides so that only whole ids match. For example, a stored
        ' "1,12" becomes ",1,12,", which contains ",12," but not ",2,".
        Dim kept = "," & VelroroRegistry.GetVelroroParameter(sFormName & ".ucTreeView", "") & ","
        For Each node In AllNodes(tvTree.Nodes)
            ' Setting Checked from code raises AfterCheck with Action Unknown, so
            ' tvTree_AfterCheck returns at once. Only the stored nodes are checked, not their
            ' branches.
            If kept.Contains("," & NodeId(node) & ",") Then node.Checked = True
        Next
    End Sub

    Public Sub CheckAllTreeNodes()
        For Each node In AllNodes(tvTree.Nodes)
            node.Checked = True
        Next
    End Sub

    Public Sub ToRegistry()
        ' This writes the same per-form key that FillTreeView reads back, so the checked set
        ' returns the next time the tree is filled.
        VelroroRegistry.SetVelroroParameter(sFormName & ".ucTreeView", GetCheckedTreeList())
    End Sub

    ''' <summary>The ids of the checked nodes, comma separated.</summary>
    Public Function GetCheckedTreeList() As String
        ' Nodes without a Tag are left out even when checked. Ids come in depth-first order,
        ' parents before their children.
        Return String.Join(",", AllNodes(tvTree.Nodes).Where(Function(n) n.Checked AndAlso n.Tag IsNot Nothing).Select(Function(n) NodeId(n)))
    End Function

    Private Shared Function NodeId(aNode As TreeNode) As String
        ' The id is the part of the Tag before the first underscore. A Tag of "15_3" gives "15",
        ' and a Tag with no underscore is returned whole.
        Return Split(CStr(aNode.Tag), "_")(0)
    End Function

    ''' <summary>
    ''' The walk is lazy and pre-order: each node is yielded before its whole subtree, then its next
    ''' sibling follows.
    ''' </summary>
    Private Shared Iterator Function AllNodes(aNodes As TreeNodeCollection) As IEnumerable(Of TreeNode)
        For Each node As TreeNode In aNodes
            Yield node
            For Each child In AllNodes(node.Nodes)
                Yield child
            Next
        Next
    End Function

    ''' <summary>A node checked or unchecked by the user takes its branch with it.</summary>
    Private Sub tvTree_AfterCheck(sender As Object, e As TreeViewEventArgs)
        ' The assignments in the loop below raise AfterCheck again with Action Unknown, and this
        ' line returns those at once. That avoids re-walking each subtree, since the loop already
        ' covers every descendant.
        If e.Action = TreeViewAction.Unknown Then Exit Sub
        For Each child In AllNodes(e.Node.Nodes)
            child.Checked = e.Node.Checked
        Next
    End Sub
End Class
