' Edits one customer record in a Windows form backed by ODBC. When txtInput or
' txtInputCustomerName holds a value on load, the form shows that customer with every box
' disabled; otherwise it prepares a new customer with a generated sync ID. Load first fills two
' caches: the shared customer list in mainwindow, which CheckCustomerID scans for duplicate IDs,
' and the route dataset, which the route-ID box searches when the user leaves it. The save buttons
' run the field checks, which set the Okay flags, and then call SaveCustomer. SaveCustomer updates
' by CustomerSyncID or inserts a new row, and reports failure through blnSaveCustomer. The
' TextChanged handlers keep the caption of btnSaveAndAddAnother in step with those flags.
Option Strict Off
Option Explicit On
Imports System.Data.Odbc
Partial Public Class frmCustomer

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call

    End Sub

#Region " Windows - Variables "

    ''' <summary>
    ''' Set from the looked-up row in ShowCustomer; nothing in this form sets it for a new customer,
    ''' so it keeps its default of 0.
    ''' </summary>
    Public intCustomerTableID As Integer
    ''' <summary>
    ''' Identifies the record to SaveCustomer. A new customer gets one built in Load, and a
    ''' looked-up customer gets the stored value from ShowCustomer, which the UPDATE then uses as
    ''' its WHERE key.
    ''' </summary>
    Public strCustomerSyncID As String
    Dim intTxtMessagesIndex As Integer
    ''' <summary>
    ''' Set by every TextChanged handler except the one for txtCustomerID.
    ''' </summary>
    Dim blnCustomerInfoChanged As Boolean = False
    ''' <summary>
    ''' Result of the last save attempt. CheckCustomerID also writes it, and SaveCustomer sets it
    ''' back to True before checking.
    ''' </summary>
    Dim blnSaveCustomer As Boolean = False
    ''' <summary>
    ''' The Okay flags are written only by their Check routines, so they hold the result of the last
    ''' check run, not the current text of the boxes.
    ''' </summary>
    Dim blnCityOkay As Boolean = False
    Dim blnCustomerNameOkay As Boolean = False
    ''' <summary>
    ''' Set by any KeyDown in txtCustomerID and cleared at the end of Load. It gates the duplicate
    ''' check, so IDs filled in by code are not checked.
    ''' </summary>
    Dim blnCustomerIDChanged As Boolean = False
    Dim blnCustomerIDOkay As Boolean = False
    Dim blnDefaultRouteOkay As Boolean = False
    ''' <summary>
    ''' Swallows the first TextChanged of txtCustomerID after Load, whether ShowCustomer fills the
    ''' box or the user types the first character.
    ''' </summary>
    Dim blnOnLoad As Boolean = False

#End Region

#Region " Windows Form - Procedures and Functions "

#Region " Load - Form "

