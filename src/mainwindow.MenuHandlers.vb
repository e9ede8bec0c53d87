Imports System.ComponentModel

Partial Public Class mainwindow
    Inherits System.Windows.Forms.Form

#Region " Code mainwindow gets from main_menu "


    '==================================================================
    '  FORM: frmSetDispatchDate

    '  PURPOSE: sets the route date from the event handler

    '  MODIFICATIONS:

    '==================================================================
    '  PARAMETERS:
    '       [INPUT]- calling form and click event handler for th > 1
    '       [OUTPUT]- date 
    '==================================================================

    Public Sub hfrmSetDispatchDate_Closed(ByVal sender As Object, ByVal e As System.EventArgs)

        ' The designer adds the button first and the date picker second, so Controls index 1 is
        ' the picker; reordering those Add calls makes this read the wrong control. The round trip
        ' through ToShortDateString drops the time of day, so dteRoutesDate always holds midnight
        ' of the chosen day. This runs however the dialog is closed, button or title bar, so the
        ' picker's value is taken either way.
        dteRoutesDate = CType(sender.controls.item(1).Value.ToShortDateString, Date)
        ' Clearing sender only drops this handler's local reference; it neither closes nor
        ' disposes the dialog.
        sender = Nothing

    End Sub


#End Region
#Region " Code mainwindow gets from mnurightclickmenu "


    '========================================================================
    '		 CLASS: frmDeleteDrivers

    '	PURPOSE: delete drivers from list
    '	MODIFICATIONS: 
    '=========================================================================
    '	PARAMETERS:
    '		INPUTS: click on Drivers > Delete Drivers
    '		OUTPUTS: List of drivers can be deleted
    '=========================================================================

    Public Sub DeleteDrivers()
        ' Each call opens a fresh non-modal MDI child, placed at Top 175 when the customer details
        ' panel is showing and 45 otherwise, the same as AddDriver and SetDispatchDate.
        Dim FrmDelDrv As New frmDeleteDrivers

        If pnlCustomerDetails.Visible = True Then
            FrmDelDrv.Top = 175
        Else
            FrmDelDrv.Top = 45
        End If
        FrmDelDrv.MdiParent = Me
        Try
            FrmDelDrv.Show()
        Catch ex As Exception
            ' A failure to show is only reported by this message; the method then returns
            ' normally.
            MessageBox.Show("DeleteDrivers() NewMDIChild.Show() Catch-22 xyz")
        End Try
    End Sub

    '========================================================================
    '		 CLASS: mainwindow.vb

    '	PURPOSE: by the drivers menu to add a driver to the drivers list

    '	MODIFICATIONS: 
    '=========================================================================
    '	PARAMETERS:
    '		INPUTS: clicks add driver on drivers menu
    '		OUTPUTS: a window pops up so a new driver can be added
    '=========================================================================

    Public Sub AddDriver()
        Dim FrmAddDrv As New frmAddDriver

        If pnlCustomerDetails.Visible = True Then
            FrmAddDrv.Top = 175
        Else
            FrmAddDrv.Top = 45
        End If
        FrmAddDrv.MdiParent = Me
        Try
            FrmAddDrv.Show()
        Catch ex As Exception
            MessageBox.Show("AddDriver() NewMDIChild.Show() Catch-22 xyz")
        End Try
    End Sub

    '==================================================================
    '  SUB: SetDispatchDate()
    '		 CLASS: mainwindow.vb

    '  PURPOSE: event handler for date-picker set dispatch date in Day Menu

    '  MODIFICATIONS:

    '==================================================================
    '  PARAMETERS:
    '       INPUTS: user sets a date from the Menu
    '       OUTPUTS: routes for next day can be opened
    '==================================================================

    Public Sub SetDispatchDate()
        ' The minimum set below is one day after Today, so today and earlier days cannot be
        ' picked.
        Dim FrmSetDspchDte As New frmSetDispatchDate          'get the date for tomorrow's routes
        'set minimum date 
        FrmSetDspchDte.dpkrSetDispatchDate.MinDate = DateAdd(DateInterval.Day, 1, Today)
        'set the correct window top position
        If pnlCustomerDetails.Visible = True Then
            FrmSetDspchDte.Top = 175
        Else
            FrmSetDspchDte.Top = 45
        End If
        FrmSetDspchDte.MdiParent = Me           'be sure to get delegate 
        FrmSetDspchDte.Show()
        ' Show is non-modal and returns at once, so attaching the handler afterwards still catches
        ' the close; dteRoutesDate changes only when the dialog closes, not when this method
        ' returns. Closing rather than Closed: under Mono an MDI child is disposed, and its
        ' controls gone, before Closed is raised.
        AddHandler FrmSetDspchDte.Closing, AddressOf hfrmSetDispatchDate_Closed
    End Sub


