Imports NUnit.Framework

Namespace UnitTest
<TestFixture()> Public Class RefreshTest

    Dim constring As String
    Dim mwa As New mainwindow
    Dim mwb As New mainwindow
    Dim OdbcConnection1 As New Data.Odbc.OdbcConnection

    <SetUp()> Public Sub Init()
        constring = mwa.LoadConnStringFromIni

        OdbcConnection1.ConnectionString = constring
        OdbcConnection1.ConnectionTimeout = 1
        OdbcConnection1.Open()
        TestData.Reset()
    End Sub

    <TearDown()> Public Sub Done()
        OdbcConnection1.Close()
    End Sub

    ''' <summary>
    ''' Two stations on one day: what station TestA writes reaches station TestB's windows through
    ''' its timer checks, once.
    ''' </summary>
    <Test()> Public Sub TestCDPDispatched()
        mwa = StartDay()
        mwb = StartMainWindow(mwb)
        Dim chkA As CheckBox = CType(PickupControl(Child(Of frmRoute)(mwa, "01"), 0, "chkD_"), CheckBox)
        Dim chkB As CheckBox = CType(PickupControl(Child(Of frmRoute)(mwb, "01"), 0, "chkD_"), CheckBox)
        ' strHostname is Shared, so it is set to the station that acts next.
        mainwindow.strHostname = "TestA"
        chkA.Checked = True
        mwa.chkDispatched_MouseUp(chkA, New MouseEventArgs(MouseButtons.Left, 1, 0, 0, 0))
        Dim txtComment As TextBox = CType(PickupControl(Child(Of frmRoute)(mwa, "02"), 0, "txtComm_"), TextBox)
        txtComment.Text = "mwa -- " & Now.ToString()
        mwa.SaveComment(txtComment)
        ' A station does not pick up its own changes.
        mwa.CheckPickups()
        Assert.AreEqual(2, Scalar("select count(*) from CurrentDayPickups where CDPChecked = 0"))

        mainwindow.strHostname = "TestB"
        Assert.IsFalse(chkB.Checked)
        ' As during a customer-list fill on the window's thread: the timer's check leaves that
        ' connection open.
        If mwb.OdbcConnection2.State <> ConnectionState.Open Then mwb.OdbcConnection2.Open()
        mwb.CheckPickups()
        Assert.AreEqual(ConnectionState.Open, mwb.OdbcConnection2.State)
        Assert.IsTrue((mainwindow.dstCurrentDayPickupsDisplay.Tables(0).Select("CDPCustomerID = 'ACME'")(0)("CDPDispatched") > 0), "Dispatched set to true")
        Assert.IsTrue(CType(PickupControl(Child(Of frmRoute)(mwb, "01"), 0, "chkD_"), CheckBox).Checked)
        Assert.AreEqual(txtComment.Text, PickupControl(Child(Of frmRoute)(mwb, "02"), 0, "txtComm_").Text)
        Assert.AreEqual(0, Scalar("select count(*) from CurrentDayPickups where CDPChecked = 0 or CDPReceivedTime is null"))
        ' Picked up once: the next check finds nothing left to mark.
        Dim dteReceived As Object = Scalar("select max(CDPReceivedTime) from CurrentDayPickups")
        Threading.Thread.Sleep(1100)
        mwb.CheckPickups()
        Assert.AreEqual(dteReceived, Scalar("select max(CDPReceivedTime) from CurrentDayPickups"))
    End Sub

    <Test()> Public Sub TestCheckRoutes()
        mwa = StartDay()
        mwb = StartMainWindow()
        mainwindow.strHostname = "TestA"
        Dim txtMessage As TextBox = Child(Of frmRoute)(mwa, "02").txtDriverMessage
        txtMessage.Text = "Back by 5"
        mwa.hfrmRoute_txtDriverMessage_KeyDown(txtMessage, Enter)
        mainwindow.strHostname = "TestB"
        ' The timer runs the check on its own thread; the window's controls change on theirs.
        Assert.IsFalse(ChangedOffItsThread(Child(Of frmRoute)(mwb, "02").Controls(0), AddressOf mwb.CheckRoutes))
        Assert.AreEqual("Back by 5", Child(Of frmRoute)(mwb, "02").Controls(0).Text)
        Assert.AreEqual("Jones", Child(Of frmRoute)(mwb, "02").Controls(3).Text)
        Assert.AreEqual(1, Scalar("select CDRChecked from CurrentDayRoutes where CDRRouteID = '02'"))
    End Sub

End Class
End Namespace
