Option Strict Off
Option Explicit On

Imports System.Data.Odbc
Imports System.Data.OleDb
Imports System.Timers

Partial Public Class mainwindow
    Inherits System.Windows.Forms.Form

End Class
