' Starts the dispatch window and keeps it in step with a shared SQL Server database. On the first
' paint the window checks for a duplicate instance. BeginOperations then reads the connection
' string from dispatch.ini, probes both ODBC connections, loads customers and the current-day
' tables, and starts two timers. The 500 ms timer rotates among CheckRoutes, CheckPickups and
' CheckCustomers. Each of these opens its own connection, finds rows from other stations that are
' not yet checked, refreshes the matching MDI route windows through Invoke and marks those rows
' checked. Timer handlers run on thread-pool threads, so status text goes through the shared
' strSystemMessage field, which the 10 ms timer copies to the status bar on the window's thread.
Imports System.Data.Odbc
Imports Nini.Ini
Imports System.Timers

Partial Public Class mainwindow
    Inherits System.Windows.Forms.Form

#Region "     Shared Vars"

#End Region

    Public Sub mainwindow_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Records the working directory at load time. The ini file is later opened by the relative
        ' path .\dispatch.ini, which resolves against this same process directory.
        strPathToIniFile = System.IO.Directory.GetCurrentDirectory.ToString
    End Sub

    Protected Overrides Sub OnPaint(ByVal e As System.Windows.Forms.PaintEventArgs)
        ' Startup runs on the first paint instead of in Load, so the window is already drawn
        ' before the slow database work begins. blnFirstLoad is cleared before that work starts,
        ' so a repaint while it runs does not start it again.
        If blnFirstLoad Then
            System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.WaitCursor
            blnFirstLoad = False

            ' DO STARTUP CHORES
            blnDispatchAlreadyRunning = IsAlreadyRunning()

            ' BEGIN THE PROGRAM OPERATIONS
            BeginOperations()


        End If
    End Sub

    ' LOADING CONNECTION STRING FROM INI
    Public Function LoadConnStringFromIni()
        Dim ini As New IniDocument
        Dim strGuts As String
        Dim strPw As String
        Dim strUser As String
        Dim strDbName As String
        Dim strServer As String
        Dim strEnv As String

        strGuts = ""

        ' The path is relative, so it resolves against the current directory, not the folder the
        ' executable is in.
        ini.Load(".\dispatch.ini")
        With ini
            ' The env value in the Environment section names which key of the DbName section to
            ' read; for example, env = test would read the test entry under DbName.
            strEnv = .Sections("Environment").GetValue("env")
            strDbName = .Sections("DbName").GetValue(strEnv)
            strServer = .Sections("Server").GetValue("key")
            strUser = .Sections("User").GetValue("usr")
            strPw = .Sections("User").GetValue("pw")
        End With

        ' When the Server key names the development host, a fixed Windows-authentication string
        ' with a fixed database is returned, and the ini's database name, user and password are
        ' ignored. Any other server gets an SQL-login string built from the ini values.
        If strServer = "devdb.example" Then
            strGuts = "Driver={SQL Server};Server=" & "devdb.example" & ";Database=" & "gardadex_development" & ";Trusted_Connection=Yes;"
        Else
            strGuts = "Provider=SQLOLEDB;Driver={SQL Server};Server="
            strGuts = strGuts & strServer
            strGuts = strGuts & "; Initial Catalog=" & strDbName
            strGuts = strGuts & ";Uid=" & strUser
            strGuts = strGuts & ";PWD=" & strPw
        End If

        LoadConnStringFromIni = strGuts
    End Function

    Private Sub mainwindow_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Validated
        Me.Show()
    End Sub

    Public Shared Function IsAlreadyRunning() As Boolean

        ' Obtain a reference to the current Process instance.
        Dim current As Process = Process.GetCurrentProcess
        ' Candidate processes are found by executable name without extension.
        Dim runningProcess As Process
        Dim moduleName As String = _
            current.MainModule.ModuleName
        Dim moduleToMonitor As String = _
            System.IO.Path.GetFileNameWithoutExtension( _
                moduleName)

        ' Loop through the running processes in with the same name 
        For Each runningProcess In Process.GetProcessesByName( _
            moduleToMonitor)
            'require proper module details
            If runningProcess.Id <> current.Id Then


                ' we have to use the module filename and the current processes
                ' filename to check that they match
                ' and also to avoid problems with 
                ' processes running under the same name
                If runningProcess.MainModule.FileName = _
                    current.MainModule.FileName Then
                    'another instance is already running:
                    'in this case, terminate this one
                    current.Kill()
                    ' Kill is called on this process itself before the flag is set, so a duplicate
                    ' start ends here. When no match is found, the function returns its default
                    ' value, False.
                    IsAlreadyRunning = True
                    Exit For
                End If
            End If
        Next
    End Function

    Public Function CheckSyncIDs() As Boolean

        Dim SetSyncCommand As New OdbcCommand
        SetSyncCommand.Connection = OdbcConnection1

        SetSyncCommand.CommandType = CommandType.StoredProcedure
        SetSyncCommand.CommandText = "Execute p_refresh_syncids"
        ' OdbcConnection1 is the window's shared connection. It is opened if closed and left open,
        ' and GetCurrentDayRoutesCount later uses it during startup.
        If SetSyncCommand.Connection.State <> ConnectionState.Open Then
            SetSyncCommand.Connection.Open()
        End If


        Try
            SetSyncCommand.ExecuteNonQuery()
        Catch ex As Exception
            MessageBox.Show("CheckSyncIDs exec p_refresh_syncids " & vbCrLf & _
                "Msg: " & ex.Message())
        End Try
        ' The result is True whether or not the procedure ran; a failure is reported only in the
        ' message box.
        Return True
    End Function

    ' CONNECTION STUFF
    Public Sub BeginOperations()
        'start the timers
        StartSystemMessagesTimer()

        ' The status-bar timer was started first, so the messages set below can appear while
        ' startup is still running.
        strLocalConnection = LoadConnStringFromIni()

        ' see if we can connect to the database
        If Me.OdbcConnection1.State <> ConnectionState.Open Then
            Me.OdbcConnection1.ConnectionString = strLocalConnection
            Me.OdbcConnection2.ConnectionString = strLocalConnection
            Try
                ' A 2-second timeout makes the probe fail quickly when the server cannot be
                ' reached, and on failure End stops the whole application. After a successful
                ' probe, both connections are closed and set back to 15 seconds for normal use.
                Me.OdbcConnection1.ConnectionTimeout = 2
                Me.OdbcConnection1.Open()
                Me.OdbcConnection2.ConnectionTimeout = 2
                Me.OdbcConnection2.Open()

            Catch ex As Exception
                MessageBox.Show("The database is missing. Please Contact the Administrator." & vbCrLf & _
                                "Msg: " & ex.Message())
                End
            End Try
            Me.OdbcConnection1.Close()
            Me.OdbcConnection2.Close()
            OdbcConnection1.ConnectionTimeout = 15
            OdbcConnection2.ConnectionTimeout = 15
        End If

        ' GET HOST nAME
        strHostname = System.Net.Dns.GetHostName()


        If strMode <> "Network" Then
            blnConnected = False
        End If

        dteRoutesDate = Today()
        ' strDayOfWeek is set only for Monday to Friday; on Saturday or Sunday it keeps whatever
        ' value it already had.
        Select Case dteRoutesDate.DayOfWeek
            Case DayOfWeek.Monday
                strDayOfWeek = "Monday"
            Case DayOfWeek.Tuesday
                strDayOfWeek = "Tuesday"
            Case DayOfWeek.Wednesday
                strDayOfWeek = "Wednesday"
            Case DayOfWeek.Thursday
                strDayOfWeek = "Thursday"
            Case DayOfWeek.Friday
                strDayOfWeek = "Friday"
        End Select

        ' CALL FUNCTION TO MOVE THE WINDOW
        blnFormMoved = MoveMyForm()

        ' BRING PANEL TO FRONT
        Me.pnlAddPickup.BringToFront()

        ' Status text is shown only when the 10 ms timer picks it up. A message that is replaced
        ' before the next poll, such as "Setting Sync numbers..." followed at once by "Sync
        ' numbers done.", may never appear.
        strSystemMessage = "Checking Sync IDs..."

        ' CHECK SYNC IDs
        blnSyncIDsChecked = CheckSyncIDs()
        strSystemMessage = "Sync IDs done."

        strSystemMessage = "Setting Sync numbers..."

        strSystemMessage = "Sync numbers done."

        strSystemMessage = "Getting customers..."
        ' TRY TO GET CUSTOMERS
        GetCustomers()
        ' This code runs on the window's own thread, so the status bar can be set directly here
        ' instead of through strSystemMessage.
        Me.sbarMain.Text = "Customers done."
        strSystemMessage = "Checking local current day tables..."
        ' CHECK FOR CURRENTDAYROUTES & CURRENTDAYPICKUPS
        blnCurrentDayTablesChecked = CheckCurrentDayTables()

        ' START TIMER
        StartTimer()
        ' The polling timer is started last, so the checks do not run before customers and the
        ' current-day tables have been loaded.
        strSystemMessage = "Started timer."

        ' ===============================================================
        System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Default
    End Sub

    ' TIMER STUFF

    ' START
    Public Sub StartTimer()
        aTimer = New System.Timers.Timer
        ' Hook up the Elapsed event for the timer. 
        AddHandler aTimer.Elapsed, New System.Timers.ElapsedEventHandler(AddressOf OnTimer)
        ' At 500 ms per tick and three checks in rotation, each check runs at most once every 1.5
        ' seconds.
        aTimer.Interval = 500
        aTimer.Enabled = True
    End Sub

    ' ONTIMER
    Public Sub OnTimer(ByVal source As Object, ByVal e As System.Timers.ElapsedEventArgs)
        ' Static, so a skipped tick shows the count of the last tick that ran.
        Static intHowManyPickupsToday As Int16
        ' A tick does work only when refresh is allowed, no other tick is inside the checks and no
        ' dialog window is open. System.Timers ticks can overlap on pool threads, and
        ' blnTimerRunning stops two ticks from running checks at the same time.
        If AllowRefresh = True And blnTimerRunning = False And blnWindowOpen = False Then

            blnTimerRunning = True
            ' -----------------------------
            If intCheckRunning >= 3 Then
                intCheckRunning = 1
            Else
                intCheckRunning += 1
            End If

            Select Case intCheckRunning
                Case 1
                    CheckRoutes()
                Case 2
                    CheckPickups()
                Case 3
                    CheckCustomers()
            End Select
            ' The count of rows in the first table of the display data set is taken after the
            ' check and used for the status text.
            If dstCurrentDayPickupsDisplay.Tables(0).Rows.Count <> 0 Then
                intHowManyPickupsToday = dstCurrentDayPickupsDisplay.Tables(0).Rows.Count
            Else
                intHowManyPickupsToday = 0
            End If
            ' Clearing the flag and the skip counter together marks the end of a worked tick.
            blnTimerRunning = False
            intTimerRunningCount = 0
            HeartbeatCounter += 1
            ' HeartbeatCounter stays in the range 1 to 20. Mod 20 maps 20 to 0, which falls to
            ' Case Else, so the dotted heartbeat text appears on counts 5, 10 and 15 of every 20
            ' worked ticks.
            If HeartbeatCounter > 20 Then
                HeartbeatCounter = 1
            End If

            Select Case HeartbeatCounter Mod 20
                Case 5
                    strSystemMessage = "Pickups Today: " & intHowManyPickupsToday.ToString & "  Heartbeat ..."
                Case 10
                    strSystemMessage = "Pickups Today: " & intHowManyPickupsToday.ToString & "  Heartbeat ........."
                Case 15
                    strSystemMessage = "Pickups Today: " & intHowManyPickupsToday.ToString & "  Heartbeat ........................"
                Case Else
                    strSystemMessage = "Pickups Today: " & intHowManyPickupsToday.ToString
            End Select
        Else
            intTimerRunningCount += 1
            strSystemMessage = "Pickups Today: " & intHowManyPickupsToday.ToString
        End If
        ' Skipped ticks are counted, and after more than three in a row blnTimerRunning is
        ' cleared. At 500 ms per tick that is about 2 seconds, after which the next tick can enter
        ' the checks even if an earlier one is still running.
        If intTimerRunningCount > 3 Then
            blnTimerRunning = False
        End If

    End Sub
    ' END OF TIMER STUFF

