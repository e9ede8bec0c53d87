' Defines the application's main Windows Forms window and its entry point. Main starts a message
' loop on a new instance, whose constructor builds the controls through InitializeComponent, and
' Dispose releases the designer's component container. The form declares customer-detail fields,
' route and pickup menus and a status bar alongside ODBC connections, commands, data adapters and
' typed datasets for pickups and routes. Shared fields hold state that is the same for every
' instance: network settings, ODBC adapters and DataSets created once at type initialization, sync
' numbers and synchronization flags. Instance fields track comment and note edits, timers,
' customer counts and load progress.
Option Strict On
Option Explicit On 
Imports System.Threading
Imports Microsoft.Win32
Imports System.ComponentModel
Imports System.Net
Imports System.Net.Sockets
Imports System.Math
Imports System.Data.Odbc



Partial Public Class mainwindow
    Inherits System.Windows.Forms.Form

#Region " Windows Form Designer generated code "

    ''' <summary>
    ''' MyBase.New runs before InitializeComponent, so the Form exists before controls are added to
    ''' it; every WithEvents control field stays Nothing until InitializeComponent has run.
    ''' </summary>
    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

    End Sub

    'Form overrides dispose to clean up the component list.
    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        ' Components are released only when disposing is True, meaning an explicit Dispose call;
        ' on the finalizer path (False) managed objects are not touched.
        If disposing Then
            ' components can be Nothing when the designer created no container-owned components,
            ' so the guard avoids a NullReferenceException.
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        ' The base Dispose runs in both cases, so the window handle and child controls are
        ' released even when components is Nothing.
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' WithEvents lets Handles clauses attach to these controls, and reassigning a field moves the
    ''' handlers to the new object.
    ''' </summary>
    Friend WithEvents lblCustomerName As System.Windows.Forms.Label
    Friend WithEvents OdbcInsertCommand3 As OdbcCommand
    Friend WithEvents OdbcSelectCommand3 As OdbcCommand
    Friend WithEvents mnuDeletePickup As MenuItem
    Friend WithEvents txtCustomerID As System.Windows.Forms.TextBox
    Friend WithEvents txtState As System.Windows.Forms.TextBox
    Friend WithEvents lblComment As System.Windows.Forms.Label
    Friend WithEvents lblClosingTime As System.Windows.Forms.Label
    Friend WithEvents lblContact As System.Windows.Forms.Label
    Friend WithEvents lblPhone As System.Windows.Forms.Label
    Friend WithEvents lblZip As System.Windows.Forms.Label
    Friend WithEvents lblState As System.Windows.Forms.Label
    Friend WithEvents lblCity As System.Windows.Forms.Label
    Friend WithEvents lblAddress As System.Windows.Forms.Label
    Friend WithEvents lblCustomerID As System.Windows.Forms.Label
    Friend WithEvents txtCity As System.Windows.Forms.TextBox
    Friend WithEvents grpRoute As System.Windows.Forms.GroupBox
    Friend WithEvents btnCloseCustDetails As System.Windows.Forms.Button
    Friend WithEvents lblDefaultRoute As System.Windows.Forms.Label
    Friend WithEvents txtCustName As System.Windows.Forms.TextBox
    Friend WithEvents lblCustName As System.Windows.Forms.Label
    Friend WithEvents lblCustID As System.Windows.Forms.Label
    Friend WithEvents txtDefaultRouteID As System.Windows.Forms.TextBox
    Friend WithEvents txtCustID As System.Windows.Forms.TextBox
    Friend WithEvents txtDefaultRouteName As System.Windows.Forms.TextBox
    ''' <summary>
    ''' Typed datasets give strongly typed tables for the data adapters below to fill; two separate
    ''' instances of dsCurrentDayPickups are declared here.
    ''' </summary>
    Friend WithEvents DsCurrentDayPickups As ObsaRex.dsCurrentDayPickups
    Friend WithEvents lblDefaultDriver As System.Windows.Forms.Label
    ''' <summary>
    ''' Three distinct OdbcConnection objects are declared, so each one's open or closed state is
    ''' independent of the others.
    ''' </summary>
    Friend WithEvents OdbcConnection2 As OdbcConnection
    Friend WithEvents OdbcConnectionForTimerLoop As OdbcConnection
    Friend WithEvents txtDefaultDriverID As System.Windows.Forms.TextBox
    Friend WithEvents mnuGetData As MenuItem
    Friend WithEvents DsCurrentDayPickupsByRoute1 As ObsaRex.dsCurrentDayPickupsByRoute
    Friend WithEvents mnuRoute As System.Windows.Forms.ContextMenu
    Friend WithEvents DsCurrentDayPickups1 As ObsaRex.dsCurrentDayPickups
    Friend WithEvents txtZip As System.Windows.Forms.TextBox
    Friend WithEvents DsPickups1 As ObsaRex.dsPickups
    Friend WithEvents mnuCustomerDetails As MenuItem
    Friend WithEvents OdbcInsertCommand2 As OdbcCommand
    Friend WithEvents daptPickups As OdbcDataAdapter
    Friend WithEvents MainMenu1 As MainMenu
    Friend WithEvents daptCurrentDayPickupsByRoute As OdbcDataAdapter
    Friend WithEvents mnuUtilities As MenuItem
    Friend WithEvents mnuWindow As MenuItem
    Friend WithEvents mnuExit As MenuItem
    Friend WithEvents DsDailyRoutes1 As ObsaRex.dsDailyRoutes
    Friend WithEvents OdbcSelectCommand2 As OdbcCommand
    Friend WithEvents mnuStartOfDay As MenuItem
    Friend WithEvents mnuAddNewCustomer As MenuItem
    Friend WithEvents mnuAddOneTimePickup As MenuItem
    Friend WithEvents mnuEndOfDay As MenuItem
    Friend WithEvents mnuDefaultRoutes As MenuItem
    Friend WithEvents mnuEditRoutes As MenuItem
    Friend WithEvents OdbcSelectCommand8 As OdbcCommand
    Friend WithEvents txtComment As System.Windows.Forms.TextBox
    Friend WithEvents mnuAddRoute As MenuItem
    Friend WithEvents btnCustomerDetails As System.Windows.Forms.Button
    Friend WithEvents pnlCustomerDetails As System.Windows.Forms.Panel
    Friend WithEvents mnuDispatch As MenuItem
    Friend WithEvents txtAddress1 As System.Windows.Forms.TextBox
    Friend WithEvents mnuSaveWindowPositions As MenuItem
    Friend WithEvents mnuEmptyArchive As MenuItem
    Friend WithEvents mnuCleanUpDatabase As MenuItem
    Friend WithEvents mnuCloseRoutes As MenuItem
    Friend WithEvents txtClosingTime As System.Windows.Forms.TextBox
    Friend WithEvents pnlAddPickup As System.Windows.Forms.Panel
    Friend WithEvents mnuSetDispatchDate As MenuItem
    Friend WithEvents OdbcInsertCommand7 As OdbcCommand
    Friend WithEvents btnCancel As System.Windows.Forms.Button
    Friend WithEvents opnfDatabase As System.Windows.Forms.OpenFileDialog
    Friend WithEvents mnuRefresh As System.Windows.Forms.ContextMenu
    Friend WithEvents mnuRefreshRoute As MenuItem
    Friend WithEvents OdbcSelectCommand7 As OdbcCommand
    Friend WithEvents mnuSelectDataSource As MenuItem
    Friend WithEvents OdbcConnection1 As OdbcConnection
    Friend WithEvents txtAddress2 As System.Windows.Forms.TextBox
    Friend WithEvents txtContact As System.Windows.Forms.TextBox
    Friend WithEvents mnuAddDailyPickup As MenuItem
    Friend WithEvents mnuAddDriver As MenuItem
    Friend WithEvents mnuDeleteDrivers As MenuItem
    Friend WithEvents lblCustomerCity As System.Windows.Forms.Label
    Friend WithEvents mnuRefresh_EditRoute As MenuItem
    Friend WithEvents mnuRefresh_DeleteRoute As MenuItem
    Friend WithEvents mnuEditDeleteDailyPickup As MenuItem
    Friend WithEvents btnSaveCustomerInfo As System.Windows.Forms.Button
    Friend WithEvents mnuRefreshRoutes As MenuItem
    Friend WithEvents txtPhone As System.Windows.Forms.TextBox
    Friend WithEvents sbarMain As System.Windows.Forms.StatusBar
    Friend WithEvents mnuEditCustomers As MenuItem
    Friend WithEvents mnuShowHideMessages As MenuItem
    Friend WithEvents daptCurrentDayPickups As OdbcDataAdapter
    Friend WithEvents lstCustomers As System.Windows.Forms.ListBox
    Friend WithEvents OdbcCommand4 As OdbcCommand

