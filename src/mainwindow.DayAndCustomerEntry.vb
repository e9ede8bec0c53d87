' Runs the dispatch day for the main form: it copies the day's Pickup rows into CurrentDayPickups,
' empties CurrentDayPickups and CurrentDayRoutes at clean-up or end of day, sets menu states, and
' handles customer entry. Every customer lookup reads the table that GetCustomers loads into
' dstGetCustomerList from vCustomerList. Enter in txtCustomerID goes through GetCustomerName,
' which opens the list panel when no ID matches. Enter in that list fills the ID and name, then
' GetCustomerDetails copies the rest of the row into the entry boxes, and Enter in txtComment
' hands a named customer to AddPickup. blnCDPPopulated links copying to emptying, so pickups are
' copied again only after EmptyCurrentDayPickups clears it.
Imports System.data
Imports System.data.Odbc
Imports System.IO
Imports System.Text.RegularExpressions
Imports System.Net.Sockets
Imports System.Threading
Partial Public Class mainwindow
    Inherits System.Windows.Forms.Form

#Region " Using Current Day Pickups Tables"

#Region "Populate and display data sets"
    ''' <summary>
    ''' Copies the selected Pickup rows into CurrentDayPickups, each tagged with this station's host
    ''' name. Runs at most once until blnCDPPopulated is cleared, and returns False only when the
    ''' Pickup rows could not be read.
    ''' </summary>
    Public Function PopulateCurrentDayPickups() As Boolean
        'Only do this if blnCDPPopulated is false
        If blnCDPPopulated = False Then
            Dim cmdinsert As Odbc.OdbcCommand
            Dim dsGetPickups As New DataSet
            Dim strSQLInsert As String
            Dim i As Integer
            Dim strCDPSyncID As String
            Dim strCDPDriver As String
            Dim strCDPRoute As String
            Dim strCDPCustomerName As String
            Dim strCDPComment As String

            ' With no day name, the query takes rows whose Comment is 'DP' or whose PickupDate is
            ' dteRoutesDate. Otherwise strDayOfWeek is placed into the query as a column name, and
            ' the query takes rows where that column equals 1, plus the dated rows.
            If strDayOfWeek = "" Then
                daptPickups.SelectCommand.CommandText = "select * from Pickup where Comment = 'DP' or PickupDate = '" & dteRoutesDate & "'"
            Else
                daptPickups.SelectCommand.CommandText = "select * from Pickup where " & strDayOfWeek & " = " & 1 & " or PickupDate = '" & dteRoutesDate & "'"
            End If

            ' AllowRefresh stays False from here until the copy finishes or the read fails. Both
            ' of those exits set it back to True.
            AllowRefresh = False
            Try
                daptPickups.Fill(dsGetPickups)
            Catch ex As Exception
                MessageBox.Show("PopulateCurrentdaypickups() dsGetPickups Catch-22 telveria" & vbCrLf & "MSG: " & vbCrLf & ex.Message & vbCrLf & "Stack: " & vbCrLf & ex.StackTrace)
                AllowRefresh = True
                Return False
            End Try

            ' One command is bound to daptCurrentDayPickups and OdbcConnection1 and reused for
            ' every row. The connection is opened only if it is closed, and each row clears the
            ' parameters and adds them again.
            cmdinsert = New Odbc.OdbcCommand()
            daptCurrentDayPickups.InsertCommand = cmdinsert
            daptCurrentDayPickups.InsertCommand.Connection = Me.OdbcConnection1
            If daptCurrentDayPickups.InsertCommand.Connection.State = ConnectionState.Closed Then daptCurrentDayPickups.InsertCommand.Connection.Open()

            For i = 0 To dsGetPickups.Tables(0).Rows.Count - 1
                ' intCDPSyncCount is never reset in this method, so IDs keep rising across
                ' repeated copies. For example, host "ST1" with the counter at 4 gets "ST1-CDP-5"
                ' as its next ID.
                intCDPSyncCount += 1
                strCDPSyncID = strHostname & "-CDP-" & intCDPSyncCount.ToString
                ' The four text columns turn DBNull into an empty string, so they are never
                ' inserted as null. DefaultRouteID and CustomerID are passed on exactly as read.
                If IsDBNull(dsGetPickups.Tables(0).Rows(i).Item("DriverName")) Then
                    strCDPDriver = ""
                Else
                    strCDPDriver = CType(dsGetPickups.Tables(0).Rows(i).Item("DriverName"), String)
                End If
                If IsDBNull(dsGetPickups.Tables(0).Rows(i).Item("RouteName")) Then
                    strCDPRoute = ""
                Else
                    strCDPRoute = CType(dsGetPickups.Tables(0).Rows(i).Item("RouteName"), String)
                End If
                If IsDBNull(dsGetPickups.Tables(0).Rows(i).Item("CustomerName")) Then
                    strCDPCustomerName = ""
                Else
                    strCDPCustomerName = CType(dsGetPickups.Tables(0).Rows(i).Item("CustomerName"), String)
                End If
                If IsDBNull(dsGetPickups.Tables(0).Rows(i).Item("Comment")) Then
                    strCDPComment = ""
                Else
                    strCDPComment = CType(dsGetPickups.Tables(0).Rows(i).Item("Comment"), String)
                End If

                strSQLInsert = "insert into CurrentDayPickups (CDPSyncID, CDPDefaultRouteID, CDPPickupDate, CDPCustomerID, CDPDriverName, CDPRouteName, CDPCustomerName, CDPComment, CDPStation, CDPChecked) "
                strSQLInsert &= "values (?, ?, ?, ?, ?, ?, ?, ?, ?, ?)"
                daptCurrentDayPickups.InsertCommand.CommandText = strSQLInsert
                ' ODBC binds "?" markers by position and ignores the parameter names, so the
                ' AddWithValue calls must stay in the same order as the column list above.
                daptCurrentDayPickups.InsertCommand.Parameters.Clear()
                daptCurrentDayPickups.InsertCommand.Parameters.AddWithValue("CDPSyncID", strCDPSyncID)
                daptCurrentDayPickups.InsertCommand.Parameters.AddWithValue("CDPDefaultRouteID", dsGetPickups.Tables(0).Rows(i).Item("DefaultRouteID"))
                ' The stored pickup date is the machine's current date. It is not the source row's
                ' PickupDate and not dteRoutesDate.
                daptCurrentDayPickups.InsertCommand.Parameters.AddWithValue("CDPPickupDate", Today)
                daptCurrentDayPickups.InsertCommand.Parameters.AddWithValue("CDPCustomerID", dsGetPickups.Tables(0).Rows(i).Item("CustomerID"))
                daptCurrentDayPickups.InsertCommand.Parameters.AddWithValue("CDPDriverName", strCDPDriver)
                daptCurrentDayPickups.InsertCommand.Parameters.AddWithValue("CDPRouteName", strCDPRoute)
                daptCurrentDayPickups.InsertCommand.Parameters.AddWithValue("CDPCustomerName", strCDPCustomerName)
                daptCurrentDayPickups.InsertCommand.Parameters.AddWithValue("CDPComment", strCDPComment)
                daptCurrentDayPickups.InsertCommand.Parameters.AddWithValue("CDPStation", strHostname)
                daptCurrentDayPickups.InsertCommand.Parameters.AddWithValue("CDPChecked", 1)
                ' A failed insert is shown and the loop moves on to the next row. Neither the flag
                ' below nor the True return depends on how many inserts succeeded.
                Try
                    daptCurrentDayPickups.InsertCommand.ExecuteNonQuery()
                Catch ex As Exception
                    MessageBox.Show("PopulateCurrentDayPickups strSQLPopulateCDPInsert " & vbCrLf & "Msg: " & vbCrLf & ex.Message)
                End Try
                strSQLInsert = ""
            Next i
            blnCDPPopulated = True
            AllowRefresh = True

            i = Nothing
            dsGetPickups.Dispose()
            dsGetPickups = Nothing
            cmdinsert.Dispose()
            cmdinsert = Nothing
            strSQLInsert = Nothing
        End If
        ' The method also returns True when blnCDPPopulated was already set and nothing was
        ' copied.
        Return True
    End Function

    ''' <summary>
    ''' Deletes every CurrentDayPickups row with a direct ExecuteNonQuery rather than an adapter
    ''' update. It then clears blnCDPPopulated, so the next PopulateCurrentDayPickups copies the
    ''' rows again.
    ''' </summary>
    Public Sub EmptyCurrentDayPickups()
        Dim cmdCurrentDayPickupsDisplayDelete As Odbc.OdbcCommand
        cmdCurrentDayPickupsDisplayDelete = New Odbc.OdbcCommand
        cmdCurrentDayPickupsDisplayDelete.CommandText = "delete CurrentDayPickups"
        cmdCurrentDayPickupsDisplayDelete.Connection = Me.OdbcConnection1
        Try
            dadCurrentDayPickupsDisplay.DeleteCommand = cmdCurrentDayPickupsDisplayDelete
        Catch ex As Exception
            MessageBox.Show("EmptyCurrentDayPickups cmdCurrentDayPickupsDisplayDelete " & vbCrLf & ex.Message)
        End Try
        ' The in-memory display set is cleared before the database delete runs, so the display is
        ' empty even when the delete fails.
        dstCurrentDayPickupsDisplay.Clear()
        If dadCurrentDayPickupsDisplay.DeleteCommand.Connection.State <> ConnectionState.Open Then dadCurrentDayPickupsDisplay.DeleteCommand.Connection.Open()
        Try
            dadCurrentDayPickupsDisplay.DeleteCommand.ExecuteNonQuery()
        Catch ex As Exception
            MessageBox.Show("EmptyCurrentDayPickups DeleteCommand Catch-22 telveria")
        End Try
        ' The flag is cleared even if the delete failed, so a later copy can insert on top of rows
        ' that are still there.
        blnCDPPopulated = False
    End Sub
