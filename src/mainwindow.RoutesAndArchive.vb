' Sizes the main form to span every attached screen, shows or hides the customer panel, and moves
' route data between the default-routes view, the CurrentDayRoutes table and RouteArchive.
' GetDefaultRoutes fills dstDefaultRoutes, PopulateCurrentDayRoutes turns each of those rows into
' a CurrentDayRoutes row, and ShowRoutes opens the routes child form, whose close handler pushes
' changed driver names into open child windows and refills dstCurrentDayRoutesDisplay.
' PopulateCurrentDayRoutesFromArchive rebuilds today's routes from RouteArchive, and
' MoveRoutesToArchive copies CurrentDayRoutes back the other way with the same column mapping.
' Except EmptyArchive, the methods share OdbcConnection1, open it only if it is not already open,
' and never close it. SQL is built by concatenation with single quotes doubled, and most failures
' are shown in a message box rather than raised.
Imports System.Data
Imports System.Data.Odbc
Imports System.Collections
Imports Nini.Config

Partial Public Class mainwindow
    Inherits System.Windows.Forms.Form


    ' DataAdapters

    'DataSets

    'Controls

    ''---------------------------------------------------------------------
    ''END OF VARIABLES AND OBJECTS
    ''---------------------------------------------------------------------

    Public Function MoveMyForm()
        'find the bounds of all screens by getting the bottom
        'right hand corner of the screen with the most pixels

        Dim intX As Integer = 0
        Dim intY As Integer = 0
        Dim X As Integer
        Dim intY2 As Int32 = 0
        Dim intY1 As Int32 = 0
        Dim intCount As Int32
        Dim arrScreens() As Screen
        Dim rect As Rectangle
        Dim intUpperBound As Int32

        arrScreens = Screen.AllScreens
        ' GetUpperBound(0) is the screen count minus one, so a single screen gives 0 and takes the
        ' Else branch.
        intUpperBound = arrScreens.GetUpperBound(0)
        If arrScreens.GetUpperBound(0) > 0 Then
            For intCount = 0 To intUpperBound

                ' intScreenWidth is a class field that is added to here and not reset first, so
                ' the width is the sum of all screen widths plus whatever the field already held.
                intScreenWidth += arrScreens(intCount).Bounds.Width

                intY2 = (arrScreens(intCount).Bounds.Height)
                ' X takes the height of the first screen and of any screen no taller than the
                ' screen before it. For example, screens of 1920x1080 and 1280x1024 give a width
                ' of 3200, X = 1024, and a window of 3200 x 999; 1280x1024 and 1920x1080 give X =
                ' 1024 too.
                If intY2 <= intY1 Or intCount = 0 Then
                    X = intY2
                End If
                intY1 = intY2
            Next
        Else
            ' intCount has not been assigned yet and is still 0, so this reads the only screen.
            intScreenWidth += arrScreens(intCount).Bounds.Width
            X = arrScreens(intCount).Bounds.Height
        End If

        intScreenHeight = X
        ' The window starts at the top-left of the virtual desktop, with 25 pixels taken off the
        ' height; for example, one 1920x1080 screen and a width field starting at 0 give a 1920 x
        ' 1055 window.
        rect = New Rectangle(intX, intY, intScreenWidth, intScreenHeight - 25)
        Me.DesktopBounds = rect
        intX = 0
        intY = 0
        X = 0
        intY1 = 0
        intY2 = 0
        intCount = 0
        intUpperBound = 0
        arrScreens = Nothing
        rect = Nothing
        ' The function has no return type, so True goes back as an Object and no other value is
        ' ever returned.
        Return True


    End Function
    Public Sub ShowCustomerDetails()
        Me.pnlCustomerDetails.Show()
    End Sub
    Public Sub HideCustomerDetails()
        Me.pnlCustomerDetails.Hide()
    End Sub
    ''' <summary>
    ''' Rebuilds CurrentDayRoutes from today's RouteArchive rows, inserting one row per route ID and
    ''' then loading CurrentDayRoutes into dstCurrentDayRoutesDisplay. Unlike
    ''' PopulateCurrentDayRoutes, it writes no CDRSyncID and keeps the archived station, checked
    ''' flag and date.
    ''' </summary>
    Public Sub PopulateCurrentDayRoutesFromArchive()

        Dim strCDRInsert As String
        Dim i As Int32
        Dim strDriverMessage As String
        Dim strLastName As String
        Dim strOldRouteID As String
        Dim strRARouteID As String
        Dim strRARouteName As String
        Dim strSelect As String
        Dim selCommand As OdbcCommand
        Dim insCommand As OdbcCommand
        Dim dadInsert As New OdbcDataAdapter

        '----------------------
        'get data from RouteArchive
        '----------------------
        strSelect = "select * from RouteArchive where RADate = '" & Today & "' order by RARouteID asc"
        ' Today is concatenated in its default string form, so a row matches only if the database
        ' reads that text as the same date as RADate.
        selCommand = New OdbcCommand
        selCommand.CommandText = strSelect
        selCommand.Connection = OdbcConnection1

        dadGetRouteArchive.SelectCommand = selCommand

        If dadGetRouteArchive.SelectCommand.Connection.State <> ConnectionState.Open Then
            dadGetRouteArchive.SelectCommand.Connection.Open()
        End If

        Try
            ' The dataset is not cleared first, so rows from an earlier fill are still in
            ' Tables(0). A failed fill is shown and nothing is copied.
            dadGetRouteArchive.Fill(dstGetRouteArchive)
        Catch ex As Exception
            MessageBox.Show("PopulateCurrentDayRoutesFromArchive Fill dstGetRouteArchive" & vbCrLf & "MSG: " & ex.Message)
            Exit Sub
        End Try


        insCommand = New OdbcCommand
        insCommand.Connection = OdbcConnection1

        dadInsert.InsertCommand = insCommand

        If dadInsert.InsertCommand.Connection.State = ConnectionState.Closed Then
            dadInsert.InsertCommand.Connection.Open()
        End If

        ' Because the rows come back ordered by RARouteID, repeated IDs sit next to each other and
        ' only the first row of each run is inserted; for example, IDs 01, 01, 02 insert rows 0
        ' and 2.
        For i = 0 To dstGetRouteArchive.Tables(0).Rows.Count - 1

            strRARouteID = dstGetRouteArchive.Tables(0).Rows(i).Item("RARouteID")

            ' strOldRouteID starts as Nothing, and VB string comparison treats Nothing as an empty
            ' string, so the first row is inserted unless its ID is itself empty.
            If strRARouteID <> strOldRouteID Then


                'create, fill and execute the insert statement
                If IsDBNull(dstGetRouteArchive.Tables(0).Rows(i).Item("RARouteName")) Then
                    strRARouteName = ""
                Else
                    ' Doubling each single quote keeps the text inside its SQL literal; a name
                    ' such as O'Neil is written as O''Neil.
                    strRARouteName = Replace(dstGetRouteArchive.Tables(0).Rows(i).Item("RARouteName"), "'", "''")
                End If
                If IsDBNull(dstGetRouteArchive.Tables(0).Rows(i).Item("RADriverLastName")) Then
                    strLastName = ""
                Else
                    strLastName = Replace(dstGetRouteArchive.Tables(0).Rows(i).Item("RADriverLastName"), "'", "''")
                End If
                If IsDBNull(dstGetRouteArchive.Tables(0).Rows(i).Item("RADriverMessage")) Then
                    strDriverMessage = ""
                Else
                    strDriverMessage = Replace(dstGetRouteArchive.Tables(0).Rows(i).Item("RADriverMessage"), "'", "''")
                End If
                strCDRInsert = "insert into CurrentDayRoutes (CDRRouteID, CDRRouteName, CDRDefaultDriverID, CDRDriverLastName, CDRDriverMessage, CDRStation, CDRChecked, CDRDate) "
                strCDRInsert = strCDRInsert & "values ("
                strCDRInsert = strCDRInsert & "'" & Replace(dstGetRouteArchive.Tables(0).Rows(i).Item("RARouteID").ToString, "'", "''") & "', "
                strCDRInsert = strCDRInsert & "'" & strRARouteName & "', "
                strCDRInsert = strCDRInsert & "'" & Replace(dstGetRouteArchive.Tables(0).Rows(i).Item("RADefaultDriverID").ToString, "'", "''") & "', "
                strCDRInsert = strCDRInsert & "'" & strLastName & "', "
                strCDRInsert = strCDRInsert & "'" & strDriverMessage & "', "
                strCDRInsert = strCDRInsert & "'" & Replace(dstGetRouteArchive.Tables(0).Rows(i).Item("RAStation").ToString, "'", "''") & "', "
                ' RAChecked goes into the statement unquoted, as the 1 or 0 of fixBoolean.
                strCDRInsert = strCDRInsert & "" & fixBoolean(dstGetRouteArchive.Tables(0).Rows(i).Item("RAChecked")) & ", "
                ' RADate goes back in its string form without quote doubling, so the inserted date
                ' depends on how the value converts to text.
                strCDRInsert = strCDRInsert & "'" & dstGetRouteArchive.Tables(0).Rows(i).Item("RADate") & "'"
                strCDRInsert = strCDRInsert & ")"
                insCommand.CommandText = strCDRInsert
                Try
                    ' A failed insert is shown and the loop moves on to the next route.
                    dadInsert.InsertCommand.ExecuteNonQuery()
                    strCDRInsert = ""

                Catch ex As Exception
                    MessageBox.Show("PopulateCurrentDayRoutesFromArchive insert CurrentDayRoutes" & vbCrLf & "MSG: " & ex.Message)
                End Try


            End If

            ' The previous ID is updated for every row, skipped ones included, which keeps the
            ' duplicate check working through runs longer than two.
            strOldRouteID = strRARouteID
        Next


        Dim cmdSelect As New OdbcCommand
        Dim strSQL As String

        strSQL = "select * from CurrentDayRoutes"

        'set the selectcommand for the odbcdataadapter
        dadCurrentDayRoutesDisplay.SelectCommand = cmdSelect
        'set the commandtext for the select command
        dadCurrentDayRoutesDisplay.SelectCommand.CommandText = strSQL
        'set the connection for the select command
        dadCurrentDayRoutesDisplay.SelectCommand.Connection = OdbcConnection1
        'open the database
        If dadCurrentDayRoutesDisplay.SelectCommand.Connection.State <> ConnectionState.Open Then
            dadCurrentDayRoutesDisplay.SelectCommand.Connection.Open()
        End If
        ' The display dataset is not cleared here, unlike in hfrmDefaultRoutes_Closed and
        ' MoveRoutesToArchive, so this fill is added to whatever it already held.
        dadCurrentDayRoutesDisplay.Fill(dstCurrentDayRoutesDisplay)

        i = 0
        strCDRInsert = Nothing
        ' Only the local command and adapter are disposed; OdbcConnection1 stays open for the
        ' other methods.
        insCommand.Dispose()
        insCommand = Nothing
        dadInsert.Dispose()
        dadInsert = Nothing
        strDriverMessage = Nothing
        strLastName = Nothing
        strRARouteName = Nothing

    End Sub
    ''' <summary>
    ''' Inserts one CurrentDayRoutes row for each row of dstDefaultRoutes.Tables(0), stamped with a
    ''' sync ID, this host as station, a checked flag of 1 and today's date, then reloads the
    ''' display dataset and marks the routes as populated. It relies on GetDefaultRoutes having
    ''' filled dstDefaultRoutes first.
    ''' </summary>
    Public Sub PopulateCurrentDayRoutes()

        Dim strCDRInsert As String
        Dim i As Int32
        Dim strDriverMessage As String
        Dim strLastName As String

        Dim strRouteName As String
        Dim strSyncID As String

        Dim insCommand As OdbcCommand
        Dim dadInsert As New OdbcDataAdapter

        insCommand = New OdbcCommand
        insCommand.Connection = OdbcConnection1

        dadInsert.InsertCommand = insCommand

        If dadInsert.InsertCommand.Connection.State = ConnectionState.Closed Then
            dadInsert.InsertCommand.Connection.Open()
        End If
        ' AllowRefresh stays False for the whole insert loop and the display refill, and is set
        ' back to True only at the end.
        AllowRefresh = False
        For i = 0 To dstDefaultRoutes.Tables(0).Rows.Count - 1
            ' The counter is a class field that goes up for every row, even when its insert fails;
            ' for example, host PC1 with the counter at 0 gives PC1-CDR-1, then PC1-CDR-2.
            intCDRSyncCount += 1
            strSyncID = strHostname & "-CDR-" & intCDRSyncCount.ToString

            'create, fill and execute the insert statement

            If IsDBNull(dstDefaultRoutes.Tables(0).Rows(i).Item("RouteName")) Then
                strRouteName = ""
            Else
                strRouteName = Replace(dstDefaultRoutes.Tables(0).Rows(i).Item("RouteName"), "'", "''")
            End If
            If IsDBNull(dstDefaultRoutes.Tables(0).Rows(i).Item("LastName")) Then
                strLastName = ""
            Else
                strLastName = Replace(dstDefaultRoutes.Tables(0).Rows(i).Item("LastName"), "'", "''")
            End If
            If IsDBNull(dstDefaultRoutes.Tables(0).Rows(i).Item("DriverMessage")) Then
                strDriverMessage = ""
            Else
                strDriverMessage = Replace(dstDefaultRoutes.Tables(0).Rows(i).Item("DriverMessage"), "'", "''")
            End If
            strCDRInsert = "insert into CurrentDayRoutes (CDRSyncID, CDRRouteID, CDRRouteName, CDRDefaultDriverID, CDRDriverLastName, CDRDriverMessage, CDRStation, CDRChecked, CDRDate) "
            strCDRInsert = strCDRInsert & "values ("
            strCDRInsert = strCDRInsert & "'" & strSyncID & "', "
            strCDRInsert = strCDRInsert & "'" & Replace(dstDefaultRoutes.Tables(0).Rows(i).Item("RouteID").ToString, "'", "''") & "', "
            strCDRInsert = strCDRInsert & "'" & strRouteName & "', "
            strCDRInsert = strCDRInsert & "'" & Replace(dstDefaultRoutes.Tables(0).Rows(i).Item("DefaultDriverID").ToString, "'", "''") & "', "
            strCDRInsert = strCDRInsert & "'" & strLastName & "', "
            strCDRInsert = strCDRInsert & "'" & strDriverMessage & "', "
            ' The station column takes this machine's hostname rather than any value from the
            ' default route.
            strCDRInsert = strCDRInsert & "'" & strHostname & "', "
            ' Every route inserted here starts with CDRChecked set to 1.
            strCDRInsert = strCDRInsert & "" & CInt(1) & ", "
            ' The date is today's date in its default string form, the same form that
            ' PopulateCurrentDayRoutesFromArchive later matches against RADate.
            strCDRInsert = strCDRInsert & "'" & Today & "'"
            strCDRInsert = strCDRInsert & ")"


            insCommand.CommandText = strCDRInsert
            Try
                dadInsert.InsertCommand.ExecuteNonQuery()

            Catch ex As Exception
                MessageBox.Show("PopulateCurrentDayRoutes insert CurrentDayRoutes" & vbCrLf & "MSG: " & ex.Message)
            End Try


            strCDRInsert = ""

        Next

        Dim cmdSelect As New OdbcCommand
        Dim strSQL As String

        strSQL = "select * from CurrentDayRoutes"

        'set the selectcommand for the odbcdataadapter
        dadCurrentDayRoutesDisplay.SelectCommand = cmdSelect
        'set the commandtext for the select command
        dadCurrentDayRoutesDisplay.SelectCommand.CommandText = strSQL
        'set the connection for the select command
        dadCurrentDayRoutesDisplay.SelectCommand.Connection = OdbcConnection1
        'open the database
        If dadCurrentDayRoutesDisplay.SelectCommand.Connection.State <> ConnectionState.Open Then
            dadCurrentDayRoutesDisplay.SelectCommand.Connection.Open()
        End If
        dadCurrentDayRoutesDisplay.Fill(dstCurrentDayRoutesDisplay)

        ' blnCDRPopulated is set even if some inserts failed, since those failures are only shown.
        blnCDRPopulated = True
        AllowRefresh = True
        i = 0
        strCDRInsert = Nothing
        insCommand.Dispose()
        insCommand = Nothing
        dadInsert.Dispose()
        dadInsert = Nothing
        strDriverMessage = Nothing
        strLastName = Nothing
        strRouteName = Nothing

    End Sub

    ''' <summary>
    ''' Runs only when intCDRCountFromClient is 0; it loads vDefaultRoutes into dstDefaultRoutes,
    ''' creates today's CurrentDayRoutes rows from it, and opens the routes window.
    ''' </summary>
    Public Sub GetDefaultRoutes()
        If intCDRCountFromClient = 0 Then
            Dim cmdNew As New OdbcCommand
            Dim strSQL As String

            strSQL = "SELECT * FROM vDefaultRoutes"

            'set the selectcommand for the odbcdataadapter
            dadDefaultRoutes.SelectCommand = cmdNew
            'set the connection for the selectcommand
            dadDefaultRoutes.SelectCommand.Connection = OdbcConnection1
            'set the commandtext for the selectcommand
            dadDefaultRoutes.SelectCommand.CommandText = strSQL
            'open the database
            If dadDefaultRoutes.SelectCommand.Connection.State <> ConnectionState.Open Then
                dadDefaultRoutes.SelectCommand.Connection.Open()
            End If
            ' The menu item is disabled before the fill, and the routes window's close handler
            ' keeps it disabled, so default routes are loaded at most once through this menu.
            Me.mnuDefaultRoutes.Enabled = False
            Try
                ' The rows go into a table named vDefaultRoutes, while PopulateCurrentDayRoutes
                ' reads Tables(0); these are the same only while the dataset has no earlier table.
                dadDefaultRoutes.Fill(dstDefaultRoutes, "vDefaultRoutes")
            Catch ex As Exception
                MessageBox.Show("GetDefaultRoutes FILL dstDefaultRoues from vDefaultRoutes Catch-22 jqd" & vbCrLf & "MSG: " & vbCrLf & ex.Message & vbCrLf & "Stack: " & vbCrLf & ex.StackTrace)
            End Try

            ' This still runs after a failed fill, and then inserts whatever rows dstDefaultRoutes
            ' holds, which may be none.
            Call PopulateCurrentDayRoutes()
            Call ShowRoutes()

            'reinitialize resources
            cmdNew.Dispose()
            cmdNew = Nothing
            strSQL = Nothing
        Else

        End If
    End Sub
    ''' <summary>
    ''' Opens frmDefaultRoutes as an MDI child of this form and wires its Closed event to
    ''' hfrmDefaultRoutes_Closed, which reads the form's updated route and driver arrays.
    ''' </summary>
    Public Sub ShowRoutes()

        blnWindowOpen = True
        Dim frmDefaultRoutes As New ObsaRex.frmDefaultRoutes
        If blnDayStarted = True Then
            'disable the button to change routes
            frmDefaultRoutes.btnSetRoutes.Text = "Change Route(s)"
            ' Once the day has started, the button is relabelled and disabled, so routes can be
            ' viewed but not set from this window.
            frmDefaultRoutes.btnSetRoutes.Enabled = False
        End If
        frmDefaultRoutes.MdiParent = Me
        ' The Parent of an MDI child is the form's MdiClient control, so this renames that control
        ' to this form's name.
        frmDefaultRoutes.Parent.Name = Me.Name
        frmDefaultRoutes.Show()


        AddHandler frmDefaultRoutes.Closed, AddressOf hfrmDefaultRoutes_Closed
    End Sub


    Public Sub ShowRoute()

        blnWindowOpen = True

        Dim frmEditRoute As New ObsaRex.frmRouteEdit
        frmEditRoute.MdiParent = Me
        ' The edit form is seeded with the first two characters of frmSourceRoute's title, so that
        ' title must be at least two characters long or Substring throws.
        frmEditRoute.txtInput.Text = frmSourceRoute.Text.Substring(0, 2)
        frmEditRoute.Show()
        ' Closing the edit form runs hfrmOneTimePickup_Closed, not a route-specific handler.
        AddHandler frmEditRoute.Closed, AddressOf hfrmOneTimePickup_Closed

    End Sub

    ''' <summary>
    ''' After the customer window closes, the customer list is reloaded and focus returns to the
    ''' customer ID box.
    ''' </summary>
    Public Sub hfrmCustomer_Closed(ByVal sender As Object, ByVal e As System.EventArgs)
        blnWindowOpen = False
        GetCustomers()
        Me.txtCustomerID.Focus()
        sender = Nothing
    End Sub

    ''' <summary>
    ''' Runs when the routes window closes: it reads the updated route IDs and driver names from
    ''' that form, writes each name into every open child window whose title starts with the
    ''' matching route ID, reloads CurrentDayRoutes into the display dataset, and sets the menu
    ''' items for the current state of the day.
    ''' </summary>
    Public Sub hfrmDefaultRoutes_Closed(ByVal sender As Object, ByVal e As System.EventArgs)
        'SM Variables

        Dim i As Int32
        Dim j As Int32
        Dim arrUpdatedDriverIDs() As Object
        Dim arrUpdatedDriverNames() As Object
        Dim arrUpdatedRouteIDs() As Object
        Dim strSQL As String

        blnWindowOpen = False
        'enable/disable the menu items
        '-----------------------------
        Me.mnuDefaultRoutes.Enabled = False
        Me.mnuEditRoutes.Enabled = True

        '----------------------------
        'populate the datasets with the data from the frmDefaultRoutes class
        Try
            ' sender is typed Object, so these reads are late-bound; if any fails, the remaining
            ' arrays stay Nothing and the error is dropped.
            arrUpdatedRouteIDs = sender.arrUpdatedRouteIDs
            arrUpdatedDriverNames = sender.arrUpdatedDriverNames
            arrUpdatedDriverIDs = sender.arrUpdatedDriverIDs
        Catch ex As Exception
        End Try

        Try
            ' UBound on a Nothing array throws, and the Catch then gives each array a single empty
            ' element, so the loop below does not run.
            UBound(arrUpdatedRouteIDs)
        Catch ex As Exception
            ReDim Preserve arrUpdatedRouteIDs(0)
            ReDim Preserve arrUpdatedDriverNames(0)
            ReDim Preserve arrUpdatedDriverIDs(0)

        End Try

        ' The loop runs to UBound minus 1; for example, three route IDs (UBound 2) visit indexes 0
        ' and 1 only.
        For i = 0 To UBound(arrUpdatedRouteIDs) - 1


            For j = 0 To Me.MdiChildren.Length - 1

                ' Every open MDI child's title must be at least two characters long, or Substring
                ' throws here and ends the handler.
                If Me.MdiChildren(j).Text.Substring(0, 2) = arrUpdatedRouteIDs(i) Then
                    If IsDBNull(arrUpdatedDriverNames(i)) Then
                        ' Controls(3) is the fourth control of the child window by position, so
                        ' the driver name lands wherever that control is in the child's
                        ' collection.
                        Me.MdiChildren(j).Controls(3).Text = ""
                    Else
                        Me.MdiChildren(j).Controls(3).Text = arrUpdatedDriverNames(i)
                    End If
                End If
            Next

        Next
        Dim cmdSelect As New OdbcCommand


        '----------------------
        'Fill the Current Day Routes Display data dataset
        strSQL = "select * from CurrentDayRoutes"
        Try
            ' The dataset is cleared first so the refill replaces the rows instead of adding to
            ' them; errors in the clear, open and fill steps are all dropped.
            dstCurrentDayRoutesDisplay.Clear()

        Catch ex As Exception
        End Try

        'set the selectcommand for the odbcdataadapter
        dadCurrentDayRoutesDisplay.SelectCommand = cmdSelect
        'set the commandtext for the select command
        dadCurrentDayRoutesDisplay.SelectCommand.CommandText = strSQL
        'set the connection for the select command
        dadCurrentDayRoutesDisplay.SelectCommand.Connection = OdbcConnection1
        'open the database
        Try
            If dadCurrentDayRoutesDisplay.SelectCommand.Connection.State <> ConnectionState.Open Then
                dadCurrentDayRoutesDisplay.SelectCommand.Connection.Open()
            End If

        Catch ex As Exception
        End Try
        Try
            dadCurrentDayRoutesDisplay.Fill(dstCurrentDayRoutesDisplay)
        Catch ex As Exception
        End Try

        'enable/disable menu items
        If blnDayStarted = True Then
            ' Start of Day is offered only while blnDayStarted is False.
            mnuStartOfDay.Enabled = False
        Else
            mnuStartOfDay.Enabled = True
        End If

        'reinitialize
        arrUpdatedRouteIDs = Nothing
        arrUpdatedDriverNames = Nothing
        arrUpdatedDriverIDs = Nothing
        i = Nothing
        j = Nothing
    End Sub

    ''' <summary>
    ''' Deletes every row of PickupArchive through its own connection built from strLocalConnection,
    ''' not OdbcConnection1. A failed delete is shown.
    ''' </summary>
    Public Sub EmptyArchive()
        Dim cmdEmpty As OdbcCommand
        Dim cnnEmpty As OdbcConnection
        Dim dadEmptyArchive As OdbcDataAdapter
        Dim strSELECTSQL As String
        Dim strSQL As String


        strSELECTSQL = "select * from PickupArchive"
        strSQL = "delete PickupArchive"
        cnnEmpty = New OdbcConnection(strLocalConnection)
        dadEmptyArchive = New OdbcDataAdapter(strSELECTSQL, cnnEmpty)
        cmdEmpty = New OdbcCommand

        'open the database
        If dadEmptyArchive.SelectCommand.Connection.State = ConnectionState.Closed Then
            dadEmptyArchive.SelectCommand.Connection.Open()
        End If

        ' The delete command uses the same cnnEmpty that was opened through the select command, so
        ' the next state check finds it already open.
        dadEmptyArchive.DeleteCommand = cmdEmpty
        dadEmptyArchive.DeleteCommand.CommandText = strSQL
        dadEmptyArchive.DeleteCommand.Connection = cnnEmpty


        'open the database
        If dadEmptyArchive.DeleteCommand.Connection.State = ConnectionState.Closed Then
            dadEmptyArchive.DeleteCommand.Connection.Open()
        End If

        Try
            dadEmptyArchive.DeleteCommand.ExecuteNonQuery()
        Catch ex As Exception
            MessageBox.Show("EmptyArchive delete PickupArchive" & vbCrLf & "MSG: " & ex.Message)
        End Try


        'reinitialize
        strSELECTSQL = Nothing
        strSQL = Nothing

        ' Disposing cnnEmpty also closes it, which leaves the shared OdbcConnection1 untouched.
        cnnEmpty.Dispose()
        cnnEmpty = Nothing
        dadEmptyArchive.Dispose()
        dadEmptyArchive = Nothing
        cmdEmpty.Dispose()
        cmdEmpty = Nothing
    End Sub
    ''' <summary>
    ''' Runs sp_movetoarchive on OdbcConnection1. A failure is shown and returns False.
    ''' </summary>
    Public Function MoveToArchive() As Boolean

        Dim cmdSelect As New OdbcCommand

        cmdSelect.Connection = OdbcConnection1
        cmdSelect.CommandType = CommandType.StoredProcedure
        cmdSelect.CommandText = "sp_movetoarchive"

        ' The shared connection is opened if needed and left open after the call, like in the
        ' other methods here.
        If cmdSelect.Connection.State <> ConnectionState.Open Then
            cmdSelect.Connection.Open()
        End If

        Try
            cmdSelect.ExecuteNonQuery()
        Catch ex As Exception
            MessageBox.Show("MoveToArchive Execute sp_movetoarchive" & vbCrLf & "MSG: " & ex.Message)
            Return False
        End Try
        Return True
    End Function


    ''' <summary>
    ''' Reloads CurrentDayRoutes into dstCurrentDayRoutesDisplay and inserts each of its rows into
    ''' RouteArchive, column for column, as the reverse of PopulateCurrentDayRoutesFromArchive.
    ''' CurrentDayRoutes itself is not emptied.
    ''' </summary>
    Public Sub MoveRoutesToArchive()

        Dim cmdSelect As OdbcCommand
        Dim cmdInsert As OdbcCommand
        Dim cmdDisplaySelect As OdbcCommand
        Dim dadMoveToArchive As New OdbcDataAdapter
        Dim iCount As Int32
        Dim strARDriverLastName As String
        Dim strARDriverMessage As String
        Dim strSELECTSQL As String

        cmdSelect = New OdbcCommand


        cmdDisplaySelect = New OdbcCommand
        cmdSelect.Connection = OdbcConnection1
        dadMoveToArchive.SelectCommand = cmdSelect


        cmdInsert = New OdbcCommand
        cmdInsert.Connection = OdbcConnection1
        dadMoveToArchive.InsertCommand = cmdInsert


        If dadMoveToArchive.InsertCommand.Connection.State <> ConnectionState.Open Then
            dadMoveToArchive.InsertCommand.Connection.Open()
        End If

        ' Clearing first means Tables(0) holds only the rows from the fill below.
        dstCurrentDayRoutesDisplay.Clear()

        cmdDisplaySelect.Connection = OdbcConnection1
        cmdDisplaySelect.CommandText = "select * from CurrentDayRoutes"
        dadCurrentDayRoutesDisplay.SelectCommand = cmdDisplaySelect

        If dadCurrentDayRoutesDisplay.SelectCommand.Connection.State <> ConnectionState.Open Then
            dadCurrentDayRoutesDisplay.SelectCommand.Connection.Open()
        End If

        Try
            ' A failed fill is dropped here; the loop then works on whatever Tables(0) holds, or
            ' ends at once through the outer Catch if there is no table.
            dadCurrentDayRoutesDisplay.Fill(dstCurrentDayRoutesDisplay)
        Catch ex As Exception
        End Try


        ' A missing table or a bad row ends the whole loop silently, while a failed insert is shown
        ' and skips only that row.
        Try
            For iCount = 0 To dstCurrentDayRoutesDisplay.Tables(0).Rows.Count - 1

                If IsDBNull(dstCurrentDayRoutesDisplay.Tables(0).Rows(iCount).Item("CDRDriverLastName")) Then
                    strARDriverLastName = ""
                Else
                    ' Names and messages are read as they are here and have their quotes doubled
                    ' only while the statement is built.
                    strARDriverLastName = dstCurrentDayRoutesDisplay.Tables(0).Rows(iCount).Item("CDRDriverLastName")
                End If

                If IsDBNull(dstCurrentDayRoutesDisplay.Tables(0).Rows(iCount).Item("CDRDriverMessage")) Then
                    strARDriverMessage = ""
                Else
                    strARDriverMessage = dstCurrentDayRoutesDisplay.Tables(0).Rows(iCount).Item("CDRDriverMessage")
                End If

                'create, fill and execute the insert statement
                strSELECTSQL = "insert into RouteArchive (RARouteID, RARouteName, RADefaultDriverID, RADriverLastName, RADriverMessage, RAStation, RAChecked, RADate) "
                strSELECTSQL = strSELECTSQL & "values ("
                strSELECTSQL = strSELECTSQL & "'" & Replace(dstCurrentDayRoutesDisplay.Tables(0).Rows(iCount).Item("CDRRouteID").ToString, "'", "''") & "', "
                strSELECTSQL = strSELECTSQL & "'" & Replace(dstCurrentDayRoutesDisplay.Tables(0).Rows(iCount).Item("CDRRouteName").ToString, "'", "''") & "', "
                strSELECTSQL = strSELECTSQL & "'" & Replace(dstCurrentDayRoutesDisplay.Tables(0).Rows(iCount).Item("CDRDefaultDriverID").ToString, "'", "''") & "', "
                strSELECTSQL = strSELECTSQL & "'" & Replace(strARDriverLastName, "'", "''") & "', "
                strSELECTSQL = strSELECTSQL & "'" & Replace(strARDriverMessage, "'", "''") & "', "
                strSELECTSQL = strSELECTSQL & "'" & Replace(dstCurrentDayRoutesDisplay.Tables(0).Rows(iCount).Item("CDRStation").ToString, "'", "''") & "', "
                ' CDRChecked goes in unquoted, as the value fixBoolean gives for it.
                strSELECTSQL = strSELECTSQL & "" & fixBoolean(dstCurrentDayRoutesDisplay.Tables(0).Rows(iCount).Item("CDRChecked")) & ", "
                ' CDRDate goes back in its string form without quote doubling, so the archived
                ' date depends on how the value converts to text.
                strSELECTSQL = strSELECTSQL & "'" & dstCurrentDayRoutesDisplay.Tables(0).Rows(iCount).Item("CDRDate") & "'"
                strSELECTSQL = strSELECTSQL & ")"
                dadMoveToArchive.InsertCommand.CommandText = strSELECTSQL
                Try
                    dadMoveToArchive.InsertCommand.ExecuteNonQuery()
                    strSELECTSQL = ""
                Catch ex As Exception
                    MessageBox.Show("MoveRoutesToArchive insert RouteArchive" & vbCrLf & "MSG: " & ex.Message)
                End Try
            Next


        Catch ex As Exception

        End Try

        ' strPath is a class field, so this clears it for the whole form, not just for this
        ' method.
        strPath = Nothing

        dadMoveToArchive.Dispose()
        dadMoveToArchive = Nothing

        iCount = Nothing



        cmdSelect.Dispose()
        cmdSelect = Nothing

        cmdInsert.Dispose()
        cmdInsert = Nothing
        strSELECTSQL = Nothing
    End Sub

End Class
