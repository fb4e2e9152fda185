Partial Public Class QueryInterface
    Inherits System.Windows.Forms.Form
    Friend WithEvents Panel2 As System.Windows.Forms.Panel

    Friend WithEvents btnCancel As System.Windows.Forms.Button
    Friend WithEvents btnContinue As System.Windows.Forms.Button
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents GroupBox4 As System.Windows.Forms.GroupBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents cboMainTable As System.Windows.Forms.ComboBox
    Friend WithEvents chklistChild As System.Windows.Forms.CheckedListBox
    Friend WithEvents btnAddFilterItem As System.Windows.Forms.Button
    Friend WithEvents grpFilterItems As System.Windows.Forms.GroupBox
    Friend WithEvents Splitter1 As System.Windows.Forms.Splitter
    Friend WithEvents Splitter2 As System.Windows.Forms.Splitter
    Friend WithEvents Splitter3 As System.Windows.Forms.Splitter
    Friend WithEvents lblValue As System.Windows.Forms.Label
    Friend WithEvents lblOperator As System.Windows.Forms.Label
    Friend WithEvents lblField As System.Windows.Forms.Label
    Friend WithEvents btnRemoveFilterItem As System.Windows.Forms.Button
    Friend WithEvents lblTable As System.Windows.Forms.Label
    Friend WithEvents tvwColumnsUsed As System.Windows.Forms.TreeView
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents btnRemove As System.Windows.Forms.Button
    Friend WithEvents btnAdd As System.Windows.Forms.Button
    Friend WithEvents Splitter4 As System.Windows.Forms.Splitter
    Friend WithEvents tvwColumnsAvail As System.Windows.Forms.TreeView
    Friend WithEvents grpColumnsToDisplay As System.Windows.Forms.GroupBox
