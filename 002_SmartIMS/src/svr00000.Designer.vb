Imports SmartIMS
Imports System.ComponentModel
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class svr00000
    Inherits DevExpress.XtraEditors.XtraForm

    'Form overrides dispose to clean up the component list.
    Protected Overrides Sub Dispose(isDisposing As Boolean)
        If isDisposing Then
            nfiMain.Dispose()
            If components IsNot Nothing Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(isDisposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(svr00000))
        Me.sessionManager = New RemObjects.SDK.Server.MemorySessionManager(Me.components)
        Me.connectionManager = New RemObjects.DataAbstract.Server.ConnectionManager(Me.components)
        Me.message = New RemObjects.SDK.BinMessage()
        Me.serverChannel = New RemObjects.SDK.Server.IpHttpServerChannel(Me.components)
        Me.mdiManager = New DevExpress.XtraTabbedMdi.XtraTabbedMdiManager(Me.components)
        Me.DefaultToolTipController1 = New DevExpress.Utils.DefaultToolTipController(Me.components)
        Me.mnuSystemTray = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.MinimizeToTrayToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.PropertiesToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator()
        Me.CloseApplicationToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.dockMgrMain = New DevExpress.XtraBars.Docking.DockManager(Me.components)
        Me.RibbonControl1 = New DevExpress.XtraBars.Ribbon.RibbonControl()
        Me.biRestartApplication = New DevExpress.XtraBars.BarButtonItem()
        Me.biClose = New DevExpress.XtraBars.BarButtonItem()
        Me.biConnectionStart = New DevExpress.XtraBars.BarButtonItem()
        Me.biConnectionStop = New DevExpress.XtraBars.BarButtonItem()
        Me.biTestForm01 = New DevExpress.XtraBars.BarButtonItem()
        Me.biSetupConnection = New DevExpress.XtraBars.BarButtonItem()
        Me.RibbonGalleryBarItem1 = New DevExpress.XtraBars.RibbonGalleryBarItem()
        Me.biLicense = New DevExpress.XtraBars.BarButtonItem()
        Me.biApplicationLog = New DevExpress.XtraBars.BarButtonItem()
        Me.ddlBonusSkin = New DevExpress.XtraBars.BarEditItem()
        Me.cboSystemSkin = New DevExpress.XtraEditors.Repository.RepositoryItemComboBox()
        Me.biCheckUpdates = New DevExpress.XtraBars.BarButtonItem()
        Me.txtLicense = New DevExpress.XtraBars.BarEditItem()
        Me.txtLicenseName = New DevExpress.XtraEditors.Repository.RepositoryItemTextEdit()
        Me.txtUserCount = New DevExpress.XtraBars.BarEditItem()
        Me.txtUserCountNumber = New DevExpress.XtraEditors.Repository.RepositoryItemTextEdit()
        Me.biDeactivateLicense = New DevExpress.XtraBars.BarButtonItem()
        Me.biCheckLicenseInformation = New DevExpress.XtraBars.BarButtonItem()
        Me.btnDatabaseBackup = New DevExpress.XtraBars.BarButtonItem()
        Me.btnDatabaseRestore = New DevExpress.XtraBars.BarButtonItem()
        Me.btnDatabaseNew = New DevExpress.XtraBars.BarButtonItem()
        Me.btnSocketNew = New DevExpress.XtraBars.BarButtonItem()
        Me.btnSocketAddDesktopShortcut = New DevExpress.XtraBars.BarButtonItem()
        Me.biSwitch = New DevExpress.XtraBars.BarButtonItem()
        Me.biDownloadLicense = New DevExpress.XtraBars.BarButtonItem()
        Me.rpFile = New DevExpress.XtraBars.Ribbon.RibbonPage()
        Me.rpgrpFile = New DevExpress.XtraBars.Ribbon.RibbonPageGroup()
        Me.rpgrpConnectionAction = New DevExpress.XtraBars.Ribbon.RibbonPageGroup()
        Me.rpgrpLicense = New DevExpress.XtraBars.Ribbon.RibbonPageGroup()
        Me.rpgLicenseInformation = New DevExpress.XtraBars.Ribbon.RibbonPageGroup()
        Me.rpgrpLog = New DevExpress.XtraBars.Ribbon.RibbonPageGroup()
        Me.rpDatabase = New DevExpress.XtraBars.Ribbon.RibbonPage()
        Me.rpgDataabaseBackup = New DevExpress.XtraBars.Ribbon.RibbonPageGroup()
        Me.RibbonPage1 = New DevExpress.XtraBars.Ribbon.RibbonPage()
        Me.RibbonPageGroup1 = New DevExpress.XtraBars.Ribbon.RibbonPageGroup()
        Me.RepositoryItemButtonEdit1 = New DevExpress.XtraEditors.Repository.RepositoryItemButtonEdit()
        Me.RepositoryItemTextEdit1 = New DevExpress.XtraEditors.Repository.RepositoryItemTextEdit()
        Me.RibbonStatusBar1 = New DevExpress.XtraBars.Ribbon.RibbonStatusBar()
        Me.DefaultLookAndFeel1 = New DevExpress.LookAndFeel.DefaultLookAndFeel(Me.components)
        Me.StyleController1 = New DevExpress.XtraEditors.StyleController(Me.components)
        Me.nfiMain = New System.Windows.Forms.NotifyIcon(Me.components)
        Me.eventSinkManager = New RemObjects.SDK.Server.EventSinkManager()
        Me.memoryMessageQueueManager = New RemObjects.SDK.Server.MemoryMessageQueueManager()
        CType(Me.serverChannel, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.mdiManager, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.mnuSystemTray.SuspendLayout()
        CType(Me.dockMgrMain, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.RibbonControl1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cboSystemSkin, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtLicenseName, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtUserCountNumber, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.RepositoryItemButtonEdit1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.RepositoryItemTextEdit1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.StyleController1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'message
        '
        Me.message.ContentType = "application/octet-stream"
        Me.message.MaxDecompressedMessageSize = 924288000
        Me.message.MaxMessageSize = 924288000
        Me.message.SerializerInstance = Nothing
        '
        'serverChannel
        '
        Me.serverChannel.Dispatchers.Add(New RemObjects.SDK.Server.MessageDispatcher("bin", Me.message))
        Me.serverChannel.HttpServer.Port = 8000
        Me.serverChannel.HttpServer.ServerName = "RemObjects SDK for .NET HTTP Server/5.0"
        Me.serverChannel.Port = 8000
        CType(Me.serverChannel, RemObjects.SDK.Server.HttpServerChannel).SecurityOptions.MaxRequestSize = 524288000
        CType(Me.serverChannel, RemObjects.SDK.Server.HttpServerChannel).SendClientAccessPolicyXml = RemObjects.SDK.Server.ClientAccessPolicyType.None
        CType(Me.serverChannel, RemObjects.SDK.Server.HttpServerChannel).SendCrossOriginHeader = False
        Me.serverChannel.SslOptions.Certificate = Nothing
        '
        'mdiManager
        '
        Me.mdiManager.MdiParent = Nothing
        Me.mdiManager.ToolTipController = Me.DefaultToolTipController1.DefaultController
        '
        'DefaultToolTipController1
        '
        Me.DefaultToolTipController1.DefaultController.IconSize = DevExpress.Utils.ToolTipIconSize.Large
        Me.DefaultToolTipController1.DefaultController.Rounded = True
        Me.DefaultToolTipController1.SetAllowHtmlText(Me.mnuSystemTray, CType(resources.GetObject("mnuSystemTray.AllowHtmlText"), DevExpress.Utils.DefaultBoolean))
        '
        'mnuSystemTray
        '
        Me.mnuSystemTray.ImageScalingSize = New System.Drawing.Size(20, 20)
        Me.mnuSystemTray.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.MinimizeToTrayToolStripMenuItem, Me.PropertiesToolStripMenuItem, Me.ToolStripSeparator1, Me.CloseApplicationToolStripMenuItem})
        Me.mnuSystemTray.Name = "mnuSystemTray"
        resources.ApplyResources(Me.mnuSystemTray, "mnuSystemTray")
        '
        'MinimizeToTrayToolStripMenuItem
        '
        Me.MinimizeToTrayToolStripMenuItem.Name = "MinimizeToTrayToolStripMenuItem"
        resources.ApplyResources(Me.MinimizeToTrayToolStripMenuItem, "MinimizeToTrayToolStripMenuItem")
        '
        'PropertiesToolStripMenuItem
        '
        Me.PropertiesToolStripMenuItem.Name = "PropertiesToolStripMenuItem"
        resources.ApplyResources(Me.PropertiesToolStripMenuItem, "PropertiesToolStripMenuItem")
        '
        'ToolStripSeparator1
        '
        Me.ToolStripSeparator1.Name = "ToolStripSeparator1"
        resources.ApplyResources(Me.ToolStripSeparator1, "ToolStripSeparator1")
        '
        'CloseApplicationToolStripMenuItem
        '
        Me.CloseApplicationToolStripMenuItem.Name = "CloseApplicationToolStripMenuItem"
        resources.ApplyResources(Me.CloseApplicationToolStripMenuItem, "CloseApplicationToolStripMenuItem")
        '
        'dockMgrMain
        '
        Me.dockMgrMain.Form = Me
        Me.dockMgrMain.TopZIndexControls.AddRange(New String() {"DevExpress.XtraBars.BarDockControl", "DevExpress.XtraBars.StandaloneBarDockControl", "System.Windows.Forms.StatusBar", "DevExpress.XtraBars.Ribbon.RibbonStatusBar", "DevExpress.XtraBars.Ribbon.RibbonControl"})
        '
        'RibbonControl1
        '
        resources.ApplyResources(Me.RibbonControl1, "RibbonControl1")
        Me.RibbonControl1.ExpandCollapseItem.Id = 0
        Me.RibbonControl1.Items.AddRange(New DevExpress.XtraBars.BarItem() {Me.RibbonControl1.ExpandCollapseItem, Me.biRestartApplication, Me.biClose, Me.biConnectionStart, Me.biConnectionStop, Me.biTestForm01, Me.biSetupConnection, Me.RibbonGalleryBarItem1, Me.biLicense, Me.biApplicationLog, Me.ddlBonusSkin, Me.biCheckUpdates, Me.txtLicense, Me.txtUserCount, Me.biDeactivateLicense, Me.biCheckLicenseInformation, Me.btnDatabaseBackup, Me.btnDatabaseRestore, Me.btnDatabaseNew, Me.btnSocketNew, Me.btnSocketAddDesktopShortcut, Me.biSwitch, Me.biDownloadLicense})
        Me.RibbonControl1.MaxItemId = 38
        Me.RibbonControl1.Name = "RibbonControl1"
        Me.RibbonControl1.Pages.AddRange(New DevExpress.XtraBars.Ribbon.RibbonPage() {Me.rpFile, Me.rpDatabase, Me.RibbonPage1})
        Me.RibbonControl1.RepositoryItems.AddRange(New DevExpress.XtraEditors.Repository.RepositoryItem() {Me.RepositoryItemButtonEdit1, Me.RepositoryItemTextEdit1, Me.cboSystemSkin, Me.txtLicenseName, Me.txtUserCountNumber})
        Me.RibbonControl1.StatusBar = Me.RibbonStatusBar1
        '
        'biRestartApplication
        '
        resources.ApplyResources(Me.biRestartApplication, "biRestartApplication")
        Me.biRestartApplication.Id = 1
        Me.biRestartApplication.ImageOptions.LargeImage = CType(resources.GetObject("biRestartApplication.ImageOptions.LargeImage"), System.Drawing.Image)
        Me.biRestartApplication.Name = "biRestartApplication"
        '
        'biClose
        '
        resources.ApplyResources(Me.biClose, "biClose")
        Me.biClose.Id = 2
        Me.biClose.ImageOptions.LargeImage = CType(resources.GetObject("biClose.ImageOptions.LargeImage"), System.Drawing.Image)
        Me.biClose.Name = "biClose"
        '
        'biConnectionStart
        '
        resources.ApplyResources(Me.biConnectionStart, "biConnectionStart")
        Me.biConnectionStart.Enabled = False
        Me.biConnectionStart.Id = 5
        Me.biConnectionStart.ImageOptions.LargeImage = CType(resources.GetObject("biConnectionStart.ImageOptions.LargeImage"), System.Drawing.Image)
        Me.biConnectionStart.Name = "biConnectionStart"
        '
        'biConnectionStop
        '
        resources.ApplyResources(Me.biConnectionStop, "biConnectionStop")
        Me.biConnectionStop.Id = 6
        Me.biConnectionStop.ImageOptions.LargeImage = CType(resources.GetObject("biConnectionStop.ImageOptions.LargeImage"), System.Drawing.Image)
        Me.biConnectionStop.Name = "biConnectionStop"
        '
        'biTestForm01
        '
        resources.ApplyResources(Me.biTestForm01, "biTestForm01")
        Me.biTestForm01.Id = 8
        Me.biTestForm01.Name = "biTestForm01"
        '
        'biSetupConnection
        '
        resources.ApplyResources(Me.biSetupConnection, "biSetupConnection")
        Me.biSetupConnection.Id = 10
        Me.biSetupConnection.ImageOptions.LargeImage = CType(resources.GetObject("biSetupConnection.ImageOptions.LargeImage"), System.Drawing.Image)
        Me.biSetupConnection.Name = "biSetupConnection"
        '
        'RibbonGalleryBarItem1
        '
        resources.ApplyResources(Me.RibbonGalleryBarItem1, "RibbonGalleryBarItem1")
        Me.RibbonGalleryBarItem1.Id = 12
        Me.RibbonGalleryBarItem1.Name = "RibbonGalleryBarItem1"
        '
        'biLicense
        '
        resources.ApplyResources(Me.biLicense, "biLicense")
        Me.biLicense.Id = 15
        Me.biLicense.ImageOptions.LargeImage = My.Resources.Resources.certificate_new
        Me.biLicense.Name = "biLicense"
        '
        'biApplicationLog
        '
        resources.ApplyResources(Me.biApplicationLog, "biApplicationLog")
        Me.biApplicationLog.Id = 16
        Me.biApplicationLog.ImageOptions.LargeImage = CType(resources.GetObject("biApplicationLog.ImageOptions.LargeImage"), System.Drawing.Image)
        Me.biApplicationLog.Name = "biApplicationLog"
        '
        'ddlBonusSkin
        '
        resources.ApplyResources(Me.ddlBonusSkin, "ddlBonusSkin")
        Me.ddlBonusSkin.Edit = Me.cboSystemSkin
        Me.ddlBonusSkin.Id = 19
        Me.ddlBonusSkin.Name = "ddlBonusSkin"
        '
        'cboSystemSkin
        '
        resources.ApplyResources(Me.cboSystemSkin, "cboSystemSkin")
        Me.cboSystemSkin.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(CType(resources.GetObject("cboSystemSkin.Buttons"), DevExpress.XtraEditors.Controls.ButtonPredefines))})
        Me.cboSystemSkin.Items.AddRange(New Object() {resources.GetString("cboSystemSkin.Items"), resources.GetString("cboSystemSkin.Items1"), resources.GetString("cboSystemSkin.Items2"), resources.GetString("cboSystemSkin.Items3"), resources.GetString("cboSystemSkin.Items4"), resources.GetString("cboSystemSkin.Items5"), resources.GetString("cboSystemSkin.Items6"), resources.GetString("cboSystemSkin.Items7"), resources.GetString("cboSystemSkin.Items8"), resources.GetString("cboSystemSkin.Items9"), resources.GetString("cboSystemSkin.Items10"), resources.GetString("cboSystemSkin.Items11"), resources.GetString("cboSystemSkin.Items12"), resources.GetString("cboSystemSkin.Items13"), resources.GetString("cboSystemSkin.Items14"), resources.GetString("cboSystemSkin.Items15"), resources.GetString("cboSystemSkin.Items16"), resources.GetString("cboSystemSkin.Items17"), resources.GetString("cboSystemSkin.Items18"), resources.GetString("cboSystemSkin.Items19"), resources.GetString("cboSystemSkin.Items20"), resources.GetString("cboSystemSkin.Items21"), resources.GetString("cboSystemSkin.Items22"), resources.GetString("cboSystemSkin.Items23"), resources.GetString("cboSystemSkin.Items24"), resources.GetString("cboSystemSkin.Items25"), resources.GetString("cboSystemSkin.Items26")})
        Me.cboSystemSkin.Name = "cboSystemSkin"
        '
        'biCheckUpdates
        '
        resources.ApplyResources(Me.biCheckUpdates, "biCheckUpdates")
        Me.biCheckUpdates.Id = 20
        Me.biCheckUpdates.ImageOptions.LargeImage = My.Resources.Resources.server_to_client
        Me.biCheckUpdates.Name = "biCheckUpdates"
        '
        'txtLicense
        '
        resources.ApplyResources(Me.txtLicense, "txtLicense")
        Me.txtLicense.Edit = Me.txtLicenseName
        Me.txtLicense.Id = 22
        Me.txtLicense.Name = "txtLicense"
        '
        'txtLicenseName
        '
        resources.ApplyResources(Me.txtLicenseName, "txtLicenseName")
        Me.txtLicenseName.Name = "txtLicenseName"
        Me.txtLicenseName.ReadOnly = True
        '
        'txtUserCount
        '
        resources.ApplyResources(Me.txtUserCount, "txtUserCount")
        Me.txtUserCount.Edit = Me.txtUserCountNumber
        Me.txtUserCount.Id = 23
        Me.txtUserCount.Name = "txtUserCount"
        '
        'txtUserCountNumber
        '
        resources.ApplyResources(Me.txtUserCountNumber, "txtUserCountNumber")
        Me.txtUserCountNumber.Name = "txtUserCountNumber"
        Me.txtUserCountNumber.ReadOnly = True
        '
        'biDeactivateLicense
        '
        resources.ApplyResources(Me.biDeactivateLicense, "biDeactivateLicense")
        Me.biDeactivateLicense.Id = 24
        Me.biDeactivateLicense.ImageOptions.LargeImage = My.Resources.Resources.certificate_broken
        Me.biDeactivateLicense.Name = "biDeactivateLicense"
        Me.biDeactivateLicense.Visibility = DevExpress.XtraBars.BarItemVisibility.Never
        '
        'biCheckLicenseInformation
        '
        resources.ApplyResources(Me.biCheckLicenseInformation, "biCheckLicenseInformation")
        Me.biCheckLicenseInformation.Id = 25
        Me.biCheckLicenseInformation.ImageOptions.LargeImage = My.Resources.Resources.document_certificate
        Me.biCheckLicenseInformation.Name = "biCheckLicenseInformation"
        '
        'btnDatabaseBackup
        '
        resources.ApplyResources(Me.btnDatabaseBackup, "btnDatabaseBackup")
        Me.btnDatabaseBackup.Id = 30
        Me.btnDatabaseBackup.ImageOptions.Image = CType(resources.GetObject("btnDatabaseBackup.ImageOptions.Image"), System.Drawing.Image)
        Me.btnDatabaseBackup.ImageOptions.LargeImage = CType(resources.GetObject("btnDatabaseBackup.ImageOptions.LargeImage"), System.Drawing.Image)
        Me.btnDatabaseBackup.Name = "btnDatabaseBackup"
        '
        'btnDatabaseRestore
        '
        resources.ApplyResources(Me.btnDatabaseRestore, "btnDatabaseRestore")
        Me.btnDatabaseRestore.Id = 31
        Me.btnDatabaseRestore.ImageOptions.Image = CType(resources.GetObject("btnDatabaseRestore.ImageOptions.Image"), System.Drawing.Image)
        Me.btnDatabaseRestore.ImageOptions.LargeImage = CType(resources.GetObject("btnDatabaseRestore.ImageOptions.LargeImage"), System.Drawing.Image)
        Me.btnDatabaseRestore.Name = "btnDatabaseRestore"
        '
        'btnDatabaseNew
        '
        resources.ApplyResources(Me.btnDatabaseNew, "btnDatabaseNew")
        Me.btnDatabaseNew.Id = 32
        Me.btnDatabaseNew.ImageOptions.Image = CType(resources.GetObject("btnDatabaseNew.ImageOptions.Image"), System.Drawing.Image)
        Me.btnDatabaseNew.ImageOptions.LargeImage = CType(resources.GetObject("btnDatabaseNew.ImageOptions.LargeImage"), System.Drawing.Image)
        Me.btnDatabaseNew.Name = "btnDatabaseNew"
        '
        'btnSocketNew
        '
        resources.ApplyResources(Me.btnSocketNew, "btnSocketNew")
        Me.btnSocketNew.Id = 33
        Me.btnSocketNew.ImageOptions.Image = CType(resources.GetObject("btnSocketNew.ImageOptions.Image"), System.Drawing.Image)
        Me.btnSocketNew.ImageOptions.LargeImage = CType(resources.GetObject("btnSocketNew.ImageOptions.LargeImage"), System.Drawing.Image)
        Me.btnSocketNew.Name = "btnSocketNew"
        '
        'btnSocketAddDesktopShortcut
        '
        resources.ApplyResources(Me.btnSocketAddDesktopShortcut, "btnSocketAddDesktopShortcut")
        Me.btnSocketAddDesktopShortcut.Id = 34
        Me.btnSocketAddDesktopShortcut.ImageOptions.Image = CType(resources.GetObject("btnSocketAddDesktopShortcut.ImageOptions.Image"), System.Drawing.Image)
        Me.btnSocketAddDesktopShortcut.ImageOptions.LargeImage = CType(resources.GetObject("btnSocketAddDesktopShortcut.ImageOptions.LargeImage"), System.Drawing.Image)
        Me.btnSocketAddDesktopShortcut.Name = "btnSocketAddDesktopShortcut"
        '
        'biSwitch
        '
        resources.ApplyResources(Me.biSwitch, "biSwitch")
        Me.biSwitch.Id = 35
        Me.biSwitch.ImageOptions.LargeImage = CType(resources.GetObject("biSwitch.ImageOptions.LargeImage"), System.Drawing.Image)
        Me.biSwitch.Name = "biSwitch"
        '
        'biDownloadLicense
        '
        resources.ApplyResources(Me.biDownloadLicense, "biDownloadLicense")
        Me.biDownloadLicense.Id = 37
        Me.biDownloadLicense.ImageOptions.LargeImage = My.Resources.Resources.Download_File
        Me.biDownloadLicense.Name = "biDownloadLicense"
        '
        'rpFile
        '
        Me.rpFile.Groups.AddRange(New DevExpress.XtraBars.Ribbon.RibbonPageGroup() {Me.rpgrpFile, Me.rpgrpConnectionAction, Me.rpgrpLicense, Me.rpgLicenseInformation, Me.rpgrpLog})
        Me.rpFile.Name = "rpFile"
        resources.ApplyResources(Me.rpFile, "rpFile")
        '
        'rpgrpFile
        '
        Me.rpgrpFile.ItemLinks.Add(Me.biClose)
        Me.rpgrpFile.Name = "rpgrpFile"
        resources.ApplyResources(Me.rpgrpFile, "rpgrpFile")
        '
        'rpgrpConnectionAction
        '
        Me.rpgrpConnectionAction.ItemLinks.Add(Me.biSetupConnection)
        Me.rpgrpConnectionAction.ItemLinks.Add(Me.biConnectionStart)
        Me.rpgrpConnectionAction.ItemLinks.Add(Me.biConnectionStop)
        Me.rpgrpConnectionAction.ItemLinks.Add(Me.biRestartApplication)
        Me.rpgrpConnectionAction.Name = "rpgrpConnectionAction"
        resources.ApplyResources(Me.rpgrpConnectionAction, "rpgrpConnectionAction")
        '
        'rpgrpLicense
        '
        Me.rpgrpLicense.ItemLinks.Add(Me.biLicense)
        Me.rpgrpLicense.ItemLinks.Add(Me.biDeactivateLicense)
        Me.rpgrpLicense.ItemLinks.Add(Me.biCheckUpdates)
        Me.rpgrpLicense.Name = "rpgrpLicense"
        resources.ApplyResources(Me.rpgrpLicense, "rpgrpLicense")
        '
        'rpgLicenseInformation
        '
        Me.rpgLicenseInformation.ItemLinks.Add(Me.txtLicense)
        Me.rpgLicenseInformation.ItemLinks.Add(Me.txtUserCount)
        Me.rpgLicenseInformation.ItemLinks.Add(Me.biCheckLicenseInformation)
        Me.rpgLicenseInformation.ItemLinks.Add(Me.biDownloadLicense)
        Me.rpgLicenseInformation.Name = "rpgLicenseInformation"
        resources.ApplyResources(Me.rpgLicenseInformation, "rpgLicenseInformation")
        '
        'rpgrpLog
        '
        Me.rpgrpLog.ItemLinks.Add(Me.biApplicationLog)
        Me.rpgrpLog.Name = "rpgrpLog"
        resources.ApplyResources(Me.rpgrpLog, "rpgrpLog")
        Me.rpgrpLog.Visible = False
        '
        'rpDatabase
        '
        Me.rpDatabase.Groups.AddRange(New DevExpress.XtraBars.Ribbon.RibbonPageGroup() {Me.rpgDataabaseBackup})
        Me.rpDatabase.Name = "rpDatabase"
        resources.ApplyResources(Me.rpDatabase, "rpDatabase")
        '
        'rpgDataabaseBackup
        '
        Me.rpgDataabaseBackup.ItemLinks.Add(Me.btnDatabaseBackup)
        Me.rpgDataabaseBackup.ItemLinks.Add(Me.btnDatabaseNew, True)
        Me.rpgDataabaseBackup.ItemLinks.Add(Me.btnDatabaseRestore, True)
        Me.rpgDataabaseBackup.Name = "rpgDataabaseBackup"
        resources.ApplyResources(Me.rpgDataabaseBackup, "rpgDataabaseBackup")
        '
        'RibbonPage1
        '
        Me.RibbonPage1.Groups.AddRange(New DevExpress.XtraBars.Ribbon.RibbonPageGroup() {Me.RibbonPageGroup1})
        Me.RibbonPage1.Name = "RibbonPage1"
        resources.ApplyResources(Me.RibbonPage1, "RibbonPage1")
        '
        'RibbonPageGroup1
        '
        Me.RibbonPageGroup1.ItemLinks.Add(Me.btnSocketNew)
        Me.RibbonPageGroup1.ItemLinks.Add(Me.btnSocketAddDesktopShortcut, True)
        Me.RibbonPageGroup1.ItemLinks.Add(Me.biSwitch)
        Me.RibbonPageGroup1.Name = "RibbonPageGroup1"
        resources.ApplyResources(Me.RibbonPageGroup1, "RibbonPageGroup1")
        '
        'RepositoryItemButtonEdit1
        '
        resources.ApplyResources(Me.RepositoryItemButtonEdit1, "RepositoryItemButtonEdit1")
        Me.RepositoryItemButtonEdit1.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
        Me.RepositoryItemButtonEdit1.Name = "RepositoryItemButtonEdit1"
        '
        'RepositoryItemTextEdit1
        '
        resources.ApplyResources(Me.RepositoryItemTextEdit1, "RepositoryItemTextEdit1")
        Me.RepositoryItemTextEdit1.Name = "RepositoryItemTextEdit1"
        '
        'RibbonStatusBar1
        '
        Me.RibbonStatusBar1.ItemLinks.Add(Me.ddlBonusSkin)
        resources.ApplyResources(Me.RibbonStatusBar1, "RibbonStatusBar1")
        Me.RibbonStatusBar1.Name = "RibbonStatusBar1"
        Me.RibbonStatusBar1.Ribbon = Me.RibbonControl1
        '
        'nfiMain
        '
        Me.nfiMain.ContextMenuStrip = Me.mnuSystemTray
        resources.ApplyResources(Me.nfiMain, "nfiMain")
        '
        'eventSinkManager
        '
        Me.eventSinkManager.Message = Me.message
        '
        'svr00000
        '
        Me.DefaultToolTipController1.SetAllowHtmlText(Me, CType(resources.GetObject("$this.AllowHtmlText"), DevExpress.Utils.DefaultBoolean))
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ControlBox = False
        Me.Controls.Add(Me.RibbonStatusBar1)
        Me.Controls.Add(Me.RibbonControl1)
        Me.IconOptions.Icon = CType(resources.GetObject("svr00000.IconOptions.Icon"), System.Drawing.Icon)
        Me.IsMdiContainer = True
        Me.KeyPreview = True
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "svr00000"
        CType(Me.serverChannel, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.mdiManager, System.ComponentModel.ISupportInitialize).EndInit()
        Me.mnuSystemTray.ResumeLayout(False)
        CType(Me.dockMgrMain, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.RibbonControl1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cboSystemSkin, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtLicenseName, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtUserCountNumber, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.RepositoryItemButtonEdit1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.RepositoryItemTextEdit1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.StyleController1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Private WithEvents sessionManager As RemObjects.SDK.Server.MemorySessionManager
    Private WithEvents connectionManager As RemObjects.DataAbstract.Server.ConnectionManager
    Private WithEvents message As RemObjects.SDK.BinMessage
    Friend WithEvents mdiManager As DevExpress.XtraTabbedMdi.XtraTabbedMdiManager
    Friend WithEvents dockMgrMain As DevExpress.XtraBars.Docking.DockManager
    Friend WithEvents RibbonControl1 As DevExpress.XtraBars.Ribbon.RibbonControl
    Friend WithEvents rpFile As DevExpress.XtraBars.Ribbon.RibbonPage
    Friend WithEvents rpgrpFile As DevExpress.XtraBars.Ribbon.RibbonPageGroup
    Friend WithEvents biRestartApplication As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents biClose As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents rpgrpConnectionAction As DevExpress.XtraBars.Ribbon.RibbonPageGroup
    Friend WithEvents biConnectionStart As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents biConnectionStop As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents biTestForm01 As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents biSetupConnection As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents RibbonGalleryBarItem1 As DevExpress.XtraBars.RibbonGalleryBarItem
    Friend WithEvents biLicense As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents rpgrpLicense As DevExpress.XtraBars.Ribbon.RibbonPageGroup
    Friend WithEvents rpgrpLog As DevExpress.XtraBars.Ribbon.RibbonPageGroup
    Friend WithEvents biApplicationLog As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents RepositoryItemButtonEdit1 As DevExpress.XtraEditors.Repository.RepositoryItemButtonEdit
    Friend WithEvents RibbonStatusBar1 As DevExpress.XtraBars.Ribbon.RibbonStatusBar
    Friend WithEvents DefaultToolTipController1 As DevExpress.Utils.DefaultToolTipController
    Friend WithEvents DefaultLookAndFeel1 As DevExpress.LookAndFeel.DefaultLookAndFeel
    Friend WithEvents StyleController1 As DevExpress.XtraEditors.StyleController
    Friend WithEvents RepositoryItemTextEdit1 As DevExpress.XtraEditors.Repository.RepositoryItemTextEdit
    Public WithEvents serverChannel As RemObjects.SDK.Server.IpHttpServerChannel
    Friend WithEvents ddlBonusSkin As DevExpress.XtraBars.BarEditItem
    Friend WithEvents cboSystemSkin As DevExpress.XtraEditors.Repository.RepositoryItemComboBox
    Friend WithEvents nfiMain As System.Windows.Forms.NotifyIcon
    Friend WithEvents mnuSystemTray As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents MinimizeToTrayToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents PropertiesToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents CloseApplicationToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents biCheckUpdates As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents rpgLicenseInformation As DevExpress.XtraBars.Ribbon.RibbonPageGroup
    Friend WithEvents txtLicense As DevExpress.XtraBars.BarEditItem
    Friend WithEvents txtLicenseName As DevExpress.XtraEditors.Repository.RepositoryItemTextEdit
    Friend WithEvents txtUserCount As DevExpress.XtraBars.BarEditItem
    Friend WithEvents txtUserCountNumber As DevExpress.XtraEditors.Repository.RepositoryItemTextEdit
    Friend WithEvents biDeactivateLicense As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents biCheckLicenseInformation As DevExpress.XtraBars.BarButtonItem
    Private WithEvents memoryMessageQueueManager As RemObjects.SDK.Server.MemoryMessageQueueManager
    Private WithEvents eventSinkManager As RemObjects.SDK.Server.EventSinkManager
    Friend WithEvents btnDatabaseBackup As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents rpDatabase As DevExpress.XtraBars.Ribbon.RibbonPage
    Friend WithEvents rpgDataabaseBackup As DevExpress.XtraBars.Ribbon.RibbonPageGroup
    Friend WithEvents btnDatabaseRestore As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents btnDatabaseNew As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents btnSocketNew As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents RibbonPage1 As DevExpress.XtraBars.Ribbon.RibbonPage
    Friend WithEvents RibbonPageGroup1 As DevExpress.XtraBars.Ribbon.RibbonPageGroup
    Friend WithEvents btnSocketAddDesktopShortcut As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents biSwitch As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents biDownloadLicense As DevExpress.XtraBars.BarButtonItem

End Class
