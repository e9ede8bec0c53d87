Imports NUnit.Framework
Imports System.Data.Odbc

Namespace UnitTest
    ''' <summary>
    ''' The SQL Server forms that the program sends, sent as it sends them through its connection
    ''' string to the database stand-in, and the procedures behind them.
    ''' </summary>
    <TestFixture()> Public Class FrontTest

        <SetUp()> Public Sub Init()
            TestData.Reset()
        End Sub

        Private Function Run(ByVal strSql As String, ByVal ParamArray arrParameters() As Object) As Integer
            Using cnnTest As New OdbcConnection(strConnection)
                cnnTest.Open()
                Using cmdTest As New OdbcCommand(strSql, cnnTest)
                    cmdTest.CommandType = CommandType.StoredProcedure
                    For Each objParameter As Object In arrParameters
                        cmdTest.Parameters.AddWithValue("p", objParameter)
                    Next
                    Return cmdTest.ExecuteNonQuery()
                End Using
            End Using
        End Function

        <Test()> Public Sub TestSqlServerForms()
            ' delete without from
            Run("delete ScreenPositions")
            Assert.AreEqual(0, Scalar("select count(*) from ScreenPositions"))

            ' Execute with no arguments: every empty or repeated sync ID gets one of its own.
            Execute("update CUSTOMER set CustomerSyncID = 'same'", "update DRIVER set DriverSyncID = null")
            Run("Execute p_refresh_syncids")
            Assert.AreEqual(3, Scalar("select count(distinct CustomerSyncID) from CUSTOMER"))
            Assert.AreEqual(0, Scalar("select count(*) from DRIVER where coalesce(DriverSyncID, '') = ''"))

            ' Execute with arguments: an empty CustomerID keeps the customer's ID.
            Dim intTableID As Integer = CInt(Scalar("select CustomerTableID from CUSTOMER where CustomerID = 'ZED'"))
            Run("Execute p_update_customer ?, ?, ?, ?, ?, ?, ?, ?, ?, ?, ?, ?, ?, ?", 0, intTableID, "", "Zed Corp", "01", "", "1 Main St", "", "Ogdenville", "OR", "555", "17:00", "Zoe", "side door")
            Assert.AreEqual("ZED|Zed Corp|01|1 Main St|OR|17:00|Zoe|side door", FirstRow("select CustomerID, CustomerName, DefaultRouteID, Address1, State, ClosingTime, Contact, Comment from CUSTOMER where CustomerTableID = ?", intTableID))

            ' A lone procedure name; the day's deleted pickups stay out of the archive.
            Execute("insert into CurrentDayRoutes (CDRRouteID, CDRRouteName, CDRDate) values ('01', 'Downtown', current_date)",
                "insert into CurrentDayPickups (CDPCustomerID, CDPDefaultRouteID) values ('ACME', '01'), ('BETA', '02')",
                "update CurrentDayPickups set CDPDeleted = 1 where CDPCustomerID = 'BETA'")
            Run("sp_movetoarchive")
            Assert.AreEqual("ACME", Scalar("select string_agg(PACustomerID, ',') from PickupArchive"))
            Assert.AreEqual(1, Scalar("select count(*) from RouteArchive"))

            ' Transaction words pass unchanged.
            Run("begin")
            Run("commit")
        End Sub

    End Class
End Namespace
