Partial Class frmDefaultRoutes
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
  Friend WithEvents pnlRoutes As System.Windows.Forms.Panel
  Friend WithEvents Panel1 As System.Windows.Forms.Panel
  Friend WithEvents btnSetRoutes As System.Windows.Forms.Button
  <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
    Me.pnlRoutes = New System.Windows.Forms.Panel
    Me.Panel1 = New System.Windows.Forms.Panel
    Me.btnSetRoutes = New System.Windows.Forms.Button
    Me.Panel1.SuspendLayout()
    Me.SuspendLayout()
    '
    'pnlRoutes
    '
    Me.pnlRoutes.AutoScroll = True
    Me.pnlRoutes.Location = New System.Drawing.Point(0, 0)
    Me.pnlRoutes.Name = "pnlRoutes"
    Me.pnlRoutes.Size = New System.Drawing.Size(376, 280)
    Me.pnlRoutes.TabIndex = 0
    '
    'Panel1
    '
    Me.Panel1.Controls.Add(Me.btnSetRoutes)
    Me.Panel1.Location = New System.Drawing.Point(0, 280)
    Me.Panel1.Name = "Panel1"
    Me.Panel1.Size = New System.Drawing.Size(376, 48)
    Me.Panel1.TabIndex = 1
    '
    'btnSetRoutes
    '
    Me.btnSetRoutes.Location = New System.Drawing.Point(124, 12)
    Me.btnSetRoutes.Name = "btnSetRoutes"
    Me.btnSetRoutes.Size = New System.Drawing.Size(128, 23)
    Me.btnSetRoutes.TabIndex = 0
    Me.btnSetRoutes.Text = "Set Route(s)"
    '
    'frmDefaultRoutes
    '
    Me.AutoScaleBaseSize = New System.Drawing.Size(6, 13)
    Me.ClientSize = New System.Drawing.Size(376, 329)
    Me.Controls.Add(Me.Panel1)
    Me.Controls.Add(Me.pnlRoutes)
    Me.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.Name = "frmDefaultRoutes"
    Me.StartPosition = System.Windows.Forms.FormStartPosition.Manual
    Me.Text = "Default Routes"
    Me.Panel1.ResumeLayout(False)
    Me.ResumeLayout(False)

  End Sub

End Class
