Option Strict Off
Option Explicit On
Partial Public Class frmCustomer
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.
    'Do not modify it using the code editor.
    Friend WithEvents grpCustomer As System.Windows.Forms.GroupBox
    Friend WithEvents grpRoute As System.Windows.Forms.GroupBox
    Friend WithEvents lblCustomerID As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents lblAddress As System.Windows.Forms.Label
    Friend WithEvents lblCity As System.Windows.Forms.Label
    Friend WithEvents lblState As System.Windows.Forms.Label
    Friend WithEvents lblZip As System.Windows.Forms.Label
    Friend WithEvents lblPhone As System.Windows.Forms.Label
    Friend WithEvents lblContact As System.Windows.Forms.Label
    Friend WithEvents lblClosingTime As System.Windows.Forms.Label
    Friend WithEvents lblComment As System.Windows.Forms.Label
    Friend WithEvents btnSaveAndClose As System.Windows.Forms.Button
    Friend WithEvents btnSaveAndAddAnother As System.Windows.Forms.Button
    Friend WithEvents txtCustomerID As System.Windows.Forms.TextBox
    Friend WithEvents txtCustomerName As System.Windows.Forms.TextBox
    Friend WithEvents lblCustomerName As System.Windows.Forms.Label
    Friend WithEvents txtCity As System.Windows.Forms.TextBox
    Friend WithEvents txtZip As System.Windows.Forms.TextBox
    Friend WithEvents txtPhone As System.Windows.Forms.TextBox
    Friend WithEvents txtContact As System.Windows.Forms.TextBox
    Friend WithEvents txtClosingTime As System.Windows.Forms.TextBox
    Friend WithEvents txtComment As System.Windows.Forms.TextBox
    Friend WithEvents btnClearForm As System.Windows.Forms.Button
    Friend WithEvents txtInput As System.Windows.Forms.TextBox
    Friend WithEvents txtState As System.Windows.Forms.TextBox
    Friend WithEvents OdbcSelectCommand1 As System.Data.Odbc.OdbcCommand
    Friend WithEvents OdbcInsertCommand1 As System.Data.Odbc.OdbcCommand
    Friend WithEvents cnnCustomer As System.Data.Odbc.OdbcConnection
    Friend WithEvents txtAddress1 As System.Windows.Forms.TextBox
    Friend WithEvents txtAddress2 As System.Windows.Forms.TextBox
    Friend WithEvents daptCustomers_frmCustomer As System.Data.Odbc.OdbcDataAdapter
    Friend WithEvents DsCustomers_frmCustomer1 As ObsaRex.dsCustomers_frmCustomer
    Friend WithEvents txtInputCustomerName As System.Windows.Forms.TextBox
    Friend WithEvents txtCustMessages As System.Windows.Forms.RichTextBox
    Friend WithEvents OdbcSelectCommand2 As System.Data.Odbc.OdbcCommand
    Friend WithEvents OdbcInsertCommand2 As System.Data.Odbc.OdbcCommand
    Friend WithEvents daptRoutesAndDrivers As System.Data.Odbc.OdbcDataAdapter
    Friend WithEvents DsRoutesAndDrivers1 As ObsaRex.dsRoutesAndDrivers
    Private components As System.ComponentModel.IContainer 'Required by the Windows Form Designer
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.grpCustomer = New System.Windows.Forms.GroupBox
        Me.txtAddress1 = New System.Windows.Forms.TextBox
        Me.txtState = New System.Windows.Forms.TextBox
        Me.txtCustomerID = New System.Windows.Forms.TextBox
        Me.lblCustomerID = New System.Windows.Forms.Label
        Me.lblAddress = New System.Windows.Forms.Label
        Me.lblCity = New System.Windows.Forms.Label
        Me.lblState = New System.Windows.Forms.Label
        Me.lblZip = New System.Windows.Forms.Label
        Me.lblPhone = New System.Windows.Forms.Label
        Me.lblContact = New System.Windows.Forms.Label
        Me.lblClosingTime = New System.Windows.Forms.Label
        Me.lblComment = New System.Windows.Forms.Label
        Me.txtCustomerName = New System.Windows.Forms.TextBox
        Me.lblCustomerName = New System.Windows.Forms.Label
        Me.txtCity = New System.Windows.Forms.TextBox
        Me.txtZip = New System.Windows.Forms.TextBox
        Me.txtPhone = New System.Windows.Forms.TextBox
        Me.txtContact = New System.Windows.Forms.TextBox
        Me.txtClosingTime = New System.Windows.Forms.TextBox
        Me.txtComment = New System.Windows.Forms.TextBox
        Me.txtAddress2 = New System.Windows.Forms.TextBox
        Me.grpRoute = New System.Windows.Forms.GroupBox
        Me.lblDefaultDriver = New System.Windows.Forms.Label
        Me.txtDefaultRouteName = New System.Windows.Forms.TextBox
        Me.txtDefaultRouteID = New System.Windows.Forms.TextBox
        Me.lblDefaultRoute = New System.Windows.Forms.Label
        Me.txtDefaultDriverID = New System.Windows.Forms.TextBox
        Me.btnSaveAndClose = New System.Windows.Forms.Button
        Me.btnSaveAndAddAnother = New System.Windows.Forms.Button
        Me.btnClearForm = New System.Windows.Forms.Button
        Me.txtInput = New System.Windows.Forms.TextBox
        Me.cnnCustomer = New System.Data.Odbc.OdbcConnection
        Me.daptCustomers_frmCustomer = New System.Data.Odbc.OdbcDataAdapter
        Me.OdbcInsertCommand1 = New System.Data.Odbc.OdbcCommand
        Me.OdbcSelectCommand1 = New System.Data.Odbc.OdbcCommand
        Me.DsCustomers_frmCustomer1 = New ObsaRex.dsCustomers_frmCustomer
        Me.txtInputCustomerName = New System.Windows.Forms.TextBox
        Me.txtCustMessages = New System.Windows.Forms.RichTextBox
        Me.OdbcSelectCommand2 = New System.Data.Odbc.OdbcCommand
        Me.OdbcInsertCommand2 = New System.Data.Odbc.OdbcCommand
        Me.daptRoutesAndDrivers = New System.Data.Odbc.OdbcDataAdapter
        Me.DsRoutesAndDrivers1 = New ObsaRex.dsRoutesAndDrivers
        Me.grpCustomer.SuspendLayout()
        Me.grpRoute.SuspendLayout()
        CType(Me.DsCustomers_frmCustomer1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.DsRoutesAndDrivers1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'grpCustomer
        '
        Me.grpCustomer.Controls.Add(Me.txtAddress1)
        Me.grpCustomer.Controls.Add(Me.txtState)
        Me.grpCustomer.Controls.Add(Me.txtCustomerID)
        Me.grpCustomer.Controls.Add(Me.lblCustomerID)
        Me.grpCustomer.Controls.Add(Me.lblAddress)
        Me.grpCustomer.Controls.Add(Me.lblCity)
        Me.grpCustomer.Controls.Add(Me.lblState)
        Me.grpCustomer.Controls.Add(Me.lblZip)
        Me.grpCustomer.Controls.Add(Me.lblPhone)
        Me.grpCustomer.Controls.Add(Me.lblContact)
        Me.grpCustomer.Controls.Add(Me.lblClosingTime)
        Me.grpCustomer.Controls.Add(Me.lblComment)
        Me.grpCustomer.Controls.Add(Me.txtCustomerName)
        Me.grpCustomer.Controls.Add(Me.lblCustomerName)
        Me.grpCustomer.Controls.Add(Me.txtCity)
        Me.grpCustomer.Controls.Add(Me.txtZip)
        Me.grpCustomer.Controls.Add(Me.txtPhone)
        Me.grpCustomer.Controls.Add(Me.txtContact)
        Me.grpCustomer.Controls.Add(Me.txtClosingTime)
        Me.grpCustomer.Controls.Add(Me.txtComment)
        Me.grpCustomer.Controls.Add(Me.txtAddress2)
        Me.grpCustomer.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.grpCustomer.Location = New System.Drawing.Point(8, 8)
        Me.grpCustomer.Name = "grpCustomer"
        Me.grpCustomer.Size = New System.Drawing.Size(352, 296)
        Me.grpCustomer.TabIndex = 0
        Me.grpCustomer.TabStop = False
        Me.grpCustomer.Text = "Customer"
        '
        'txtAddress1
        '
        Me.txtAddress1.Location = New System.Drawing.Point(112, 72)
        Me.txtAddress1.MaxLength = 30
        Me.txtAddress1.Name = "txtAddress1"
        Me.txtAddress1.Size = New System.Drawing.Size(224, 20)
        Me.txtAddress1.TabIndex = 3
        Me.txtAddress1.Text = ""
        '
        'txtState
        '
        Me.txtState.Location = New System.Drawing.Point(112, 144)
        Me.txtState.MaxLength = 2
        Me.txtState.Name = "txtState"
        Me.txtState.Size = New System.Drawing.Size(48, 20)
        Me.txtState.TabIndex = 6
        Me.txtState.Text = ""
        '
        'txtCustomerID
        '
        Me.txtCustomerID.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.txtCustomerID.Location = New System.Drawing.Point(112, 24)
        Me.txtCustomerID.MaxLength = 10
        Me.txtCustomerID.Name = "txtCustomerID"
        Me.txtCustomerID.TabIndex = 1
        Me.txtCustomerID.Text = ""
        '
        'lblCustomerID
        '
        Me.lblCustomerID.Location = New System.Drawing.Point(72, 26)
        Me.lblCustomerID.Name = "lblCustomerID"
        Me.lblCustomerID.Size = New System.Drawing.Size(32, 16)
        Me.lblCustomerID.TabIndex = 0
        Me.lblCustomerID.Text = "ID:"
        Me.lblCustomerID.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lblAddress
        '
        Me.lblAddress.Location = New System.Drawing.Point(48, 72)
        Me.lblAddress.Name = "lblAddress"
        Me.lblAddress.Size = New System.Drawing.Size(56, 16)
        Me.lblAddress.TabIndex = 0
        Me.lblAddress.Text = "Address:"
        Me.lblAddress.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lblCity
        '
        Me.lblCity.Location = New System.Drawing.Point(48, 122)
        Me.lblCity.Name = "lblCity"
        Me.lblCity.Size = New System.Drawing.Size(56, 16)
        Me.lblCity.TabIndex = 0
        Me.lblCity.Text = "City:"
        Me.lblCity.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lblState
        '
        Me.lblState.Location = New System.Drawing.Point(48, 146)
        Me.lblState.Name = "lblState"
        Me.lblState.Size = New System.Drawing.Size(56, 16)
        Me.lblState.TabIndex = 0
        Me.lblState.Text = "State:"
        Me.lblState.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lblZip
        '
        Me.lblZip.Enabled = False
        Me.lblZip.Location = New System.Drawing.Point(48, 170)
        Me.lblZip.Name = "lblZip"
        Me.lblZip.Size = New System.Drawing.Size(56, 16)
        Me.lblZip.TabIndex = 0
        Me.lblZip.Text = "Zip:"
        Me.lblZip.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.lblZip.Visible = False
        '
        'lblPhone
        '
        Me.lblPhone.Location = New System.Drawing.Point(48, 194)
        Me.lblPhone.Name = "lblPhone"
        Me.lblPhone.Size = New System.Drawing.Size(56, 16)
        Me.lblPhone.TabIndex = 0
        Me.lblPhone.Text = "Phone:"
        Me.lblPhone.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lblContact
        '
        Me.lblContact.Location = New System.Drawing.Point(48, 218)
        Me.lblContact.Name = "lblContact"
        Me.lblContact.Size = New System.Drawing.Size(56, 16)
        Me.lblContact.TabIndex = 0
        Me.lblContact.Text = "Contact:"
        Me.lblContact.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lblClosingTime
        '
        Me.lblClosingTime.Location = New System.Drawing.Point(24, 242)
        Me.lblClosingTime.Name = "lblClosingTime"
        Me.lblClosingTime.Size = New System.Drawing.Size(80, 16)
        Me.lblClosingTime.TabIndex = 0
        Me.lblClosingTime.Text = "Closing Time:"
        Me.lblClosingTime.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lblComment
        '
        Me.lblComment.Location = New System.Drawing.Point(16, 266)
        Me.lblComment.Name = "lblComment"
        Me.lblComment.Size = New System.Drawing.Size(88, 16)
        Me.lblComment.TabIndex = 0
        Me.lblComment.Text = "Comment:"
        Me.lblComment.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'txtCustomerName
        '
        Me.txtCustomerName.Location = New System.Drawing.Point(112, 48)
        Me.txtCustomerName.MaxLength = 30
        Me.txtCustomerName.Name = "txtCustomerName"
        Me.txtCustomerName.Size = New System.Drawing.Size(224, 20)
        Me.txtCustomerName.TabIndex = 2
        Me.txtCustomerName.Text = ""
        '
        'lblCustomerName
        '
        Me.lblCustomerName.Location = New System.Drawing.Point(48, 50)
        Me.lblCustomerName.Name = "lblCustomerName"
        Me.lblCustomerName.Size = New System.Drawing.Size(56, 16)
        Me.lblCustomerName.TabIndex = 0
        Me.lblCustomerName.Text = "Name:"
        Me.lblCustomerName.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'txtCity
        '
        Me.txtCity.Location = New System.Drawing.Point(112, 120)
        Me.txtCity.MaxLength = 30
        Me.txtCity.Name = "txtCity"
        Me.txtCity.Size = New System.Drawing.Size(224, 20)
        Me.txtCity.TabIndex = 5
        Me.txtCity.Text = ""
        '
        'txtZip
        '
        Me.txtZip.Enabled = False
        Me.txtZip.Location = New System.Drawing.Point(112, 168)
        Me.txtZip.Name = "txtZip"
        Me.txtZip.TabIndex = 7
        Me.txtZip.Text = ""
        Me.txtZip.Visible = False
        '
        'txtPhone
        '
        Me.txtPhone.Location = New System.Drawing.Point(112, 192)
        Me.txtPhone.MaxLength = 13
        Me.txtPhone.Name = "txtPhone"
        Me.txtPhone.TabIndex = 8
        Me.txtPhone.Text = ""
        '
        'txtContact
        '
        Me.txtContact.Location = New System.Drawing.Point(112, 216)
        Me.txtContact.MaxLength = 30
        Me.txtContact.Name = "txtContact"
        Me.txtContact.Size = New System.Drawing.Size(224, 20)
        Me.txtContact.TabIndex = 9
        Me.txtContact.Text = ""
        '
        'txtClosingTime
        '
        Me.txtClosingTime.Location = New System.Drawing.Point(112, 240)
        Me.txtClosingTime.MaxLength = 5
        Me.txtClosingTime.Name = "txtClosingTime"
        Me.txtClosingTime.TabIndex = 10
        Me.txtClosingTime.Text = ""
        '
        'txtComment
        '
        Me.txtComment.Location = New System.Drawing.Point(112, 264)
        Me.txtComment.MaxLength = 30
        Me.txtComment.Name = "txtComment"
        Me.txtComment.Size = New System.Drawing.Size(224, 20)
        Me.txtComment.TabIndex = 11
        Me.txtComment.Text = ""
        '
        'txtAddress2
        '
        Me.txtAddress2.Location = New System.Drawing.Point(112, 96)
        Me.txtAddress2.MaxLength = 30
        Me.txtAddress2.Name = "txtAddress2"
        Me.txtAddress2.Size = New System.Drawing.Size(224, 20)
        Me.txtAddress2.TabIndex = 4
        Me.txtAddress2.Text = ""
        '
        'grpRoute
        '
        Me.grpRoute.Controls.Add(Me.lblDefaultDriver)
        Me.grpRoute.Controls.Add(Me.txtDefaultRouteName)
        Me.grpRoute.Controls.Add(Me.txtDefaultRouteID)
        Me.grpRoute.Controls.Add(Me.lblDefaultRoute)
        Me.grpRoute.Controls.Add(Me.txtDefaultDriverID)
        Me.grpRoute.Location = New System.Drawing.Point(368, 8)
        Me.grpRoute.Name = "grpRoute"
        Me.grpRoute.Size = New System.Drawing.Size(288, 104)
        Me.grpRoute.TabIndex = 1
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
        Me.txtDefaultRouteName.TabIndex = 2
        Me.txtDefaultRouteName.TabStop = False
        Me.txtDefaultRouteName.Text = ""
        '
        'txtDefaultRouteID
        '
        Me.txtDefaultRouteID.Location = New System.Drawing.Point(152, 24)
        Me.txtDefaultRouteID.MaxLength = 2
        Me.txtDefaultRouteID.Name = "txtDefaultRouteID"
        Me.txtDefaultRouteID.Size = New System.Drawing.Size(56, 20)
        Me.txtDefaultRouteID.TabIndex = 12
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
        Me.txtDefaultDriverID.TabIndex = 1
        Me.txtDefaultDriverID.TabStop = False
        Me.txtDefaultDriverID.Text = ""
        '
        'btnSaveAndClose
        '
        Me.btnSaveAndClose.Location = New System.Drawing.Point(448, 128)
        Me.btnSaveAndClose.Name = "btnSaveAndClose"
        Me.btnSaveAndClose.Size = New System.Drawing.Size(136, 23)
        Me.btnSaveAndClose.TabIndex = 13
        Me.btnSaveAndClose.Text = "&Save and Close"
        '
        'btnSaveAndAddAnother
        '
        Me.btnSaveAndAddAnother.Enabled = False
        Me.btnSaveAndAddAnother.Location = New System.Drawing.Point(448, 168)
        Me.btnSaveAndAddAnother.Name = "btnSaveAndAddAnother"
        Me.btnSaveAndAddAnother.Size = New System.Drawing.Size(136, 23)
        Me.btnSaveAndAddAnother.TabIndex = 13
        Me.btnSaveAndAddAnother.Text = "Save and Add Another"
        Me.btnSaveAndAddAnother.Visible = False
        '
        'btnClearForm
        '
        Me.btnClearForm.Location = New System.Drawing.Point(448, 208)
        Me.btnClearForm.Name = "btnClearForm"
        Me.btnClearForm.Size = New System.Drawing.Size(136, 23)
        Me.btnClearForm.TabIndex = 13
        Me.btnClearForm.Text = "&Close"
        Me.btnClearForm.Visible = False
        '
        'txtInput
        '
        Me.txtInput.Location = New System.Drawing.Point(400, 280)
        Me.txtInput.Name = "txtInput"
        Me.txtInput.Size = New System.Drawing.Size(224, 20)
        Me.txtInput.TabIndex = 3
        Me.txtInput.Text = ""
        Me.txtInput.Visible = False
        '
        'daptCustomers_frmCustomer
        '
        Me.daptCustomers_frmCustomer.InsertCommand = Me.OdbcInsertCommand1
        Me.daptCustomers_frmCustomer.MissingMappingAction = System.Data.MissingMappingAction.Ignore
        Me.daptCustomers_frmCustomer.MissingSchemaAction = System.Data.MissingSchemaAction.Ignore
        Me.daptCustomers_frmCustomer.SelectCommand = Me.OdbcSelectCommand1
        Me.daptCustomers_frmCustomer.TableMappings.AddRange(New System.Data.Common.DataTableMapping() {New System.Data.Common.DataTableMapping("Table", "CUSTOMER", New System.Data.Common.DataColumnMapping() {New System.Data.Common.DataColumnMapping("CustomerID", "CustomerID"), New System.Data.Common.DataColumnMapping("CustomerName", "CustomerName"), New System.Data.Common.DataColumnMapping("Address1", "Address1"), New System.Data.Common.DataColumnMapping("Address2", "Address2"), New System.Data.Common.DataColumnMapping("City", "City"), New System.Data.Common.DataColumnMapping("State", "State"), New System.Data.Common.DataColumnMapping("Phone", "Phone"), New System.Data.Common.DataColumnMapping("Contact", "Contact"), New System.Data.Common.DataColumnMapping("ClosingTime", "ClosingTime"), New System.Data.Common.DataColumnMapping("Comment", "Comment"), New System.Data.Common.DataColumnMapping("DefaultRouteID", "DefaultRouteID")})})
        '
        'OdbcInsertCommand1
        '
        Me.OdbcInsertCommand1.CommandText = "INSERT INTO CUSTOMER(CustomerID, CustomerName, Address1, Address2, City, State, P" & _
        "hone, Contact, ClosingTime, Comment, DefaultRouteID) VALUES (?, ?, ?, ?, ?, ?, ?" & _
        ", ?, ?, ?, ?)"
        Me.OdbcInsertCommand1.Connection = Me.cnnCustomer
        Me.OdbcInsertCommand1.Parameters.Add(New System.Data.Odbc.OdbcParameter("CustomerID", System.Data.Odbc.OdbcType.VarChar, 10, "CustomerID"))
        Me.OdbcInsertCommand1.Parameters.Add(New System.Data.Odbc.OdbcParameter("CustomerName", System.Data.Odbc.OdbcType.VarChar, 30, "CustomerName"))
        Me.OdbcInsertCommand1.Parameters.Add(New System.Data.Odbc.OdbcParameter("Address1", System.Data.Odbc.OdbcType.VarChar, 30, "Address1"))
        Me.OdbcInsertCommand1.Parameters.Add(New System.Data.Odbc.OdbcParameter("Address2", System.Data.Odbc.OdbcType.VarChar, 30, "Address2"))
        Me.OdbcInsertCommand1.Parameters.Add(New System.Data.Odbc.OdbcParameter("City", System.Data.Odbc.OdbcType.NVarChar, 30, "City"))
        Me.OdbcInsertCommand1.Parameters.Add(New System.Data.Odbc.OdbcParameter("State", System.Data.Odbc.OdbcType.NVarChar, 2, "State"))
        Me.OdbcInsertCommand1.Parameters.Add(New System.Data.Odbc.OdbcParameter("Phone", System.Data.Odbc.OdbcType.NVarChar, 13, "Phone"))
        Me.OdbcInsertCommand1.Parameters.Add(New System.Data.Odbc.OdbcParameter("Contact", System.Data.Odbc.OdbcType.NVarChar, 30, "Contact"))
        Me.OdbcInsertCommand1.Parameters.Add(New System.Data.Odbc.OdbcParameter("ClosingTime", System.Data.Odbc.OdbcType.VarChar, 5, "ClosingTime"))
        Me.OdbcInsertCommand1.Parameters.Add(New System.Data.Odbc.OdbcParameter("Comment", System.Data.Odbc.OdbcType.NVarChar, 30, "Comment"))
        Me.OdbcInsertCommand1.Parameters.Add(New System.Data.Odbc.OdbcParameter("DefaultRouteID", System.Data.Odbc.OdbcType.VarChar, 2, "DefaultRouteID"))
        '
        'OdbcSelectCommand1
        '
        Me.OdbcSelectCommand1.CommandText = "SELECT CustomerID, CustomerName, Address1, Address2, City, State, Phone, Contact," & _
        " ClosingTime, Comment, DefaultRouteID FROM CUSTOMER"
        Me.OdbcSelectCommand1.Connection = Me.cnnCustomer
        '
        'DsCustomers_frmCustomer1
        '
        Me.DsCustomers_frmCustomer1.DataSetName = "dsCustomers_frmCustomer"
        Me.DsCustomers_frmCustomer1.Locale = New System.Globalization.CultureInfo("en-US")
        '
        'txtInputCustomerName
        '
        Me.txtInputCustomerName.Location = New System.Drawing.Point(400, 248)
        Me.txtInputCustomerName.Name = "txtInputCustomerName"
        Me.txtInputCustomerName.Size = New System.Drawing.Size(224, 20)
        Me.txtInputCustomerName.TabIndex = 4
        Me.txtInputCustomerName.Text = ""
        Me.txtInputCustomerName.Visible = False
        '
        'txtCustMessages
        '
        Me.txtCustMessages.Location = New System.Drawing.Point(24, 320)
        Me.txtCustMessages.Name = "txtCustMessages"
        Me.txtCustMessages.Size = New System.Drawing.Size(632, 104)
        Me.txtCustMessages.TabIndex = 14
        Me.txtCustMessages.Text = ""
        Me.txtCustMessages.Visible = False
        '
        'OdbcSelectCommand2
        '
        Me.OdbcSelectCommand2.CommandText = "SELECT RouteID, RouteName, DefaultDriverID FROM ROUTE2"
        Me.OdbcSelectCommand2.Connection = Me.cnnCustomer
        '
        'OdbcInsertCommand2
        '
        Me.OdbcInsertCommand2.CommandText = "INSERT INTO ROUTE2(RouteID, RouteName, DefaultDriverID) VALUES (?, ?, ?)"
        Me.OdbcInsertCommand2.Connection = Me.cnnCustomer
        Me.OdbcInsertCommand2.Parameters.Add(New System.Data.Odbc.OdbcParameter("RouteID", System.Data.Odbc.OdbcType.VarChar, 2, "RouteID"))
        Me.OdbcInsertCommand2.Parameters.Add(New System.Data.Odbc.OdbcParameter("RouteName", System.Data.Odbc.OdbcType.VarChar, 20, "RouteName"))
        Me.OdbcInsertCommand2.Parameters.Add(New System.Data.Odbc.OdbcParameter("DefaultDriverID", System.Data.Odbc.OdbcType.VarChar, 4, "DefaultDriverID"))
        '
        'daptRoutesAndDrivers
        '
        Me.daptRoutesAndDrivers.InsertCommand = Me.OdbcInsertCommand2
        Me.daptRoutesAndDrivers.MissingSchemaAction = System.Data.MissingSchemaAction.AddWithKey
        Me.daptRoutesAndDrivers.SelectCommand = Me.OdbcSelectCommand2
        Me.daptRoutesAndDrivers.TableMappings.AddRange(New System.Data.Common.DataTableMapping() {New System.Data.Common.DataTableMapping("Table", "ROUTE2", New System.Data.Common.DataColumnMapping() {New System.Data.Common.DataColumnMapping("RouteID", "RouteID"), New System.Data.Common.DataColumnMapping("RouteName", "RouteName"), New System.Data.Common.DataColumnMapping("DefaultDriverID", "DefaultDriverID")})})
        '
        'DsRoutesAndDrivers1
        '
        Me.DsRoutesAndDrivers1.DataSetName = "dsRoutesAndDrivers"
        Me.DsRoutesAndDrivers1.Locale = New System.Globalization.CultureInfo("en-US")
        '
        'frmCustomer
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(6, 13)
        Me.ClientSize = New System.Drawing.Size(662, 307)
        Me.Controls.Add(Me.txtCustMessages)
        Me.Controls.Add(Me.txtInputCustomerName)
        Me.Controls.Add(Me.txtInput)
        Me.Controls.Add(Me.btnSaveAndClose)
        Me.Controls.Add(Me.grpRoute)
        Me.Controls.Add(Me.grpCustomer)
        Me.Controls.Add(Me.btnSaveAndAddAnother)
        Me.Controls.Add(Me.btnClearForm)
        Me.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Name = "frmCustomer"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.Manual
        Me.Text = "Customer"
        Me.grpCustomer.ResumeLayout(False)
        Me.grpRoute.ResumeLayout(False)
        CType(Me.DsCustomers_frmCustomer1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.DsRoutesAndDrivers1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents txtDefaultDriverID As System.Windows.Forms.TextBox
    Friend WithEvents lblDefaultDriver As System.Windows.Forms.Label
    Friend WithEvents txtDefaultRouteName As System.Windows.Forms.TextBox
    Friend WithEvents txtDefaultRouteID As System.Windows.Forms.TextBox
    Friend WithEvents lblDefaultRoute As System.Windows.Forms.Label

End Class