#End Region

    ''' <summary>
    ''' As a Short this counter tops out at 32767, and Visual Basic's default overflow checking
    ''' raises OverflowException if it is incremented past that.
    ''' </summary>
    Private HeartbeatCounter As Short = 0
    Public AllowRefresh As Boolean = True
    Public dteRoutesDate As DateTime
    Public blnDayStarted As Boolean = False
    Private intScreenWidth As Integer
    Private intScreenHeight As Integer
    ''' <summary>
    ''' Comment, driver message and note edits are each tracked by a TextChanged/Saved flag pair;
    ''' comment and note also keep their original text, which lets an edit be compared against or
    ''' restored to it.
    ''' </summary>
    Private blnCommentTextChanged As Boolean = False
    Private blnCommentSaved As Boolean = False
    Private blnDriverMessageTextChanged As Boolean = False
    Private blnDriverMessageSaved As Boolean = False
    Private strCommentOriginal As String
    Private blnNoteTextChanged As Boolean = False
    Private blnNoteSaved As Boolean = False
    Private strNoteOriginal As String
    ''' <summary>
    ''' aTimer is Shared, so one timer serves every instance; System.Timers.Timer raises Elapsed on
    ''' a thread-pool thread unless SynchronizingObject is set, so handlers that touch controls must
    ''' marshal to the UI thread.
    ''' </summary>
    Public Shared aTimer As System.Timers.Timer
    Private sysTimer As System.Timers.Timer
    Private blnTimerRunning As Boolean = False
    ''' <summary>
    ''' Together with blnTimerRunning, these flags can tell a timer tick that a previous pass is
    ''' still working.
    ''' </summary>
    Private blnCheckingCustomers As Boolean = False
    Private intTimerRunningCount As Integer = 0
    Private intCustomerCount As Integer = 0
    Private intPreviousCustomerCount As Integer = 0
    Private intCheckRunning As Integer = 0
    Private strDayOfWeek As String = ""
    Private intCustomerTableID As Integer
    Private originalCustID As String
    ''' <summary>
    ''' Shared settings below live for the whole process and are seen by every mainwindow instance.
    ''' </summary>
    Public Shared strMode As String
    Public Shared strHostname As String
    Public Shared strHostIPAddress As String
    Public Shared HostIPAddress As IPAddress
    Public Shared strDestinationHostName As String
    Public Shared strDestinationIPAddress As String
    Public Shared DestinationIPAddress As IPAddress
    Public Shared strListenPort As String
    Public Shared intListenPort As Integer
    Public Shared strTalkPort As String
    ''' <summary>
    ''' intTalkPort is typed String, so with Option Strict On it needs an explicit conversion
    ''' wherever an Integer port is expected, unlike intListenPort.
    ''' </summary>
    Public Shared intTalkPort As String
    Public Shared strPath As String
    Public Shared strLocalConnection As String
    Public blnFormMoved As Boolean
    Public blnSyncIDsChecked As Boolean
    Public blnCurrentDayTablesChecked As Boolean
    Public blnRoutesGotten As Boolean
    Public blnPickupsGotten As Boolean
    Public blnRoutesGottenFromClient As Boolean
    Public blnPickupsGottenFromClient As Boolean
    Public intCDPSyncCount As Integer = 0
    Public intCDRSyncCount As Integer = 0
    Public strCustomerSyncID As String = ""
    Public blnFirstLoad As Boolean = True
    ''' <summary>
    ''' Flags and counts suffixed FromClient or Running are kept apart from the local values, so
    ''' local and remote figures can be compared.
    ''' </summary>
    Public Shared blnCDRPopulated As Boolean
    Public Shared blnCDPPopulated As Boolean
    Public Shared intCDRCountFromClient As Integer
    Public Shared intCDPCountFromClient As Integer
    Public Shared blnDispatchAlreadyRunning As Boolean
    Public Shared intRouteCount As Integer = 0
    Public Shared intRunningSentRouteCount As Integer = 0
    Public Shared intPickupCount As Integer = 0
    Public Shared intRunningSentPickupCount As Integer = 0
    Public Shared blnChangingMode As Boolean = False
    Public Shared strPathToIniFile As String = ""
    ''' <summary>
    ''' These Form and Object instances are created at type initialization, before Main runs, so the
    ''' fields are never Nothing until they are reassigned.
    ''' </summary>
    Public Shared frmSourceRoute As System.Windows.Forms.Form = New System.Windows.Forms.Form
    Public Shared frmDestinationRoute As System.Windows.Forms.Form = New System.Windows.Forms.Form
    Public Shared objSourcePickup As Object = New Object
    Public Shared objDestinationPickup As Object = New Object
    Public Shared blnWindowOpen As Boolean = False
    ''' <summary>
    ''' Each adapter/DataSet pair is created once and shared; calling Fill again on the same DataSet
    ''' adds or merges rows rather than replacing them unless its tables are cleared first.
    ''' </summary>
    Public Shared dadDefaultRoutes As OdbcDataAdapter = New OdbcDataAdapter
    Public Shared dstDefaultRoutes As DataSet = New DataSet
    Public Shared dadCurrentDayRoutesDisplay As OdbcDataAdapter = New OdbcDataAdapter
    Public Shared dstCurrentDayRoutesDisplay As DataSet = New DataSet
    Public Shared dadCurrentDayPickupsDisplay As OdbcDataAdapter = New OdbcDataAdapter
    Public Shared dstCurrentDayPickupsDisplay As DataSet = New DataSet
    Public Shared dadGetCustomerList As OdbcDataAdapter = New OdbcDataAdapter
    Public Shared dstGetCustomerList As DataSet = New DataSet
    Public Shared dadGetRouteArchive As OdbcDataAdapter = New OdbcDataAdapter
    Public Shared dstGetRouteArchive As DataSet = New DataSet
    ''' <summary>
    ''' cnnLocalConnection is created without a connection string, so its ConnectionString must be
    ''' set before it can be opened.
    ''' </summary>
    Public Shared cnnLocalConnection As OdbcConnection = New OdbcConnection
    Public Shared blnConnected As Boolean = False
    ''' <summary>
    ''' All sync numbers start at zero and are Shared, so every instance reads and advances the same
    ''' sequence.
    ''' </summary>
    Public Shared intRASyncNumber As Integer = 0
    Public Shared intPASyncNumber As Integer = 0
    Public Shared intPickupSyncNumber As Integer = 0
    Public Shared intRouteSyncNumber As Integer = 0
    Public Shared intCustomerSyncNumber As Integer = 0
    Public Shared intDriverSyncNumber As Integer = 0
    Public Shared strSystemMessage As String = ""
    Public Shared intRunningCDRCountFromClient As Integer = 0
    Public Shared intRunningCDPCountFromClient As Integer = 0
    ''' <summary>
    ''' Unsent-data counts follow the same local/FromClient and Running split as the route and
    ''' pickup counts above.
    ''' </summary>
    Public Shared intUnsentDataCount As Integer = 0
    Public Shared intUnsentDataCountFromClient As Integer = 0
    Public Shared intRunningUnsentDataCount As Integer = 0
    Public Shared intRunningUnsentDataCountFromClient As Integer = 0
    ''' <summary>
    ''' These three flags start False and are Shared, so one instance's synchronization status is
    ''' visible to all.
    ''' </summary>
    Public Shared blnCurrentDayRoutesSynchronized As Boolean = False
    Public Shared blnCurrentDayPickupsSynchronized As Boolean = False
    Public Shared blnUnsentDataSynchronized As Boolean = False

    ''' <summary>
    ''' STAThread puts the UI thread in a single-threaded apartment, which Windows Forms requires
    ''' for COM-based features such as the OpenFileDialog held in opnfDatabase and the clipboard.
    ''' </summary>
    <STAThread()> _
    Public Shared Sub Main()
        ' Application.Run shows the form and blocks until it closes; closing this window ends the
        ' message loop and returns from Main.
        Application.Run(New mainwindow)
    End Sub

End Class
