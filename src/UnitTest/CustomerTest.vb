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

        <Test()> Public Sub TestGetCustomerByID()
            mw = StartMainWindow()
            LookUp("ACME")
            Assert.AreEqual("Acme Corp", mw.lblCustomerName.Text)
            Assert.AreEqual("Springfield", mw.lblCustomerCity.Text)
            Assert.AreEqual("01", mw.txtDefaultRouteID.Text)
            Assert.AreEqual("back door", mw.txtComment.Text)
            ' ACME is the first row of the list, and a found customer opens its details with ">>".
            Assert.IsTrue(mw.btnCustomerDetails.Enabled)
            Assert.IsFalse(mw.pnlCustomerList.Visible)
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
        End Sub

        <Test()> Public Sub TestAddPickup()
            mw = StartDay()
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
            frmNew.txtCustomerID.Text = "GAMMA"
            frmNew.txtCustomerName.Text = "Gamma Inc"
            frmNew.txtCity.Text = "Capital City"
            frmNew.txtDefaultRouteID.Text = "03"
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
