' Declares a panel and a text box as Public WithEvents fields, so code outside the form can reach
' them and handle their events.
Option Strict On
Option Explicit On 

Imports System.Data.Odbc

Partial Public Class mainwindow
    Inherits System.Windows.Forms.Form

#Region " Windows Form Designer generated code "

    Public WithEvents pnlCustomerList As System.Windows.Forms.Panel
    Public WithEvents txtDebug As System.Windows.Forms.TextBox

#End Region 'Windows Form Designer generated code

End Class
