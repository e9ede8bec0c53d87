Partial Class frmAddDriver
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
  Friend WithEvents lblDriverID As System.Windows.Forms.Label
  Friend WithEvents txtDriverID As System.Windows.Forms.TextBox
  Friend WithEvents lblLastName As System.Windows.Forms.Label
  Friend WithEvents txtLastName As System.Windows.Forms.TextBox
  Friend WithEvents lblFirstName As System.Windows.Forms.Label
  Friend WithEvents txtFirstName As System.Windows.Forms.TextBox
  Friend WithEvents lblMiddleInitial As System.Windows.Forms.Label
  Friend WithEvents txtMiddleInitial As System.Windows.Forms.TextBox
  Friend WithEvents Panel1 As System.Windows.Forms.Panel
  Friend WithEvents btnAddDriver As System.Windows.Forms.Button
  Friend WithEvents cnnAddDriver As System.Data.Odbc.OdbcConnection
  <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
    Me.lblDriverID = New System.Windows.Forms.Label
    Me.txtDriverID = New System.Windows.Forms.TextBox
    Me.lblLastName = New System.Windows.Forms.Label
    Me.txtLastName = New System.Windows.Forms.TextBox
    Me.lblFirstName = New System.Windows.Forms.Label
    Me.txtFirstName = New System.Windows.Forms.TextBox
    Me.lblMiddleInitial = New System.Windows.Forms.Label
    Me.txtMiddleInitial = New System.Windows.Forms.TextBox
    Me.Panel1 = New System.Windows.Forms.Panel
    Me.btnAddDriver = New System.Windows.Forms.Button
    Me.cnnAddDriver = New System.Data.Odbc.OdbcConnection
    Me.Panel1.SuspendLayout()
    Me.SuspendLayout()
    '
    'lblDriverID
    '
    Me.lblDriverID.Location = New System.Drawing.Point(8, 16)
    Me.lblDriverID.Name = "lblDriverID"
    Me.lblDriverID.Size = New System.Drawing.Size(104, 16)
    Me.lblDriverID.TabIndex = 0
    Me.lblDriverID.Text = "Driver ID:"
    '
    'txtDriverID
    '
    Me.txtDriverID.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
    Me.txtDriverID.Location = New System.Drawing.Point(120, 14)
    Me.txtDriverID.MaxLength = 4
    Me.txtDriverID.Name = "txtDriverID"
    Me.txtDriverID.Size = New System.Drawing.Size(56, 20)
    Me.txtDriverID.TabIndex = 1
    Me.txtDriverID.Text = ""
    '
    'lblLastName
    '
    Me.lblLastName.Location = New System.Drawing.Point(8, 48)
    Me.lblLastName.Name = "lblLastName"
    Me.lblLastName.Size = New System.Drawing.Size(104, 16)
    Me.lblLastName.TabIndex = 2
    Me.lblLastName.Text = "Last Name:"
    '
    'txtLastName
    '
    Me.txtLastName.Location = New System.Drawing.Point(120, 46)
    Me.txtLastName.MaxLength = 20
    Me.txtLastName.Name = "txtLastName"
    Me.txtLastName.Size = New System.Drawing.Size(160, 20)
    Me.txtLastName.TabIndex = 3
    Me.txtLastName.Text = ""
    '
    'lblFirstName
    '
    Me.lblFirstName.Location = New System.Drawing.Point(8, 80)
    Me.lblFirstName.Name = "lblFirstName"
    Me.lblFirstName.Size = New System.Drawing.Size(104, 16)
    Me.lblFirstName.TabIndex = 4
    Me.lblFirstName.Text = "First Name:"
    '
    'txtFirstName
    '
    Me.txtFirstName.Location = New System.Drawing.Point(120, 78)
    Me.txtFirstName.MaxLength = 20
    Me.txtFirstName.Name = "txtFirstName"
    Me.txtFirstName.Size = New System.Drawing.Size(160, 20)
    Me.txtFirstName.TabIndex = 5
    Me.txtFirstName.Text = ""
    '
    'lblMiddleInitial
    '
    Me.lblMiddleInitial.Location = New System.Drawing.Point(8, 112)
    Me.lblMiddleInitial.Name = "lblMiddleInitial"
    Me.lblMiddleInitial.Size = New System.Drawing.Size(104, 16)
    Me.lblMiddleInitial.TabIndex = 6
    Me.lblMiddleInitial.Text = "Middle Initial:"
    '
    'txtMiddleInitial
    '
    Me.txtMiddleInitial.Location = New System.Drawing.Point(120, 110)
    Me.txtMiddleInitial.MaxLength = 1
    Me.txtMiddleInitial.Name = "txtMiddleInitial"
    Me.txtMiddleInitial.Size = New System.Drawing.Size(24, 20)
    Me.txtMiddleInitial.TabIndex = 7
    Me.txtMiddleInitial.Text = ""
    '
    'Panel1
    '
    Me.Panel1.Controls.Add(Me.btnAddDriver)
    Me.Panel1.Location = New System.Drawing.Point(0, 144)
    Me.Panel1.Name = "Panel1"
    Me.Panel1.Size = New System.Drawing.Size(288, 48)
    Me.Panel1.TabIndex = 8
    '
    'btnAddDriver
    '
    Me.btnAddDriver.Location = New System.Drawing.Point(88, 12)
    Me.btnAddDriver.Name = "btnAddDriver"
    Me.btnAddDriver.Size = New System.Drawing.Size(112, 23)
    Me.btnAddDriver.TabIndex = 0
    Me.btnAddDriver.Text = "Add Driver"
    '
    'frmAddDriver
    '
    Me.AutoScaleBaseSize = New System.Drawing.Size(6, 13)
    Me.ClientSize = New System.Drawing.Size(292, 193)
    Me.Controls.Add(Me.Panel1)
    Me.Controls.Add(Me.txtMiddleInitial)
    Me.Controls.Add(Me.lblMiddleInitial)
    Me.Controls.Add(Me.txtFirstName)
    Me.Controls.Add(Me.lblFirstName)
    Me.Controls.Add(Me.txtLastName)
    Me.Controls.Add(Me.lblLastName)
    Me.Controls.Add(Me.txtDriverID)
    Me.Controls.Add(Me.lblDriverID)
    Me.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.Name = "frmAddDriver"
    Me.StartPosition = System.Windows.Forms.FormStartPosition.Manual
    Me.Text = "Add Driver"
    Me.Panel1.ResumeLayout(False)
    Me.ResumeLayout(False)

  End Sub

End Class
