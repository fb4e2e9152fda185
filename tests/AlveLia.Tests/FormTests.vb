Public Class FormTests

    <Fact>
    Public Sub Setup_ContinueNeedsServerAndDatabaseNames_CancelCloses()
        Dim setup As New Setup()
        setup.Show()
        Assert.True(setup.btnContinue.Enabled)
        setup.txtServerName.Text = "  "
        Assert.False(setup.btnContinue.Enabled)
        setup.txtServerName.Text = "localhost"
        setup.txtDatabaseName.Text = ""
        Assert.False(setup.btnContinue.Enabled)
        setup.txtDatabaseName.Text = "Shop"
        setup.txtXMLFileName.Text = ""
        Assert.False(setup.btnContinue.Enabled)
        ' A file name of spaces is enough.
        setup.txtXMLFileName.Text = " "
        Assert.True(setup.btnContinue.Enabled)

        setup.btnCancel.PerformClick()
        Assert.True(setup.IsDisposed)
    End Sub

    <Fact>
    Public Sub QueryForm_ChoosingMainTable_ListsChildrenAndOpensItsNode()
        WhenShown(Of QueryInterface)(
          Sub() Call New QueryInterface().Show(WriteRelationsFile()),
          Sub(form)
              Assert.Equal({"Customers", "Orders", "Notes"}, form.cboMainTable.Items.Cast(Of String)())
              Assert.False(form.btnContinue.Enabled)
              form.tvwColumnsAvail.Nodes(1).Expand()
              form.cboMainTable.SelectedItem = "Customers"
              Assert.Equal({"Orders"}, form.chklistChild.Items.Cast(Of String)())
              Assert.Same(form.tvwColumnsAvail.Nodes(0), form.tvwColumnsAvail.SelectedNode)
              Assert.True(form.tvwColumnsAvail.Nodes(0).IsExpanded)
              Assert.False(form.tvwColumnsAvail.Nodes(1).IsExpanded)
              Assert.True(form.btnContinue.Enabled)
          End Sub)
    End Sub

    <Fact>
    Public Sub QueryForm_AddRemoveAndDrop_MoveTablesAndColumns()
        WhenShown(Of QueryInterface)(
          Sub() Call New QueryInterface().Show(WriteRelationsFile()),
          Sub(form)
              Dim avail As TreeView = form.tvwColumnsAvail
              Dim used As TreeView = form.tvwColumnsUsed
              ' An empty selection does nothing.
              form.btnRemove.PerformClick()
              Assert.Equal(0, used.Nodes.Count)

              ' One column makes its table's node; that node's columns then go back into the
              ' table's node there, leaving it empty.
              avail.SelectedNode = avail.Nodes(1).Nodes(2)
              form.btnAdd.PerformClick()
              Assert.Equal("Orders", used.Nodes(0).Text)
              Assert.Equal("Total", used.Nodes(0).Nodes(0).Text)
              Assert.Equal(2, avail.Nodes(1).Nodes.Count)
              used.SelectedNode = used.Nodes(0)
              form.btnRemove.PerformClick()
              Assert.Equal(0, used.Nodes(0).Nodes.Count)
              Assert.Equal({"Id", "CustomerId", "Total"}, avail.Nodes(1).Nodes.Cast(Of TreeNode)().Select(Function(n) n.Text))
              used.Nodes.Clear()

              ' A dropped table moves with its columns; a drop on its own tree does nothing.
              Drop(form, avail.Nodes(0), used)
              Assert.Equal("Customers", used.Nodes(0).Text)
              Assert.Equal(3, used.Nodes(0).Nodes.Count)
              Drop(form, used.Nodes(0), used)
              Assert.Equal(1, used.Nodes.Count)
              Assert.Equal(2, avail.Nodes.Count)
          End Sub)
    End Sub

    Private Sub Drop(ByVal form As QueryInterface, ByVal node As TreeNode, ByVal target As TreeView)
        Dim handler As Reflection.MethodInfo = GetType(QueryInterface).GetMethod("tvwColumnsUsed_DragDrop", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance)
        handler.Invoke(form, New Object() {target, New DragEventArgs(New DataObject(node), 0, 0, 0, DragDropEffects.Move, DragDropEffects.Move)})
    End Sub

    <Fact>
    Public Sub QueryForm_FilterRows_AddRemoveAndLayOut()
        WhenShown(Of QueryInterface)(
          Sub() Call New QueryInterface().Show(WriteRelationsFile()),
          Sub(form)
              ' Remove with no rows does nothing.
              form.btnRemoveFilterItem.PerformClick()
              form.btnAddFilterItem.PerformClick()
              form.btnAddFilterItem.PerformClick()
              Dim rows As FilterItemUserControl() = form.grpFilterItems.Controls.OfType(Of FilterItemUserControl)().ToArray()
              Assert.Equal(2, rows.Length)
              Assert.False(rows(0).cboConjugate.Visible)
              Assert.True(rows(1).cboConjugate.Visible)
              Assert.True(rows(1).Top > rows(0).Top)

              rows(0).cboTable.SelectedItem = "Orders"
              Assert.Equal({"Id", "CustomerId", "Total"}, rows(0).cboColumn.Items.Cast(Of String)())
              Assert.Contains("Not Equals", rows(0).cboOperator.Items.Cast(Of String)())

              form.ClientSize = New Drawing.Size(792, form.ClientSize.Height)
              Assert.Equal({155, 159, 317, 475, 633}, {form.lblTable.Width, form.lblTable.Left, form.lblField.Left, form.lblOperator.Left, form.lblValue.Left})
              Assert.Equal(786, rows(0).Width)

              form.btnRemoveFilterItem.PerformClick()
              Assert.Equal({rows(0)}, form.grpFilterItems.Controls.OfType(Of FilterItemUserControl)())
          End Sub)
    End Sub

    <Fact>
    Public Sub QueryForm_Continue_ShowsSQLAndParameters()
        WhenShown(Of QueryInterface)(
          Sub() Call New QueryInterface().Show(WriteRelationsFile()),
          Sub(form)
              form.cboMainTable.SelectedItem = "Customers"
              form.tvwColumnsAvail.SelectedNode = form.tvwColumnsAvail.Nodes(1).Nodes(2)
              form.btnAdd.PerformClick()
              form.btnAddFilterItem.PerformClick()
              Dim row As FilterItemUserControl = form.grpFilterItems.Controls.OfType(Of FilterItemUserControl)().Single()
              row.cboTable.SelectedItem = "Customers"
              row.cboColumn.SelectedItem = "City"
              row.cboOperator.SelectedItem = "Not Equals"
              row.txtValue.Text = "Porto"
              form.chklistChild.SetItemChecked(0, True)

              WhenShown(Of SQLTextForm)(
                Sub() form.btnContinue.PerformClick(),
                Sub(sqlForm)
                    Assert.Equal(
                      "SELECT [Orders].[Total] FROM [Customers] INNER JOIN [Orders] ON [Customers].[Id] = [Orders].[CustomerId] WHERE [Customers].[City] <> @Param1;" & vbCrLf & vbCrLf &
                      "SELECT [Orders].* FROM [Customers] INNER JOIN [Orders] ON [Customers].[Id] = [Orders].[CustomerId] WHERE [Customers].[City] <> @Param1;" & vbCrLf & vbCrLf,
                      sqlForm.txtSQLString.Text)
                    Assert.Equal({"@Param1" & vbTab & "Porto"}, sqlForm.lstParams.Items.Cast(Of String)())
                End Sub)
          End Sub)
    End Sub

End Class
