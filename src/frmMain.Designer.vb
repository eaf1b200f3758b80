Partial Class frmMain
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    Friend WithEvents lstLive As System.Windows.Forms.ListView
    Friend WithEvents Media As AxMediaPlayer.AxMediaPlayer
    Friend WithEvents lblPopup As System.Windows.Forms.Label
    Friend WithEvents lblFlashIcon As System.Windows.Forms.Label
    Friend WithEvents lstWhite As System.Windows.Forms.ListView
    Friend WithEvents mnuExit2 As System.Windows.Forms.MenuItem
    Friend WithEvents mnuBan As System.Windows.Forms.MenuItem
    Friend WithEvents lstSession As System.Windows.Forms.ListView
    Friend WithEvents MenuItem8 As System.Windows.Forms.MenuItem
    Friend WithEvents lstToday As System.Windows.Forms.ListView
    Friend WithEvents lstAll As System.Windows.Forms.ListView
    Friend WithEvents mnuErr As System.Windows.Forms.MenuItem
    Friend WithEvents mnuPop As System.Windows.Forms.MenuItem
    Friend WithEvents lblErr As System.Windows.Forms.Label
    Friend WithEvents MenuItem3 As System.Windows.Forms.MenuItem
    Friend WithEvents lblBan As System.Windows.Forms.Label
    Friend WithEvents mnuNShow As System.Windows.Forms.MenuItem
    Friend WithEvents cMRight As System.Windows.Forms.ContextMenu
    Friend WithEvents mnuHlp2 As System.Windows.Forms.MenuItem
    Friend WithEvents mnuSp2 As System.Windows.Forms.MenuItem
    Friend WithEvents mnuAbout As System.Windows.Forms.MenuItem
    Friend WithEvents mnuHelp As System.Windows.Forms.MenuItem
    Friend WithEvents mnuTools As System.Windows.Forms.MenuItem
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents tmrUpdate As System.Windows.Forms.Timer
    Friend WithEvents sbMain As System.Windows.Forms.StatusBar
    Friend WithEvents mnuSP3 As System.Windows.Forms.MenuItem
    Friend WithEvents sbStatus As System.Windows.Forms.StatusBarPanel
    Friend WithEvents tbLive As System.Windows.Forms.TabPage
    Friend WithEvents tbLog As System.Windows.Forms.TabPage
    Friend WithEvents mnuRegister As System.Windows.Forms.MenuItem
    Friend WithEvents tbWhite As System.Windows.Forms.TabPage
    Friend WithEvents MainMenu1 As System.Windows.Forms.MainMenu
    Friend WithEvents sbNothing As System.Windows.Forms.StatusBarPanel
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents nI As System.Windows.Forms.NotifyIcon
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents llStats As System.Windows.Forms.LinkLabel
    Friend WithEvents mnuSp1 As System.Windows.Forms.MenuItem
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents tbMain As System.Windows.Forms.TabControl
    Friend WithEvents cMLive As System.Windows.Forms.ContextMenu
    Friend WithEvents mnuUpdate As System.Windows.Forms.MenuItem
    Friend WithEvents mnuLWhite As System.Windows.Forms.MenuItem
    Friend WithEvents chID As System.Windows.Forms.ColumnHeader
    Friend WithEvents chURL As System.Windows.Forms.ColumnHeader
    Friend WithEvents chPopup As System.Windows.Forms.ColumnHeader
    Friend WithEvents mnuExit As System.Windows.Forms.MenuItem
    Friend WithEvents chEr As System.Windows.Forms.ColumnHeader
    Friend WithEvents chBan As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader1 As System.Windows.Forms.ColumnHeader
    Friend WithEvents mnuShow As System.Windows.Forms.MenuItem
    Friend WithEvents ColumnHeader2 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader3 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader4 As System.Windows.Forms.ColumnHeader
    Friend WithEvents MenuItem19 As System.Windows.Forms.MenuItem
    Friend WithEvents ColumnHeader5 As System.Windows.Forms.ColumnHeader
    Friend WithEvents tabLog As System.Windows.Forms.TabControl
    Friend WithEvents tbSession As System.Windows.Forms.TabPage
    Friend WithEvents tbToday As System.Windows.Forms.TabPage
    Friend WithEvents mnuRefresh As System.Windows.Forms.MenuItem
    Friend WithEvents tbAll As System.Windows.Forms.TabPage
    Friend WithEvents ColumnHeader6 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader7 As System.Windows.Forms.ColumnHeader
    Friend WithEvents mnuStop As System.Windows.Forms.MenuItem
    Friend WithEvents ColumnHeader8 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader9 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader10 As System.Windows.Forms.ColumnHeader
    Friend WithEvents mnuBack As System.Windows.Forms.MenuItem
    Friend WithEvents ColumnHeader11 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader12 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader13 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader14 As System.Windows.Forms.ColumnHeader
    Friend WithEvents mnuHome As System.Windows.Forms.MenuItem
    Friend WithEvents ColumnHeader15 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader16 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader17 As System.Windows.Forms.ColumnHeader
    Friend WithEvents mnuFullscreen As System.Windows.Forms.MenuItem
    Friend WithEvents ColumnHeader18 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader19 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader20 As System.Windows.Forms.ColumnHeader
    Friend WithEvents MenuItem1 As System.Windows.Forms.MenuItem
    Friend WithEvents ColumnHeader21 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader22 As System.Windows.Forms.ColumnHeader
    Friend WithEvents mnuOpt As System.Windows.Forms.MenuItem
    Friend WithEvents mnuDel As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem15 As System.Windows.Forms.MenuItem
    Friend WithEvents mnuSel As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem12 As System.Windows.Forms.MenuItem
    Friend WithEvents mnuCheck As System.Windows.Forms.MenuItem
    Friend WithEvents mnuAdd As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem14 As System.Windows.Forms.MenuItem
    Friend WithEvents mnuClear As System.Windows.Forms.MenuItem
    Friend WithEvents mnuFile As System.Windows.Forms.MenuItem
    Friend WithEvents mnuRAll As System.Windows.Forms.MenuItem
    Friend WithEvents ColumnHeader23 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader24 As System.Windows.Forms.ColumnHeader
    Friend WithEvents cmLog As System.Windows.Forms.ContextMenu
    Friend WithEvents cMWhite As System.Windows.Forms.ContextMenu
    Friend WithEvents MenuItem7 As System.Windows.Forms.MenuItem
    Friend WithEvents mnuRSel As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem2 As System.Windows.Forms.MenuItem
    Friend WithEvents mnuRCheck As System.Windows.Forms.MenuItem
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(frmMain))
        Me.tmrUpdate = New System.Windows.Forms.Timer(Me.components)
        Me.sbMain = New System.Windows.Forms.StatusBar
        Me.sbNothing = New System.Windows.Forms.StatusBarPanel
        Me.sbStatus = New System.Windows.Forms.StatusBarPanel
        Me.tbMain = New System.Windows.Forms.TabControl
        Me.tbLive = New System.Windows.Forms.TabPage
        Me.lstLive = New System.Windows.Forms.ListView
        Me.chID = New System.Windows.Forms.ColumnHeader
        Me.chURL = New System.Windows.Forms.ColumnHeader
        Me.chPopup = New System.Windows.Forms.ColumnHeader
        Me.chEr = New System.Windows.Forms.ColumnHeader
        Me.chBan = New System.Windows.Forms.ColumnHeader
        Me.cMLive = New System.Windows.Forms.ContextMenu
        Me.mnuLWhite = New System.Windows.Forms.MenuItem
        Me.MenuItem1 = New System.Windows.Forms.MenuItem
        Me.mnuHome = New System.Windows.Forms.MenuItem
        Me.mnuBack = New System.Windows.Forms.MenuItem
        Me.mnuStop = New System.Windows.Forms.MenuItem
        Me.mnuRefresh = New System.Windows.Forms.MenuItem
        Me.MenuItem19 = New System.Windows.Forms.MenuItem
        Me.mnuShow = New System.Windows.Forms.MenuItem
        Me.mnuFullscreen = New System.Windows.Forms.MenuItem
        Me.tbLog = New System.Windows.Forms.TabPage
        Me.tabLog = New System.Windows.Forms.TabControl
        Me.tbSession = New System.Windows.Forms.TabPage
        Me.lstSession = New System.Windows.Forms.ListView
        Me.ColumnHeader11 = New System.Windows.Forms.ColumnHeader
        Me.ColumnHeader12 = New System.Windows.Forms.ColumnHeader
        Me.ColumnHeader13 = New System.Windows.Forms.ColumnHeader
        Me.ColumnHeader14 = New System.Windows.Forms.ColumnHeader
        Me.cmLog = New System.Windows.Forms.ContextMenu
        Me.mnuDel = New System.Windows.Forms.MenuItem
        Me.mnuSel = New System.Windows.Forms.MenuItem
        Me.MenuItem12 = New System.Windows.Forms.MenuItem
        Me.mnuCheck = New System.Windows.Forms.MenuItem
        Me.MenuItem14 = New System.Windows.Forms.MenuItem
        Me.mnuClear = New System.Windows.Forms.MenuItem
        Me.tbToday = New System.Windows.Forms.TabPage
        Me.lstToday = New System.Windows.Forms.ListView
        Me.ColumnHeader15 = New System.Windows.Forms.ColumnHeader
        Me.ColumnHeader16 = New System.Windows.Forms.ColumnHeader
        Me.ColumnHeader17 = New System.Windows.Forms.ColumnHeader
        Me.ColumnHeader18 = New System.Windows.Forms.ColumnHeader
        Me.tbAll = New System.Windows.Forms.TabPage
        Me.lstAll = New System.Windows.Forms.ListView
        Me.ColumnHeader19 = New System.Windows.Forms.ColumnHeader
        Me.ColumnHeader20 = New System.Windows.Forms.ColumnHeader
        Me.ColumnHeader21 = New System.Windows.Forms.ColumnHeader
        Me.ColumnHeader22 = New System.Windows.Forms.ColumnHeader
        Me.tbWhite = New System.Windows.Forms.TabPage
        Me.lstWhite = New System.Windows.Forms.ListView
        Me.ColumnHeader23 = New System.Windows.Forms.ColumnHeader
        Me.ColumnHeader24 = New System.Windows.Forms.ColumnHeader
        Me.cMWhite = New System.Windows.Forms.ContextMenu
        Me.mnuAdd = New System.Windows.Forms.MenuItem
        Me.MenuItem15 = New System.Windows.Forms.MenuItem
        Me.mnuRSel = New System.Windows.Forms.MenuItem
        Me.MenuItem2 = New System.Windows.Forms.MenuItem
        Me.mnuRCheck = New System.Windows.Forms.MenuItem
        Me.MenuItem7 = New System.Windows.Forms.MenuItem
        Me.mnuRAll = New System.Windows.Forms.MenuItem
        Me.MainMenu1 = New System.Windows.Forms.MainMenu
        Me.mnuFile = New System.Windows.Forms.MenuItem
        Me.mnuRegister = New System.Windows.Forms.MenuItem
        Me.mnuSP3 = New System.Windows.Forms.MenuItem
        Me.mnuExit = New System.Windows.Forms.MenuItem
        Me.mnuTools = New System.Windows.Forms.MenuItem
        Me.mnuUpdate = New System.Windows.Forms.MenuItem
        Me.mnuSp1 = New System.Windows.Forms.MenuItem
        Me.mnuOpt = New System.Windows.Forms.MenuItem
        Me.mnuHelp = New System.Windows.Forms.MenuItem
        Me.mnuAbout = New System.Windows.Forms.MenuItem
        Me.mnuSp2 = New System.Windows.Forms.MenuItem
        Me.mnuHlp2 = New System.Windows.Forms.MenuItem
        Me.llStats = New System.Windows.Forms.LinkLabel
        Me.Panel1 = New System.Windows.Forms.Panel
        Me.Label4 = New System.Windows.Forms.Label
        Me.lblPopup = New System.Windows.Forms.Label
        Me.lblErr = New System.Windows.Forms.Label
        Me.lblBan = New System.Windows.Forms.Label
        Me.Label3 = New System.Windows.Forms.Label
        Me.Label2 = New System.Windows.Forms.Label
        Me.Label1 = New System.Windows.Forms.Label
        Me.ColumnHeader1 = New System.Windows.Forms.ColumnHeader
        Me.ColumnHeader2 = New System.Windows.Forms.ColumnHeader
        Me.ColumnHeader3 = New System.Windows.Forms.ColumnHeader
        Me.ColumnHeader4 = New System.Windows.Forms.ColumnHeader
        Me.ColumnHeader5 = New System.Windows.Forms.ColumnHeader
        Me.ColumnHeader6 = New System.Windows.Forms.ColumnHeader
        Me.ColumnHeader7 = New System.Windows.Forms.ColumnHeader
        Me.ColumnHeader8 = New System.Windows.Forms.ColumnHeader
        Me.ColumnHeader9 = New System.Windows.Forms.ColumnHeader
        Me.ColumnHeader10 = New System.Windows.Forms.ColumnHeader
        Me.Media = New AxMediaPlayer.AxMediaPlayer
        Me.nI = New System.Windows.Forms.NotifyIcon(Me.components)
        Me.cMRight = New System.Windows.Forms.ContextMenu
        Me.mnuNShow = New System.Windows.Forms.MenuItem
        Me.MenuItem3 = New System.Windows.Forms.MenuItem
        Me.mnuPop = New System.Windows.Forms.MenuItem
        Me.mnuErr = New System.Windows.Forms.MenuItem
        Me.mnuBan = New System.Windows.Forms.MenuItem
        Me.MenuItem8 = New System.Windows.Forms.MenuItem
        Me.mnuExit2 = New System.Windows.Forms.MenuItem
        Me.lblFlashIcon = New System.Windows.Forms.Label
        CType(Me.sbNothing, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.sbStatus, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tbMain.SuspendLayout()
        Me.tbLive.SuspendLayout()
        Me.tbLog.SuspendLayout()
        Me.tabLog.SuspendLayout()
        Me.tbSession.SuspendLayout()
        Me.tbToday.SuspendLayout()
        Me.tbAll.SuspendLayout()
        Me.tbWhite.SuspendLayout()
        Me.Panel1.SuspendLayout()
        CType(Me.Media, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'tmrUpdate
        '
        Me.tmrUpdate.Enabled = True
        Me.tmrUpdate.Interval = 5000
        '
        'sbMain
        '
        Me.sbMain.Location = New System.Drawing.Point(0, 221)
        Me.sbMain.Name = "sbMain"
        Me.sbMain.Panels.AddRange(New System.Windows.Forms.StatusBarPanel() {Me.sbNothing, Me.sbStatus})
        Me.sbMain.ShowPanels = True
        Me.sbMain.Size = New System.Drawing.Size(514, 22)
        Me.sbMain.TabIndex = 0
        '
        'sbNothing
        '
        Me.sbNothing.BorderStyle = System.Windows.Forms.StatusBarPanelBorderStyle.None
        Me.sbNothing.Width = 10
        '
        'sbStatus
        '
        Me.sbStatus.AutoSize = System.Windows.Forms.StatusBarPanelAutoSize.Contents
        Me.sbStatus.BorderStyle = System.Windows.Forms.StatusBarPanelBorderStyle.None
        Me.sbStatus.Text = "Ready"
        Me.sbStatus.Width = 47
        '
        'tbMain
        '
        Me.tbMain.Appearance = System.Windows.Forms.TabAppearance.FlatButtons
        Me.tbMain.Controls.AddRange(New System.Windows.Forms.Control() {Me.tbLive, Me.tbLog, Me.tbWhite})
        Me.tbMain.HotTrack = True
        Me.tbMain.Location = New System.Drawing.Point(9, 8)
        Me.tbMain.Name = "tbMain"
        Me.tbMain.SelectedIndex = 0
        Me.tbMain.Size = New System.Drawing.Size(496, 208)
        Me.tbMain.TabIndex = 1
        '
        'tbLive
        '
        Me.tbLive.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.tbLive.Controls.AddRange(New System.Windows.Forms.Control() {Me.lstLive})
        Me.tbLive.Location = New System.Drawing.Point(4, 25)
        Me.tbLive.Name = "tbLive"
        Me.tbLive.Size = New System.Drawing.Size(488, 179)
        Me.tbLive.TabIndex = 0
        Me.tbLive.Text = "Live List"
        '
        'lstLive
        '
        Me.lstLive.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.lstLive.CheckBoxes = True
        Me.lstLive.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.chID, Me.chURL, Me.chPopup, Me.chEr, Me.chBan})
        Me.lstLive.ContextMenu = Me.cMLive
        Me.lstLive.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lstLive.FullRowSelect = True
        Me.lstLive.MultiSelect = False
        Me.lstLive.Name = "lstLive"
        Me.lstLive.Size = New System.Drawing.Size(486, 177)
        Me.lstLive.TabIndex = 0
        Me.lstLive.View = System.Windows.Forms.View.Details
        '
        'chID
        '
        Me.chID.Text = "ID"
        Me.chID.Width = 40
        '
        'chURL
        '
        Me.chURL.Text = "URL"
        Me.chURL.Width = 235
        '
        'chPopup
        '
        Me.chPopup.Text = "Popups"
        '
        'chEr
        '
        Me.chEr.Text = "Errors"
        '
        'chBan
        '
        Me.chBan.Text = "Banners"
        '
        'cMLive
        '
        Me.cMLive.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.mnuLWhite, Me.MenuItem1, Me.mnuHome, Me.mnuBack, Me.mnuStop, Me.mnuRefresh, Me.MenuItem19, Me.mnuShow, Me.mnuFullscreen})
        '
        'mnuLWhite
        '
        Me.mnuLWhite.Index = 0
        Me.mnuLWhite.Text = "Add to White List"
        '
        'MenuItem1
        '
        Me.MenuItem1.Index = 1
        Me.MenuItem1.Text = "-"
        '
        'mnuHome
        '
        Me.mnuHome.Index = 2
        Me.mnuHome.Text = "Go Home"
        '
        'mnuBack
        '
        Me.mnuBack.Index = 3
        Me.mnuBack.Text = "Go Back"
        '
        'mnuStop
        '
        Me.mnuStop.Index = 4
        Me.mnuStop.Text = "Stop"
        '
        'mnuRefresh
        '
        Me.mnuRefresh.Index = 5
        Me.mnuRefresh.Text = "Refresh"
        '
        'MenuItem19
        '
        Me.MenuItem19.Index = 6
        Me.MenuItem19.Text = "-"
        '
        'mnuShow
        '
        Me.mnuShow.Index = 7
        Me.mnuShow.Text = "Show"
        '
        'mnuFullscreen
        '
        Me.mnuFullscreen.Index = 8
        Me.mnuFullscreen.Text = "Full Screen"
        '
        'tbLog
        '
        Me.tbLog.Controls.AddRange(New System.Windows.Forms.Control() {Me.tabLog})
        Me.tbLog.Location = New System.Drawing.Point(4, 25)
        Me.tbLog.Name = "tbLog"
        Me.tbLog.Size = New System.Drawing.Size(488, 179)
        Me.tbLog.TabIndex = 1
        Me.tbLog.Text = "Logs"
        '
        'tabLog
        '
        Me.tabLog.Appearance = System.Windows.Forms.TabAppearance.FlatButtons
        Me.tabLog.Controls.AddRange(New System.Windows.Forms.Control() {Me.tbSession, Me.tbToday, Me.tbAll})
        Me.tabLog.Dock = System.Windows.Forms.DockStyle.Fill
        Me.tabLog.Name = "tabLog"
        Me.tabLog.SelectedIndex = 0
        Me.tabLog.Size = New System.Drawing.Size(488, 179)
        Me.tabLog.TabIndex = 0
        '
        'tbSession
        '
        Me.tbSession.Controls.AddRange(New System.Windows.Forms.Control() {Me.lstSession})
        Me.tbSession.Location = New System.Drawing.Point(4, 25)
        Me.tbSession.Name = "tbSession"
        Me.tbSession.Size = New System.Drawing.Size(480, 150)
        Me.tbSession.TabIndex = 0
        Me.tbSession.Text = "Session"
        '
        'lstSession
        '
        Me.lstSession.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.lstSession.CheckBoxes = True
        Me.lstSession.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.ColumnHeader11, Me.ColumnHeader12, Me.ColumnHeader13, Me.ColumnHeader14})
        Me.lstSession.ContextMenu = Me.cmLog
        Me.lstSession.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lstSession.FullRowSelect = True
        Me.lstSession.MultiSelect = False
        Me.lstSession.Name = "lstSession"
        Me.lstSession.Size = New System.Drawing.Size(480, 150)
        Me.lstSession.TabIndex = 1
        Me.lstSession.View = System.Windows.Forms.View.Details
        '
        'ColumnHeader11
        '
        Me.ColumnHeader11.Text = "ID"
        Me.ColumnHeader11.Width = 50
        '
        'ColumnHeader12
        '
        Me.ColumnHeader12.Text = "URL"
        Me.ColumnHeader12.Width = 245
        '
        'ColumnHeader13
        '
        Me.ColumnHeader13.Text = "Time"
        Me.ColumnHeader13.Width = 80
        '
        'ColumnHeader14
        '
        Me.ColumnHeader14.Text = "Date"
        Me.ColumnHeader14.Width = 80
        '
        'cmLog
        '
        Me.cmLog.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.mnuDel, Me.MenuItem14, Me.mnuClear})
        '
        'mnuDel
        '
        Me.mnuDel.Index = 0
        Me.mnuDel.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.mnuSel, Me.MenuItem12, Me.mnuCheck})
        Me.mnuDel.Text = "Delete"
        '
        'mnuSel
        '
        Me.mnuSel.Index = 0
        Me.mnuSel.Text = "Selected"
        '
        'MenuItem12
        '
        Me.MenuItem12.Index = 1
        Me.MenuItem12.Text = "-"
        '
        'mnuCheck
        '
        Me.mnuCheck.Index = 2
        Me.mnuCheck.Text = "Checked"
        '
        'MenuItem14
        '
        Me.MenuItem14.Index = 1
        Me.MenuItem14.Text = "-"
        '
        'mnuClear
        '
        Me.mnuClear.Index = 2
        Me.mnuClear.Text = "Clear Current Log"
        '
        'tbToday
        '
        Me.tbToday.Controls.AddRange(New System.Windows.Forms.Control() {Me.lstToday})
        Me.tbToday.Location = New System.Drawing.Point(4, 25)
        Me.tbToday.Name = "tbToday"
        Me.tbToday.Size = New System.Drawing.Size(480, 150)
        Me.tbToday.TabIndex = 1
        Me.tbToday.Text = "Today"
        '
        'lstToday
        '
        Me.lstToday.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.lstToday.CheckBoxes = True
        Me.lstToday.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.ColumnHeader15, Me.ColumnHeader16, Me.ColumnHeader17, Me.ColumnHeader18})
        Me.lstToday.ContextMenu = Me.cmLog
        Me.lstToday.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lstToday.FullRowSelect = True
        Me.lstToday.MultiSelect = False
        Me.lstToday.Name = "lstToday"
        Me.lstToday.Size = New System.Drawing.Size(480, 150)
        Me.lstToday.TabIndex = 2
        Me.lstToday.View = System.Windows.Forms.View.Details
        '
        'ColumnHeader15
        '
        Me.ColumnHeader15.Text = "ID"
        Me.ColumnHeader15.Width = 50
        '
        'ColumnHeader16
        '
        Me.ColumnHeader16.Text = "URL"
        Me.ColumnHeader16.Width = 245
        '
        'ColumnHeader17
        '
        Me.ColumnHeader17.Text = "Time"
        Me.ColumnHeader17.Width = 80
        '
        'ColumnHeader18
        '
        Me.ColumnHeader18.Text = "Date"
        Me.ColumnHeader18.Width = 80
        '
        'tbAll
        '
        Me.tbAll.Controls.AddRange(New System.Windows.Forms.Control() {Me.lstAll})
        Me.tbAll.Location = New System.Drawing.Point(4, 25)
        Me.tbAll.Name = "tbAll"
        Me.tbAll.Size = New System.Drawing.Size(480, 150)
        Me.tbAll.TabIndex = 2
        Me.tbAll.Text = "All"
        '
        'lstAll
        '
        Me.lstAll.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.lstAll.CheckBoxes = True
        Me.lstAll.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.ColumnHeader19, Me.ColumnHeader20, Me.ColumnHeader21, Me.ColumnHeader22})
        Me.lstAll.ContextMenu = Me.cmLog
        Me.lstAll.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lstAll.FullRowSelect = True
        Me.lstAll.MultiSelect = False
        Me.lstAll.Name = "lstAll"
        Me.lstAll.Size = New System.Drawing.Size(480, 150)
        Me.lstAll.TabIndex = 2
        Me.lstAll.View = System.Windows.Forms.View.Details
        '
        'ColumnHeader19
        '
        Me.ColumnHeader19.Text = "ID"
        Me.ColumnHeader19.Width = 50
        '
        'ColumnHeader20
        '
        Me.ColumnHeader20.Text = "URL"
        Me.ColumnHeader20.Width = 245
        '
        'ColumnHeader21
        '
        Me.ColumnHeader21.Text = "Time"
        Me.ColumnHeader21.Width = 80
        '
        'ColumnHeader22
        '
        Me.ColumnHeader22.Text = "Date"
        Me.ColumnHeader22.Width = 80
        '
        'tbWhite
        '
        Me.tbWhite.Controls.AddRange(New System.Windows.Forms.Control() {Me.lstWhite})
        Me.tbWhite.Location = New System.Drawing.Point(4, 25)
        Me.tbWhite.Name = "tbWhite"
        Me.tbWhite.Size = New System.Drawing.Size(488, 179)
        Me.tbWhite.TabIndex = 2
        Me.tbWhite.Text = "White List"
        '
        'lstWhite
        '
        Me.lstWhite.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.lstWhite.CheckBoxes = True
        Me.lstWhite.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.ColumnHeader23, Me.ColumnHeader24})
        Me.lstWhite.ContextMenu = Me.cMWhite
        Me.lstWhite.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lstWhite.FullRowSelect = True
        Me.lstWhite.MultiSelect = False
        Me.lstWhite.Name = "lstWhite"
        Me.lstWhite.Size = New System.Drawing.Size(488, 179)
        Me.lstWhite.TabIndex = 1
        Me.lstWhite.View = System.Windows.Forms.View.Details
        '
        'ColumnHeader23
        '
        Me.ColumnHeader23.Text = "ID"
        Me.ColumnHeader23.Width = 40
        '
        'ColumnHeader24
        '
        Me.ColumnHeader24.Text = "URL"
        Me.ColumnHeader24.Width = 425
        '
        'cMWhite
        '
        Me.cMWhite.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.mnuAdd, Me.MenuItem15, Me.mnuRSel, Me.MenuItem2, Me.mnuRCheck, Me.MenuItem7, Me.mnuRAll})
        '
        'mnuAdd
        '
        Me.mnuAdd.Index = 0
        Me.mnuAdd.Text = "Add Entry"
        '
        'MenuItem15
        '
        Me.MenuItem15.Index = 1
        Me.MenuItem15.Text = "-"
        '
        'mnuRSel
        '
        Me.mnuRSel.Index = 2
        Me.mnuRSel.Text = "Remove Selected"
        '
        'MenuItem2
        '
        Me.MenuItem2.Index = 3
        Me.MenuItem2.Text = "-"
        '
        'mnuRCheck
        '
        Me.mnuRCheck.Index = 4
        Me.mnuRCheck.Text = "Remove Checked"
        '
        'MenuItem7
        '
        Me.MenuItem7.Index = 5
        Me.MenuItem7.Text = "-"
        '
        'mnuRAll
        '
        Me.mnuRAll.Index = 6
        Me.mnuRAll.Text = "Remove All"
        '
        'MainMenu1
        '
        Me.MainMenu1.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.mnuFile, Me.mnuTools, Me.mnuHelp})
        '
        'mnuFile
        '
        Me.mnuFile.Index = 0
        Me.mnuFile.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.mnuRegister, Me.mnuSP3, Me.mnuExit})
        Me.mnuFile.Text = "&File"
        '
        'mnuRegister
        '
        Me.mnuRegister.Index = 0
        Me.mnuRegister.Shortcut = System.Windows.Forms.Shortcut.CtrlR
        Me.mnuRegister.Text = "Register"
        '
        'mnuSP3
        '
        Me.mnuSP3.Index = 1
        Me.mnuSP3.Text = "-"
        '
        'mnuExit
        '
        Me.mnuExit.Index = 2
        Me.mnuExit.Shortcut = System.Windows.Forms.Shortcut.AltF4
        Me.mnuExit.Text = "Exit"
        '
        'mnuTools
        '
        Me.mnuTools.Index = 1
        Me.mnuTools.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.mnuUpdate, Me.mnuSp1, Me.mnuOpt})
        Me.mnuTools.Text = "&Tools"
        '
        'mnuUpdate
        '
        Me.mnuUpdate.Index = 0
        Me.mnuUpdate.Shortcut = System.Windows.Forms.Shortcut.CtrlU
        Me.mnuUpdate.Text = "Check for updates     "
        '
        'mnuSp1
        '
        Me.mnuSp1.Index = 1
        Me.mnuSp1.Text = "-"
        '
        'mnuOpt
        '
        Me.mnuOpt.Index = 2
        Me.mnuOpt.Shortcut = System.Windows.Forms.Shortcut.CtrlO
        Me.mnuOpt.Text = "Options"
        '
        'mnuHelp
        '
        Me.mnuHelp.Index = 2
        Me.mnuHelp.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.mnuAbout, Me.mnuSp2, Me.mnuHlp2})
        Me.mnuHelp.Text = "&Help"
        '
        'mnuAbout
        '
        Me.mnuAbout.Index = 0
        Me.mnuAbout.Shortcut = System.Windows.Forms.Shortcut.CtrlShiftA
        Me.mnuAbout.Text = "About"
        '
        'mnuSp2
        '
        Me.mnuSp2.Index = 1
        Me.mnuSp2.Text = "-"
        '
        'mnuHlp2
        '
        Me.mnuHlp2.Index = 2
        Me.mnuHlp2.Shortcut = System.Windows.Forms.Shortcut.F1
        Me.mnuHlp2.Text = "Help"
        '
        'llStats
        '
        Me.llStats.LinkBehavior = System.Windows.Forms.LinkBehavior.HoverUnderline
        Me.llStats.Location = New System.Drawing.Point(440, 8)
        Me.llStats.Name = "llStats"
        Me.llStats.Size = New System.Drawing.Size(56, 16)
        Me.llStats.TabIndex = 2
        Me.llStats.TabStop = True
        Me.llStats.Text = "Stats ->"
        ' Mono clips the text of a link that is not left-aligned.
        Me.llStats.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Panel1
        '
        Me.Panel1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel1.Controls.AddRange(New System.Windows.Forms.Control() {Me.Label4, Me.lblPopup, Me.lblErr, Me.lblBan, Me.Label3, Me.Label2, Me.Label1})
        Me.Panel1.Location = New System.Drawing.Point(515, 32)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(128, 180)
        Me.Panel1.TabIndex = 3
        '
        'Label4
        '
        Me.Label4.BackColor = System.Drawing.Color.Gainsboro
        Me.Label4.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Label4.Location = New System.Drawing.Point(-9, 160)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(144, 32)
        Me.Label4.TabIndex = 5
        Me.Label4.Text = "Totals"
        Me.Label4.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'lblPopup
        '
        Me.lblPopup.Location = New System.Drawing.Point(13, 32)
        Me.lblPopup.Name = "lblPopup"
        Me.lblPopup.TabIndex = 4
        Me.lblPopup.Text = "0"
        Me.lblPopup.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblErr
        '
        Me.lblErr.Location = New System.Drawing.Point(13, 72)
        Me.lblErr.Name = "lblErr"
        Me.lblErr.TabIndex = 3
        Me.lblErr.Text = "0"
        Me.lblErr.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblBan
        '
        Me.lblBan.Location = New System.Drawing.Point(13, 112)
        Me.lblBan.Name = "lblBan"
        Me.lblBan.TabIndex = 1
        Me.lblBan.Text = "0"
        Me.lblBan.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label3
        '
        Me.Label3.Location = New System.Drawing.Point(11, 96)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(104, 23)
        Me.Label3.TabIndex = 2
        Me.Label3.Text = "Banners Destroyed"
        Me.Label3.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'Label2
        '
        Me.Label2.Location = New System.Drawing.Point(13, 56)
        Me.Label2.Name = "Label2"
        Me.Label2.TabIndex = 1
        Me.Label2.Text = "Errors Destroyed"
        Me.Label2.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'Label1
        '
        Me.Label1.Location = New System.Drawing.Point(13, 16)
        Me.Label1.Name = "Label1"
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "Popups Destroyed"
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'ColumnHeader1
        '
        Me.ColumnHeader1.Text = "ID"
        Me.ColumnHeader1.Width = 40
        '
        'ColumnHeader2
        '
        Me.ColumnHeader2.Text = "URL"
        Me.ColumnHeader2.Width = 235
        '
        'ColumnHeader3
        '
        Me.ColumnHeader3.Text = "Popups"
        '
        'ColumnHeader4
        '
        Me.ColumnHeader4.Text = "Errors"
        '
        'ColumnHeader5
        '
        Me.ColumnHeader5.Text = "Banners"
        '
        'ColumnHeader6
        '
        Me.ColumnHeader6.Text = "ID"
        Me.ColumnHeader6.Width = 40
        '
        'ColumnHeader7
        '
        Me.ColumnHeader7.Text = "URL"
        Me.ColumnHeader7.Width = 235
        '
        'ColumnHeader8
        '
        Me.ColumnHeader8.Text = "Popups"
        '
        'ColumnHeader9
        '
        Me.ColumnHeader9.Text = "Errors"
        '
        'ColumnHeader10
        '
        Me.ColumnHeader10.Text = "Banners"
        '
        'Media
        '
        Me.Media.Location = New System.Drawing.Point(16, 192)
        Me.Media.Name = "Media"
        Me.Media.OcxState = CType(resources.GetObject("Media.OcxState"), System.Windows.Forms.AxHost.State)
        Me.Media.Size = New System.Drawing.Size(480, 24)
        Me.Media.TabIndex = 4
        Me.Media.Visible = False
        '
        'nI
        '
        Me.nI.ContextMenu = Me.cMRight
        Me.nI.Icon = CType(resources.GetObject("nI.Icon"), System.Drawing.Icon)
        Me.nI.Text = "PELTARO Popup Destroyer 1.6"
        Me.nI.Visible = True
        '
        'cMRight
        '
        Me.cMRight.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.mnuNShow, Me.MenuItem3, Me.mnuPop, Me.mnuErr, Me.mnuBan, Me.MenuItem8, Me.mnuExit2})
        '
        'mnuNShow
        '
        Me.mnuNShow.Index = 0
        Me.mnuNShow.Text = "Show PELTARO Popup Destroyer"
        '
        'MenuItem3
        '
        Me.MenuItem3.Index = 1
        Me.MenuItem3.Text = "-"
        '
        'mnuPop
        '
        Me.mnuPop.Index = 2
        Me.mnuPop.Text = "Disable Popups"
        '
        'mnuErr
        '
        Me.mnuErr.Index = 3
        Me.mnuErr.Text = "Disable Errors"
        '
        'mnuBan
        '
        Me.mnuBan.Index = 4
        Me.mnuBan.Text = "Disable Banner Ads"
        '
        'MenuItem8
        '
        Me.MenuItem8.Index = 5
        Me.MenuItem8.Text = "-"
        '
        'mnuExit2
        '
        Me.mnuExit2.Index = 6
        Me.mnuExit2.Text = "Exit"
        '
        'lblFlashIcon
        '
        Me.lblFlashIcon.Location = New System.Drawing.Point(304, 216)
        Me.lblFlashIcon.Name = "lblFlashIcon"
        Me.lblFlashIcon.TabIndex = 5
        Me.lblFlashIcon.Visible = False
        '
        'frmMain
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.AutoScale = False
        Me.ClientSize = New System.Drawing.Size(514, 243)
        Me.Controls.AddRange(New System.Windows.Forms.Control() {Me.lblFlashIcon, Me.Panel1, Me.llStats, Me.tbMain, Me.sbMain, Me.Media})
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.Menu = Me.MainMenu1
        Me.Name = "frmMain"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "PELTARO Popup Destroyer 1.6"
        CType(Me.sbNothing, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.sbStatus, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tbMain.ResumeLayout(False)
        Me.tbLive.ResumeLayout(False)
        Me.tbLog.ResumeLayout(False)
        Me.tabLog.ResumeLayout(False)
        Me.tbSession.ResumeLayout(False)
        Me.tbToday.ResumeLayout(False)
        Me.tbAll.ResumeLayout(False)
        Me.tbWhite.ResumeLayout(False)
        Me.Panel1.ResumeLayout(False)
        CType(Me.Media, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

End Class
