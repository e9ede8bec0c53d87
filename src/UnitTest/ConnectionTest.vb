' Checks that the connection string loaded by the main window's ini reader opens an ODBC
' connection, first once and then a hundred times in a row. Each test opens the shared connection
' only when it is closed, asserts it is Open, then closes it.
Imports NUnit.Core
Imports NUnit.Framework
Imports NUnit.Util
Imports System.Data
Imports System.Data.Odbc

Namespace UnitTest
    <TestFixture()> Public Class ConnectionTest

        Dim constring As String
        Dim mw As New mainwindow
        Dim OdbcConnection1 As New OdbcConnection

        <SetUp()> Public Sub Init()
            constring = mw.LoadConnStringFromIni

            OdbcConnection1.ConnectionString = constring
            ' A one-second timeout makes an unreachable server fail the test quickly.
            OdbcConnection1.ConnectionTimeout = 1
        End Sub

        <Test()> Public Sub TestConnection()
            If OdbcConnection1.State = ConnectionState.Closed Then
                OdbcConnection1.Open()
            End If
            Assert.IsTrue(OdbcConnection1.State = ConnectionState.Open)
            OdbcConnection1.Close()

        End Sub
        <Test()> Public Sub TestOneHundredConnections()
            Dim i As Integer
            OdbcConnection1.ConnectionTimeout = 1
            OdbcConnection1.ConnectionString = mw.LoadConnStringFromIni
            For i = 1 To 100
                If OdbcConnection1.State = ConnectionState.Closed Then
                    OdbcConnection1.Open()
                End If
                Assert.IsTrue(OdbcConnection1.State = ConnectionState.Open, "Open connection Failed")
                ' Closing here means each pass opens again, so 100 passes give 100 opens.
                OdbcConnection1.Close()
            Next i
        End Sub
    End Class

End Namespace
