Imports System.Data.OleDb
Imports System.Data.Odbc

''' <summary>
''' Form for adding a route, or editing one when txtInput holds a route ID before Load.
''' </summary>
Public Class frmRouteEdit

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call

    End Sub

    Private strRouteID As String = ""
    Private strRouteSyncID As String

    Private Sub frmRouteEdit_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        OdbcConnection1.ConnectionString = mainwindow.strLocalConnection

        If Me.Top < 45 Then Me.Top = 45


        ' Drivers must be loaded before a route is shown, or setting
        ' cboDefaultDriver.SelectedValue finds no matching item.
        GetDrivers()

        'get routes
        Dim intRow As Integer

        daptRoutes_frmRouteEdit.Fill(DsRoutes_frmRouteEdit1, "Route2")

        ' An empty txtInput means a new route; SaveRoute relies on strRouteID staying empty in
        ' that case.
        If txtInput.Text <> "" Then
            strRouteID = txtInput.Text
            txtRouteID.Text = strRouteID

            ' The loop does not stop at a match, so if two rows share a RouteID the last one wins.
            For intRow = 0 To DsRoutes_frmRouteEdit1.Tables(0).Rows.Count - 1
                If DsRoutes_frmRouteEdit1.Tables(0).Rows(intRow).Item("RouteID") = strRouteID Then
                    txtRouteName.Text = DsRoutes_frmRouteEdit1.Tables(0).Rows(intRow).Item("RouteName")
                    cboDefaultDriver.SelectedValue = DsRoutes_frmRouteEdit1.Tables(0).Rows(intRow).Item("DefaultDriverID")
                    If IsDBNull(DsRoutes_frmRouteEdit1.Tables(0).Rows(intRow).Item("DriverMessage")) Then txtDriverMessage.Text = "" Else txtDriverMessage.Text = DsRoutes_frmRouteEdit1.Tables(0).Rows(intRow).Item("DriverMessage")
                    ' RouteSyncID must not be DBNull here, since assigning DBNull to a String
                    ' throws.
                    strRouteSyncID = DsRoutes_frmRouteEdit1.Tables(0).Rows(intRow).Item("RouteSyncID")
                End If

            Next

        End If

    End Sub

    Public Sub SaveRoute()
        Dim dsNewRow As DataRow
        Dim objBuilder As OdbcCommandBuilder
        Dim strMessage As String

        ' The builder supplies the UPDATE command that the designer adapter lacks.
        objBuilder = New OdbcCommandBuilder(daptRoutes_frmRouteEdit)

        ' The message goes through the adapter's parameters, so it is stored as typed.
        If IsDBNull(txtDriverMessage.Text) Then strMessage = "" Else strMessage = txtDriverMessage.Text

        'insert or update
        If strRouteID <> "" Then



            ' Find needs a primary key on Route2 and returns Nothing when no row matches.
            dsNewRow = DsRoutes_frmRouteEdit1.Tables("Route2").Rows.Find(strRouteID)

            dsNewRow.BeginEdit()

            dsNewRow.Item("RouteID") = txtRouteID.Text

            dsNewRow.Item("RouteName") = txtRouteName.Text

            dsNewRow.Item("DefaultDriverID") = cboDefaultDriver.SelectedValue

            dsNewRow.Item("DriverMessage") = strMessage

            dsNewRow.EndEdit()

            Try
                daptRoutes_frmRouteEdit.Update(DsRoutes_frmRouteEdit1, "Route2")

            Catch ex As Exception
                ' The form stays open with the edits, so they are not lost.
                MessageBox.Show("frmRouteEdit SaveRoute() update Route2" & vbCrLf & "Msg: " & ex.Message)
                Exit Sub
            End Try

        Else
            ' The + binds before &, so host "D1" with counter 41 gives "D1-Rte42"; the counter is
            ' only read.
            strRouteSyncID = mainwindow.strHostname & "-Rte" & mainwindow.intPickupSyncNumber + 1

            dsNewRow = DsRoutes_frmRouteEdit1.Tables(0).NewRow()


            dsNewRow.Item("RouteID") = txtRouteID.Text
            dsNewRow.Item("RouteName") = txtRouteName.Text
            dsNewRow.Item("DefaultDriverID") = cboDefaultDriver.SelectedValue
            dsNewRow.Item("DriverMessage") = strMessage
            dsNewRow.Item("RouteSyncID") = strRouteSyncID


            DsRoutes_frmRouteEdit1.Tables(0).Rows.Add(dsNewRow)


            Try
                daptRoutes_frmRouteEdit.Update(DsRoutes_frmRouteEdit1, "Route2")

            Catch ex As Exception
                ' A route that was not saved gets no screen position, and the form stays open.
                MessageBox.Show("frmRouteEdit SaveRoute() insert Route2" & vbCrLf & "Msg: " & ex.Message)
                Exit Sub
            End Try

            ' Only new routes get a screen-position record.
            Call AddToScreenPositions(txtRouteID.Text)

        End If


        ' The form closes once the route is saved; a failed save is shown and keeps it open.
        Me.Close()


    End Sub

    Private Sub AddToScreenPositions(ByVal RouteID As String)
        Dim dsTemp As System.Data.DataSet
        Dim i As Integer
        Dim rowi As DataRow
        Dim daptTemp As OdbcDataAdapter
        Dim objBuilder As OdbcCommandBuilder
        Dim oConn As OdbcConnection

        oConn = New OdbcConnection(mainwindow.strLocalConnection)
        daptTemp = New OdbcDataAdapter("select * from ScreenPositions", oConn)
        objBuilder = New OdbcCommandBuilder(daptTemp)

        dsTemp = New DataSet("ScreenPositions")
        daptTemp.Fill(dsTemp, "ScreenPositions")

        'please note : FillSchema is a must to populate MissingSchema
        'please make sure that columnname is specified in select statement
        'else missing schema cannot be obtained for updatability

        daptTemp.FillSchema(dsTemp, SchemaType.Mapped, "ScreenPositions")
        ' This runs after Fill and FillSchema, so it affects only later fills.
        daptTemp.MissingSchemaAction = MissingSchemaAction.AddWithKey

        rowi = dsTemp.Tables(0).NewRow
        rowi("Route") = RouteID
        rowi("ScreenNumberInt") = 0
        rowi("LeftInt") = 0
        rowi("TopInt") = 0
        rowi("WidthInt") = 0
        rowi("HeightInt") = 0



        dsTemp.Tables(0).Rows.Add(rowi)

        Try

            daptTemp.Update(dsTemp, "ScreenPositions")
        Catch ex As Exception

            MsgBox(Me.Name & "@SaveWindowPositions  = " & ex.Message & " - " & ex.Source)
        End Try

        'CLOSE ALL MDICHILDREN
        For i = 0 To MdiChildren.Length - 1
            ActiveMdiChild.Close()
        Next i

    End Sub

    Private Sub GetDrivers()
        'get drivers


        daptDrivers_frmRouteEdit.Fill(DsDrivers_frmRouteEdit1, "DRIVER")

    End Sub

    Private Sub GetRoute()

    End Sub


    Private Sub btnSave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSave.Click

        SaveRoute()

    End Sub
End Class