#Region " frmCustomer Load()"
    Private Sub frmCustomer_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim strGetCustomerListSelect As String = "SELECT * FROM vCustomerList"
        Dim aCmdGetCustomerList As New OdbcCommand
        Dim cnnGetCustomerList As New OdbcConnection
        ' ShowCustomer, called just below, reads through cnnCustomer, so this connection string
        ' must be set before that call.
        cnnCustomer.ConnectionString = mainwindow.strLocalConnection
        blnOnLoad = True

        ' Keeps the top edge of the form at least 45 pixels down the screen.
        If Me.Top < 45 Then
            Me.Top = 45
        End If

        ' Either lookup box being non-empty puts the form in view mode; SaveCustomer makes the
        ' same test to choose UPDATE over INSERT.
        If txtInputCustomerName.Text <> "" Or txtInput.Text <> "" Then
            ' ShowCustomer looks the customer up by txtInput or by txtInputCustomerName.
            ShowCustomer()
            ' With the caption "Close", btnSaveAndClose_Click closes the form without checking or
            ' saving anything.
            btnSaveAndClose.Text = "Close"
            btnSaveAndAddAnother.Enabled = False
            btnClearForm.Enabled = False
            txtCustomerID.Enabled = False
            txtCustomerName.Enabled = False
            txtAddress1.Enabled = False
            txtAddress2.Enabled = False
            txtCity.Enabled = False
            txtState.Enabled = False
            txtClosingTime.Enabled = False
            txtComment.Enabled = False
            txtCustMessages.Enabled = False
            txtPhone.Enabled = False
            txtZip.Enabled = False
            txtContact.Enabled = False
            txtDefaultRouteID.Enabled = False
        Else
            ' The shared counter is bumped each time a new-customer form opens, even if that form
            ' is later closed unsaved. For example, host PC7 with the counter at 4 yields
            ' PC7-Cust-5.
            mainwindow.intCustomerSyncNumber += 1
            strCustomerSyncID = mainwindow.strHostname & "-Cust-" & CStr(mainwindow.intCustomerSyncNumber)
        End If

        ' Emptied first so Fill does not keep rows from an earlier load alongside the fresh ones;
        ' CheckCustomerID scans this table.
        mainwindow.dstGetCustomerList.Clear()
        cnnGetCustomerList.ConnectionString = mainwindow.strLocalConnection
        aCmdGetCustomerList.CommandText = strGetCustomerListSelect
        aCmdGetCustomerList.Connection = cnnGetCustomerList
        ' The command stays on the shared adapter, so the refresh Fill in SaveCustomer reruns this
        ' same SELECT.
        mainwindow.dadGetCustomerList.SelectCommand = aCmdGetCustomerList

        Try
            ' A failure is only reported and the form still opens; the duplicate check then sees
            ' whatever the dataset holds.
            mainwindow.dadGetCustomerList.Fill(mainwindow.dstGetCustomerList)
        Catch ex As Exception
            MessageBox.Show("frmCustomer Load() mainwindow.dadGetCustomerList.Fill(mainwindow.dstGetCustomerList) catch-22 jqd" + ControlChars.CrLf + "Msg: " + ControlChars.CrLf + ex.Message)

        End Try
        Try
            ' Supplies the ROUTE2 table that txtDefaultRouteID_Leave searches with Rows.Find,
            ' which needs a primary key on that table.
            daptRoutesAndDrivers.Fill(Me.DsRoutesAndDrivers1)
        Catch ex As Exception
            MessageBox.Show("frmCustomer Load() daptRoutesAndDrivers.Fill(DSRoutesAndDrivers1) catch-22 jqd" + ControlChars.CrLf + "Msg: " + ControlChars.CrLf + ex.Message)
        End Try
        ' Cleared last, so a form starts with the duplicate check off until the user presses a key
        ' in txtCustomerID.
        blnCustomerIDChanged = False

    End Sub
#End Region

#End Region

#Region " Procedures and functions "

