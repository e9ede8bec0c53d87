Partial Class frmRestoreFromArchive
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub
    Friend WithEvents dgArchiveContents As System.Windows.Forms.DataGrid
    Friend WithEvents btnRestore As System.Windows.Forms.Button

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.dgArchiveContents = New System.Windows.Forms.DataGrid
        Me.btnRestore = New System.Windows.Forms.Button
        Me.OdbcConnection1 = New System.Data.Odbc.OdbcConnection
        CType(Me.dgArchiveContents, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'dgArchiveContents
        '
        Me.dgArchiveContents.DataMember = ""
        Me.dgArchiveContents.HeaderForeColor = System.Drawing.SystemColors.ControlText
        Me.dgArchiveContents.Location = New System.Drawing.Point(8, 16)
        Me.dgArchiveContents.Name = "dgArchiveContents"
        Me.dgArchiveContents.Size = New System.Drawing.Size(808, 272)
        Me.dgArchiveContents.TabIndex = 0
        '
        'btnRestore
        '
        Me.btnRestore.Location = New System.Drawing.Point(356, 304)
        Me.btnRestore.Name = "btnRestore"
        Me.btnRestore.Size = New System.Drawing.Size(112, 23)
        Me.btnRestore.TabIndex = 1
        Me.btnRestore.Text = "Restore"
        '
        'frmRestoreFromArchive
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.ClientSize = New System.Drawing.Size(824, 333)
        Me.Controls.Add(Me.btnRestore)
        Me.Controls.Add(Me.dgArchiveContents)
        Me.Name = "frmRestoreFromArchive"
        Me.Text = "Restore From Archive"
        CType(Me.dgArchiveContents, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents OdbcConnection1 As System.Data.Odbc.OdbcConnection
End Class
