Partial Public Class FilterItemUserControl

    'UserControl overrides dispose to clean up the component list.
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

    Friend WithEvents cboConjugate As System.Windows.Forms.ComboBox
    Friend WithEvents cboOperator As System.Windows.Forms.ComboBox
    Friend WithEvents txtValue As System.Windows.Forms.TextBox
    Friend WithEvents cboTable As System.Windows.Forms.ComboBox
    Friend WithEvents cboColumn As System.Windows.Forms.ComboBox

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.cboConjugate = New System.Windows.Forms.ComboBox
        Me.cboOperator = New System.Windows.Forms.ComboBox
        Me.txtValue = New System.Windows.Forms.TextBox
        Me.cboTable = New System.Windows.Forms.ComboBox
        Me.cboColumn = New System.Windows.Forms.ComboBox
        Me.SuspendLayout()
        '
        'cboConjugate
        '
        Me.cboConjugate.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboConjugate.Location = New System.Drawing.Point(0, 0)
        Me.cboConjugate.Name = "cboConjugate"
        Me.cboConjugate.Size = New System.Drawing.Size(80, 21)
        Me.cboConjugate.TabIndex = 16
        '
        'cboOperator
        '
        Me.cboOperator.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboOperator.Location = New System.Drawing.Point(264, 0)
        Me.cboOperator.Name = "cboOperator"
        Me.cboOperator.Size = New System.Drawing.Size(80, 21)
        Me.cboOperator.TabIndex = 14
        '
        'txtValue
        '
        Me.txtValue.Location = New System.Drawing.Point(344, 0)
        Me.txtValue.Name = "txtValue"
        Me.txtValue.TabIndex = 13
        Me.txtValue.Text = ""
        '
        'cboTable
        '
        Me.cboTable.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboTable.Location = New System.Drawing.Point(80, 0)
        Me.cboTable.Name = "cboTable"
        Me.cboTable.Size = New System.Drawing.Size(88, 21)
        Me.cboTable.TabIndex = 17
        '
        'cboColumn
        '
        Me.cboColumn.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboColumn.Location = New System.Drawing.Point(168, 0)
        Me.cboColumn.Name = "cboColumn"
        Me.cboColumn.Size = New System.Drawing.Size(88, 21)
        Me.cboColumn.TabIndex = 18
        '
        'FilterItem
        '
        Me.Controls.Add(Me.cboColumn)
        Me.Controls.Add(Me.cboTable)
        Me.Controls.Add(Me.cboConjugate)
        Me.Controls.Add(Me.cboOperator)
        Me.Controls.Add(Me.txtValue)
        Me.Name = "FilterItem"
        Me.Size = New System.Drawing.Size(448, 24)
        Me.ResumeLayout(False)

    End Sub

End Class
