' Loads the current day's routes and pickups from ODBC sources and opens one MDI route window for
' each route, placed from saved screen positions. It also writes those positions back and copies
' the day's pickups into an archive table. GetRoutes fills the shared routes dataset, calls
' GetPickups to fill the shared pickups dataset, then builds each route window and passes it to
' ShowPickups with drag-and-drop and driver-message handlers attached. Each window's Name is the
' ScreenPositionID it was placed from, which is how SaveWindowPositions later finds the row to
' update. MovePickupsToArchive archives the rows that GetPickups loaded into
' dstCurrentDayPickupsDisplay, and CloseRoutes closes the windows and empties the pickups.
Imports System.Data
Imports System.Data.Odbc
Imports System.Data.OleDb
Imports CrystalDecisions.CrystalReports.Engine

Partial Public Class mainwindow
  Inherits System.Windows.Forms.Form

#Region " Variable Declarations "


#End Region

#Region " Other Forms' Functions "

  ''' <summary>
  ''' Runs one parameterised INSERT into PickupArchive for each row of dstCurrentDayPickupsDisplay.
  ''' The insert command is executed directly on an open connection rather than through the
  ''' adapter's Update. An empty pickups table inserts nothing.
  ''' </summary>
  Public Sub MovePickupsToArchive()
    Const PickupArchiveTable As String = "PickupArchive"
    Dim strSQL As String
    Dim strSQLInsert As String
    Dim cnnPickupArchive As OdbcConnection
    Dim dadPickupArchive As OdbcDataAdapter
    Dim dstPickupArchive As DataSet
    Dim OdbcCmd As OdbcCommand
    Dim x As Integer

    strSQL = "select * from PickupArchive"
    cnnPickupArchive = New OdbcConnection(OdbcConnection1.ConnectionString)
    dadPickupArchive = New OdbcDataAdapter(strSQL, cnnPickupArchive)
    dstPickupArchive = New DataSet(PickupArchiveTable)
    dadPickupArchive.Fill(dstPickupArchive, PickupArchiveTable)
    dadPickupArchive.FillSchema(dstPickupArchive, SchemaType.Mapped, PickupArchiveTable)
    dadPickupArchive.MissingSchemaAction = MissingSchemaAction.AddWithKey
    OdbcCmd = New OdbcCommand
    dadPickupArchive.InsertCommand = OdbcCmd
    dadPickupArchive.InsertCommand.Connection = cnnPickupArchive
    ' The connection is opened once and reused for every row's insert. It is closed when it is
    ' disposed after the loop.
    If dadPickupArchive.InsertCommand.Connection.State = ConnectionState.Closed Then
      dadPickupArchive.InsertCommand.Connection.Open()
    End If
    Dim strDriverMessage As String
      Dim strDriverName As String
      Dim strCustomerName As String
      Dim strComment As String
      Dim strNotes As String
    Try

     
      ' Null driver name, driver message, customer name, comment and notes are turned into empty
      ' strings, so the archive receives "" for these columns instead of NULL.
      For x = 0 To dstCurrentDayPickupsDisplay.Tables(0).Rows.Count - 1
        If IsDBNull(dstCurrentDayPickupsDisplay.Tables(0).Rows(x).Item("CDPDriverName")) Then
          strDriverName = ""
        Else
          strDriverName = dstCurrentDayPickupsDisplay.Tables(0).Rows(x).Item("CDPDriverName")
        End If
        If IsDBNull(dstCurrentDayPickupsDisplay.Tables(0).Rows(x).Item("CDPDriverMessage")) Then
          strDriverMessage = ""
        Else
          strDriverMessage = dstCurrentDayPickupsDisplay.Tables(0).Rows(x).Item("CDPDriverMessage")
        End If

        If IsDBNull(dstCurrentDayPickupsDisplay.Tables(0).Rows(x).Item("CDPCustomerName")) Then
          strCustomerName = ""
        Else
          strCustomerName = dstCurrentDayPickupsDisplay.Tables(0).Rows(x).Item("CDPCustomerName")
        End If

        If IsDBNull(dstCurrentDayPickupsDisplay.Tables(0).Rows(x).Item("CDPComment")) Then
          strComment = ""
        Else
          strComment = dstCurrentDayPickupsDisplay.Tables(0).Rows(x).Item("CDPComment")
        End If

        If IsDBNull(dstCurrentDayPickupsDisplay.Tables(0).Rows(x).Item("CDPNotes")) Then
          strNotes = ""
        Else
          strNotes = dstCurrentDayPickupsDisplay.Tables(0).Rows(x).Item("CDPNotes")
        End If

        ' The column list and the "?" list are built in step because ODBC parameters are matched
        ' by position, so each Parameters.Add must follow its column's order. PickupDate and
        ' DispatchTime are left out of both lists when null. For example, a row with both null
        ' gives 9 columns and 9 placeholders, and a row with both set gives 11 of each.
        strSQLInsert = "insert into PickupArchive (PADefaultRouteID, "
        ' The same command object is reused for every row, so the previous row's parameters must
        ' be cleared first.
        dadPickupArchive.InsertCommand.Parameters.Clear()
        If Not IsDBNull(dstCurrentDayPickupsDisplay.Tables(0).Rows(x).Item("CDPPickupDate")) Then
          strSQLInsert = strSQLInsert & "PAPickupDate,  "
        End If
        strSQLInsert = strSQLInsert & "PACustomerID, PADriverName, PADriverMessage, PARouteName, PACustomerName, PAComment, PADispatched, "
        If Not IsDBNull(dstCurrentDayPickupsDisplay.Tables(0).Rows(x).Item("CDPDispatchTime")) Then
          strSQLInsert = strSQLInsert & "PADispatchTime, "
        End If
        strSQLInsert = strSQLInsert & " PANotes) "
        strSQLInsert = strSQLInsert & "values ("
        strSQLInsert = strSQLInsert & "?, "
        ' Route ID, customer ID and route name go through ToString, so a DBNull value in these
        ' columns is sent as an empty string.
        dadPickupArchive.InsertCommand.Parameters.Add(New OdbcParameter("PADefaultRouteID", dstCurrentDayPickupsDisplay.Tables(0).Rows(x).Item("CDPDefaultRouteID").ToString))
        If Not IsDBNull(dstCurrentDayPickupsDisplay.Tables(0).Rows(x).Item("CDPPickupDate")) Then
          strSQLInsert = strSQLInsert & "?, "
          dadPickupArchive.InsertCommand.Parameters.Add(New OdbcParameter("PAPickupDate", dstCurrentDayPickupsDisplay.Tables(0).Rows(x).Item("CDPPickupDate")))
        End If
        strSQLInsert = strSQLInsert & "?, "
        dadPickupArchive.InsertCommand.Parameters.Add(New OdbcParameter("PACustomerID", dstCurrentDayPickupsDisplay.Tables(0).Rows(x).Item("CDPCustomerID").ToString))
        strSQLInsert = strSQLInsert & "?, "
        dadPickupArchive.InsertCommand.Parameters.Add(New OdbcParameter("PADriverName", strDriverName))
        strSQLInsert = strSQLInsert & "?, "
        dadPickupArchive.InsertCommand.Parameters.Add(New OdbcParameter("PADriverMessage", strDriverMessage))
        strSQLInsert = strSQLInsert & "?, "
        dadPickupArchive.InsertCommand.Parameters.Add(New OdbcParameter("PARouteName", dstCurrentDayPickupsDisplay.Tables(0).Rows(x).Item("CDPRouteName").ToString))
        strSQLInsert = strSQLInsert & "?, "
        dadPickupArchive.InsertCommand.Parameters.Add(New OdbcParameter("PACustomerName", strCustomerName))
        strSQLInsert = strSQLInsert & "?, "
        dadPickupArchive.InsertCommand.Parameters.Add(New OdbcParameter("PAComment", strComment))
        strSQLInsert = strSQLInsert & "?, "
        dadPickupArchive.InsertCommand.Parameters.Add(New OdbcParameter("PADispatched", dstCurrentDayPickupsDisplay.Tables(0).Rows(x).Item("CDPDispatched")))
        If Not IsDBNull(dstCurrentDayPickupsDisplay.Tables(0).Rows(x).Item("CDPDispatchTime")) Then
          strSQLInsert = strSQLInsert & "?, "
          dadPickupArchive.InsertCommand.Parameters.Add(New OdbcParameter("PADispatchTime", dstCurrentDayPickupsDisplay.Tables(0).Rows(x).Item("CDPDispatchTime")))
        End If
        strSQLInsert = strSQLInsert & "?"
        dadPickupArchive.InsertCommand.Parameters.Add(New OdbcParameter("PANotes", strNotes))
        strSQLInsert = strSQLInsert & ")"

        ' The command text changes per row because the column count depends on which optional
        ' dates are present.
        dadPickupArchive.InsertCommand.CommandText = strSQLInsert

        ' A failed insert is shown for that row only, and the loop goes on with the next pickup.
        Try
                ' Each insert is its own statement with no surrounding transaction, so rows
                ' inserted before a failure remain in the archive.
                dadPickupArchive.InsertCommand.ExecuteNonQuery()
                strSQLInsert = ""
            Catch ex As Exception
                MessageBox.Show("MovePickupsToArchive insert PickupArchive" & vbCrLf & "MSG: " & ex.Message)
            End Try
        Next

    Catch ex As Exception
      MessageBox.Show("MovePickupsToArchive" & vbCrLf & "MSG: " & ex.Message)
    End Try


    strPath = Nothing
    strSQL = Nothing
    ' Disposing the connection also closes the connection that was opened for the inserts.
    cnnPickupArchive.Dispose()
    cnnPickupArchive = Nothing
    dadPickupArchive.Dispose()
    dadPickupArchive = Nothing
    dstPickupArchive.Dispose()
    dstPickupArchive = Nothing
    x = Nothing
    OdbcCmd.Dispose()
    OdbcCmd = Nothing
    strSQLInsert = Nothing
  End Sub

  ''' <summary>
  ''' Maps True to 1 and False to 0. With no declared return type, the Integer is returned as
  ''' Object.
  ''' </summary>
  Public Function fixBoolean(ByVal isTrueFalse As Boolean)
    If isTrueFalse Then
      Return (1)
    Else
      Return (0)
    End If
  End Function

  ''' <summary>
  ''' Loads ScreenPositions from the local database, copies each route window's current bounds into
  ''' its matching row, and writes the changed rows back through the adapter.
  ''' </summary>
  Public Sub SaveWindowPositions()
    Const ScreenPositionTable As String = "ScreenPositions"
    Dim strSQL As String
    Dim cnnScreenPositions As OdbcConnection
    Dim dadScreenPositions As OdbcDataAdapter
    Dim dcbScreenPositions As OdbcCommandBuilder
    Dim dstScreenPositions As DataSet
    Dim row As DataRow
    Dim x As Integer


    strSQL = "select * from ScreenPositions"
    cnnScreenPositions = New OdbcConnection(strLocalConnection)
    dadScreenPositions = New OdbcDataAdapter(strSQL, cnnScreenPositions)
    ' The command builder generates the UPDATE statement that dadScreenPositions.Update uses. It
    ' derives that statement from the select's key columns.
    dcbScreenPositions = New OdbcCommandBuilder(dadScreenPositions)
    dstScreenPositions = New DataSet(ScreenPositionTable)

    Try
      dadScreenPositions.Fill(dstScreenPositions, ScreenPositionTable)
      ' FillSchema supplies the primary key that Rows.Find needs. Without a key, Find throws.
      dadScreenPositions.FillSchema(dstScreenPositions, SchemaType.Mapped, ScreenPositionTable)
      dadScreenPositions.MissingSchemaAction = MissingSchemaAction.AddWithKey

      For x = 0 To MdiChildren.Length - 1

        ' Only windows whose title begins with two numeric characters are saved. GetRoutes starts
        ' each route window's title with its route ID, e.g. "12 North  ---". A title shorter than
        ' two characters makes Substring throw, which ends the loop in the outer Catch.
        If IsNumeric(MdiChildren(x).Text.Substring(0, 2)) Then
          ' The lookup uses the window's Name, which GetRoutes set to the ScreenPositionID the
          ' window was placed from.
          row = dstScreenPositions.Tables(ScreenPositionTable).Rows.Find(MdiChildren(x).Name)
          ' A window with no matching row only produces a message. No new row is added, so that
          ' window's position is not stored.
          If Not row Is Nothing Then
            ' Editing the row marks it Modified, which is what makes Update write it.
            row.BeginEdit()
            row("LeftInt") = MdiChildren(x).Left
            row("TopInt") = MdiChildren(x).Top
            row("WidthInt") = MdiChildren(x).Width
            row("HeightInt") = MdiChildren(x).Height
            row.EndEdit()
          Else
            MessageBox.Show("SaveScreenPositions drcurrent" & ControlChars.NewLine & "i= " & x.ToString & " - " & MdiChildren(x).Name)
          End If
        End If
      Next
    Catch ex As Exception
      MessageBox.Show( _
        "SaveScreenPositions dadScrpOS.Fill Catch-22 jdm" & ControlChars.NewLine & "MSG: " & ControlChars.NewLine & ex.Message & ControlChars.NewLine & _
        "Stack: " & ControlChars.NewLine & ex.StackTrace)
    End Try

    ' Update is in its own Try, so rows edited before a failure in the loop are still saved.
    Try
      dadScreenPositions.Update(dstScreenPositions, ScreenPositionTable) '  Commit (save) deletions, updates, and additions
    Catch ex As Exception
      MessageBox.Show( _
        "SaveScreenPositions Update dstScrPos Catch-22 jdm" & ControlChars.NewLine & "MSG: " & ControlChars.NewLine & ex.Message & ControlChars.NewLine & _
        "Stack: " & ControlChars.NewLine & ex.StackTrace)
    End Try

    dstScreenPositions.Clear()
    dstScreenPositions.Dispose()
    dstScreenPositions = Nothing
    dadScreenPositions.Dispose()
    dadScreenPositions = Nothing
    strSQL = Nothing
    cnnScreenPositions.Dispose()
    cnnScreenPositions = Nothing
    row = Nothing
    x = Nothing
  End Sub

#End Region

#Region " Form & Control Functions "

  Public Sub CloseRoutes()
    Dim intCount As Integer
    ' The loop count is taken once at the start. Each pass closes whichever child is active
    ' instead of indexing MdiChildren, whose length shrinks as windows close.
    For intCount = 0 To MdiChildren.Length - 1
      ActiveMdiChild.Close()     ' To prevent the last one from not closing.
    Next
    EmptyCurrentDayPickups()
    ' After the windows close, saving positions and start of day are disabled and the dispatch
    ' date can be set again, until routes are loaded again.
    mnuSaveWindowPositions.Enabled = False
    mnuStartOfDay.Enabled = False
    mnuSetDispatchDate.Enabled = True
    pnlAddPickup.Visible = False
  End Sub
  ''' <summary>
  ''' Builds a route window for each row of CurrentDayRoutes. Failures are reported in message
  ''' boxes, and the function returns True at its end.
  ''' </summary>
  Public Function GetRoutes() As Boolean
    Dim cmdSelect As OdbcCommand
    Dim cmdScreenPosition As OdbcCommand
    Dim cnnScreenPositionOS As OdbcConnection
    Dim dadScreenPositionsOS As OdbcDataAdapter
    Dim dstScreenPositionsOS As DataSet

    Dim strDriverMessage As String
    Dim strSQL As String
    Dim strScreenPosition As String
    Dim j As Integer
    Dim Left As Integer
    Dim Top As Integer
    Dim Height As Integer
    Dim Width As Integer
    ' One ToolTip instance serves the driver-message boxes of all route windows created in this
    ' call.
    Dim ToolTip1 As New ToolTip
    Dim ScreenPositionID As String
    ToolTip1.RemoveAll()
    ToolTip1.AutoPopDelay = 5000
    ToolTip1.InitialDelay = 1000
    ToolTip1.ReshowDelay = 500
    ToolTip1.ShowAlways = True

    cmdSelect = New OdbcCommand
    cmdScreenPosition = New OdbcCommand
    cnnScreenPositionOS = New OdbcConnection
    dadScreenPositionsOS = New OdbcDataAdapter
    dstScreenPositionsOS = New DataSet
    cnnScreenPositionOS.ConnectionString = strLocalConnection
    cmdScreenPosition.Connection = cnnScreenPositionOS


    ' Clearing first keeps a reload from appending a second copy of every route.
    dstCurrentDayRoutesDisplay.Clear()
    strSQL = "select * from CurrentDayRoutes order by CDRRouteID"

    dadCurrentDayRoutesDisplay.SelectCommand = cmdSelect
    dadCurrentDayRoutesDisplay.SelectCommand.CommandText = strSQL
    dadCurrentDayRoutesDisplay.SelectCommand.Connection = OdbcConnection2
    ' The shared OdbcConnection2 is opened here and closed again after the windows are built.
    If dadCurrentDayRoutesDisplay.SelectCommand.Connection.State <> ConnectionState.Open Then
      dadCurrentDayRoutesDisplay.SelectCommand.Connection.Open()
    End If

    Try
      dadCurrentDayRoutesDisplay.Fill(dstCurrentDayRoutesDisplay)
    Catch ex As Exception
      MessageBox.Show("GetRoutes dstCurrentdayroutesDisplay Catch-22 jdm")
    End Try

    intRouteCount = dstCurrentDayRoutesDisplay.Tables(0).Rows.Count

    ' Pickups are loaded before any window is built, so ShowPickups has the day's pickups to place
    ' into each window.
    GetPickups()

    For j = 0 To intRouteCount - 1
      Dim frmRoute As New frmRoute

      frmRoute.MdiParent = Me
      ' Clearing for each route ensures Rows(0) below belongs to this route and not to the
      ' previous one.
      dstScreenPositionsOS.Clear()
      strScreenPosition = "select * from ScreenPositions where Route = ?"

      cmdScreenPosition.CommandText = strScreenPosition
      cmdScreenPosition.Parameters.Clear()
      cmdScreenPosition.Parameters.Add(New OdbcParameter("Route", dstCurrentDayRoutesDisplay.Tables(0).Rows(j).Item("CDRRouteID").ToString))
      dadScreenPositionsOS.SelectCommand = cmdScreenPosition

      ' This connection opens on the first pass and stays open for all routes. It is disposed
      ' after the loop.
      If dadScreenPositionsOS.SelectCommand.Connection.State <> ConnectionState.Open Then
        dadScreenPositionsOS.SelectCommand.Connection.Open()
      End If

      dadScreenPositionsOS.Fill(dstScreenPositionsOS, "ScreenPositions")

      ' A route with no saved position gets Name "0" and a 335 by 230 window at 0,0.
      If dstScreenPositionsOS.Tables(0).Rows.Count > 0 Then
        ScreenPositionID = dstScreenPositionsOS.Tables(0).Rows(0).Item("ScreenPositionID").ToString
        Left = CType(dstScreenPositionsOS.Tables(0).Rows(0).Item("LeftInt"), Integer)
        Top = CType(dstScreenPositionsOS.Tables(0).Rows(0).Item("TopInt"), Integer)
        Width = CType(dstScreenPositionsOS.Tables(0).Rows(0).Item("WidthInt"), Integer)
        Height = CType(dstScreenPositionsOS.Tables(0).Rows(0).Item("HeightInt"), Integer)
      Else
        ScreenPositionID = "0"
        Left = 0
        Top = 0
        Width = 335
        Height = 230
      End If

      ' SaveWindowPositions finds the row to update by this Name.
      frmRoute.Name = ScreenPositionID
      ' The title starts with the route ID, which SaveWindowPositions' numeric-prefix test depends
      ' on.
      frmRoute.Text = dstCurrentDayRoutesDisplay.Tables(0).Rows(j).Item("CDRRouteID")
      frmRoute.Text += " "
      frmRoute.Text += dstCurrentDayRoutesDisplay.Tables(0).Rows(j).Item("CDRRouteName")
      frmRoute.Text += "  ---"
      If Not IsDBNull(dstCurrentDayRoutesDisplay.Tables(0).Rows(j).Item("CDRDriverLastName")) Then
        frmRoute.lblDriverName.Text = vbTab & dstCurrentDayRoutesDisplay.Tables(0).Rows(j).Item("CDRDriverLastName")
      Else
        frmRoute.lblDriverName.Text = vbTab & "<No Name>"
      End If

      ' The message text and its tooltip are set only when the column is not null, and the box
      ' turns green only for a non-empty message.
      If IsDBNull(dstCurrentDayRoutesDisplay.Tables(0).Rows(j).Item("CDRDriverMessage")) Then
        strDriverMessage = ""
      Else
        strDriverMessage = dstCurrentDayRoutesDisplay.Tables(0).Rows(j).Item("CDRDriverMessage")
        frmRoute.txtDriverMessage.Text = strDriverMessage
        ToolTip1.SetToolTip(frmRoute.txtDriverMessage, strDriverMessage)
        If strDriverMessage <> "" Then
          frmRoute.txtDriverMessage.BackColor = Color.LightGreen
        End If
      End If
      ' Each route's message box gets a distinct name that carries its CurrentDayRouteID, e.g.
      ' "txtDriverMessage_7".
      frmRoute.txtDriverMessage.Name = "txtDriverMessage_" & dstCurrentDayRoutesDisplay.Tables(0).Rows(j).Item("CurrentDayRouteID")

      frmRoute.Left = Left
      frmRoute.Top = Top
      ' If the saved top-left corner lies within the pickup panel's width and height, the window
      ' is moved to just below the panel. For example, 0,0 with a 300 by 100 panel gives Top 101.
      If frmRoute.Left <= pnlAddPickup.Width And frmRoute.Top <= pnlAddPickup.Height Then
        frmRoute.Top = pnlAddPickup.Height + 1
      End If
      frmRoute.Width = Width
      frmRoute.Height = Height
      ' The window is then kept inside the screen's bottom and right edges. For example, Top 600
      ' and Height 230 on a screen height of 768 gives 830 > 768, so Top becomes 538.
      If frmRoute.Height + frmRoute.Top > intScreenHeight Then
        frmRoute.Top = intScreenHeight - frmRoute.Height
      End If
      If frmRoute.Width + frmRoute.Left > intScreenWidth Then
        frmRoute.Left = intScreenWidth - frmRoute.Width
      End If
      frmRoute.AllowDrop() = True
      frmRoute.Show()
      ' After the width is final, the message box is set to 120 wide and right-aligned with a
      ' 6-pixel margin. For example, a window width of 335 gives Left = 335 - 126 = 209.
      frmRoute.txtDriverMessage.Width = 120
      frmRoute.txtDriverMessage.Left = frmRoute.Width - (frmRoute.txtDriverMessage.Width + 6)
      ShowPickups(dstCurrentDayRoutesDisplay.Tables(0).Rows(j).Item("CDRRouteID"), frmRoute)
      ' Each call creates new windows, so these handlers are attached once per window.
      AddHandler frmRoute.pnlContainer.DragDrop, AddressOf hfrmRoute_pnlContainer_DragDrop
      AddHandler frmRoute.pnlContainer.DragEnter, AddressOf hfrmRoute_pnlContainer_DragEnter
      AddHandler frmRoute.pnlContainer.MouseDown, AddressOf hfrmRoute_pnlContainer_MouseDown
      AddHandler frmRoute.txtDriverMessage.Enter, AddressOf hfrmRoute_txtDriverMessage_Enter
      AddHandler frmRoute.txtDriverMessage.GotFocus, AddressOf hfrmRoute_txtDriverMessage_GotFocus
      AddHandler frmRoute.txtDriverMessage.KeyDown, AddressOf hfrmRoute_txtDriverMessage_KeyDown
      AddHandler frmRoute.txtDriverMessage.Leave, AddressOf hfrmRoute_txtDriverMessage_Leave
      AddHandler frmRoute.txtDriverMessage.LostFocus, AddressOf hfrmRoute_txtDriverMessage_LostFocus
    Next

    dadCurrentDayRoutesDisplay.SelectCommand.Connection.Close()
    cnnScreenPositionOS.Dispose()
    j = Nothing
    strScreenPosition = Nothing
    strDriverMessage = Nothing
    Left = Nothing
    Top = Nothing
    Width = Nothing
    Height = Nothing
    ToolTip1 = Nothing
    cmdSelect.Dispose()
    cmdSelect = Nothing
    strSQL = Nothing
    Return True
  End Function
  ''' <summary>
  ''' Loads every pickup not marked deleted from the local database into dstCurrentDayPickupsDisplay
  ''' and records the row count in intPickupCount.
  ''' </summary>
  Public Sub GetPickups()
    Dim cmdCommandPickups As OdbcCommand
    Dim cnnCommandPickups As OdbcConnection
    Dim dadCurrentDayPickups As New OdbcDataAdapter
    Dim strSQL As String

    strSQL = "SELECT "
    strSQL += "CurrentDayPickupID, "
    strSQL += "CDPDefaultRouteID, "
    strSQL += "CDPPreviousRouteID, "
    strSQL += "CDPPickupDate, "
    strSQL += "CDPCustomerID, "
    strSQL += "CDPDriverName, "
    strSQL += "CDPDriverMessage, "
    strSQL += "CDPCustomerName, "
    strSQL += "CDPDispatched, "
    strSQL += "CDPComment, "
    strSQL += "CDPNotes, "
    strSQL += "CDPStation, "
    strSQL += "CDPChecked, "
    strSQL += "CDPDeleted, "
    strSQL += "CDPSyncID, "
    strSQL += "CDPRouteName, "
    strSQL += "CDPSent "

    strSQL += "FROM CurrentDayPickups "
    ' A NULL in CDPDeleted makes "<> 1" unknown in SQL, so "is null" is needed to keep pickups
    ' that were never flagged.
    strSQL += " where CDPDeleted <> 1 or CDPDeleted is null"


    cmdCommandPickups = New OdbcCommand
    cnnCommandPickups = New OdbcConnection
    dadCurrentDayPickups.SelectCommand = cmdCommandPickups
    dadCurrentDayPickups.SelectCommand.CommandText = strSQL
    dadCurrentDayPickups.SelectCommand.Connection = cnnCommandPickups
    dadCurrentDayPickups.SelectCommand.Connection.ConnectionString = strLocalConnection
    ' Clearing prevents a reload from appending to the previous day's rows.
    dstCurrentDayPickupsDisplay.Clear()
    If dadCurrentDayPickups.SelectCommand.Connection.State <> ConnectionState.Open Then
      dadCurrentDayPickups.SelectCommand.Connection.Open()
    End If
    ' AddWithKey also adds the table's primary key to the schema, so rows that share a key are
    ' merged by the fill rather than duplicated.
    dadCurrentDayPickups.MissingSchemaAction = MissingSchemaAction.AddWithKey
    Try
      dadCurrentDayPickups.Fill(dstCurrentDayPickupsDisplay)
      dadCurrentDayPickups.SelectCommand.Connection.Close()
    Catch ex As Exception
      MessageBox.Show("Getpickups() dstCurrentDayPicupsDisplay Catch-22 jdm" & ControlChars.NewLine & "MSG: " & ControlChars.NewLine & ex.Message & ControlChars.NewLine & _
      "Stack: " & ControlChars.NewLine & ex.StackTrace)
    End Try

    ' If the fill failed, this is the count left after Clear, which is zero once the table exists.
    intPickupCount = dstCurrentDayPickupsDisplay.Tables(0).Rows.Count


    dadCurrentDayPickups.Dispose()
    ' Disposing closes the connection also when the fill failed.
    cnnCommandPickups.Dispose()
    strSQL = Nothing
  End Sub
#End Region

#Region "Components"
#End Region

End Class