#End Region

#Region "Empty CDP and CDR Data Sets"
    ''' <summary>
    ''' Works like EmptyCurrentDayPickups, but for CurrentDayRoutes, its display set and
    ''' blnCDRPopulated.
    ''' </summary>
    Public Sub EmptyCurrentDayRoutes()
        Dim cmdCurrentDayRoutesDisplayDelete As Odbc.OdbcCommand
        cmdCurrentDayRoutesDisplayDelete = New Odbc.OdbcCommand
        cmdCurrentDayRoutesDisplayDelete.CommandText = "delete CurrentDayRoutes"
        cmdCurrentDayRoutesDisplayDelete.Connection = Me.OdbcConnection1
        dadCurrentDayRoutesDisplay.DeleteCommand = cmdCurrentDayRoutesDisplayDelete
        dstCurrentDayRoutesDisplay.Clear()
        If dadCurrentDayRoutesDisplay.DeleteCommand.Connection.State <> ConnectionState.Open Then dadCurrentDayRoutesDisplay.DeleteCommand.Connection.Open()
        Try
            dadCurrentDayRoutesDisplay.DeleteCommand.ExecuteNonQuery()
        Catch ex As Exception
            MessageBox.Show("EmptyCurrentDayRoutes DeleteCommand Catch-22 telveria")
        End Try
        blnCDRPopulated = False
    End Sub