#Region " SaveCustomer()"
    ''' <summary>
    ''' This chooses UPDATE or INSERT by the same hidden-input test as Load. Database errors are
    ''' shown in a message box and not rethrown. blnSaveCustomer ends False when a duplicate ID or
    ''' a database error stopped the save.
    ''' </summary>
    Private Sub SaveCustomer()

        Dim strUpdateCustomer As String
        Dim strInsertCustomer As String
        Dim aCmdInsertCustomer As OdbcCommand

        Dim strCustomerName As String
        If IsDBNull(txtCustomerName.Text) Then
            strCustomerName = ""
        Else
            strCustomerName = txtCustomerName.Text
        End If
        Dim strAddress1 As String
        If IsDBNull(txtAddress1.Text) Then
            strAddress1 = ""
        Else
            strAddress1 = txtAddress1.Text
        End If
        Dim strAddress2 As String
        If IsDBNull(txtAddress2.Text) Then
            strAddress2 = ""
        Else
            strAddress2 = txtAddress2.Text
        End If
        Dim strContact As String
        If IsDBNull(txtContact.Text) Then
            strContact = ""
        Else
            strContact = txtContact.Text
        End If
        Dim strClosingTime As String
        If IsDBNull(txtClosingTime.Text) Then
            strClosingTime = ""
        Else
            strClosingTime = txtClosingTime.Text
        End If
        Dim strComment As String
        If IsDBNull(txtComment.Text) Then
            strComment = ""
        Else
            strComment = txtComment.Text
        End If
        ' With AddWithKey, the refresh Fill below also brings the table's key information into the
        ' shared dataset.
        mainwindow.dadGetCustomerList.MissingSchemaAction = MissingSchemaAction.AddWithKey
        Dim strCustomerID As String
        ' The duplicate check runs only after a key was pressed in txtCustomerID, and a duplicate
        ' stops the save.
        blnSaveCustomer = True
        If blnCustomerIDChanged Then
            strCustomerID = CheckCustomerID()
        End If
        ' CheckCustomerID sets blnSaveCustomer False on a duplicate, so the save stops before any
        ' SQL runs.
        If blnSaveCustomer = False Then Exit Sub

        ' CustomerID is not in the SET list, so an update never changes the ID; the row is found
        ' by CustomerSyncID instead.
        If txtInput.Text <> "" Or txtInputCustomerName.Text <> "" Then 'The cust ID exists already
            strUpdateCustomer = "UPDATE Customer SET "
            strUpdateCustomer &= "CustomerName = ?, "
            strUpdateCustomer &= "Address1 = ?, "
            strUpdateCustomer &= "Address2 = ?, "
            strUpdateCustomer &= "City = ?, "
            strUpdateCustomer &= "State = ?, "
            strUpdateCustomer &= "Phone = ?, "
            strUpdateCustomer &= "Contact = ?, "
            strUpdateCustomer &= "ClosingTime = ?, "
            strUpdateCustomer &= "Comment = ?, "
            strUpdateCustomer &= "DefaultRouteID = ? "
            strUpdateCustomer &= "where CustomerSyncID = ?"

            ' ODBC binds ? markers by position, not by name. The AddWithValue calls below must
            ' therefore keep the order of the markers in the SQL, and their names serve only as
            ' labels.
            Dim aCmdUpdateCustomer As New OdbcCommand
            aCmdUpdateCustomer.Connection = cnnCustomer
            aCmdUpdateCustomer.CommandText = strUpdateCustomer
            aCmdUpdateCustomer.Parameters.AddWithValue("CustomerName", strCustomerName)
            aCmdUpdateCustomer.Parameters.AddWithValue("Address1", strAddress1)
            aCmdUpdateCustomer.Parameters.AddWithValue("Address2", strAddress2)
            aCmdUpdateCustomer.Parameters.AddWithValue("City", txtCity.Text)
            aCmdUpdateCustomer.Parameters.AddWithValue("State", txtState.Text)
            aCmdUpdateCustomer.Parameters.AddWithValue("Phone", txtPhone.Text)
            aCmdUpdateCustomer.Parameters.AddWithValue("Contact", strContact)
            aCmdUpdateCustomer.Parameters.AddWithValue("ClosingTime", strClosingTime)
            aCmdUpdateCustomer.Parameters.AddWithValue("Comment", strComment)
            aCmdUpdateCustomer.Parameters.AddWithValue("DefaultRouteID", txtDefaultRouteID.Text)
            ' If() sends an empty string when strCustomerSyncID is Nothing, and that matches only
            ' rows whose CustomerSyncID is the empty string.
            aCmdUpdateCustomer.Parameters.AddWithValue("CustomerSyncID", If(strCustomerSyncID, ""))
            mainwindow.dadGetCustomerList.UpdateCommand = aCmdUpdateCustomer

            ' The connection is opened on first use and left open afterwards; the empty Else does
            ' nothing.
            If mainwindow.dadGetCustomerList.UpdateCommand.Connection.State <> ConnectionState.Open Then
                mainwindow.dadGetCustomerList.UpdateCommand.Connection.Open()
            Else
            End If
            ' Cleared before the update so the Fill after it rebuilds the cache with the changed
            ' row included.
            mainwindow.dstGetCustomerList.Clear()

            Try
                mainwindow.dadGetCustomerList.UpdateCommand.ExecuteNonQuery()
            Catch ex As Exception
                MessageBox.Show("frmCustomer SaveCustomer() mainwindow.dadGetCustomerList.UpdateCommand catch-22 jqd" + ControlChars.CrLf + "Msg: " + ControlChars.CrLf + ex.Message)
                ' btnSaveAndClose_Click closes only while this flag is still True, so after a
                ' failed update the form stays open for correction.
                blnSaveCustomer = False
            End Try
            Try
                ' Runs even after a failed update, so the cache is reloaded either way.
                mainwindow.dadGetCustomerList.Fill(mainwindow.dstGetCustomerList)
            Catch ex As Exception
                MessageBox.Show("frmCustomer SaveCustomer()  2nd mainwindow.dadGetCustomerList.Fill(mainwindow.dstGetCustomerlist)" + "catch-22 jqd" + ControlChars.CrLf + "Msg: " + ControlChars.CrLf + ex.Message)

            End Try

            strUpdateCustomer = Nothing

        Else 'Insert a NewStatement into CUSTOMER
            ' The sync ID inserted here is the one Load generated for this new-customer form.
            strInsertCustomer = "INSERT INTO Customer (CustomerID, CustomerName, "
            strInsertCustomer &= "Address1, Address2, City, State, "
            strInsertCustomer &= "Phone, Contact, ClosingTime, Comment, "
            strInsertCustomer &= "DefaultRouteID, CustomerSyncID) "
            strInsertCustomer &= "values ("
            strInsertCustomer &= "?, "
            strInsertCustomer &= "?, "
            strInsertCustomer &= "?, "
            strInsertCustomer &= "?, "
            strInsertCustomer &= "?, "
            strInsertCustomer &= "?, "
            strInsertCustomer &= "?, "
            strInsertCustomer &= "?, "
            strInsertCustomer &= "?, "
            strInsertCustomer &= "?, "
            strInsertCustomer &= "?, "
            strInsertCustomer &= "?)"

            aCmdInsertCustomer = New OdbcCommand
            aCmdInsertCustomer.Connection = cnnCustomer
            aCmdInsertCustomer.CommandText = strInsertCustomer
            ' Same positional binding as the UPDATE. There are twelve parameters in column-list
            ' order, CustomerID first and CustomerSyncID last, matching the twelve markers.
            aCmdInsertCustomer.Parameters.AddWithValue("CustomerID", txtCustomerID.Text)
            aCmdInsertCustomer.Parameters.AddWithValue("CustomerName", strCustomerName)
            aCmdInsertCustomer.Parameters.AddWithValue("Address1", strAddress1)
            aCmdInsertCustomer.Parameters.AddWithValue("Address2", strAddress2)
            aCmdInsertCustomer.Parameters.AddWithValue("City", txtCity.Text)
            aCmdInsertCustomer.Parameters.AddWithValue("State", txtState.Text)
            aCmdInsertCustomer.Parameters.AddWithValue("Phone", txtPhone.Text)
            aCmdInsertCustomer.Parameters.AddWithValue("Contact", strContact)
            aCmdInsertCustomer.Parameters.AddWithValue("ClosingTime", strClosingTime)
            aCmdInsertCustomer.Parameters.AddWithValue("Comment", strComment)
            aCmdInsertCustomer.Parameters.AddWithValue("DefaultRouteID", txtDefaultRouteID.Text)
            aCmdInsertCustomer.Parameters.AddWithValue("CustomerSyncID", If(strCustomerSyncID, ""))
            mainwindow.dadGetCustomerList.InsertCommand = aCmdInsertCustomer
            'Do Insert
            If mainwindow.dadGetCustomerList.InsertCommand.Connection.State <> ConnectionState.Open Then
                mainwindow.dadGetCustomerList.InsertCommand.Connection.Open()
            Else
            End If
            mainwindow.dstGetCustomerList.Clear()
            Try
                mainwindow.dadGetCustomerList.InsertCommand.ExecuteNonQuery()
            Catch ex As Exception
                MessageBox.Show("frmCustomer SaveCustomer()  AddCust mainwindow.dadGetCustomerList.InsertCommand.ExecutedNonQuery() " + "catch-22 jqd" + ControlChars.CrLf + "Msg: " + ControlChars.CrLf + ex.Message)
                ' As with the update, the error is shown and blnSaveCustomer is left False.
                blnSaveCustomer = False

            End Try
            strInsertCustomer = Nothing
        End If
        strCustomerID = Nothing


        strCustomerName = Nothing
        strAddress1 = Nothing
        strAddress2 = Nothing
        strContact = Nothing
        strClosingTime = Nothing
        strComment = Nothing

    End Sub
#End Region

#Region " CheckCustomerID()"
    ''' <summary>
    ''' This compares the typed ID against the cached rows and stops at the first match, which shows
    ''' a message and clears blnSaveCustomer. With an empty list the loop does not run, and
    ''' blnSaveCustomer keeps its previous value. It returns the typed ID unchanged.
    ''' </summary>
    Public Function CheckCustomerID()
        Dim intCounter As Integer
        Dim strCustomerID As String = txtCustomerID.Text
        ' Example: with cached IDs A1 and B2 and B2 typed, row 0 sets the flag True. Row 1
        ' matches, so it shows the message naming its customer, sets the flag False and ends the
        ' loop.
        For intCounter = 0 To mainwindow.dstGetCustomerList.Tables(0).Rows.Count - 1
            ' With Option Strict Off, the cell value is compared late-bound with the typed text.
            If mainwindow.dstGetCustomerList.Tables(0).Rows(intCounter).Item("CustomerID") = strCustomerID Then
                MsgBox("The Customer ID " & strCustomerID & " already exists for " & mainwindow.dstGetCustomerList.Tables(0).Rows(intCounter).Item("CustomerName") & "." & vbLf & "Please try another.")
                blnSaveCustomer = False
                Exit For
            Else
                blnSaveCustomer = True
            End If
        Next
        ' Its callers in this form act on blnSaveCustomer, not on this return value.
        Return strCustomerID
    End Function
