' Handles editing of the route window's note, route comment and driver message text boxes, plus
' the dispatched check box and drag and drop on route panels. Each text box follows one cycle:
' Enter keeps the original text and whitens the box, KeyDown either saves on Enter or marks the
' text as changed and unsaved, and Leave asks about a pending change, restoring the kept text on
' No. Form-level flag pairs for the note, the comment and the driver message carry that state
' between events. A non-left mouse press on a panel records frmSourceRoute, and a text drop
' records frmDestinationRoute and then calls ChangePickup.
Option Explicit On 

Imports System
Imports System.Data
Imports System.Data.Common
Imports System.Data.Odbc
Imports Microsoft.VisualBasic
Imports System.Drawing
Imports CrystalDecisions.CrystalReports.Engine
Imports CrystalDecisions.Shared
Imports System.Math
Imports System.Data.SqlClient
Partial Public Class mainwindow

    Inherits System.Windows.Forms.Form


    ' Shared Save Route Window

#Region " Route Window Note "
    ' when a key is pressed in a field
    Public Sub txtNote_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs)
        ' The flags are cleared before saving so the Leave that follows does not prompt again.
        If e.KeyValue = Keys.Enter Then
            sender.BackColor = SystemColors.Control
            blnNoteTextChanged = False
            blnNoteSaved = True
            SaveNotes(sender)
            blnWindowOpen = False
        Else
            ' Any key other than Enter marks the note as changed and unsaved, even a key such as
            ' an arrow or Shift that leaves the text unchanged, so the next Leave prompts.
            blnNoteTextChanged = True
            blnNoteSaved = False
            blnWindowOpen = True
        End If

    End Sub

    ' when a field is exited
    Public Sub txtNote_Leave(ByVal sender As Object, ByVal e As System.EventArgs)
        blnWindowOpen = False
        Dim Message, Title As String
        Dim Style As MsgBoxStyle
        Dim Result As MsgBoxResult
        ' The prompt needs both flags: pressing Enter sets changed to False and saved to True, so
        ' leaving the box right after Enter skips it.
        If blnNoteTextChanged = True And blnNoteSaved = False Then
            Message = "You made a change to the comment." + vbLf + "Do you want to save it?"   ' Set prompt.
            Style = vbYesNo
            Title = "Comment Change"   ' Set title.
            Result = MsgBox(Message, Style, Title)
            If Result = vbYes Then
                blnNoteTextChanged = False
                blnNoteSaved = True
                SaveNotes(sender)
            Else
                ' On No the text goes back to what txtNote_Enter stored, and the box returns to
                ' its non-editing colour.
                sender.text = strNoteOriginal
                sender.BackColor = SystemColors.Control
            End If
        End If
        Message = Nothing
        Style = Nothing
        Title = Nothing
        Result = Nothing
    End Sub

    ' when a field is entered
    Public Sub txtNote_Enter(ByVal sender As Object, ByVal e As System.EventArgs)
        ' The text at entry is kept so txtNote_Leave can restore it if the user declines to save.
        strNoteOriginal = sender.text
        sender.BackColor = SystemColors.Window
        ' blnWindowOpen is set while a box is being edited and is cleared on save, Leave or
        ' LostFocus.
        blnWindowOpen = True
        sender.select()
    End Sub