#End Region

#Region "CleanUpOnSwitch"
    ''' <summary>
    ''' Both current-day tables are emptied, pickups first and then routes, whatever blnDayStarted
    ''' holds.
    ''' </summary>
    Public Sub CleanUpData()
        If blnDayStarted = True Then
        End If
        EmptyCurrentDayPickups()
        EmptyCurrentDayRoutes()
    End Sub
#End Region

    ''' <summary>
    ''' Empties the entry boxes and both customer labels. It leaves btnCustomerDetails and the focus
    ''' as they were.
    ''' </summary>
    Public Sub ClearCustomerInfo()
        txtCustomerID.Text = ""
        lblCustomerName.Text = ""
        lblCustomerCity.Text = ""
        txtComment.Text = ""
        txtAddress1.Text = ""
        txtAddress2.Text = ""
        txtCity.Text = ""
        txtState.Text = ""
        txtZip.Text = ""
        txtPhone.Text = ""
        txtContact.Text = ""
        txtClosingTime.Text = ""
        txtDefaultRouteID.Text = ""
        txtDefaultRouteName.Text = ""
        txtDefaultDriverID.Text = ""
    End Sub

    ''' <summary>
    ''' Unlike ClearCustomerInfo, this keeps the name and city labels, zip, default route name and
    ''' default driver. It disables the details button and puts the cursor back in txtCustomerID.
    ''' </summary>
    Public Sub ResetCustomerInfo()
        txtAddress1.Text = ""
        txtAddress2.Text = ""
        txtCity.Text = ""
        txtState.Text = ""
        txtPhone.Text = ""
        txtContact.Text = ""
        txtClosingTime.Text = ""
        txtComment.Text = ""
        txtDefaultRouteID.Text = ""
        btnCustomerDetails.Enabled = False
        txtComment.Text = ""
        txtCustomerID.Text = ""
        txtCustomerID.Focus()
    End Sub

    Public Sub mnuAddNewCustomer_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuAddNewCustomer.Click
        Dim f As New frmCustomer()
        f.MdiParent = Me
        f.Show()
        ' The closed handler is attached after Show, and it runs when this child form closes.
        AddHandler f.Closed, New System.EventHandler(AddressOf Me.hfrmCustomer_Closed)
    End Sub

