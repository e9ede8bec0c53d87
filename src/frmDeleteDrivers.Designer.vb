Partial Class frmDeleteDrivers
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
  Friend WithEvents clstDrivers As System.Windows.Forms.CheckedListBox
  Friend WithEvents Panel1 As System.Windows.Forms.Panel
  Friend WithEvents btnDeleteDrivers As System.Windows.Forms.Button
  Friend WithEvents cnnDeleteDrivers As System.Data.Odbc.OdbcConnection
  <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
    Me.clstDrivers = New System.Windows.Forms.CheckedListBox
    Me.Panel1 = New System.Windows.Forms.Panel
    Me.btnDeleteDrivers = New System.Windows.Forms.Button
    Me.cnnDeleteDrivers = New System.Data.Odbc.OdbcConnection
    Me.Panel1.SuspendLayout()
    Me.SuspendLayout()
    '
    'clstDrivers
    '
    Me.clstDrivers.CheckOnClick = True
    Me.clstDrivers.Location = New System.Drawing.Point(8, 8)
    Me.clstDrivers.Name = "clstDrivers"
    Me.clstDrivers.Size = New System.Drawing.Size(280, 199)
    Me.clstDrivers.TabIndex = 0
    '
    'Panel1
    '
    Me.Panel1.Controls.Add(Me.btnDeleteDrivers)
    Me.Panel1.Location = New System.Drawing.Point(0, 208)
    Me.Panel1.Name = "Panel1"
    Me.Panel1.Size = New System.Drawing.Size(288, 64)
    Me.Panel1.TabIndex = 1
    '
    'btnDeleteDrivers
    '
    Me.btnDeleteDrivers.Location = New System.Drawing.Point(88, 21)
    Me.btnDeleteDrivers.Name = "btnDeleteDrivers"
    Me.btnDeleteDrivers.Size = New System.Drawing.Size(112, 23)
    Me.btnDeleteDrivers.TabIndex = 0
    Me.btnDeleteDrivers.Text = "Delete Drivers"
    '
    'frmDeleteDrivers
    '
    Me.AutoScaleBaseSize = New System.Drawing.Size(6, 13)
    Me.ClientSize = New System.Drawing.Size(292, 273)
    Me.Controls.Add(Me.Panel1)
    Me.Controls.Add(Me.clstDrivers)
    Me.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.Name = "frmDeleteDrivers"
    Me.Text = "Delete Drivers"
    Me.Panel1.ResumeLayout(False)
    Me.ResumeLayout(False)

  End Sub

End Class
