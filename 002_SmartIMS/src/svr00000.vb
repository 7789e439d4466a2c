' Runs the server's main window, which lives in the system tray with a compact ribbon style, and
' owns the server channel, session manager and connection manager. The constructor styles the
' ribbon and wires the dashboard commands. Load then patches the connections file, validates the
' saved port and opens the channel, reads the license into SmartLicenseInfo.Instance, hides to the
' tray and starts four timers. Connection status child windows act as the dashboard: they receive
' the license text and saved settings and decide which fallback ribbon commands show. FIsCallClose
' and FCanCloseApplication route shutdowns through CloseApplication.
Imports SmartIMS
Imports System.Runtime.CompilerServices
Imports DevExpress.LookAndFeel
Imports DevExpress.Skins
Imports DevExpress.UserSkins
Imports RemObjects.SDK
Imports RemObjects.SDK.Server

Public Class svr00000

    Public Shared SmartROConnectionChannel As String = "8000"

    ''' <summary>
    ''' The ribbon link for biLicense that ApplyDashboardCommands creates and keeps.
    ''' SyncLicenseFallbackCommands hides it while a connection status child is open. It is Nothing
    ''' until the constructor has called ApplyModernShellStyle.
    ''' </summary>
    Private licenseFallbackLink As DevExpress.XtraBars.BarItemLink
    ''' <summary>
    ''' Only CloseApplication sets this True. Load resets it to False near its end, and
    ''' svr00000_FormClosing cancels any close while it is False.
    ''' </summary>
    Private FCanCloseApplication As Boolean = False
    ''' <summary>
    ''' Set by CloseApplication before Application.Exit, so the FormClosing that exit raises does
    ''' not call CloseApplication again.
    ''' </summary>
    Private FIsCallClose As Boolean = False
    ''' <summary>
    ''' The session management child, created on first use by OpenSessionManagement and reused
    ''' afterwards.
    ''' </summary>
    Private FSessionManagementForm As svr50020SessionManagement
    ''' <summary>
    ''' Prunes old DataSync files once Load has enabled it.
    ''' </summary>
    Private WithEvents timerCleaner As New System.Windows.Forms.Timer
    ''' <summary>
    ''' Checks whether a scheduled restart is due. Load enables it only when SmartServerEmbeddedDB
    ''' reports restarts as enabled.
    ''' </summary>
    Private WithEvents timerRestart As New System.Windows.Forms.Timer
    ''' <summary>
    ''' Repeats, on a schedule, the background login that Load performs once at startup.
    ''' </summary>
    Private WithEvents timerWarmupRefresh As New System.Windows.Forms.Timer
    ''' <summary>
    ''' Drives SmartReportPrepWorker.Instance.Pump at a short fixed interval.
    ''' </summary>
    Private WithEvents timerReportPrep As New System.Windows.Forms.Timer

    ''' <summary>
    ''' Runs from the constructor, after InitializeComponent, so every ribbon item and page group
    ''' exists. It sets the skin and compact mode, styles this form and the tray menu, and fits the
    ''' window to the screen. It gives the ribbon buttons large icons, captions and hints, and ends
    ''' by rebuilding the license group through ApplyDashboardCommands.
    ''' </summary>
    Private Sub ApplyModernShellStyle()
        DevExpress.XtraEditors.WindowsFormsSettings.CompactUIMode = DevExpress.Utils.DefaultBoolean.True
        DefaultLookAndFeel1.LookAndFeel.SetSkinStyle("WXI")
        ServerUiStyle.UseLookAndFeel(DefaultLookAndFeel1.LookAndFeel)
        ServerUiStyle.ApplyTo(Me)
        ServerUiStyle.ApplyTo(mnuSystemTray)
        ' The size is clamped to the screen's working area. On a 1024 by 560 area, MinimumSize
        ' becomes 800 by 560 and the height is cut to 560. On a large screen the window gets the
        ' full size for an 898 by 668 client area.
        Dim workingArea = Screen.FromControl(Me).WorkingArea
        Dim idealSize = SizeFromClientSize(New Size(898, 668))
        MinimumSize = New Size(Math.Min(800, workingArea.Width), Math.Min(600, workingArea.Height))
        Size = New Size(Math.Min(idealSize.Width, workingArea.Width), Math.Min(idealSize.Height, workingArea.Height))
        ' With no control box the title bar has no buttons, so minimizing and closing go through
        ' the ribbon and tray commands.
        ControlBox = False
        MinimizeBox = False
        MaximizeBox = False
        RibbonControl1.OptionsAnimation.PageCategoryShowAnimation = DevExpress.Utils.DefaultBoolean.False
        ' All sixteen command buttons get the large style, width 78 and a 9-point font. Their 16
        ' and 32 pixel icons are built from each item's Name, so renaming an item changes the icon
        ' ServerCommandIcons.Create returns.
        For Each barItem In New DevExpress.XtraBars.BarButtonItem() {
                biClose, biSetupConnection, biConnectionStart, biConnectionStop,
                biRestartApplication, biLicense, biDeactivateLicense, biCheckUpdates, biCheckLicenseInformation, biDownloadLicense, btnDatabaseBackup, btnDatabaseNew, btnDatabaseRestore, btnSocketNew, btnSocketAddDesktopShortcut,
                biSwitch
            }
            barItem.RibbonStyle = DevExpress.XtraBars.Ribbon.RibbonItemStyles.Large
            barItem.LargeWidth = 78
            barItem.ItemAppearance.Normal.Font = New Font("Segoe UI", 9.0!)
            barItem.ItemAppearance.Normal.Options.UseFont = True
            barItem.ImageOptions.Image = ServerCommandIcons.Create(barItem.Name, 16)
            barItem.ImageOptions.LargeImage = ServerCommandIcons.Create(barItem.Name, 32)

        Next
        ' The first ten buttons are narrowed to 68. The six database, socket and switch buttons
        ' keep the 78 set above.
        For Each barItem In New DevExpress.XtraBars.BarButtonItem() {
                biClose, biSetupConnection, biConnectionStart, biConnectionStop,
                biRestartApplication, biLicense, biDeactivateLicense, biCheckUpdates, biCheckLicenseInformation, biDownloadLicense
            }
            barItem.LargeWidth = 68
        Next

        ' The license status group cannot be collapsed; whether it shows at all is left to
        ' SyncLicenseFallbackCommands.
        rpgLicenseInformation.AllowMinimize = False
        biClose.Caption = "Minimize to Tray"
        biSetupConnection.Caption = "Connection Setup"
        biConnectionStart.Caption = "Start Service"
        biConnectionStop.Caption = "Stop Service"
        biRestartApplication.Caption = "Restart Server"
        biCheckUpdates.Caption = "Updates"
        biLicense.Caption = "Activate License"
        biDeactivateLicense.Caption = "Deactivate License"
        btnDatabaseNew.Caption = "New Database"
        btnSocketNew.Caption = "New Socket"
        rpgrpFile.Text = "Window"
        rpgrpConnectionAction.Text = "Service"
        ' This caption is replaced by "Maintenance" when ApplyDashboardCommands runs at the end of
        ' this method.
        rpgrpLicense.Text = "License Management"
        rpgLicenseInformation.Text = "License Status"
        rpgDataabaseBackup.Text = "Database Tools"
        ddlBonusSkin.Caption = "Appearance"
        biClose.Hint = "Keep the server running in the system tray"
        biSetupConnection.Hint = "Edit the existing server and database connection settings"
        biConnectionStart.Hint = "Start accepting socket connections"
        biConnectionStop.Hint = "Stop accepting socket connections"

        ' This must come last, after the captions, because it clears and relinks the license group
        ' and renames it.
        ApplyDashboardCommands()
    End Sub

    ''' <summary>
    ''' Called after a skin change. It restyles every open form through ServerUiStyle and then the
    ''' tray menu, which is not a form and so needs its own call.
    ''' </summary>
    Private Sub ApplyModernTheme(sender As Object, e As EventArgs)
        ServerUiStyle.ApplyToOpenForms(sender, e)
        ServerUiStyle.ApplyTo(mnuSystemTray)
    End Sub

    ''' <summary>
    ''' Runs after Connection Setup closes. Each open connection status child reloads its saved
    ''' settings inside a loading scope. A failure in one child shows a message, and the loop moves
    ''' on to the next child.
    ''' </summary>
    Private Sub RefreshDashboardSettings()
        Using New ServerLoadingScope(Me, "Refreshing connections...")
            For Each childForm In MdiChildren
                Dim connectionStatus = TryCast(childForm, svr50010CurrentConnectionStatus)
                If connectionStatus Is Nothing Then
                    Continue For
                End If

                Try
                    connectionStatus.RefreshSavedSettings()
                Catch ex As Exception
                    ServerMessageBox.Show("The overview could not refresh from the saved settings." & vbCrLf & vbCrLf & ex.Message,
                                          "Refresh Connection Overview",
                                          MessageBoxButtons.OK,
                                          MessageBoxIcon.Exclamation,
                                          MessageBoxDefaultButton.Button1)
                End Try
            Next
        End Using
    End Sub

    ''' <summary>
    ''' The license ribbon group is rebuilt to hold activate, updates and deactivate, and the
    ''' activate link is kept as licenseFallbackLink. Changes to the license labels and MDI child
    ''' activation then keep the dashboard and the fallback commands in step.
    ''' </summary>
    Private Sub ApplyDashboardCommands()
        ' MDI child captions are kept out of the main title and the ribbon's MDI child buttons are
        ' hidden, so a maximized dashboard child does not change the window chrome.
        ShowMdiChildCaptionInParentTitle = False
        RibbonControl1.AllowMdiChildButtons = False

        rpgrpLicense.ItemLinks.Clear()
        licenseFallbackLink = rpgrpLicense.ItemLinks.Add(biLicense)
        rpgrpLicense.ItemLinks.Add(biCheckUpdates)
        rpgrpLicense.ItemLinks.Add(biDeactivateLicense)
        rpgrpLicense.Text = "Maintenance"

        ' Both label changes trigger a push to the dashboard. Activation of or switching between
        ' MDI children triggers both the push and a visibility resync, since a newly opened status
        ' child starts without the license text.
        AddHandler txtLicense.EditValueChanged, AddressOf RefreshDashboardLicense
        AddHandler txtUserCount.EditValueChanged, AddressOf RefreshDashboardLicense
        AddHandler MdiChildActivate, AddressOf RefreshDashboardLicense
        AddHandler MdiChildActivate, AddressOf SyncLicenseFallbackCommands
        ' Called once directly because no MDI child exists during construction, so the fallback
        ' link and status group start out visible.
        SyncLicenseFallbackCommands(Me, EventArgs.Empty)
    End Sub

    ''' <summary>
    ''' If any open, undisposed connection status child exists, the activate link and the license
    ''' status group are hidden; with none, both are shown. IsDisposed is tested because a closing
    ''' child can still appear in MdiChildren when activation changes.
    ''' </summary>
    Private Sub SyncLicenseFallbackCommands(sender As Object, e As EventArgs)
        Dim hasDashboard = False
        For Each childForm In MdiChildren
            If TypeOf childForm Is svr50010CurrentConnectionStatus AndAlso Not childForm.IsDisposed Then
                hasDashboard = True
            End If
        Next

        licenseFallbackLink.Visible = Not hasDashboard
        rpgLicenseInformation.Visible = Not hasDashboard
    End Sub

    ''' <summary>
    ''' Sends the current license and user-count label text to every connection status child.
    ''' Convert.ToString turns a Nothing EditValue into an empty string, so a child never receives
    ''' Nothing.
    ''' </summary>
    Private Sub RefreshDashboardLicense(sender As Object, e As EventArgs)
        For Each childForm In MdiChildren
            Dim connectionStatus = TryCast(childForm, svr50010CurrentConnectionStatus)
            If connectionStatus Is Nothing Then
                Continue For
            End If

            connectionStatus.UpdateLicenseSummary(Convert.ToString(txtLicense.EditValue),
                                                  Convert.ToString(txtUserCount.EditValue))
        Next
    End Sub

    ''' <summary>
    ''' Lets other forms run a license action by name: Activate, Details or Download clicks the
    ''' matching ribbon button, so the same guards and prompts apply. Any other text, including
    ''' Nothing, does nothing.
    ''' </summary>
    Friend Sub RunLicenseCommand(command As String)
        Select Case command
            Case "Activate"
                biLicense.PerformClick()
            Case "Details"
                biCheckLicenseInformation.PerformClick()
            Case "Download"
                biDownloadLicense.PerformClick()
        End Select
    End Sub

    ''' <summary>
    ''' InitializeComponent has to precede ApplyModernShellStyle, which restyles and relinks the
    ''' designer-created ribbon items.
    ''' </summary>
    Sub New()

        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        ApplyModernShellStyle()

    End Sub


    ''' <summary>
    ''' STAThread puts the UI thread in a single-threaded COM apartment, as Windows Forms dialogs
    ''' and clipboard use require. Main builds the main form and runs its message loop.
    ''' </summary>
    <System.STAThreadAttribute()> _
    Public Shared Sub Main()
        ' Activated before skins, culture or the form are set up, so it is in place for every
        ' later step.
        EurekaLog.EurekaLogSystem.ExceptionHandler.Activate()

        ' Skins are registered before the form exists, so the skin names the constructor and Load
        ' assign can be resolved.
        BonusSkins.Register()
        SkinManager.EnableFormSkins()
        LookAndFeelHelper.ForceDefaultLookAndFeelChanged()

        Dim cultureName As String
        cultureName = "en-US"
        System.Threading.Thread.CurrentThread.CurrentUICulture = New System.Globalization.CultureInfo(cultureName)

        Dim newShell As New svr00000
        ' Application.Run makes the form visible, which raises OnLoad and Load, and returns only
        ' after Application.Exit.
        Application.Run(newShell)

    End Sub

#Region "Variable"
    ''' <summary>
    ''' Fixed at False, so InitTabbedMDI always detaches the MDI manager and children open as
    ''' ordinary MDI windows.
    ''' </summary>
    Private Shared ReadOnly Property IsTabbedMdi() As Boolean
        Get
            Return False
        End Get
    End Property

    ''' <summary>
    ''' Load calls this after its channel and license block.
    ''' </summary>
    Private Sub InitTabbedMDI()
        If IsTabbedMdi Then
            mdiManager.MdiParent = Me
        Else
            mdiManager.MdiParent = Nothing
        End If
    End Sub