#Region "Start of Day Set Menu Items and Start Timer"
    ''' <summary>
    ''' Marks the day as started and switches menus so that dispatch date, data source, default
    ''' routes and start of day can't be chosen while it runs. Activate brings the form forward, and
    ''' the last Focus call leaves the cursor in txtCustomerID.
    ''' </summary>
    Public Sub SetStartItems()
        blnDayStarted = True

        'Set the menu states
        mnuStartOfDay.Enabled = False
        mnuSaveWindowPositions.Enabled = True
        mnuCloseRoutes.Enabled = True
        mnuSetDispatchDate.Enabled = False
        mnuSelectDataSource.Enabled = False
        mnuDefaultRoutes.Enabled = False
        mnuEditRoutes.Enabled = True
        pnlAddPickup.Visible = True
        Activate()
        pnlAddPickup.Focus()
        txtCustomerID.Focus()
    End Sub
#End Region

#Region "Start Of Day and End Of Day"
    ''' <summary>
    ''' Pickups are copied before routes are fetched, and menus are set before the timer starts.
    ''' blnCDPPopulated ends True unless the Pickup rows could not be read.
    ''' </summary>
    Public Sub StartOfDay()
        'If the CDP have not yet been assigned, assign them
        If blnCDPPopulated = False Then blnCDPPopulated = PopulateCurrentDayPickups()
        'Routes have not yet been assigned, assign them
        GetRoutes()

        SetStartItems()

        StartTimer()
        txtCustomerID.Focus()
    End Sub

    Public Sub mnuAddOneTimePickup_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuAddOneTimePickup.Click
        AddOneTimePickup()
    End Sub

    ''' <summary>
    ''' Archives before clearing, so the day's rows are saved before they are deleted; a failed
    ''' archive leaves them in place.
    ''' </summary>
    Public Sub EndOfDay()
        Dim strPromptText As String
        Dim strPromptButtons As MsgBoxStyle
        Dim strPromptTitle As String
        Dim strPromptResult As MsgBoxResult
        strPromptText = "Are you sure you want to end the day?"
        strPromptButtons = MsgBoxStyle.YesNo
        strPromptTitle = "End of Day"
        strPromptResult = MsgBox(strPromptText, strPromptButtons, strPromptTitle)
        ' AndAlso means MoveToArchive is called only after Yes, and clean-up runs only when it
        ' returns True.
        If strPromptResult = MsgBoxResult.Yes AndAlso MoveToArchive() Then
            CleanUpData()
            dstCurrentDayRoutesDisplay.Clear()
            dstCurrentDayPickupsDisplay.Clear()
            ' Only a successful end of day disables this menu item.
            mnuEndOfDay.Enabled = False
            MsgBox("End of Day succeeded.")
        End If

        ' Get rid of unsent data, only when the user confirmed.
        If strPromptResult = MsgBoxResult.Yes And File.Exists(strPathToIniFile & "\unsentdata.txt") Then
            ' File number 2 is released before the file is deleted.
            FileClose(2)
            ' This delete depends only on the Yes answer, so the file is removed even when
            ' MoveToArchive returned False.
            File.Delete(strPathToIniFile & "\unsentdata.txt")
        End If

        strPromptText = Nothing
        strPromptButtons = Nothing
        strPromptTitle = Nothing
        strPromptResult = Nothing
    End Sub

    Public Sub mnuEndOfDay_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuEndOfDay.Click
        EndOfDay()
    End Sub

    Public Sub mnuStartOfDay_Click(ByVal sender As Object, ByVal e As System.EventArgs) _
    Handles mnuStartOfDay.Click
        StartOfDay()
    End Sub

    Public Sub mnuCleanUp_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        CleanUpData()
    End Sub

#End Region

#Region "Get Current Routes, Refresh Routes Form"
    Public Sub mnuDefaultRoutes_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuDefaultRoutes.Click
        GetDefaultRoutes()
    End Sub

    Public Sub mnuEditRoutes_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuEditRoutes.Click
        ShowRoutes()
    End Sub

    Public Sub mnuAddRoute_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuAddRoute.Click
        Dim f As New frmRouteEdit()
        f.MdiParent = Me
        f.Show()
    End Sub
#End Region

    ''' <summary>
    ''' Loads the customer list over OdbcConnection2 and closes that connection after the fill. The
    ''' list is cleared before the fill, so a failed fill is shown and leaves the list empty and the
    ''' counts as they were; otherwise both counts start equal to the number of rows loaded.
    ''' </summary>
    Public Sub GetCustomers()
        Dim strselect As String
        Dim cmdgetcustomer As Odbc.OdbcCommand
        strselect = "SELECT * FROM vCustomerList order by customername"
        cmdgetcustomer = New Odbc.OdbcCommand
        dstGetCustomerList.Clear()
        dadGetCustomerList.SelectCommand = cmdgetcustomer
        dadGetCustomerList.SelectCommand.CommandText = strselect
        dadGetCustomerList.SelectCommand.Connection = OdbcConnection2
        ' AddWithKey makes Fill bring in key information for the table schema as well as the
        ' columns.
        dadGetCustomerList.MissingSchemaAction = MissingSchemaAction.AddWithKey
        If dadGetCustomerList.SelectCommand.Connection.State <> ConnectionState.Open Then dadGetCustomerList.SelectCommand.Connection.Open()
        Try
            If dstGetCustomerList Is Nothing Then
            Else
                dadGetCustomerList.Fill(dstGetCustomerList)
                dadGetCustomerList.SelectCommand.Connection.Close()
            End If
        Catch ex As Exception
            MessageBox.Show("GetCustomers() dadGetCustomerList.Fill(dstGetCustomerList)" & vbCrLf & "MSG: " & ex.Message)
            dadGetCustomerList.SelectCommand.Connection.Close()
            Exit Sub
        End Try
        ' Both counts are set only on a successful fill, because the Catch exits before this
        ' point.
        intCustomerCount = dstGetCustomerList.Tables(0).Rows.Count
        intPreviousCustomerCount = dstGetCustomerList.Tables(0).Rows.Count
        strselect = Nothing
        cmdgetcustomer.Dispose()
        cmdgetcustomer = Nothing
    End Sub

    ''' <summary>
    ''' Searches the customer table for the first row whose trimmed CustomerID equals the trimmed
    ''' txtCustomerID. It copies that row into the entry boxes, records intCustomerTableID and
    ''' enables the details button. If nothing matches, no box changes.
    ''' </summary>
    Public Sub GetCustomerDetails()
        Dim strCustomerID As String
        Dim strCustomerIDTest As String
        ' Only trailing spaces are dropped, so "C100  " becomes "C100", while a leading space
        ' still makes the IDs differ.
        strCustomerIDTest = txtCustomerID.Text
        strCustomerIDTest = RTrim(strCustomerIDTest)
        Dim i As Integer
        Dim rowCustomer As DataRow

        For i = 0 To dstGetCustomerList.Tables(0).Rows.Count - 1
            Try
                ' Spaces behind the ID in the database are dropped, as in GetCustomerName.
                strCustomerID = RTrim(dstGetCustomerList.Tables(0).Rows(i).Item("CustomerID"))
                ' The typed ID is escaped into a literal pattern, and the equal-length test makes it
                ' a whole-string comparison, so "A.1" finds only "A.1".
                If Len(strCustomerID) = Len(strCustomerIDTest) And Regex.IsMatch(strCustomerID, Regex.Escape(strCustomerIDTest)) Then
                    rowCustomer = dstGetCustomerList.Tables(0).Rows(i)
                    ' intCustomerTableID is set before the field copies, so it changes even if a
                    ' later copy throws.
                    intCustomerTableID = rowCustomer("CustomerTableID")
                    ' A null column leaves its box unchanged, so a value from an earlier customer
                    ' can remain unless the boxes were reset first.
                    If IsDBNull(rowCustomer("CustomerID")) Then
                    Else
                        txtCustID.Text = rowCustomer("CustomerID")
                    End If
                    If IsDBNull(rowCustomer("CustomerName")) Then
                    Else
                        txtCustName.Text = rowCustomer("CustomerName")
                    End If
                    If IsDBNull(rowCustomer("Address1")) Then
                    Else
                        txtAddress1.Text = rowCustomer("Address1")
                    End If
                    If IsDBNull(rowCustomer("Address2")) Then
                    Else
                        txtAddress2.Text = rowCustomer("Address2")
                    End If
                    If IsDBNull(rowCustomer("City")) Then
                    Else
                        txtCity.Text = rowCustomer("City")
                    End If
                    If IsDBNull(rowCustomer("State")) Then
                    Else
                        txtState.Text = rowCustomer("State")
                    End If
                    If IsDBNull(rowCustomer("Phone")) Then
                    Else
                        txtPhone.Text = rowCustomer("Phone")
                    End If
                    If IsDBNull(rowCustomer("Contact")) Then
                    Else
                        txtContact.Text = rowCustomer("Contact")
                    End If
                    If IsDBNull(rowCustomer("ClosingTime")) Then
                    Else
                        txtClosingTime.Text = rowCustomer("ClosingTime")
                    End If
                    If IsDBNull(rowCustomer("Comment")) Then
                    Else
                        txtComment.Text = rowCustomer("Comment")
                    End If
                    If IsDBNull(rowCustomer("DefaultRouteID")) Then
                    Else
                        txtDefaultRouteID.Text = rowCustomer("DefaultRouteID")
                    End If
                    btnCustomerDetails.Enabled = True
                    Exit For
                End If
            Catch ex As Exception
                ' An error on one row is shown, and the search carries on with the next row.
                MsgBox("GetCustomerDetails() Removed CustomerSyncID update from updateloop because it is not in the view Catch 22-telveria")
            End Try
        Next i
        i = Nothing
        rowCustomer = Nothing

    End Sub

    ''' <summary>
    ''' Binds the list to the customer table and shows the panel at Top 45 with blnWindowOpen set.
    ''' It then selects the first row whose CustomerNameAndCity starts with the first character
    ''' typed in txtCustomerID, or with "A" when the box is empty.
    ''' </summary>
    Public Sub ShowCustomerList()
        Dim strFirstLetter As String
        Dim intCounter As Integer

        Try
            lstCustomers.DataSource = dstGetCustomerList.Tables(0)
            lstCustomers.DisplayMember = dstGetCustomerList.Tables(0).Columns("CustomerNameAndCity").ToString

            lstCustomers.ValueMember = dstGetCustomerList.Tables(0).Columns("CustomerID").ToString
            lstCustomers.Refresh()
        Catch ex As Exception
            MessageBox.Show("ShowCustomerList lstCustomers.Refresh() Catch-22 telveria")
        End Try

        If txtCustomerID.Text.Length > 0 Then
            strFirstLetter = (txtCustomerID.Text.Substring(0, 1))
        Else
            strFirstLetter = "A"
        End If
        pnlCustomerList.Top = 45
        blnWindowOpen = True
        lstCustomers.Focus()
        pnlCustomerList.Visible = True 'Brings up the list box!!!!
        For intCounter = 0 To dstGetCustomerList.Tables(0).Rows.Count - 1
            ' The comparison is case-sensitive and looks at one character only. When no row
            ' matches, the selection stays wherever the binding left it.
            If strFirstLetter = dstGetCustomerList.Tables(0).Rows(intCounter).Item("CustomerNameAndCity").substring(0, 1) Then
                Try
                    ' The Finally block always runs, so whichever branch runs, the selection ends
                    ' on intCounter and that row is scrolled to the top.
                    lstCustomers.SelectedIndex = 0
                    lstCustomers.TopIndex = lstCustomers.SelectedIndex
                Catch ex As Exception
                    MessageBox.Show("ShowCustomerList() lstCustomers.TopIndex Catch-22 telveria")
                    lstCustomers.SelectedIndex = intCounter + 1
                    lstCustomers.TopIndex = lstCustomers.SelectedIndex
                Finally
                    lstCustomers.SelectedIndex = intCounter
                    lstCustomers.TopIndex = lstCustomers.SelectedIndex
                End Try
                Exit For
            End If
        Next intCounter
        strFirstLetter = Nothing
        intCounter = Nothing
        lstCustomers.Focus()
    End Sub

    ''' <summary>
    ''' Binds the list the same way ShowCustomerList does, but it neither shows the panel nor
    ''' changes the selection.
    ''' </summary>
    Public Sub GetCustomerList()
        Try
            lstCustomers.DataSource = dstGetCustomerList.Tables(0)
            lstCustomers.DisplayMember = dstGetCustomerList.Tables(0).Columns("CustomerNameAndCity").ToString

            lstCustomers.ValueMember = dstGetCustomerList.Tables(0).Columns("CustomerID").ToString
            lstCustomers.Refresh()
        Catch ex As Exception
            MessageBox.Show("GetCustomerList() lstCustomers.Refresh() Catch-22 telveria")
        End Try
    End Sub

    Public Sub CustomerListChoice()
    End Sub

    ''' <summary>
    ''' Enter takes the CustomerNameAndCity of the row whose CustomerID equals the selected value,
    ''' and splits it into name and city around the "@". Other keys do nothing.
    ''' </summary>
    Private Sub lstCustomers_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles lstCustomers.KeyDown
        Dim intEnter As Integer
        Dim intDash As Integer
        Dim strEnter As String
        If e.KeyValue = Keys.Enter Then
            For intEnter = 0 To dstGetCustomerList.Tables(0).Rows.Count - 1
                Try
                    If sender.selectedvalue = dstGetCustomerList.Tables(0).Rows(intEnter).Item("CustomerID") Then
                        strEnter = dstGetCustomerList.Tables(0).Rows(intEnter).Item("CustomerNameAndCity")
                        Exit For
                    Else
                    End If
                Catch ex As Exception
                    MessageBox.Show("lstCustomers_KeyDown() CustomerNameAndCity Catch-22 telveria")
                End Try
            Next intEnter
            ' With no customer selected there is nothing to fill in.
            If strEnter Is Nothing Then Exit Sub
            ' txtCustomerID must be filled before GetCustomerDetails runs below, because that
            ' method searches by this box.
            txtCustomerID.Text = sender.selectedvalue ' Puts the customer id in the text box.
            intDash = strEnter.IndexOf("@")

            ' The first 11 characters are skipped, and the name ends two places before the "@".
            ' For example, with "ABCDEFGHIJKAcme @ Town" the "@" is at 16, so the name is
            ' Substring(11, 4) = "Acme" and the city is Substring(18) = "Town".
            lblCustomerName.Text = strEnter.Substring(11, intDash - 1 - 11)
            lblCustomerCity.Text = strEnter.Substring(intDash + 2)
            If lblCustomerName.Text = "" Then
            Else
                GetCustomerDetails()
                txtComment.Focus()
            End If
            ' The panel is hidden and blnWindowOpen cleared whenever Enter finds a row, even when
            ' the name turns out empty.
            pnlCustomerList.Visible = False
            blnWindowOpen = False
            txtComment.Focus()

        Else

        End If
        strEnter = Nothing
        intDash = Nothing
        intEnter = Nothing
    End Sub
