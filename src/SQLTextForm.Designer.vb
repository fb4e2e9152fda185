Option Strict On

Partial Class SQLTextForm
    Inherits System.Windows.Forms.Form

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
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents txtSQLString As System.Windows.Forms.TextBox
    Friend WithEvents btnBack As System.Windows.Forms.Button
    Friend WithEvents btnContinue As System.Windows.Forms.Button
    Friend WithEvents btnCancel As System.Windows.Forms.Button
    Friend WithEvents lstParams As System.Windows.Forms.ListBox
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.btnCancel = New System.Windows.Forms.Button()
        Me.btnBack = New System.Windows.Forms.Button()
        Me.btnContinue = New System.Windows.Forms.Button()
        Me.txtSQLString = New System.Windows.Forms.TextBox()
        Me.lstParams = New System.Windows.Forms.ListBox()
        Me.Panel1.SuspendLayout()
        Me.SuspendLayout()
        '
        'Panel1
        '
        Me.Panel1.Controls.Add(Me.btnCancel)
        Me.Panel1.Controls.Add(Me.btnBack)
        Me.Panel1.Controls.Add(Me.btnContinue)
        Me.Panel1.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.Panel1.Location = New System.Drawing.Point(0, 234)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(292, 32)
        Me.Panel1.TabIndex = 12
        '
        'btnCancel
        '
        Me.btnCancel.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnCancel.Location = New System.Drawing.Point(136, 8)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.TabIndex = 14
        Me.btnCancel.Text = "Cancel"
        '
        'btnBack
        '
        Me.btnBack.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnBack.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnBack.Location = New System.Drawing.Point(56, 8)
        Me.btnBack.Name = "btnBack"
        Me.btnBack.TabIndex = 13
        Me.btnBack.Text = "<<Back"
        '
        'btnContinue
        '
        Me.btnContinue.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnContinue.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnContinue.Location = New System.Drawing.Point(212, 8)
        Me.btnContinue.Name = "btnContinue"
        Me.btnContinue.TabIndex = 12
        Me.btnContinue.Text = "Continue"
        '
        'txtSQLString
        '
        Me.txtSQLString.Dock = System.Windows.Forms.DockStyle.Fill
        Me.txtSQLString.Location = New System.Drawing.Point(0, 95)
        Me.txtSQLString.Multiline = True
        Me.txtSQLString.Name = "txtSQLString"
        Me.txtSQLString.Size = New System.Drawing.Size(292, 139)
        Me.txtSQLString.TabIndex = 13
        Me.txtSQLString.Text = ""
        '
        'lstParams
        '
        Me.lstParams.Dock = System.Windows.Forms.DockStyle.Top
        Me.lstParams.Location = New System.Drawing.Point(0, 0)
        Me.lstParams.Name = "lstParams"
        Me.lstParams.SelectionMode = System.Windows.Forms.SelectionMode.None
        Me.lstParams.Size = New System.Drawing.Size(292, 95)
        Me.lstParams.TabIndex = 14
        '
        'SQLTextForm
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.ClientSize = New System.Drawing.Size(292, 266)
        Me.Controls.Add(Me.txtSQLString)
        Me.Controls.Add(Me.lstParams)
        Me.Controls.Add(Me.Panel1)
        Me.Name = "SQLTextForm"
        Me.Text = "SQL Text"
        Me.Panel1.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

#End Region

End Class