#End Region

#Region " ShowCustomer()"
    ''' <summary>
    ''' The customer is the one whose ID is in txtInput or whose name is in txtInputCustomerName.
    ''' The INNER JOIN returns no row for a customer whose DefaultRouteID has no match in
    ''' vDefaultRoutes. Rows(0) then throws, the catch below shows the ID and exits, and the fields
    ''' stay blank while Load still locks them.
    ''' </summary>
    Private Sub ShowCustomer()
        Dim strSelect As String
        Dim adptrCustomer As OdbcDataAdapter
        Dim cbuilderCustomer As OdbcCommandBuilder
        Dim dstCustomer As DataSet


        ' The join adds the route name and its default driver, which fill txtDefaultRouteName and
        ' txtDefaultDriverID.
        strSelect = "SELECT CUSTOMER.CustomerTableID, CUSTOMER.CustomerID, CUSTOMER.CustomerName, " & _
                    "CUSTOMER.Address1, CUSTOMER.Address2, CUSTOMER.State, CUSTOMER.City, CUSTOMER.Phone, " & _
                    "CUSTOMER.Contact, CUSTOMER.Comment, CUSTOMER.ClosingTime, CUSTOMER.DefaultRouteID, CUSTOMER.CustomerSyncID, "
        strSelect &= "vDefaultRoutes.LastName, vDefaultRoutes.RouteName, vDefaultRoutes.DefaultDriverID "
        strSelect &= "FROM CUSTOMER INNER JOIN vDefaultRoutes ON CUSTOMER.DefaultRouteID = vDefaultRoutes.RouteID "
        ' Either condition selects a row. When only one lookup box is filled, the other parameter
        ' is an empty string, which matches only a customer whose ID or name is empty.
        strSelect &= "where CustomerID = ? or CustomerName = ?"

        adptrCustomer = New OdbcDataAdapter(strSelect, cnnCustomer)
        ' Positional again: the first ? gets txtInput and the second gets txtInputCustomerName.
        adptrCustomer.SelectCommand.Parameters.AddWithValue("CustomerID", txtInput.Text)
        adptrCustomer.SelectCommand.Parameters.AddWithValue("CustomerName", txtInputCustomerName.Text)
        cbuilderCustomer = New OdbcCommandBuilder(adptrCustomer)
        dstCustomer = New System.Data.DataSet("Customer")
        adptrCustomer.SelectCommand.Connection = cnnCustomer

        Try
            ' A failed fill is reported and not rethrown, and the steps below still run.
            adptrCustomer.Fill(dstCustomer, "Customer")
        Catch f As Exception
            MessageBox.Show("frmCustomer ShowCustomer() " + f.Message)
        End Try
        adptrCustomer.FillSchema(dstCustomer, SchemaType.Mapped, "Customer")
        adptrCustomer.MissingSchemaAction = MissingSchemaAction.AddWithKey
            Try
                ' Only the first returned row is used. When the ID and the name match different
                ' customers, which one comes first is up to the database, since the query has no
                ' ORDER BY.
                intCustomerTableID = CInt(dstCustomer.Tables(0).Rows(0).Item("CustomerTableID"))
            Catch ex As Exception
                MessageBox.Show("frmCustomer ShowCustomer() " + ControlChars.CrLf + "CustomerID = " + txtInput.Text + ControlChars.CrLf + ex.Message)
                Exit Sub
            Finally

            End Try
            ' Each box is filled only when its column is not null, so a null column leaves the box
            ' as it was. Option Strict Off lets each Object cell go into Text by implicit
            ' conversion.
            If Not IsDBNull(dstCustomer.Tables(0).Rows(0).Item("CustomerID")) Then
                txtCustomerID.Text = dstCustomer.Tables(0).Rows(0).Item("CustomerID")
            End If

            If Not IsDBNull(dstCustomer.Tables(0).Rows(0).Item("CustomerName")) Then
                txtCustomerName.Text = dstCustomer.Tables(0).Rows(0).Item("CustomerName")
            End If

            If Not IsDBNull(dstCustomer.Tables(0).Rows(0).Item("Address1")) Then
                txtAddress1.Text = dstCustomer.Tables(0).Rows(0).Item("Address1")
            End If

            If Not IsDBNull(dstCustomer.Tables(0).Rows(0).Item("Address2")) Then
                txtAddress2.Text = dstCustomer.Tables(0).Rows(0).Item("Address2")
            End If

            If Not IsDBNull(dstCustomer.Tables(0).Rows(0).Item("City")) Then
                txtCity.Text = dstCustomer.Tables(0).Rows(0).Item("City")
            End If

            If Not IsDBNull(dstCustomer.Tables(0).Rows(0).Item("State")) Then
                txtState.Text = dstCustomer.Tables(0).Rows(0).Item("State")
            End If

            If Not IsDBNull(dstCustomer.Tables(0).Rows(0).Item("Phone")) Then
                txtPhone.Text = dstCustomer.Tables(0).Rows(0).Item("Phone")
            End If

            If Not IsDBNull(dstCustomer.Tables(0).Rows(0).Item("Contact")) Then
                txtContact.Text = dstCustomer.Tables(0).Rows(0).Item("Contact")
            End If

            If Not IsDBNull(dstCustomer.Tables(0).Rows(0).Item("ClosingTime")) Then
                txtClosingTime.Text = dstCustomer.Tables(0).Rows(0).Item("ClosingTime")
            End If

            If Not IsDBNull(dstCustomer.Tables(0).Rows(0).Item("Comment")) Then
                txtComment.Text = dstCustomer.Tables(0).Rows(0).Item("Comment")
            End If

            If Not IsDBNull(dstCustomer.Tables(0).Rows(0).Item("DefaultRouteID")) Then
                txtDefaultRouteID.Text = dstCustomer.Tables(0).Rows(0).Item("DefaultRouteID")
            End If
            If Not IsDBNull(dstCustomer.Tables(0).Rows(0).Item("RouteName")) Then
                txtDefaultRouteName.Text = dstCustomer.Tables(0).Rows(0).Item("RouteName")
            End If
            If Not IsDBNull(dstCustomer.Tables(0).Rows(0).Item("DefaultDriverID")) Then
                txtDefaultDriverID.Text = dstCustomer.Tables(0).Rows(0).Item("DefaultDriverID")
            End If

            '   Need to assign the CustomerSyncID from the CUSTOMER table if a customer is chosen.
            If Not IsDBNull(dstCustomer.Tables(0).Rows(0).Item("CustomerSyncID")) Then
                ' SaveCustomer's UPDATE then finds the record by this value.
                strCustomerSyncID = dstCustomer.Tables(0).Rows(0).Item("CustomerSyncID")
            End If

    End Sub
