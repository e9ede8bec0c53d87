Imports NUnit.Framework

Namespace UnitTest
    ''' <summary>The jobs inside the route windows of a started day.</summary>
    <TestFixture()> Public Class RouteWindowTest

        ''' <summary>
        ''' Init starts a day for every test, so route windows 01 and 02 each show one pickup, ACME
        ''' on 01 and BETA on 02.
        ''' </summary>
        Private mw As mainwindow

        <SetUp()> Public Sub Init()
            TestData.Reset()
            mw = StartDay()
        End Sub

        ''' <summary>
        ''' Child matches the title with StartsWith, so a route ID finds the window whose title
        ''' begins with it.
        ''' </summary>
        Private Function Route(ByVal strRouteID As String) As frmRoute
            Return Child(Of frmRoute)(mw, strRouteID)
        End Function

        ''' <summary>
        ''' Row 0 suffices because each route window holds a single pickup after Init.
        ''' </summary>
        Private Function RowControl(ByVal strRouteID As String, ByVal strPrefix As String) As Control
            Return PickupControl(Route(strRouteID), 0, strPrefix)
        End Function

        ''' <summary>
        ''' strColumns is pasted into the SQL, and the fields of ACME's current-day row come back
        ''' joined by bars.
        ''' </summary>
        Private Function Pickup(ByVal strColumns As String) As String
            Return FirstRow("select " & strColumns & " from CurrentDayPickups where CDPCustomerID = 'ACME'")
        End Function

        <Test()> Public Sub TestDispatched()
            Dim chkDispatched As CheckBox = CType(RowControl("01", "chkD_"), CheckBox)
            chkDispatched.Checked = True
            ' The handler is called directly once Checked is set; it writes the box's state, this
            ' station's host name and a CDPChecked of 0.
            mw.chkDispatched_MouseUp(chkDispatched, New MouseEventArgs(MouseButtons.Left, 1, 0, 0, 0))
            Assert.AreEqual("1|" & mainwindow.strHostname & "|0", Pickup("CDPDispatched, CDPStation, CDPChecked"))
            ' A dispatched pickup's customer button turns green, and turns back to the system text
            ' colour once undispatched.
            Assert.AreEqual(Color.Green, RowControl("01", "btnCust").ForeColor)
            chkDispatched.Checked = False
            mw.chkDispatched_MouseUp(chkDispatched, New MouseEventArgs(MouseButtons.Left, 1, 0, 0, 0))
            Assert.AreEqual("0", Pickup("CDPDispatched"))
            Assert.AreEqual(SystemColors.ControlText, RowControl("01", "btnCust").ForeColor)
        End Sub

        <Test()> Public Sub TestMovePickup()
            ' What pressing the customer button sets before the drag; the drop is on route 02.
            mainwindow.frmSourceRoute = Route("01")
            ' The source is the whole row panel, Controls(0), not a control inside it.
            mainwindow.objSourcePickup = Route("01").pnlContainer.Controls(0)
            ' The handler is given Nothing for its arguments; the sender, route 02's panel, names
            ' the target.
            mw.hfrmRoute_pnlContainer_DragDrop(Route("02").pnlContainer, Nothing)
            ' The move records route 01 as the previous route, and both windows are redrawn.
            Assert.AreEqual("02|01|0", Pickup("CDPDefaultRouteID, CDPPreviousRouteID, CDPChecked"))
            Assert.AreEqual("", Shown(Route("01")))
            Assert.AreEqual("Acme Corp;Beta Ltd;", Shown(Route("02")))
        End Sub

        <Test()> Public Sub TestComment()
            Dim txtRouteComment As TextBox = CType(RowControl("01", "txtComm_"), TextBox)
            ' Enter is raised first, as focus would, so the handler has the text to compare with;
            ' a plain key then marks the edit and the Enter key saves it.
            mw.txtRouteComment_Enter(txtRouteComment, EventArgs.Empty)
            txtRouteComment.Text = "ring twice"
            mw.txtRouteComment_KeyDown(txtRouteComment, New KeyEventArgs(Keys.G))
            mw.txtRouteComment_KeyDown(txtRouteComment, Enter)
            Assert.AreEqual("ring twice|0", Pickup("CDPComment, CDPChecked"))
            Assert.AreEqual("ring twice", RowControl("01", "txtComm_").Text)

            ' Leaving after a change asks; No puts the comment back.
            txtRouteComment = CType(RowControl("01", "txtComm_"), TextBox)
            ' The box is looked up afresh, so the second edit goes to the control the row holds
            ' after the save.
            mw.txtRouteComment_Enter(txtRouteComment, EventArgs.Empty)
            txtRouteComment.Text = "lost"
            mw.txtRouteComment_KeyDown(txtRouteComment, New KeyEventArgs(Keys.L))
            ' No is queued before Leave, whose message box would otherwise block this thread.
            Dim fnCaptions As Func(Of String) = AnswerMessageBoxes(DialogResult.No)
            mw.txtRouteComment_Leave(txtRouteComment, EventArgs.Empty)
            Assert.AreEqual("Comment Change|", fnCaptions())
            Assert.AreEqual("ring twice", txtRouteComment.Text)
            ' After No, the box shows the saved comment again and the database was not written.
            Assert.AreEqual("ring twice", Pickup("CDPComment"))
        End Sub

        <Test()> Public Sub TestNote()
            ' Notes follow the same Enter, key and Enter-key order as comments, writing CDPNotes.
            Dim txtNote As TextBox = CType(RowControl("01", "txtNote_"), TextBox)
            mw.txtNote_Enter(txtNote, EventArgs.Empty)
            txtNote.Text = "N1"
            mw.txtNote_KeyDown(txtNote, New KeyEventArgs(Keys.D1))
            mw.txtNote_KeyDown(txtNote, Enter)
            Assert.AreEqual("N1|0", Pickup("CDPNotes, CDPChecked"))
            ' Saving leaves blnWindowOpen cleared, and answering No below leaves it cleared too.
            Assert.IsFalse(mainwindow.blnWindowOpen)

            ' Leaving after a change asks; No puts the note back, and the station sync runs again.
            mw.txtNote_Enter(txtNote, EventArgs.Empty)
            txtNote.Text = "X"
            mw.txtNote_KeyDown(txtNote, New KeyEventArgs(Keys.X))
            Dim fnCaptions As Func(Of String) = AnswerMessageBoxes(DialogResult.No)
            mw.txtNote_Leave(txtNote, EventArgs.Empty)
            Assert.AreEqual("Comment Change|", fnCaptions())
            ' The note box goes back to N1, the last text saved.
            Assert.AreEqual("N1", txtNote.Text)
            Assert.IsFalse(mainwindow.blnWindowOpen)
        End Sub

        <Test()> Public Sub TestDeletePickup()
            ' What a right click on the customer button sets before its menu opens.
            mainwindow.objSourcePickup = RowControl("01", "btnCust")
            ' Reset sets frmDestinationRoute to a bare Form, so route 01's window is set here for
            ' the delete to use.
            mainwindow.frmDestinationRoute = Route("01")
            Dim fnCaptions As Func(Of String) = AnswerMessageBoxes(DialogResult.Yes)
            mw.mnuDeletePickup.PerformClick()
            Assert.AreEqual("Delete Pickup|", fnCaptions())
            ' Deleting marks CDPDeleted rather than removing the row, and the window no longer
            ' shows the pickup.
            Assert.AreEqual("1|0", Pickup("CDPDeleted, CDPChecked"))
            Assert.AreEqual("", Shown(Route("01")))
        End Sub

        <Test()> Public Sub TestDriverMessage()
            Dim txtDriverMessage As TextBox = Route("01").txtDriverMessage
            ' The driver message follows the same Enter, key and Enter-key order, writing
            ' CurrentDayRoutes with this station's host name and CDRChecked 0.
            mw.hfrmRoute_txtDriverMessage_Enter(txtDriverMessage, EventArgs.Empty)
            txtDriverMessage.Text = "Fuel up"
            mw.hfrmRoute_txtDriverMessage_KeyDown(txtDriverMessage, New KeyEventArgs(Keys.P))
            mw.hfrmRoute_txtDriverMessage_KeyDown(txtDriverMessage, Enter)
            Dim strRoute As String = "Fuel up|" & mainwindow.strHostname & "|0"
            Assert.AreEqual(strRoute, FirstRow("select CDRDriverMessage, CDRStation, CDRChecked from CurrentDayRoutes where CDRRouteID = '01'"))

            ' Leaving after a change asks: No puts the message back, Yes saves it.
            mw.hfrmRoute_txtDriverMessage_Enter(txtDriverMessage, EventArgs.Empty)
            txtDriverMessage.Text = "Lost"
            mw.hfrmRoute_txtDriverMessage_KeyDown(txtDriverMessage, New KeyEventArgs(Keys.T))
            Dim fnCaptions As Func(Of String) = AnswerMessageBoxes(DialogResult.No)
            mw.hfrmRoute_txtDriverMessage_Leave(txtDriverMessage, EventArgs.Empty)
            Assert.AreEqual("Comment Change|", fnCaptions())
            Assert.AreEqual("Fuel up", txtDriverMessage.Text)
            mw.hfrmRoute_txtDriverMessage_Enter(txtDriverMessage, EventArgs.Empty)
            txtDriverMessage.Text = "Kept"
            mw.hfrmRoute_txtDriverMessage_KeyDown(txtDriverMessage, New KeyEventArgs(Keys.T))
            ' Answering Yes on Leave saves the new message without an Enter key.
            fnCaptions = AnswerMessageBoxes(DialogResult.Yes)
            mw.hfrmRoute_txtDriverMessage_Leave(txtDriverMessage, EventArgs.Empty)
            Assert.AreEqual("Comment Change|", fnCaptions())
            Assert.AreEqual("Kept", Scalar("select CDRDriverMessage from CurrentDayRoutes where CDRRouteID = '01'"))
        End Sub

        <Test()> Public Sub TestRefreshRoutes()
            ' Refresh Route redraws one window from the pickups already read.
            Route("01").pnlContainer.Controls.Clear()
            ' Clearing the panel first proves that Refresh Route itself draws the row back.
            mainwindow.frmSourceRoute = Route("01")
            mw.mnuRefreshRoute.PerformClick()
            Assert.AreEqual("Acme Corp;", Shown(Route("01")))
            ' Refresh Routes reads them again and redraws every window.
            Execute("update CurrentDayPickups set CDPDefaultRouteID = '01' where CDPCustomerID = 'BETA'")
            ' BETA's route was changed only in the database, so only rereading the pickups can
            ' move it to route 01's window.
            mw.mnuRefreshRoutes.PerformClick()
            Assert.AreEqual("Acme Corp;Beta Ltd;", Shown(Route("01")))
            Assert.AreEqual("", Shown(Route("02")))
        End Sub

        <Test()> Public Sub TestEditRoute()
            mainwindow.frmSourceRoute = Route("02")
            ' frmSourceRoute picks the route the edit form opens on, here 02 with its saved name
            ' and default driver D2.
            mw.mnuRefresh_EditRoute.PerformClick()
            Dim frmEdit As frmRouteEdit = Child(Of frmRouteEdit)(mw)
            Assert.AreEqual("Uptown", frmEdit.txtRouteName.Text)
            Assert.AreEqual("D2", frmEdit.cboDefaultDriver.SelectedValue)
            ' The message holds a single quote, so the save is exercised with one in its value.
            frmEdit.txtDriverMessage.Text = "Gate code 42, don't block"
            frmEdit.cboDefaultDriver.SelectedValue = "D1"
            frmEdit.btnSave.PerformClick()
            Assert.AreEqual("Uptown|D1|Gate code 42, don't block", FirstRow("select RouteName, DefaultDriverID, DriverMessage from ROUTE2 where RouteID = '02'"))
            Assert.IsNull(Child(Of frmRouteEdit)(mw))
            Assert.IsFalse(mainwindow.blnWindowOpen)

            ' Another station changed the route since the form opened: the save is refused with a
            ' message, and the form stays open with the edit.
            mw.mnuRefresh_EditRoute.PerformClick()
            frmEdit = Child(Of frmRouteEdit)(mw)
            ' This change comes after the form read the route, so the form's copy no longer
            ' matches the database.
            Execute("update ROUTE2 set DriverMessage = 'From B' where RouteID = '02'")
            frmEdit.txtDriverMessage.Text = "From A"
            Dim fnCaptions As Func(Of String) = AnswerMessageBoxes(DialogResult.OK)
            frmEdit.btnSave.PerformClick()
            ' The refusal's message box has an empty caption, hence the lone bar.
            Assert.AreEqual("|", fnCaptions())
            ' The same form instance stays open, so its edit is not lost.
            Assert.AreSame(frmEdit, Child(Of frmRouteEdit)(mw))
            Assert.AreEqual("From A", frmEdit.txtDriverMessage.Text)
            ' The other station's message is left as it was.
            Assert.AreEqual("From B", Scalar("select DriverMessage from ROUTE2 where RouteID = '02'"))
        End Sub

    End Class
End Namespace
