Option Strict Off
Option Explicit On
Public Class frmAddDriver

  Public Sub New()
    MyBase.New()

    'This call is required by the Windows Form Designer.
    InitializeComponent()

    'Add any initialization after the InitializeComponent() call
  End Sub

  Private Sub frmAddDriver_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
    cnnAddDriver.ConnectionString = mainwindow.strLocalConnection
  End Sub

  ''' <summary>
  ''' Saves the driver with a sync ID made like frmCustomer's (host name, a tag, the next number),
  ''' because frmDeleteDrivers deletes by DriverSyncID. Returns False when a check refused it.
  ''' </summary>
  Public Function AddDriver() As Boolean
    Dim cmdAddDriver As New System.Data.Odbc.OdbcCommand
    Dim strDriverSyncID As String

    If txtDriverID.Text.Trim = "" Or txtLastName.Text.Trim = "" Then
      MsgBox("The Driver ID and the Last Name are required.", MsgBoxStyle.OkOnly, "Add Driver")
      Return False
    End If

    cmdAddDriver.Connection = cnnAddDriver
    If cnnAddDriver.State <> ConnectionState.Open Then cnnAddDriver.Open()
    Try
      cmdAddDriver.CommandText = "SELECT count(*) FROM DRIVER WHERE DriverID = ?"
      cmdAddDriver.Parameters.AddWithValue("DriverID", txtDriverID.Text.Trim)
      If cmdAddDriver.ExecuteScalar() > 0 Then
        MsgBox("The Driver ID " & txtDriverID.Text.Trim & " is in use. Please choose another.", MsgBoxStyle.OkOnly, "Add Driver")
        Return False
      End If

      mainwindow.intDriverSyncNumber += 1
      strDriverSyncID = mainwindow.strHostname & "-Drv-" & CStr(mainwindow.intDriverSyncNumber)
      ' ODBC binds the ? markers by position: DriverID, added for the check, stays first and the
      ' others follow the column list.
      cmdAddDriver.CommandText = "INSERT INTO DRIVER (DriverID, LastName, FirstName, MiddleInitial, DriverSyncID) values (?, ?, ?, ?, ?)"
      cmdAddDriver.Parameters.AddWithValue("LastName", txtLastName.Text.Trim)
      cmdAddDriver.Parameters.AddWithValue("FirstName", txtFirstName.Text.Trim)
      cmdAddDriver.Parameters.AddWithValue("MiddleInitial", txtMiddleInitial.Text.Trim)
      cmdAddDriver.Parameters.AddWithValue("DriverSyncID", strDriverSyncID)
      cmdAddDriver.ExecuteNonQuery()
    Catch ex As Exception
      MessageBox.Show("frmAddDriver AddDriver() INSERT INTO DRIVER catch-22 xyz" + ControlChars.CrLf + "Msg: " + ControlChars.CrLf + ex.Message)
      Return False
    Finally
      cnnAddDriver.Close()
      cmdAddDriver.Dispose()
    End Try

    Me.Close()
    Return True
  End Function

  Private Sub btnAddDriver_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAddDriver.Click
    AddDriver()
  End Sub

End Class