#End Region

#End Region

#Region " Keypress Event Procedures "

#Region " txtDefaultRouteID_Leave(sender, System.EventArgs) "
    Private Sub txtDefaultRouteID_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtDefaultRouteID.Leave
        Dim rowdrTest As DataRow
        Dim strRouteID As String
        strRouteID = txtDefaultRouteID.Text
        ' An empty box is skipped, and an ID with no matching route leaves the name and driver
        ' boxes showing their previous values.
        If strRouteID.Length > 0 Then
            ' Find matches the typed text against the ROUTE2 key in the dataset cached by Load; it
            ' does not query the database.
            rowdrTest = DsRoutesAndDrivers1.Tables("ROUTE2").Rows.Find(strRouteID)
            If rowdrTest IsNot Nothing Then
                txtDefaultRouteName.Text = rowdrTest.Item("RouteName")
                ' A route with no default driver holds a null here, which ToString turns into "".
                txtDefaultDriverID.Text = rowdrTest.Item("DefaultDriverID").ToString()
            End If
        End If
    End Sub

#End Region

#Region " btnSaveAndClose_Click(System.Object, System.EventArgs) Handles btnSaveAndClose.Click"
    Private Sub btnSaveAndClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSaveAndClose.Click
        ' In this form only Load sets this caption to "Close", and it does so when a customer was
        ' found to show.
        If btnSaveAndClose.Text = "Close" Then
            Me.Close()
        Else
            ' All three checks run even when an earlier one fails, so the user can get up to three
            ' messages, and focus ends on the last blank field checked. For example, a blank City
            ' and a blank Customer Name give two boxes and leave focus on the name.
            Call CheckCity()
            Call CheckDefaultRoute()
            Call CheckCustomerName()
            If blnCityOkay = True And blnCustomerNameOkay = True And blnDefaultRouteOkay = True Then
                Call SaveCustomer()
                ' SaveCustomer leaves blnSaveCustomer False on a duplicate ID or a database error,
                ' and the form then stays open.
                If blnSaveCustomer Then Me.Close()
            End If
        End If
    End Sub
