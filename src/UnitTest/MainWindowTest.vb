Imports NUnit.Framework
Imports NUnit.Util
Imports NUnit.Core
Imports System.Data.Odbc
Namespace UnitTest
    <TestFixture()> Public Class MainWindowTest


        Dim constring As String
        Dim mw As New mainwindow
        Dim OdbcConnection1 As New OdbcConnection

        <SetUp()> Public Sub Init()
            constring = mw.LoadConnStringFromIni

            OdbcConnection1.ConnectionString = constring
            OdbcConnection1.ConnectionTimeout = 1
            OdbcConnection1.Open()
        End Sub

        <Test()> Public Sub TestBeginOperations()
            mw.BeginOperations()

            ' The customer list is Shared on mainwindow, so this checks what BeginOperations
            ' loaded for every window.
            Assert.IsTrue(mainwindow.dstGetCustomerList.Tables(0).Rows.Count > 0)
        End Sub
    End Class
End Namespace
