Partial Class frmRouteEdit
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

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer. 
    'Do not modify it using the code editor.
    Friend WithEvents txtRouteID As System.Windows.Forms.TextBox
    Friend WithEvents lblRouteID As System.Windows.Forms.Label
    Friend WithEvents lblRouteName As System.Windows.Forms.Label
    Friend WithEvents txtRouteName As System.Windows.Forms.TextBox
    Friend WithEvents lblDefaultDriver As System.Windows.Forms.Label
    Friend WithEvents cboDefaultDriver As System.Windows.Forms.ComboBox
    Friend WithEvents lblDriverMessage As System.Windows.Forms.Label
    Friend WithEvents txtDriverMessage As System.Windows.Forms.TextBox
    Friend WithEvents btnSave As System.Windows.Forms.Button
    Friend WithEvents OdbcConnection1 As System.Data.Odbc.OdbcConnection
    Friend WithEvents txtInput As System.Windows.Forms.TextBox
    Friend WithEvents daptDrivers_frmRouteEdit As System.Data.Odbc.OdbcDataAdapter
    Friend WithEvents OdbcSelectCommand1 As System.Data.Odbc.OdbcCommand
    Friend WithEvents OdbcInsertCommand1 As System.Data.Odbc.OdbcCommand
    Friend WithEvents DsDrivers_frmRouteEdit1 As ObsaRex.dsDrivers_frmRouteEdit
    Friend WithEvents daptRoutes_frmRouteEdit As System.Data.Odbc.OdbcDataAdapter
    Friend WithEvents OdbcSelectCommand2 As System.Data.Odbc.OdbcCommand
    Friend WithEvents OdbcInsertCommand2 As System.Data.Odbc.OdbcCommand
    Friend WithEvents DsRoutes_frmRouteEdit1 As ObsaRex.dsRoutes_frmRouteEdit
    Friend WithEvents OdbcSelectCommand3 As System.Data.Odbc.OdbcCommand
    Friend WithEvents OdbcInsertCommand3 As System.Data.Odbc.OdbcCommand
    Friend WithEvents OdbcUpdateCommand1 As System.Data.Odbc.OdbcCommand
    Friend WithEvents OdbcDeleteCommand1 As System.Data.Odbc.OdbcCommand
    Friend WithEvents daptScreenPositions_frmRouteEdit As System.Data.Odbc.OdbcDataAdapter
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.txtRouteID = New System.Windows.Forms.TextBox
        Me.lblRouteID = New System.Windows.Forms.Label
        Me.lblRouteName = New System.Windows.Forms.Label
        Me.txtRouteName = New System.Windows.Forms.TextBox
        Me.lblDefaultDriver = New System.Windows.Forms.Label
        Me.cboDefaultDriver = New System.Windows.Forms.ComboBox
        Me.DsDrivers_frmRouteEdit1 = New ObsaRex.dsDrivers_frmRouteEdit
        Me.lblDriverMessage = New System.Windows.Forms.Label
        Me.txtDriverMessage = New System.Windows.Forms.TextBox
        Me.btnSave = New System.Windows.Forms.Button
        Me.OdbcConnection1 = New System.Data.Odbc.OdbcConnection
        Me.txtInput = New System.Windows.Forms.TextBox
        Me.daptDrivers_frmRouteEdit = New System.Data.Odbc.OdbcDataAdapter
        Me.OdbcInsertCommand1 = New System.Data.Odbc.OdbcCommand
        Me.OdbcSelectCommand1 = New System.Data.Odbc.OdbcCommand
        Me.daptRoutes_frmRouteEdit = New System.Data.Odbc.OdbcDataAdapter
        Me.OdbcInsertCommand2 = New System.Data.Odbc.OdbcCommand
        Me.OdbcSelectCommand2 = New System.Data.Odbc.OdbcCommand
        Me.DsRoutes_frmRouteEdit1 = New ObsaRex.dsRoutes_frmRouteEdit
        Me.OdbcSelectCommand3 = New System.Data.Odbc.OdbcCommand
        Me.OdbcInsertCommand3 = New System.Data.Odbc.OdbcCommand
        Me.OdbcUpdateCommand1 = New System.Data.Odbc.OdbcCommand
        Me.OdbcDeleteCommand1 = New System.Data.Odbc.OdbcCommand
        Me.daptScreenPositions_frmRouteEdit = New System.Data.Odbc.OdbcDataAdapter
        CType(Me.DsDrivers_frmRouteEdit1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.DsRoutes_frmRouteEdit1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'txtRouteID
        '
        Me.txtRouteID.Location = New System.Drawing.Point(128, 16)
        Me.txtRouteID.Name = "txtRouteID"
        Me.txtRouteID.Size = New System.Drawing.Size(72, 20)
        Me.txtRouteID.TabIndex = 0
        Me.txtRouteID.Text = ""
        '
        'lblRouteID
        '
        Me.lblRouteID.Location = New System.Drawing.Point(16, 16)
        Me.lblRouteID.Name = "lblRouteID"
        Me.lblRouteID.TabIndex = 1
        Me.lblRouteID.Text = "Route ID"
        '
        'lblRouteName
        '
        Me.lblRouteName.Location = New System.Drawing.Point(16, 48)
        Me.lblRouteName.Name = "lblRouteName"
        Me.lblRouteName.TabIndex = 2
        Me.lblRouteName.Text = "Route Name"
        '
        'txtRouteName
        '
        Me.txtRouteName.Location = New System.Drawing.Point(128, 48)
        Me.txtRouteName.Name = "txtRouteName"
        Me.txtRouteName.Size = New System.Drawing.Size(120, 20)
        Me.txtRouteName.TabIndex = 3
        Me.txtRouteName.Text = ""
        '
        'lblDefaultDriver
        '
        Me.lblDefaultDriver.Location = New System.Drawing.Point(16, 80)
        Me.lblDefaultDriver.Name = "lblDefaultDriver"
        Me.lblDefaultDriver.TabIndex = 4
        Me.lblDefaultDriver.Text = "Default Driver"
        '
        'cboDefaultDriver
        '
        ' Bound to the DRIVER table itself: Mono's list controls do not follow a "DRIVER.LastName"
        ' member path from the DataSet.
        Me.cboDefaultDriver.DataSource = Me.DsDrivers_frmRouteEdit1.Tables("DRIVER")
        Me.cboDefaultDriver.DisplayMember = "LastName"
        Me.cboDefaultDriver.Location = New System.Drawing.Point(128, 80)
        Me.cboDefaultDriver.Name = "cboDefaultDriver"
        Me.cboDefaultDriver.Size = New System.Drawing.Size(152, 21)
        Me.cboDefaultDriver.TabIndex = 5
        Me.cboDefaultDriver.ValueMember = "DriverID"
        '
        'DsDrivers_frmRouteEdit1
        '
        Me.DsDrivers_frmRouteEdit1.DataSetName = "dsDrivers_frmRouteEdit"
        Me.DsDrivers_frmRouteEdit1.Locale = New System.Globalization.CultureInfo("en-US")
        '
        'lblDriverMessage
        '
        Me.lblDriverMessage.Location = New System.Drawing.Point(16, 120)
        Me.lblDriverMessage.Name = "lblDriverMessage"
        Me.lblDriverMessage.TabIndex = 6
        Me.lblDriverMessage.Text = "Driver Message"
        '
        'txtDriverMessage
        '
        Me.txtDriverMessage.Location = New System.Drawing.Point(128, 120)
        Me.txtDriverMessage.Name = "txtDriverMessage"
        Me.txtDriverMessage.Size = New System.Drawing.Size(288, 20)
        Me.txtDriverMessage.TabIndex = 7
        Me.txtDriverMessage.Text = ""
        '
        'btnSave
        '
        Me.btnSave.Location = New System.Drawing.Point(164, 160)
        Me.btnSave.Name = "btnSave"
        Me.btnSave.Size = New System.Drawing.Size(104, 23)
        Me.btnSave.TabIndex = 8
        Me.btnSave.Text = "Save"
        '
        'OdbcConnection1
        '
        '
        'txtInput
        '
        Me.txtInput.Location = New System.Drawing.Point(272, 16)
        Me.txtInput.Name = "txtInput"
        Me.txtInput.TabIndex = 9
        Me.txtInput.Text = ""
        Me.txtInput.Visible = False
        '
        'daptDrivers_frmRouteEdit
        '
        Me.daptDrivers_frmRouteEdit.InsertCommand = Me.OdbcInsertCommand1
        Me.daptDrivers_frmRouteEdit.SelectCommand = Me.OdbcSelectCommand1
        Me.daptDrivers_frmRouteEdit.TableMappings.AddRange(New System.Data.Common.DataTableMapping() {New System.Data.Common.DataTableMapping("Table", "DRIVER", New System.Data.Common.DataColumnMapping() {New System.Data.Common.DataColumnMapping("DriverID", "DriverID"), New System.Data.Common.DataColumnMapping("LastName", "LastName"), New System.Data.Common.DataColumnMapping("FirstName", "FirstName"), New System.Data.Common.DataColumnMapping("MiddleInitial", "MiddleInitial")})})
        '
        'OdbcInsertCommand1
        '
        Me.OdbcInsertCommand1.CommandText = "INSERT INTO DRIVER(DriverID, LastName, FirstName, MiddleInitial) VALUES (?, ?, ?," & _
        " ?)"
        Me.OdbcInsertCommand1.Connection = Me.OdbcConnection1
        Me.OdbcInsertCommand1.Parameters.Add(New System.Data.Odbc.OdbcParameter("DriverID", System.Data.Odbc.OdbcType.NVarChar, 4, "DriverID"))
        Me.OdbcInsertCommand1.Parameters.Add(New System.Data.Odbc.OdbcParameter("LastName", System.Data.Odbc.OdbcType.NVarChar, 20, "LastName"))
        Me.OdbcInsertCommand1.Parameters.Add(New System.Data.Odbc.OdbcParameter("FirstName", System.Data.Odbc.OdbcType.NVarChar, 20, "FirstName"))
        Me.OdbcInsertCommand1.Parameters.Add(New System.Data.Odbc.OdbcParameter("MiddleInitial", System.Data.Odbc.OdbcType.NVarChar, 1, "MiddleInitial"))
        '
        'OdbcSelectCommand1
        '
        Me.OdbcSelectCommand1.CommandText = "SELECT DriverID, LastName, FirstName, MiddleInitial FROM DRIVER"
        Me.OdbcSelectCommand1.Connection = Me.OdbcConnection1
        '
        'daptRoutes_frmRouteEdit
        '
        Me.daptRoutes_frmRouteEdit.InsertCommand = Me.OdbcInsertCommand2
        Me.daptRoutes_frmRouteEdit.SelectCommand = Me.OdbcSelectCommand2
        Me.daptRoutes_frmRouteEdit.TableMappings.AddRange(New System.Data.Common.DataTableMapping() {New System.Data.Common.DataTableMapping("Table", "ROUTE2", New System.Data.Common.DataColumnMapping() {New System.Data.Common.DataColumnMapping("RouteID", "RouteID"), New System.Data.Common.DataColumnMapping("RouteName", "RouteName"), New System.Data.Common.DataColumnMapping("DefaultDriverID", "DefaultDriverID"), New System.Data.Common.DataColumnMapping("DriverMessage", "DriverMessage")})})
        '
        'OdbcInsertCommand2
        '
        Me.OdbcInsertCommand2.CommandText = "INSERT INTO ROUTE2(RouteID, RouteName, DefaultDriverID, DriverMessage) VALUES (?," & _
        " ?, ?, ?)"
        Me.OdbcInsertCommand2.Connection = Me.OdbcConnection1
        Me.OdbcInsertCommand2.Parameters.Add(New System.Data.Odbc.OdbcParameter("RouteID", System.Data.Odbc.OdbcType.NVarChar, 2, "RouteID"))
        Me.OdbcInsertCommand2.Parameters.Add(New System.Data.Odbc.OdbcParameter("RouteName", System.Data.Odbc.OdbcType.NVarChar, 20, "RouteName"))
        Me.OdbcInsertCommand2.Parameters.Add(New System.Data.Odbc.OdbcParameter("DefaultDriverID", System.Data.Odbc.OdbcType.NVarChar, 4, "DefaultDriverID"))
        Me.OdbcInsertCommand2.Parameters.Add(New System.Data.Odbc.OdbcParameter("DriverMessage", System.Data.Odbc.OdbcType.NVarChar, 100, "DriverMessage"))
        '
        'OdbcSelectCommand2
        '
        Me.OdbcSelectCommand2.CommandText = "SELECT * FROM ROUTE2"
        Me.OdbcSelectCommand2.Connection = Me.OdbcConnection1
        '
        'DsRoutes_frmRouteEdit1
        '
        Me.DsRoutes_frmRouteEdit1.DataSetName = "dsRoutes_frmRouteEdit"
        Me.DsRoutes_frmRouteEdit1.Locale = New System.Globalization.CultureInfo("en-US")
        '
        'OdbcSelectCommand3
        '
        Me.OdbcSelectCommand3.CommandText = "select ScreenPositionID, Route, ScreenNumberInt, WindowNameStr, LeftInt, TopInt, " & _
        "WidthInt, HeightInt from ScreenPositions"
        '
        'OdbcInsertCommand3
        '
        '
        'OdbcUpdateCommand1
        '
        '
        'OdbcDeleteCommand1
        '
        '
        'daptScreenPositions_frmRouteEdit
        '
        Me.daptScreenPositions_frmRouteEdit.DeleteCommand = Me.OdbcDeleteCommand1
        Me.daptScreenPositions_frmRouteEdit.InsertCommand = Me.OdbcInsertCommand3
        Me.daptScreenPositions_frmRouteEdit.SelectCommand = Me.OdbcSelectCommand3
        Me.daptScreenPositions_frmRouteEdit.UpdateCommand = Me.OdbcUpdateCommand1
        '
        'frmRouteEdit
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.ClientSize = New System.Drawing.Size(432, 197)
        Me.Controls.Add(Me.txtInput)
        Me.Controls.Add(Me.txtDriverMessage)
        Me.Controls.Add(Me.txtRouteName)
        Me.Controls.Add(Me.txtRouteID)
        Me.Controls.Add(Me.btnSave)
        Me.Controls.Add(Me.lblDriverMessage)
        Me.Controls.Add(Me.cboDefaultDriver)
        Me.Controls.Add(Me.lblDefaultDriver)
        Me.Controls.Add(Me.lblRouteName)
        Me.Controls.Add(Me.lblRouteID)
        Me.Name = "frmRouteEdit"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.Manual
        Me.Text = "Add Route"
        CType(Me.DsDrivers_frmRouteEdit1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.DsRoutes_frmRouteEdit1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

End Class