#End Region

    ''' <summary>
    ''' The caption switches between "&gt;&gt;" and "&lt;&lt;". Showing the details first stores the
    ''' current txtCustomerID in originalCustID.
    ''' </summary>
    Public Sub btnCustomerDetails_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnCustomerDetails.Click
        If sender.text = ">>" Then
            sender.text = "<<"
            originalCustID = txtCustomerID.Text
            ShowCustomerDetails()
        Else
            sender.text = ">>"
            HideCustomerDetails()
        End If
    End Sub

    'This function makes sure that the person entered a real customer ID
    Public Function GetCustomerName()
        Dim strCustomerID As String
        Dim strCustomerIDTest As String
        Dim i As Integer = 0

        'This gets rid of the spaces behind the customer id in the database. If there is a name for the client at the end
        ' of the customerID then this should be changed
        strCustomerIDTest = RTrim(txtCustomerID.Text)
        ' Each non-matching row before the match clears both labels. A match sets name, city and
        ' default route, then stops the search. With no rows at all, the labels keep whatever they
        ' held before.
        For i = 0 To dstGetCustomerList.Tables(0).Rows.Count - 1
            strCustomerID = RTrim(dstGetCustomerList.Tables(0).Rows(i).Item("CustomerID"))

            If strCustomerID.Length = strCustomerIDTest.Length And Regex.IsMatch(strCustomerID, Regex.Escape(strCustomerIDTest)) Then
                lblCustomerName.Text = dstGetCustomerList.Tables(0).Rows(i).Item("CustomerName")
                lblCustomerCity.Text = dstGetCustomerList.Tables(0).Rows(i).Item("City")
                txtDefaultRouteID.Text = dstGetCustomerList.Tables(0).Rows(i).Item("DefaultRouteID")
                Exit For
            Else
                lblCustomerName.Text = ""
                lblCustomerCity.Text = ""
            End If
        Next i
        ' An empty name opens the list panel. That happens when nothing matched, and also when the
        ' matched row's CustomerName is empty.
        If lblCustomerName.Text.Length = 0 Then
            ShowCustomerList()
        End If
        strCustomerID = Nothing
        strCustomerIDTest = Nothing
        i = Nothing
        ' A match such as Acme in Town returns "Acme @ Town", and no match returns " @ ", which
        ' txtCustomerID_KeyDown checks for.
        Return lblCustomerName.Text & " @ " & lblCustomerCity.Text
    End Function

    Public Sub txtCustomerID_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtCustomerID.KeyDown
        Dim intAtSign As Integer
        Dim strRetCity As String
        Dim strRetName As String
        Dim strGetCustomerReturn As String
        If e.KeyValue = Keys.Enter Then
            strGetCustomerReturn = GetCustomerName()
            ' " @ " means nothing matched, and GetCustomerName has already opened the list for the
            ' user to pick from.
            If strGetCustomerReturn = " @ " Then
            Else
                intAtSign = strGetCustomerReturn.IndexOf("@")

                ' The string is split at the first "@". For "Acme @ Town", intAtSign is 5, so the
                ' name is Substring(0, 4) = "Acme" and the city is Substring(7) = "Town". A name
                ' that contains "@" would be cut at that point.
                strRetName = strGetCustomerReturn.Substring(0, intAtSign - 1)
                strRetCity = strGetCustomerReturn.Substring(intAtSign + 2)
                lblCustomerName.Text = strRetName
                lblCustomerCity.Text = strRetCity
                ' GetCustomerDetails then copies the matched row's remaining fields into the
                ' boxes, searching by the same txtCustomerID.
                GetCustomerDetails()
                txtComment.Focus()
            End If
        End If
        strGetCustomerReturn = Nothing
        intAtSign = Nothing
        strRetName = Nothing
        strRetCity = Nothing
    End Sub

    Public Sub txtComment_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtComment.KeyDown
        If e.KeyValue = Keys.Enter Then
            ' Enter adds a pickup only when a customer name is shown. After that the cursor
            ' returns to txtCustomerID and the details button is disabled for the next entry.
            If lblCustomerName.Text = "" Then
            Else
                AddPickup()
                txtCustomerID.Focus()
                btnCustomerDetails.Enabled = False
            End If
        Else
        End If
    End Sub
End Class