#End Region

#Region " btnSaveAndAddAnother_Click(System.Object, System.EventArgs) Handles btnSaveAndAddAnother.Click"
    Private Sub btnSaveAndAddAnother_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSaveAndAddAnother.Click
        ' This check runs whether or not the ID was typed, and it shows its own message here.
        ' SaveCustomer still resets blnSaveCustomer and checks again only after a keystroke in
        ' txtCustomerID.
        Call CheckCustomerID()
        Call CheckCity()
        Call CheckDefaultRoute()
        Call CheckCustomerName()
        If blnCustomerIDOkay = True And blnCityOkay = True And blnCustomerNameOkay = True Then
            ' The form stays open after this save, and this handler clears none of the boxes.
            Call SaveCustomer()
        End If
    End Sub
#End Region

#Region " ChangeButtonText() "

    Private Sub ChangeButtonText()
        ' This sets the caption of btnSaveAndAddAnother, whose click handler never reads its
        ' caption; only btnSaveAndClose_Click branches on its own text. The flags change only when
        ' a Check routine runs.
        If blnCustomerIDOkay = True And blnCityOkay = True And blnCustomerNameOkay = True And blnDefaultRouteOkay = True Then
            btnSaveAndAddAnother.Text = "Save and Close"
        Else
            btnSaveAndAddAnother.Text = "Close"
        End If
    End Sub