#End Region
    'Form Manipulation
    ' This procedure will exec once in Window Handle Created, before Form Show 
    Protected Overrides Sub OnLoad(ByVal e As System.EventArgs)
        ' Application.Run would otherwise show the window. Clearing Visible and ShowInTaskbar
        ' before MyBase.OnLoad raises Load keeps it off screen and off the taskbar until the tray
        ' icon is the only thing shown.
        Me.Visible = False
        Me.ShowInTaskbar = False
        MyBase.OnLoad(e)

    End Sub

    ' This sub will exec when everything had been load and user can view the form
    Private Sub svr00000_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Telemetry marks bracket the steps. The connections file is patched, the saved port is
        ' validated, the channel is configured and opened, the status view opens, and the license
        ' fills SmartLicenseInfo.Instance. Then come the tray, the background login and the four
        ' timers. A failure in the channel and license block shows one message and skips the rest
        ' of it, while everything from InitTabbedMDI on still runs.
        SmartServerStartupTelemetry.Instance.Mark("Server.Start")
        ' Assigning EditValue raises ddlBonusSkin_EditValueChanged, which applies the skin and
        ' restyles the open forms.
        ddlBonusSkin.EditValue = "WXI"

        ' The title is name, year version, build and "(x64)". The tray tooltip and the 32-bit
        ' switch prompt go with it.
        Me.Text = String.Format("{0} {1} Build {2} (x64)", "DynaMod Server Socket", "2026.2", "0007")
        biSwitch.Caption = "x64 to x86"

        Try
            ' The path is <folder>\<assembly>.daConnections, built from the executable's folder
            ' and the assembly name.
            Dim connectionFileName As String = String.Format("{0}\{1}{2}" _
                                                             , My.Application.Info.DirectoryPath _
                                                             , My.Application.Info.AssemblyName _
                                                            , ".daConnections")
            Dim currentConnectionString As String = My.Computer.FileSystem.ReadAllText(connectionFileName)

            ' Replace is literal and case-sensitive and removes every occurrence. The file is
            ' rewritten whole even if nothing matched.
            currentConnectionString = currentConnectionString.Replace("UserID=;Password=;", "")
            My.Computer.FileSystem.WriteAllText(connectionFileName, currentConnectionString, False)
        Catch ex As Exception
            ' A missing or locked file only produces a message, and the channel block below runs
            ' regardless.
            ServerMessageBox.Show(ex.Message, "Save Connection", MessageBoxButtons.OK, MessageBoxIcon.Information, MessageBoxDefaultButton.Button1)
        End Try

        Try
            ' The channel is closed and deactivated before any setting changes, and it is opened
            ' once after all of them are applied.
            serverChannel.Close()
            serverChannel.Active = False
            ' SmartServerEmbeddedDB.PortProblem returns Nothing for a usable port, and anything
            ' else is its description of the problem. In that case an exception is thrown, so the
            ' outer Catch shows the text and the channel stays closed, and no license data is
            ' loaded.
            Dim portText As String = SmartServerEmbeddedDB.Instance.ServerPort
            Dim portProblem As String = SmartServerEmbeddedDB.PortProblem(portText)
            If portProblem IsNot Nothing Then
                ' Worked message: a blank port is shown as "empty", and "80a" as "'80a'". The
                ' problem text follows, then two vbCrLf breaks, then the instruction to fix the
                ' port in Connection Setup and restart.
                Throw New InvalidOperationException(String.Format("The server port saved in the settings ({0}) cannot be used. " & _
                                                                                  "{1}{2}{2}" & _
                                                                                  "The server is not listening. Open Connection Setup, enter a valid port, save, then restart the server." _
                                                                  , If(String.IsNullOrWhiteSpace(portText), "empty", "'" & portText & "'") _
                                                                  , portProblem _
                                                                  , vbCrLf))
            End If
            ' CInt is reached only after PortProblem has accepted the text.
            serverChannel.Port = CInt(portText)
            ' Configuration and connection definitions load here, before the names are listed for
            ' the license lookup. A database added later therefore needs a restart, as
            ' DoDatabaseNew says.
            RemObjects.DataAbstract.Server.Configuration.Load()
            sessionManager.Timeout = SmartServerEmbeddedDB.Instance.SessionTimeoutSeconds
            connectionManager.Load()
            ' With SSL on, the certificate is built from the stored file and password. If either
            ' is wrong, the constructor throws and the channel is never opened.
            If SmartServerEmbeddedDB.Instance.IsEnableSSLConnection() Then
                With serverChannel.SslOptions
                    .UseTls = True
                    .Certificate = New System.Security.Cryptography.X509Certificates.X509Certificate2(SmartServerEmbeddedDB.Instance.SSLCertificateFileName,
                                                                                                  SmartServerEmbeddedDB.Instance.SSLCertificatePassword)
                    .Enabled = True
                End With
            Else ' disable SSL
                ' Both options are cleared explicitly, so the channel serves plain connections
                ' whatever its previous SSL state.
                With serverChannel.SslOptions
                    .UseTls = False
                    .Enabled = False
                End With
            End If
            ' serverChannel must be an HttpServerChannel for these casts. Otherwise CType throws
            ' and the outer Catch reports it before Open.
            CType(Me.serverChannel, HttpServerChannel).SecurityOptions.MaxRequestSize = 924288000
            CType(Me.serverChannel, HttpServerChannel).SecurityOptions.MaxRequestTime = 900
            Me.serverChannel.Open()
            ' Records the port the channel actually opened on, for example "port=8000".
            SmartServerStartupTelemetry.Instance.Mark("Server.ChannelOpened", String.Format("port={0}", serverChannel.Port))
            ' The status view is opened only after Open has succeeded. It then becomes the
            ' dashboard that ApplyDashboardCommands and SyncLicenseFallbackCommands react to.
            SmartLib.CallMDI(Me, "svr50010CurrentConnectionStatus")

            ' The tooltip is the title with any "Preview" shortened to "Prev", then " - " and the
            ' port.
            nfiMain.Text = String.Format("{0} - {1}", Me.Text.Replace("Preview", "Prev"), Me.serverChannel.Port.ToString)

            '*************  start license Checking ****************
            Dim stringBuilder As New System.Text.StringBuilder
            ' The sorted names, one per line, go to the license lookup. Sorting makes the text the
            ' same for any definition order: Branch then Alpha gives "Alpha" and "Branch" on
            ' separate lines. A failure here leaves whatever was appended, possibly nothing, and
            ' the lookup still runs.
            Try
                Dim connectionList = connectionManager.ConnectionDefinitions.GetNames()
                System.Array.Sort(connectionList)

                For Each connectionName In connectionList
                    stringBuilder.AppendLine(connectionName)
                Next
            Catch

            End Try

            Dim objLicenseReader As New SLR.SmartLicenseReader()

            SmartServerStartupTelemetry.Instance.Mark("Server.LicenseReader.Created")

            ' Binding to a serial key switches to the lookup that also passes the stored
            ' BindSerialKey.
            If SmartServerEmbeddedDB.Instance.IsBindSerialKey() Then
                objLicenseReader.FindLicenseByNameBindSerialKey("DynaMod", stringBuilder.ToString, SmartServerEmbeddedDB.Instance.BindSerialKey)
            Else
                objLicenseReader.FindLicenseByName("DynaMod", stringBuilder.ToString)
            End If

            ' Records "activate=True" or "activate=False" before the two branches below.
            SmartServerStartupTelemetry.Instance.Mark("Server.LicenseReader.Found", String.Format("activate={0}", objLicenseReader.ProductIsActivate))
            ' Activated: the labels show Valid and the user count, which also pushes them to the
            ' dashboard through the EditValueChanged handlers. The reader's values are then copied
            ' into SmartLicenseInfo.Instance.
            If objLicenseReader.ProductIsActivate = True Then
                txtLicense.EditValue = "Valid"
                txtUserCount.EditValue = objLicenseReader.ProductLicenseUserCount.ToString
                With SmartLicenseInfo.Instance
                    ' When any CompanyInfo row has IsActive='Y', e-invoicing is switched on and
                    ' the table, schema included, is stored as XML in CompanyInfoList. A table
                    ' without active rows leaves the e-invoice flag as it was; only a missing
                    ' table sets it False.
                    If objLicenseReader.CompanyInfo IsNot Nothing Then
                        .CompanyInfo = objLicenseReader.CompanyInfo
                        If objLicenseReader.CompanyInfo.Select("IsActive='Y'").Length > 0 Then
                            .DynaMod_SpecialModule_EInvoice = True
                            Try
                                Dim xmlDoc As New System.Xml.XmlDocument
                                Dim root As System.Xml.XmlNode
                                ' The table is written with its schema to a string and parsed into
                                ' an XmlDocument. Any failure here or in the node lookup is
                                ' swallowed, leaving CompanyInfoList as it was.
                                Using sw As System.IO.StringWriter = New System.IO.StringWriter()
                                    objLicenseReader.CompanyInfo.WriteXml(sw, System.Data.XmlWriteMode.WriteSchema)
                                    xmlDoc.LoadXml(sw.ToString)
                                End Using
                                'root element
                                root = xmlDoc.SelectSingleNode("/" & xmlDoc.FirstChild.Name)
                                .CompanyInfoList = root
                            Catch cEx As Exception
                            End Try
                        End If
                    Else
                        .DynaMod_SpecialModule_EInvoice = False
                    End If
                    ' Fields are copied from the reader one for one, except the expiry, its
                    ' derived flag and ShowLicenseInfo, which come from SmartServerEmbeddedDB.
                    .ProductIsActivate = objLicenseReader.ProductIsActivate
                    .ProductRegisteredToCompanyName = objLicenseReader.ProductRegisteredToCompanyName
                    .ProductRegisteredToCompanyROC = objLicenseReader.ProductRegisteredToCompanyROC
                    .ProductSerialKey = objLicenseReader.ProductSerialKey
                    .ProductActivationDate = objLicenseReader.ProductActivationDate
                    .ProductLicenseType = objLicenseReader.ProductLicenseType()
                    .ProductLicenseUserCount = objLicenseReader.ProductLicenseUserCount()
                    .ProductIsBlock = objLicenseReader.ProductIsBlock()
                    .ProductBlockFromDate = objLicenseReader.ProductBlockFromDate
                    .ProductBlockMessage = objLicenseReader.ProductBlockMessage

                    .ProductExpiryDate = SmartServerEmbeddedDB.Instance.LicenseExpiryDate
                    ' The test uses dates only: the license is still valid on the expiry day and
                    ' counts as expired from the next day.
                    .ProductIsExpired = Now.Date > SmartServerEmbeddedDB.Instance.LicenseExpiryDate()
                    .ShowLicenseInfo = SmartServerEmbeddedDB.Instance.ShowLicenseInfo

                    .ProductCountryName = objLicenseReader.ProductCountryName()
                    .ProductTwoInOneKey = objLicenseReader.ProductTwoInOneKey
                    ' The lite and middleware keys come from the reader here. The evaluation
                    ' branch forces both to False.
                    .ProductLiteKey = objLicenseReader.ProductLiteKey
                    .ProductMiddlewareKey = objLicenseReader.ProductMiddlewareKey()
                    .ServiceProviderName = objLicenseReader.ServiceProviderName()
                    .ServiceProviderContactPerson = objLicenseReader.ServiceProviderContactPerson()
                    .ServiceProviderTelephone = objLicenseReader.ServiceProviderTelephone()
                    .ServiceProviderFax = objLicenseReader.ServiceProviderFax()
                    .ServiceProviderEmail = objLicenseReader.ServiceProviderEmail()
                    .ServiceProviderWebSite = objLicenseReader.ServiceProviderWebSite()

                    .DynaMod_STD_Accounting_UserCount = objLicenseReader.DynaMod_STD_Accounting_UserCount
                    .DynaMod_STD_Inventory_UserCount = objLicenseReader.DynaMod_STD_Inventory_UserCount
                    .DynaMod_STD_Full_UserCount = objLicenseReader.DynaMod_STD_Full_UserCount
                    .DynaMod_PRO_Accounting_UserCount = objLicenseReader.DynaMod_PRO_Accounting_UserCount
                    .DynaMod_PRO_Inventory_UserCount = objLicenseReader.DynaMod_PRO_Inventory_UserCount
                    .DynaMod_PRO_Full_UserCount = objLicenseReader.DynaMod_PRO_Full_UserCount
                    .DynaMod_ENT_Accounting_UserCount = objLicenseReader.DynaMod_ENT_Accounting_UserCount
                    .DynaMod_ENT_Inventory_UserCount = objLicenseReader.DynaMod_ENT_Inventory_UserCount
                    .DynaMod_ENT_Full_UserCount = objLicenseReader.DynaMod_ENT_Full_UserCount
                    ' The lite user counts are copied alongside the other tiers, but only the
                    ' enterprise counts feed the override below.
                    .DynaMod_LITE_Accounting_UserCount = objLicenseReader.DynaMod_LITE_Accounting_UserCount
                    .DynaMod_LITE_Inventory_UserCount = objLicenseReader.DynaMod_LITE_Inventory_UserCount
                    .DynaMod_LITE_Full_UserCount = objLicenseReader.DynaMod_LITE_Full_UserCount

                    .DynaMod_SpecialModule_BusinessIntelligence = objLicenseReader.DynaMod_SpecialModule_BusinessIntelligence
                    .DynaMod_SpecialModule_StockMatrix = objLicenseReader.DynaMod_SpecialModule_StockMatrix
                    .DynaMod_SpecialModule_SubsidiaryCompany = objLicenseReader.DynaMod_SpecialModule_SubsidiaryCompany
                    .DynaMod_SpecialModule_SerialNumber = objLicenseReader.DynaMod_SpecialModule_SerialNumber
                    .DynaMod_SpecialModule_PurchaseGroupControl = objLicenseReader.DynaMod_SpecialModule_PurchaseGroupControl
                    .DynaMod_SpecialModule_PurchaseRequestControl = objLicenseReader.DynaMod_SpecialModule_PurchaseRequestControl
                    .DynaMod_SpecialModule_LocationControl = objLicenseReader.DynaMod_SpecialModule_LocationControl
                    .DynaMod_SpecialModule_Marketplace_Shopify = objLicenseReader.DynaMod_SpecialModule_MarketplaceShopify
                    .DynaMod_SpecialModule_Marketplace_Lazada = objLicenseReader.DynaMod_SpecialModule_MarketplaceLazada
                    .DynaMod_SpecialModule_Marketplace_11Street = objLicenseReader.DynaMod_SpecialModule_Marketplace11Street
                    .DynaMod_SpecialModule_BatchEmail = objLicenseReader.DynaMod_SpecialModule_BatchEmail
                    .DynaMod_SpecialModule_PriceBook = objLicenseReader.DynaMod_SpecialModule_PriceBook
                    .DynaMod_SpecialModule_ExtendedField = objLicenseReader.DynaMod_SpecialModule_ExtendedField

                    ' An unset expiry from the reader is Date.MinValue, whose yyyyMMdd text is
                    ' 00010101. It is swapped for the fixed early date used as "none", and real
                    ' dates are copied. Each expiry below repeats this test, and each store count
                    ' is copied regardless.
                    If objLicenseReader.DynaMod_Online_Store_ExpiryDate.ToString("yyyyMMdd").Equals("00010101") Then
                        .DynaMod_Online_Store_ExpiryDate = New Date(1899, 1, 1)
                    Else
                        .DynaMod_Online_Store_ExpiryDate = objLicenseReader.DynaMod_Online_Store_ExpiryDate
                    End If
                    .DynaMod_Online_Store_StoreCount = objLicenseReader.DynaMod_Online_Store_StoreCount
                    If objLicenseReader.DynaMod_MarketPlace_ExpiryDate.ToString("yyyyMMdd").Equals("00010101") Then
                        .DynaMod_MarketPlace_ExpiryDate = New Date(1899, 1, 1)
                    Else
                        .DynaMod_MarketPlace_ExpiryDate = objLicenseReader.DynaMod_MarketPlace_ExpiryDate
                    End If
                    .DynaMod_MarketPlace_StoreCount = objLicenseReader.DynaMod_MarketPlace_StoreCount
                    If objLicenseReader.DynaMod_SiteGiant_ERP_ExpiryDate.ToString("yyyyMMdd").Equals("00010101") Then
                        .DynaMod_SiteGiant_ERP_ExpiryDate = New Date(1899, 1, 1)
                    Else
                        .DynaMod_SiteGiant_ERP_ExpiryDate = objLicenseReader.DynaMod_SiteGiant_ERP_ExpiryDate
                    End If
                    .DynaMod_SiteGiant_ERP_StoreCount = objLicenseReader.DynaMod_SiteGiant_ERP_StoreCount

                    ' If LoadShopifyLicence throws, DynaMod_Shopify_ExpiryDate falls back to the
                    ' same early date and its store count to 0. The rest of the license copy is
                    ' unaffected.
                    Try
                        LoadShopifyLicence(objLicenseReader)

                    Catch ex As Exception
                        .DynaMod_Shopify_ExpiryDate = New Date(1899, 1, 1)
                        .DynaMod_Shopify_StoreCount = 0
                    End Try
                    If objLicenseReader.DynaMod_O2O_ECOM_ExpiryDate.ToString("yyyyMMdd").Equals("00010101") Then
                        .DynaMod_O2O_ECOM_ExpiryDate = New Date(1899, 1, 1)
                    Else
                        .DynaMod_O2O_ECOM_ExpiryDate = objLicenseReader.DynaMod_O2O_ECOM_ExpiryDate
                    End If
                    .DynaMod_O2O_ECOM_StoreCount = objLicenseReader.DynaMod_O2O_ECOM_StoreCount
                    If objLicenseReader.DynaMod_Price_Checker_ExpiryDate.ToString("yyyyMMdd").Equals("00010101") Then
                        .DynaMod_Price_Checker_ExpiryDate = New Date(1899, 1, 1)
                    Else
                        .DynaMod_Price_Checker_ExpiryDate = objLicenseReader.DynaMod_Price_Checker_ExpiryDate
                    End If
                    .DynaMod_Price_Checker_StoreCount = objLicenseReader.DynaMod_Price_Checker_StoreCount

                    If objLicenseReader.DynaMod_Adidas_Integration_ExpiryDate.ToString("yyyyMMdd").Equals("00010101") Then
                        .DynaMod_Adidas_Integration_ExpiryDate = New Date(1899, 1, 1)
                    Else
                        .DynaMod_Adidas_Integration_ExpiryDate = objLicenseReader.DynaMod_Adidas_Integration_ExpiryDate
                    End If
                    ' A positive reader value switches the integration on. Zero or less assigns
                    ' nothing, so the flag keeps its earlier value. The same holds for each
                    ' integration below.
                    If objLicenseReader.DynaMod_Adidas_Integration > 0 Then
                        .DynaMod_Adidas_Integration = True
                    End If

                    If objLicenseReader.DynaMod_Karl_Lagerfeld_Integration_ExpiryDate.ToString("yyyyMMdd").Equals("00010101") Then
                        .DynaMod_Karl_Lagerfeld_Integration_ExpiryDate = New Date(1899, 1, 1)
                    Else
                        .DynaMod_Karl_Lagerfeld_Integration_ExpiryDate = objLicenseReader.DynaMod_Karl_Lagerfeld_Integration_ExpiryDate
                    End If
                    If objLicenseReader.DynaMod_Karl_Lagerfeld_Integration > 0 Then
                        .DynaMod_Karl_Lagerfeld_Integration = True
                    End If

                    If objLicenseReader.DynaMod_i_Bank_Integration_ExpiryDate.ToString("yyyyMMdd").Equals("00010101") Then
                        .DynaMod_i_Bank_Integration_ExpiryDate = New Date(1899, 1, 1)
                    Else
                        .DynaMod_i_Bank_Integration_ExpiryDate = objLicenseReader.DynaMod_i_Bank_Integration_ExpiryDate
                    End If
                    If objLicenseReader.DynaMod_i_Bank_Integration > 0 Then
                        .DynaMod_i_Bank_Integration = True
                    End If

                    If objLicenseReader.DynaMod_SQL_Accounting_Integration_ExpiryDate.ToString("yyyyMMdd").Equals("00010101") Then
                        .DynaMod_SQL_Accounting_Integration_ExpiryDate = New Date(1899, 1, 1)
                    Else
                        .DynaMod_SQL_Accounting_Integration_ExpiryDate = objLicenseReader.DynaMod_SQL_Accounting_Integration_ExpiryDate
                    End If
                    If objLicenseReader.DynaMod_SQL_Accounting_Integration > 0 Then
                        .DynaMod_SQL_Accounting_Integration = True
                    End If
                    If objLicenseReader.DynaMod_WMS_BCS_Integration_ExpiryDate.ToString("yyyyMMdd").Equals("00010101") Then
                        .DynaMod_WMS_BCS_Integration_ExpiryDate = New Date(1899, 1, 1)
                    Else
                        .DynaMod_WMS_BCS_Integration_ExpiryDate = objLicenseReader.DynaMod_WMS_BCS_Integration_ExpiryDate
                    End If
                    If objLicenseReader.DynaMod_WMS_BCS_Integration > 0 Then
                        .DynaMod_WMS_BCS_Integration = True
                    End If
                    If objLicenseReader.DynaMod_Web_API_ExpiryDate.ToString("yyyyMMdd").Equals("00010101") Then
                        .DynaMod_Web_API_ExpiryDate = New Date(1899, 1, 1)
                    Else
                        .DynaMod_Web_API_ExpiryDate = objLicenseReader.DynaMod_Web_API_ExpiryDate
                    End If
                    If objLicenseReader.DynaMod_Web_API > 0 Then
                        .DynaMod_Web_API = True
                    End If
                    If objLicenseReader.DynaMod_BI_Plus_ExpiryDate.ToString("yyyyMMdd").Equals("00010101") Then
                        .DynaMod_BI_Plus_ExpiryDate = New Date(1899, 1, 1)
                    Else
                        .DynaMod_BI_Plus_ExpiryDate = objLicenseReader.DynaMod_BI_Plus_ExpiryDate
                    End If
                    If objLicenseReader.DynaMod_BI_Plus > 0 Then
                        .DynaMod_BI_Plus = True
                    End If
                    If objLicenseReader.DynaMod_AutoCount_Integration_ExpiryDate.ToString("yyyyMMdd").Equals("00010101") Then
                        .DynaMod_AutoCount_Integration_ExpiryDate = New Date(1899, 1, 1)
                    Else
                        .DynaMod_AutoCount_Integration_ExpiryDate = objLicenseReader.DynaMod_AutoCount_Integration_ExpiryDate
                    End If
                    If objLicenseReader.DynaMod_AutoCount_Integration > 0 Then
                        .DynaMod_AutoCount_Integration = True
                    End If

                    If objLicenseReader.DynaMod_BI_Plus_Standard_ExpiryDate.ToString("yyyyMMdd").Equals("00010101") Then
                        .DynaMod_BI_Plus_Standard_ExpiryDate = New Date(1899, 1, 1)
                    Else
                        .DynaMod_BI_Plus_Standard_ExpiryDate = objLicenseReader.DynaMod_BI_Plus_Standard_ExpiryDate
                    End If
                    If objLicenseReader.DynaMod_BI_Plus_Standard > 0 Then
                        .DynaMod_BI_Plus_Standard = True
                    End If

                    If objLicenseReader.DynaMod_BI_Plus_Enterprise_ExpiryDate.ToString("yyyyMMdd").Equals("00010101") Then
                        .DynaMod_BI_Plus_Enterprise_ExpiryDate = New Date(1899, 1, 1)
                    Else
                        .DynaMod_BI_Plus_Enterprise_ExpiryDate = objLicenseReader.DynaMod_BI_Plus_Enterprise_ExpiryDate
                    End If
                    If objLicenseReader.DynaMod_BI_Plus_Enterprise > 0 Then
                        .DynaMod_BI_Plus_Enterprise = True
                    End If

                    ' The reader and target names differ here. For example, the reader's
                    ' MarketplaceHub value is stored in
                    ' DynaMod_SpecialModule_Marketplace_OnlineStore, so match by the right-hand
                    ' side.
                    .DynaMod_SpecialModule_Marketplace_OnlineStore = objLicenseReader.DynaMod_SpecialModule_MarketplaceHub
                    .DynaMod_SpecialModule_Marketplace_Shoppe2Go_Basic = objLicenseReader.DynaMod_SpecialModule_Shoppe2GoBasic
                    .DynaMod_SpecialModule_Marketplace_Shoppe2Go_Plus = objLicenseReader.DynaMod_SpecialModule_Shoppe2GoPlus
                    .DynaMod_SpecialModule_Marketplace_Shoppe2Go_Premium = objLicenseReader.DynaMod_SpecialModule_Shoppe2GoPremium
                    .DynaMod_SpecialModule_Marketplace_SmartShoppe = objLicenseReader.DynaMod_SpecialModule_MarketplaceSmartShoppe
                    .DynaMod_SpecialModule_AdvanceMultiCurrency = objLicenseReader.DynaMod_SpecialModule_AdvanceMultiCurrency
                    .DynaMod_SpecialModule_OEM = objLicenseReader.DynaMod_SpecialModule_OEM
                    .DynaMod_SpecialModule_SiteGiantERPSerialNumber = objLicenseReader.DynaMod_SpecialModule_SiteGiantERPSerialNumber
                    .DynaMod_SpecialModule_Meter_Reading = objLicenseReader.DynaMod_SpecialModule_Meter_Reading
                    .DynaMod_SpecialModule_Batch_Number = objLicenseReader.DynaMod_SpecialModule_Batch_Number
                    .DynaMod_SpecialModule_Warranty = objLicenseReader.DynaMod_SpecialModule_Warranty
                    .DynaMod_SpecialModule_Workshop = objLicenseReader.DynaMod_SpecialModule_Workshop
                    .DynaMod_SpecialModule_Advance_Cost = objLicenseReader.DynaMod_SpecialModule_AdvanceCost()
                    .DynaMod_SpecialModule_SupplyChain = objLicenseReader.DynaMod_SpecialModule_SupplyChain()
                    .DynaMod_SpecialModule_Optical = objLicenseReader.DynaMod_SpecialModule_Optical()

                    ' Placed after every module copy so it overrides the reader. If the enterprise
                    ' full or enterprise inventory count is above zero, these eleven modules are
                    ' forced on; a count of 2 with the reader's price book flag False still yields
                    ' True. Supply chain, optical and the marketplace flags are not forced.
                    If .DynaMod_ENT_Full_UserCount > 0 Or .DynaMod_ENT_Inventory_UserCount > 0 Then
                        .DynaMod_SpecialModule_BusinessIntelligence = True
                        .DynaMod_SpecialModule_StockMatrix = True
                        .DynaMod_SpecialModule_SubsidiaryCompany = True
                        .DynaMod_SpecialModule_SerialNumber = True
                        .DynaMod_SpecialModule_PurchaseGroupControl = True
                        .DynaMod_SpecialModule_PurchaseRequestControl = True
                        .DynaMod_SpecialModule_LocationControl = True
                        .DynaMod_SpecialModule_AdvanceMultiCurrency = True
                        .DynaMod_SpecialModule_PriceBook = True
                        .DynaMod_SpecialModule_BatchEmail = True
                        .DynaMod_SpecialModule_Advance_Cost = True
                    End If


                    ' The cover fields are stored before the block and cover checks below read
                    ' them back from SmartLicenseInfo.
                    .EldeNixWebSite = objLicenseReader.EldeNixWebSite

                    'Added on 05/01/2015 for smart update
                    .CoverIsSubscribe = objLicenseReader.CoverIsSubscribe()
                    .CoverSerialKey = objLicenseReader.CoverSerialKey()
                    .CoverProductSerialKey = objLicenseReader.CoverProductSerialKey()
                    .CoverActivationDate = objLicenseReader.CoverActivationDate()
                    .CoverExpiryDate = objLicenseReader.CoverExpiryDate()
                    .CoverDaysToExpire = objLicenseReader.CoverDaysToExpire()
                    .CoverYearVersion = objLicenseReader.CoverYearVersion()

                    ' And evaluates both sides. The block applies from the block-from day itself
                    ' (>=), and the channel is closed before CloseApplication drains and exits.
                    If .ProductIsBlock And Now.Date >= .ProductBlockFromDate Then
                        ServerMessageBox.Show(.ProductBlockMessage,
                                              "Product Blocked",
                                              MessageBoxButtons.OK,
                                              MessageBoxIcon.Exclamation,
                                              MessageBoxDefaultButton.Button1)
                        ServerMessageBox.Show("Product had been blocked. System will be closed now.",
                                              "Product Blocked",
                                              MessageBoxButtons.OK,
                                              MessageBoxIcon.Exclamation,
                                              MessageBoxDefaultButton.Button1)
                        serverChannel.Close()
                        CloseApplication()
                    End If

                    If .CoverIsSubscribe = True Then
                        If .CoverYearVersion < Convert.ToInt32(Convert.ToDouble(SmartUpdaterInfo.Instance.ProgramVersion)) Then
                            ' The channel is closed before the renewal prompt, so clients are not
                            ' served while the cover falls short.
                            serverChannel.Close()
                            ServerMessageBox.Show(String.Format("Your Smart Cover only covered up to year {0}. Please renew your Smart Cover.", .CoverYearVersion), "Subscribe Smart Cover", MessageBoxButtons.OK, MessageBoxIcon.Information, MessageBoxDefaultButton.Button1)

                            Dim objSmartLicenseReader As New SLR.SmartLicenseReader
                            objSmartLicenseReader.FindLicenseByName("DynaMod")
                            ' The agent's registration runs inside an ActivationDialogStyle scope
                            ' tied to this form, and the scope is disposed as soon as the call
                            ' returns.
                            Using New ActivationDialogStyle(Me)
                                objSmartLicenseReader.AgentRegisterLicense()
                            End Using
                            objSmartLicenseReader.FindLicenseByName("DynaMod")
                            ' After re-querying, renewal counts only if the product is active, the
                            ' cover is subscribed and its year reaches the program year. Success
                            ' restarts so Load refills SmartLicenseInfo; anything else closes the
                            ' program.
                            If objSmartLicenseReader.ProductIsActivate() AndAlso objSmartLicenseReader.CoverIsSubscribe() AndAlso (objSmartLicenseReader.CoverYearVersion() >= Convert.ToInt32(Convert.ToDouble(SmartUpdaterInfo.Instance.ProgramVersion))) Then
                                ' Shown with an empty caption and no icon, unlike the failure
                                ' message.
                                ServerMessageBox.Show("Smart Cover renew successfully. Program will be restart now.", "", MessageBoxButtons.OK, MessageBoxIcon.None, MessageBoxDefaultButton.Button1)
                                RetartApplication()
                            Else
                                ServerMessageBox.Show("Smart Cover not renew. Program will close now.", "Subscribe Smart Cover", MessageBoxButtons.OK, MessageBoxIcon.Information, MessageBoxDefaultButton.Button1)
                                CloseApplication()
                            End If
                        End If
                    Else 'cover not subscribed and not activated
                        ' With no cover subscription at all, the program-year message is shown and
                        ' the same register-and-recheck flow follows unconditionally.
                        serverChannel.Close()
                        ServerMessageBox.Show(String.Format("Please subscribe Smart Cover for year {0} in order to continue use the program.", Convert.ToInt32(Convert.ToDouble(SmartUpdaterInfo.Instance.ProgramVersion))), "Subscribe Smart Cover", MessageBoxButtons.OK, MessageBoxIcon.Information, MessageBoxDefaultButton.Button1)

                        Dim objSmartLicenseReader As New SLR.SmartLicenseReader
                        objSmartLicenseReader.FindLicenseByName("DynaMod")
                        Using New ActivationDialogStyle(Me)
                            objSmartLicenseReader.AgentRegisterLicense()
                        End Using
                        objSmartLicenseReader.FindLicenseByName("DynaMod")
                        If objSmartLicenseReader.ProductIsActivate() AndAlso objSmartLicenseReader.CoverIsSubscribe() AndAlso (objSmartLicenseReader.CoverYearVersion() >= Convert.ToInt32(Convert.ToDouble(SmartUpdaterInfo.Instance.ProgramVersion))) Then
                            ServerMessageBox.Show("Smart Cover renew successfully. Program will be restart now.", "Subscribe Smart Cover", MessageBoxButtons.OK, MessageBoxIcon.Information, MessageBoxDefaultButton.Button1)
                            RetartApplication()
                        Else
                            ServerMessageBox.Show("Smart Cover not renew. Program will close now.", "Subscribe Smart Cover", MessageBoxButtons.OK, MessageBoxIcon.Information, MessageBoxDefaultButton.Button1)
                            CloseApplication()
                        End If

                    End If

                End With

            Else 'license false, Evaluation Version
                ' Evaluation: the labels show Evaluation and 0, which updates the dashboard. Every
                ' tier count is zeroed, most modules and integrations are switched on, eleven
                ' module flags and the three keys are set False, and the block and cover checks
                ' are skipped.
                txtLicense.EditValue = "Evaluation"
                txtUserCount.EditValue = "0"
                With SmartLicenseInfo.Instance

                    .ProductIsActivate = objLicenseReader.ProductIsActivate
                    .ProductRegisteredToCompanyName = objLicenseReader.ProductRegisteredToCompanyName
                    .ProductRegisteredToCompanyROC = objLicenseReader.ProductRegisteredToCompanyROC
                    .ProductSerialKey = objLicenseReader.ProductSerialKey
                    .ProductActivationDate = objLicenseReader.ProductActivationDate
                    .ProductLicenseType = "Evaluation"
                    .ProductLicenseUserCount = objLicenseReader.ProductLicenseUserCount()
                    .ProductIsBlock = objLicenseReader.ProductIsBlock()
                    .ProductBlockFromDate = objLicenseReader.ProductBlockFromDate
                    .ProductBlockMessage = objLicenseReader.ProductBlockMessage

                    ' The product expiry is set far in the future and not expired, whatever date
                    ' SmartServerEmbeddedDB holds.
                    .ProductExpiryDate = New Date(3000, 1, 1)
                    .ProductIsExpired = False
                    .ShowLicenseInfo = True

                    .ProductTwoInOneKey = False
                    .ProductLiteKey = False
                    .ProductMiddlewareKey = False

                    .ServiceProviderName = objLicenseReader.ServiceProviderName()
                    .ServiceProviderContactPerson = objLicenseReader.ServiceProviderContactPerson()
                    .ServiceProviderTelephone = objLicenseReader.ServiceProviderTelephone()
                    .ServiceProviderFax = objLicenseReader.ServiceProviderFax()
                    .ServiceProviderEmail = objLicenseReader.ServiceProviderEmail()
                    .ServiceProviderWebSite = objLicenseReader.ServiceProviderWebSite()

                    .DynaMod_STD_Accounting_UserCount = 0
                    .DynaMod_STD_Inventory_UserCount = 0
                    .DynaMod_STD_Full_UserCount = 0
                    .DynaMod_PRO_Accounting_UserCount = 0
                    .DynaMod_PRO_Inventory_UserCount = 0
                    .DynaMod_PRO_Full_UserCount = 0
                    .DynaMod_ENT_Accounting_UserCount = 0
                    .DynaMod_ENT_Inventory_UserCount = 0
                    .DynaMod_ENT_Full_UserCount = 0
                    .DynaMod_LITE_Accounting_UserCount = 0
                    .DynaMod_LITE_Inventory_UserCount = 0
                    .DynaMod_LITE_Full_UserCount = 0

                    .DynaMod_SpecialModule_BusinessIntelligence = True
                    .DynaMod_SpecialModule_StockMatrix = True
                    .DynaMod_SpecialModule_SerialNumber = True
                    .DynaMod_SpecialModule_SubsidiaryCompany = True
                    .DynaMod_SpecialModule_PurchaseGroupControl = True
                    .DynaMod_SpecialModule_PurchaseRequestControl = True
                    .DynaMod_SpecialModule_LocationControl = True

                    .DynaMod_SpecialModule_Marketplace_Shopify = True
                    .DynaMod_SpecialModule_Marketplace_SmartShoppe = True
                    .DynaMod_SpecialModule_Marketplace_Lazada = True
                    .DynaMod_SpecialModule_Marketplace_Shopee = True
                    .DynaMod_SpecialModule_Marketplace_11Street = True
                    .DynaMod_SpecialModule_Marketplace_SiteGiant = True
                    .DynaMod_SpecialModule_Marketplace_OnlineStore = True
                    .DynaMod_SpecialModule_Marketplace_Shoppe2Go_Basic = False
                    .DynaMod_SpecialModule_Marketplace_Shoppe2Go_Plus = False
                    .DynaMod_SpecialModule_Marketplace_Shoppe2Go_Premium = True
                    .DynaMod_SpecialModule_AdvanceMultiCurrency = True
                    .DynaMod_SpecialModule_BatchEmail = True
                    .DynaMod_SpecialModule_PriceBook = True
                    .DynaMod_SpecialModule_ExtendedField = True
                    .DynaMod_SpecialModule_OEM = False
                    .DynaMod_SpecialModule_SiteGiantERPSerialNumber = False
                    .DynaMod_SpecialModule_Meter_Reading = False
                    .DynaMod_SpecialModule_Batch_Number = False
                    .DynaMod_SpecialModule_Warranty = False
                    .DynaMod_SpecialModule_Workshop = False
                    .DynaMod_SpecialModule_EInvoice = False
                    .DynaMod_SpecialModule_Advance_Cost = True
                    .DynaMod_SpecialModule_SupplyChain = False
                    .DynaMod_SpecialModule_Optical = False
                    ' The BI Plus flags, DynaMod_Shopify_ExpiryDate and the store counts are not
                    ' assigned in this branch and keep their previous values.
                    .DynaMod_Adidas_Integration = True
                    .DynaMod_Adidas_Integration_ExpiryDate = New Date(3000, 1, 1)
                    .DynaMod_Karl_Lagerfeld_Integration = True
                    .DynaMod_Karl_Lagerfeld_Integration_ExpiryDate = New Date(3000, 1, 1)
                    .DynaMod_i_Bank_Integration = True
                    .DynaMod_i_Bank_Integration_ExpiryDate = New Date(3000, 1, 1)
                    .DynaMod_SQL_Accounting_Integration = True
                    .DynaMod_SQL_Accounting_Integration_ExpiryDate = New Date(3000, 1, 1)
                    .DynaMod_WMS_BCS_Integration = True
                    .DynaMod_WMS_BCS_Integration_ExpiryDate = New Date(3000, 1, 1)
                    .DynaMod_Web_API = True
                    .DynaMod_Web_API_ExpiryDate = New Date(3000, 1, 1)
                    .DynaMod_AutoCount_Integration = True
                    .DynaMod_AutoCount_Integration_ExpiryDate = New Date(3000, 1, 1)

                    .EldeNixWebSite = objLicenseReader.EldeNixWebSite

                    .CoverIsSubscribe = objLicenseReader.CoverIsSubscribe()
                    .CoverSerialKey = objLicenseReader.CoverSerialKey()
                    .CoverProductSerialKey = objLicenseReader.CoverProductSerialKey()
                    .CoverActivationDate = objLicenseReader.CoverActivationDate()
                    .CoverExpiryDate = objLicenseReader.CoverExpiryDate()
                    .CoverDaysToExpire = objLicenseReader.CoverDaysToExpire()
                    .CoverYearVersion = objLicenseReader.CoverYearVersion()

                End With
            End If

            '*************  end license Checking ****************


        Catch ex As Exception
            ' One handler covers port validation, channel setup and the whole license block. The
            ' user sees the message, and startup continues from InitTabbedMDI.
            ServerMessageBox.Show(ex.Message, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
        End Try

        InitTabbedMDI()
        ' Goes to the tray whatever happened above. The tray icon and its menu are the way back to
        ' the window.
        MinimizeToTray()

        ' Cleared again so any later close that does not come through CloseApplication is
        ' cancelled by FormClosing.
        FCanCloseApplication = False

        ' Lets pending messages, such as the hide and the tray icon, be processed before the login
        ' attempt.
        Application.DoEvents()

        SmartServerStartupTelemetry.Instance.Mark("Server.BeforeWarmup")
        ' This first login runs before any timer is enabled. timerWarmupRefresh repeats the same
        ' call later.
        SmartBackgroundLogin.Instance.DoTryLogin()

        timerCleaner.Interval = 1000 * 21600 ' 6 hours
        timerCleaner.Enabled = True

        ' The interval is always set, but the restart timer runs only when
        ' IsEnableRestartApplication is True at startup. The setting is not read again later.
        timerRestart.Interval = 1000 * 300 ' 5 min
        If SmartServerEmbeddedDB.Instance.IsEnableRestartApplication() Then
            timerRestart.Enabled = True
        End If

        timerWarmupRefresh.Interval = 1000 * 300 ' 5 minutes
        ' The warm-up refresh runs on every install, independent of the restart setting.
        timerWarmupRefresh.Enabled = True

        timerReportPrep.Interval = 1000 * 2 ' 2 seconds
        ' Forms timer ticks run on the UI thread, so each Pump call holds up the window while it
        ' runs and ticks cannot overlap.
        timerReportPrep.Enabled = True
        SmartServerStartupTelemetry.Instance.Mark("Server.End")

    End Sub

    ''' <summary>
    ''' NoInlining keeps this a separate unit for the JIT compiler. A failure binding to these
    ''' reader members is therefore raised when this method is called, inside Load's Try, and not
    ''' when svr00000_Load itself is compiled.
    ''' </summary>
    <MethodImplAttribute(MethodImplOptions.NoInlining)>
    Private Sub LoadShopifyLicence(ByVal lic As SLR.SmartLicenseReader)
        With SmartLicenseInfo.Instance

            ' The reader's unset date, Date.MinValue, is replaced by the fixed early "none" date;
            ' other dates are copied unchanged.
            If lic.DynaMod_Shopify_ExpiryDate.ToString("yyyyMMdd").Equals("00010101") Then
                .DynaMod_Shopify_ExpiryDate = New Date(1899, 1, 1)
            Else
                .DynaMod_Shopify_ExpiryDate = lic.DynaMod_Shopify_ExpiryDate
            End If
            .DynaMod_Shopify_StoreCount = lic.DynaMod_Shopify_StoreCount
        End With

    End Sub

    ''' <summary>
    ''' Exceptions from Pump are swallowed, so one failed pass does not stop the timer or reach the
    ''' user.
    ''' </summary>
    Private Sub timerReportPrep_Tick(sender As Object, e As EventArgs) Handles timerReportPrep.Tick
        Try
            SmartReportPrepWorker.Instance.Pump()
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Repeats the startup login on each tick. Errors are swallowed and the next tick simply tries
    ''' again.
    ''' </summary>
    Private Sub timerWarmupRefresh_Tick(sender As Object, e As EventArgs) Handles timerWarmupRefresh.Tick
        Try
            SmartBackgroundLogin.Instance.DoTryLogin()
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' A close not started by CloseApplication, such as Application.Restart, first runs
    ''' CloseApplication, which drains the channel and sets FCanCloseApplication True. The flag is
    ''' then cleared, and the close passes the gate below. A close started by CloseApplication skips
    ''' straight to the gate.
    ''' </summary>
    Private Sub svr00000_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles MyBase.FormClosing
        If Not FIsCallClose Then
            Me.CloseApplication()
            FIsCallClose = False
        End If
        ' Any close reaching here without CloseApplication having opened the gate is refused.
        If Not FCanCloseApplication Then
            e.Cancel = True
        End If

    End Sub

#Region "Ribbon Command"
    ''' <summary>
    ''' Setup runs as a modal dialog owned by this form. Afterwards every dashboard child reloads
    ''' its saved settings, although the channel itself keeps the settings from Load until a
    ''' restart.
    ''' </summary>
    Private Sub biSetupConnection_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles biSetupConnection.ItemClick
        Using frmSetupConnection As New svr20010SetupConnection
            frmSetupConnection.ShowDialog(Me)
        End Using
        RefreshDashboardSettings()
    End Sub

    Private Sub biRestartApplication_ItemClick(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles biRestartApplication.ItemClick
        RetartApplication()
    End Sub

    ''' <summary>
    ''' Stopping closes the channel without the wait form CloseApplication uses, and the buttons
    ''' swap so exactly one stays enabled.
    ''' </summary>
    Private Sub biConnectionStop_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles biConnectionStop.ItemClick
        serverChannel.Close()
        biConnectionStart.Enabled = True
        biConnectionStop.Enabled = False
    End Sub

    ''' <summary>
    ''' Open reuses the port, SSL and limits applied in Load. Settings saved since then are not read
    ''' here.
    ''' </summary>
    Private Sub biConnectionStart_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles biConnectionStart.ItemClick
        serverChannel.Open()
        biConnectionStop.Enabled = True
        biConnectionStart.Enabled = False
    End Sub

    ''' <summary>
    ''' EditValue must be non-null. Load assigns one before any user change. The restyle call then
    ''' brings open forms and the tray menu in line with the new skin.
    ''' </summary>
    Private Sub ddlBonusSkin_EditValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles ddlBonusSkin.EditValueChanged
        DefaultLookAndFeel1.LookAndFeel.SkinName = ddlBonusSkin.EditValue.ToString
        ApplyModernTheme(sender, e)
    End Sub

#End Region


    ''' <summary>
    ''' The ribbon button only hides the window to the tray, and the server keeps listening.
    ''' </summary>
    Private Sub biClose_ItemClick(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles biClose.ItemClick
        MinimizeToTray()
    End Sub

    Private Sub MinimizeToTrayToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles MinimizeToTrayToolStripMenuItem.Click
        MinimizeToTray()
    End Sub

    ''' <summary>
    ''' Normal is set after Show because MinimizeToTray left the window minimized.
    ''' </summary>
    Private Sub PropertiesToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles PropertiesToolStripMenuItem.Click
        Me.Show()
        Me.ShowInTaskbar = True
        Me.WindowState = FormWindowState.Normal
    End Sub

    Private Sub CloseApplicationToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles CloseApplicationToolStripMenuItem.Click
        Me.CloseApplication()
    End Sub

    ''' <summary>
    ''' The order matters. FIsCallClose is set first, so the FormClosing raised by Application.Exit
    ''' does not re-enter. The channel's Close is handed to PleaseWaitForm.Execute with the wait
    ''' message. FCanCloseApplication is set just before Exit so FormClosing lets the close through.
    ''' </summary>
    Private Sub CloseApplication()
        FIsCallClose = True
        Dim waitForm As New RemObjects.SDK.Forms.PleaseWaitForm
        Using waitForm
            waitForm.Execute(AddressOf Me.serverChannel.Close, "Please wait for client connections to close...")
        End Using

        FCanCloseApplication = True
        Application.Exit()
    End Sub

    ''' <summary>
    ''' A double-click restores a minimised or hidden window. Otherwise it goes through the tray menu item's
    ''' handler.
    ''' </summary>
    Private Sub nfiMain_DoubleClick(sender As Object, e As EventArgs) Handles nfiMain.DoubleClick
        ' The Visible check also restores a window that was hidden without being minimized. OrElse
        ' skips it once Minimized is already True.
        If Me.WindowState = FormWindowState.Minimized OrElse Not Me.Visible Then
            Me.Show()
            Me.ShowInTaskbar = True
            Me.WindowState = FormWindowState.Normal
        Else
            MinimizeToTrayToolStripMenuItem.PerformClick()
        End If
    End Sub

    ''' <summary>
    ''' Minimizes, drops the taskbar button, hides the window and shows the tray icon, which stays
    ''' the only visible trace of the running server.
    ''' </summary>
    Private Sub MinimizeToTray()
        Me.WindowState = FormWindowState.Minimized
        Me.ShowInTaskbar = False
        Me.Hide()
        Me.Visible = False
        nfiMain.Visible = True
    End Sub

    ''' <summary>
    ''' An activated license opens the updater only with a subscribed cover, days left and a
    ''' positive AgentCheckIsCoverDateValid; any failure gets the same refusal. And evaluates both
    ''' sides, so a subscribed cover with 0 days left is refused. Evaluation installs open the
    ''' updater directly.
    ''' </summary>
    Private Sub biCheckUpdates_ItemClick(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles biCheckUpdates.ItemClick
        With SmartLicenseInfo.Instance
            If .ProductIsActivate Then
                If .CoverIsSubscribe And .CoverDaysToExpire > 0 Then
                    Dim objSmartLicenseReader As New SLR.SmartLicenseReader
                    If objSmartLicenseReader.AgentCheckIsCoverDateValid(.CoverProductSerialKey) = True Then
                        SmartUpdaterInfo.OpenSmartUpdater()
                    Else
                        ServerMessageBox.Show("Cannot open Smart Updater." & vbCrLf & vbCrLf & "Please subscribe Smart Cover in order to enjoy benefits of Smart Cover.", "Open Smart Updater", MessageBoxButtons.OK, MessageBoxIcon.Exclamation, MessageBoxDefaultButton.Button1)
                    End If
                Else
                    ServerMessageBox.Show("Cannot open Smart Updater." & vbCrLf & vbCrLf & "Please subscribe Smart Cover in order to enjoy benefits of Smart Cover.", "Open Smart Updater", MessageBoxButtons.OK, MessageBoxIcon.Exclamation, MessageBoxDefaultButton.Button1)
                End If
            Else
                SmartUpdaterInfo.OpenSmartUpdater()
            End If
        End With
    End Sub

    Private Sub biLicense_ItemClick(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles biLicense.ItemClick
        ' Clicks that arrive while ServerLoadingScope.IsLoading is True are ignored, so activation
        ' cannot be started twice.
        If ServerLoadingScope.IsLoading Then
            Return
        End If

        ' The loading scope and the activation dialog style both end before the restart prompt is
        ' shown.
        Using New ServerLoadingScope(Me, "Loading license...")
            Dim licenseReader As New SLR.SmartLicenseReader

            licenseReader.FindLicenseByName("DynaMod")
            Using New ActivationDialogStyle(Me)
                licenseReader.AgentRegisterLicense()
            End Using
        End Using
        ' SmartLicenseInfo is only filled during Load, so the activation applies after the restart
        ' offered here. Answering No keeps the old state until the next start.
        If ServerPrompts.Show(Me, ServerPromptKind.ActivationRestart) = Windows.Forms.DialogResult.Yes Then
            RetartApplication()
        End If
    End Sub

    Private Sub biDeactivateLicense_ItemClick(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles biDeactivateLicense.ItemClick
        Dim strInputPassword As String = ServerInputBox.Show("Please insert the password to De-Activate the license.", "License De-Activation", "")

        ' The entry is compared with a fixed literal. Any other entry, including cancelling, shows
        ' the error message.
        If strInputPassword = "53307082" Then

            ' Button1 (Yes) is the default, so pressing Enter confirms. Any answer other than Yes
            ' leaves the method before the license is touched.
            If (ServerMessageBox.Show("Are you sure you want to De-Activate the license?",
                                      "License De-Activation",
                                      MessageBoxButtons.YesNo,
                                      MessageBoxIcon.Question,
                                      MessageBoxDefaultButton.Button1) <> System.Windows.Forms.DialogResult.Yes) Then
                Exit Sub
            End If

            Dim objSmartLicenseReader As New SLR.SmartLicenseReader
            objSmartLicenseReader.FindLicenseByName("DynaMod")
            ' After deactivation the license is read again, but nothing is written to
            ' SmartLicenseInfo here. The change shows only after a restart.
            objSmartLicenseReader.AgentDeactivateLicense()

            objSmartLicenseReader.FindLicenseByName("DynaMod")

            If (ServerMessageBox.Show(String.Format("De-Activation will be effective after restart of the program.{0}{1} Do you want to restart now?", vbCrLf, vbCrLf),
                                      "License De-Activation",
                                      MessageBoxButtons.YesNo,
                                      MessageBoxIcon.Question,
                                      MessageBoxDefaultButton.Button1) = DialogResult.Yes) Then
                RetartApplication()
            End If
        Else
            ServerMessageBox.Show(String.Format("Incorrect password.{0}Please try again.", vbCrLf),
                                  "Error",
                                  MessageBoxButtons.OK,
                                  MessageBoxIcon.Error,
                                  MessageBoxDefaultButton.Button1)
        End If
    End Sub

    ''' <summary>
    ''' The channel is closed before Application.Restart starts the new process, so the new instance
    ''' does not find the port still held. CloseApplication then exits through the gate.
    ''' </summary>
    Private Sub RetartApplication()
        serverChannel.Close()
        Application.Restart()
        CloseApplication()
    End Sub

    ''' <summary>
    ''' Ctrl+L asks for the password and opens the license expiry dialog, whose date Load reads into
    ''' ProductExpiryDate on the next start.
    ''' </summary>
    Private Sub svr00000_KeyDown(sender As Object, e As KeyEventArgs) Handles Me.KeyDown

        If e.Control = True AndAlso e.KeyCode = Keys.L Then
            Dim strInputPassword As String = ServerInputBox.Show("Please insert the password to configure license expiry date.", "Configure License Expiry Date", "")

            If strInputPassword = "53307082" Then
                Using frmSetupLicenseExpiryDate As New svr20020SetupLicenseExpiryDate
                    frmSetupLicenseExpiryDate.ShowDialog()
                End Using
            Else
                'Wrong Password
                ServerMessageBox.Show(String.Format("Incorrect password.{0}Please try again.", vbCrLf),
                                      "Error on Configure License Expiry Date",
                                      MessageBoxButtons.OK,
                                      MessageBoxIcon.Error,
                                      MessageBoxDefaultButton.Button1)
            End If

        End If

        ' Shift+F1 only reveals the deactivation button, which still asks for the password when
        ' clicked.
        If e.Shift = True AndAlso e.KeyCode = Keys.F1 Then
            biDeactivateLicense.Visibility = DevExpress.XtraBars.BarItemVisibility.Always
        End If

    End Sub

    ''' <summary>
    ''' Ignored while another loading scope is active. The modal dialog runs inside the scope, so
    ''' the scope stays open until the dialog closes.
    ''' </summary>
    Private Sub biCheckLicenseInformation_ItemClick(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles biCheckLicenseInformation.ItemClick
        If ServerLoadingScope.IsLoading Then
            Return
        End If

        Using New ServerLoadingScope(Me, "Loading license details...")
            Using frmLicenseInformation As New svr00010LicenseInformation
                frmLicenseInformation.ShowDialog(Me)
            End Using
        End Using
    End Sub


    Private Sub biApplicationLog_ItemClick(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles biApplicationLog.ItemClick
        OpenSessionManagement()
    End Sub

    ''' <summary>
    ''' The form is created once and reused. MdiParent and the event sink manager are reassigned on
    ''' every call before Show.
    ''' </summary>
    Private Sub OpenSessionManagement()
        Dim objForm As svr50020SessionManagement

        If FSessionManagementForm Is Nothing Then
            FSessionManagementForm = New svr50020SessionManagement
        End If

        objForm = FSessionManagementForm
        objForm.MdiParent = Me
        objForm.myEventSinkManager = eventSinkManager
        objForm.Show()
    End Sub

    Private Sub btnDatabaseBackup_ItemClick(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles btnDatabaseBackup.ItemClick
        DoDatabaseBackup()
    End Sub

    ''' <summary>
    ''' A modal backup dialog, disposed when it closes, with no restart or reload afterwards.
    ''' </summary>
    Private Sub DoDatabaseBackup()
        Using frmDatabaseBackup As New svr50030DatabaseBackup
            frmDatabaseBackup.ShowDialog()
        End Using
    End Sub

    ''' <summary>
    ''' Restore is modal too, and this method neither restarts nor reloads connections afterwards.
    ''' </summary>
    Private Sub DoDatabaseRestore()
        Using frmDatabaseRestore As New svr50040DatabaseRestore
            frmDatabaseRestore.ShowDialog()
        End Using
    End Sub

    Private Sub DoDatabaseNew()
        Using frmDatabaseNew As New svr50050DatabaseNew
            frmDatabaseNew.ShowDialog()

            ' Read after ShowDialog returns but inside the Using, while the dialog object is still
            ' available. Connection definitions load only in Load, hence the restart offer.
            If frmDatabaseNew.IsNewDatabaseAdded Then
                If ServerPrompts.ShowDatabase(Me, String.Format("New database connection will be effective after restart of the program.{0}{1}Do you want to restart the program now?", vbCrLf, vbCrLf),
                                      "New Database Added",
                                      MessageBoxButtons.YesNo,
                                      MessageBoxIcon.Question,
                                      MessageBoxDefaultButton.Button1) = DialogResult.Yes Then
                    RetartApplication()
                End If
            End If

        End Using
    End Sub

    ''' <summary>
    ''' The socket dialog is modal, and no restart prompt follows it here.
    ''' </summary>
    Private Sub DoSocketNew()
        Using frmSocketNew As New svr50060SocketNew
            frmSocketNew.ShowDialog()

        End Using
    End Sub

    Private Sub btnDatabaseRestore_ItemClick(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles btnDatabaseRestore.ItemClick
        DoDatabaseRestore()
    End Sub

    Private Sub btnDatabaseNew_ItemClick(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles btnDatabaseNew.ItemClick
        DoDatabaseNew()
    End Sub

    Private Sub btnSocketNew_ItemClick(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles btnSocketNew.ItemClick
        DoSocketNew()
    End Sub
    Private Sub btnSocketAddDesktopShortcut_ItemClick(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles btnSocketAddDesktopShortcut.ItemClick
        DoAddDesktopShortcut()
    End Sub

    ''' <summary>
    ''' The shortcut name is the fixed caption, a space and the configured port, so port 8001 ends
    ''' the name with " 8001".
    ''' </summary>
    Private Sub DoAddDesktopShortcut()
        SmartDesktopShortcut.CheckShortcut(String.Format("DynaMod Server Socket {0}", SmartServerEmbeddedDB.Instance.ServerPort))
    End Sub


    ''' <summary>
    ''' On Yes the channel closes and CloseApplication drains and calls Application.Exit, which
    ''' returns, so DoSwitch_x86_x64 then runs. An exception from any step is shown in a message
    ''' box.
    ''' </summary>
    Private Sub biSwitch_ItemClick(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles biSwitch.ItemClick
        Dim ePromptKind As ServerPromptKind = ServerPromptKind.SwitchTo32Bit
        Dim switchResult As DialogResult = ServerPrompts.Show(Me, ePromptKind)

        If switchResult = System.Windows.Forms.DialogResult.Yes Then
            Try
                Me.serverChannel.Close()

                Me.CloseApplication()
                SmartUpdaterInfo.DoSwitch_x86_x64()

            Catch ex As Exception
                ServerMessageBox.Show(ex.Message,
                                      "Smart Switcher",
                                      MessageBoxButtons.OK,
                                      MessageBoxIcon.Information,
                                      MessageBoxDefaultButton.Button1)

            End Try
        End If
    End Sub

    ''' <summary>
    ''' Deletes each file in DataSync under the startup folder whose last write is more than 7 days
    ''' old: 7.5 days goes, exactly 7.0 stays. One Try wraps the loop, so a missing folder or a
    ''' locked file silently ends this tick's pass.
    ''' </summary>
    Private Sub timerCleaner_Tick(sender As Object, e As EventArgs) Handles timerCleaner.Tick
        Try
            Dim di As New System.IO.DirectoryInfo(Application.StartupPath & "\DataSync")
            Dim aryFi As IO.FileInfo() = di.GetFiles()
            Dim fi As IO.FileInfo

            For Each fi In aryFi
                If (DateAndTime.Now - fi.LastWriteTime).TotalDays > 7 Then
                    fi.Delete()
                End If
            Next fi
        Catch ex As Exception

        End Try
    End Sub

    Private Sub biDownloadLicense_ItemClick(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles biDownloadLicense.ItemClick
        If ServerLoadingScope.IsLoading Then
            Return
        End If

        ' The check reads the label text Load set. An Evaluation install gets a message and leaves
        ' before any loading scope opens.
        If txtLicense.EditValue = "Evaluation" Then
            ServerMessageBox.Show("The license is not activated.",
                                  "Download License File",
                                  MessageBoxButtons.OK,
                                  MessageBoxIcon.Information,
                                  MessageBoxDefaultButton.Button1)
            Exit Sub
        End If

        ' The date-skipping lookups fetch the license using the same sorted connection list Load
        ' builds, inside a loading scope that blocks repeat clicks.
        Using New ServerLoadingScope(Me, "Downloading license...")
            Dim objLicenseReader As New SLR.SmartLicenseReader()
            Dim connectionNames As New System.Text.StringBuilder

            Try
                Dim connectionList = connectionManager.ConnectionDefinitions.GetNames()
                System.Array.Sort(connectionList)

                For Each connectionName In connectionList
                    connectionNames.AppendLine(connectionName)
                Next
            Catch

            End Try

            If SmartServerEmbeddedDB.Instance.IsBindSerialKey() Then
                objLicenseReader.FindLicenseByNameSkipDateBindSerialKey("DynaMod", connectionNames.ToString, SmartServerEmbeddedDB.Instance.BindSerialKey)
            Else
                objLicenseReader.FindLicenseByNameSkipDate("DynaMod", connectionNames.ToString)
            End If
        End Using

        ' The prompt comes after the scope is disposed. SmartLicenseInfo is not refreshed here, so
        ' the downloaded license is used only after a restart.
        ServerPrompts.Show(Me, ServerPromptKind.LicenseDownloaded)
    End Sub

    ''' <summary>
    ''' Both checks must pass: UpdateLastRestartDate is called only when a restart is required, and
    ''' the restart happens only if it returns True. Exceptions are swallowed so the timer keeps
    ''' ticking every five minutes.
    ''' </summary>
    Private Sub timerRestart_Tick(sender As Object, e As EventArgs) Handles timerRestart.Tick
        Try
            If SmartServerEmbeddedDB.Instance.IsRequireRestartApplication() Then
                If SmartServerEmbeddedDB.Instance.UpdateLastRestartDate Then
                    RetartApplication()
                End If
            End If
        Catch ex As Exception

        End Try
    End Sub

End Class