#Region " Windows Form Designer generated code "

    'Form overrides dispose to clean up the component list.
    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(QueryInterface))
        Me.Panel2 = New System.Windows.Forms.Panel
        Me.btnCancel = New System.Windows.Forms.Button
        Me.btnContinue = New System.Windows.Forms.Button
        Me.GroupBox1 = New System.Windows.Forms.GroupBox
        Me.cboMainTable = New System.Windows.Forms.ComboBox
        Me.Label1 = New System.Windows.Forms.Label
        Me.grpFilterItems = New System.Windows.Forms.GroupBox
        Me.btnRemoveFilterItem = New System.Windows.Forms.Button
        Me.lblTable = New System.Windows.Forms.Label
        Me.btnAddFilterItem = New System.Windows.Forms.Button
        Me.lblValue = New System.Windows.Forms.Label
        Me.lblOperator = New System.Windows.Forms.Label
        Me.lblField = New System.Windows.Forms.Label
        Me.GroupBox4 = New System.Windows.Forms.GroupBox
        Me.chklistChild = New System.Windows.Forms.CheckedListBox
        Me.Splitter1 = New System.Windows.Forms.Splitter
        Me.Splitter2 = New System.Windows.Forms.Splitter
        Me.Splitter3 = New System.Windows.Forms.Splitter
        Me.tvwColumnsUsed = New System.Windows.Forms.TreeView
        Me.Panel1 = New System.Windows.Forms.Panel
        Me.btnRemove = New System.Windows.Forms.Button
        Me.btnAdd = New System.Windows.Forms.Button
        Me.Splitter4 = New System.Windows.Forms.Splitter
        Me.tvwColumnsAvail = New System.Windows.Forms.TreeView
        Me.grpColumnsToDisplay = New System.Windows.Forms.GroupBox
        Me.Panel2.SuspendLayout()
        Me.GroupBox1.SuspendLayout()
        Me.grpFilterItems.SuspendLayout()
        Me.GroupBox4.SuspendLayout()
        Me.Panel1.SuspendLayout()
        Me.grpColumnsToDisplay.SuspendLayout()
        Me.SuspendLayout()
        '
        'Panel2
        '
        Me.Panel2.Controls.Add(Me.btnCancel)
        Me.Panel2.Controls.Add(Me.btnContinue)
        Me.Panel2.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.Panel2.Location = New System.Drawing.Point(0, 478)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Size = New System.Drawing.Size(792, 40)
        Me.Panel2.TabIndex = 10
        '
        'btnCancel
        '
        Me.btnCancel.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnCancel.Location = New System.Drawing.Point(628, 8)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.TabIndex = 10
        Me.btnCancel.Text = "Cancel"
        '
        'btnContinue
        '
        Me.btnContinue.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnContinue.Enabled = False
        Me.btnContinue.Location = New System.Drawing.Point(708, 8)
        Me.btnContinue.Name = "btnContinue"
        Me.btnContinue.TabIndex = 9
        Me.btnContinue.Text = "Continue"
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.cboMainTable)
        Me.GroupBox1.Controls.Add(Me.Label1)
        Me.GroupBox1.Dock = System.Windows.Forms.DockStyle.Top
        Me.GroupBox1.Location = New System.Drawing.Point(0, 0)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(792, 40)
        Me.GroupBox1.TabIndex = 11
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "Main Table"
        '
        'cboMainTable
        '
        Me.cboMainTable.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboMainTable.Location = New System.Drawing.Point(112, 12)
        Me.cboMainTable.Name = "cboMainTable"
        Me.cboMainTable.Size = New System.Drawing.Size(224, 21)
        Me.cboMainTable.TabIndex = 1
        '
        'Label1
        '
        Me.Label1.Location = New System.Drawing.Point(8, 16)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(100, 16)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "TableName"
        '
        'grpFilterItems
        '
        Me.grpFilterItems.Controls.Add(Me.btnRemoveFilterItem)
        Me.grpFilterItems.Controls.Add(Me.lblTable)
        Me.grpFilterItems.Controls.Add(Me.btnAddFilterItem)
        Me.grpFilterItems.Controls.Add(Me.lblValue)
        Me.grpFilterItems.Controls.Add(Me.lblOperator)
        Me.grpFilterItems.Controls.Add(Me.lblField)
        Me.grpFilterItems.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.grpFilterItems.Location = New System.Drawing.Point(0, 283)
        Me.grpFilterItems.Name = "grpFilterItems"
        Me.grpFilterItems.Size = New System.Drawing.Size(792, 96)
        Me.grpFilterItems.TabIndex = 15
        Me.grpFilterItems.TabStop = False
        Me.grpFilterItems.Text = "FIlter"
        '
        'btnRemoveFilterItem
        '
        Me.btnRemoveFilterItem.Location = New System.Drawing.Point(88, 16)
        Me.btnRemoveFilterItem.Name = "btnRemoveFilterItem"
        Me.btnRemoveFilterItem.TabIndex = 14
        Me.btnRemoveFilterItem.Text = "Remove"
        '
        'lblTable
        '
        Me.lblTable.Location = New System.Drawing.Point(280, 16)
        Me.lblTable.Name = "lblTable"
        Me.lblTable.TabIndex = 13
        Me.lblTable.Text = "Table"
        '
        'btnAddFilterItem
        '
        Me.btnAddFilterItem.Location = New System.Drawing.Point(8, 16)
        Me.btnAddFilterItem.Name = "btnAddFilterItem"
        Me.btnAddFilterItem.TabIndex = 12
        Me.btnAddFilterItem.Text = "Add"
        '
        'lblValue
        '
        Me.lblValue.Location = New System.Drawing.Point(656, 16)
        Me.lblValue.Name = "lblValue"
        Me.lblValue.TabIndex = 10
        Me.lblValue.Text = "Value"
        '
        'lblOperator
        '
        Me.lblOperator.Location = New System.Drawing.Point(544, 16)
        Me.lblOperator.Name = "lblOperator"
        Me.lblOperator.TabIndex = 8
        Me.lblOperator.Text = "Operator"
        '
        'lblField
        '
        Me.lblField.Location = New System.Drawing.Point(392, 16)
        Me.lblField.Name = "lblField"
        Me.lblField.TabIndex = 6
        Me.lblField.Text = "Field"
        '
        'GroupBox4
        '
        Me.GroupBox4.Controls.Add(Me.chklistChild)
        Me.GroupBox4.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.GroupBox4.Location = New System.Drawing.Point(0, 382)
        Me.GroupBox4.Name = "GroupBox4"
        Me.GroupBox4.Size = New System.Drawing.Size(792, 96)
        Me.GroupBox4.TabIndex = 17
        Me.GroupBox4.TabStop = False
        Me.GroupBox4.Text = "Children"
        '
        'chklistChild
        '
        Me.chklistChild.Dock = System.Windows.Forms.DockStyle.Fill
        Me.chklistChild.Location = New System.Drawing.Point(3, 16)
        Me.chklistChild.Name = "chklistChild"
        Me.chklistChild.Size = New System.Drawing.Size(786, 64)
        Me.chklistChild.TabIndex = 0
        '
        'Splitter1
        '
        Me.Splitter1.Dock = System.Windows.Forms.DockStyle.Top
        Me.Splitter1.Location = New System.Drawing.Point(0, 40)
        Me.Splitter1.Name = "Splitter1"
        Me.Splitter1.Size = New System.Drawing.Size(792, 3)
        Me.Splitter1.TabIndex = 18
        Me.Splitter1.TabStop = False
        '
        'Splitter2
        '
        Me.Splitter2.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.Splitter2.Location = New System.Drawing.Point(0, 280)
        Me.Splitter2.Name = "Splitter2"
        Me.Splitter2.Size = New System.Drawing.Size(792, 3)
        Me.Splitter2.TabIndex = 19
        Me.Splitter2.TabStop = False
        '
        'Splitter3
        '
        Me.Splitter3.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.Splitter3.Location = New System.Drawing.Point(0, 379)
        Me.Splitter3.Name = "Splitter3"
        Me.Splitter3.Size = New System.Drawing.Size(792, 3)
        Me.Splitter3.TabIndex = 20
        Me.Splitter3.TabStop = False
        '
        'tvwColumnsUsed
        '
        Me.tvwColumnsUsed.AllowDrop = True
        Me.tvwColumnsUsed.Dock = System.Windows.Forms.DockStyle.Fill
        Me.tvwColumnsUsed.ImageIndex = -1
        Me.tvwColumnsUsed.Location = New System.Drawing.Point(312, 16)
        Me.tvwColumnsUsed.Name = "tvwColumnsUsed"
        Me.tvwColumnsUsed.SelectedImageIndex = -1
        Me.tvwColumnsUsed.Size = New System.Drawing.Size(477, 221)
        Me.tvwColumnsUsed.TabIndex = 3
        '
        'Panel1
        '
        Me.Panel1.Controls.Add(Me.btnRemove)
        Me.Panel1.Controls.Add(Me.btnAdd)
        Me.Panel1.Dock = System.Windows.Forms.DockStyle.Left
        Me.Panel1.Location = New System.Drawing.Point(243, 16)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(69, 221)
        Me.Panel1.TabIndex = 2
        '
        'btnRemove
        '
        Me.btnRemove.Image = CType(resources.GetObject("btnRemove.Image"), System.Drawing.Image)
        Me.btnRemove.ImageAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btnRemove.Location = New System.Drawing.Point(8, 56)
        Me.btnRemove.Name = "btnRemove"
        Me.btnRemove.Size = New System.Drawing.Size(56, 40)
        Me.btnRemove.TabIndex = 1
        Me.btnRemove.Text = "Remove"
        Me.btnRemove.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'btnAdd
        '
        Me.btnAdd.Image = CType(resources.GetObject("btnAdd.Image"), System.Drawing.Image)
        Me.btnAdd.ImageAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btnAdd.Location = New System.Drawing.Point(8, 8)
        Me.btnAdd.Name = "btnAdd"
        Me.btnAdd.Size = New System.Drawing.Size(56, 40)
        Me.btnAdd.TabIndex = 0
        Me.btnAdd.Text = "Add"
        Me.btnAdd.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'Splitter4
        '
        Me.Splitter4.Location = New System.Drawing.Point(240, 16)
        Me.Splitter4.Name = "Splitter4"
        Me.Splitter4.Size = New System.Drawing.Size(3, 221)
        Me.Splitter4.TabIndex = 1
        Me.Splitter4.TabStop = False
        '
        'tvwColumnsAvail
        '
        Me.tvwColumnsAvail.AllowDrop = True
        Me.tvwColumnsAvail.Dock = System.Windows.Forms.DockStyle.Left
        Me.tvwColumnsAvail.ImageIndex = -1
        Me.tvwColumnsAvail.Location = New System.Drawing.Point(3, 16)
        Me.tvwColumnsAvail.Name = "tvwColumnsAvail"
        Me.tvwColumnsAvail.SelectedImageIndex = -1
        Me.tvwColumnsAvail.Size = New System.Drawing.Size(237, 221)
        Me.tvwColumnsAvail.TabIndex = 0
        '
        'grpColumnsToDisplay
        '
        Me.grpColumnsToDisplay.Controls.Add(Me.tvwColumnsUsed)
        Me.grpColumnsToDisplay.Controls.Add(Me.Panel1)
        Me.grpColumnsToDisplay.Controls.Add(Me.Splitter4)
        Me.grpColumnsToDisplay.Controls.Add(Me.tvwColumnsAvail)
        Me.grpColumnsToDisplay.Dock = System.Windows.Forms.DockStyle.Fill
        Me.grpColumnsToDisplay.Location = New System.Drawing.Point(0, 43)
        Me.grpColumnsToDisplay.Name = "grpColumnsToDisplay"
        Me.grpColumnsToDisplay.Size = New System.Drawing.Size(792, 240)
        Me.grpColumnsToDisplay.TabIndex = 13
        Me.grpColumnsToDisplay.TabStop = False
        Me.grpColumnsToDisplay.Text = "Columns To Display"
        '
        'QueryInterface
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.ClientSize = New System.Drawing.Size(792, 518)
        Me.Controls.Add(Me.Splitter2)
        Me.Controls.Add(Me.grpColumnsToDisplay)
        Me.Controls.Add(Me.Splitter1)
        Me.Controls.Add(Me.GroupBox1)
        Me.Controls.Add(Me.grpFilterItems)
        Me.Controls.Add(Me.Splitter3)
        Me.Controls.Add(Me.GroupBox4)
        Me.Controls.Add(Me.Panel2)
        Me.Name = "QueryInterface"
        Me.Text = "QueryInterface"
        Me.Panel2.ResumeLayout(False)
        Me.GroupBox1.ResumeLayout(False)
        Me.grpFilterItems.ResumeLayout(False)
        Me.GroupBox4.ResumeLayout(False)
        Me.Panel1.ResumeLayout(False)
        Me.grpColumnsToDisplay.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

#End Region
End Class
