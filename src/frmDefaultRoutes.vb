Option Strict Off
Option Explicit On
Imports System.Data.Odbc

''' <summary>
''' Shows the day's routes (CurrentDayRoutes) with a driver choice each. btnSetRoutes saves the
''' changed drivers and closes the form; mainwindow's hfrmDefaultRoutes_Closed then reads the three
''' Public arrays late-bound, so they must stay Public.
''' </summary>
Public Class frmDefaultRoutes

  Private dstRoutesAndDrivers As New DataSet
  ''' <summary>
  ''' One slot per changed route plus a spare last slot, which hfrmDefaultRoutes_Closed never reads.
  ''' </summary>
  Public arrUpdatedRouteIDs() As Object
  Public arrUpdatedDriverNames() As Object
  Public arrUpdatedDriverIDs() As Object

  Public Sub New()
    MyBase.New()

    'This call is required by the Windows Form Designer.
    InitializeComponent()

    'Add any initialization after the InitializeComponent() call
  End Sub

  Private Sub frmDefaultRoutes_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
    Dim dadRoutesAndDrivers As New OdbcDataAdapter("select * from CurrentDayRoutes order by CDRRouteID", mainwindow.strLocalConnection)
    Dim rowRoute As DataRow
    Dim lblRoute As Label
    Dim cboDriver As ComboBox
    Dim intRow As Integer = 0

    If Me.Top < 45 Then Me.Top = 45
    Try
      dadRoutesAndDrivers.Fill(dstRoutesAndDrivers, "CurrentDayRoutes")
      dadRoutesAndDrivers.SelectCommand.CommandText = "select * from DRIVER order by LastName"
      dadRoutesAndDrivers.Fill(dstRoutesAndDrivers, "DRIVER")
    Catch ex As Exception
      MessageBox.Show("frmDefaultRoutes Load() Fill catch-22 jqd" + ControlChars.CrLf + "Msg: " + ControlChars.CrLf + ex.Message)
      Exit Sub
    End Try

    For Each rowRoute In dstRoutesAndDrivers.Tables("CurrentDayRoutes").Rows
      lblRoute = New Label
      lblRoute.Text = rowRoute("CDRRouteID") & " " & rowRoute("CDRRouteName")
      lblRoute.SetBounds(8, 8 + intRow * 28, 176, 20)
      pnlRoutes.Controls.Add(lblRoute)

      ' The combo is named after its CurrentDayRoutes row, and each gets its own view of the
      ' drivers so that choosing in one does not move the others.
      cboDriver = New ComboBox
      cboDriver.Name = "cboDriver_" & rowRoute("CurrentDayRouteID")
      cboDriver.DropDownStyle = ComboBoxStyle.DropDownList
      cboDriver.SetBounds(192, 6 + intRow * 28, 160, 21)
      pnlRoutes.Controls.Add(cboDriver)
      cboDriver.DataSource = New DataView(dstRoutesAndDrivers.Tables("DRIVER"))
      cboDriver.DisplayMember = "LastName"
      cboDriver.ValueMember = "DriverID"
      If IsDBNull(rowRoute("CDRDefaultDriverID")) Then
        cboDriver.SelectedIndex = -1
      Else
        cboDriver.SelectedValue = rowRoute("CDRDefaultDriverID")
      End If
      ' Only the user's choice enables the button that ShowRoutes disables once the day has
      ' started.
      AddHandler cboDriver.SelectionChangeCommitted, AddressOf cboDriver_SelectionChangeCommitted
      intRow += 1
    Next
  End Sub

  Private Sub cboDriver_SelectionChangeCommitted(ByVal sender As Object, ByVal e As System.EventArgs)
    btnSetRoutes.Enabled = True
  End Sub

  ''' <summary>
  ''' Writes each changed driver to CurrentDayRoutes with this station and CDRChecked = 0, so
  ''' that CheckRoutes on the other stations picks it up, then closes the form.
  ''' </summary>
  Public Sub SetRoutes()
    Dim cnnSetRoutes As New OdbcConnection(mainwindow.strLocalConnection)
    Dim cmdSetRoutes As New OdbcCommand
    Dim rowRoute As DataRow
    Dim rowDriver As DataRowView
    Dim intUpdated As Integer = 0

    ReDim arrUpdatedRouteIDs(0)
    ReDim arrUpdatedDriverNames(0)
    ReDim arrUpdatedDriverIDs(0)
    cmdSetRoutes.Connection = cnnSetRoutes
    cmdSetRoutes.CommandText = "UPDATE CurrentDayRoutes SET CDRDefaultDriverID = ?, CDRDriverLastName = ?, CDRStation = ?, CDRChecked = 0 WHERE CurrentDayRouteID = ?"
    Try
      cnnSetRoutes.Open()
      For Each rowRoute In dstRoutesAndDrivers.Tables("CurrentDayRoutes").Rows
        rowDriver = pnlRoutes.Controls("cboDriver_" & rowRoute("CurrentDayRouteID")).SelectedItem
        If Not rowDriver Is Nothing AndAlso rowDriver("DriverID") & "" <> rowRoute("CDRDefaultDriverID") & "" Then
          ' ODBC binds the ? markers by position, so the parameters follow the SQL text.
          cmdSetRoutes.Parameters.Clear()
          cmdSetRoutes.Parameters.AddWithValue("CDRDefaultDriverID", rowDriver("DriverID"))
          cmdSetRoutes.Parameters.AddWithValue("CDRDriverLastName", rowDriver("LastName") & "")
          cmdSetRoutes.Parameters.AddWithValue("CDRStation", mainwindow.strHostname & "")
          cmdSetRoutes.Parameters.AddWithValue("CurrentDayRouteID", rowRoute("CurrentDayRouteID"))
          cmdSetRoutes.ExecuteNonQuery()

          arrUpdatedRouteIDs(intUpdated) = rowRoute("CDRRouteID")
          arrUpdatedDriverNames(intUpdated) = rowDriver("LastName")
          arrUpdatedDriverIDs(intUpdated) = rowDriver("DriverID")
          intUpdated += 1
          ReDim Preserve arrUpdatedRouteIDs(intUpdated)
          ReDim Preserve arrUpdatedDriverNames(intUpdated)
          ReDim Preserve arrUpdatedDriverIDs(intUpdated)
        End If
      Next
    Catch ex As Exception
      MessageBox.Show("frmDefaultRoutes SetRoutes() UPDATE CurrentDayRoutes catch-22 jqd" + ControlChars.CrLf + "Msg: " + ControlChars.CrLf + ex.Message)
    Finally
      cnnSetRoutes.Close()
      cmdSetRoutes.Dispose()
    End Try

    Me.Close()
  End Sub

  Private Sub btnSetRoutes_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSetRoutes.Click
    SetRoutes()
  End Sub

End Class
