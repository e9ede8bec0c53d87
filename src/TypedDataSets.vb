Option Strict On
Option Explicit On

''' <summary>
''' The typed DataSets that the designer code declares and creates. Each holds only the tables
''' and columns that its users touch; the others are created, initialised and never filled.
''' </summary>
Public Class dsCurrentDayPickups
    Inherits DataSet
End Class

Public Class dsCurrentDayPickupsByRoute
    Inherits DataSet
End Class

Public Class dsPickups
    Inherits DataSet
End Class

Public Class dsDailyRoutes
    Inherits DataSet
End Class

Public Class dsCustomers_frmCustomer
    Inherits DataSet
End Class

''' <summary>
''' Filled by frmCustomer's daptRoutesAndDrivers; txtDefaultRouteID_Leave finds a route in ROUTE2
''' by its key.
''' </summary>
Public Class dsRoutesAndDrivers
    Inherits DataSet

    Public Sub New()
        MyBase.New()
        AddStringTable(Me, "ROUTE2", "RouteID", "RouteName", "DefaultDriverID")
    End Sub

    ''' <summary>
    ''' Adds a table of String columns whose first column is the primary key, so that
    ''' Rows.Find works whether or not the adapter brings a key of its own.
    ''' </summary>
    Friend Shared Sub AddStringTable(ByVal dstTarget As DataSet, ByVal strTableName As String, ByVal ParamArray arrColumnNames() As String)
        Dim tblNew As DataTable = dstTarget.Tables.Add(strTableName)
        Dim strColumnName As String
        For Each strColumnName In arrColumnNames
            tblNew.Columns.Add(strColumnName, GetType(String))
        Next
        tblNew.PrimaryKey = New DataColumn() {tblNew.Columns(0)}
    End Sub
End Class

''' <summary>
''' cboDefaultDriver of frmRouteEdit is bound to DRIVER.LastName and DRIVER.DriverID in
''' InitializeComponent, before any Fill, so the table is there from the start.
''' </summary>
Public Class dsDrivers_frmRouteEdit
    Inherits DataSet

    Public Sub New()
        MyBase.New()
        dsRoutesAndDrivers.AddStringTable(Me, "DRIVER", "DriverID", "LastName", "FirstName", "MiddleInitial")
    End Sub
End Class

''' <summary>
''' SaveRoute finds the route being edited with Rows.Find after a Fill that brings no key.
''' </summary>
Public Class dsRoutes_frmRouteEdit
    Inherits DataSet

    Public Sub New()
        MyBase.New()
        dsRoutesAndDrivers.AddStringTable(Me, "ROUTE2", "RouteID", "RouteName", "DefaultDriverID", "DriverMessage", "RouteSyncID")
    End Sub
End Class
