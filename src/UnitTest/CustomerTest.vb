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
            TestData.Reset()
        End Sub

        <TearDown()> Public Sub Done()
            OdbcConnection1.Close()
        End Sub

        Private Sub LookUp(ByVal strCustomerID As String)
            mw.txtCustomerID.Text = strCustomerID
            mw.txtCustomerID_KeyDown(mw.txtCustomerID, Enter)
        End Sub

        ''' <summary>Fills in Add New Customer's form, the city included.</summary>
        Private Sub FillIn(ByVal frmNew As frmCustomer, ByVal strCustomerID As String, ByVal strName As String, ByVal strRouteID As String)
            frmNew.txtCustomerID.Text = strCustomerID
            frmNew.txtCustomerName.Text = strName
            frmNew.txtCity.Text = "Capital City"
            frmNew.txtDefaultRouteID.Text = strRouteID
        End Sub

        <Test()> Public Sub TestGetCustomerByID()
            Execute("insert into CUSTOMER (CustomerID, CustomerName, City, DefaultRouteID) values ('PAD   ', 'Pad Inc', 'Padstow', '01')")
            mw = StartMainWindow()
            ' An ID stored with spaces behind it is found by the ID without them, details included.
            LookUp("PAD")
            Assert.AreEqual("Pad Inc", mw.lblCustomerName.Text)
            Assert.AreEqual("Padstow", mw.txtCity.Text)
            LookUp("ACME")
            Assert.AreEqual("Acme Corp", mw.lblCustomerName.Text)
            Assert.AreEqual("Springfield", mw.lblCustomerCity.Text)
            Assert.AreEqual("01", mw.txtDefaultRouteID.Text)
            Assert.AreEqual("back door", mw.txtComment.Text)
            ' ACME is the first row of the list, and a found customer opens its details with ">>".
            Assert.IsTrue(mw.btnCustomerDetails.Enabled)
            Assert.IsFalse(mw.pnlCustomerList.Visible)
            ' The typed ID is matched as it is typed: "AC.E" is no customer, so the list opens.
            LookUp("AC.E")
            Assert.AreEqual("", mw.lblCustomerName.Text)
            Assert.IsTrue(mw.pnlCustomerList.Visible)
        End Sub

        <Test()> Public Sub TestGetCustomerFromList()
            mw = StartMainWindow()
            LookUp("B")
            Assert.IsTrue(mw.pnlCustomerList.Visible)
            Assert.IsTrue(mainwindow.blnWindowOpen)
            Assert.AreEqual("BETA", mw.lstCustomers.SelectedValue)
            Raise(mw, "lstCustomers_KeyDown", mw.lstCustomers, Enter)
            Assert.AreEqual("BETA", mw.txtCustomerID.Text)
            Assert.AreEqual("Beta Ltd", mw.lblCustomerName.Text)
            Assert.AreEqual("Shelbyville", mw.lblCustomerCity.Text)
            Assert.IsFalse(mw.pnlCustomerList.Visible)
            Assert.IsFalse(mainwindow.blnWindowOpen)

            ' Closing the list without a choice also lets the station sync run again.
            LookUp("X")
            mw.btnCancel.PerformClick()
            Assert.IsFalse(mw.pnlCustomerList.Visible)
            Assert.IsFalse(mainwindow.blnWindowOpen)

            ' With no customers yet, a double click on the empty list changes nothing.
            Execute("delete from CUSTOMER")
            mw = StartMainWindow()
            LookUp("X")
            Raise(mw, "lstCustomers_DoubleClick", mw.lstCustomers, EventArgs.Empty)
            Assert.IsTrue(mw.pnlCustomerList.Visible)
            Assert.AreEqual("", mw.lblCustomerName.Text)
        End Sub

        <Test()> Public Sub TestAddPickup()
            mw = StartDay()
            ' A route that no window shows gets the pickup, and the boxes are cleared for the next.
            LookUp("ACME")
            mw.txtDefaultRouteID.Text = "09"
            mw.txtComment.Text = "elsewhere"
            mw.txtComment_KeyDown(mw.txtComment, Enter)
            Assert.AreEqual("09", Scalar("select CDPDefaultRouteID from CurrentDayPickups where CDPComment = 'elsewhere'"))
            Assert.AreEqual("", mw.txtCustomerID.Text)
            LookUp("ACME")
            mw.txtComment.Text = "rush"
            mw.txtComment_KeyDown(mw.txtComment, Enter)
            Assert.AreEqual("01|Acme Corp|" & mainwindow.strHostname & "|0", FirstRow("select CDPDefaultRouteID, CDPCustomerName, CDPStation, CDPChecked from CurrentDayPickups where CDPComment = 'rush' and CDPPickupDate = current_date"))
            Assert.AreEqual("Acme Corp;Acme Corp;", Shown(Child(Of frmRoute)(mw, "01")))
            Assert.AreEqual("", mw.txtCustomerID.Text)
        End Sub

        <Test()> Public Sub TestAddNewCustomer()
            ' A route put in as the README shows, with no default driver.
            Execute("insert into ROUTE2 (RouteID, RouteName) values ('03', 'Midtown')")
            mw = StartMainWindow()
            mw.mnuAddNewCustomer.PerformClick()
            Dim frmNew As frmCustomer = Child(Of frmCustomer)(mw)
            FillIn(frmNew, "GAMMA", "Gamma Inc", "03")
            Raise(frmNew, "txtDefaultRouteID_Leave", frmNew.txtDefaultRouteID, EventArgs.Empty)
            Assert.AreEqual("Midtown", frmNew.txtDefaultRouteName.Text)
            Assert.AreEqual("", frmNew.txtDefaultDriverID.Text)
            frmNew.btnSaveAndClose.PerformClick()
            Assert.AreEqual("Gamma Inc|Capital City|03|" & mainwindow.strHostname & "-Cust-" & mainwindow.intCustomerSyncNumber, FirstRow("select CustomerName, City, DefaultRouteID, CustomerSyncID from CUSTOMER where CustomerID = 'GAMMA'"))
            ' Closing the form reloads the list that the Customer ID box looks in.
            Assert.IsNull(Child(Of frmCustomer)(mw))
            LookUp("GAMMA")
            Assert.AreEqual("Gamma Inc", mw.lblCustomerName.Text)
        End Sub

        <Test()> Public Sub TestAddNewCustomerRefused()
            mw = StartMainWindow()
            mw.mnuAddNewCustomer.PerformClick()
            Dim frmNew As frmCustomer = Child(Of frmCustomer)(mw)
            FillIn(frmNew, "ACME", "Acme Two", "01")
            ' A typed ID in use is refused with a message before anything is saved.
            Raise(frmNew, "txtCustomerID_KeyDown", frmNew.txtCustomerID, New KeyEventArgs(Keys.E))
            Dim fnCaptions As Func(Of String) = AnswerMessageBoxes(DialogResult.OK)
            frmNew.btnSaveAndClose.PerformClick()
            Assert.AreEqual(1, fnCaptions().Split("|"c).Length - 1)
            Assert.AreSame(frmNew, Child(Of frmCustomer)(mw))
            ' An ID put in without a key, as by pasting, is refused by the database: the message
            ' shows and the form stays open with the entry.
            frmNew = New frmCustomer
            frmNew.MdiParent = mw
            frmNew.Show()
            FillIn(frmNew, "ACME", "Acme Two", "01")
            fnCaptions = AnswerMessageBoxes(DialogResult.OK)
            frmNew.btnSaveAndClose.PerformClick()
            Assert.AreEqual("|", fnCaptions())
            Assert.IsFalse(frmNew.IsDisposed)
            Assert.AreEqual("Acme Two", frmNew.txtCustomerName.Text)
            Assert.AreEqual("Acme Corp", Scalar("select string_agg(CustomerName, ',') from CUSTOMER where CustomerID = 'ACME'"))
        End Sub

        <Test()> Public Sub TestSaveCustomerInfo()
            mw = StartMainWindow()
            LookUp("BETA")
            mw.btnCustomerDetails.PerformClick()
            Assert.IsTrue(mw.pnlCustomerDetails.Visible)
            mw.txtCustID.Text = "BETA2"
            mw.txtPhone.Text = "555-0100"
            mw.btnSaveCustomerInfo.PerformClick()
            Assert.AreEqual("Beta Ltd|555-0100|Shelbyville|02", FirstRow("select CustomerName, Phone, City, DefaultRouteID from CUSTOMER where CustomerID = 'BETA2'"))
            Assert.IsFalse(mw.pnlCustomerDetails.Visible)
            Assert.AreEqual("", mw.txtCustomerID.Text)
        End Sub

        <Test()> Public Sub TestSaveCustomerInfoRefused()
            mw = StartMainWindow()
            LookUp("BETA")
            mw.btnCustomerDetails.PerformClick()
            ' Another customer's ID, then an empty name: each is refused with a message.
            mw.txtCustID.Text = "ACME"
            Dim fnCaptions As Func(Of String) = AnswerMessageBoxes(DialogResult.OK)
            mw.btnSaveCustomerInfo.PerformClick()
            Assert.AreEqual("|", fnCaptions())
            mw.txtCustID.Text = "BETA"
            mw.txtCustName.Text = ""
            fnCaptions = AnswerMessageBoxes(DialogResult.OK)
            mw.btnSaveCustomerInfo.PerformClick()
            Assert.AreEqual("|", fnCaptions())
            Assert.AreEqual(1, Scalar("select count(*) from CUSTOMER where CustomerID = 'ACME'"))
            Assert.AreEqual("Beta Ltd", Scalar("select CustomerName from CUSTOMER where CustomerID = 'BETA'"))
            Assert.IsTrue(mw.pnlCustomerDetails.Visible)
        End Sub
    End Class
End Namespace
