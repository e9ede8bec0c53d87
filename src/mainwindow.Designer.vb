Option Strict On

Imports System.Data.Odbc
Imports System.Data.OleDb
Imports System.Web.Mail
Imports CrystalDecisions.Windows.Forms
Imports CrystalDecisions.Shared
Imports CrystalDecisions.ReportSource
Imports CrystalDecisions.CrystalReports.Engine

Partial Public Class mainwindow
    Inherits System.Windows.Forms.Form

#Region " Windows Form Designer generated code "

    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.MainMenu1 = New System.Windows.Forms.MainMenu
        Me.mnuDispatch = New System.Windows.Forms.MenuItem
        Me.mnuDefaultRoutes = New System.Windows.Forms.MenuItem
        Me.mnuStartOfDay = New System.Windows.Forms.MenuItem
        Me.mnuEditRoutes = New System.Windows.Forms.MenuItem
        Me.mnuAddNewCustomer = New System.Windows.Forms.MenuItem
        Me.mnuAddOneTimePickup = New System.Windows.Forms.MenuItem
        Me.mnuAddRoute = New System.Windows.Forms.MenuItem
        Me.mnuEndOfDay = New System.Windows.Forms.MenuItem
        Me.mnuCloseRoutes = New System.Windows.Forms.MenuItem
        Me.mnuExit = New System.Windows.Forms.MenuItem
        Me.mnuUtilities = New System.Windows.Forms.MenuItem
        Me.mnuSaveWindowPositions = New System.Windows.Forms.MenuItem
        Me.mnuAddDailyPickup = New System.Windows.Forms.MenuItem
        Me.mnuAddDriver = New System.Windows.Forms.MenuItem
        Me.mnuDeleteDrivers = New System.Windows.Forms.MenuItem
        Me.mnuSetDispatchDate = New System.Windows.Forms.MenuItem
        Me.mnuEmptyArchive = New System.Windows.Forms.MenuItem
        Me.mnuCleanUpDatabase = New System.Windows.Forms.MenuItem
        Me.mnuSelectDataSource = New System.Windows.Forms.MenuItem
        Me.mnuRefreshRoutes = New System.Windows.Forms.MenuItem
        Me.mnuGetData = New System.Windows.Forms.MenuItem
        Me.mnuEditCustomers = New System.Windows.Forms.MenuItem
        Me.mnuShowHideMessages = New System.Windows.Forms.MenuItem
        Me.mnuWindow = New System.Windows.Forms.MenuItem
        Me.OdbcConnection1 = New System.Data.Odbc.OdbcConnection
        Me.pnlAddPickup = New System.Windows.Forms.Panel
        Me.lblCustomerCity = New System.Windows.Forms.Label
        Me.btnCustomerDetails = New System.Windows.Forms.Button
        Me.lblCustomerName = New System.Windows.Forms.Label
        Me.lblCustomerID = New System.Windows.Forms.Label
        Me.txtCustomerID = New System.Windows.Forms.TextBox
        Me.lblComment = New System.Windows.Forms.Label
        Me.txtComment = New System.Windows.Forms.TextBox
        Me.txtAddress1 = New System.Windows.Forms.TextBox
        Me.txtState = New System.Windows.Forms.TextBox
        Me.lblAddress = New System.Windows.Forms.Label
        Me.lblCity = New System.Windows.Forms.Label
        Me.lblState = New System.Windows.Forms.Label
        Me.lblZip = New System.Windows.Forms.Label
        Me.lblPhone = New System.Windows.Forms.Label
        Me.lblContact = New System.Windows.Forms.Label
        Me.lblClosingTime = New System.Windows.Forms.Label
        Me.txtCity = New System.Windows.Forms.TextBox
        Me.txtZip = New System.Windows.Forms.TextBox
        Me.txtPhone = New System.Windows.Forms.TextBox
        Me.txtContact = New System.Windows.Forms.TextBox
        Me.txtClosingTime = New System.Windows.Forms.TextBox
        Me.txtAddress2 = New System.Windows.Forms.TextBox
        Me.pnlCustomerDetails = New System.Windows.Forms.Panel
        Me.btnCloseCustDetails = New System.Windows.Forms.Button
        Me.lblCustName = New System.Windows.Forms.Label
        Me.txtCustName = New System.Windows.Forms.TextBox
        Me.lblCustID = New System.Windows.Forms.Label
        Me.txtCustID = New System.Windows.Forms.TextBox
        Me.btnSaveCustomerInfo = New System.Windows.Forms.Button
        Me.grpRoute = New System.Windows.Forms.GroupBox
        Me.lblDefaultDriver = New System.Windows.Forms.Label
        Me.txtDefaultRouteName = New System.Windows.Forms.TextBox
        Me.txtDefaultRouteID = New System.Windows.Forms.TextBox
        Me.lblDefaultRoute = New System.Windows.Forms.Label
        Me.txtDefaultDriverID = New System.Windows.Forms.TextBox
        Me.mnuRoute = New System.Windows.Forms.ContextMenu
        Me.mnuCustomerDetails = New System.Windows.Forms.MenuItem
        Me.mnuDeletePickup = New System.Windows.Forms.MenuItem
        Me.mnuEditDeleteDailyPickup = New System.Windows.Forms.MenuItem
        Me.pnlCustomerList = New System.Windows.Forms.Panel
        Me.lstCustomers = New System.Windows.Forms.ListBox
        Me.btnCancel = New System.Windows.Forms.Button
        Me.opnfDatabase = New System.Windows.Forms.OpenFileDialog
        Me.mnuRefresh = New System.Windows.Forms.ContextMenu
        Me.mnuRefreshRoute = New System.Windows.Forms.MenuItem
        Me.mnuRefresh_EditRoute = New System.Windows.Forms.MenuItem
        Me.mnuRefresh_DeleteRoute = New System.Windows.Forms.MenuItem
        Me.txtDebug = New System.Windows.Forms.TextBox
        Me.sbarMain = New System.Windows.Forms.StatusBar
        Me.OdbcSelectCommand3 = New System.Data.Odbc.OdbcCommand
        Me.OdbcInsertCommand3 = New System.Data.Odbc.OdbcCommand
        Me.OdbcCommand4 = New System.Data.Odbc.OdbcCommand
        Me.daptCurrentDayPickups = New System.Data.Odbc.OdbcDataAdapter
        Me.OdbcSelectCommand7 = New System.Data.Odbc.OdbcCommand
        Me.OdbcInsertCommand7 = New System.Data.Odbc.OdbcCommand
        Me.daptCurrentDayPickupsByRoute = New System.Data.Odbc.OdbcDataAdapter
        Me.OdbcSelectCommand2 = New System.Data.Odbc.OdbcCommand
        Me.OdbcInsertCommand2 = New System.Data.Odbc.OdbcCommand
        Me.daptPickups = New System.Data.Odbc.OdbcDataAdapter
        Me.DsPickups1 = New ObsaRex.dsPickups
        Me.DsCurrentDayPickups = New ObsaRex.dsCurrentDayPickups
        Me.DsCurrentDayPickupsByRoute1 = New ObsaRex.dsCurrentDayPickupsByRoute
        Me.OdbcConnectionForTimerLoop = New System.Data.Odbc.OdbcConnection
        Me.OdbcConnection2 = New System.Data.Odbc.OdbcConnection
        Me.pnlAddPickup.SuspendLayout()
        Me.pnlCustomerDetails.SuspendLayout()
        Me.grpRoute.SuspendLayout()
        Me.pnlCustomerList.SuspendLayout()
        CType(Me.DsPickups1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.DsCurrentDayPickups, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.DsCurrentDayPickupsByRoute1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'MainMenu1
        '
        Me.MainMenu1.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.mnuDispatch, Me.mnuUtilities, Me.mnuWindow})
        '
        'mnuDispatch
        '
        Me.mnuDispatch.Index = 0
        Me.mnuDispatch.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.mnuDefaultRoutes, Me.mnuStartOfDay, Me.mnuEditRoutes, Me.mnuAddNewCustomer, Me.mnuAddOneTimePickup, Me.mnuAddRoute, Me.mnuEndOfDay, Me.mnuCloseRoutes, Me.mnuExit})
        Me.mnuDispatch.Text = "&Dispatch"
        '
        'mnuDefaultRoutes
        '
        Me.mnuDefaultRoutes.Index = 0
        Me.mnuDefaultRoutes.Shortcut = System.Windows.Forms.Shortcut.CtrlR
        Me.mnuDefaultRoutes.Text = "Default &Routes"
        '
        'mnuStartOfDay
        '
        Me.mnuStartOfDay.Enabled = False
        Me.mnuStartOfDay.Index = 1
        Me.mnuStartOfDay.Shortcut = System.Windows.Forms.Shortcut.CtrlD
        Me.mnuStartOfDay.Text = "Start of Day"
        '
        'mnuEditRoutes
        '
        Me.mnuEditRoutes.Enabled = False
        Me.mnuEditRoutes.Index = 2
        Me.mnuEditRoutes.Shortcut = System.Windows.Forms.Shortcut.CtrlI
        Me.mnuEditRoutes.Text = "Edit Routes"
        '
        'mnuAddNewCustomer
        '
        Me.mnuAddNewCustomer.Index = 3
        Me.mnuAddNewCustomer.Shortcut = System.Windows.Forms.Shortcut.CtrlA
        Me.mnuAddNewCustomer.Text = "Add New Customer"
        '
        'mnuAddOneTimePickup
        '
        Me.mnuAddOneTimePickup.Index = 4
        Me.mnuAddOneTimePickup.Shortcut = System.Windows.Forms.Shortcut.CtrlO
        Me.mnuAddOneTimePickup.Text = "Add One Time Pickup"
        '
        'mnuAddRoute
        '
        Me.mnuAddRoute.Enabled = False
        Me.mnuAddRoute.Index = 5
        Me.mnuAddRoute.Text = "Add Route"
        '
        'mnuEndOfDay
        '
        Me.mnuEndOfDay.Index = 6
        Me.mnuEndOfDay.Shortcut = System.Windows.Forms.Shortcut.CtrlE
        Me.mnuEndOfDay.Text = "End of Day"
        '
        'mnuCloseRoutes
        '
        Me.mnuCloseRoutes.Enabled = False
        Me.mnuCloseRoutes.Index = 7
        Me.mnuCloseRoutes.Shortcut = System.Windows.Forms.Shortcut.CtrlU
        Me.mnuCloseRoutes.Text = "Close Routes"
        '
        'mnuExit
        '
        Me.mnuExit.Index = 8
        Me.mnuExit.Text = "E&xit"
        '
        'mnuUtilities
        '
        Me.mnuUtilities.Index = 1
        Me.mnuUtilities.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.mnuSaveWindowPositions, Me.mnuAddDailyPickup, Me.mnuAddDriver, Me.mnuDeleteDrivers, Me.mnuSetDispatchDate, Me.mnuEmptyArchive, Me.mnuCleanUpDatabase, Me.mnuSelectDataSource, Me.mnuRefreshRoutes, Me.mnuGetData, Me.mnuEditCustomers, Me.mnuShowHideMessages})
        Me.mnuUtilities.Text = "&Utilities"
        '
        'mnuSaveWindowPositions
        '
        Me.mnuSaveWindowPositions.Enabled = False
        Me.mnuSaveWindowPositions.Index = 0
        Me.mnuSaveWindowPositions.Shortcut = System.Windows.Forms.Shortcut.CtrlW
        Me.mnuSaveWindowPositions.Text = "Save Window Positions"
        '
        'mnuAddDailyPickup
        '
        Me.mnuAddDailyPickup.Index = 1
        Me.mnuAddDailyPickup.Text = "Add Daily Pickup"
        '
        'mnuAddDriver
        '
        Me.mnuAddDriver.Index = 2
        Me.mnuAddDriver.Text = "Add Driver"
        '
        'mnuDeleteDrivers
        '
        Me.mnuDeleteDrivers.Index = 3
        Me.mnuDeleteDrivers.Text = "Delete Driver(s)"
        '
        'mnuSetDispatchDate
        '
        Me.mnuSetDispatchDate.Index = 4
        Me.mnuSetDispatchDate.Text = "Set Dispatch Date"
        '
        'mnuEmptyArchive
        '
        Me.mnuEmptyArchive.Enabled = False
        Me.mnuEmptyArchive.Index = 5
        Me.mnuEmptyArchive.Text = "Empty Archive"
        Me.mnuEmptyArchive.Visible = False
        '
        'mnuCleanUpDatabase
        '
        Me.mnuCleanUpDatabase.Enabled = False
        Me.mnuCleanUpDatabase.Index = 6
        Me.mnuCleanUpDatabase.Text = "Clean Up Database"
        Me.mnuCleanUpDatabase.Visible = False
        '
        'mnuSelectDataSource
        '
        Me.mnuSelectDataSource.Enabled = False
        Me.mnuSelectDataSource.Index = 7
        Me.mnuSelectDataSource.Text = "Select Data Source"
        Me.mnuSelectDataSource.Visible = False
        '
        'mnuRefreshRoutes
        '
        Me.mnuRefreshRoutes.Index = 8
        Me.mnuRefreshRoutes.Text = "Refresh Routes"
        '
        'mnuGetData
        '
        Me.mnuGetData.Index = 9
        Me.mnuGetData.Text = "Get Data"
        Me.mnuGetData.Visible = False
        '
        'mnuEditCustomers
        '
        Me.mnuEditCustomers.Enabled = False
        Me.mnuEditCustomers.Index = 10
        Me.mnuEditCustomers.Text = "Edit Customers"
        Me.mnuEditCustomers.Visible = False
        '
        'mnuShowHideMessages
        '
        Me.mnuShowHideMessages.Enabled = False
        Me.mnuShowHideMessages.Index = 11
        Me.mnuShowHideMessages.Text = "Show/Hide Messages"
        Me.mnuShowHideMessages.Visible = False
        '
        'mnuWindow
        '
        Me.mnuWindow.Index = 2
        Me.mnuWindow.MdiList = True
        Me.mnuWindow.Text = "&Window"
        '
        'OdbcConnection1
        '
        '
        'pnlAddPickup
        '
        Me.pnlAddPickup.BackColor = System.Drawing.Color.Gainsboro
        Me.pnlAddPickup.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.pnlAddPickup.Controls.Add(Me.lblCustomerCity)
        Me.pnlAddPickup.Controls.Add(Me.btnCustomerDetails)
        Me.pnlAddPickup.Controls.Add(Me.lblCustomerName)
        Me.pnlAddPickup.Controls.Add(Me.lblCustomerID)
        Me.pnlAddPickup.Controls.Add(Me.txtCustomerID)
        Me.pnlAddPickup.Controls.Add(Me.lblComment)
        Me.pnlAddPickup.Controls.Add(Me.txtComment)
        Me.pnlAddPickup.Location = New System.Drawing.Point(0, 0)
        Me.pnlAddPickup.Name = "pnlAddPickup"
        Me.pnlAddPickup.Size = New System.Drawing.Size(968, 40)
        Me.pnlAddPickup.TabIndex = 1
        '
        'lblCustomerCity
        '
        Me.lblCustomerCity.BackColor = System.Drawing.Color.Gainsboro
        Me.lblCustomerCity.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblCustomerCity.Location = New System.Drawing.Point(408, 8)
        Me.lblCustomerCity.Name = "lblCustomerCity"
        Me.lblCustomerCity.Size = New System.Drawing.Size(176, 23)
        Me.lblCustomerCity.TabIndex = 5
        Me.lblCustomerCity.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'btnCustomerDetails
        '
        Me.btnCustomerDetails.Enabled = False
        Me.btnCustomerDetails.Location = New System.Drawing.Point(200, 8)
        Me.btnCustomerDetails.Name = "btnCustomerDetails"
        Me.btnCustomerDetails.Size = New System.Drawing.Size(32, 24)
        Me.btnCustomerDetails.TabIndex = 4
        Me.btnCustomerDetails.Text = ">>"
        '
        'lblCustomerName
        '
        Me.lblCustomerName.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblCustomerName.Location = New System.Drawing.Point(248, 8)
        Me.lblCustomerName.Name = "lblCustomerName"
        Me.lblCustomerName.Size = New System.Drawing.Size(144, 23)
        Me.lblCustomerName.TabIndex = 3
        Me.lblCustomerName.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblCustomerID
        '
        Me.lblCustomerID.Location = New System.Drawing.Point(8, 8)
        Me.lblCustomerID.Name = "lblCustomerID"
        Me.lblCustomerID.Size = New System.Drawing.Size(72, 23)
        Me.lblCustomerID.TabIndex = 1
        Me.lblCustomerID.Text = "Customer ID:"
        Me.lblCustomerID.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'txtCustomerID
        '
        Me.txtCustomerID.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.txtCustomerID.Location = New System.Drawing.Point(88, 9)
        Me.txtCustomerID.MaxLength = 10
        Me.txtCustomerID.Name = "txtCustomerID"
        Me.txtCustomerID.Size = New System.Drawing.Size(104, 20)
        Me.txtCustomerID.TabIndex = 0
        Me.txtCustomerID.Text = ""
        '
        'lblComment
        '
        Me.lblComment.Location = New System.Drawing.Point(600, 8)
        Me.lblComment.Name = "lblComment"
        Me.lblComment.Size = New System.Drawing.Size(80, 23)
        Me.lblComment.TabIndex = 1
        Me.lblComment.Text = "Comment:"
        Me.lblComment.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'txtComment
        '
        Me.txtComment.Location = New System.Drawing.Point(680, 8)
        Me.txtComment.Name = "txtComment"
        Me.txtComment.Size = New System.Drawing.Size(256, 20)
        Me.txtComment.TabIndex = 0
        Me.txtComment.Text = ""
        '
        'txtAddress1
        '
        Me.txtAddress1.Location = New System.Drawing.Point(80, 56)
        Me.txtAddress1.Name = "txtAddress1"
        Me.txtAddress1.Size = New System.Drawing.Size(224, 20)
        Me.txtAddress1.TabIndex = 3
        Me.txtAddress1.Text = ""
        '
        'txtState
        '
        Me.txtState.Location = New System.Drawing.Point(80, 128)
        Me.txtState.Name = "txtState"
        Me.txtState.Size = New System.Drawing.Size(48, 20)
        Me.txtState.TabIndex = 9
        Me.txtState.Text = ""
        '
        'lblAddress
        '
        Me.lblAddress.Location = New System.Drawing.Point(16, 56)
        Me.lblAddress.Name = "lblAddress"
        Me.lblAddress.Size = New System.Drawing.Size(56, 16)
        Me.lblAddress.TabIndex = 0
        Me.lblAddress.Text = "Address:"
        Me.lblAddress.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lblCity
        '
        Me.lblCity.Location = New System.Drawing.Point(16, 104)
        Me.lblCity.Name = "lblCity"
        Me.lblCity.Size = New System.Drawing.Size(56, 16)
        Me.lblCity.TabIndex = 0
        Me.lblCity.Text = "City:"
        Me.lblCity.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lblState
        '
        Me.lblState.Location = New System.Drawing.Point(16, 128)
        Me.lblState.Name = "lblState"
        Me.lblState.Size = New System.Drawing.Size(56, 16)
        Me.lblState.TabIndex = 0
        Me.lblState.Text = "State:"
        Me.lblState.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lblZip
        '
        Me.lblZip.Enabled = False
        Me.lblZip.Location = New System.Drawing.Point(136, 128)
        Me.lblZip.Name = "lblZip"
        Me.lblZip.Size = New System.Drawing.Size(56, 16)
        Me.lblZip.TabIndex = 0
        Me.lblZip.Text = "Zip:"
        Me.lblZip.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.lblZip.Visible = False
        '
        'lblPhone
        '
        Me.lblPhone.Location = New System.Drawing.Point(344, 56)
        Me.lblPhone.Name = "lblPhone"
        Me.lblPhone.Size = New System.Drawing.Size(56, 16)
        Me.lblPhone.TabIndex = 0
        Me.lblPhone.Text = "Phone:"
        Me.lblPhone.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lblContact
        '
        Me.lblContact.Location = New System.Drawing.Point(344, 80)
        Me.lblContact.Name = "lblContact"
        Me.lblContact.Size = New System.Drawing.Size(56, 16)
        Me.lblContact.TabIndex = 0
        Me.lblContact.Text = "Contact:"
        Me.lblContact.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lblClosingTime
        '
        Me.lblClosingTime.Location = New System.Drawing.Point(320, 104)
        Me.lblClosingTime.Name = "lblClosingTime"
        Me.lblClosingTime.Size = New System.Drawing.Size(80, 16)
        Me.lblClosingTime.TabIndex = 0
        Me.lblClosingTime.Text = "Closing Time:"
        Me.lblClosingTime.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'txtCity
        '
        Me.txtCity.Location = New System.Drawing.Point(80, 104)
        Me.txtCity.Name = "txtCity"
        Me.txtCity.Size = New System.Drawing.Size(224, 20)
        Me.txtCity.TabIndex = 7
        Me.txtCity.Text = ""
        '
        'txtZip
        '
        Me.txtZip.Enabled = False
        Me.txtZip.Location = New System.Drawing.Point(204, 128)
        Me.txtZip.Name = "txtZip"
        Me.txtZip.TabIndex = 6
        Me.txtZip.Text = ""
        Me.txtZip.Visible = False
        '
        'txtPhone
        '
        Me.txtPhone.Location = New System.Drawing.Point(408, 56)
        Me.txtPhone.Name = "txtPhone"
        Me.txtPhone.TabIndex = 4
        Me.txtPhone.Text = ""
        '
        'txtContact
        '
        Me.txtContact.Location = New System.Drawing.Point(408, 80)
        Me.txtContact.Name = "txtContact"
        Me.txtContact.Size = New System.Drawing.Size(224, 20)
        Me.txtContact.TabIndex = 6
        Me.txtContact.Text = ""
        '
        'txtClosingTime
        '
        Me.txtClosingTime.Location = New System.Drawing.Point(408, 104)
        Me.txtClosingTime.Name = "txtClosingTime"
        Me.txtClosingTime.TabIndex = 9
        Me.txtClosingTime.Text = ""
        '
        'txtAddress2
        '
        Me.txtAddress2.Location = New System.Drawing.Point(80, 80)
        Me.txtAddress2.Name = "txtAddress2"
        Me.txtAddress2.Size = New System.Drawing.Size(224, 20)
        Me.txtAddress2.TabIndex = 5
        Me.txtAddress2.Text = ""
        '
        'pnlCustomerDetails
        '
        Me.pnlCustomerDetails.BackColor = System.Drawing.Color.Gainsboro
        Me.pnlCustomerDetails.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.pnlCustomerDetails.Controls.Add(Me.btnCloseCustDetails)
        Me.pnlCustomerDetails.Controls.Add(Me.lblCustName)
        Me.pnlCustomerDetails.Controls.Add(Me.txtCustName)
        Me.pnlCustomerDetails.Controls.Add(Me.lblCustID)
        Me.pnlCustomerDetails.Controls.Add(Me.txtCustID)
        Me.pnlCustomerDetails.Controls.Add(Me.btnSaveCustomerInfo)
        Me.pnlCustomerDetails.Controls.Add(Me.txtAddress2)
        Me.pnlCustomerDetails.Controls.Add(Me.txtAddress1)
        Me.pnlCustomerDetails.Controls.Add(Me.txtState)
        Me.pnlCustomerDetails.Controls.Add(Me.lblAddress)
        Me.pnlCustomerDetails.Controls.Add(Me.lblCity)
        Me.pnlCustomerDetails.Controls.Add(Me.lblState)
        Me.pnlCustomerDetails.Controls.Add(Me.lblZip)
        Me.pnlCustomerDetails.Controls.Add(Me.txtCity)
        Me.pnlCustomerDetails.Controls.Add(Me.txtZip)
        Me.pnlCustomerDetails.Controls.Add(Me.txtContact)
        Me.pnlCustomerDetails.Controls.Add(Me.txtClosingTime)
        Me.pnlCustomerDetails.Controls.Add(Me.lblPhone)
        Me.pnlCustomerDetails.Controls.Add(Me.lblContact)
        Me.pnlCustomerDetails.Controls.Add(Me.lblClosingTime)
        Me.pnlCustomerDetails.Controls.Add(Me.txtPhone)
        Me.pnlCustomerDetails.Controls.Add(Me.grpRoute)
        Me.pnlCustomerDetails.Location = New System.Drawing.Point(0, 40)
        Me.pnlCustomerDetails.Name = "pnlCustomerDetails"
        Me.pnlCustomerDetails.Size = New System.Drawing.Size(952, 184)
        Me.pnlCustomerDetails.TabIndex = 2
        Me.pnlCustomerDetails.Visible = False
        '
        'btnCloseCustDetails
        '
        Me.btnCloseCustDetails.Location = New System.Drawing.Point(800, 8)
        Me.btnCloseCustDetails.Name = "btnCloseCustDetails"
        Me.btnCloseCustDetails.Size = New System.Drawing.Size(88, 40)
        Me.btnCloseCustDetails.TabIndex = 12
        Me.btnCloseCustDetails.Text = "&Close"
        '
        'lblCustName
        '
        Me.lblCustName.Location = New System.Drawing.Point(280, 16)
        Me.lblCustName.Name = "lblCustName"
        Me.lblCustName.Size = New System.Drawing.Size(100, 20)
        Me.lblCustName.TabIndex = 10
        Me.lblCustName.Text = "Customer Name:"
        '
        'txtCustName
        '
        Me.txtCustName.Location = New System.Drawing.Point(416, 16)
        Me.txtCustName.Name = "txtCustName"
        Me.txtCustName.Size = New System.Drawing.Size(336, 20)
        Me.txtCustName.TabIndex = 2
        Me.txtCustName.Text = ""
        '
        'lblCustID
        '
        Me.lblCustID.BackColor = System.Drawing.Color.RosyBrown
        Me.lblCustID.Location = New System.Drawing.Point(16, 16)
        Me.lblCustID.Name = "lblCustID"
        Me.lblCustID.Size = New System.Drawing.Size(136, 20)
        Me.lblCustID.TabIndex = 0
        Me.lblCustID.Text = "NEW Customer ID:"
        '
        'txtCustID
        '
        Me.txtCustID.BackColor = System.Drawing.SystemColors.Control
        Me.txtCustID.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.txtCustID.Location = New System.Drawing.Point(168, 16)
        Me.txtCustID.Name = "txtCustID"
        Me.txtCustID.TabIndex = 1
        Me.txtCustID.Text = ""
        '
        'btnSaveCustomerInfo
        '
        Me.btnSaveCustomerInfo.Location = New System.Drawing.Point(392, 136)
        Me.btnSaveCustomerInfo.Name = "btnSaveCustomerInfo"
        Me.btnSaveCustomerInfo.Size = New System.Drawing.Size(160, 40)
        Me.btnSaveCustomerInfo.TabIndex = 10
        Me.btnSaveCustomerInfo.Text = "&Save Customer Info"
        '
        'grpRoute
        '
        Me.grpRoute.Controls.Add(Me.lblDefaultDriver)
        Me.grpRoute.Controls.Add(Me.txtDefaultRouteName)
        Me.grpRoute.Controls.Add(Me.txtDefaultRouteID)
        Me.grpRoute.Controls.Add(Me.lblDefaultRoute)
        Me.grpRoute.Controls.Add(Me.txtDefaultDriverID)
        Me.grpRoute.Location = New System.Drawing.Point(648, 48)
        Me.grpRoute.Name = "grpRoute"
        Me.grpRoute.Size = New System.Drawing.Size(288, 104)
        Me.grpRoute.TabIndex = 5
        Me.grpRoute.TabStop = False
        Me.grpRoute.Text = "Route"
        '
        'lblDefaultDriver
        '
        Me.lblDefaultDriver.Location = New System.Drawing.Point(40, 72)
        Me.lblDefaultDriver.Name = "lblDefaultDriver"
        Me.lblDefaultDriver.Size = New System.Drawing.Size(100, 16)
        Me.lblDefaultDriver.TabIndex = 3
        Me.lblDefaultDriver.Text = "Default Driver:"
        Me.lblDefaultDriver.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'txtDefaultRouteName
        '
        Me.txtDefaultRouteName.Enabled = False
        Me.txtDefaultRouteName.Location = New System.Drawing.Point(8, 48)
        Me.txtDefaultRouteName.Name = "txtDefaultRouteName"
        Me.txtDefaultRouteName.Size = New System.Drawing.Size(272, 20)
        Me.txtDefaultRouteName.TabIndex = 1
        Me.txtDefaultRouteName.Text = ""
        '
        'txtDefaultRouteID
        '
        Me.txtDefaultRouteID.Location = New System.Drawing.Point(152, 24)
        Me.txtDefaultRouteID.MaxLength = 2
        Me.txtDefaultRouteID.Name = "txtDefaultRouteID"
        Me.txtDefaultRouteID.Size = New System.Drawing.Size(56, 20)
        Me.txtDefaultRouteID.TabIndex = 0
        Me.txtDefaultRouteID.Text = ""
        '
        'lblDefaultRoute
        '
        Me.lblDefaultRoute.Location = New System.Drawing.Point(40, 24)
        Me.lblDefaultRoute.Name = "lblDefaultRoute"
        Me.lblDefaultRoute.Size = New System.Drawing.Size(100, 16)
        Me.lblDefaultRoute.TabIndex = 0
        Me.lblDefaultRoute.Text = "Default Route:"
        Me.lblDefaultRoute.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'txtDefaultDriverID
        '
        Me.txtDefaultDriverID.Enabled = False
        Me.txtDefaultDriverID.Location = New System.Drawing.Point(152, 72)
        Me.txtDefaultDriverID.Name = "txtDefaultDriverID"
        Me.txtDefaultDriverID.Size = New System.Drawing.Size(56, 20)
        Me.txtDefaultDriverID.TabIndex = 2
        Me.txtDefaultDriverID.Text = ""
        '
        'mnuRoute
        '
        Me.mnuRoute.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.mnuCustomerDetails, Me.mnuDeletePickup, Me.mnuEditDeleteDailyPickup})
        '
        'mnuCustomerDetails
        '
        Me.mnuCustomerDetails.Index = 0
        Me.mnuCustomerDetails.Text = "Customer Details"
        '
        'mnuDeletePickup
        '
        Me.mnuDeletePickup.Index = 1
        Me.mnuDeletePickup.Text = "Delete Pickup"
        '
        'mnuEditDeleteDailyPickup
        '
        Me.mnuEditDeleteDailyPickup.Index = 2
        Me.mnuEditDeleteDailyPickup.Text = "Edit/Delete Daily Pickup"
        '
        'pnlCustomerList
        '
        Me.pnlCustomerList.AccessibleRole = System.Windows.Forms.AccessibleRole.TitleBar
        Me.pnlCustomerList.AutoScroll = True
        Me.pnlCustomerList.BackColor = System.Drawing.Color.Gainsboro
        Me.pnlCustomerList.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.pnlCustomerList.Controls.Add(Me.lstCustomers)
        Me.pnlCustomerList.Controls.Add(Me.btnCancel)
        Me.pnlCustomerList.Location = New System.Drawing.Point(488, 192)
        Me.pnlCustomerList.Name = "pnlCustomerList"
        Me.pnlCustomerList.Size = New System.Drawing.Size(464, 504)
        Me.pnlCustomerList.TabIndex = 6
        Me.pnlCustomerList.Visible = False
        '
        'lstCustomers
        '
        Me.lstCustomers.Font = New System.Drawing.Font("Courier New", 10.0!, System.Drawing.FontStyle.Bold)
        Me.lstCustomers.ItemHeight = 16
        Me.lstCustomers.Location = New System.Drawing.Point(16, 24)
        Me.lstCustomers.Name = "lstCustomers"
        Me.lstCustomers.Size = New System.Drawing.Size(432, 420)
        Me.lstCustomers.TabIndex = 3
        '
        'btnCancel
        '
        Me.btnCancel.Location = New System.Drawing.Point(192, 464)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.TabIndex = 2
        Me.btnCancel.Text = "&Close"
        '
        'opnfDatabase
        '
        Me.opnfDatabase.Filter = "MS Access files [*.mdb] |*.mdb"
        '
        'mnuRefresh
        '
        Me.mnuRefresh.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.mnuRefreshRoute, Me.mnuRefresh_EditRoute, Me.mnuRefresh_DeleteRoute})
        '
        'mnuRefreshRoute
        '
        Me.mnuRefreshRoute.Index = 0
        Me.mnuRefreshRoute.Text = "Refresh Route"
        '
        'mnuRefresh_EditRoute
        '
        Me.mnuRefresh_EditRoute.Index = 1
        Me.mnuRefresh_EditRoute.Text = "Edit Route"
        '
        'mnuRefresh_DeleteRoute
        '
        Me.mnuRefresh_DeleteRoute.Enabled = False
        Me.mnuRefresh_DeleteRoute.Index = 2
        Me.mnuRefresh_DeleteRoute.Text = "Delete Route"
        '
        'txtDebug
        '
        Me.txtDebug.Location = New System.Drawing.Point(984, 128)
        Me.txtDebug.Multiline = True
        Me.txtDebug.Name = "txtDebug"
        Me.txtDebug.ScrollBars = System.Windows.Forms.ScrollBars.Both
        Me.txtDebug.Size = New System.Drawing.Size(600, 168)
        Me.txtDebug.TabIndex = 10
        Me.txtDebug.Text = ""
        Me.txtDebug.Visible = False
        '
        'sbarMain
        '
        Me.sbarMain.Location = New System.Drawing.Point(0, 711)
        Me.sbarMain.Name = "sbarMain"
        Me.sbarMain.Size = New System.Drawing.Size(1028, 22)
        Me.sbarMain.TabIndex = 12
        Me.sbarMain.Text = "Connection Status"
        '
        'OdbcSelectCommand3
        '
        Me.OdbcSelectCommand3.CommandText = "SELECT * FROM CurrentDayPickups"
        Me.OdbcSelectCommand3.Connection = Me.OdbcConnection1
        '
        'OdbcInsertCommand3
        '
        Me.OdbcInsertCommand3.CommandText = "INSERT INTO CurrentDayPickups(CDPDefaultRouteID, CDPPickupDate, CDPCustomerID, C" & _
        "DPDriverName, CDPDriverMessage, CDPRouteName, CDPCustomerName, CDPComment, CDPDi" & _
        "spatched, CDPDispatchTime, CDPNotes, CDPDateModified, CDPTimeModified) VALUES (?," & _
        " ?, ?, ?, ?, ?, ?, ?, ?, ?, ?, ?, ?)"
        Me.OdbcInsertCommand3.Parameters.Add(New System.Data.Odbc.OdbcParameter("CDPDefaultRouteID", System.Data.Odbc.OdbcType.NVarChar, 2, "CDPDefaultRouteID"))
        Me.OdbcInsertCommand3.Parameters.Add(New System.Data.Odbc.OdbcParameter("CDPPickupDate", System.Data.Odbc.OdbcType.DateTime, 0, "CDPPickupDate"))
        Me.OdbcInsertCommand3.Parameters.Add(New System.Data.Odbc.OdbcParameter("CDPCustomerID", System.Data.Odbc.OdbcType.NVarChar, 5, "CDPCustomerID"))
        Me.OdbcInsertCommand3.Parameters.Add(New System.Data.Odbc.OdbcParameter("CDPDriverName", System.Data.Odbc.OdbcType.NVarChar, 30, "CDPDriverName"))
        Me.OdbcInsertCommand3.Parameters.Add(New System.Data.Odbc.OdbcParameter("CDPDriverMessage", System.Data.Odbc.OdbcType.NVarChar, 100, "CDPDriverMessage"))
        Me.OdbcInsertCommand3.Parameters.Add(New System.Data.Odbc.OdbcParameter("CDPRouteName", System.Data.Odbc.OdbcType.NVarChar, 20, "CDPRouteName"))
        Me.OdbcInsertCommand3.Parameters.Add(New System.Data.Odbc.OdbcParameter("CDPCustomerName", System.Data.Odbc.OdbcType.NVarChar, 30, "CDPCustomerName"))
        Me.OdbcInsertCommand3.Parameters.Add(New System.Data.Odbc.OdbcParameter("CDPComment", System.Data.Odbc.OdbcType.NVarChar, 30, "CDPComment"))
        Me.OdbcInsertCommand3.Parameters.Add(New System.Data.Odbc.OdbcParameter("CDPDispatched", System.Data.Odbc.OdbcType.Bit, 0, "CDPDispatched"))
        Me.OdbcInsertCommand3.Parameters.Add(New System.Data.Odbc.OdbcParameter("CDPDispatchTime", System.Data.Odbc.OdbcType.DateTime, 0, "CDPDispatchTime"))
        Me.OdbcInsertCommand3.Parameters.Add(New System.Data.Odbc.OdbcParameter("CDPNotes", System.Data.Odbc.OdbcType.NVarChar, 3, "CDPNotes"))
        Me.OdbcInsertCommand3.Parameters.Add(New System.Data.Odbc.OdbcParameter("CDPDateModified", System.Data.Odbc.OdbcType.DateTime, 0, "CDPDateModified"))
        Me.OdbcInsertCommand3.Parameters.Add(New System.Data.Odbc.OdbcParameter("CDPTimeModified", System.Data.Odbc.OdbcType.DateTime, 0, "CDPTimeModified"))
        '
        'OdbcCommand4
        '
        Me.OdbcCommand4.CommandText = "delete CurrentDayPickups"
        Me.OdbcCommand4.Connection = Me.OdbcConnection1
        '
        'daptCurrentDayPickups
        '
        Me.daptCurrentDayPickups.DeleteCommand = Me.OdbcCommand4
        Me.daptCurrentDayPickups.InsertCommand = Me.OdbcInsertCommand3
        Me.daptCurrentDayPickups.SelectCommand = Me.OdbcSelectCommand3
        Me.daptCurrentDayPickups.TableMappings.AddRange(New System.Data.Common.DataTableMapping() {New System.Data.Common.DataTableMapping("Table", "CurrentDayPickups", New System.Data.Common.DataColumnMapping() {New System.Data.Common.DataColumnMapping("CurrentDayPickupID", "CurrentDayPickupID"), New System.Data.Common.DataColumnMapping("CDPDefaultRouteID", "CDPDefaultRouteID"), New System.Data.Common.DataColumnMapping("CDPPickupDate", "CDPPickupDate"), New System.Data.Common.DataColumnMapping("CDPCustomerID", "CDPCustomerID"), New System.Data.Common.DataColumnMapping("CDPDriverName", "CDPDriverName"), New System.Data.Common.DataColumnMapping("CDPDriverMessage", "CDPDriverMessage"), New System.Data.Common.DataColumnMapping("CDPRouteName", "CDPRouteName"), New System.Data.Common.DataColumnMapping("CDPCustomerName", "CDPCustomerName"), New System.Data.Common.DataColumnMapping("CDPComment", "CDPComment"), New System.Data.Common.DataColumnMapping("CDPDispatched", "CDPDispatched"), New System.Data.Common.DataColumnMapping("CDPDispatchTime", "CDPDispatchTime"), New System.Data.Common.DataColumnMapping("CDPNotes", "CDPNotes"), New System.Data.Common.DataColumnMapping("CDPDateModified", "CDPDateModified"), New System.Data.Common.DataColumnMapping("CDPTimeModified", "CDPTimeModified")})})
        '
        'OdbcSelectCommand7
        '
        Me.OdbcSelectCommand7.CommandText = "SELECT CurrentDayPickupID, CDPDefaultRouteID, CDPPickupDate, CDPCustomerID, CDPD" & _
        "riverName, CDPRouteName, CDPCustomerName, CDPComment, CDPDispatched, CDPDispatch" & _
        "Time, CDPNotes, CDPDriverMessage, CDPDateModified, CDPTimeModified FROM CurrentD" & _
        "ayPickups"
        Me.OdbcSelectCommand7.Connection = Me.OdbcConnection1
        '
        'OdbcInsertCommand7
        '
        Me.OdbcInsertCommand7.CommandText = "INSERT INTO CurrentDayPickups(CDPDefaultRouteID, CDPPickupDate, CDPCustomerID, C" & _
        "DPDriverName, CDPRouteName, CDPCustomerName, CDPComment, CDPDispatched, CDPDispa" & _
        "tchTime, CDPNotes, CDPDriverMessage) VALUES (?, ?, ?, ?, ?, ?, ?, ?, ?, ?, ?)"
        Me.OdbcInsertCommand7.Parameters.Add(New System.Data.Odbc.OdbcParameter("CDPDefaultRouteID", System.Data.Odbc.OdbcType.NVarChar, 2, "CDPDefaultRouteID"))
        Me.OdbcInsertCommand7.Parameters.Add(New System.Data.Odbc.OdbcParameter("CDPPickupDate", System.Data.Odbc.OdbcType.DateTime, 0, "CDPPickupDate"))
        Me.OdbcInsertCommand7.Parameters.Add(New System.Data.Odbc.OdbcParameter("CDPCustomerID", System.Data.Odbc.OdbcType.NVarChar, 5, "CDPCustomerID"))
        Me.OdbcInsertCommand7.Parameters.Add(New System.Data.Odbc.OdbcParameter("CDPDriverName", System.Data.Odbc.OdbcType.NVarChar, 30, "CDPDriverName"))
        Me.OdbcInsertCommand7.Parameters.Add(New System.Data.Odbc.OdbcParameter("CDPRouteName", System.Data.Odbc.OdbcType.NVarChar, 20, "CDPRouteName"))
        Me.OdbcInsertCommand7.Parameters.Add(New System.Data.Odbc.OdbcParameter("CDPCustomerName", System.Data.Odbc.OdbcType.NVarChar, 30, "CDPCustomerName"))
        Me.OdbcInsertCommand7.Parameters.Add(New System.Data.Odbc.OdbcParameter("CDPComment", System.Data.Odbc.OdbcType.NVarChar, 30, "CDPComment"))
        Me.OdbcInsertCommand7.Parameters.Add(New System.Data.Odbc.OdbcParameter("CDPDispatched", System.Data.Odbc.OdbcType.Bit, 0, "CDPDispatched"))
        Me.OdbcInsertCommand7.Parameters.Add(New System.Data.Odbc.OdbcParameter("CDPDispatchTime", System.Data.Odbc.OdbcType.DateTime, 0, "CDPDispatchTime"))
        Me.OdbcInsertCommand7.Parameters.Add(New System.Data.Odbc.OdbcParameter("CDPNotes", System.Data.Odbc.OdbcType.NVarChar, 3, "CDPNotes"))
        Me.OdbcInsertCommand7.Parameters.Add(New System.Data.Odbc.OdbcParameter("CDPDriverMessage", System.Data.Odbc.OdbcType.VarChar, 100, "CDPDriverMessage"))
        '
        'daptCurrentDayPickupsByRoute
        '
        Me.daptCurrentDayPickupsByRoute.InsertCommand = Me.OdbcInsertCommand7
        Me.daptCurrentDayPickupsByRoute.SelectCommand = Me.OdbcSelectCommand7
        Me.daptCurrentDayPickupsByRoute.TableMappings.AddRange(New System.Data.Common.DataTableMapping() {New System.Data.Common.DataTableMapping("Table", "CurrentDayPickups", New System.Data.Common.DataColumnMapping() {New System.Data.Common.DataColumnMapping("CurrentDayPickupID", "CurrentDayPickupID"), New System.Data.Common.DataColumnMapping("CDPDefaultRouteID", "CDPDefaultRouteID"), New System.Data.Common.DataColumnMapping("CDPPickupDate", "CDPPickupDate"), New System.Data.Common.DataColumnMapping("CDPCustomerID", "CDPCustomerID"), New System.Data.Common.DataColumnMapping("CDPDriverName", "CDPDriverName"), New System.Data.Common.DataColumnMapping("CDPRouteName", "CDPRouteName"), New System.Data.Common.DataColumnMapping("CDPCustomerName", "CDPCustomerName"), New System.Data.Common.DataColumnMapping("CDPComment", "CDPComment"), New System.Data.Common.DataColumnMapping("CDPDispatched", "CDPDispatched"), New System.Data.Common.DataColumnMapping("CDPDispatchTime", "CDPDispatchTime"), New System.Data.Common.DataColumnMapping("CDPNotes", "CDPNotes"), New System.Data.Common.DataColumnMapping("CDPDriverMessage", "CDPDriverMessage")})})
        '
        'OdbcSelectCommand2
        '
        Me.OdbcSelectCommand2.CommandText = "SELECT CustomerName, Comment, Dispatched, DispatchTime, PickupDate FROM qryPicku" & _
        "p"
        Me.OdbcSelectCommand2.Connection = Me.OdbcConnection1
        '
        'OdbcInsertCommand2
        '
        Me.OdbcInsertCommand2.CommandText = "INSERT INTO qryPickup(CustomerName, Comment, Dispatched, DispatchTime, PickupDate" & _
        ") VALUES (?, ?, ?, ?, ?)"
        Me.OdbcInsertCommand2.Parameters.Add(New System.Data.Odbc.OdbcParameter("CustomerName", System.Data.Odbc.OdbcType.NVarChar, 30, "CustomerName"))
        Me.OdbcInsertCommand2.Parameters.Add(New System.Data.Odbc.OdbcParameter("Comment", System.Data.Odbc.OdbcType.NVarChar, 30, "Comment"))
        Me.OdbcInsertCommand2.Parameters.Add(New System.Data.Odbc.OdbcParameter("Dispatched", System.Data.Odbc.OdbcType.Bit, 0, "Dispatched"))
        Me.OdbcInsertCommand2.Parameters.Add(New System.Data.Odbc.OdbcParameter("DispatchTime", System.Data.Odbc.OdbcType.DateTime, 0, "DispatchTime"))
        Me.OdbcInsertCommand2.Parameters.Add(New System.Data.Odbc.OdbcParameter("PickupDate", System.Data.Odbc.OdbcType.DateTime, 0, "PickupDate"))
        '
        'daptPickups
        '
        Me.daptPickups.InsertCommand = Me.OdbcInsertCommand2
        Me.daptPickups.SelectCommand = Me.OdbcSelectCommand2
        Me.daptPickups.TableMappings.AddRange(New System.Data.Common.DataTableMapping() {New System.Data.Common.DataTableMapping("Table", "qryPickup", New System.Data.Common.DataColumnMapping() {New System.Data.Common.DataColumnMapping("CustomerName", "CustomerName"), New System.Data.Common.DataColumnMapping("Comment", "Comment"), New System.Data.Common.DataColumnMapping("Dispatched", "Dispatched"), New System.Data.Common.DataColumnMapping("DispatchTime", "DispatchTime"), New System.Data.Common.DataColumnMapping("PickupDate", "PickupDate")})})
        '
        'DsPickups1
        '
        Me.DsPickups1.DataSetName = "dsPickups"
        Me.DsPickups1.Locale = New System.Globalization.CultureInfo("en-US")
        '
        'DsCurrentDayPickups
        '
        Me.DsCurrentDayPickups.DataSetName = "dsCurrentDayPickups"
        Me.DsCurrentDayPickups.Locale = New System.Globalization.CultureInfo("en-US")
        '
        'DsCurrentDayPickupsByRoute1
        '
        Me.DsCurrentDayPickupsByRoute1.DataSetName = "dsCurrentDayPickupsByRoute"
        Me.DsCurrentDayPickupsByRoute1.Locale = New System.Globalization.CultureInfo("en-US")
        '
        'OdbcConnectionForTimerLoop
        '
        '
        'OdbcConnection2
        '
        '
        'mainwindow
        '
        Me.AllowDrop = True
        Me.AutoScaleBaseSize = New System.Drawing.Size(6, 13)
        Me.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.ClientSize = New System.Drawing.Size(1028, 733)
        Me.Controls.Add(Me.sbarMain)
        Me.Controls.Add(Me.txtDebug)
        Me.Controls.Add(Me.pnlCustomerDetails)
        Me.Controls.Add(Me.pnlAddPickup)
        Me.Controls.Add(Me.pnlCustomerList)
        Me.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.5!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.IsMdiContainer = True
        Me.Menu = Me.MainMenu1
        Me.Name = "mainwindow"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.Manual
        Me.Text = "ObsaRex  *** Version 1.4 ***"
        Me.pnlAddPickup.ResumeLayout(False)
        Me.pnlCustomerDetails.ResumeLayout(False)
        Me.grpRoute.ResumeLayout(False)
        Me.pnlCustomerList.ResumeLayout(False)
        CType(Me.DsPickups1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.DsCurrentDayPickups, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.DsCurrentDayPickupsByRoute1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

#End Region

End Class
