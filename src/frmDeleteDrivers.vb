Option Strict Off
Option Explicit On
Public Class frmDeleteDrivers

  Private dadDrivers As New System.Data.Odbc.OdbcDataAdapter
  Private dstDrivers As New DataSet
  Public strDriverSyncID As String

  Public Sub New()
    MyBase.New()

    'This call is required by the Windows Form Designer.
    InitializeComponent()

    'Add any initialization after the InitializeComponent() call
  End Sub

  Private Sub frmDeleteDrivers_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
    'Load the values of the drivers into the Driver list.

    Dim cmdLoadDeleteListSelect As New System.Data.Odbc.OdbcCommand
    Dim strSQL As String


    strSQL = "select * from DRIVER order by LastName"
    cnnDeleteDrivers.ConnectionString = mainwindow.strLocalConnection
    dadDrivers.SelectCommand = cmdLoadDeleteListSelect
    dadDrivers.SelectCommand.Connection = cnnDeleteDrivers
    dadDrivers.SelectCommand.CommandText = strSQL
    ' Fill leaves a connection it did not open still open, so it is closed below.
    dadDrivers.SelectCommand.Connection.Open()
    Try
      dadDrivers.Fill(dstDrivers, "DRIVER")
    Catch ex As Exception
      MsgBox("CATCH@ frmCustomer.Load filling DsCustomers_frmCustomer1: ex.message = [" & ex.Message & "]" & vbLf)
      ' With no drivers read, the list stays empty and the connection is closed.
      dadDrivers.SelectCommand.Connection.Close()
      Exit Sub
    End Try

    clstDrivers.DataSource = dstDrivers.Tables(0)
    clstDrivers.DisplayMember = dstDrivers.Tables(0).Columns.Item("LastName").ToString
    clstDrivers.ValueMember = dstDrivers.Tables(0).Columns.Item("DriverSyncID").ToString


    'Close the connection and release the command
    dadDrivers.SelectCommand.Connection.Close()
    dadDrivers.SelectCommand = Nothing


    If Me.Top < 45 Then Me.Top = 50 'There is a bug causing the top form to go down to the bottom when loaded.


  End Sub

  Private Sub DeleteDrivers()
    'Add DriverSyncIDs to a delete command and use the selection commands to get them.

    Dim strDeleteSQL As String
    Dim inti As Integer
    Dim dadDeleteDrivers As New System.Data.Odbc.OdbcDataAdapter
    Dim cmdDeleteDrivers As New System.Data.Odbc.OdbcCommand


    dadDeleteDrivers.DeleteCommand = cmdDeleteDrivers
    dadDeleteDrivers.DeleteCommand.Connection = cnnDeleteDrivers
    ' The load closed this connection, so it is reopened here.
    If dadDeleteDrivers.DeleteCommand.Connection.State <> ConnectionState.Open Then dadDeleteDrivers.DeleteCommand.Connection.Open()


    For inti = 0 To clstDrivers.Items.Count - 1 ' Loop through the items.
      If clstDrivers.GetItemChecked(inti) Then
        strDeleteSQL = "delete from DRIVER where DriverSyncID = ?"
        ' Selecting the item is how its DriverSyncID is read through SelectedValue, so the list's
        ' selection moves to each checked driver.
        clstDrivers.SelectedIndex = inti
        dadDeleteDrivers.DeleteCommand.CommandText = strDeleteSQL
        ' ODBC parameters are positional, so the one ? gets the single parameter left after
        ' clearing.
        dadDeleteDrivers.DeleteCommand.Parameters.Clear()
        ' Appending an empty string turns a DBNull value into an empty string.
        dadDeleteDrivers.DeleteCommand.Parameters.AddWithValue("DriverSyncID", CStr(clstDrivers.SelectedValue & ""))
        ' After the loop this holds the ID of the last checked driver, or keeps its old value if
        ' none was checked.
        strDriverSyncID = clstDrivers.SelectedValue

        Try
          dadDeleteDrivers.DeleteCommand.ExecuteNonQuery()
        Catch ex As Exception
          'There is probably an integrity error because the record is still in use.
          Debug.Write("CATCH@ frmDeleteDrivers.DeleteDrivers trying DeleteCommand " & vbLf)
          MsgBox("The driver " & clstDrivers.Text & " was not deleted." & vbLf & ex.Message)
        End Try
      End If
      strDeleteSQL = ""
    Next


    dadDeleteDrivers.DeleteCommand.Connection.Close()

    cmdDeleteDrivers = Nothing
    dadDeleteDrivers = Nothing


    Me.Close()


  End Sub

  Private Sub btnDeleteDrivers_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnDeleteDrivers.Click
    DeleteDrivers()
  End Sub

End Class