#End Region

    ' when a key is pressed in a field
    Public Sub txtRouteComment_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs)
        ' Enter saves at once, and the flags are set first so the Leave that follows finds nothing
        ' pending.
        If e.KeyValue = Keys.Enter Then
            blnCommentTextChanged = False
            blnCommentSaved = True
            SaveComment(sender)
            sender.BackColor = SystemColors.Control
        Else
            ' Other keys mark the comment as pending, so txtRouteComment_Leave asks before the
            ' edit is kept or dropped.
            blnCommentTextChanged = True
            blnCommentSaved = False
        End If

    End Sub

    ' when a field is entered
    Public Sub txtRouteComment_Enter(ByVal sender As Object, ByVal e As System.EventArgs)
        ' The driver message box writes this same strCommentOriginal field on Enter, so each Leave
        ' restores the text of whichever of the two boxes was entered last.
        strCommentOriginal = sender.text()
        sender.select()
        sender.BackColor = SystemColors.Window
    End Sub

    ' when a field is exited
    Public Sub txtRouteComment_Leave(ByVal sender As Object, ByVal e As System.EventArgs)
        Dim Message, Title As String
        Dim Style As MsgBoxStyle
        Dim Result As MsgBoxResult
        If blnCommentTextChanged = True And blnCommentSaved = False Then
            Message = "You made a change to the comment." + vbLf + "Do you want to save it?"   ' Set prompt.
            Style = vbYesNo
            Title = "Comment Change"   ' Set title.
            Result = MsgBox(Message, Style, Title)
            If Result = vbYes Then
                blnCommentTextChanged = False
                blnCommentSaved = True
                SaveComment(sender)
            Else
                sender.text = strCommentOriginal
            End If
        End If
        ' The colour is reset whether or not anything was saved, ending the white editing look set
        ' on Enter.
        sender.backcolor = SystemColors.Control
        Message = Nothing
        Style = Nothing
        Title = Nothing
        Result = Nothing
    End Sub

    Public Sub hfrmRoute_txtDriverMessage_Leave(ByVal sender As Object, ByVal e As System.EventArgs)
        Dim Message, Title As String
        Dim Style As MsgBoxStyle
        Dim Result As MsgBoxResult
        ' The prompt shows only if a key other than Enter was pressed since the last save, or if
        ' the update in SaveDriverMessage failed and set the flags back to pending.
        If blnDriverMessageTextChanged = True And blnDriverMessageSaved = False Then
            Message = "You made a change to the driver message." + vbLf + "Do you want to save it?"   ' Set prompt.
            Style = vbYesNo
            Title = "Comment Change"   ' Set title.
            Result = MsgBox(Message, Style, Title)
            If Result = vbYes Then
                blnDriverMessageTextChanged = False
                blnDriverMessageSaved = True
                SaveDriverMessage(sender)
            Else
                sender.text = strCommentOriginal
            End If
        End If
        Message = Nothing
        Style = Nothing
        Title = Nothing
        Result = Nothing
        sender.backcolor = SystemColors.Control
    End Sub

    Public Sub SaveDriverMessage(ByRef DriverMessage As Object)
        Dim odcDriverMessageID As OdbcCommand
        Dim dadDriverMessageID As OdbcDataAdapter
        Dim dstDriverMessageID As DataSet
        Dim intIndexOf As Integer
        Dim intCurrentDayRouteID As Integer
        Dim strCurrentDayRouteID As String
        Dim strSQL As String
        Dim strDriverMessage As String
        Dim strUpdateSQL As String
        Dim theToolTip As ToolTip

        ' The route ID is the part of the control name after the first underscore: for
        ' txtDriverMessage_42, IndexOf gives 16, plus 1 is 17, and Substring(17) yields 42.
        intIndexOf = DriverMessage.name.IndexOf("_") + 1
        strCurrentDayRouteID = DriverMessage.name.substring(intIndexOf)
        intCurrentDayRouteID = CType(strCurrentDayRouteID, Integer)

        odcDriverMessageID = New OdbcCommand()
        odcDriverMessageID.Connection = OdbcConnection1
        strSQL = "SELECT CurrentDayRouteID "
        strSQL = strSQL + "FROM CurrentDayRoutes "
        strSQL = strSQL + "WHERE CurrentDayRouteID = " + CType(intCurrentDayRouteID, String)
        odcDriverMessageID.CommandText = strSQL
        dadDriverMessageID = New OdbcDataAdapter()
        dstDriverMessageID = New DataSet()
        dadDriverMessageID.SelectCommand = odcDriverMessageID
        Try
            dadDriverMessageID.Fill(dstDriverMessageID)
        Catch ex As Exception
            ' If the lookup fails, the error is shown and no update is attempted.
            MessageBox.Show("SaveDriverMessage Fill(dstGetSyncID) Catch-22 jqd" & vbCrLf & "MSG: " & ex.Message)
            Exit Sub
        End Try
        ' The ID read back from the first row of the SELECT replaces the parsed one and is the one
        ' used in the update's WHERE clause.
        intCurrentDayRouteID = dstDriverMessageID.Tables(0).Rows(0).Item("CurrentDayRouteID")
        dstDriverMessageID.Dispose()
        dstDriverMessageID = Nothing
        dadDriverMessageID.Dispose()
        dadDriverMessageID = Nothing
        strSQL = Nothing

        ' set the tool tip
        theToolTip = New ToolTip
        theToolTip.AutoPopDelay = 5000
        theToolTip.InitialDelay = 1000
        theToolTip.ReshowDelay = 500
        theToolTip.ShowAlways = True
        ' The tip on the box is set to the message text, so hovering over it shows the full saved
        ' message.
        theToolTip.RemoveAll()

        theToolTip.SetToolTip(DriverMessage, "")
        theToolTip.SetToolTip(DriverMessage, DriverMessage.Text)

        If IsDBNull(DriverMessage.Text) Then
            strDriverMessage = ""
        Else
            strDriverMessage = DriverMessage.Text
        End If

        ' ODBC binds ? placeholders by position, so the two Parameters.Add calls below must stay
        ' in the same order as CDRDriverMessage and CDRStation here.
        strUpdateSQL = "update CurrentDayRoutes "
        strUpdateSQL = strUpdateSQL + " Set CDRDriverMessage = ?, "
        strUpdateSQL = strUpdateSQL + " CDRStation = ?, "
        ' Each save also resets CDRChecked to 0 and stamps CDREditedTime with the current local
        ' time as text.
        strUpdateSQL = strUpdateSQL + " CDRChecked = " + CType(0, String)
        strUpdateSQL = strUpdateSQL + ", CDREditedTime= '" + CType(Now(), String) + "'"
        strUpdateSQL = strUpdateSQL + " where CurrentDayRouteID = " & intCurrentDayRouteID

        Dim odcCurrentDayRoutesDisplay As New OdbcCommand

        odcCurrentDayRoutesDisplay.Connection = OdbcConnection1
        odcCurrentDayRoutesDisplay.CommandText = strUpdateSQL
        odcCurrentDayRoutesDisplay.Parameters.Add("CDRDriverMessage", OdbcType.VarChar).Value = strDriverMessage & ""
        ' CDRStation records strHostname, and appending an empty string turns a Nothing value into
        ' an empty string.
        odcCurrentDayRoutesDisplay.Parameters.Add("CDRStation", OdbcType.VarChar).Value = strHostname & ""

        ' The command is placed on the shared dadCurrentDayRoutesDisplay adapter, and the
        ' connection is opened only if it is not already open.
        dadCurrentDayRoutesDisplay.UpdateCommand = odcCurrentDayRoutesDisplay
        dadCurrentDayRoutesDisplay.UpdateCommand.Connection = OdbcConnection1

        If dadCurrentDayRoutesDisplay.UpdateCommand.Connection.State <> ConnectionState.Open Then
            dadCurrentDayRoutesDisplay.UpdateCommand.Connection.Open()
        End If

        Try
            dadCurrentDayRoutesDisplay.UpdateCommand.ExecuteNonQuery()
        Catch ex As Exception
            MessageBox.Show("mainwindow.SaveDriverMessage() Update SaveDriverMessage set CDPChecked=0 Catch-22 jqd" & vbCrLf & "MSG: " & ex.Message)
            ' Not saved: leaving the field asks again.
            blnDriverMessageTextChanged = True
            blnDriverMessageSaved = False
            Exit Sub
        End Try

        DriverMessage.BackColor = SystemColors.Control

        ' Moving focus away raises the box's Leave, which finds the flags already set to saved and
        ' so shows no prompt.
        txtCustomerID.Focus()

        intIndexOf = Nothing
        strCurrentDayRouteID = Nothing
        intCurrentDayRouteID = Nothing
        strUpdateSQL = Nothing
        odcCurrentDayRoutesDisplay.Dispose()
        odcCurrentDayRoutesDisplay = Nothing
    End Sub

    Public Sub hfrmRoute_txtDriverMessage_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs)
        blnWindowOpen = True
        sender.backcolor = SystemColors.Window
        If e.KeyValue = Keys.Enter Then
            ' The box's parent is recorded as frmDestinationRoute before the save.
            frmDestinationRoute = sender.parent
            blnDriverMessageTextChanged = False
            blnDriverMessageSaved = True

            SaveDriverMessage(sender)

            sender.BackColor = SystemColors.Control
            blnWindowOpen = False
        Else
            sender.BackColor = SystemColors.Window
            blnDriverMessageTextChanged = True
            blnDriverMessageSaved = False
        End If
    End Sub

    Public Sub hfrmRoute_txtDriverMessage_Enter(ByVal sender As Object, ByVal e As System.EventArgs)
        blnWindowOpen = True
        ' Kept so that Leave can put the message back when a change is not saved.
        strCommentOriginal = sender.text
        sender.backcolor = SystemColors.Window
    End Sub

    Public Sub hfrmRoute_txtDriverMessage_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs)

    End Sub

    ''' <summary>
    ''' LostFocus restores the plain colour and clears blnWindowOpen even when Leave has already
    ''' run.
    ''' </summary>
    Public Sub hfrmRoute_txtDriverMessage_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs)
        sender.backcolor = SystemColors.Control
        blnWindowOpen = False
    End Sub

    Public Sub chkDispatched_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs)
        Dim intCount As Integer
        Dim ex As Exception
        If e.Button = MouseButtons.Left Then
            ' The dispatch state is saved first, and the colours then reflect whether the box is
            ' checked.
            SaveDispatchState(sender)

            Try
                ' Every control in the check box's parent, the check box included, turns green
                ' when dispatched and back to the normal text colour when not.
                For intCount = 0 To sender.parent.controls.count - 1
                    If sender.checked = True Then
                        sender.parent.controls.item(intCount).forecolor = System.Drawing.Color.Green
                    Else
                        sender.parent.controls.item(intCount).forecolor = SystemColors.ControlText
                    End If
                Next
            Catch ex
                ' If the loop fails, the first four controls of the parent are coloured by the
                ' same rule.
                MessageBox.Show("chdDispatched_MouseUp Catch-22 jqd")
                If sender.checked = True Then
                    sender.parent.controls.item(0).forecolor = System.Drawing.Color.Green
                    sender.parent.controls.item(1).forecolor = System.Drawing.Color.Green
                    sender.parent.controls.item(2).forecolor = System.Drawing.Color.Green
                    sender.parent.controls.item(3).forecolor = System.Drawing.Color.Green
                Else
                    sender.parent.controls.item(0).forecolor = SystemColors.ControlText
                    sender.parent.controls.item(1).forecolor = SystemColors.ControlText
                    sender.parent.controls.item(2).forecolor = SystemColors.ControlText
                    sender.parent.controls.item(3).forecolor = SystemColors.ControlText
                End If
            End Try
        End If
        intCount = Nothing
    End Sub

    Public Sub hfrmRoute_pnlContainer_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs)
        Dim pntPosition As Point

        ' A left press exits. Any other button records the panel's parent as frmSourceRoute and
        ' opens mnuRefresh at the click point, relative to the panel.
        If e.Button <> MouseButtons.Left Then
        Else
            Exit Sub
        End If

        frmSourceRoute = sender.parent
        pntPosition = New Point()

        pntPosition.X = e.X
        pntPosition.Y = e.Y

        mnuRefresh.Show(sender, pntPosition)
    End Sub

    Public Sub hfrmRoute_pnlContainer_DragEnter(ByVal sender As Object, ByVal e As System.Windows.Forms.DragEventArgs)
        ' Only text data is accepted, as a copy, and any other data gets no drop effect.
        If e.Data.GetDataPresent(DataFormats.Text) Then
            e.Effect = DragDropEffects.Copy
        Else
            e.Effect = DragDropEffects.None
        End If
    End Sub

    Public Sub hfrmRoute_pnlContainer_DragDrop(ByVal sender As Object, ByVal e As System.Windows.Forms.DragEventArgs)

        ' The drop panel's parent becomes frmDestinationRoute. In this file, frmSourceRoute is set
        ' only by hfrmRoute_pnlContainer_MouseDown.
        frmDestinationRoute = sender.parent
        ChangePickup()

    End Sub

End Class