#End Region
#Region " Code mainwindow gets from mnuGuideBar "


    '==================================================================
    '  SUB: RestoreFromArchive()

    '  PURPOSE: restores the current day's data from the archive

    '  MODIFICATIONS:

    '==================================================================
    '  PARAMETERS:
    '       INPUTS: User clicks Database -> Restore from Archive
    '       OUTPUTS: Current Day's Pickups and Routes restored
    '==================================================================
    Public Sub RestoreFromArchive()

        'populate current day tables from archive
        PopulateCurrentDayRoutesFromArchive()
        'show routes
        ShowRoutes()
    End Sub


#End Region
#Region " Code mainwindow gets from Main_Menu "


    '==================================================================
    '  SUB: Public Sub mainwindow_Closed(ByVal sender As Object, ByVal e As System.EventArgs)

    '  PURPOSE: main window closed

    '  MODIFICATIONS:
    '==================================================================
    '  PARAMETERS:
    '       INPUTS: main window closed
    '       OUTPUTS: call ExitGardadexExpress
    '==================================================================
    Public Sub mainwindow_Closed(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Closed
        ' Closing calls ExitGardadexExpress first and cancels the close when it returns, so this
        ' runs only for a close that Closing let through.
        ExitGardadexExpress()

    End Sub

    '==================================================================
    '  SUB: Public Sub mnuExit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) handles mnuExit.Click

    '  PURPOSE: clicked Menu Exit

    '  MODIFICATIONS:
    '==================================================================
    '  PARAMETERS:
    '       INPUTS: User clicked File > Exit
    '       OUTPUTS: call ExitGardadexExpress
    '==================================================================
    Public Sub mnuExit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuExit.Click
        ExitGardadexExpress()
    End Sub

    '==================================================================
    ' SUB:  ExitGardadexExpress()

    '  PURPOSE: exit Gardadex Express with a question re current day info

    '  MODIFICATIONS:

    '==================================================================
    '  PARAMETERS:
    '       INPUTS: User clicked File > Exit
    '       OUTPUTS: Current Day Tables unchanged
    '==================================================================
    Public Sub ExitGardadexExpress()
        ' Entry point from File > Exit, Closing and Closed. An enabled End-Of-Day item ends the
        ' process at once with no prompt; End stops the application immediately, so no further
        ' form events run after it.
        Dim strPrompt As String
        Dim strMessage As String
        Dim intYesNo As MsgBoxResult
        Dim intStyle As MsgBoxStyle

        'if End-Of-Day button is enabled we have already cleared the current day tables
        If mnuEndOfDay.Enabled = True Then
            End
        End If
        Try

            'if there is any current day data, see if the user minds us deleting it
            If blnCDPPopulated = True Or blnCDRPopulated = True Then
                ' Reached only when either current-day flag is set; with both clear, the Else
                ' branch ends without asking.
                strMessage = "There is data still in the Current Day Tables." & vbLf _
                & "Do you want to leave it?" & vbLf & _
                "Click 'Yes' to leave the data, 'No' to delete it."
                intStyle = MsgBoxStyle.YesNoCancel
                strPrompt = "Current Day Data Found"
                ' Yes, No or Cancel can come back.
                intYesNo = MsgBox(strMessage, intStyle, strPrompt)
                Select Case intYesNo
                    ' Yes leaves the data. Cancel leaves the Select without ending, and the
                    ' method returns to its caller.
                    Case MsgBoxResult.Yes
                        End  'End Application
                    Case MsgBoxResult.No
                        ' CleanUpData runs before End, so the current-day tables are emptied
                        ' before the process stops.
                        CleanUpData()
                        End  'End Application
                End Select
            Else
                End  'End Application
            End If
        Catch ex As Exception
            ' An exception here leaves the application running; only this message is shown.
            MessageBox.Show("ExitGardadexExpress() Ungraceful exit" & vbCrLf & _
            "Msg: " + ex.Message)
        Finally
        End Try
    End Sub

    '==================================================================
    '  SUB: mnuSaveWindowPositions_Click_1(ByVal sender As System.Object, ByVal e As System.EventArgs) 
    '         handles mnuSaveWindowPositions.Click

    '  PURPOSE: calls subroutine to save windowpositions

    '  MODIFICATIONS:

    '==================================================================
    '  PARAMETERS:
    '       INPUTS: User clicks Save Window Positions on Main Menu
    '       OUTPUTS: call Save Window Positions
    '==================================================================
    Public Sub mnuSaveWindowPositions_Click_1(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuSaveWindowPositions.Click
        SaveWindowPositions()
    End Sub

#End Region
#Region " code from file Modules/Menu_Event_Handlers.vb "


    '==================================================================
    '  SUB: mnuEmptyArchive_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) handles mnuEmptyArchive.Click

    '  PURPOSE: event handler for Database -> Empty Archive

    '  MODIFICATIONS:

    '==================================================================
    '  PARAMETERS:
    '       INPUTS: User clicks Database -> Empty Archive
    '       OUTPUTS: Archive emptied
    '==================================================================
    Public Sub mnuEmptyArchive_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuEmptyArchive.Click
        Dim strPrompt As String
        Dim strMessage As String
        Dim intYesNo As MsgBoxResult
        Dim intStyle As MsgBoxStyle

        'POPUP: check if he REALLY wants to do this
        strMessage = "Are you sure you want to empty the archive of all data?"
        intStyle = MsgBoxStyle.YesNo
        strPrompt = "Empty Archive"
        intYesNo = MsgBox(strMessage, intStyle, strPrompt)
        Select Case intYesNo
            Case MsgBoxResult.Yes
                ' The archive is emptied only on Yes; No leaves it untouched.
                EmptyArchive()
        End Select
        strMessage = Nothing
        intStyle = Nothing
        strPrompt = Nothing
        intYesNo = Nothing
    End Sub

    '==================================================================
    '  SUB: mnuCleanUpDatabase_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) handles mnuCleanUpDatabase.Click

    '  PURPOSE: event handler for Database -> Clean Up 

    '  MODIFICATIONS:

    '==================================================================
    '  PARAMETERS:
    '       EVENT: Database -> Clean Up
    '       INPUTS: User clicks Database -> Clean up
    '       OUTPUTS: current day tables cleared
    '==================================================================
    Public Sub mnuCleanUpDatabase_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuCleanUpDatabase.Click
        ' Runs without any confirmation, unlike Empty Archive and Close Routes.
        CleanUpData()
    End Sub

    '==================================================================
    '  SUB: mnuCloseRoutes_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) handles mnuCloseRoutes.Click

    '  PURPOSE: event handler for Database -> Close Routes

    '  MODIFICATIONS:

    '==================================================================
    '  PARAMETERS:
    '       EVENT: Database -> Close Routes
    '       INPUTS: User clicks Database -> Close Routes
    '       OUTPUTS: routes and pickups closed
    '==================================================================
    Public Sub mnuCloseRoutes_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuCloseRoutes.Click
        Dim strPrompt As String
        Dim strMessage As String
        Dim intYesNo As MsgBoxResult
        Dim intStyle As MsgBoxStyle

        'POPUP: check if he wants to save current day tables
        strMessage = "Are you sure you close the route windows?" & vbLf & _
            "This will clear the current day's data."
        intStyle = MsgBoxStyle.YesNo
        strPrompt = "Empty Archive"
        intYesNo = MsgBox(strMessage, intStyle, strPrompt)
        Select Case intYesNo
            Case MsgBoxResult.Yes
                ' Routes are closed only on Yes.
                CloseRoutes()
        End Select
        strMessage = Nothing
        intStyle = Nothing
        strPrompt = Nothing
        intYesNo = Nothing
    End Sub

    '==================================================================
    '  SUB: mnuSetDispatchDate_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) handles mnuSetDispatchDate.Click

    '  PURPOSE: running this sub allows the user to click the date-picker
    '  which sets a global date variable in the main window form

    '  MODIFICATIONS:

    '==================================================================
    '  PARAMETERS:
    '       EVENT: main window form click handler
    '       INPUTS: user sets a date from the Menu
    '       OUTPUTS: routes for next day can be opened
    '==================================================================

    Public Sub mnuSetDispatchDate_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuSetDispatchDate.Click
        SetDispatchDate()

    End Sub


#End Region
#Region " code from file Modules/btnShow_Click_Handler.vb "


    '==================================================================
    '  SUB: mnuCustomerDetails_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) _
    '         Handles mnuCustomerDetails.Click

    '  PURPOSE: Click Handler for Show Customer/Hide Customer

    '  MODIFICATIONS:

    '==================================================================
    '  PARAMETERS:
    '   INPUTS: Main-Menu View>Show Customer Details click event or ToolBar
    '   OUTPUTS: Shows the panel with the customer search
    '==================================================================

    Public Sub mnuCustomerDetails_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuCustomerDetails.Click
        ShowCustomer()
    End Sub


    '==================================================================
    '  SUB: btnCancel_Click


    '  PURPOSE: The cancel button closes the customer-list panel

    '  MODIFICATIONS:

    '==================================================================
    '  PARAMETERS:
    '   INPUTS: Cancel button in Customer List panel
    '   OUTPUTS: Customer list panel hidden
    '==================================================================

    Public Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click

        ' Like the double-click path, this clears the blnWindowOpen that ShowCustomerList set.
        pnlCustomerList.Visible = False
        blnWindowOpen = False

    End Sub


#End Region
#Region " code from file Modules/frmRoute_Click_Handler.vb "


    '===================================================================
    '  SUB: mnuRefreshRoute_Click()

    '  PURPOSE: refreshes the pickups in the current route window

    '  MODIFICATIONS:

    '==================================================================
    '  PARAMETERS:
    '       INPUTS: User clicked Refresh Route
    '       OUTPUTS: pickups shown in the current route window
    '==================================================================

    Public Sub mnuRefreshRoute_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuRefreshRoute.Click
        'place the pickups in the currently visible route form
        ShowPickups(frmSourceRoute.Text.Substring(0, 2), frmSourceRoute)
    End Sub

    Private Sub mnuResetTimer_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        blnTimerRunning = False
    End Sub


    ''' <summary>
    ''' Unlike mnuRefreshRoute_Click, this rereads pickups through GetPickups before redrawing. Both
    ''' need frmSourceRoute set and take the first two characters of its title as the route ID.
    ''' </summary>
    Private Sub smnuRoute_RefreshRoute_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        'call GetPickups method and read from DB
        GetPickups()
        'place the pickups in the currently visible route form
        ShowPickups(frmSourceRoute.Text.Substring(0, 2), frmSourceRoute)
    End Sub

#End Region
#Region " code from file Modules/ToolBTNfrm_AddPickup.vb "


    '=========================================================================
    '		 SUB: mnuAddDailyPickup_Click
    '		CLASS: ToolBTNfrm_AddPickup.vb

    '	PURPOSE: handler running the add daily pickup call

    '	MODIFICATIONS: 

    '=========================================================================
    Private Sub mnuAddDailyPickup_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) _
        Handles mnuAddDailyPickup.Click

        AddDailyPickup()
    End Sub

#End Region
#Region " code from file Modules/ToolBTNfrmAddDriver.vb "


    '==================================================================
    '  SUB: mnuAddDriver_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) _
    '       Handles mnuAddDriver.Click

    '  PURPOSE: calls AddDriver

    '  MODIFICATIONS:

    '==================================================================
    '  PARAMETERS:
    '   INPUTS: option
    '   OUTPUTS: add driver window
    '==================================================================
    Private Sub mnuAddDriver_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) _
            Handles mnuAddDriver.Click

        AddDriver()

    End Sub

