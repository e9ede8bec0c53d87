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
            ' A one-second timeout makes Open throw quickly when the database named in the ini
            ' file cannot be reached, so Init fails at once instead of hanging every test.
            OdbcConnection1.ConnectionTimeout = 1
            OdbcConnection1.Open()
            ' SetUp runs before each test, so every test starts from the reset data; the counts
            ' asserted below, such as two rows in CurrentDayRoutes, depend on that data.
            TestData.Reset()
        End Sub

        <TearDown()> Public Sub Done()
            ' Closes the connection opened in Init, so each test works with a freshly opened one.
            OdbcConnection1.Close()
        End Sub

        ''' <summary>
        ''' Finds the driver combo box for one route by building its control key from "cboDriver_"
        ''' and the CurrentDayRouteID that the ? parameter looks up by CDRRouteID; if no control has
        ''' that key, the CType gives Nothing.
        ''' </summary>
        Private Function DriverCombo(ByVal frmRoutes As frmDefaultRoutes, ByVal strRouteID As String) As ComboBox
            Return CType(frmRoutes.pnlRoutes.Controls("cboDriver_" & Scalar("select CurrentDayRouteID from CurrentDayRoutes where CDRRouteID = ?", strRouteID)), ComboBox)
        End Function

        <Test()> Public Sub TestDefaultRoutes()
            mw = StartMainWindow()
            mw.mnuDefaultRoutes.PerformClick()
            Dim frmRoutes As frmDefaultRoutes = Child(Of frmDefaultRoutes)(mw)
            Assert.AreEqual(2, Scalar("select count(*) from CurrentDayRoutes"))
            Assert.AreEqual("D1", DriverCombo(frmRoutes, "01").SelectedValue)
            Assert.IsTrue(mainwindow.blnWindowOpen)

            ' Only route 01 is switched to D2, yet the asserts below expect route 02 to show D2
            ' and Jones as well, with CDRChecked 0 for 01 and 1 for 02.
            DriverCombo(frmRoutes, "01").SelectedValue = "D2"
            frmRoutes.btnSetRoutes.PerformClick()
            Assert.AreEqual("D2|Jones|" & mainwindow.strHostname & "|0", FirstRow("select CDRDefaultDriverID, CDRDriverLastName, CDRStation, CDRChecked from CurrentDayRoutes where CDRRouteID = '01'"))
            Assert.AreEqual("D2|Jones|" & mainwindow.strHostname & "|1", FirstRow("select CDRDefaultDriverID, CDRDriverLastName, CDRStation, CDRChecked from CurrentDayRoutes where CDRRouteID = '02'"))
            ' NUnit compares arrays element by element, so this expects route "01" in the first
            ' slot and an empty second slot.
            Assert.AreEqual(New Object() {"01", Nothing}, frmRoutes.arrUpdatedRouteIDs)
            Assert.IsNull(Child(Of frmDefaultRoutes)(mw))
            Assert.IsFalse(mainwindow.blnWindowOpen)
            Assert.IsTrue(mw.mnuStartOfDay.Enabled)
            Assert.IsFalse(mw.mnuDefaultRoutes.Enabled)
        End Sub

        <Test()> Public Sub TestStartOfDay()
            mw = StartDay()
            Assert.AreEqual(2, mw.MdiChildren.Length)
            ' The title holds the route ID, the name, two spaces, then "---" and the pickup count.
            Assert.AreEqual("01 Downtown  --- 1 Pickup", Child(Of frmRoute)(mw, "01").Text)
            Assert.AreEqual("Acme Corp;", Shown(Child(Of frmRoute)(mw, "01")))
            Assert.AreEqual("Beta Ltd;", Shown(Child(Of frmRoute)(mw, "02")))
            Assert.AreEqual(vbTab & "Smith", Child(Of frmRoute)(mw, "01").lblDriverName.Text)
            Assert.AreEqual("Call base", Child(Of frmRoute)(mw, "01").txtDriverMessage.Text)
            ' Both pickups start undispatched and dated today once the day is started.
            Assert.AreEqual(2, Scalar("select count(*) from CurrentDayPickups where CDPDispatched = 0 and CDPPickupDate = current_date"))
            Assert.IsFalse(mw.mnuStartOfDay.Enabled)
            Assert.IsTrue(mw.mnuCloseRoutes.Enabled)
        End Sub

        <Test()> Public Sub TestEditRoutes()
            mw = StartDay()
            mw.mnuEditRoutes.PerformClick()
            Dim frmRoutes As frmDefaultRoutes = Child(Of frmDefaultRoutes)(mw)
            Assert.AreEqual("Change Route(s)", frmRoutes.btnSetRoutes.Text)
            ' PerformClick on a disabled button raises no Click, so the test calls SetRoutes
            ' directly below.
            Assert.IsFalse(frmRoutes.btnSetRoutes.Enabled)

            DriverCombo(frmRoutes, "02").SelectedValue = "D1"
            frmRoutes.SetRoutes()
            ' Controls(3) relies on the order of controls in frmRoute; reordering them changes
            ' which control this reads.
            Assert.AreEqual("Smith", Child(Of frmRoute)(mw, "02").Controls(3).Text)
            Assert.AreEqual("Smith", Scalar("select CDRDriverLastName from CurrentDayRoutes where CDRRouteID = '02'"))
            Assert.IsFalse(mw.mnuStartOfDay.Enabled)
        End Sub

        <Test()> Public Sub TestCurrentDayLoaded()
            StartDay()
            ' The day started above is left in the tables, and opening the main window again must
            ' pick it up instead of starting fresh.
            StartMainWindow(mw)
            Assert.IsTrue(mw.GetCurrentDayPickupsCount > 0, "CurrentDayPickupsCount")
            Assert.IsTrue(mw.GetCurrentDayRoutesCount > 0, "CurrentDayRoutesCount")
            ' The windows of the day that is still in the tables reopen where ScreenPositions has them.
            Assert.AreEqual(2, mw.MdiChildren.Length)
            Assert.AreEqual(340, Child(Of frmRoute)(mw, "02").Left)
            Assert.AreEqual("Beta Ltd;", Shown(Child(Of frmRoute)(mw, "02")))
            Assert.IsTrue(mw.blnDayStarted)
        End Sub

        <Test()> Public Sub TestSaveWindowPositions()
            mw = StartDay()
            Child(Of frmRoute)(mw, "02").Left = 400
            Child(Of frmRoute)(mw, "02").Top = 120
            mw.mnuSaveWindowPositions.PerformClick()
            ' The expected row is Left, Top, Width and Height joined by "|"; the size 335 by 230
            ' stays as loaded because only the position was moved.
            Assert.AreEqual("400|120|335|230", FirstRow("select LeftInt, TopInt, WidthInt, HeightInt from ScreenPositions where Route = '02'"))
            ' A new main window reads the saved position back, which shows the save reached
            ' ScreenPositions.
            Assert.AreEqual(400, Child(Of frmRoute)(StartMainWindow(), "02").Left)
        End Sub

        <Test()> Public Sub TestCloseRoutes()
            mw = StartDay()
            ' The returned function yields the captions of the answered message boxes, each
            ' followed by "|"; here one box, "Empty Archive", is answered Yes.
            Dim fnCaptions As Func(Of String) = AnswerMessageBoxes(DialogResult.Yes)
            mw.mnuCloseRoutes.PerformClick()
            Assert.AreEqual("Empty Archive|", fnCaptions())
            Assert.AreEqual(0, mw.MdiChildren.Length)
            Assert.AreEqual(0, Scalar("select count(*) from CurrentDayPickups"))
            Assert.IsTrue(mw.mnuSetDispatchDate.Enabled)
        End Sub

        <Test()> Public Sub TestEndOfDay()
            mw = StartDay()
            ' Marking BETA deleted leaves only the ACME pickup to be archived, which is why
            ' PickupArchive is expected to hold one row.
            Execute("update CurrentDayPickups set CDPDeleted = 1 where CDPCustomerID = 'BETA'")
            ' No keeps the day and the data not yet sent; Yes ends the day and drops that data.
            Dim strUnsentData As String = mainwindow.strPathToIniFile & "\unsentdata.txt"
            ' An empty file is created so that keeping or deleting it shows which answer was acted
            ' on.
            IO.File.WriteAllText(strUnsentData, "")
            Dim fnCaptions As Func(Of String) = AnswerMessageBoxes(DialogResult.No)
            mw.mnuEndOfDay.PerformClick()
            Assert.AreEqual("End of Day|", fnCaptions())
            Assert.IsTrue(IO.File.Exists(strUnsentData))
            Assert.AreEqual(2, Scalar("select count(*) from CurrentDayPickups"))
            fnCaptions = AnswerMessageBoxes(DialogResult.Yes, DialogResult.OK)
            mw.mnuEndOfDay.PerformClick()
            ' The second Yes run shows more than one box, so only the first 11 characters, "End of
            ' Day|", are checked.
            Assert.AreEqual("End of Day|", fnCaptions().Substring(0, 11))
            Assert.IsFalse(IO.File.Exists(strUnsentData))
            Assert.AreEqual("01|ACME|DP", FirstRow("select PADefaultRouteID, PACustomerID, PAComment from PickupArchive"))
            Assert.AreEqual(1, Scalar("select count(*) from PickupArchive"))
            ' Both routes are archived under today's date while the current-day tables are
            ' emptied.
            Assert.AreEqual(2, Scalar("select count(*) from RouteArchive where RADate = current_date"))
            Assert.AreEqual(0, Scalar("select count(*) from CurrentDayPickups"))
            Assert.AreEqual(0, Scalar("select count(*) from CurrentDayRoutes"))
            Assert.IsFalse(mw.mnuEndOfDay.Enabled)
        End Sub

        <Test()> Public Sub TestSetDispatchDate()
            Execute("insert into Pickup (CustomerID, CustomerName, DefaultRouteID, Comment, PickupDate) values ('ZED', 'Zed Co', '01', 'tomorrow', current_date + 1)")
            mw = StartMainWindow()
            mw.mnuSetDispatchDate.PerformClick()
            Dim frmDate As frmSetDispatchDate = Child(Of frmSetDispatchDate)(mw)
            ' The picker is set to 15:00 tomorrow, yet dteRoutesDate is expected to be tomorrow at
            ' midnight, so the time part is dropped.
            frmDate.dpkrSetDispatchDate.Value = Today.AddDays(1).AddHours(15)
            frmDate.btnSetDispatchDate.PerformClick()
            Assert.AreEqual(Today.AddDays(1), mw.dteRoutesDate)

            mw.mnuDefaultRoutes.PerformClick()
            Child(Of frmDefaultRoutes)(mw).SetRoutes()
            mw.mnuStartOfDay.PerformClick()
            ' aTimer is Shared, so this disables it for the class as a whole and not only for this
            ' window.
            mainwindow.aTimer.Enabled = False
            ' Route 01 is expected to list Acme and the Zed pickup added for tomorrow, while route
            ' 02 lists nothing for that date.
            Assert.AreEqual("Acme Corp;Zed Co;", Shown(Child(Of frmRoute)(mw, "01")))
            Assert.AreEqual("", Shown(Child(Of frmRoute)(mw, "02")))
        End Sub

    End Class

End Namespace
