' Lists every CUSTOMER row in an editable grid and writes the edits back to the local database.
' Load fills a DataSet table named CUSTOMER and binds the grid to it. Save hands the same DataSet
' and table name back to the adapter, so it depends on Load having filled that table first.
Option Strict Off
Option Explicit On
Public Class frmEditCustomers

  Private cmdEditCustomersSelect As New System.Data.Odbc.OdbcCommand
  Private cmdEditCustomersUpdate As New System.Data.Odbc.OdbcCommand
  Private cnnEditCustomers As New System.Data.Odbc.OdbcConnection
  Private dadEditCustomers As New System.Data.Odbc.OdbcDataAdapter
  ''' <summary>
  ''' Once attached to the adapter, it builds the insert, update and delete commands from the select
  ''' command when Update runs.
  ''' </summary>
  Private cmdEditCustomers As New System.Data.Odbc.OdbcCommandBuilder(dadEditCustomers)
  Private dstEditCustomers As New System.Data.DataSet

	Public Sub New()
		MyBase.New()

		'This call is required by the Windows Form Designer.
		InitializeComponent()

		'Add any initialization after the InitializeComponent() call
	End Sub

  Private Sub frmEditCustomers_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

    cnnEditCustomers.ConnectionString = mainwindow.strLocalConnection
    cmdEditCustomersSelect.CommandText = "SELECT * FROM CUSTOMER"
    dadEditCustomers.SelectCommand = cmdEditCustomersSelect
    dadEditCustomers.SelectCommand.Connection = cnnEditCustomers
    Try
      ' The connection is left closed here, so Fill opens it for the read and closes it again.
      Me.dadEditCustomers.Fill(Me.dstEditCustomers, "CUSTOMER")
      dgEditCustomers.DataSource = Me.dstEditCustomers
      dgEditCustomers.DataMember = "CUSTOMER"
      dgEditCustomers.Show()
      dgEditCustomers.Expand(-1)
    Catch ex As Exception
      Debug.Write(ex.StackTrace)
      MessageBox.Show("frmEditCustomers Load() dadEditCustomers.Fill(dstEditCustomers)" + ControlChars.CrLf + "Msg: " + ControlChars.CrLf + ex.Message)
    End Try
  End Sub

  Private Sub btnSave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSave.Click
    dadEditCustomers.Update(dstEditCustomers, "CUSTOMER")
  End Sub

End Class
