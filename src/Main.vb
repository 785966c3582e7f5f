' Declares the main window of a Windows Forms program as a partial class: the grids, labels,
' menus, tab pages, buttons and timer it shows, plus the form-level state that its other members
' share. The WithEvents controls are created and laid out by InitializeComponent, which the
' constructor calls. Field initializers fill the program title, version and file names from
' assembly information and create two JetWriter instances and six EventHandler delegates. The
' status, info, ping and player tables start empty and are assigned later. Dispose releases the
' designer's component container before handing off to the base Form.
Imports System.Data
Imports System.Threading
Imports System.Media

Partial Public Class Main
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Holds the non-control components the designer adds, such as the timer and tooltip, so that
    ''' Dispose can release them together; it stays Nothing if none were added.
    ''' </summary>
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' WithEvents lets methods in this class attach to these controls' events with Handles clauses;
    ''' reassigning a field moves those handlers to the new object.
    ''' </summary>
    Friend WithEvents grdStatus As System.Windows.Forms.DataGrid
    Friend WithEvents grpHostInfo As System.Windows.Forms.GroupBox
    Friend WithEvents txtCaptureLimit As System.Windows.Forms.Label
    Friend WithEvents txtTimeLimit As System.Windows.Forms.Label
    Friend WithEvents txtProtocol As System.Windows.Forms.Label
    Friend WithEvents txtPing As System.Windows.Forms.Label
    Friend WithEvents txtPlayerCount As System.Windows.Forms.Label
    Friend WithEvents txtVersion As System.Windows.Forms.Label
    Friend WithEvents txtGameName As System.Windows.Forms.Label
    Friend WithEvents txtHostName As System.Windows.Forms.Label
    Friend WithEvents txtFragLimit As System.Windows.Forms.Label
    Friend WithEvents txtMapName As System.Windows.Forms.Label
    Friend WithEvents txtConfigName As System.Windows.Forms.Label
    Friend WithEvents txtGameType As System.Windows.Forms.Label
    ''' <summary>
    ''' The MenuItem fields belong to the older ContextMenu and MainMenu classes, while the
    ''' ToolStripMenuItem fields from mnuRCONCommands on belong to MenuStrip1, so an item can't move
    ''' between the two menu systems without changing its type.
    ''' </summary>
    Friend WithEvents MenuItem4 As System.Windows.Forms.MenuItem
    Friend WithEvents cxmnuForceTeam As System.Windows.Forms.MenuItem
    Friend WithEvents cxmnuForceToPlay As System.Windows.Forms.MenuItem
    Friend WithEvents cxmnuForceToBlue As System.Windows.Forms.MenuItem
    Friend WithEvents cxmnuForceToRed As System.Windows.Forms.MenuItem
    Friend WithEvents cxmnuForceToSpec As System.Windows.Forms.MenuItem
    Friend WithEvents cxmnuWarnings As System.Windows.Forms.MenuItem
    Friend WithEvents cxmnuWarning1 As System.Windows.Forms.MenuItem
    Friend WithEvents cxmnuWarning2 As System.Windows.Forms.MenuItem
    Friend WithEvents cxmnuWarning3 As System.Windows.Forms.MenuItem
    Friend WithEvents cxmnuWarning4 As System.Windows.Forms.MenuItem
    Friend WithEvents cxmnuSayToAll As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem6 As System.Windows.Forms.MenuItem
    Friend WithEvents cxmnuKickPlayer As System.Windows.Forms.MenuItem
    Friend WithEvents cxmnuBanKick As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem8 As System.Windows.Forms.MenuItem
    Friend WithEvents cxmnuUnBan As System.Windows.Forms.MenuItem
    ''' <summary>
    ''' A ContextMenu shows on right-click of a control whose ContextMenu property is set to it.
    ''' </summary>
    Friend WithEvents mnuStatus As System.Windows.Forms.ContextMenu
    Friend WithEvents cxmnuSayToPlayer As System.Windows.Forms.MenuItem
    Friend WithEvents cxmnuBan As System.Windows.Forms.MenuItem
    Friend WithEvents barLagMeter As System.Windows.Forms.ProgressBar
    Friend WithEvents txtCommandInput As System.Windows.Forms.TextBox
    Friend WithEvents cmdSendCommand As System.Windows.Forms.Button
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents tabMain As System.Windows.Forms.TabControl
    Friend WithEvents tabStatus As System.Windows.Forms.TabPage
    Friend WithEvents tabConsole As System.Windows.Forms.TabPage
    Friend WithEvents mnuServerMonitor As System.Windows.Forms.MainMenu
    Friend WithEvents MenuStrip1 As System.Windows.Forms.MenuStrip
    Friend WithEvents mnuRCONCommands As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuKickMenu As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuKickAllPlayers As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuKickAllBots As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuSayMenu As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuTeamMenu As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents mnuMapMenu As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuMapRestart As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuNextMap As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuServerMenu As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuKillServer As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuQuitServer As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuKickSinglePlayer As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuSayToAll As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuSayToPlayer As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuToPlay As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuToSpec As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuToRed As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents cmdReloadServerList As System.Windows.Forms.Button
    Friend WithEvents grdServerList As System.Windows.Forms.DataGrid
    Friend WithEvents cmdWriteServerList As System.Windows.Forms.Button
    Friend WithEvents cmdSetServer As System.Windows.Forms.Button
    ''' <summary>
    ''' A DataGridTableStyle applies to a bound DataTable whose name equals its MappingName, and
    ''' each column style shows the table column named by its own MappingName; a mismatched name
    ''' makes the grid fall back to default columns.
    ''' </summary>
    Friend WithEvents grdServerListStyle As System.Windows.Forms.DataGridTableStyle
    Friend WithEvents grdServerListAddress As System.Windows.Forms.DataGridTextBoxColumn
    Friend WithEvents grdServerListName As System.Windows.Forms.DataGridTextBoxColumn
    Friend WithEvents grdServerListPass As System.Windows.Forms.DataGridTextBoxColumn
    Friend WithEvents grdServerListDefault As System.Windows.Forms.DataGridTextBoxColumn
    Friend WithEvents tabInfo As System.Windows.Forms.TabPage
    Friend WithEvents grdPlayerInfo As System.Windows.Forms.DataGrid
    Friend WithEvents grdServerInfo As System.Windows.Forms.DataGrid
    Friend WithEvents grdPlayerInfoStyle As System.Windows.Forms.DataGridTableStyle
    Friend WithEvents grdPlayerInfoIndex As System.Windows.Forms.DataGridTextBoxColumn
    Friend WithEvents grdPlayerInfoPing As System.Windows.Forms.DataGridTextBoxColumn
    Friend WithEvents grdPlayerInfoFrags As System.Windows.Forms.DataGridTextBoxColumn
    Friend WithEvents grdPlayerInfoName As System.Windows.Forms.DataGridTextBoxColumn
    ''' <summary>
    ''' A Windows.Forms.Timer raises Tick on the UI thread, so its handler can update controls
    ''' directly without Invoke.
    ''' </summary>
    Friend WithEvents MainTimer As System.Windows.Forms.Timer
    Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip
    Friend WithEvents grdStatusStyle As System.Windows.Forms.DataGridTableStyle
    Friend WithEvents grdStatusSlot As System.Windows.Forms.DataGridTextBoxColumn
    Friend WithEvents grdStatusFrags As System.Windows.Forms.DataGridTextBoxColumn
    Friend WithEvents grdStatusPing As System.Windows.Forms.DataGridTextBoxColumn
    Friend WithEvents grdStatusName As System.Windows.Forms.DataGridTextBoxColumn
    Friend WithEvents grdStatusAddress As System.Windows.Forms.DataGridTextBoxColumn
    Friend WithEvents grdStatusPort As System.Windows.Forms.DataGridTextBoxColumn
    Friend WithEvents grdStatusMessage As System.Windows.Forms.DataGridTextBoxColumn
    Friend WithEvents grdStatusQPort As System.Windows.Forms.DataGridTextBoxColumn
    Friend WithEvents grdStatusRate As System.Windows.Forms.DataGridTextBoxColumn
    Friend WithEvents grdServerInfoStyle As System.Windows.Forms.DataGridTableStyle
    Friend WithEvents grdServerInfoCvar As System.Windows.Forms.DataGridTextBoxColumn
    Friend WithEvents grdServerInfoValue As System.Windows.Forms.DataGridTextBoxColumn
    Friend WithEvents mnuFile As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuExit As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuSettings As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuHelp As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuAbout As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuToBlue As System.Windows.Forms.ToolStripMenuItem

    Private sProgramName As String = My.Application.Info.Title
    Private sProgramVersion As String = String.Format("Version {0}", My.Application.Info.Version.ToString())
    Private sMsgTitle = My.Application.Info.ProductName

    ''' <summary>
    ''' Both paths are relative, so they resolve against the process's current directory; the
    ''' trailing backslash lets a file name be appended to sLogFolder directly.
    ''' </summary>
    Private sServerList As String = "Serverlist.xml"
    Private sLogFolder As String = "logs\"

    ''' <summary>
    ''' Each JetWriter is created when the form object is built, before InitializeComponent runs.
    ''' </summary>
    Private jlwConsole As New JetWriter
    Private jlwSystem As New JetWriter

    ''' <summary>
    ''' The Master fields and the s/i fields after them all start empty or zero and hold nothing
    ''' until code in this class assigns them.
    ''' </summary>
    Private MasterIPAddress As String = ""
    Private MasterIPPort As Integer = 0
    Private MasterPassword As String = ""
    Private MasterName As String = ""

    Private sIP As String = ""
    Private iPort As Integer = 0
    Private sPass As String = ""
    Private sName As String = ""
    Private sErrorMessage As String = ""
    Private iErrorCode As Integer = 0

    'used when setting the ClientEntity
    Private sReturnGetStatus As String = ""
    Private sReturnStatus As String = ""

    'messaging
    Private PopUps() As String

    'just a counter to check any event in the form
    Private iTickCount As Integer = 0

    'To fill the ImageComboBox with an Image
    Private FakeImage As Image

    ''' <summary>
    ''' Boolean fields start False, so no state is flagged until code sets it.
    ''' </summary>
    Private bBadStart As Boolean = False

    Private bFilterNames As Boolean = False
    Private bFilterAllData As Boolean = False

    'This will keep track of how many times we timed out.
    Private iTimeOutCount As Integer = 0
    'This specifies the lowest amount of timeouts for the Status Grid before it
    '  will disable itself.
    Private iTimeOutMin As Integer = 1
    'This specifies the highest amount of timeouts for the Status Grid before it
    '  will disable itself.
    Private iTimeOutMax As Integer = 3

    'This string returns the whole cvarlist from the server
    Private sCvarArray As String
    'This array contains all the values for getplayerinfo
    Private sPlayerArray() As String

    'Holds the UDP sucess bool from "UDPGetStatus"
    Private bUDPSuccess As Boolean
    'Holds the data returned from UDPGetStatus
    Private sUDPReturnData As String
    'Holds the ping from UDPGetStatus
    Private sUDPPing As String

    'This will keep track of the playercount
    Private iPCount As Integer = 0
    'Lets us know if we failed a RCON connection attempt.
    Private bRCONFailed As Boolean = False

    ''' <summary>
    ''' Each delegate is bound to this form instance when the form is constructed; KickPlayer,
    ''' SayToPlayer and the four Team methods must therefore have a signature compatible with
    ''' EventHandler, taking a sender and an EventArgs.
    ''' </summary>
    Private evntKickPlayer As New EventHandler(AddressOf Me.KickPlayer)
    Private evntSayToPlayer As New EventHandler(AddressOf Me.SayToPlayer)
    Private evntTeamPlay As New EventHandler(AddressOf Me.TeamPlay)
    Private evntTeamSpec As New EventHandler(AddressOf Me.TeamSpec)
    Private evntTeamRed As New EventHandler(AddressOf Me.TeamRed)
    Private evntTeamBlue As New EventHandler(AddressOf Me.TeamBlue)

    'Datasets
    Private dsServerList As New System.Data.DataSet

    'Datatables
    Private dtServerList As DataTable
    ''' <summary>
    ''' These tables start as Nothing; reading them before they are assigned throws a
    ''' NullReferenceException.
    ''' </summary>
    Private _dtPlayerInfo As DataTable
    Private _dtInfo As DataTable
    Private _dtStatus As DataTable
    Private _dtPing As DataTable

    'Datacolumns
    Private dc As DataColumn

    'Datarows
    Private dr As DataRow

    'Primary Keys
    Private pk(0) As DataColumn

    ''' <summary>
    ''' InitializeComponent must run before any control field is used; until it returns, every
    ''' WithEvents field above is Nothing.
    ''' </summary>
    Public Sub New()
        InitializeComponent()
    End Sub

    ''' <summary>
    ''' disposing is True when Dispose() is called explicitly and False when the finalizer runs;
    ''' components is released only in the first case, because managed objects may already be
    ''' finalized in the second.
    ''' </summary>
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        ' The base Form's Dispose is called in both cases so that it releases its window handle
        ' and child controls.
        MyBase.Dispose(disposing)
    End Sub

End Class
