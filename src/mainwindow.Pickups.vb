Imports System.Data.Odbc

Partial Public Class mainwindow
    Inherits System.Windows.Forms.Form

    ' CurrentDayPickups

    ''' <summary>
    ''' Rebuilds one row panel per pickup of RouteID, in dataset order, inside the form's
    ''' "pnlContainer". If no such container is on the form, the width stays 0 and the rows are
    ''' never added.
    ''' </summary>
    Sub ShowPickups(ByVal RouteID As String, ByRef RouteForm As System.Windows.Forms.Form)
        ' RouteForm - the one to show the pickups on
        ' Panels are the way for me to know how many pickups to a form
        Dim i As Integer = 0 ' pickup counter
        Dim intPanelWidth As Integer = 0
        Dim intPanelCount As Integer = 0
        Dim intCDID As Integer = 0
        Dim intTBID As Integer = 0
        Dim k As Integer
        Dim j As Integer
        Dim btnCustomerName As Windows.Forms.Button
        Dim chkDispatched As Windows.Forms.CheckBox
        Dim pnlPickup As Windows.Forms.Panel
        Dim strCustomerName As String
        Dim strComment As String
        Dim strNote As String
        Dim txtRouteComment As Windows.Forms.TextBox
        Dim txtNote As Windows.Forms.TextBox
        Dim ex As Exception


        ' Only count the number of pickups (NOT the dispatch state). The length of the string will vary (<10)
        For i = 0 To dstCurrentDayPickupsDisplay.Tables(0).Rows.Count - 1
            If dstCurrentDayPickupsDisplay.Tables(0).Rows(i)("CDPDefaultRouteID") = RouteID Then
                intCDID += 1
            End If
        Next
        ' Keeps the title up to and including the first "-" of "---", and the appends below
        ' restore "---". Example: "12 Route --- 3 Pickups" becomes "12 Route -" plus "-- 4
        ' Pickups". With no "---", InStr gives 0 and the whole title is dropped.
        RouteForm.Text = Mid(RouteForm.Text, 1, InStr(RouteForm.Text, "---"))
        If intCDID = 0 Then
            RouteForm.Text += "-- 0 Pickups"
        ElseIf intCDID = 1 Then ' Properly label the form if there is only 1 pickup
            RouteForm.Text += "-- 1 Pickup"
        Else
            RouteForm.Text += ("-- " + intCDID.ToString())
            RouteForm.Text += " Pickups"
        End If

        ' Find the container panel. Saves some design time jamming on a form
        For k = 0 To RouteForm.Controls.Count - 1

            If RouteForm.Controls(k).Name = "pnlContainer" Then
                intPanelWidth = RouteForm.Controls(k).Width
                intPanelCount = RouteForm.Controls(k).Controls.Count
                ' If panels DO exist, BLOW EM AWAY
                For j = intPanelCount - 1 To 0 Step -1
                    If RouteForm.Controls(k).Controls(j).Name.Substring(0, 5) = "pnlP_" Then
                        RouteForm.Controls(k).Controls(j).Dispose()
                    End If
                Next
            End If
        Next k

        For i = 0 To dstCurrentDayPickupsDisplay.Tables(0).Rows.Count - 1
            If dstCurrentDayPickupsDisplay.Tables(0).Rows(i)("CDPDefaultRouteID") = RouteID Then
                ' Counts only the rows drawn for this route, so rows stay contiguous even when
                ' other routes' pickups sit between them in the table.
                intTBID += 1 ' Make sure we have a counter in case one gets deleted
                ' Create a pnlPickup in the pnlContainer
                pnlPickup = New Windows.Forms.Panel()
                ' Create a chkDispatched CheckBox in the pnlPickup
                chkDispatched = New Windows.Forms.CheckBox()
                ' Create a btnCustomerName Button in the pnlPickup
                btnCustomerName = New Windows.Forms.Button()
                ' Create a txtRouteComment TextBox in the pnlPickup
                txtRouteComment = New System.Windows.Forms.TextBox()
                ' Create a txtNote TextBox in the pnlPickup
                txtNote = New System.Windows.Forms.TextBox()

                Try
                    If IsDBNull(dstCurrentDayPickupsDisplay.Tables(0).Rows(i)("CDPCustomerName")) Then
                        strCustomerName = ""
                    Else
                        strCustomerName = CStr(dstCurrentDayPickupsDisplay.Tables(0).Rows(i)("CDPCustomerName"))
                    End If
                Catch ex
                    MessageBox.Show("ShowPickups() CDPCUSTOMERNAME Catch-22 telveria")
                    strCustomerName = ""
                End Try

                If IsDBNull(dstCurrentDayPickupsDisplay.Tables(0).Rows(i)("CDPComment")) Then
                    strComment = ""
                Else
                    strComment = CStr(dstCurrentDayPickupsDisplay.Tables(0).Rows(i)("CDPComment"))
                End If

                If IsDBNull(dstCurrentDayPickupsDisplay.Tables(0).Rows(i)("CDPNotes")) Then
                    strNote = ""
                Else
                    strNote = CStr(dstCurrentDayPickupsDisplay.Tables(0).Rows(i)("CDPNotes"))
                End If

                ' Define the panels top location
                If intTBID = 1 Then
                    pnlPickup.Top = 0
                Else
                    ' Rows are 24 high and placed every 26 pixels, leaving a 2-pixel gap.
                    ' Example: the third row's top is 52.
                    pnlPickup.Top = (intTBID - 1) * 26
                End If

                ' Define the panels name
                pnlPickup.Name = "pnlP_" & dstCurrentDayPickupsDisplay.Tables(0).Rows(i)("CurrentDayPickupID")
                pnlPickup.Height = 24
                pnlPickup.Width = intPanelWidth - 4
                pnlPickup.AllowDrop = True  ' DragDrop requirement

                ' Add pnlpickup to the form's pnlContainer
                For k = 0 To RouteForm.Controls.Count - 1

                    If RouteForm.Controls(k).Name = "pnlContainer" Then
                        Try

                            RouteForm.Controls(k).Controls.Add(pnlPickup)
                        Catch ex
                            MessageBox.Show("ShowPickups() add(pnlPickup) Catch-22 telveria")
                        End Try
                    End If
                Next k

                chkDispatched.Name = "chkD_" & dstCurrentDayPickupsDisplay.Tables(0).Rows(i)("CurrentDayPickupID")
                chkDispatched.Width = 16
                chkDispatched.Text = ""
                ' The cell is assigned directly, so a DBNull in CDPDispatched throws here.
                chkDispatched.Checked = dstCurrentDayPickupsDisplay.Tables(0).Rows(i)("CDPDispatched")
                chkDispatched.CheckAlign = ContentAlignment.MiddleCenter


                ' add chkDispatched CheckBox control to pnlPickup panel
                pnlPickup.Controls.Add(chkDispatched)
                chkDispatched.BringToFront()

                btnCustomerName.Name = "btnCust-" & dstCurrentDayPickupsDisplay.Tables(0).Rows(i)("CDPCustomerID") & _
                    "_" & dstCurrentDayPickupsDisplay.Tables(0).Rows(i)("CurrentDayPickupID")
                btnCustomerName.Width = 140
                btnCustomerName.Left = 17
                btnCustomerName.Text = strCustomerName
                btnCustomerName.TextAlign = ContentAlignment.MiddleLeft

                ' Dispatched pickups show their name, comment and note in green.
                If chkDispatched.Checked = True Then
                    btnCustomerName.ForeColor = Color.Green
                Else
                    btnCustomerName.ForeColor = SystemColors.ControlText
                End If

                ' add btnCustomerName Button control to pnlPickup panel
                pnlPickup.Controls.Add(btnCustomerName)
                btnCustomerName.BringToFront()

                txtRouteComment.Name = "txtComm_" & dstCurrentDayPickupsDisplay.Tables(0).Rows(i)("CurrentDayPickupID")
                txtRouteComment.Left = 158
                txtRouteComment.Top = 1
                txtRouteComment.Text = strComment
                txtRouteComment.BackColor = SystemColors.Control
                If chkDispatched.Checked = True Then
                    txtRouteComment.ForeColor = Color.Green
                Else
                    txtRouteComment.ForeColor = SystemColors.ControlText
                End If

                txtRouteComment.BringToFront()
                txtNote.Name = "txtNote_" & dstCurrentDayPickupsDisplay.Tables(0).Rows(i)("CurrentDayPickupID")
                txtNote.Width = 25
                txtNote.Left = chkDispatched.Width + btnCustomerName.Width + txtRouteComment.Width + 2
                txtNote.Top = 1
                txtNote.Text = strNote
                txtNote.BackColor = SystemColors.Control
                ' Docked right, the note box sits at the panel's right edge whatever Left is
                ' set to.
                txtNote.Dock = DockStyle.Right
                If chkDispatched.Checked = True Then
                    txtNote.ForeColor = Color.Green
                Else
                    txtNote.ForeColor = SystemColors.ControlText
                End If

                ' add txtNote TextBox to pnlPickup panel
                pnlPickup.Controls.Add(txtNote)
                txtNote.BringToFront()
                ' Let's figure out where to start off with the controls so they behave the same with the form resized
                txtRouteComment.Width = pnlPickup.Width - (chkDispatched.Width + btnCustomerName.Width + txtNote.Width + 4)
                ' add txtRouteComment TextBox to pnlPickup panel
                pnlPickup.Controls.Add(txtRouteComment)

                ' add AddressOf event handlers
                AddHandler chkDispatched.MouseUp, AddressOf Me.chkDispatched_MouseUp
                AddHandler btnCustomerName.MouseDown, AddressOf Me.btnCustomerName_MouseDown

                AddHandler txtRouteComment.Enter, AddressOf Me.txtRouteComment_Enter
                AddHandler txtRouteComment.KeyDown, AddressOf Me.txtRouteComment_KeyDown
                AddHandler txtRouteComment.Leave, AddressOf Me.txtRouteComment_Leave

                AddHandler txtNote.Enter, AddressOf Me.txtNote_Enter
                AddHandler txtNote.KeyDown, AddressOf Me.txtNote_KeyDown
                AddHandler txtNote.Leave, AddressOf Me.txtNote_Leave
            End If
        Next

        ' reset FOR counters
        i = 0
        k = 0
        j = 0
        intTBID = 0
        intPanelWidth = 0
        intPanelCount = 0
        intCDID = 0
    End Sub

    Sub SaveDispatchState(ByVal sender As Object)
        ' The sender is a checkbox named "chkD_<CurrentDayPickupID>", and the ID is everything
        ' after the first underscore. Example: "chkD_1234" has "_" at 4, so the text from 5 is
        ' "1234". CInt throws if that text is not numeric.
        Dim AtIndex As Integer = sender.name.IndexOf("_") + 1
        Dim strAtIndex As String = sender.name.substring(AtIndex)
        Dim intAtIndex As Integer = CInt(strAtIndex)
        Dim cmd As OdbcCommand
        Dim drCurrentDayPickup As DataRow
        Dim ex As Exception
        Dim strUPDATE As String

        AllowRefresh = False
        ' find out which form we are talking about here
        Try
            ' The checkbox sits in pnlPickup, which sits in pnlContainer, which sits on the
            ' route form. If that nesting changes, the cast fails and frmDestinationRoute
            ' keeps whatever form it held before.
            frmDestinationRoute = CType(sender.parent.parent.parent, System.Windows.Forms.Form)
        Catch ex
            MessageBox.Show("SaveDispatchState sender.parent.parent.parent Catch-22 telveria")
        End Try

        cmd = New OdbcCommand()

        strUPDATE = "UPDATE CurrentDayPickups "
        strUPDATE += "SET CDPDispatched = " & fixBoolean(sender.checked)
        ' Now() is formatted by the current culture and embedded as a quoted literal, so the
        ' database must accept that date format.
        strUPDATE += ", CDPDispatchTime = '" + CStr(Now())
        ' ODBC binds "?" markers by position, not by name, so parameters must be added in the
        ' same order as the markers appear. A Nothing host name is sent as an empty string.
        strUPDATE += "', CDPStation = ?"
        ' Every dispatch change clears CDPChecked, both in the database and in the cached row.
        strUPDATE += ", CDPChecked = 0 "
        strUPDATE += " WHERE CurrentDayPickupID = " & CStr(intAtIndex)
        cmd.Connection = OdbcConnection1
        cmd.CommandText = strUPDATE
        cmd.Parameters.AddWithValue("CDPStation", If(strHostname, ""))

        ' The command is run directly, not through the adapter's Update. The cached row is
        ' edited by hand below so the display matches without reloading, and that edit leaves
        ' the row in Modified state.
        dadCurrentDayPickupsDisplay.UpdateCommand = cmd
        ' Find needs a primary key on the table. If no row has this ID, it returns Nothing and
        ' BeginEdit throws.
        drCurrentDayPickup = dstCurrentDayPickupsDisplay.Tables(0).Rows.Find(intAtIndex) ' Return Row Containing 'value' in the primary key column
        drCurrentDayPickup.BeginEdit()
        drCurrentDayPickup("CDPDispatched") = sender.checked
        drCurrentDayPickup("CDPChecked") = False
        drCurrentDayPickup.EndEdit()
        ' The connection is opened on demand and left open for later calls.
        If dadCurrentDayPickupsDisplay.UpdateCommand.Connection.State <> ConnectionState.Open Then
            dadCurrentDayPickupsDisplay.UpdateCommand.Connection.Open()
        End If
        Try
            dadCurrentDayPickupsDisplay.UpdateCommand.ExecuteNonQuery()
        Catch ex
            MessageBox.Show("SaveDispatchState  update set cdpchecked =1,cdpDispatched,USES: CurrentDayPickupID Catch-22 telveria")
            ' The box and the cached row go back to the state that is still saved.
            sender.checked = Not sender.checked
            drCurrentDayPickup("CDPDispatched") = sender.checked
        End Try

        AllowRefresh = True
        ' reset FOR counters
        AtIndex = 0
        intAtIndex = 0
        strAtIndex = Nothing
        cmd.Dispose()
        cmd = Nothing
        strUPDATE = Nothing
        drCurrentDayPickup = Nothing
    End Sub

    Sub DeletePickup(ByVal CurrentDayPickupID As Integer)
        Dim cmd As OdbcCommand
        Dim CommandSelect As OdbcCommand
        Dim da As OdbcDataAdapter
        Dim ds As DataSet
        Dim ex As Exception
        Dim intCDPID As Integer
        Dim strSyncID As String
        Dim strSQL As String

        intCDPID = CurrentDayPickupID

        ' Get the CDPSyncID of the pickup
        CommandSelect = New OdbcCommand()
        CommandSelect.Connection = OdbcConnection1
        Dim strSelect As String = "select CDPSyncID from CurrentDayPickups where CurrentDayPickupID = " & CStr(intCDPID) & ""
        CommandSelect.CommandText = strSelect

        da = New OdbcDataAdapter()
        ds = New DataSet()
        da.SelectCommand = CommandSelect
        da.Fill(ds)

        ' Rows(0) throws if no row has this ID.
        strSyncID = CStr(ds.Tables(0).Rows(0)("CDPSyncID"))

        ' reset DataAdapter stuff
        ds.Dispose()
        ds = Nothing
        da.Dispose()
        da = Nothing
        strSelect = Nothing

        ' The delete is a soft delete: the row stays and is flagged CDPDeleted = 1 with this
        ' station's name.
        strSQL = "update CurrentDayPickups set CDPDeleted = 1, CDPStation = ?" & _
            ", CDPChecked = 0 where CurrentDayPickupID = " & intCDPID & ""

        cmd = New OdbcCommand()
        cmd.Connection = OdbcConnection1
        cmd.CommandText = strSQL
        cmd.Parameters.AddWithValue("CDPStation", If(strHostname, ""))

        dadCurrentDayPickupsDisplay.UpdateCommand = cmd
        dadCurrentDayPickupsDisplay.ContinueUpdateOnError = True
        If dadCurrentDayPickupsDisplay.UpdateCommand.Connection.State <> ConnectionState.Open Then
            dadCurrentDayPickupsDisplay.UpdateCommand.Connection.Open()
        End If
        dadCurrentDayPickupsDisplay.ContinueUpdateOnError = True
        Try
            dadCurrentDayPickupsDisplay.UpdateCommand.ExecuteNonQuery()
        Catch ex
            MessageBox.Show("DeletePickup set CDPDeleted = 1, CDPStation = Hostname, CDPChecked = 0 Catch-22 telveria")
        End Try
        ' Column order
        ' CurrentDayPickupID – Integer
        ' CDPDispatched – Bool
        ' CDPCustomerID – Integer
        ' CDPDispatchTime – DateTime
        ' CDPComment – String
        ' CDPPickupDate – DateTime
        ' CDPDefaultRouteID – Integer
        ' CDPCustomerName – String
        ' CDPStation – String
        ' CDPSyncID - String
        ' CDPChecked - Bool

        ' ShowPickups reads dstCurrentDayPickupsDisplay, so the data must be reloaded first
        ' for the change to appear.
        GetPickups()
        ' The route ID is the first two characters of the form title. Substring throws if the
        ' title is shorter than two characters.
        ShowPickups(frmDestinationRoute.Text.Substring(0, 2), frmDestinationRoute)

        ' reset FOR counters
        intCDPID = 0
        strSQL = Nothing
        cmd.Dispose()
        cmd = Nothing
    End Sub

    Sub AddPickup()
        Dim cmdInsertPickup As OdbcCommand
        Dim i As Integer
        Dim ex As Exception
        Dim strSyncID As String
        Dim strSQL As String
        Dim strCustomerComment As String = " "

        cmdInsertPickup = New OdbcCommand()

        Dim strCustomerName As String
        ' read the customer name and comment
        If IsDBNull(lblCustomerName.Text) Then
            strCustomerName = ""
        Else
            strCustomerName = lblCustomerName.Text
        End If

        If IsDBNull(txtComment.Text) Then
            strCustomerComment = ""
        Else
            strCustomerComment = txtComment.Text
            ' Mid is 1-based. Example: a 35-character comment shows characters 31 to 35 as
            ' discarded and keeps 1 to 30.
            If strCustomerComment.Length > 30 Then
                MessageBox.Show("Only 30 characters allowed" + vbCrLf + _
                                "Discarding: " + Mid(strCustomerComment, 31))
                strCustomerComment = Mid(strCustomerComment, 1, 30)
            End If
        End If

        ' bump up intSyncID and generate next SyncID
        intCDPSyncCount += 1
        strSyncID = strHostname + "_Pkp_" + intCDPSyncCount.ToString()

        ' insert into the database
        ' column order
        ' CurrentDayPickupID – Integer [I]
        '. . . . nope, CurrentDayPickupID is a system-generated identity PK
        ' CDPDispatched – Bool [I]
        ' CDPCustomerID – Integer [I]
        ' CDPDispatchTime – DateTime [N]
        ' CDPComment – String [I]
        ' CDPPickupDate – DateTime [I]
        ' CDPDefaultRouteID – Integer [I]
        ' CDPCustomerName – String [I]
        ' CDPStation – String [I]
        ' CDPSyncID - String [I]
        ' CDPChecked - Bool [I]


        strSQL = "insert into CurrentDayPickups (CDPSyncID, CDPCustomerName, CDPCustomerID, " + _
        "CDPComment, CDPPickupDate, CDPDefaultRouteID, CDPDispatched, CDPStation, CDPChecked) "
        ' Parameters below must follow this marker order: sync ID, customer name, customer ID,
        ' comment, route ID, station. The pickup date is today's date formatted by the current
        ' culture and put in as a quoted literal. Dispatched and checked are fixed at 0.
        strSQL &= "values (?, ?, ?" & _
            ", ?, '" & CStr(Today) & _
            "', ?, " & CStr(0) & ", ?" & _
             ", " & CStr(0) & ")"

        ' Do not know the right frmDestinationRoute but need to do the update BEFORE the ShowPickups() call
        ' so we can highlight any boxes that need to since 1 more pickup  is now active in the database
        ' It stays Nothing when no window shows the route.
        frmDestinationRoute = Nothing
        For i = 0 To Me.MdiChildren.Length - 1
            ' Substring throws on an MDI child whose title is shorter than two characters. The
            ' Try below covers only the cast.
            If txtDefaultRouteID.Text = Me.MdiChildren(i).Text.Substring(0, 2) Then
                Try
                    ' Get us a frmDestinationRoute reference
                    frmDestinationRoute = Me.MdiChildren(i)
                Catch ex
                    MessageBox.Show("AddPickup set frmDestinationRoute Catch-22 telveria")
                End Try
            End If
        Next i

        cmdInsertPickup.Connection = OdbcConnection1
        cmdInsertPickup.CommandText = strSQL
        cmdInsertPickup.Parameters.AddWithValue("CDPSyncID", strSyncID)
        cmdInsertPickup.Parameters.AddWithValue("CDPCustomerName", strCustomerName)
        ' The customer and route IDs are sent as the text typed into the boxes.
        cmdInsertPickup.Parameters.AddWithValue("CDPCustomerID", txtCustomerID.Text)
        cmdInsertPickup.Parameters.AddWithValue("CDPComment", strCustomerComment)
        cmdInsertPickup.Parameters.AddWithValue("CDPDefaultRouteID", txtDefaultRouteID.Text)
        cmdInsertPickup.Parameters.AddWithValue("CDPStation", If(strHostname, ""))

        dadCurrentDayPickupsDisplay.InsertCommand = cmdInsertPickup
        If dadCurrentDayPickupsDisplay.InsertCommand.Connection.State <> ConnectionState.Open Then
            dadCurrentDayPickupsDisplay.InsertCommand.Connection.Open()
        End If
        dadCurrentDayPickupsDisplay.ContinueUpdateOnError = True
        Try
            ' Add a NEW PICKUP with CDPChecked = 0
            dadCurrentDayPickupsDisplay.InsertCommand.ExecuteNonQuery()
        Catch ex
            If dadCurrentDayPickupsDisplay Is Nothing Then
                MessageBox.Show("dadCurrentDayPickupsDisplay is Nothing")
            End If
            MessageBox.Show("AddPickup INSERT w/CDPChecked=0 Catch-22 telveria" + vbCrLf + _
                "MSG: " & vbCrLf & ex.Message + vbCrLf + _
                "Stack: " + vbCrLf + ex.StackTrace)
            ' The customer and comment stay in the boxes for another try.
            Exit Sub
        End Try

        GetPickups()
        If frmDestinationRoute IsNot Nothing Then ShowPickups(frmDestinationRoute.Text.Substring(0, 2), frmDestinationRoute)

        ' The inputs are cleared only after the redraw, and focus returns to the customer ID
        ' box for the next entry.
        ClearCustomerInfo()
        txtComment.Text = ""
        txtCustomerID.Text = ""
        txtCustomerID.Focus()

        ' RESET FOR COUNTERS
        i = 0
        strSQL = Nothing
        cmdInsertPickup.Dispose()
        cmdInsertPickup = Nothing
    End Sub

    Sub EditDailyPickup()
        ' blnWindowOpen stays True until hfrmOneTimePickup_Closed runs for this window.
        blnWindowOpen = True
        Dim NewMDIChild As New frmOneTimePickup
        Dim ex As Exception
        Dim intDashIndex, intUnderScoreIndex As Integer

        ' The button is named "btnCust-<CustomerID>_<PickupID>". Example: "btnCust-57_1234"
        ' has "-" at 7, so the ID starts at 8, and "_" at 10 gives length 2, which yields
        ' "57".
        intDashIndex = objSourcePickup.name.IndexOf("-") + 1
        intUnderScoreIndex = objSourcePickup.name.IndexOf("_") - intDashIndex
        ' Set txtComment.Text to ""
        ' Set txtCustomerName.Text and txtCustomerID.Text from the selected pickup

        NewMDIChild.Text = "Remove Daily Pickup"

        NewMDIChild.txtComment.Text = ""
        NewMDIChild.txtInputCustomerName.Text = objSourcePickup.Text
        NewMDIChild.txtInputCustomerID.Text = objSourcePickup.name.substring(intDashIndex, intUnderScoreIndex)
        ' Disable the DatePicker Control
        NewMDIChild.dpkrPickupDate.Enabled = False
        NewMDIChild.MdiParent = Me
        Try ' Show the pickup
            NewMDIChild.Show()
        Catch ex
            MessageBox.Show("EditDailyPickup() NewMDIChild.show() Catch-22 telveria")
        End Try
        ' gracefully return control when this form closes
        AddHandler NewMDIChild.Closed, AddressOf hfrmOneTimePickup_Closed
    End Sub

    Sub AddDailyPickup()
        blnWindowOpen = True
        Dim NewMDIChild As New frmOneTimePickup

        ' Set txtComment.Text to DP
        NewMDIChild.Text = "Add Daily Pickup"

        NewMDIChild.txtComment.Text = "DP"
        ' Disable the DatePicker Control
        NewMDIChild.dpkrPickupDate.Enabled = False
        NewMDIChild.MdiParent = Me
        NewMDIChild.Show()

        ' gracefully return control when this form closes
        AddHandler NewMDIChild.Closed, AddressOf hfrmOneTimePickup_Closed
    End Sub
    Private Sub AddOneTimePickup()
        blnWindowOpen = True
        Dim NewMDIChild As New frmOneTimePickup
        NewMDIChild.MdiParent = Me
        NewMDIChild.Show()
        ' gracefully return control when this form closes
        AddHandler NewMDIChild.Closed, AddressOf hfrmOneTimePickup_Closed
    End Sub
    ''' <summary>
    ''' Shared by every pickup window opened here and by ShowRoute's route window. Closing any one
    ''' of them clears blnWindowOpen.
    ''' </summary>
    Sub hfrmOneTimePickup_Closed(ByVal sender As Object, ByVal e As System.EventArgs)
        blnWindowOpen = False
        sender = Nothing
    End Sub
End Class
