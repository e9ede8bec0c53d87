Imports NUnit.Framework

Namespace UnitTest
Public Class RefreshTest

    Dim constring As String
    Dim mwa As New mainwindow
    Dim mwb As New mainwindow
    Dim OdbcConnection1 As New Data.Odbc.OdbcConnection

    <SetUp()> Public Sub Init()
        constring = mwa.LoadConnStringFromIni

        OdbcConnection1.ConnectionString = constring
        OdbcConnection1.ConnectionTimeout = 1
        OdbcConnection1.Open()
    End Sub

    <Test()> Public Sub TestCDPDispatched()
        mwa.BeginOperations()
        mwb.BeginOperations()
        ' strHostname is Shared, so the second assignment leaves both windows on TestB.
        mainwindow.strHostname = "TestA"
        mainwindow.strHostname = "TestB"
        ' The pickups dataset is Shared, so mwa and mwb read and write the same row.
        mainwindow.dstCurrentDayPickupsDisplay.Tables(0).Rows(0)("CDPDispatched") = True
        ' AcceptChanges marks the row Unchanged.
        mainwindow.dstCurrentDayPickupsDisplay.AcceptChanges()

        mwa.SaveComment("mwa -- " & Now.ToString())
        Assert.IsTrue(mainwindow.dstCurrentDayPickupsDisplay.Tables(0).Rows.Count > 0, "mwa has zero rows")
        mwa.CheckPickups()
        Dim x As Integer
        ' This empty loop only adds a delay between mwa's check and mwb's check.
        For x = 1000000 To 1 Step -1
        Next x
        mwb.CheckPickups()
        Assert.IsTrue((mainwindow.dstCurrentDayPickupsDisplay.Tables(0).Rows(0)("CDPDispatched") > 0), "xxx")

        Assert.IsTrue((mainwindow.dstCurrentDayPickupsDisplay.Tables(0).Rows(0)("CDPDispatched") > 0), "Dispatched set to true")
    End Sub

End Class
End Namespace
