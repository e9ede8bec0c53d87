''' <summary>
''' Loads today's PickupArchive rows over ODBC into a DataSet when the form opens, adds a Boolean
''' Restore column and binds the result to the grid. The shared OdbcConnection1 is given the local
''' connection string, opened, used for one Fill and closed in the Finally block. If the fill fails,
''' the error is shown and the grid stays unbound. Clicking a grid cell writes the current row
''' number, first-column value and cell type to debug output.
''' </summary>
Public Class frmRestoreFromArchive
    Inherits System.Windows.Forms.Form

#Region " Windows Form Designer generated code "

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

    End Sub

#End Region

    Private Sub btnRestore_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnRestore.Click
    End Sub

    Private Sub dgArchiveContents_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles dgArchiveContents.Click
        Debug.Write("RowNumber = " & dgArchiveContents.CurrentCell.RowNumber.ToString & vbLf)
        ' Column 0 is read as the pickup ID, so this relies on it being the first column that
        ' select * returns.
        Debug.Write("CDPPickupID = " & dgArchiveContents.Item(dgArchiveContents.CurrentCell.RowNumber, 0) & vbLf)
        Try
            ' If the cell holds Nothing, GetType throws; the catch logs it rather than letting the
            ' click fail.
            Debug.Write("Type = " & dgArchiveContents.Item(dgArchiveContents.CurrentCell.RowNumber, dgArchiveContents.CurrentCell.ColumnNumber).GetType.ToString & vbLf)
        Catch ex As Exception
            Debug.Write("catch: StackTrace = [" & ex.StackTrace.ToString & "]" & vbLf)
        End Try
    End Sub

    Private Sub frmRestoreFromArchive_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Today goes in as a parameter, so no culture's date format is involved.
        Dim strGetHistoryArchive As String = "select * from PickupArchive where PAPickupDate = ?"

        Dim i As Integer

        Dim DisplayArchiveDataAdapter As New Odbc.OdbcDataAdapter
        Dim dcmDisplayArchive As New Odbc.OdbcCommand
        Dim dstDisplayArchive As New DataSet

        dcmDisplayArchive.CommandText = strGetHistoryArchive
        ' ODBC binds ? placeholders by position, so the name given here does not affect matching;
        ' order does.
        dcmDisplayArchive.Parameters.AddWithValue("PAPickupDate", Today)
        dcmDisplayArchive.Connection = OdbcConnection1
        ' The connection string must be set before the connection is opened below.
        dcmDisplayArchive.Connection.ConnectionString = mainwindow.strLocalConnection
        DisplayArchiveDataAdapter.SelectCommand = dcmDisplayArchive

        ' Opened here, the connection stays open after Fill, because Fill only closes a connection
        ' it opened itself, so it is closed once the fill is done.
        If DisplayArchiveDataAdapter.SelectCommand.Connection.State <> ConnectionState.Open Then
            DisplayArchiveDataAdapter.SelectCommand.Connection.Open()
        End If

        Try
            DisplayArchiveDataAdapter.Fill(dstDisplayArchive)

        Catch ex As Exception
            Debug.Write("CATCH@ DisplayArchive filling dstDisplayArhive - " & ex.Message & " - " & ex.TargetSite.Name & " " & vbLf)
            MessageBox.Show("frmRestoreFromArchive Load() filling dstDisplayArchive" & vbCrLf & "Msg: " & ex.Message)
            ' Exit Sub still runs the Finally block, so the connection is closed even on failure.
            Exit Sub
        Finally
            DisplayArchiveDataAdapter.SelectCommand.Connection.Close()
        End Try

        ' Added after Fill, so the column is not part of the query and every row starts with
        ' DBNull.
        dstDisplayArchive.Tables(0).Columns.Add("Restore", System.Type.GetType("System.Boolean"))

        dgArchiveContents.DataSource = dstDisplayArchive

        For i = 0 To dstDisplayArchive.Tables(0).Columns.Count - 1
            Debug.Write("column type of " & i & " = " & dstDisplayArchive.Tables(0).Columns.Item(i).DataType.ToString & vbLf)
        Next

        ' An argument of -1 expands every row, not one row.
        dgArchiveContents.Expand(-1)
    End Sub
End Class
