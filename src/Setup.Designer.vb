Option Strict On

Partial Class Setup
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

	Private components As System.ComponentModel.IContainer

	' NOTE: The following procedure is required by the Windows Form Designer
	' It can be modified using the Windows Form Designer.  
	' Do not modify it using the code editor.
	Friend WithEvents Label2 As System.Windows.Forms.Label
	Friend WithEvents txtXMLFileName As System.Windows.Forms.TextBox
	Friend WithEvents btnCancel As System.Windows.Forms.Button
	Friend WithEvents btnContinue As System.Windows.Forms.Button
	Friend WithEvents Label3 As System.Windows.Forms.Label
	Friend WithEvents txtDatabaseName As System.Windows.Forms.TextBox
	Friend WithEvents txtServerName As System.Windows.Forms.TextBox
	Friend WithEvents Label1 As System.Windows.Forms.Label
	<System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
		Me.txtDatabaseName = New System.Windows.Forms.TextBox()
		Me.Label1 = New System.Windows.Forms.Label()
		Me.Label2 = New System.Windows.Forms.Label()
		Me.txtXMLFileName = New System.Windows.Forms.TextBox()
		Me.btnContinue = New System.Windows.Forms.Button()
		Me.btnCancel = New System.Windows.Forms.Button()
		Me.Label3 = New System.Windows.Forms.Label()
		Me.txtServerName = New System.Windows.Forms.TextBox()
		Me.SuspendLayout()
		'
		'txtDatabaseName
		'
		Me.txtDatabaseName.Anchor = CType(((System.Windows.Forms.AnchorStyles.Right Or System.Windows.Forms.AnchorStyles.Top) _
					Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
		Me.txtDatabaseName.Location = New System.Drawing.Point(128, 32)
		Me.txtDatabaseName.Name = "txtDatabaseName"
		Me.txtDatabaseName.Size = New System.Drawing.Size(152, 20)
		Me.txtDatabaseName.TabIndex = 1
		Me.txtDatabaseName.Text = "Northwind"
		'
		'Label1
		'
		Me.Label1.Location = New System.Drawing.Point(16, 32)
		Me.Label1.Name = "Label1"
		Me.Label1.TabIndex = 2
		Me.Label1.Text = "Database Name"
		'
		'Label2
		'
		Me.Label2.Location = New System.Drawing.Point(16, 56)
		Me.Label2.Name = "Label2"
		Me.Label2.TabIndex = 4
		Me.Label2.Text = "XMLFileName"
		'
		'txtXMLFileName
		'
		Me.txtXMLFileName.Anchor = CType(((System.Windows.Forms.AnchorStyles.Right Or System.Windows.Forms.AnchorStyles.Top) _
					Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
		Me.txtXMLFileName.Location = New System.Drawing.Point(128, 56)
		Me.txtXMLFileName.Name = "txtXMLFileName"
		Me.txtXMLFileName.Size = New System.Drawing.Size(152, 20)
		Me.txtXMLFileName.TabIndex = 3
		Me.txtXMLFileName.Text = "Relations.xml"
		'
		'btnContinue
		'
		Me.btnContinue.Enabled = False
		Me.btnContinue.Location = New System.Drawing.Point(208, 120)
		Me.btnContinue.Name = "btnContinue"
		Me.btnContinue.TabIndex = 5
		Me.btnContinue.Text = "Continue"
		'
		'btnCancel
		'
		Me.btnCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
		Me.btnCancel.Location = New System.Drawing.Point(128, 120)
		Me.btnCancel.Name = "btnCancel"
		Me.btnCancel.TabIndex = 6
		Me.btnCancel.Text = "Cancel"
		'
		'Label3
		'
		Me.Label3.Location = New System.Drawing.Point(16, 8)
		Me.Label3.Name = "Label3"
		Me.Label3.TabIndex = 8
		Me.Label3.Text = "Server Name"
		'
		'txtServerName
		'
		Me.txtServerName.Anchor = CType(((System.Windows.Forms.AnchorStyles.Right Or System.Windows.Forms.AnchorStyles.Top) _
					Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
		Me.txtServerName.Location = New System.Drawing.Point(128, 8)
		Me.txtServerName.Name = "txtServerName"
		Me.txtServerName.Size = New System.Drawing.Size(152, 20)
		Me.txtServerName.TabIndex = 7
		Me.txtServerName.Text = "dbserver.example"
		'
		'Setup
		'
		Me.AcceptButton = Me.btnContinue
		Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
		Me.CancelButton = Me.btnCancel
		Me.ClientSize = New System.Drawing.Size(296, 150)
		Me.Controls.Add(Me.Label3)
		Me.Controls.Add(Me.txtServerName)
		Me.Controls.Add(Me.txtXMLFileName)
		Me.Controls.Add(Me.txtDatabaseName)
		Me.Controls.Add(Me.btnCancel)
		Me.Controls.Add(Me.btnContinue)
		Me.Controls.Add(Me.Label2)
		Me.Controls.Add(Me.Label1)
		Me.Name = "Setup"
		Me.Text = "Setup"
		Me.ResumeLayout(False)

	End Sub

#End Region

End Class