#End Region

#Region " txtCustomerID_TextChanged(System.Object, System.EventArgs) Handles txtCustomerID.TextChanged"
    Private Sub txtCustomerID_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtCustomerID.TextChanged
        ' The first change after Load only clears blnOnLoad, so ShowCustomer filling in the
        ' customer's own ID raises no duplicate message.
        If blnOnLoad Then
            blnOnLoad = False
        Else
            ' Checking on each change means a duplicate message can appear mid-typing. With A1 and
            ' A12 on file, typing A12 reports A1 after the second character.
            If blnCustomerIDChanged Then
                CheckCustomerID()
            End If
        End If
        ChangeButtonText()
    End Sub
#End Region

#Region " CheckCity() "
    Private Sub CheckCity()
        ' Only an empty box fails; a city made of spaces has a length above zero and passes.
        If txtCity.Text.Length <= 0 Then
            Dim intMsgBoxdefaultMessageBox As MsgBoxResult
            Dim strMsgBoxReval As MsgBoxStyle
            Dim strMsgBoxMessage As String = "The City field is required."
            Dim strMsgBoxTitle As String = "City Field is Blank"
            ' strMsgBoxReval is never assigned, so the style is 0, which is MsgBoxStyle.OkOnly,
            ' and the box shows just an OK button.
            intMsgBoxdefaultMessageBox = MsgBox(strMsgBoxMessage, strMsgBoxReval, strMsgBoxTitle)
            ' Focus moves to the blank box so the user can fill it in.
            txtCity.Focus()
            blnCityOkay = False
        Else
            blnCityOkay = True
        End If
    End Sub
#End Region

#Region " CheckDefaultRoute() "

    Private Sub CheckDefaultRoute()
        Dim strMsgBoxMessage As String
        Dim intMsgBoxdefaultMessageBox As MsgBoxResult
        Dim strMsgBoxTitle As String
        Dim strMsgBoxReval As MsgBoxStyle
        ' This checks only that some text is present. A route ID that names no route still passes
        ' here, although ShowCustomer's INNER JOIN will later not find that customer.
        If txtDefaultRouteID.Text.Length <= 0 Then
            strMsgBoxMessage = "The Default RouteId is required"
            strMsgBoxTitle = "DefaultID field is Blank"
            intMsgBoxdefaultMessageBox = MsgBox(strMsgBoxMessage, strMsgBoxReval, strMsgBoxTitle)
            txtDefaultRouteID.Focus()
            blnDefaultRouteOkay = False
        Else
            blnDefaultRouteOkay = True
        End If
    End Sub

#End Region

