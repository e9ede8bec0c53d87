Imports NUnit.Framework

Namespace UnitTest
    ''' <summary>Add One Time Pickup, Add Daily Pickup and Remove Daily Pickup (frmOneTimePickup).</summary>
    <TestFixture()> Public Class PickupFormTest

        ''' <summary>
        ''' Init only resets; each test starts its own window, since the removal test needs a
        ''' started day.
        ''' </summary>
        Private mw As mainwindow

        <SetUp()> Public Sub Init()
            TestData.Reset()
        End Sub

        ''' <summary>
        ''' Joins the columns of the customer's Pickup row with bars; a null becomes an empty field,
        ''' and Monday and Friday tell a daily pickup from a one-time one.
        ''' </summary>
        Private Function Saved(ByVal strCustomerID As String) As String
            Return FirstRow("select CustomerName, DefaultRouteID, RouteName, DriverName, Comment, PickupDate, Monday, Friday from Pickup where CustomerID = ?", strCustomerID)
        End Function

        <Test()> Public Sub TestAddOneTimePickup()
            mw = StartMainWindow()
            mw.mnuAddOneTimePickup.PerformClick()
            Dim frmPickup As frmOneTimePickup = Child(Of frmOneTimePickup)(mw, "Add One Time Pickup")
            ' blnWindowOpen is set while the pickup form is open and cleared when it closes.
            Assert.IsTrue(mainwindow.blnWindowOpen)
            frmPickup.txtInputCustomerID.Text = "ZED"
            frmPickup.txtComment.Text = "fragile"
            frmPickup.dpkrPickupDate.Value = New Date(2031, 3, 14, 9, 30, 0)
            frmPickup.btnSave.PerformClick()
            ' The name, route 02, its name and its default driver come from customer ZED's row and
            ' its route; the 9:30 time is dropped, so the date matches midnight formatted the same
            ' way.
            Assert.AreEqual("Zed Co|02|Uptown|Jones|fragile|" & New Date(2031, 3, 14).ToString() & "|0|0", Saved("ZED"))
            Assert.IsNull(Child(Of frmOneTimePickup)(mw))
            Assert.IsFalse(mainwindow.blnWindowOpen)
        End Sub

        <Test()> Public Sub TestAddDailyPickup()
            mw = StartMainWindow()
            mw.mnuAddDailyPickup.PerformClick()
            Dim frmPickup As frmOneTimePickup = Child(Of frmOneTimePickup)(mw, "Add Daily Pickup")
            frmPickup.txtInputCustomerID.Text = "ZED"
            frmPickup.btnSave.PerformClick()
            ' The daily form stores the comment DP with no date and sets the weekday flags to 1.
            Assert.AreEqual("Zed Co|02|Uptown|Jones|DP||1|1", Saved("ZED"))
        End Sub

        <Test()> Public Sub TestRemoveDailyPickup()
            mw = StartDay()
            ' What a right click on the pickup's customer button sets before its menu opens.
            mainwindow.objSourcePickup = PickupControl(Child(Of frmRoute)(mw, "01"), 0, "btnCust")
            ' Row 0 of route 01 holds the only pickup that Start of Day put on that route.
            mw.mnuEditDeleteDailyPickup.PerformClick()
            Dim frmPickup As frmOneTimePickup = Child(Of frmOneTimePickup)(mw, "Remove Daily Pickup")
            Assert.AreEqual("ACME", frmPickup.txtInputCustomerID.Text)
            Assert.AreEqual("Acme Corp", frmPickup.txtInputCustomerName.Text)
            frmPickup.btnSave.PerformClick()
            ' Only the customer's daily row goes; the other customer's one-time pickup remains.
            Assert.AreEqual(0, Scalar("select count(*) from Pickup where CustomerID = 'ACME'"))
            Assert.AreEqual(1, Scalar("select count(*) from Pickup"))
        End Sub

        <Test()> Public Sub TestPickupRefused()
            ' An unknown customer, and a customer with no daily pickup to remove, are refused with a
            ' message and the form stays open.
            mw = StartMainWindow()
            mw.mnuAddOneTimePickup.PerformClick()
            Dim frmPickup As frmOneTimePickup = Child(Of frmOneTimePickup)(mw)
            frmPickup.txtInputCustomerID.Text = "NOBODY"
            Dim fnCaptions As Func(Of String) = AnswerMessageBoxes(DialogResult.OK)
            ' SavePickup is called directly to get its Boolean; the message box is answered by the
            ' thread started just before.
            Assert.IsFalse(frmPickup.SavePickup())
            Assert.AreEqual("Add One Time Pickup|", fnCaptions())
            Assert.IsNotNull(Child(Of frmOneTimePickup)(mw))

            ' A Remove Daily Pickup form is built by hand with its title set before Show, and the
            ' message caption below follows that title.
            frmPickup = New frmOneTimePickup
            frmPickup.Text = "Remove Daily Pickup"
            frmPickup.txtInputCustomerID.Text = "BETA"
            frmPickup.MdiParent = mw
            frmPickup.Show()
            fnCaptions = AnswerMessageBoxes(DialogResult.OK)
            Assert.IsFalse(frmPickup.SavePickup())
            Assert.AreEqual("Remove Daily Pickup|", fnCaptions())
            ' BETA has only a one-time pickup, so nothing was removed and both fixture rows
            ' remain.
            Assert.AreEqual(2, Scalar("select count(*) from Pickup"))
        End Sub

    End Class
End Namespace
