' Loads an XML description of tables, lets the user pick a main table, child tables, display
' columns and filter rows, then turns those choices into a query and shows the generated SQL. Show
' loads the XML and fills the table combo and the available-columns tree before opening the form
' modally. Columns move between the two trees by drag and drop or by buttons, and MoveTreeNode
' keeps each column grouped under a table node of the same name. Filter rows are stacked user
' controls kept in creation order, and Continue gathers everything through BuildQuery.
Imports AlveLia.Utility
Partial Public Class QueryInterface
    ''' <summary>
    ''' Pixel gap between stacked filter rows and between the header labels.
    ''' </summary>
    Private Const margin As Integer = 4

    Private mxmldoc As Xml.XmlDocument
    ''' <summary>
    ''' Filter rows in the order added. The last entry is the bottom row, which both placing a new
    ''' row and removing one rely on.
    ''' </summary>
    Private mFilterItemUserControls As New ArrayList()

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call
    End Sub

    ''' <summary>
    ''' XmlDocument.Load throws on a missing or malformed file, so the form is not shown then.
    ''' </summary>
    Public Overloads Sub Show(ByVal xmlFileName As String)
        mxmldoc = New Xml.XmlDocument()
        mxmldoc.Load(xmlFileName)
        FillData()
        If Not mxmldoc Is Nothing Then
            Me.ShowDialog()
        End If
    End Sub

    ''' <summary>
    ''' Continue stays disabled until a main table has been chosen.
    ''' </summary>
    Private Sub cboMainTable_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cboMainTable.SelectedIndexChanged
        FillChildren(cboMainTable.Text, chklistChild)
        OpenTableNode(cboMainTable.Text, tvwColumnsAvail)
        btnContinue.Enabled = True
    End Sub

    Private Sub tvwColumnsAvail_ItemDrag(ByVal sender As Object, ByVal e As System.Windows.Forms.ItemDragEventArgs) Handles tvwColumnsAvail.ItemDrag
        DoDragDrop(e.Item, DragDropEffects.Move)
    End Sub

    ''' <summary>
    ''' Handles both trees, so either one can accept a drop.
    ''' </summary>
    Public Sub tvwColumnsUsed_DragEnter(ByVal sender As Object, ByVal e As System.Windows.Forms.DragEventArgs) Handles tvwColumnsAvail.DragEnter, tvwColumnsUsed.DragEnter
        e.Effect = DragDropEffects.Move
    End Sub

    ''' <summary>
    ''' The target is the sender and the source is the node's own tree. A drop back onto the same
    ''' tree is ignored by MoveTreeNode.
    ''' </summary>
    Private Sub tvwColumnsUsed_DragDrop(ByVal sender As Object, ByVal e As System.Windows.Forms.DragEventArgs) Handles tvwColumnsAvail.DragDrop, tvwColumnsUsed.DragDrop
        If e.Data.GetDataPresent("System.Windows.Forms.TreeNode", False) Then
            Dim destTreeView As TreeView = CType(sender, TreeView)
            Dim sourceTreeNode As TreeNode = CType(e.Data.GetData("System.Windows.Forms.TreeNode"), TreeNode)
            MoveTreeNode(sourceTreeNode, sourceTreeNode.TreeView, destTreeView)

        End If
    End Sub

    ''' <summary>
    ''' With nothing selected, SelectedNode is Nothing and MoveTreeNode does nothing.
    ''' </summary>
    Private Sub btnAdd_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnAdd.Click
        MoveTreeNode(tvwColumnsAvail.SelectedNode, tvwColumnsAvail, tvwColumnsUsed)
    End Sub

    Private Sub btnRemove_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnRemove.Click
        MoveTreeNode(tvwColumnsUsed.SelectedNode, tvwColumnsUsed, tvwColumnsAvail)
    End Sub

    Private Sub btnAddFilterItem_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnAddFilterItem.Click
        ' The second argument is False only for the first row. Example: if btnAddFilterItem.Bottom
        ' is 40, the first row's top is 44. If that row is 25 high, the next row's top is 44 + 25
        ' + 4 = 73.
        Dim filterItem As New FilterItemUserControl(mxmldoc, mFilterItemUserControls.Count > 0)
        Dim t As Integer
        If (mFilterItemUserControls.Count = 0) Then
            t = btnAddFilterItem.Bottom + margin
        Else
            t = CType(mFilterItemUserControls(mFilterItemUserControls.Count - 1), FilterItemUserControl).Bottom + margin
        End If

        filterItem.Top = t
        ' These are starting sizes only. grpFilterItems_Layout later sets left to 4 and width to
        ' the group width minus 6.
        filterItem.Width = Me.Width - 16
        filterItem.Left = 8
        grpFilterItems.Controls.Add(filterItem)
        filterItem.Visible = True
        mFilterItemUserControls.Add(filterItem)
    End Sub

    ''' <summary>
    ''' Removes the most recently added row, does nothing when there are none, and disposes the
    ''' removed control.
    ''' </summary>
    Private Sub btnRemoveFilterItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnRemoveFilterItem.Click
        If mFilterItemUserControls.Count = 0 Then
            Exit Sub
        End If
        Dim filterItem As FilterItemUserControl = CType(mFilterItemUserControls(mFilterItemUserControls.Count - 1), FilterItemUserControl)
        mFilterItemUserControls.Remove(filterItem)
        grpFilterItems.Controls.Remove(filterItem)
        filterItem.Dispose()
    End Sub

    Private Sub grpFilterItems_Layout(ByVal sender As Object, ByVal e As System.Windows.Forms.LayoutEventArgs) Handles grpFilterItems.Layout
        ' Splits the group width into fifths, with labels starting one fifth in. Example: a width
        ' of 500 gives w = 97, so the labels' left edges are 101, 201, 301 and 401.
        Dim w As Integer = grpFilterItems.Width \ 5 - 3
        lblTable.Width = w
        lblTable.Left = w + margin
        lblField.Left = lblTable.Right + margin - 1
        lblField.Width = w
        lblOperator.Left = lblField.Right + margin - 1
        lblOperator.Width = w
        lblValue.Left = lblOperator.Right + margin - 1
        lblValue.Width = w
        Dim filterItem As FilterItemUserControl
        For Each filterItem In mFilterItemUserControls
            filterItem.Left = margin
            filterItem.Width = grpFilterItems.Width - (margin * 2 - 2)
        Next filterItem
    End Sub

    ''' <summary>
    ''' The provider writes the SQL into the builder and collects parameter information, and both go
    ''' to SQLTextForm.
    ''' </summary>
    Private Sub btnContinue_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnContinue.Click
        Dim sqlTextForm As SQLTextForm
        Dim sqlText As New Text.StringBuilder()
        Dim sqlProvider As New BaseQuery.SQLProvider()
        Dim query As BaseQuery.Query


        sqlTextForm = New SQLTextForm()

        query = BuildQuery()

        sqlProvider.BuildQueryString(sqlText, query)
        sqlTextForm.Show(sqlText.ToString(), sqlProvider.ParameterInfoCollection)
    End Sub


    Private Sub FillData()
        FillTableNames(cboMainTable)
        Support.FillTreeView(tvwColumnsAvail, mxmldoc)
    End Sub

    Private Sub FillTableNames(ByVal cbo As ComboBox)
        Support.FillTableCombo(cbo, mxmldoc)
    End Sub


    Private Sub FillChildren(ByVal tableName As String, ByVal list As CheckedListBox)
        Dim child As Xml.XmlNode
        ' XPathLiteral quotes the name for use in the predicate. All descendant ChildTable
        ' elements of the matching Table are found, and the list is left empty if there are none.
        Dim childList As Xml.XmlNodeList = mxmldoc.SelectNodes("//Table[@Name=" & Utility.Tools.XPathLiteral(tableName) & "]//ChildTable")
        list.Items.Clear()
        For Each child In childList
            list.Items.Add(Utility.Tools.GetAttributeOrEmpty(child, "Name"))
        Next child
    End Sub

    ''' <summary>
    ''' Only top-level nodes are checked. Table nodes are expanded if they match and collapsed
    ''' otherwise, and nodes tagged otherwise are left as they are.
    ''' </summary>
    Private Sub OpenTableNode(ByVal tableName As String, ByVal tvw As TreeView)
        Dim tn As TreeNode
        For Each tn In tvw.Nodes
            If Not tn.Tag Is Nothing AndAlso TypeOf tn.Tag Is NodeType Then
                If CType(tn.Tag, NodeType) = NodeType.Table AndAlso tn.Text = tableName Then
                    tn.Expand()
                    tvw.SelectedNode = tn
                Else
                    tn.Collapse()
                End If
            End If
        Next tn
    End Sub

    ''' <summary>
    ''' Matches by text at the top level only and returns the first match, or Nothing.
    ''' </summary>
    Private Function FindTableNode(ByVal tableName As String, ByVal tvw As TreeView) As TreeNode
        For Each tn As TreeNode In tvw.Nodes
            If tn.Text = tableName Then
                Return tn
            End If
        Next tn
        Return Nothing
    End Function


    Private Sub MoveTreeNode(ByVal tvwNodeToMove As TreeNode, ByVal moveTo As TreeNodeCollection)
        ' The clone carries the node's subtree into the new collection before the original leaves
        ' its tree.
        moveTo.Add(CType(tvwNodeToMove.Clone(), TreeNode))
        tvwNodeToMove.Remove()
    End Sub

    Private Sub MoveTreeNode(ByVal tvwNode As TreeNode, ByVal sourceTreeView As TreeView, ByVal destTreeView As TreeView)
        ' Ignores a missing node, a move within one tree and nodes without a NodeType tag.
        If Not tvwNode Is Nothing AndAlso Not destTreeView Is sourceTreeView AndAlso Not tvwNode.Tag Is Nothing AndAlso TypeOf tvwNode.Tag Is NodeType Then
            Dim destTn As TreeNode
            Dim tableName As String
            ' If the destination has no table of this name, the whole table node moves. Otherwise
            ' its columns are merged into the existing one, leaving an empty table node behind.
            If CType(tvwNode.Tag, NodeType) = NodeType.Table Then
                tableName = tvwNode.Text
                destTn = FindTableNode(tableName, destTreeView)
                If destTn Is Nothing Then
                    'move the entire table
                    MoveTreeNode(tvwNode, destTreeView.Nodes)
                Else
                    'move each child to the destination table
                    Dim childNodes(tvwNode.Nodes.Count - 1) As TreeNode
                    ' The children are copied into an array first because each move removes a node
                    ' from tvwNode.Nodes and would upset direct iteration.
                    tvwNode.Nodes.CopyTo(childNodes, 0)
                    For Each tn As TreeNode In childNodes
                        MoveTreeNode(tn, destTn.Nodes)
                    Next
                End If
            Else
                'It is a column
                tableName = tvwNode.Parent.Text
                ' Relies on a column node sitting under its table node, whose text names the
                ' table.
                destTn = FindTableNode(tableName, destTreeView)
                If destTn Is Nothing Then
                    'create the table node, child it & move it
                    destTn = New TreeNode(tableName)
                    ' The Table tag lets later moves, lookups and OpenTableNode treat this node as
                    ' a table.
                    destTn.Tag = NodeType.Table
                    destTreeView.Nodes.Add(destTn)
                End If

                'child the column to the table node
                MoveTreeNode(tvwNode, destTn.Nodes)
            End If
        End If
    End Sub

    ''' <summary>
    ''' Display columns follow the order of the used tree, filters follow row creation order, and
    ''' children come from the checked items.
    ''' </summary>
    Private Function BuildQuery() As BaseQuery.Query
        Dim query As New BaseQuery.Query(mxmldoc, cboMainTable.Text)
        Dim tableName As String
        Dim tn As TreeNode
        Dim tnChild As TreeNode
        For Each tn In tvwColumnsUsed.Nodes
            tableName = tn.Text
            For Each tnChild In tn.Nodes
                query.DisplayColumns.add(New BaseQuery.DisplayColumn(tableName, tnChild.Text))
            Next
        Next

        Dim filterItem As FilterItemUserControl
        For Each filterItem In mFilterItemUserControls
            Dim addFilterItem As New BaseQuery.FilterItem()
            addFilterItem.Conjugation = filterItem.Conjugation
            addFilterItem.Table = filterItem.TableName
            addFilterItem.Column = filterItem.ColumnName
            addFilterItem.Operator = filterItem.Operator
            addFilterItem.Value = filterItem.Value
            query.Filter.FilterItems.Add(addFilterItem)
        Next

        Dim childTable As String
        For Each childTable In chklistChild.CheckedItems
            query.Children.Add(childTable)
        Next
        Return query
    End Function
End Class
