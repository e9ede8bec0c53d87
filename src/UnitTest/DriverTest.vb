Imports NUnit.Framework

Namespace UnitTest
    ''' <summary>Add Driver and Delete Driver(s).</summary>
    <TestFixture()> Public Class DriverTest

        ''' <summary>
        ''' The window each test drives; Init makes a new one after every Reset.
        ''' </summary>
        Private mw As mainwindow

        <SetUp()> Public Sub Init()
            TestData.Reset()
            mw = StartMainWindow()
        End Sub

        ''' <summary>
        ''' frmAddDriver closes itself only once the insert succeeds and stays open on every
        ''' refusal, so the final assert proves the driver was saved.
        ''' </summary>
        Private Sub AddDriver(ByVal strDriverID As String, ByVal strLastName As String)
            mw.mnuAddDriver.PerformClick()
            Dim frmDriver As frmAddDriver = Child(Of frmAddDriver)(mw)
            Assert.AreEqual(45, frmDriver.Top)
            frmDriver.txtDriverID.Text = strDriverID
            frmDriver.txtLastName.Text = strLastName
            frmDriver.txtFirstName.Text = "Cy"
            frmDriver.btnAddDriver.PerformClick()
            Assert.IsNull(Child(Of frmAddDriver)(mw))
        End Sub

        <Test()> Public Sub TestAddDriver()
            ' Each run of the program counts its sync IDs from 0.
            mainwindow.intDriverSyncNumber = 0
            ' AddDriver increments the counter before using it, so 0 becomes 1 and D3's sync ID
            ' ends in -Drv-1.
            AddDriver("D3", "Brown")
            Assert.AreEqual("Brown|Cy|" & mainwindow.strHostname & "-Drv-1", FirstRow("select LastName, FirstName, DriverSyncID from DRIVER where DriverID = 'D3'"))
            ' After a restart, the driver added and then deleted in Delete Driver(s) is the only
            ' one removed.
            mainwindow.intDriverSyncNumber = 0
            mw = StartMainWindow()
            ' With the counter reset again, D4 also gets -Drv-1 and shares D3's sync ID; the last
            ' assert shows D3 survives D4's deletion.
            AddDriver("D4", "White")
            mw.mnuDeleteDrivers.PerformClick()
            Dim frmDelete As frmDeleteDrivers = Child(Of frmDeleteDrivers)(mw)
            ' The list runs in last-name order, which puts D4's last name fourth, at index 3.
            Assert.AreEqual("White", frmDelete.clstDrivers.GetItemText(frmDelete.clstDrivers.Items(3)))
            frmDelete.clstDrivers.SetItemChecked(3, True)
            frmDelete.btnDeleteDrivers.PerformClick()
            ' Ordering the aggregate by DriverID makes the expected text independent of the order
            ' rows come back in.
            Assert.AreEqual("D1,D2,D3", Scalar("select string_agg(DriverID, ',' order by DriverID) from DRIVER"))
        End Sub

        <Test()> Public Sub TestAddDriverRefused()
            ' No last name, then an ID in use: each is refused with a message.
            mw.mnuAddDriver.PerformClick()
            Dim frmDriver As frmAddDriver = Child(Of frmAddDriver)(mw)
            frmDriver.txtDriverID.Text = "D3"
            ' MsgBox blocks this thread, so the answering thread must be started before AddDriver
            ' is called.
            Dim fnCaptions As Func(Of String) = AnswerMessageBoxes(DialogResult.OK)
            ' The blank last name is refused before any database access.
            Assert.IsFalse(frmDriver.AddDriver())
            Assert.AreEqual("Add Driver|", fnCaptions())
            frmDriver.txtDriverID.Text = "D1"
            frmDriver.txtLastName.Text = "Brown"
            fnCaptions = AnswerMessageBoxes(DialogResult.OK)
            ' D1 already exists, so the count query refuses this one.
            Assert.IsFalse(frmDriver.AddDriver())
            Assert.AreEqual("Add Driver|", fnCaptions())
            Assert.AreEqual("Smith", Scalar("select LastName from DRIVER where DriverID = 'D1'"))
            Assert.AreEqual(2, Scalar("select count(*) from DRIVER"))
        End Sub

        ''' <summary>
        ''' The fixture's D2 sorts first by last name, so deleting index 0 leaves only D1.
        ''' </summary>
        <Test()> Public Sub TestDeleteDrivers()
            mw.mnuDeleteDrivers.PerformClick()
            Dim frmDelete As frmDeleteDrivers = Child(Of frmDeleteDrivers)(mw)
            Assert.AreEqual("Jones", frmDelete.clstDrivers.GetItemText(frmDelete.clstDrivers.Items(0)))
            frmDelete.clstDrivers.SetItemChecked(0, True)
            frmDelete.btnDeleteDrivers.PerformClick()
            Assert.AreEqual("D1", Scalar("select string_agg(DriverID, ',') from DRIVER"))
            Assert.IsNull(Child(Of frmDeleteDrivers)(mw))
        End Sub

    End Class
End Namespace
