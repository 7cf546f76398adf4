' Loads a hierarchy from MySQL into a WinForms TreeView. The constructor stores the connection
' settings and resolves the root id once through a root query. FillTreeView reads that id again,
' adds a bold root node and hands it to PopulateTreeView. PopulateTreeView calls a stored
' procedure for the children of one parent id and recurses into every child flagged as having
' children. TreeLoadMessage replaces all nodes with one red, localized placeholder. Errors are
' passed to Core.Exception.ExceptionMessage, not thrown.
Imports MySql.Data.MySqlClient
Imports System.ComponentModel
Imports System.Resources

Namespace Controls

  Public Class Tree
    Private mCulture As Region.Culture
    Private sConnectionString As String
    Private sRootSql As String
    Private sTreeProcName As String
    Private mTreeView As TreeView
    ''' <summary>
    ''' Root id passed as the first argument of every procedure call; each FillTreeView call
    ''' replaces it.
    ''' </summary>
    Private iTreeRootId As Integer
    ''' <summary>
    ''' Root node created by the most recent FillTreeView.
    ''' </summary>
    Private mNode As TreeNode

    ''' <summary>
    ''' Failures here, including a failed root query, are reported rather than thrown, so the object
    ''' still exists with only the fields assigned before the failure.
    ''' </summary>
    Public Sub New(aTreeView As TreeView, aConnectionString As String, aRootSql As String, aTreeProcName As String, aCulture As String, aResourcesPath As String, Optional aBaseName As String = "resource")
      Try
        mTreeView = aTreeView
        mCulture = New Region.Culture(aCulture, aResourcesPath, aBaseName)
        sConnectionString = aConnectionString
        sRootSql = aRootSql
        sTreeProcName = aTreeProcName
        iTreeRootId = GetTreeRootId(aConnectionString, aRootSql)
      Catch ex As Exception
        Core.Exception.ExceptionMessage(ex.Message, "Controls.Tree.New")
      End Try
    End Sub

    Public ReadOnly Property TreeView As TreeView
      Get
        Return mTreeView
      End Get
    End Property


    Private Function GetTreeRootId(aConnectionString As String, aRootSql As String) As Integer
      ' Starts the result at -1, which is what comes back when the query returns no row or throws.
      GetTreeRootId = "-1"
      Try
        Using vCN As New MySqlConnection(aConnectionString)
          Using vCom As New MySqlCommand(aRootSql, vCN)
            ' Uses the configured timeout, or 300 seconds when that setting is empty.
            vCom.CommandTimeout = IIf(MySQL.ConnInfo.GetMySQLDataTimeout = "", "300", MySQL.ConnInfo.GetMySQLDataTimeout)
            vCN.Open()
            Using vRD As MySqlDataReader = vCom.ExecuteReader
              If vRD.Read() Then
                ' Only the root_id column of the first row is used; any further rows are ignored.
                GetTreeRootId = vRD.Item("root_id")
              End If
              vRD.Close()
            End Using
          End Using
        End Using
      Catch ex As Exception
        Core.Exception.ExceptionMessage(ex.Message, "Controls.Tree.GetTreeRootId")
      End Try
    End Function

    ''' <summary>
    ''' Each call opens its own connection. Row columns are read by position: 0 is the node id, 1
    ''' the display text, 2 a flag where "1" means the node has children.
    ''' </summary>
    Private Sub PopulateTreeView(inParentID As Integer, ByRef inTreeNode As TreeNode)
      Dim vCN As New MySqlConnection(sConnectionString)
      Dim vDataAdapter As New MySqlDataAdapter
      Dim vDataSet As New DataSet
      Dim objRow As DataRow
      ' Fill the DataSet.
      vDataAdapter.SelectCommand = New MySqlCommand("call " & sTreeProcName & "(" & iTreeRootId & ", " & inParentID & ")", vCN)
      vDataAdapter.SelectCommand.CommandTimeout = IIf(MySQL.ConnInfo.GetMySQLDataTimeout = "", "300", MySQL.ConnInfo.GetMySQLDataTimeout)
      ' Opened outside the Try, so a failed Open propagates to the caller; once open, Finally
      ' closes it whether or not Fill succeeds.
      vCN.Open()
      Try
        vDataAdapter.Fill(vDataSet, "treeview")
      Finally
        vCN.Close()
      End Try
      Try
        'The code below iterates through each row in the table, 
        'adding a new TreeNode for each. It also recursively adds 
        'all the children TreeNode objects.
        With vDataSet.Tables("treeview")
          For Each objRow In .Rows
            Dim vItemText As String = Trim(objRow(1))
            Dim vNewNode As New TreeNode(vItemText)
            inTreeNode.Nodes.Add(vNewNode)
            ' Tag holds "id_flag"; for example, id 12 with flag 1 gives "12_1".
            vNewNode.Tag = Convert.ToString(objRow(0)) & "_" & objRow(2)
            ' Only flagged rows are bolded and queried for children. Other rows stay leaves with
            ' no further database call, so each bold level costs one more procedure call.
            If CStr(CType(objRow, DataRow).Item(2)) = "1" Then
              vNewNode.NodeFont = New Font(mTreeView.Font, FontStyle.Bold)
              PopulateTreeView(objRow(0), vNewNode)
            End If
          Next
        End With
      Catch ex As Exception
        Core.Exception.ExceptionMessage(ex.Message, "Controls.Tree.PopulateTreeView")
      End Try
    End Sub
    Public Sub TreeLoadMessage()
      Try
        With mTreeView
          .Nodes.Clear()
          ' Text comes from the culture's resources under the key "Loading".
          .Nodes.Add(New TreeNode(mCulture.ResourceManager.GetResourceString("Loading", "Kraunasi...")))
          .Nodes(0).ForeColor = Color.Red
        End With
      Catch ex As Exception
        Core.Exception.ExceptionMessage(ex.Message, "Controls.Tree.TreeLoadMessage")
      End Try
    End Sub

    Public Sub FillTreeView(aRootText As String)
      Try
        With mTreeView
          ' Suspends redrawing while the tree is rebuilt; the EndUpdate in Finally pairs with it
          ' even when loading fails.
          .BeginUpdate()
          ' Read again on every fill, so a root changed in the database is picked up.
          iTreeRootId = GetTreeRootId(sConnectionString, sRootSql)
          .Nodes.Clear()
          'root label
          .Nodes.Add(New TreeNode(aRootText))
          mNode = .Nodes(0)
          mNode.Tag = iTreeRootId
          ' Overwrites the plain id with the same "id_flag" format the children use, so root id 5
          ' becomes "5_1".
          mNode.Tag = Convert.ToString(mNode.Tag) & "_1"
          mNode.NodeFont = New Font(mTreeView.Font, FontStyle.Bold)
          PopulateTreeView(iTreeRootId, mNode)
          ' Only the root is expanded; deeper nodes start collapsed.
          mNode.Expand()
          .SelectedNode = mNode
          .Focus()
        End With
      Catch ex As Exception
        Core.Exception.ExceptionMessage(ex.Message, "Controls.Tree.FillTreeView")
      Finally
        mTreeView.EndUpdate()
      End Try
    End Sub

  End Class
End Namespace