#Region " SYSTEM MESSAGES TIMER STUFF"

    ' SYSTEM MESSAGES TIMER STUFF
    ' START
    Public Sub StartSystemMessagesTimer()
        sysTimer = New System.Timers.Timer
        ' Hook up the Elapsed event for the timer. 
        AddHandler sysTimer.Elapsed, New System.Timers.ElapsedEventHandler(AddressOf OnSystemMessagesTimer)
        ' Polled every 10 ms. The handler runs on a thread-pool thread, so CheckSystemMessages
        ' hands the text to the window's own thread.
        sysTimer.Interval = 10
        sysTimer.Enabled = True
    End Sub

    ' ONTIMER
    Public Sub OnSystemMessagesTimer(ByVal source As Object, ByVal e As System.Timers.ElapsedEventArgs)

        CheckSystemMessages()
    End Sub
    ' END OF TIMER STUFF

    Public Sub CheckSystemMessages()
        ' Len of Nothing is 0, so an unset field is skipped just like an empty one. The text is
        ' passed as the delegate argument, so clearing the field next does not change what is
        ' shown. BeginInvoke queues the update without waiting for it.
        If Len(strSystemMessage) > 0 Then
            sbarMain.BeginInvoke(New myDisplayMessageDelegate(Sub(Message) sbarMain.Text = Message), strSystemMessage)
            strSystemMessage = ""
        End If

    End Sub
