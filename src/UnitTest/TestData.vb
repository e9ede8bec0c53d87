Imports System.Data.Odbc
Imports System.Threading

Namespace UnitTest
    ''' <summary>
    ''' Test helpers: puts the database stand-in into a known state (two drivers, two routes with
    ''' saved window positions, three customers, a daily and a one-time pickup, no day started),
    ''' reads it back, starts a main window as the program does, and answers message boxes.
    ''' </summary>
    Public Module TestData

        Public ReadOnly strConnection As String = CStr(New mainwindow().LoadConnStringFromIni())

        Public Sub Reset()
            Execute("delete from CurrentDayPickups", "delete from CurrentDayRoutes", "delete from Pickup",
                "delete from PickupArchive", "delete from RouteArchive", "delete from ScreenPositions",
                "delete from CUSTOMER", "delete from ROUTE2", "delete from DRIVER",
                "insert into DRIVER (DriverID, LastName, DriverSyncID) values ('D1', 'Smith', 'T-Drv-1'), ('D2', 'Jones', 'T-Drv-2')",
                "insert into ROUTE2 (RouteID, RouteName, DefaultDriverID, DriverMessage, RouteSyncID) values ('01', 'Downtown', 'D1', 'Call base', 'T-Rte-1'), ('02', 'Uptown', 'D2', null, 'T-Rte-2')",
                "insert into ScreenPositions (Route, ScreenNumberInt, LeftInt, TopInt, WidthInt, HeightInt) values ('01', 0, 0, 50, 335, 230), ('02', 0, 340, 50, 335, 230)",
                "insert into CUSTOMER (CustomerID, CustomerName, City, DefaultRouteID, Comment) values ('ACME', 'Acme Corp', 'Springfield', '01', 'back door'), ('BETA', 'Beta Ltd', 'Shelbyville', '02', null), ('ZED', 'Zed Co', 'Ogdenville', '02', null)",
                "insert into Pickup (CustomerID, CustomerName, DefaultRouteID, Comment, Monday, Tuesday, Wednesday, Thursday, Friday) values ('ACME', 'Acme Corp', '01', 'DP', 1, 1, 1, 1, 1)",
                "insert into Pickup (CustomerID, CustomerName, DefaultRouteID, Comment, PickupDate) values ('BETA', 'Beta Ltd', '02', 'once', current_date)")
            ' The program keeps these for the whole process; a new window starts from them as a new
            ' process would.
            mainwindow.dstDefaultRoutes.Clear()
            mainwindow.blnWindowOpen = False
            mainwindow.blnCDPPopulated = False
            mainwindow.blnCDRPopulated = False
            mainwindow.frmDestinationRoute = New Form
        End Sub

        Public Sub Execute(ByVal ParamArray arrSql() As String)
            Using cnnTest As New OdbcConnection(strConnection)
                cnnTest.Open()
                For Each strSql As String In arrSql
                    Using cmdTest As New OdbcCommand(strSql, cnnTest)
                        cmdTest.ExecuteNonQuery()
                    End Using
                Next
            End Using
        End Sub

        Public Function Query(ByVal strSql As String, ByVal ParamArray arrParameters() As Object) As DataTable
            Dim tblResult As New DataTable
            Using dadTest As New OdbcDataAdapter(strSql, strConnection)
                For Each objParameter As Object In arrParameters
                    dadTest.SelectCommand.Parameters.AddWithValue("p", objParameter)
                Next
                dadTest.Fill(tblResult)
            End Using
            Return tblResult
        End Function

        Public Function Scalar(ByVal strSql As String, ByVal ParamArray arrParameters() As Object) As Object
            Return Query(strSql, arrParameters).Rows(0)(0)
        End Function

        ''' <summary>The first row of a query, its values joined by "|".</summary>
        Public Function FirstRow(ByVal strSql As String, ByVal ParamArray arrParameters() As Object) As String
            Return Join(Query(strSql, arrParameters).Rows(0).ItemArray.Select(Function(o) o.ToString()).ToArray(), "|")
        End Function

        ''' <summary>
        ''' A main window shown and started as at its first paint, with the timer's sync checks left
        ''' to the tests.
        ''' </summary>
        Public Function StartMainWindow(Optional ByVal mw As mainwindow = Nothing) As mainwindow
            If mw Is Nothing Then mw = New mainwindow
            mw.blnFirstLoad = False
            mw.Show()
            mw.BeginOperations()
            mainwindow.aTimer.Enabled = False
            Return mw
        End Function

        ''' <summary>
        ''' Default Routes with the default drivers kept, then Start of Day: the route windows of
        ''' the day.
        ''' </summary>
        Public Function StartDay() As mainwindow
            Dim mw As mainwindow = StartMainWindow()
            mw.GetDefaultRoutes()
            Child(Of frmDefaultRoutes)(mw).SetRoutes()
            mw.StartOfDay()
            mainwindow.aTimer.Enabled = False
            Return mw
        End Function

        ''' <summary>The MDI child of the given type whose title starts with strTitle.</summary>
        Public Function Child(Of T As Form)(ByVal mw As mainwindow, Optional ByVal strTitle As String = "") As T
            For Each frmChild As Form In mw.MdiChildren
                If TypeOf frmChild Is T AndAlso frmChild.Text.StartsWith(strTitle) Then Return CType(frmChild, T)
            Next
            Return Nothing
        End Function

        ''' <summary>
        ''' The pickup rows that a route window shows, as their customer buttons' captions in
        ''' alphabetical order: the window shows them in the order that the database returns them,
        ''' which GetPickups leaves open.
        ''' </summary>
        Public Function Shown(ByVal frmRouteWindow As frmRoute) As String
            Dim arrShown(frmRouteWindow.pnlContainer.Controls.Count - 1) As String
            For intRow As Integer = 0 To arrShown.Length - 1
                arrShown(intRow) = PickupControl(frmRouteWindow, intRow, "btnCust").Text & ";"
            Next
            Array.Sort(arrShown)
            Return String.Concat(arrShown)
        End Function

        ''' <summary>A control of a pickup row of a route window, by the start of its name.</summary>
        Public Function PickupControl(ByVal frmRouteWindow As frmRoute, ByVal intRow As Integer, ByVal strPrefix As String) As Control
            For Each ctlRow As Control In frmRouteWindow.pnlContainer.Controls(intRow).Controls
                If ctlRow.Name.StartsWith(strPrefix) Then Return ctlRow
            Next
            Return Nothing
        End Function

        ''' <summary>Raises a handler that the program attaches with Handles to a Private method.</summary>
        Public Sub Raise(ByVal objOwner As Object, ByVal strHandler As String, ByVal ParamArray arrArguments() As Object)
            objOwner.GetType().GetMethod(strHandler, Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic).Invoke(objOwner, arrArguments)
        End Sub

        Public ReadOnly Enter As New KeyEventArgs(Keys.Enter)

        ''' <summary>
        ''' Runs a check as the program's timers do, on another thread, while this thread, the one
        ''' that made the windows, handles their messages, and tells whether the check changed the
        ''' text of ctlWatched from another thread than this. An exception in the check is thrown
        ''' here.
        ''' </summary>
        Public Function ChangedOffItsThread(ByVal ctlWatched As Control, ByVal subCheck As Action) As Boolean
            Dim thdOwn As Thread = Thread.CurrentThread
            Dim blnOffItsThread As Boolean = False
            Dim hdlChanged As EventHandler = Sub() blnOffItsThread = blnOffItsThread OrElse Thread.CurrentThread IsNot thdOwn
            Dim exCheck As Exception = Nothing
            Dim thdCheck As New Thread(
                Sub()
                    Try
                        subCheck()
                    Catch ex As Exception
                        exCheck = ex
                    End Try
                End Sub)
            AddHandler ctlWatched.TextChanged, hdlChanged
            thdCheck.Start()
            While thdCheck.IsAlive
                Application.DoEvents()
            End While
            Application.DoEvents()
            RemoveHandler ctlWatched.TextChanged, hdlChanged
            If exCheck IsNot Nothing Then Throw New Exception("on the timer's thread", exCheck)
            Return blnOffItsThread
        End Function

        ''' <summary>
        ''' Answers the next message boxes in turn with arrAnswers, from another thread, so that no
        ''' test waits on one. The function returned waits for them (10 s at most) and gives their
        ''' captions, each followed by "|".
        ''' </summary>
        Public Function AnswerMessageBoxes(ByVal ParamArray arrAnswers() As DialogResult) As Func(Of String)
            Dim strCaptions As String = ""
            Dim thdAnswer As New Thread(
                Sub()
                    Dim intAnswered As Integer = 0
                    Dim frmLast As Form = Nothing
                    For intTry As Integer = 1 To 100
                        Thread.Sleep(100)
                        For Each frmOpen As Form In Application.OpenForms.Cast(Of Form).ToArray()
                            If frmOpen.GetType().Name = "MessageBoxForm" AndAlso frmOpen IsNot frmLast Then
                                Dim rslAnswer As DialogResult = arrAnswers(intAnswered)
                                frmLast = frmOpen
                                strCaptions &= frmOpen.Text & "|"
                                frmOpen.BeginInvoke(Sub() frmOpen.DialogResult = rslAnswer)
                                intAnswered += 1
                                If intAnswered = arrAnswers.Length Then Return
                            End If
                        Next
                    Next
                End Sub)
            thdAnswer.IsBackground = True
            thdAnswer.Start()
            Return Function()
                       thdAnswer.Join()
                       Return strCaptions
                   End Function
        End Function

    End Module
End Namespace