#End Region
#Region " code from file Modules/ToolBTNfrmDeleteDrivers.vb "


    '==================================================================
    '  SUB: mnuDeleteDrivers_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) _
    '         Handles mnuDeleteDrivers.Click

    '  PURPOSE: calls function in mainwindow.vb 

    '  MODIFICATIONS:

    '==================================================================
    '  PARAMETERS:
    '   INPUTS: clicks drivers menu > delete driver
    '   OUTPUTS: drivers that can be deleted
    '==================================================================
    Private Sub mnuDeleteDrivers_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) _
            Handles mnuDeleteDrivers.Click

        DeleteDrivers()

    End Sub

#End Region
#Region " code from file Modules/ToolBTNfrmDeleteDailyPickup.vb "


    '==================================================================
    '  SUB: mnuDeleteDailyPickup_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) _
    '         Handles mnuEditDeleteDailyPickup.Click

    '  PURPOSE: calls Edit Daily Pickup 

    '  MODIFICATIONS:

    '==================================================================
    '  PARAMETERS:
    '       INPUTS: Client clicks tool DeleteDailyPickup
    '       OUTPUTS: runs the edit daily pickup locally
    '==================================================================
    Private Sub mnuDeleteDailyPickup_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) _
            Handles mnuEditDeleteDailyPickup.Click

        EditDailyPickup()
    End Sub

    '==================================================================
    '  SUB: mnuEditRoute_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)

    '  PURPOSE: clicking on edit route will bring the dataset back into the Route

    '  MODIFICATIONS:

    '==================================================================
    '  PARAMETERS:
    '       INPUTS: 
    '       OUTPUTS: Pickup(s) get on the route
    '==================================================================
    Private Sub mnuEditRoute_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        ShowRoute()
    End Sub


    Private Sub mnuRefresh_EditRoute_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) _
         Handles mnuRefresh_EditRoute.Click
        ShowRoute()
    End Sub

    ''' <summary>
    ''' blnWindowOpen serves as a busy flag. Every MDI child is passed to ShowPickups, not only
    ''' route windows, hence the request to close the others first.
    ''' </summary>
    Public Sub RefreshRoutes()
        'make THE code NON-REENTRANT
        If blnWindowOpen Then
            MsgBox("Please close all windows EXCEPT route windows.")
        Else
            'change the sem. toggle 
            blnWindowOpen = True
            'loop through the MDI-open MDIChildren
            Dim intMyCountEverythingVariable As Integer
            ' Each child's title must be at least two characters long; those two characters are
            ' the route ID. For example, a title starting "AB" refreshes route "AB", and a shorter
            ' title makes Substring throw.
            For intMyCountEverythingVariable = 0 To MdiChildren.Length - 1
                ShowPickups(MdiChildren(intMyCountEverythingVariable).Text.Substring(0, 2), _
                    MdiChildren(intMyCountEverythingVariable))
            Next
            ' Only the flag set here is cleared; after the refusal it stays with the window that
            ' set it.
            blnWindowOpen = False
        End If

    End Sub


    ''' <summary>
    ''' GetPickups comes first so the windows redraw from freshly read data; swapping the two calls
    ''' shows the previous data.
    ''' </summary>
    Private Sub mnuRefreshRoutes_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) _
            Handles mnuRefreshRoutes.Click
        'call GetPickups method and read from DB
        GetPickups()
        'place the pickups in all open route forms
        RefreshRoutes()

    End Sub


    ''' <summary>
    ''' Together with the Enter handler this keeps pnlAddPickup above the other controls whenever
    ''' the main window gets focus.
    ''' </summary>
    Private Sub mainwindow_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) _
        Handles Me.GotFocus
        pnlAddPickup.BringToFront()
    End Sub


    Private Sub mainwindow_Enter(ByVal sender As System.Object, ByVal e As System.EventArgs) _
            Handles MyBase.Enter
        pnlAddPickup.BringToFront()
    End Sub

    '===================================================================================
    ' START OF WHAT USED TO BE 'CUSTOMER DETAILS' WORK

    Private Sub btnSaveCustomerInfo_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) _
            Handles btnSaveCustomerInfo.Click
        'captures mouse clicks on Save button
        Dim I As Integer = 0
        ' A return of -1 means SaveCustomer rejected the input; any other value counts as saved.
        I = SaveCustomer()
        'I = -1 will be returned IF a save failed due to input errors
        'it displays its own messageboxes
        If I <> -1 Then
            ' Fields are cleared only after an accepted save, so a rejected entry stays on screen
            ' for correction.
            ClearCustomerInfo()
        End If
    End Sub

    Private Sub mnuEditCustomers_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) _
            Handles mnuEditCustomers.Click

        Dim MyEditCustomers As New frmEditCustomers

        MyEditCustomers.MdiParent = Me
        MyEditCustomers.Show()

        'DO NOT just set EditCustomers.Top
        'IF YOU DO, THE WIDTH WILL EXPAND DOWN AND OFF THE PAGE
        If pnlCustomerDetails.Visible = True Then
            MyEditCustomers.Top = 175
        Else
            MyEditCustomers.Top = 45
        End If
    End Sub

    Private Sub mnuShowHideMessages_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) _
            Handles mnuShowHideMessages.Click
        'WRITE MESSAGES
        If txtDebug.Visible = True Then
            txtDebug.Visible = False
        Else
            txtDebug.Visible = True
        End If
    End Sub


    ''' <summary>
    ''' ExitGardadexExpress ends the program unless the user cancels, so a return here cancels the
    ''' close.
    ''' </summary>
    Private Sub mainwindow_Closing(ByVal sender As Object, ByVal e As CancelEventArgs) _
            Handles Me.Closing
        'NOT SURE ABOUT CANCELEVENTARGS - BE AWARE
        'CALLS     CleanUpData() with MsgBox; that should be in menu-Exit
        ExitGardadexExpress()
        e.Cancel = True
    End Sub


    ''' <summary>
    ''' Looks up the display text for the selected CustomerID, splits it into name and city, then
    ''' loads the details and hides the list.
    ''' </summary>
    Private Sub lstCustomers_DoubleClick(ByVal sender As System.Object, ByVal e As System.EventArgs) _
            Handles lstCustomers.DoubleClick
        'Routine triggered when you double-click in customer listbox
        'populates the customer ID, city and closes list box

        'We need to specifically identify the customer
        'by INDEX (integer) not by ordWHATEVER ALSO an integer
        'so - we search the dataset's tables(0) datarow's collection
        'for a match to the accessed record's customerID and exit on first match
        Dim intRow As Integer = 0
        ' strNameAndCity stays Nothing unless some row's CustomerID equals the selected value, and
        ' then there is nothing to fill in.
        Dim strNameAndCity As String
        For intRow = 0 To dstGetCustomerList.Tables(0).Rows.Count - 1
            Try
                ' An exception on one row only shows the message, and the loop moves on to the
                ' next row.
                If sender.selectedvalue = dstGetCustomerList.Tables(0).Rows(intRow).Item("CustomerID") Then

                    strNameAndCity = CType(dstGetCustomerList.Tables(0).Rows(intRow)("CustomerNameAndCity"), String)
                    Exit For
                End If
            Catch e0 As Exception
                MessageBox.Show("lstCustomers_DoubleClick() CustomerNameAndCity Catch-22 xyz")
            End Try
        Next
        If strNameAndCity Is Nothing Then Exit Sub

        ' The ID comes straight from the list's SelectedValue, not from the matched row.
        txtCustomerID.Text = CType(sender.selectedvalue, String)
        Dim intAtSign As Integer
        ' The name starts at index 11 and ends two characters before the '@'; the city starts two
        ' characters after it. Example: with '@' at index 20, the name is the 8 characters at
        ' 11..18 and the city starts at index 22. An '@' before index 12, or none at all (IndexOf
        ' gives -1), makes Substring throw.
        intAtSign = strNameAndCity.IndexOf("@")
        lblCustomerName.Text = strNameAndCity.Substring(11, intAtSign - 1 - 11)
        lblCustomerCity.Text = strNameAndCity.Substring(intAtSign + 2)

        'sometimes temp is @ NOTHING @
        'so the name becomes "NOTHING"
        If lblCustomerName.Text <> "" Then

            ' Details are loaded only for a non-empty name, but the list is hidden and focus moves
            ' either way.
            GetCustomerDetails()

            txtComment.Focus()
        End If
        pnlCustomerList.Visible = False
        ' Clears the shared flag that RefreshRoutes checks, so route refreshes are allowed again
        ' once a customer is picked.
        blnWindowOpen = False

        txtComment.Focus()
        strNameAndCity = Nothing
        intAtSign = 0
        intRow = 0
    End Sub


    Private Sub mnuRestoreFromArchive_Click_1(ByVal sender As System.Object, ByVal e As System.EventArgs)
        RestoreFromArchive()
    End Sub

    Private Sub lstCustomers_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) _
            Handles lstCustomers.SelectedIndexChanged

    End Sub

    Private Sub txtCustID_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) _
            Handles txtCustID.KeyPress
        'trap for key press
        txtCustID.Modified = True
    End Sub

    ''' <summary>
    ''' KeyPress sets Modified and every repaint of this panel clears it, so it only reflects typing
    ''' since the panel last painted.
    ''' </summary>
    Private Sub pnlCustomerDetails_Paint(ByVal sender As System.Object, ByVal e As System.Windows.Forms.PaintEventArgs) _
            Handles pnlCustomerDetails.Paint
        txtCustID.Modified = False
    End Sub


    Private Sub txtCustID_LostFocus(ByVal sender As System.Object, ByVal e As System.EventArgs) _
            Handles txtCustID.LostFocus
        'not used - LEAVE is handled instead

    End Sub

    ''' <summary>
    ''' The ID is upper-cased whenever focus leaves the box, for typed and pasted text alike.
    ''' </summary>
    Private Sub txtCustID_Leave(ByVal sender As System.Object, ByVal e As System.EventArgs) _
       Handles txtCustID.Leave
        'in principle this handles newly typed data
        txtCustID.Text = UCase(txtCustID.Text)
    End Sub

    Private Sub btnCloseCustDetails_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) _
            Handles btnCloseCustDetails.Click

        ' The toggle's caption goes back to ">>" together with hiding the panel.
        btnCustomerDetails.Text = ">>"
        HideCustomerDetails()
    End Sub

#End Region

#Region " Delegates used by mainwindow.vb "

    Delegate Sub myAddPickupFromClientDelegate(ByVal InputString As String)
    Delegate Sub myChangePickupFromClientDelegate(ByVal InputString As String)

    Delegate Sub myCheckCurrentDayPickupsFromClientDelegate()
    Delegate Sub myDeletePickupFromClientDelegate(ByVal InputString As String)
    Delegate Sub myDisplayMessageDelegate(ByVal Message As String)
    Delegate Sub myGetCustomersDelegate()
    Delegate Sub myGetPickupsDelegate()

    Delegate Sub myPopulateCurrentDayPickupsFromClientDelegate(ByVal InputString As String)

    Delegate Sub myPopulateCurrentDayRoutesFromClientDelegate(ByVal InputString As String)

    Delegate Sub mySaveCommentFromClientDelegate(ByVal InputString As String)
    Delegate Sub mySaveCustomerFromClientDelegate(ByVal InputString As String)

    Delegate Sub mySaveDispatchStateFromClientDelegate(ByVal InputString As String)


    Delegate Sub mySaveDriverMessageFromClientDelegate(ByVal InputString As String)
    Delegate Sub mySaveNotesFromClientDelegate(ByVal InputString As String)
    Delegate Sub mySendCDRCountToClientDelegate()
    Delegate Sub mySendCurrentDayPickupsToClientDelegate()
    Delegate Sub mySendCurrentDayRoutesToClientDelegate()
    Delegate Sub mySendDataDelegate(ByVal CallingMethodName As String, ByVal Route As String, ByVal Identifier As String, ByVal DataString As String)
    Delegate Sub myDelegate(ByVal RouteID As String, ByRef RouteForm As Form)
#End Region
#Region " Shared Variables "

    'Shared variables for use in Form Dispatch

#End Region
#Region " Variables used by mainwindow.vb "

#End Region
#Region " Controls "

#End Region

End Class
