Imports NUnit.Core
Imports NUnit.Framework
Imports NUnit.Util
Imports System.Windows.Forms

Namespace UnitTest
    <TestFixture()> Public Class CustomerTest

        Dim constring As String
        Dim mw As New mainwindow
        Dim OdbcConnection1 As New Data.Odbc.OdbcConnection

        <SetUp()> Public Sub Init()
            constring = mw.LoadConnStringFromIni

            OdbcConnection1.ConnectionString = constring
            OdbcConnection1.ConnectionTimeout = 1
            OdbcConnection1.Open()
        End Sub


        <Test()> Public Sub TestGetCustomerList()
            mw.BeginOperations()
            ' dstGetCustomerList is read through the class name, so it is Shared. The test passes
            ' only if BeginOperations loaded at least one customer row.
            Assert.IsTrue(mainwindow.dstGetCustomerList.Tables(0).Rows.Count > 0)
        End Sub
    End Class
End Namespace
