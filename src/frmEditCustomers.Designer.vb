Partial Class frmEditCustomers
Inherits System.Windows.Forms.Form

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
	Friend WithEvents dgEditCustomers As System.Windows.Forms.DataGrid
	Friend WithEvents Panel1 As System.Windows.Forms.Panel
	Friend WithEvents btnSave As System.Windows.Forms.Button
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
    Me.dgEditCustomers = New System.Windows.Forms.DataGrid
    Me.Panel1 = New System.Windows.Forms.Panel
    Me.btnSave = New System.Windows.Forms.Button
    CType(Me.dgEditCustomers, System.ComponentModel.ISupportInitialize).BeginInit()
    Me.Panel1.SuspendLayout()
    Me.SuspendLayout()
    '
    'dgEditCustomers
    '
    Me.dgEditCustomers.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                Or System.Windows.Forms.AnchorStyles.Left) _
                Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
    Me.dgEditCustomers.DataMember = ""
    Me.dgEditCustomers.HeaderForeColor = System.Drawing.SystemColors.ControlText
    Me.dgEditCustomers.Location = New System.Drawing.Point(0, 8)
    Me.dgEditCustomers.Name = "dgEditCustomers"
    Me.dgEditCustomers.Size = New System.Drawing.Size(832, 376)
    Me.dgEditCustomers.TabIndex = 0
    '
    'Panel1
    '
    Me.Panel1.Controls.Add(Me.btnSave)
    Me.Panel1.Location = New System.Drawing.Point(0, 384)
    Me.Panel1.Name = "Panel1"
    Me.Panel1.Size = New System.Drawing.Size(832, 56)
    Me.Panel1.TabIndex = 1
    '
    'btnSave
    '
    Me.btnSave.Location = New System.Drawing.Point(356, 16)
    Me.btnSave.Name = "btnSave"
    Me.btnSave.Size = New System.Drawing.Size(120, 24)
    Me.btnSave.TabIndex = 0
    Me.btnSave.Text = "Save"
    '
    'frmEditCustomers
    '
    Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
    Me.ClientSize = New System.Drawing.Size(832, 445)
    Me.Controls.Add(Me.Panel1)
    Me.Controls.Add(Me.dgEditCustomers)
    Me.Name = "frmEditCustomers"
    Me.Text = "Edit Customers"
    CType(Me.dgEditCustomers, System.ComponentModel.ISupportInitialize).EndInit()
    Me.Panel1.ResumeLayout(False)
    Me.ResumeLayout(False)

  End Sub

End Class
