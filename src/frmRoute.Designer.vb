Partial Class frmRoute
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
    Friend WithEvents txtDriverMessage As System.Windows.Forms.TextBox
    Friend WithEvents pnlContainer As System.Windows.Forms.Panel
    Friend WithEvents lblDriver As System.Windows.Forms.Label
    Friend WithEvents lblDriverName As System.Windows.Forms.Label
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.txtDriverMessage = New System.Windows.Forms.TextBox
        Me.pnlContainer = New System.Windows.Forms.Panel
        Me.lblDriver = New System.Windows.Forms.Label
        Me.lblDriverName = New System.Windows.Forms.Label
        Me.SuspendLayout()
        '
        'txtDriverMessage
        '
        Me.txtDriverMessage.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtDriverMessage.BackColor = System.Drawing.SystemColors.Control
        Me.txtDriverMessage.Location = New System.Drawing.Point(203, 2)
        Me.txtDriverMessage.MaxLength = 100
        Me.txtDriverMessage.Name = "txtDriverMessage"
        Me.txtDriverMessage.Size = New System.Drawing.Size(120, 20)
        Me.txtDriverMessage.TabIndex = 0
        ' Entering the message box pauses the station sync (hfrmRoute_txtDriverMessage_Enter), so
        ' activating the window must not put the focus there.
        Me.txtDriverMessage.TabStop = False
        Me.txtDriverMessage.Text = ""
        '
        'pnlContainer
        '
        Me.pnlContainer.AllowDrop = True
        Me.pnlContainer.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.pnlContainer.Location = New System.Drawing.Point(0, 24)
        Me.pnlContainer.Name = "pnlContainer"
        Me.pnlContainer.Size = New System.Drawing.Size(327, 172)
        Me.pnlContainer.TabIndex = 1
        '
        'lblDriver
        '
        Me.lblDriver.Location = New System.Drawing.Point(4, 4)
        Me.lblDriver.Name = "lblDriver"
        Me.lblDriver.Size = New System.Drawing.Size(48, 16)
        Me.lblDriver.TabIndex = 2
        Me.lblDriver.Text = "Driver:"
        '
        'lblDriverName
        '
        Me.lblDriverName.Location = New System.Drawing.Point(52, 4)
        Me.lblDriverName.Name = "lblDriverName"
        Me.lblDriverName.Size = New System.Drawing.Size(148, 16)
        Me.lblDriverName.TabIndex = 3
        Me.lblDriverName.Text = ""
        '
        'frmRoute
        '
        Me.ClientSize = New System.Drawing.Size(327, 196)
        ' The Add order fixes the indexes that mainwindow relies on: 0 is the driver message and
        ' 3 the driver name.
        Me.Controls.Add(Me.txtDriverMessage)
        Me.Controls.Add(Me.pnlContainer)
        Me.Controls.Add(Me.lblDriver)
        Me.Controls.Add(Me.lblDriverName)
        Me.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Name = "frmRoute"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.Manual
        Me.Text = "Route"
        Me.ResumeLayout(False)

    End Sub

End Class
