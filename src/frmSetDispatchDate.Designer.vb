Option Strict On
Imports System.ComponentModel

Partial Public Class frmSetDispatchDate
    Inherits System.Windows.Forms.Form

#Region " Windows Form Designer generated code "

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call

    End Sub

    'Form overrides dispose to clean up the component list.
    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub

    Friend WithEvents dpkrSetDispatchDate As System.Windows.Forms.DateTimePicker

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        dpkrSetDispatchDate = New System.Windows.Forms.DateTimePicker
        btnSetDispatchDate = New System.Windows.Forms.Button
        SuspendLayout()
        '
        'dpkrSetDispatchDate
        '
        dpkrSetDispatchDate.Location = New System.Drawing.Point(8, 8)
        dpkrSetDispatchDate.Name = "dpkrSetDispatchDate"
        dpkrSetDispatchDate.TabIndex = 0
        '
        'btnSetDispatchDate
        '
        btnSetDispatchDate.Enabled = False
        btnSetDispatchDate.Location = New System.Drawing.Point(48, 40)
        btnSetDispatchDate.Name = "btnSetDispatchDate"
        btnSetDispatchDate.Size = New System.Drawing.Size(120, 23)
        btnSetDispatchDate.TabIndex = 1
        btnSetDispatchDate.Text = "Set Dispatch Date"
        '
        'frmSetDispatchDate
        '
        AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        ClientSize = New System.Drawing.Size(216, 69)
        Controls.Add(btnSetDispatchDate)
        Controls.Add(dpkrSetDispatchDate)
        Name = "frmSetDispatchDate"
        StartPosition = System.Windows.Forms.FormStartPosition.Manual
        Text = "Set Dispatch Date"
        ResumeLayout(False)

    End Sub

#End Region
    Friend WithEvents btnSetDispatchDate As System.Windows.Forms.Button

End Class
