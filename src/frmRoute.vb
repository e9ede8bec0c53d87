Option Strict Off
Option Explicit On

''' <summary>
''' One window per route of the day. mainwindow fills it and attaches every handler (GetRoutes,
''' ShowPickups), so the form holds no logic of its own. CheckRoutes and hfrmDefaultRoutes_Closed
''' reach the driver message as Controls(0) and the driver name as Controls(3).
''' </summary>
Public Class frmRoute

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call
    End Sub

End Class
