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
            TestData.Reset()
        End Sub

        <TearDown()> Public Sub Done()
            OdbcConnection1.Close()
        End Sub

        <Test()> Public Sub TestBeginOperations()
            StartMainWindow(mw)

            ' The customer list is Shared on mainwindow, so this checks what BeginOperations
            ' loaded for every window.
            Assert.IsTrue(mainwindow.dstGetCustomerList.Tables(0).Rows.Count > 0)
            Assert.AreEqual(3, mainwindow.dstGetCustomerList.Tables(0).Rows.Count)
            Assert.AreEqual(mw.LoadConnStringFromIni, mainwindow.strLocalConnection)
            ' p_refresh_syncids ran: the customers put in without a sync ID have one.
            Assert.AreEqual(0, Scalar("select count(*) from CUSTOMER where CustomerSyncID is null"))
            ' With no day in CurrentDayRoutes nothing opens and Default Routes is the way in.
            Assert.AreEqual(0, mw.MdiChildren.Length)
            Assert.IsTrue(mw.mnuDefaultRoutes.Enabled)
            ' The messages timer runs on its own thread; the status bar changes on its own.
            Assert.IsFalse(ChangedOffItsThread(mw.sbarMain,
                Sub()
                    mainwindow.strSystemMessage = "Getting customers..."
                    mw.CheckSystemMessages()
                End Sub))
        End Sub

        <Test()> Public Sub TestCloseCancelled()
            ' A day that End of Day has not cleared: closing asks, and Cancel keeps the window.
            mw = StartMainWindow()
            mw.mnuEndOfDay.Enabled = False
            mainwindow.blnCDPPopulated = True
            Dim fnCaptions As Func(Of String) = AnswerMessageBoxes(DialogResult.Cancel)
            mw.Close()
            Assert.AreEqual("Current Day Data Found|", fnCaptions())
            Assert.IsFalse(mw.IsDisposed)
            Assert.IsTrue(mw.Visible)
        End Sub

        <Test()> Public Sub TestMissingIniFile()
            Dim strWorkingDirectory As String = IO.Directory.GetCurrentDirectory()
            IO.Directory.SetCurrentDirectory(IO.Path.GetTempPath())
            Try
                Assert.Throws(Of IO.FileNotFoundException)(Sub() mw.LoadConnStringFromIni())
            Finally
                IO.Directory.SetCurrentDirectory(strWorkingDirectory)
            End Try
        End Sub
    End Class
End Namespace
