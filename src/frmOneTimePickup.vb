Option Strict Off
Option Explicit On
Imports System.Data.Odbc

''' <summary>
''' One form for three jobs, told apart at Load by what the caller filled in: a customer ID means
''' Remove Daily Pickup, a disabled date means Add Daily Pickup, and otherwise it adds a one-time
''' pickup. It writes the Pickup table, which Start of Day copies into CurrentDayPickups.
''' </summary>
Public Class frmOneTimePickup

  Private blnRemoveDailyPickup As Boolean = False

  Public Sub New()
    MyBase.New()

    'This call is required by the Windows Form Designer.
    InitializeComponent()

    'Add any initialization after the InitializeComponent() call
  End Sub

  Private Sub frmOneTimePickup_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
    If Me.Top < 45 Then Me.Top = 45
    If txtInputCustomerID.Text <> "" Then
      blnRemoveDailyPickup = True
      txtInputCustomerID.ReadOnly = True
      btnSave.Text = "Remove"
    ElseIf Not dpkrPickupDate.Enabled Then
      ' On weekends Start of Day finds a daily pickup by this 'DP' comment.
      txtComment.ReadOnly = True
    End If
  End Sub

  ''' <summary>
  ''' Adds the pickup, or removes the customer's daily pickup, and closes the form. Returns False,
  ''' with the form left open, when the customer or its daily pickup is not found.
  ''' </summary>
  Public Function SavePickup() As Boolean
    Dim cnnPickup As New OdbcConnection(mainwindow.strLocalConnection)
    Dim cmdPickup As New OdbcCommand
    Dim dstCustomer As New DataSet
    Dim rowCustomer As DataRow
    Dim strCustomerID As String = txtInputCustomerID.Text.Trim

    cmdPickup.Connection = cnnPickup
    ' ODBC binds the ? markers by position, so the parameters follow the column lists below.
    cmdPickup.Parameters.AddWithValue("CustomerID", strCustomerID)
    Try
      cnnPickup.Open()
      If blnRemoveDailyPickup Then
        cmdPickup.CommandText = "DELETE FROM Pickup WHERE CustomerID = ? AND Comment = 'DP'"
        If cmdPickup.ExecuteNonQuery() = 0 Then
          MsgBox("There is no daily pickup for " & txtInputCustomerName.Text & ".", MsgBoxStyle.OkOnly, Me.Text)
          Return False
        End If
      Else
        cmdPickup.CommandText = "SELECT c.CustomerName, c.DefaultRouteID, r.RouteName, r.LastName FROM vCustomerList c " & _
          "LEFT JOIN vDefaultRoutes r ON c.DefaultRouteID = r.RouteID WHERE c.CustomerID = ?"
        Dim dadCustomer As New OdbcDataAdapter(cmdPickup)
        dadCustomer.Fill(dstCustomer)
        If dstCustomer.Tables(0).Rows.Count = 0 Then
          MsgBox("The Customer ID '" & strCustomerID & "' was not found.", MsgBoxStyle.OkOnly, Me.Text)
          Return False
        End If
        rowCustomer = dstCustomer.Tables(0).Rows(0)
        txtInputCustomerName.Text = rowCustomer("CustomerName") & ""
        cmdPickup.Parameters.AddWithValue("CustomerName", rowCustomer("CustomerName") & "")
        cmdPickup.Parameters.AddWithValue("DefaultRouteID", rowCustomer("DefaultRouteID") & "")
        cmdPickup.Parameters.AddWithValue("RouteName", rowCustomer("RouteName") & "")
        cmdPickup.Parameters.AddWithValue("DriverName", rowCustomer("LastName") & "")
        cmdPickup.Parameters.AddWithValue("Comment", txtComment.Text)
        If dpkrPickupDate.Enabled Then
          ' Start of Day compares PickupDate with the dispatch date, which holds no time.
          cmdPickup.CommandText = "INSERT INTO Pickup (CustomerID, CustomerName, DefaultRouteID, RouteName, DriverName, Comment, PickupDate) values (?, ?, ?, ?, ?, ?, ?)"
          cmdPickup.Parameters.AddWithValue("PickupDate", dpkrPickupDate.Value.Date)
        Else
          ' On weekdays Start of Day takes a daily pickup by the day's column.
          cmdPickup.CommandText = "INSERT INTO Pickup (CustomerID, CustomerName, DefaultRouteID, RouteName, DriverName, Comment, " & _
            "Monday, Tuesday, Wednesday, Thursday, Friday) values (?, ?, ?, ?, ?, ?, 1, 1, 1, 1, 1)"
        End If
        cmdPickup.ExecuteNonQuery()
      End If
    Catch ex As Exception
      MessageBox.Show("frmOneTimePickup SavePickup() Pickup catch-22 telveria" + ControlChars.CrLf + "Msg: " + ControlChars.CrLf + ex.Message)
      Return False
    Finally
      cnnPickup.Close()
      cmdPickup.Dispose()
    End Try

    Me.Close()
    Return True
  End Function

  Private Sub btnSave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSave.Click
    SavePickup()
  End Sub

End Class