#End Region


#Region "  CheckCustomers(), CheckPickups(), CheckRoutes(), & CheckCurrentDayTables()"

    Public Sub CheckCustomers()

        ' blnCheckingCustomers stays True while the count runs and is cleared on both the error
        ' path and the normal end.
        blnCheckingCustomers = True

        Dim dadGetCustomerCount As New OdbcDataAdapter
        Dim cmdGetCustomerCount As New OdbcCommand
        Dim ocnGetCustomerCount As New OdbcConnection
        Dim dstCustomerCount As New DataSet


        Dim strSQLCountCustomers As String
        Dim intCustomerCount As Integer = 0
        strSQLCountCustomers = "select count(*) from CUSTOMER"

        With ocnGetCustomerCount
            ' The connection is new on each call, so this pool-thread query does not share
            ' OdbcConnection1 or OdbcConnection2.
            .ConnectionString = strLocalConnection
        End With

        With dadGetCustomerCount
            .SelectCommand = cmdGetCustomerCount
            .SelectCommand.CommandText = strSQLCountCustomers
            .SelectCommand.Connection = ocnGetCustomerCount
            If .SelectCommand.Connection.State <> ConnectionState.Open Then
                .SelectCommand.Connection.Open()
            End If
            Try
                .Fill(dstCustomerCount, "CUSTOMER")
            Catch ex As Exception
                MessageBox.Show("exception in CheckCustomers-dstCustomerCount Catch22 dbg " & ex.Message)
                ocnGetCustomerCount.Dispose()
                blnCheckingCustomers = False
                Exit Sub
            End Try

        End With

        ' count(*) returns one row with one column, and that single value is read here as the
        ' total.
        intCustomerCount = CType(dstCustomerCount.Tables(0).Rows(0).Item(0), Integer)
        cmdGetCustomerCount.Dispose()
        cmdGetCustomerCount = Nothing
        ocnGetCustomerCount.Dispose()
        ocnGetCustomerCount = Nothing

        dstCustomerCount.Dispose()
        dstCustomerCount = Nothing

        dadGetCustomerCount.Dispose()
        dadGetCustomerCount = Nothing

        ' Only the row count is compared. If the count goes from 120 to 121, the list is reloaded
        ' through Invoke on the window's thread, which blocks until GetCustomers finishes. A
        ' change that leaves the count the same is not detected.
        If intPreviousCustomerCount <> intCustomerCount Then
            Me.Invoke(New myGetCustomersDelegate(AddressOf GetCustomers))
        End If

        intPreviousCustomerCount = intCustomerCount
        blnCheckingCustomers = False
        intCustomerCount = 0
        strSQLCountCustomers = Nothing

    End Sub


    Public Sub CheckPickups()
        Dim intCurrentDayPickupID As Integer
        Dim strCDPSyncID As String
        Dim strCDPDefaultRoute As String
        Dim intNthRow As Integer
        Dim intNthControl As Integer
        Dim dadPickupCount As New OdbcDataAdapter
        Dim cmdPickupCount As New OdbcCommand

        Dim strSQLPickupCount As String
        Dim strPrevRouteDisplay As String
        Dim ocnPickupCount As New OdbcConnection
        Dim strDestinationRouteControl As String

        Dim dstPickupCount As New DataSet
        Dim intUpdateIndex As Integer = 0
        Dim intPickupsCount As Integer

        ' Selects pickups entered at other stations that are not yet marked checked. The host name
        ' identifies this station, and a Nothing host name is passed to the parameter as an empty
        ' string.
        strSQLPickupCount = "SELECT CurrentDayPickupID, CDPDefaultRouteID, "
        strSQLPickupCount = strSQLPickupCount & "CDPPreviousRouteID, CDPStation, "
        strSQLPickupCount = strSQLPickupCount & "CDPChecked, CDPSyncID "
        strSQLPickupCount = strSQLPickupCount & " FROM CurrentDayPickups "
        strSQLPickupCount = strSQLPickupCount & "WHERE CDPStation <> ? "
        strSQLPickupCount = strSQLPickupCount & "AND CDPChecked = 0"

        With dadPickupCount
            .SelectCommand = cmdPickupCount

            .SelectCommand.CommandText = strSQLPickupCount
            .SelectCommand.Parameters.AddWithValue("@CDPStation", If(strHostname, ""))

            ' Each call uses its own connection, as CheckRoutes and CheckCustomers do, so a fill
            ' over OdbcConnection2 on the window's thread is not cut.
            ocnPickupCount.ConnectionString = strLocalConnection
            .SelectCommand.Connection = ocnPickupCount
            .SelectCommand.Connection.Open()

            Try
                If dstPickupCount Is Nothing Then
                    MessageBox.Show("dstPickupCount is nothing")
                    Exit Sub
                End If

                .Fill(dstPickupCount)
            Catch ex As Exception
                MessageBox.Show("CheckPickups dadPickupCount.Fill(dstPickupCount)" & _
                                "Catch-22 dbg" & vbCrLf & "MSG: " & vbCrLf & _
                                ex.Message)
                .SelectCommand.Connection.Close()
                Exit Sub
            End Try
            intPickupsCount = dstPickupCount.Tables(0).Rows.Count
            ' intUpdateIndex holds the row count and serves as the loop bound below.
            intUpdateIndex = intPickupsCount

            ' CLOSE PICKUPS CONNECTION
            .SelectCommand.Connection.Close()
            Dim cmdUpdatePickupCommand As New OdbcCommand

            ' The update command reuses the pickup connection, which was closed after the fill and
            ' is reopened before each update.
            .UpdateCommand = cmdUpdatePickupCommand
            .UpdateCommand.Connection = ocnPickupCount

            'GET PICKUPS AND ADD TO FORM CONTROL
            ' =================================================================
            If intPickupsCount > 0 Then
                ' GetPickups runs once on the window's thread, and this thread waits for it before
                ' the rows are matched to route windows.
                Me.Invoke(New myGetPickupsDelegate(AddressOf GetPickups))
                For intNthRow = 0 To intUpdateIndex - 1
                    strCDPDefaultRoute = dstPickupCount.Tables(0).Rows(intNthRow).Item("CDPDefaultRouteID")
                    ' strDestinationRouteControl holds the previous row's default route, and is
                    ' Nothing before the first row. A row whose route equals the route of the row
                    ' before it is skipped this pass, stays unchecked and is picked up on a later
                    ' tick. With routes 01, 01, 02, the second row is skipped.
                    If strCDPDefaultRoute <> strDestinationRouteControl Then
                        intCurrentDayPickupID = dstPickupCount.Tables(0).Rows(intNthRow).Item("CurrentDayPickupID")
                        strCDPSyncID = dstPickupCount.Tables(0).Rows(intNthRow).Item("CDPSyncID")
                        strCDPDefaultRoute = dstPickupCount.Tables(0).Rows(intNthRow).Item("CDPDefaultRouteID")
                        'check for preview route == null
                        If IsDBNull(dstPickupCount.Tables(0).Rows(intNthRow).Item("CDPPreviousRouteID")) Then
                            strPrevRouteDisplay = ""
                        Else
                            strPrevRouteDisplay = dstPickupCount.Tables(0).Rows(intNthRow).Item("CDPPreviousRouteID")
                        End If

                        For intNthControl = 0 To Me.MdiChildren.Length - 1
                            ' A route window is found by the first two characters of its title,
                            ' and a title shorter than two characters makes Substring throw. The
                            ' default route is tested first, so a window that matches both routes
                            ' is refreshed only as the destination.
                            If strCDPDefaultRoute = Me.MdiChildren(intNthControl).Text.Substring(0, 2) Then
                                frmDestinationRoute = Me.MdiChildren(intNthControl)
                                ' ShowPickups receives the route ID and the window, and runs on
                                ' that window's thread.
                                Me.MdiChildren(intNthControl).Invoke(New myDelegate(AddressOf ShowPickups), _
                                New Object() {frmDestinationRoute.Text.Substring(0, 2), frmDestinationRoute})

                                'Need to set flag to tell system that CDP record was acted on.
                                Dim strSQLCDPUpdate As String
                                ' The row is marked checked with the received time, so the select
                                ' above skips it on later ticks. Now is turned into text using the
                                ' current culture, and the database must be able to read that
                                ' format. A row matched by more than one window is updated once
                                ' for each window.
                                strSQLCDPUpdate = "UPDATE CurrentDayPickups "
                                strSQLCDPUpdate = strSQLCDPUpdate & "SET CDPChecked = 1, "
                                strSQLCDPUpdate = strSQLCDPUpdate & "    CDPReceivedTime = '" & Now & "' "
                                strSQLCDPUpdate = strSQLCDPUpdate & "WHERE CurrentDayPickupID = " & intCurrentDayPickupID
                                dadPickupCount.UpdateCommand.CommandText = strSQLCDPUpdate
                                If dadPickupCount.UpdateCommand.Connection.State <> ConnectionState.Open Then
                                    dadPickupCount.UpdateCommand.Connection.Open()
                                End If

                                Try
                                    dadPickupCount.UpdateCommand.ExecuteNonQuery()
                                    dadPickupCount.UpdateCommand.Connection.Close()
                                Catch ex As Exception
                                    MessageBox.Show("Checkpickups DefaultRoute Set CDPChecked = 1 " & _
                                      "Catch-22 dbg" & vbCrLf & "MSG: " & vbCrLf & ex.Message _
                                      & vbCrLf & "Stack: " & vbCrLf & ex.StackTrace)
                                End Try


                            ElseIf strPrevRouteDisplay = Me.MdiChildren(intNthControl).Text.Substring(0, 2) Then
                                '**********************************************

                                frmSourceRoute = Me.MdiChildren(intNthControl)

                                ' The window for the route the pickup came from is refreshed the
                                ' same way, and the row is marked checked.
                                Me.MdiChildren(intNthControl).Invoke(New myDelegate(AddressOf ShowPickups), _
                                    New Object() {frmSourceRoute.Text.Substring(0, 2), frmSourceRoute})

                                'Need to set flag to tell system that CDP record was acted on
                                Dim strSQLCDPUpdate As String
                                strSQLCDPUpdate = "UPDATE CurrentDayPickups "
                                strSQLCDPUpdate = strSQLCDPUpdate & "  SET CDPChecked = 1,"
                                strSQLCDPUpdate = strSQLCDPUpdate & "    CDPReceivedTime = '" & Now & "' "
                                strSQLCDPUpdate = strSQLCDPUpdate & "WHERE CurrentDayPickupID = " & intCurrentDayPickupID
                                dadPickupCount.UpdateCommand.CommandText = strSQLCDPUpdate
                                If dadPickupCount.UpdateCommand.Connection.State <> ConnectionState.Open Then
                                    dadPickupCount.UpdateCommand.Connection.Open()
                                End If

                                Try
                                    dadPickupCount.UpdateCommand.ExecuteNonQuery()
                                    dadPickupCount.UpdateCommand.Connection.Close()
                                Catch ex As Exception
                                    MessageBox.Show("Checkpickups PreviousRoute Set CDPChecked = 1 " & _
                                      "Catch-22 dbg" & vbCrLf & "MSG: " & vbCrLf & ex.Message _
                                      & vbCrLf & "Stack: " & vbCrLf & ex.StackTrace)
                                End Try

                            End If
                        Next intNthControl
                    End If
                    strDestinationRouteControl = strCDPDefaultRoute
                Next intNthRow ' row
            End If

            dstPickupCount.Clear()
            dstPickupCount.Dispose()
            dstPickupCount = Nothing
            cmdPickupCount.Dispose()
            cmdPickupCount = Nothing
            ocnPickupCount.Dispose()
            ocnPickupCount = Nothing
            dadPickupCount.Dispose()
            dadPickupCount = Nothing
            intNthRow = 0
            intNthControl = 0
            intPickupsCount = 0

            strSQLPickupCount = Nothing
            strCDPDefaultRoute = Nothing
            strPrevRouteDisplay = Nothing
            strDestinationRouteControl = Nothing
            intCurrentDayPickupID = 0
            strCDPSyncID = Nothing
            strCDPDefaultRoute = Nothing
            strCDPSyncID = Nothing

        End With
    End Sub

    Public Sub CheckRoutes()
        Dim cmdCheckRoutesCommand As New OdbcCommand
        Dim dadCheckRoutes As New OdbcDataAdapter
        Dim dstCheckRoutes As New DataSet("CurrentDayRoutes")
        Dim ocnLocalCurrentDayRoutesConnection As New OdbcConnection

        Dim intControl As Integer
        Dim intRow As Integer
        Dim strSqlText As String
        Dim strRouteID As String
        Dim strDriverLastName As String
        Dim strDriverMessage As String
        Dim intCurrentDayRouteID As Integer
        Dim strSyncID As String

        ' Selects routes changed at other stations that are not yet checked. The station name is
        ' passed as a parameter.
        strSqlText = "select CurrentDayRouteID, CDRRouteID, "
        strSqlText = strSqlText & " CDRDriverLastName, CDRDriverMessage, "
        strSqlText = strSqlText & " CDRStation, CDRChecked, CDRSyncID "
        strSqlText = strSqlText & "FROM CurrentDayRoutes "
        strSqlText = strSqlText & "where CDRStation <> ?"
        strSqlText = strSqlText & " and CDRChecked = " & 0 & ""

        ocnLocalCurrentDayRoutesConnection.ConnectionString = strLocalConnection
        dadCheckRoutes.SelectCommand = cmdCheckRoutesCommand
        dadCheckRoutes.SelectCommand.CommandText = strSqlText
        dadCheckRoutes.SelectCommand.Parameters.AddWithValue("@CDRStation", If(strHostname, ""))
        dadCheckRoutes.SelectCommand.Connection = ocnLocalCurrentDayRoutesConnection
        If dadCheckRoutes.SelectCommand.Connection.State <> ConnectionState.Open Then
            dadCheckRoutes.SelectCommand.Connection.Open()
        End If
        Try
            dadCheckRoutes.Fill(dstCheckRoutes, "CurrentDayRoutes")
        Catch ex As Exception
            MessageBox.Show("CheckRoutes() fill dstRouteCount Catch-22 dbg" & vbCrLf & "MSG: " & ex.Message)
            ocnLocalCurrentDayRoutesConnection.Dispose()
            Exit Sub
        End Try

        ' ============================================
        Dim cmdUpdateCurrentDayRoutesCommand As New OdbcCommand
        dadCheckRoutes.ContinueUpdateOnError = True
        dadCheckRoutes.UpdateCommand = cmdUpdateCurrentDayRoutesCommand
        dadCheckRoutes.UpdateCommand.CommandText = strSqlText
        dadCheckRoutes.UpdateCommand.Connection = ocnLocalCurrentDayRoutesConnection

        For intRow = 0 To dstCheckRoutes.Tables(0).Rows.Count - 1
            intCurrentDayRouteID = dstCheckRoutes.Tables(0).Rows(intRow).Item("CurrentDayRouteID")
            strSyncID = dstCheckRoutes.Tables(0).Rows(intRow).Item("CDRSyncID")
            strRouteID = dstCheckRoutes.Tables(0).Rows(intRow).Item("CDRRouteID")
            strDriverLastName = dstCheckRoutes.Tables(0).Rows(intRow).Item("CDRDriverLastName")
            Try
                ' A null driver message becomes an empty string, which clears the window's message
                ' control.
                If Not (IsDBNull(dstCheckRoutes.Tables(0).Rows(intRow).Item("CDRDriverMessage"))) Then
                    strDriverMessage = dstCheckRoutes.Tables(0).Rows(intRow).Item("CDRDriverMessage")
                Else
                    strDriverMessage = ""
                End If
            Catch ex As Exception
                MessageBox.Show("Checkroutes() testing strDriverMessage Catch-22 dbg")
            End Try

            For intControl = 0 To Me.MdiChildren.Length - 1
                ' Every MDI window whose first two title characters equal the route ID receives
                ' the driver name and message, and the route row is marked checked once for each
                ' such window.
                If strRouteID = Me.MdiChildren(intControl).Text.Substring(0, 2) Then
                    ' Relies on the route window's control order: index 3 gets the driver name and
                    ' index 0 the driver message. The timer runs this check on a thread-pool thread,
                    ' so they are set on the window's own thread through Invoke.
                    Dim frmRouteWindow As Form = Me.MdiChildren(intControl)
                    frmRouteWindow.Invoke(New MethodInvoker(Sub()
                                                                frmRouteWindow.Controls.Item(3).Text = strDriverLastName
                                                                frmRouteWindow.Controls.Item(0).Text = strDriverMessage
                                                            End Sub))
                    ' UPDATE CDR
                    Dim strSQLCDRUpdate As String
                    ' Setting CDRChecked = 1 keeps the row out of the next select. The connection
                    ' opened for the fill stays open for these updates until it is disposed below.
                    strSQLCDRUpdate = "UPDATE CurrentDayRoutes "
                    strSQLCDRUpdate = strSQLCDRUpdate & " SET CDRChecked = 1,"
                    strSQLCDRUpdate = strSQLCDRUpdate & " CDRReceivedTime =  '" & Now & "'"
                    strSQLCDRUpdate = strSQLCDRUpdate & " WHERE CurrentDayRouteID = " & intCurrentDayRouteID
                    dadCheckRoutes.UpdateCommand.CommandText = strSQLCDRUpdate 'Such as mark it sent
                    If dadCheckRoutes.UpdateCommand.Connection.State <> ConnectionState.Open Then
                        dadCheckRoutes.UpdateCommand.Connection.Open()
                    End If
                    Try
                        dadCheckRoutes.UpdateCommand.ExecuteNonQuery()
                    Catch ex As Exception
                        MessageBox.Show("Checkroutes() update, set cdrchecke= 1 Catch-22 dbg")
                    End Try
                End If
            Next intControl
        Next intRow

        dstCheckRoutes.Clear()
        dstCheckRoutes.Dispose()
        dstCheckRoutes = Nothing
        cmdCheckRoutesCommand.Dispose()
        cmdCheckRoutesCommand = Nothing
        ocnLocalCurrentDayRoutesConnection.Dispose()
        ocnLocalCurrentDayRoutesConnection = Nothing
        dadCheckRoutes.Dispose()
        dadCheckRoutes = Nothing


        intRow = 0
        intControl = 0
        strSqlText = Nothing
        strRouteID = Nothing
        strDriverLastName = Nothing
        strDriverMessage = Nothing
        intCurrentDayRouteID = 0
        strSyncID = Nothing
    End Sub


    Public Function CheckCurrentDayTables() As Boolean
        System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.WaitCursor
        Dim intCDTCount As Integer = 0
        Dim intCDPCount As Integer = 0
        ' Only the route count read here decides whether data from a previous session is treated
        ' as present.
        intCDTCount = GetCurrentDayRoutesCount()
        Dim strMessage, strTitle As String
        Dim SharedPickupDataIcon As MsgBoxStyle
        Dim SharedPickupDataResponse As MsgBoxResult
        If intCDTCount > 0 Or intCDPCount > 0 Then
            strMessage = "There is data from a previous session." & vbLf & _
            "Do you want to use it?" & vbLf & _
            "Click 'Yes' to use the data, 'No' to delete it."
            SharedPickupDataIcon = vbYesNo
            strTitle = "Previous Data Found"
            SharedPickupDataResponse = vbYes

            If SharedPickupDataResponse = vbYes Then ' Yes
                blnCDRPopulated = True
                blnCDPPopulated = True
                ' The leftover data is reused: routes are loaded, start items are set, and both
                ' tables are treated as synchronized.
                blnRoutesGotten = GetRoutes()
                SetStartItems()

                blnCurrentDayRoutesSynchronized = True
                blnCurrentDayPickupsSynchronized = True

            Else ' Not using previous shared data!!!
                ' MOVE OLD DATA AND DELETE LOCAL & SHARED DATA.
                MoveToArchive()
                CleanUpData()

                blnDayStarted = False
                mnuStartOfDay.Enabled = False
                mnuSaveWindowPositions.Enabled = True
                mnuCloseRoutes.Enabled = True
                mnuSetDispatchDate.Enabled = False
                mnuSelectDataSource.Enabled = False
                mnuDefaultRoutes.Enabled = True
                mnuEditRoutes.Enabled = True
                pnlAddPickup.Visible = True

                Activate()
                Me.pnlAddPickup.Focus()
                Me.txtCustomerID.Focus()

            End If
        Else
            ' With no leftover routes, both flags are set to False, so the function returns False.
            blnCurrentDayRoutesSynchronized = False
            blnCurrentDayPickupsSynchronized = False
        End If

        strMessage = Nothing
        strTitle = Nothing
        SharedPickupDataIcon = Nothing
        SharedPickupDataResponse = Nothing
        intCDTCount = 0
        intCDPCount = 0
        ' The function returns True only when both current-day tables are flagged as synchronized.
        If blnCurrentDayRoutesSynchronized = True AndAlso blnCurrentDayPickupsSynchronized = True Then
            CheckCurrentDayTables = True
        Else
            CheckCurrentDayTables = False
        End If
    End Function

    Public Function GetCurrentDayRoutesCount() As Integer
        Dim dadGetCurrentDayRoutesCount As New OdbcDataAdapter
        Dim cmdGetCurrentDayRoutesCount As New OdbcCommand
        Dim dstGetCurrentDayRoutesCount As New DataSet

        Dim intCurrentDayRoutesCount As Integer

        ' Uses the shared OdbcConnection1, which is opened if needed and left open.
        cmdGetCurrentDayRoutesCount.Connection = OdbcConnection1
        ' FOR USE WITH SQL STATEMENT.
        cmdGetCurrentDayRoutesCount.CommandText = "select count(*) from CurrentDayRoutes"

        dadGetCurrentDayRoutesCount.SelectCommand = cmdGetCurrentDayRoutesCount
        If dadGetCurrentDayRoutesCount.SelectCommand.Connection.State <> ConnectionState.Open Then
            dadGetCurrentDayRoutesCount.SelectCommand.Connection.Open()
        End If

        Try
            dadGetCurrentDayRoutesCount.Fill(dstGetCurrentDayRoutesCount)
        Catch ex As Exception
            MessageBox.Show("GetCurrentDayRoutesCount fill dstGetCurrentDayRoutesCount Catch-22 dbg" & ex.Message)
            ' A count that could not be read is taken as no routes, so startup goes on.
            Return 0
        End Try

        ' The count is the single value in the first row and first column of the result.
        intCurrentDayRoutesCount = dstGetCurrentDayRoutesCount.Tables(0).Rows(0).Item(0)

        dstGetCurrentDayRoutesCount = Nothing
        cmdGetCurrentDayRoutesCount = Nothing
        dadGetCurrentDayRoutesCount = Nothing
        GetCurrentDayRoutesCount = intCurrentDayRoutesCount
    End Function

    Public Function GetCurrentDayPickupsCount() As Integer
        Dim dadGetCurrentDayPickupsCount As New OdbcDataAdapter
        Dim cmdGetCurrentDayPickupsCount As New OdbcCommand
        Dim dstGetCurrentDayPickupsCount As New DataSet


        Dim intCurrentDayPickupsCount As Integer

        ' Works the same way as the route count: it uses the shared OdbcConnection1 and returns 0
        ' when the query fails.
        cmdGetCurrentDayPickupsCount.Connection = OdbcConnection1
        ' FOR USE WITH SQL STATEMENT.
        cmdGetCurrentDayPickupsCount.CommandText = "select count(*) from CurrentDayPickups"

        dadGetCurrentDayPickupsCount.SelectCommand = cmdGetCurrentDayPickupsCount
        If dadGetCurrentDayPickupsCount.SelectCommand.Connection.State <> ConnectionState.Open Then
            dadGetCurrentDayPickupsCount.SelectCommand.Connection.Open()
        End If

        Try
            dadGetCurrentDayPickupsCount.Fill(dstGetCurrentDayPickupsCount)
        Catch ex As Exception
            MessageBox.Show("GetCurrentDayPickupsCount fill dstGetCurrentDayPickupsCount Catch-22 dbg" & ex.Message)
            Return 0
        End Try

        intCurrentDayPickupsCount = dstGetCurrentDayPickupsCount.Tables(0).Rows(0).Item(0)

        dadGetCurrentDayPickupsCount = Nothing
        cmdGetCurrentDayPickupsCount = Nothing

        dstGetCurrentDayPickupsCount = Nothing

        GetCurrentDayPickupsCount = intCurrentDayPickupsCount
    End Function

#End Region

End Class