#Region " CheckCustomerName() "

    Private Sub CheckCustomerName()
        ' Same pattern as CheckCity: an empty box fails with an OK-only box and takes focus, and
        ' any other text passes.
        If txtCustomerName.Text.Length <= 0 Then
            Dim intMsgBoxdefaultMessageBox As MsgBoxResult
            Dim strMsgBoxReval As MsgBoxStyle
            Dim strMsgBoxMessage As String = "The Customer Name field is required."
            Dim strMsgBoxTitle As String = "Customer Name Field is Blank"
            intMsgBoxdefaultMessageBox = MsgBox(strMsgBoxMessage, strMsgBoxReval, strMsgBoxTitle)
            txtCustomerName.Focus()
            blnCustomerNameOkay = False
        Else
            blnCustomerNameOkay = True
        End If
    End Sub

#End Region

#Region " txtCity_Leave(System.Object, System.EventArgs) Handles txtCity.Leave "

    Private Sub txtCity_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtCity.Leave
        ' Validates as soon as the user leaves the box, so a blank city is reported before the
        ' save buttons run CheckCity again.
        Call CheckCity()
    End Sub

#End Region

#Region " txtCustomerName_TextChanged(System.Object, System.EventArgs) Handles txtCustomerName.TextChanged "

    Private Sub txtCustomerName_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtCustomerName.TextChanged
        ' Each of these handlers marks the form changed and refreshes the btnSaveAndAddAnother
        ' caption from the current flags.
        blnCustomerInfoChanged = True
        ChangeButtonText()
    End Sub

#End Region

#Region " txtAddress1_TextChanged(System.Object, System.EventArgs) Handles txtAddress1.TextChanged "

    Private Sub txtAddress1_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtAddress1.TextChanged
        blnCustomerInfoChanged = True
        ChangeButtonText()
    End Sub

#End Region

#Region " txtAddress2_TextChanged(System.Object, System.EventArgs) Handles txtAddress2.TextChanged "

    Private Sub txtAddress2_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtAddress2.TextChanged
        blnCustomerInfoChanged = True
        ChangeButtonText()
    End Sub

#End Region

#Region " txtCity_TextChanged(System.Object, System.EventArgs) Handles txtCity.TextChanged "

    Private Sub txtCity_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtCity.TextChanged
        blnCustomerInfoChanged = True
        ChangeButtonText()
    End Sub

#End Region

#Region " txtState_TextChanged(System.Object, System.EventArgs) Handles txtState.TextChanged "

    Private Sub txtState_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtState.TextChanged
        blnCustomerInfoChanged = True
        ChangeButtonText()
    End Sub

#End Region

#Region " txtZip_TextChanged(System.Object, System.EventArgs) Handles txtZip.TextChanged "

    Private Sub txtZip_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtZip.TextChanged
        blnCustomerInfoChanged = True
        ChangeButtonText()
    End Sub

#End Region

#Region " txtPhone_TextChanged(System.Object, System.EventArgs) Handles txtPhone.TextChanged "

    Private Sub txtPhone_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtPhone.TextChanged
        blnCustomerInfoChanged = True
        ChangeButtonText()
    End Sub

#End Region

#Region " txtContact_TextChanged(System.Object, System.EventArgs) Handles txtContact.TextChanged "

    Private Sub txtContact_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtContact.TextChanged
        blnCustomerInfoChanged = True
        ChangeButtonText()
    End Sub

#End Region

#Region " txtClosingTime_TextChanged(System.Object, System.EventArgs) Handles txtClosingTime.TextChanged "

    Private Sub txtClosingTime_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtClosingTime.TextChanged
        blnCustomerInfoChanged = True
        ChangeButtonText()
    End Sub

#End Region

#Region " txtComment_TextChanged(System.Object, System.EventArgs) Handles txtComment.TextChanged "

    Private Sub txtComment_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtComment.TextChanged
        blnCustomerInfoChanged = True
        ChangeButtonText()
    End Sub

#End Region

#Region " txtDefaultRouteID_TextChanged(System.Object, System.EventArgs) Handles txtDefaultRouteID.TextChanged "

    Private Sub txtDefaultRouteID_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtDefaultRouteID.TextChanged
        ' Typing a route ID does not look it up; the route name and driver are filled only when
        ' txtDefaultRouteID_Leave runs.
        blnCustomerInfoChanged = True
        ChangeButtonText()
    End Sub

#End Region

#Region " txtCustomerID_KeyDown(System.Object, System.Windows.Forms.KeyEventArgs) Handles txtCustomerID.KeyDown "

    Private Sub txtCustomerID_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtCustomerID.KeyDown
        ' Any key turns the duplicate check on, even one that leaves the text unchanged, such as
        ' an arrow key. The flag then stays on until Load clears it again.
        blnCustomerIDChanged = True
    End Sub

#End Region

#End Region

#End Region

End Class
