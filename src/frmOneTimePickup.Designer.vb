Partial Class frmOneTimePickup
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
  Friend WithEvents lblCustomerID As System.Windows.Forms.Label
  Friend WithEvents txtInputCustomerID As System.Windows.Forms.TextBox
  Friend WithEvents lblCustomerName As System.Windows.Forms.Label
  Friend WithEvents txtInputCustomerName As System.Windows.Forms.TextBox
  Friend WithEvents lblComment As System.Windows.Forms.Label
  Friend WithEvents txtComment As System.Windows.Forms.TextBox
  Friend WithEvents lblPickupDate As System.Windows.Forms.Label
  Friend WithEvents dpkrPickupDate As System.Windows.Forms.DateTimePicker
  Friend WithEvents Panel1 As System.Windows.Forms.Panel
  Friend WithEvents btnSave As System.Windows.Forms.Button
  <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
    Me.lblCustomerID = New System.Windows.Forms.Label
    Me.txtInputCustomerID = New System.Windows.Forms.TextBox
    Me.lblCustomerName = New System.Windows.Forms.Label
    Me.txtInputCustomerName = New System.Windows.Forms.TextBox
    Me.lblComment = New System.Windows.Forms.Label
    Me.txtComment = New System.Windows.Forms.TextBox
    Me.lblPickupDate = New System.Windows.Forms.Label
    Me.dpkrPickupDate = New System.Windows.Forms.DateTimePicker
    Me.Panel1 = New System.Windows.Forms.Panel
    Me.btnSave = New System.Windows.Forms.Button
    Me.Panel1.SuspendLayout()
    Me.SuspendLayout()
    '
    'lblCustomerID
    '
    Me.lblCustomerID.Location = New System.Drawing.Point(8, 16)
    Me.lblCustomerID.Name = "lblCustomerID"
    Me.lblCustomerID.Size = New System.Drawing.Size(96, 16)
    Me.lblCustomerID.TabIndex = 0
    Me.lblCustomerID.Text = "Customer ID:"
    '
    'txtInputCustomerID
    '
    Me.txtInputCustomerID.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
    Me.txtInputCustomerID.Location = New System.Drawing.Point(112, 14)
    Me.txtInputCustomerID.MaxLength = 10
    Me.txtInputCustomerID.Name = "txtInputCustomerID"
    Me.txtInputCustomerID.Size = New System.Drawing.Size(96, 20)
    Me.txtInputCustomerID.TabIndex = 1
    Me.txtInputCustomerID.Text = ""
    '
    'lblCustomerName
    '
    Me.lblCustomerName.Location = New System.Drawing.Point(8, 48)
    Me.lblCustomerName.Name = "lblCustomerName"
    Me.lblCustomerName.Size = New System.Drawing.Size(96, 16)
    Me.lblCustomerName.TabIndex = 2
    Me.lblCustomerName.Text = "Customer:"
    '
    'txtInputCustomerName
    '
    Me.txtInputCustomerName.Location = New System.Drawing.Point(112, 46)
    Me.txtInputCustomerName.Name = "txtInputCustomerName"
    Me.txtInputCustomerName.ReadOnly = True
    Me.txtInputCustomerName.Size = New System.Drawing.Size(200, 20)
    Me.txtInputCustomerName.TabIndex = 3
    Me.txtInputCustomerName.TabStop = False
    Me.txtInputCustomerName.Text = ""
    '
    'lblComment
    '
    Me.lblComment.Location = New System.Drawing.Point(8, 80)
    Me.lblComment.Name = "lblComment"
    Me.lblComment.Size = New System.Drawing.Size(96, 16)
    Me.lblComment.TabIndex = 4
    Me.lblComment.Text = "Comment:"
    '
    'txtComment
    '
    Me.txtComment.Location = New System.Drawing.Point(112, 78)
    Me.txtComment.MaxLength = 30
    Me.txtComment.Name = "txtComment"
    Me.txtComment.Size = New System.Drawing.Size(200, 20)
    Me.txtComment.TabIndex = 5
    Me.txtComment.Text = ""
    '
    'lblPickupDate
    '
    Me.lblPickupDate.Location = New System.Drawing.Point(8, 112)
    Me.lblPickupDate.Name = "lblPickupDate"
    Me.lblPickupDate.Size = New System.Drawing.Size(96, 16)
    Me.lblPickupDate.TabIndex = 6
    Me.lblPickupDate.Text = "Pickup Date:"
    '
    'dpkrPickupDate
    '
    Me.dpkrPickupDate.Format = System.Windows.Forms.DateTimePickerFormat.Short
    Me.dpkrPickupDate.Location = New System.Drawing.Point(112, 110)
    Me.dpkrPickupDate.Name = "dpkrPickupDate"
    Me.dpkrPickupDate.Size = New System.Drawing.Size(112, 20)
    Me.dpkrPickupDate.TabIndex = 7
    '
    'Panel1
    '
    Me.Panel1.Controls.Add(Me.btnSave)
    Me.Panel1.Location = New System.Drawing.Point(0, 144)
    Me.Panel1.Name = "Panel1"
    Me.Panel1.Size = New System.Drawing.Size(328, 48)
    Me.Panel1.TabIndex = 8
    '
    'btnSave
    '
    Me.btnSave.Location = New System.Drawing.Point(108, 12)
    Me.btnSave.Name = "btnSave"
    Me.btnSave.Size = New System.Drawing.Size(112, 23)
    Me.btnSave.TabIndex = 0
    Me.btnSave.Text = "Save"
    '
    'frmOneTimePickup
    '
    Me.AutoScaleBaseSize = New System.Drawing.Size(6, 13)
    Me.ClientSize = New System.Drawing.Size(328, 193)
    Me.Controls.Add(Me.Panel1)
    Me.Controls.Add(Me.dpkrPickupDate)
    Me.Controls.Add(Me.lblPickupDate)
    Me.Controls.Add(Me.txtComment)
    Me.Controls.Add(Me.lblComment)
    Me.Controls.Add(Me.txtInputCustomerName)
    Me.Controls.Add(Me.lblCustomerName)
    Me.Controls.Add(Me.txtInputCustomerID)
    Me.Controls.Add(Me.lblCustomerID)
    Me.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.Name = "frmOneTimePickup"
    Me.StartPosition = System.Windows.Forms.FormStartPosition.Manual
    Me.Text = "Add One Time Pickup"
    Me.Panel1.ResumeLayout(False)
    Me.ResumeLayout(False)

  End Sub

End Class
