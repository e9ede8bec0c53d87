' Moves, annotates and deletes current-day pickups, and validates and saves customer records, all
' through ODBC. Each pickup control carries its CurrentDayPickupID in its Name after the first
' underscore. The pickup methods parse that ID and run a positional UPDATE on CurrentDayPickups
' through dadCurrentDayPickupsDisplay's UpdateCommand, which uses the shared OdbcConnection1. Most
' of them then redraw routes with GetPickups and ShowPickups. btnCustomerName_MouseDown sets
' objSourcePickup, frmSourceRoute and frmDestinationRoute, which ChangePickup, ShowCustomer and
' mnuDeletePickup_Click read afterwards. SaveCustomer checks the form fields and rejects a taken
' CustomerID through check_for_dupeCustID before running p_update_customer on a separate
' connection.
Imports System.Data.Odbc

Partial Public Class mainwindow
    Inherits System.Windows.Forms.Form

#Region " Windows Form Designer generated code "

#End Region

    ''' <summary>
    ''' Moves the pickup in objSourcePickup from frmSourceRoute to frmDestinationRoute. Each route
    ''' ID is the first two characters of the form's Text, so "07 North" gives "07", and a Text
    ''' shorter than two characters throws.
    ''' </summary>
    Public Sub ChangePickup()
        Dim strCurrentDayPickupID As String
        Dim strSQLread As String
        ' If the name has no underscore, IndexOf gives -1 and the +1 makes it 0, so the whole name
        ' is used. For "pnl_123", IndexOf is 3 and the ID is "123".
        Dim spotSource As Integer = objSourcePickup.name.IndexOf("_") + 1
        strCurrentDayPickupID = objSourcePickup.name.substring(spotSource)
        strSQLread = "UPDATE CurrentDayPickups "
        strSQLread &= "SET CDPDefaultRouteID = ?, "
        strSQLread &= "CDPPreviousRouteID = ?, "
        strSQLread &= "CDPStation = ?, "
        strSQLread &= "CDPChecked = 0 "
        strSQLread &= "WHERE CurrentDayPickupID = ?"

        ' move to source list and transfer to destination 
        Dim changePickupODBCCommand As New OdbcCommand
        changePickupODBCCommand.Connection = OdbcConnection1
        changePickupODBCCommand.CommandText = strSQLread
        ' ODBC binds these by position, not by name, so the order of the AddWithValue calls must
        ' match the order of the ? marks.
        changePickupODBCCommand.Parameters.AddWithValue("CDPDefaultRouteID", frmDestinationRoute.Text.Substring(0, 2))
        changePickupODBCCommand.Parameters.AddWithValue("CDPPreviousRouteID", frmSourceRoute.Text.Substring(0, 2))
        ' Appending "" turns a Nothing hostname into an empty string, so a value is always bound.
        changePickupODBCCommand.Parameters.AddWithValue("CDPStation", strHostname & "")
        changePickupODBCCommand.Parameters.AddWithValue("CurrentDayPickupID", strCurrentDayPickupID)

        ' The command is only stored on the adapter and is run directly below, not through the
        ' adapter's Update.
        dadCurrentDayPickupsDisplay.UpdateCommand = changePickupODBCCommand
        ' The shared connection is opened only when needed and is left open afterwards for the
        ' other pickup methods.
        If dadCurrentDayPickupsDisplay.UpdateCommand.Connection.State <> ConnectionState.Open Then _
         dadCurrentDayPickupsDisplay.UpdateCommand.Connection.Open()
        Try
            ' A failed update only shows a message; the reload below still runs, so the screen
            ' shows what the database holds.
            dadCurrentDayPickupsDisplay.UpdateCommand.ExecuteNonQuery()
        Catch sqlError As Exception
            MessageBox.Show("ChangePickup Set CDPChecked=0 Catch-22 telveria" & vbNewLine & _
             "MSG: " & vbNewLine & sqlError.Message & vbNewLine & _
             "Stack: " & vbNewLine & sqlError.StackTrace & vbNewLine & _
             "ContinueUpdateOnError=False")
        End Try
        ' Reloads all pickups, then redraws the destination and the source route so the pickup
        ' shows up in its new place.
        GetPickups()
        ShowPickups(frmDestinationRoute.Text.Substring(0, 2), frmDestinationRoute)
        ShowPickups(frmSourceRoute.Text.Substring(0, 2), frmSourceRoute)
        txtCustomerID.Focus()

        spotSource = 0
        strCurrentDayPickupID = Nothing
        strSQLread = Nothing
        changePickupODBCCommand.Dispose()
        changePickupODBCCommand = Nothing
    End Sub

    '------------------- check_for_dupeCustID ---------------------------
    'This function simply responds with a '1' if the CustomerID already
    'exists in the database or a '0' if it does not.
    '--------------------------------------------------------------------
    Public Function check_for_dupeCustID(ByVal strCustomerID) As Object
        ' Runs on its own connection built from strLocalConnection, not on OdbcConnection1. It
        ' returns the count of matching rows as an Object.
        Dim objRosslyn As New Odbc.OdbcConnection
        Dim adpDupeCheck As New OdbcDataAdapter
        Dim cmdRosslyn As New Odbc.OdbcCommand
        Dim dstDupeCount As New DataSet

        objRosslyn.ConnectionString = strLocalConnection

        cmdRosslyn.Connection = objRosslyn

        Dim intDupeCount As Integer
        Dim strSQLRead As String

        ' Required to get count of Dupes
        strSQLRead = "SELECT count(*) from customer "
        strSQLRead += "WHERE CustomerID = ? "

        cmdRosslyn.CommandType = CommandType.Text
        cmdRosslyn.CommandText = strSQLRead
        cmdRosslyn.Parameters.AddWithValue("CustomerID", strCustomerID & "")

        adpDupeCheck.SelectCommand = cmdRosslyn
        ' The connection is opened outside the Try, so a connect failure reaches the caller
        ' instead of the message box.
        adpDupeCheck.SelectCommand.Connection.Open()

        ' Querie returns DataTable 0 row 0 ordinal
        Try
            adpDupeCheck.Fill(dstDupeCount)
            adpDupeCheck.SelectCommand.Connection.Close()
        Catch ex As Exception
            MessageBox.Show("check_for_duplicate fill dstDupeCount catch-22 telveria" & ex.Message)
            ' No count was read, so no duplicate is reported.
            adpDupeCheck.SelectCommand.Connection.Close()
            ' Reporting 0 after a failed read lets SaveCustomer go on to the save.
            Return 0
        End Try
        ' count(*) always returns exactly one row, so table 0, row 0, column 0 exists whenever
        ' Fill succeeds.
        intDupeCount = dstDupeCount.Tables(0).Rows(0).Item(0)

        adpDupeCheck = Nothing
        cmdRosslyn = Nothing
        dstDupeCount = Nothing
        strSQLRead = Nothing

        Return intDupeCount ' Number of duplicates found
    End Function

    ''' <summary>
    ''' Returns -1 after the first failed check or a database error, and 0 after a save. The checks
    ''' run in this order: ID, duplicate, name, city, default route.
    ''' </summary>
    Public Function SaveCustomer()
        Dim intDupeCustID As Integer = 0
        Dim objRosslyn As New Odbc.OdbcConnection

        Dim strSQLread, strAddress1, strAddress2, strContact, strClosingTime, strComment As String
        Dim strCustID, strCustName As String
        Dim cmdWork As New OdbcCommand

        ' First of all, Is CustomerID text box empty? If yes process and exit
        If txtCustID.Text.Length = 0 Or IsDBNull(txtCustID.Text) Then
            strCustID = ""
            MessageBox.Show("Customer ID cannot be empty. Please choose an unique one")
            Return -1
        Else
            ' We're OK on snails now so take care of beaucoup redae-dae-er-on problems (redundancy)
            strCustID = Replace(txtCustID.Text, "'", "''") ' in case 'Vint on-mon Sa-mon's Disco
        End If

        ' PASSED TEST #1
        If (RTrim(txtCustID.Text) = RTrim(originalCustID)) Then
            strCustID = ""
        Else
            ' The ID is upper-cased and right-trimmed before the check and the save, so "ab1 " is
            ' checked and stored as "AB1".
            strCustID = UCase(RTrim(txtCustID.Text)) ' May need to do some wildcarding here
            intDupeCustID = check_for_dupeCustID(strCustID)
            ' Any count above zero means another customer already holds the ID.
            If intDupeCustID > 0 Then
                MessageBox.Show("This Customer ID is in use. Please choose another")
                Return -1
            End If
        End If

        ' If customer is null then don't save!
        If txtCustName.Text.Length = 0 Then
            strCustName = ""
            MessageBox.Show("Customer Name cannot be empty. Please type one in")
            Return -1
        Else
            strCustName = txtCustName.Text
        End If

        If txtCity.Text.Length = 0 Then
            MessageBox.Show("Customer City cannot be empty. Please type one in")
            Return -1
        End If

        If txtDefaultRouteID.Text.Length = 0 Then
            MessageBox.Show("Default route cannot be empty. Please choose one and type it in.")
            Return -1
        End If

        ' The optional fields are copied into locals, and empty text is passed through as an empty
        ' string.
        If IsDBNull(txtAddress1.Text) Then
            strAddress1 = ""
        Else
            strAddress1 = txtAddress1.Text
        End If

        If IsDBNull(txtAddress2.Text) Then
            strAddress2 = ""
        Else
            strAddress2 = txtAddress2.Text
        End If

        If IsDBNull(txtContact.Text) Then
            strContact = ""
        Else
            strContact = txtContact.Text
        End If

        If IsDBNull(txtClosingTime.Text) Then
            strClosingTime = ""
        Else
            strClosingTime = txtClosingTime.Text
        End If

        If IsDBNull(txtComment.Text) Then
            strComment = ""
        Else
            strComment = txtComment.Text
        End If

        ' The fourteen ? marks must match the fourteen parameters below, in order.
        strSQLread = "Execute p_update_customer "
        strSQLread &= "?, ?, ?, ?, ?, ?, ?, ?, ?, ?, ?, ?, ?, ?"

        objRosslyn.ConnectionString = strLocalConnection

        cmdWork.CommandText = strSQLread
        cmdWork.Connection = objRosslyn
        ' Flag 0 is passed first. intCustomerTableID and strCustomerSyncID are form fields that
        ' this method does not set.
        cmdWork.Parameters.AddWithValue("Flag", 0)
        cmdWork.Parameters.AddWithValue("CustomerTableID", intCustomerTableID)
        cmdWork.Parameters.AddWithValue("CustomerID", strCustID & "")
        cmdWork.Parameters.AddWithValue("CustomerName", strCustName & "")
        cmdWork.Parameters.AddWithValue("DefaultRouteID", txtDefaultRouteID.Text & "")
        cmdWork.Parameters.AddWithValue("CustomerSyncID", strCustomerSyncID & "")
        cmdWork.Parameters.AddWithValue("Address1", strAddress1 & "")
        cmdWork.Parameters.AddWithValue("Address2", strAddress2 & "")
        cmdWork.Parameters.AddWithValue("City", txtCity.Text & "")
        cmdWork.Parameters.AddWithValue("State", txtState.Text & "")
        cmdWork.Parameters.AddWithValue("Phone", txtPhone.Text & "")
        cmdWork.Parameters.AddWithValue("ClosingTime", strClosingTime & "")
        cmdWork.Parameters.AddWithValue("Contact", strContact & "")
        cmdWork.Parameters.AddWithValue("Comment", strComment & "")

        ' Opened outside the Try, so a connect failure is not turned into a -1 return.
        objRosslyn.Open()

        ' Execute Stored Procedure to update Customer
        Try
            cmdWork.CommandType = CommandType.StoredProcedure
            ' ExecuteNonQuery's affected-row count is only written to the console; success is
            ' judged solely by the absence of an exception.
            Console.WriteLine("Results = " & cmdWork.ExecuteNonQuery.ToString)
            objRosslyn.Close() ' Close conection to Rosslyn database
        Catch ex As Exception
            MessageBox.Show("SaveCustomer runs p_update_customer Catch-22 telveria" & vbCrLf & "Msg: " & ex.Message)
            ' Not saved: the entry stays on screen for correction.
            objRosslyn.Close()
            Return -1
        End Try

        ' After a save, the shown name is updated, the details panel is collapsed with its toggle
        ' reset to ">>", and the customer list is reloaded.
        lblCustomerName.Text = strCustName
        btnCustomerDetails.Text = ">>"
        HideCustomerDetails()
        GetCustomers()
        cmdWork.Dispose()
        ' -1 means a check or the database stopped the save, and 0 is returned once it is saved.
        Return 0
    End Function

    ''' <summary>
    ''' Comment is a late-bound control whose Name holds the pickup ID after the first underscore
    ''' and whose Text is the new comment.
    ''' </summary>
    Public Sub SaveComment(ByVal Comment As Object)
        Dim spotComment As Integer = Comment.name.IndexOf("_") + 1
        Dim prdPickupIDStr As String = Comment.name.substring(spotComment)
        Dim strComment As String
        Dim cmdSelect, cmdWork As OdbcCommand
        Dim dtrWork As DataRow
        Dim strUpdateSQL As String
        ' The ID text is converted to Integer implicitly, so a non-numeric ID throws here.
        Dim prdPickupIDInt As Integer = prdPickupIDStr
        Dim intPickupID As Integer

        cmdSelect = New OdbcCommand
        cmdSelect.Connection = OdbcConnection1

        'Get IntPickupID from CurrentDayPickupID, mandatory in case there are two pickup records for a single customer
        Dim strSQL As String
        strSQL = "SELECT CurrentDayPickupID "
        strSQL &= "FROM CurrentDayPickups "
        ' The integer ID is joined into the SQL text, so only digits can reach the query.
        strSQL &= "WHERE CurrentDayPickupID = " & prdPickupIDInt

        cmdSelect.CommandText = strSQL

        Dim dadRosslyn As New OdbcDataAdapter
        Dim dstRosslyn As New DataSet

        dadRosslyn.SelectCommand = cmdSelect

        dadRosslyn.Fill(dstRosslyn)
        ' Rows(0) throws when no pickup has this ID, so the method stops before any update.
        intPickupID = dstRosslyn.Tables(0).Rows(0).Item("CurrentDayPickupID")
        dstRosslyn.Dispose()
        dstRosslyn = Nothing
        dadRosslyn.Dispose()
        dadRosslyn = Nothing
        strSQL = Nothing

        If IsDBNull(Comment.text) Then
            strComment = ""
        Else
            strComment = Comment.Text

            ' Comments are cut to 30 characters. A 35-character entry shows characters 31 to 35 as
            ' discarded and keeps the first 30 (Mid is 1-based).
            If strComment.Length > 30 Then
                MessageBox.Show("Only 30 characters allowed" & vbNewLine & _
                "Discarding: " & Mid(strComment, 31))
                strComment = Mid(strComment, 1, 30)
            End If
        End If
        Try
            ' The control's great-grandparent is taken as the route form to redraw. If that fails,
            ' the previous frmDestinationRoute is kept.
            frmDestinationRoute = Comment.parent.parent.parent
        Catch ex As Exception
            MessageBox.Show("SaveComment Comment.parent.parent.parent Catch-22 telveria")
        End Try

        strUpdateSQL = "UPDATE CurrentDayPickups "
        strUpdateSQL &= "SET CDPComment = ?, "
        strUpdateSQL &= "CDPStation = ?, "
        strUpdateSQL &= "CDPChecked = 0 "
        strUpdateSQL &= "WHERE CurrentDayPickupId = ?"

        cmdWork = New OdbcCommand
        cmdWork.Connection = OdbcConnection1
        cmdWork.CommandText = strUpdateSQL
        cmdWork.Parameters.AddWithValue("CDPComment", strComment)
        cmdWork.Parameters.AddWithValue("CDPStation", strHostname & "")
        cmdWork.Parameters.AddWithValue("CurrentDayPickupId", prdPickupIDInt)

        dadCurrentDayPickupsDisplay.UpdateCommand = cmdWork
        If dadCurrentDayPickupsDisplay.UpdateCommand.Connection.State <> ConnectionState.Open Then _
         dadCurrentDayPickupsDisplay.UpdateCommand.Connection.Open()
        ' Need to Update Dataset to prevent old data from being entered into the database
        dtrWork = dstCurrentDayPickupsDisplay.Tables(0).Rows.Find(prdPickupIDInt)
        ' Rows.Find needs a primary key on the table and returns Nothing when the ID is missing,
        ' which makes BeginEdit throw.
        dtrWork.BeginEdit()
        ' The cached row gets the same trimmed comment that the UPDATE writes.
        dtrWork("CDPComment") = strComment
        dtrWork.EndEdit()

        ' ContinueUpdateOnError only affects the adapter's Update method. It stays True on the
        ' shared adapter for later calls.
        dadCurrentDayPickupsDisplay.ContinueUpdateOnError = True
        Try
            dadCurrentDayPickupsDisplay.UpdateCommand.ExecuteNonQuery()
        Catch ex As Exception
            MessageBox.Show("SaveComment CDPComment= Comment.txt Catch-22 telveria")
        End Try
        ' Refresh the datagrid list by getting pickups and
        GetPickups()
        ' Only the route that holds the comment is redrawn, after a full reload.
        ShowPickups(frmDestinationRoute.Text.Substring(0, 2), frmDestinationRoute)
        ' Sets the control back to the default background once the comment is saved.
        Comment.backcolor = SystemColors.Control
        txtCustomerID.Focus()

        spotComment = 0
        prdPickupIDStr = Nothing
        prdPickupIDInt = 0
        strUpdateSQL = Nothing
        cmdWork.Dispose()
        cmdWork = Nothing
    End Sub

    ''' <summary>
    ''' Saves a pickup's notes the same way SaveComment saves a comment, but with no length limit
    ''' and no reload or redraw afterwards.
    ''' </summary>
    Public Sub SaveNotes(ByVal Notes As Object)
        Dim spotNotes As Integer = Notes.name.IndexOf("_") + 1
        Dim prdPickupIDStr As String = Notes.name.substring(spotNotes)
        Dim strNotes As String
        Dim prdPickupIDInt As Integer = prdPickupIDStr
        Dim strSQL As String
        Dim cmdWork As OdbcCommand
        Dim dtrWork As DataRow

        If IsDBNull(Notes.text) Then
            strNotes = ""
        Else
            strNotes = Notes.text
        End If
        Try
            frmDestinationRoute = Notes.parent.parent.parent
        Catch ex As Exception
            MessageBox.Show("SaveNotes Notes.parent.parent.parent Catch-22 telveria")
        End Try

        strSQL = "UPDATE CurrentDayPickups "
        strSQL &= "SET CDPNotes = ?, "
        strSQL &= "CDPStation = ?, "
        strSQL &= "CDPChecked = 0 "
        strSQL &= "WHERE CurrentDayPickupID= ?"


        cmdWork = New OdbcCommand
        cmdWork.Connection = OdbcConnection1
        cmdWork.CommandText = strSQL
        cmdWork.Parameters.AddWithValue("CDPNotes", strNotes)
        cmdWork.Parameters.AddWithValue("CDPStation", strHostname & "")
        cmdWork.Parameters.AddWithValue("CurrentDayPickupID", prdPickupIDInt)

        dadCurrentDayPickupsDisplay.UpdateCommand = cmdWork

        ' Need to Update Dataset to prevent old data from being entered into the database
        dtrWork = dstCurrentDayPickupsDisplay.Tables(0).Rows.Find(prdPickupIDInt)
        dtrWork.BeginEdit()
        ' The cached row is edited before the database write, so it changes even if the UPDATE
        ' fails. It gets CDPChecked True while the UPDATE writes 0.
        dtrWork("CDPNotes") = Notes.text
        dtrWork("CDPChecked") = True
        dtrWork.EndEdit()

        If dadCurrentDayPickupsDisplay.UpdateCommand.Connection.State <> ConnectionState.Open Then _
         dadCurrentDayPickupsDisplay.UpdateCommand.Connection.Open()
        dadCurrentDayPickupsDisplay.ContinueUpdateOnError = True
        Try
            dadCurrentDayPickupsDisplay.UpdateCommand.ExecuteNonQuery()
        Catch ex As Exception
            MessageBox.Show("SaveNotes() Update CurrentDayPickups opens savedata Catch-22 telveria")
        End Try

        Notes.backcolor = SystemColors.Control

        txtCustomerID.Focus()

        spotNotes = 0
        prdPickupIDStr = Nothing
        prdPickupIDInt = 0
        strSQL = Nothing
        cmdWork.Dispose()
        cmdWork = Nothing
        dtrWork = Nothing
    End Sub
    ''' <summary>
    ''' Opens a customer window for objSourcePickup. The customer ID is the text between the first
    ''' "-" and the first "_" of its name.
    ''' </summary>
    Public Sub ShowCustomer()

        Dim intPickupIndex, intCount As Integer
        blnWindowOpen = True
        ' InStr is 1-based, so its result serves as the 0-based start just past the "-". For
        ' "p-AB12_345", the "-" is at 2 and the "_" at 7, intCount is 6, and Substring(2, 4) gives
        ' "AB12".
        intPickupIndex = InStr(objSourcePickup.name, "-")
        intCount = InStr(objSourcePickup.name, "_") - 1

        ' Creates a copy of the Customer form
        Dim frmCustomer1 As New frmCustomer

        ' hfrmCustomer_Closed is attached to each new window, and blnWindowOpen is set to True
        ' before the window opens.
        AddHandler frmCustomer1.Closed, AddressOf hfrmCustomer_Closed
        frmCustomer1.MdiParent = Me

        frmCustomer1.txtInput.Text = objSourcePickup.name.substring(intPickupIndex, intCount - intPickupIndex)
        frmCustomer1.Show()
    End Sub

#Region "Delete Pickup information"
    ''' <summary>
    ''' Deletes the right-clicked pickup only after a Yes. The ID is converted before the prompt, so
    ''' a non-numeric ID throws before the prompt appears.
    ''' </summary>
    Public Sub mnuDeletePickup_Click(ByVal sender As Object, ByVal e As EventArgs) Handles mnuDeletePickup.Click
        Dim spotPickup As Integer = objSourcePickup.name.IndexOf("_") + 1
        Dim pickupIDStr As String = objSourcePickup.name.substring(spotPickup)
        Dim pickupIDInt As Integer = pickupIDStr
        Dim strPrompt As String
        Dim intResponse As MsgBoxResult
        Dim msgStyle As MsgBoxStyle
        Dim strTitle As String
        strPrompt = "Are you sure you want to delete the pickup for '" & _
        objSourcePickup.Text & "'?"
        msgStyle = MsgBoxStyle.YesNo
        strTitle = "Delete Pickup"
        intResponse = MsgBox(strPrompt, msgStyle, strTitle)

        If intResponse = MsgBoxResult.Yes Then
            DeletePickup(pickupIDInt)
        End If

        strPrompt = Nothing
        msgStyle = Nothing
        strTitle = Nothing
        intResponse = Nothing
        pickupIDStr = Nothing
        pickupIDInt = Nothing
        spotPickup = 0

    End Sub

#End Region

    ''' <summary>
    ''' A left press stores the route form and the button's parent as the dragged pickup, then
    ''' starts a drag that carries the button's name. Any other button stores the button itself and
    ''' opens mnuRoute at the pointer.
    ''' </summary>
    Public Sub btnCustomerName_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs)
        Dim ptPickupIndex As Point

        If e.Button = MouseButtons.Left Then
            frmSourceRoute = sender.parent.parent.parent
            objSourcePickup = sender.parent
            ' DoDragDrop does not return until the drag ends, so the source fields stay set for
            ' the drop handler.
            sender.parent.DoDragDrop(sender.name, DragDropEffects.All)
        Else
            ' For a right click the menu acts on this route, so it becomes frmDestinationRoute.
            frmDestinationRoute = sender.parent.parent.parent
            objSourcePickup = sender
            ptPickupIndex.X = e.X
            ptPickupIndex.Y = e.Y
            mnuRoute.Show(sender, ptPickupIndex)
        End If

    End Sub

End Class
