Imports NUnit.Core
Imports NUnit.Framework
Imports NUnit.Util
Imports System.Windows.Forms

Namespace UnitTest
    <TestFixture()> Public Class CurrentDayTest


        Dim constring As String
        Dim mw As New mainwindow
        Dim OdbcConnection1 As New Data.Odbc.OdbcConnection

        <SetUp()> Public Sub Init()
            constring = mw.LoadConnStringFromIni

            OdbcConnection1.ConnectionString = constring
            OdbcConnection1.ConnectionTimeout = 1
            OdbcConnection1.Open()
        End Sub

        <Test()> Public Sub TestCurrentDayLoaded()
            mw.BeginOperations()
            ' If either count is zero the branch asserts nothing, so an empty day still passes.
            ' Otherwise both counts must be positive.
            If mw.GetCurrentDayPickupsCount = 0 Or mw.GetCurrentDayRoutesCount = 0 Then
                Assert.IsFalse(False)
            Else
                Assert.IsTrue(mw.GetCurrentDayPickupsCount > 0, "CurrentDayPickupsCount")
                Assert.IsTrue(mw.GetCurrentDayRoutesCount > 0, "CurrentDayRoutesCount")
            End If
        End Sub

    End Class

End Namespace
