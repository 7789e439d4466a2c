' Hosts the server's main window, which runs hidden in the system tray and owns the server
' channel, session manager and connection manager. On Load it patches the connections file and
' configures and opens the channel from SmartServerEmbeddedDB settings. It then reads the license
' through SLR.SmartLicenseReader and copies the results into SmartLicenseInfo.Instance, or fixed
' evaluation values when nothing is activated. FIsCallClose and FCanCloseApplication route
' shutdowns through CloseApplication, which drains client connections before Application.Exit.
' Ribbon and tray handlers open setup, license, backup and session forms, and a timer prunes old
' files from the DataSync folder.
Imports DevExpress.LookAndFeel
Imports DevExpress.Skins
Imports DevExpress.UserSkins
Imports EurekaLog
Imports RemObjects.DataAbstract.Server
Imports RemObjects.SDK
Imports RemObjects.SDK.Server

Public Class svr00000
    ''' <summary>
    ''' Gate read by svr00000_FormClosing: while it is False the close is cancelled. Only
    ''' CloseApplication sets it True, just before Application.Exit, and Load sets it back to False
    ''' after its license checks.
    ''' </summary>
    Private FCanCloseApplication As Boolean = False
    ''' <summary>
    ''' Marks a close started by CloseApplication, so the FormClosing raised by its own
    ''' Application.Exit does not call CloseApplication a second time and drain the channel twice.
    ''' </summary>
    Private FIsCallClose As Boolean = False
    Public Shared SmartROConnectionChannel As String = "8000"

    ''' <summary>
    ''' The single session management child. OpenSessionManagement creates it on first use and
    ''' reuses it on later calls instead of building a new form per click.
    ''' </summary>
    Private FSessionManagementForm As svr50020SessionManagement

    ''' <summary>
    ''' Declared WithEvents so timerCleaner_Tick can bind through Handles. It stays idle until Load
    ''' sets its interval and enables it.
    ''' </summary>
    Private WithEvents timerCleaner As New System.Windows.Forms.Timer()

    ''' <summary>
    ''' InitializeComponent must run before anything else touches designer-created members, because
    ''' Load uses the channel, managers, ribbon items and tray icon as soon as the form loads.
    ''' </summary>
    Public Sub New()
        MyBase.New()
        Me.InitializeComponent()
    End Sub

    ''' <summary>
    ''' STAThread puts the UI thread in a single-threaded COM apartment, which Windows Forms needs
    ''' for dialogs, clipboard and drag-and-drop. Main is the process entry point that builds and
    ''' runs the main form.
    ''' </summary>
    <System.STAThread()> _
    Public Shared Sub Main()

        ' The exception handler is activated first, before skins, culture or the form are touched,
        ' so it is in place for every later startup step.
        EurekaLogSystem.ExceptionHandler.Activate()

        ' Skins are registered and form skinning is enabled before the form exists, so the skin
        ' name Load assigns through ddlBonusSkin can be resolved and the form borders follow it.
        BonusSkins.Register()
        SkinManager.EnableFormSkins()
        LookAndFeelHelper.ForceDefaultLookAndFeelChanged()

        Dim language As String = "en-US"
        System.Threading.Thread.CurrentThread.CurrentUICulture = New System.Globalization.CultureInfo(language)

        ' Application.Run makes the form visible, which raises OnLoad and then Load. OnLoad hides
        ' the form again, so startup runs without a window on screen, and the message loop lasts
        ' until Application.Exit.
        Application.Run(New svr00000())
    End Sub

    ''' <summary>
    ''' Fixed at True, so InitTabbedMDI always takes its attaching branch.
    ''' </summary>
    Private Shared ReadOnly Property IsTabbedMdi() As Boolean
        Get
            Return True
        End Get
    End Property

    ''' <summary>
    ''' Load calls this after its channel and license block, so any child opened there through
    ''' SmartLib.CallMDI already exists when the MDI manager is attached to this form.
    ''' </summary>
    Private Sub InitTabbedMDI()
        If IsTabbedMdi Then
            Me.mdiManager.MdiParent = Me
        Else
            Me.mdiManager.MdiParent = Nothing
        End If
    End Sub

    ''' <summary>
    ''' Visible and ShowInTaskbar are cleared before MyBase.OnLoad raises Load. The form therefore
    ''' stays off screen and off the taskbar while svr00000_Load runs, and only the tray icon shows
    ''' up afterwards.
    ''' </summary>
    Protected Overrides Sub OnLoad(ByVal e As System.EventArgs)
        Me.Visible = False
        Me.ShowInTaskbar = False
        MyBase.OnLoad(e)
    End Sub

    ''' <summary>
    ''' Startup runs in order: patch the connections file, configure and open the channel, show the
    ''' status view, list connection names, then read the license and fill
    ''' SmartLicenseInfo.Instance. After that it hides to the tray, starts a background login and
    ''' enables the cleaner timer. A failure inside the channel and license block shows one message
    ''' and skips the rest of that block, but the tray, login and timer steps after it still run.
    ''' </summary>
    Private Sub svr00000_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        ' Assigning EditValue raises ddlBonusSkin_EditValueChanged, and that handler is what
        ' applies the skin at startup. No separate skin call follows.
        Me.ddlBonusSkin.EditValue = "Metropolis"

        ' The title joins name, year version and build into one line. The tray tooltip built after
        ' the channel opens starts with this same text.
        Me.Text = String.Format("{0} {1} Build {2}", "DynaMod Server Socket", "2025.1", "0001")

        Me.biSwitch.Caption = "x86 to x64"

        'patch connection file to remove the unuse of username and password
        Try
            ' The path is the executable's folder, a backslash, the assembly name and the
            ' .daConnections extension, giving <folder>\<assembly>.daConnections.
            Dim sConnectionFileName As String = String.Format("{0}\{1}{2}", My.Application.Info.DirectoryPath, My.Application.Info.AssemblyName, ".daConnections")
            Dim sData As String = My.Computer.FileSystem.ReadAllText(sConnectionFileName)

            ' Replace is literal and case-sensitive and removes every occurrence of the fragment.
            ' The whole file is rewritten even when nothing matched, and this happens before
            ' connectionManager.Load further down.
            sData = sData.Replace("UserID=;Password=;", "")
            My.Computer.FileSystem.WriteAllText(sConnectionFileName, sData, False)
        Catch ex As Exception
            ' A missing or locked connections file only produces a message box. Startup goes on to
            ' the channel block either way.
            MessageBox.Show(ex.Message, "Save Connection", MessageBoxButtons.OK, MessageBoxIcon.Information)
        End Try

        Try
            ' The channel is closed and marked inactive before its port, SSL and limits change.
            ' Open near the end of this block then applies all of them together.
            serverChannel.Close()
            serverChannel.Active = False
            ' Any exception from here to the end of the license block jumps to the single Catch at
            ' the bottom. That Catch shows the message and skips everything still left in the
            ' block, including all license handling.
            serverChannel.Port = SmartServerEmbeddedDB.Instance.ServerPort
            ' Connection definitions are loaded during Load, after the DataAbstract configuration
            ' and before the names are listed for the license lookup. A connection added later
            ' therefore takes effect only after a restart, which is what DoDatabaseNew tells the
            ' user.
            Configuration.Load()
            sessionManager.Timeout = SmartServerEmbeddedDB.Instance.SessionTimeoutSeconds
            connectionManager.Load()

            ' With SSL on, the certificate comes from the file name and password kept in
            ' SmartServerEmbeddedDB. A missing file or wrong password makes the X509Certificate2
            ' constructor throw, and the outer Catch reports it before the channel is ever opened.
            If SmartServerEmbeddedDB.Instance.IsEnableSSLConnection Then
                With serverChannel.SslOptions
                    .UseTls = True
                    .Certificate = New System.Security.Cryptography.X509Certificates.X509Certificate2(SmartServerEmbeddedDB.Instance.SSLCertificateFileName, SmartServerEmbeddedDB.Instance.SSLCertificatePassword)
                    .Enabled = True
                End With
            Else
                ' Both TLS and the SSL option are cleared explicitly, so the channel serves plain
                ' connections whatever its SSL settings were before.
                With serverChannel.SslOptions
                    .UseTls = False
                    .Enabled = False
                End With
            End If

            ' The request limits are set on the channel's security options before Open, so they
            ' hold from the first request.
            serverChannel.SecurityOptions.MaxRequestSize = 924288000
            serverChannel.SecurityOptions.MaxRequestTime = 900
            serverChannel.Open()

            ' The connection status view is opened by form name only after Open has succeeded. If
            ' Open throws, the Catch skips this step.
            Call SmartLib.CallMDI(Me, "svr50010CurrentConnectionStatus")

            ' The tray tooltip is the window title, then " - ", then the port the channel opened
            ' on. For example, port 8000 appends " - 8000".
            Me.nfiMain.Text = String.Format("{0} - {1}", Me.Text, serverChannel.Port.ToString)

            'SLR
            Dim oTheList As New System.Text.StringBuilder()
            ' The sorted connection names, one per line via AppendLine, are passed to the license
            ' lookup. Sorting makes the text independent of definition order: definitions Branch
            ' then Alpha give "Alpha" and "Branch" on separate lines. If reading the names fails,
            ' the empty Catch lets the lookup go ahead with whatever had been appended, possibly
            ' nothing.
            Try
                Dim aConName As String() = connectionManager.ConnectionDefinitions.GetNames
                Array.Sort(aConName)
                For Each s As String In aConName
                    oTheList.AppendLine(s)
                Next
            Catch ex As Exception
            End Try

            Dim lic As New SLR.SmartLicenseReader
            ' IsBindSerialKey selects the lookup that also passes the stored BindSerialKey.
            ' Otherwise only the product name and the connection list are given.
            If SmartServerEmbeddedDB.Instance.IsBindSerialKey = True Then
                lic.FindLicenseByNameBindSerialKey("DynaMod", oTheList.ToString, SmartServerEmbeddedDB.Instance.BindSerialKey)
            Else
                lic.FindLicenseByName("DynaMod", oTheList.ToString)
            End If

            ' Activated case: the UI shows Valid and the reader's user count, and the reader's
            ' values are copied into SmartLicenseInfo.Instance. The block and cover checks at the
            ' end of this With can then close or restart the program.
            If lic.ProductIsActivate = True Then
                Me.txtLicense.EditValue = "Valid"
                Me.txtUserCount.EditValue = lic.ProductLicenseUserCount.ToString

                With SmartLicenseInfo.Instance
                    ' CompanyInfo is a data table. If any row has IsActive='Y', e-invoicing is
                    ' switched on and the table's XML is stored in CompanyInfoList. A table with
                    ' no active rows leaves the e-invoice flag as it was; only a missing table
                    ' sets it False.
                    If lic.CompanyInfo IsNot Nothing Then
                        .CompanyInfo = lic.CompanyInfo
                        If lic.CompanyInfo.Select("IsActive='Y'").Length > 0 Then
                            .DynaMod_SpecialModule_EInvoice = True
                            ' If serialization or the node lookup throws, the empty Catch leaves
                            ' CompanyInfoList at its previous value while the e-invoice flag stays
                            ' True.
                            Try
                                Dim xmlDoc As New Xml.XmlDocument

                                Using sw As New IO.StringWriter
                                    ' WriteSchema puts the table schema into the XML along with
                                    ' the rows. The text is then parsed into an XmlDocument so a
                                    ' single node can be stored.
                                    lic.CompanyInfo.WriteXml(sw, XmlWriteMode.WriteSchema)
                                    xmlDoc.LoadXml(sw.ToString)
                                End Using

                                Dim xmlNode As Xml.XmlNode
                                ' The node is selected by the name of the document's first child,
                                ' so the stored node is the top-level element carrying that name.
                                xmlNode = xmlDoc.SelectSingleNode("/" & xmlDoc.FirstChild.Name)

                                .CompanyInfoList = xmlNode
                            Catch ex As Exception

                            End Try
                        End If
                    Else
                        .DynaMod_SpecialModule_EInvoice = False
                    End If

                    ' The remaining fields are copied from the reader one for one. Only the
                    ' expiry, its derived flag and ShowLicenseInfo come from SmartServerEmbeddedDB
                    ' instead.
                    .ProductIsActivate = lic.ProductIsActivate
                    .ProductRegisteredToCompanyName = lic.ProductRegisteredToCompanyName
                    .ProductRegisteredToCompanyROC = lic.ProductRegisteredToCompanyROC
                    .ProductSerialKey = lic.ProductSerialKey
                    .ProductActivationDate = lic.ProductActivationDate
                    .ProductLicenseType = lic.ProductLicenseType
                    .ProductLicenseUserCount = lic.ProductLicenseUserCount
                    .ProductIsBlock = lic.ProductIsBlock
                    .ProductBlockFromDate = lic.ProductBlockFromDate
                    .ProductBlockMessage = lic.ProductBlockMessage
                    .ProductExpiryDate = SmartServerEmbeddedDB.Instance.LicenseExpiryDate
                    ' The comparison uses dates only. On the expiry day itself the license is not
                    ' expired; from the next day Now.Date is greater and ProductIsExpired becomes
                    ' True.
                    .ProductIsExpired = Now.Date > SmartServerEmbeddedDB.Instance.LicenseExpiryDate
                    .ShowLicenseInfo = SmartServerEmbeddedDB.Instance.ShowLicenseInfo
                    .ProductCountryName = lic.ProductCountryName
                    .ProductTwoInOneKey = lic.ProductTwoInOneKey

                    .ServiceProviderName = lic.ServiceProviderName
                    .ServiceProviderContactPerson = lic.ServiceProviderContactPerson
                    .ServiceProviderTelephone = lic.ServiceProviderTelephone
                    .ServiceProviderFax = lic.ServiceProviderFax
                    .ServiceProviderEmail = lic.ServiceProviderEmail
                    .ServiceProviderWebSite = lic.ServiceProviderWebSite

                    ' The per-tier user counts copied here are also what the enterprise override
                    ' further down tests.
                    .DynaMod_STD_Accounting_UserCount = lic.DynaMod_STD_Accounting_UserCount
                    .DynaMod_STD_Inventory_UserCount = lic.DynaMod_STD_Inventory_UserCount
                    .DynaMod_STD_Full_UserCount = lic.DynaMod_STD_Full_UserCount

                    .DynaMod_PRO_Accounting_UserCount = lic.DynaMod_PRO_Accounting_UserCount
                    .DynaMod_PRO_Inventory_UserCount = lic.DynaMod_PRO_Inventory_UserCount
                    .DynaMod_PRO_Full_UserCount = lic.DynaMod_PRO_Full_UserCount

                    .DynaMod_ENT_Accounting_UserCount = lic.DynaMod_ENT_Accounting_UserCount
                    .DynaMod_ENT_Inventory_UserCount = lic.DynaMod_ENT_Inventory_UserCount
                    .DynaMod_ENT_Full_UserCount = lic.DynaMod_ENT_Full_UserCount

                    .DynaMod_SpecialModule_BusinessIntelligence = lic.DynaMod_SpecialModule_BusinessIntelligence
                    .DynaMod_SpecialModule_StockMatrix = lic.DynaMod_SpecialModule_StockMatrix
                    .DynaMod_SpecialModule_SubsidiaryCompany = lic.DynaMod_SpecialModule_SubsidiaryCompany
                    .DynaMod_SpecialModule_SerialNumber = lic.DynaMod_SpecialModule_SerialNumber
                    .DynaMod_SpecialModule_PurchaseGroupControl = lic.DynaMod_SpecialModule_PurchaseGroupControl
                    .DynaMod_SpecialModule_PurchaseRequestControl = lic.DynaMod_SpecialModule_PurchaseRequestControl
                    .DynaMod_SpecialModule_LocationControl = lic.DynaMod_SpecialModule_LocationControl
                    .DynaMod_SpecialModule_Marketplace_Shopify = lic.DynaMod_SpecialModule_MarketplaceShopify
                    .DynaMod_SpecialModule_Marketplace_Lazada = lic.DynaMod_SpecialModule_MarketplaceLazada
                    .DynaMod_SpecialModule_Marketplace_11Street = lic.DynaMod_SpecialModule_Marketplace11Street
                    .DynaMod_SpecialModule_BatchEmail = lic.DynaMod_SpecialModule_BatchEmail
                    .DynaMod_SpecialModule_PriceBook = lic.DynaMod_SpecialModule_PriceBook
                    .DynaMod_SpecialModule_ExtendedField = lic.DynaMod_SpecialModule_ExtendedField

                    ' An unset expiry from the reader is Date.MinValue, whose yyyyMMdd text is
                    ' 00010101. It is replaced by the fixed early date used as "no expiry set";
                    ' any other date is copied as is. Every expiry field below repeats this test.
                    If lic.DynaMod_Online_Store_ExpiryDate.ToString("yyyyMMdd").Equals("00010101") Then
                        .DynaMod_Online_Store_ExpiryDate = New Date(1899, 1, 1)
                    Else
                        .DynaMod_Online_Store_ExpiryDate = lic.DynaMod_Online_Store_ExpiryDate
                    End If
                    ' The store count is copied whether or not the matching expiry was unset.
                    .DynaMod_Online_Store_StoreCount = lic.DynaMod_Online_Store_StoreCount
                    If lic.DynaMod_MarketPlace_ExpiryDate.ToString("yyyyMMdd").Equals("00010101") Then
                        .DynaMod_MarketPlace_ExpiryDate = New Date(1899, 1, 1)
                    Else
                        .DynaMod_MarketPlace_ExpiryDate = lic.DynaMod_MarketPlace_ExpiryDate
                    End If
                    .DynaMod_MarketPlace_StoreCount = lic.DynaMod_MarketPlace_StoreCount
                    If lic.DynaMod_SiteGiant_ERP_ExpiryDate.ToString("yyyyMMdd").Equals("00010101") Then
                        .DynaMod_SiteGiant_ERP_ExpiryDate = New Date(1899, 1, 1)
                    Else
                        .DynaMod_SiteGiant_ERP_ExpiryDate = lic.DynaMod_SiteGiant_ERP_ExpiryDate
                    End If
                    .DynaMod_SiteGiant_ERP_StoreCount = lic.DynaMod_SiteGiant_ERP_StoreCount
                    If lic.DynaMod_O2O_ECOM_ExpiryDate.ToString("yyyyMMdd").Equals("00010101") Then
                        .DynaMod_O2O_ECOM_ExpiryDate = New Date(1899, 1, 1)
                    Else
                        .DynaMod_O2O_ECOM_ExpiryDate = lic.DynaMod_O2O_ECOM_ExpiryDate
                    End If
                    .DynaMod_O2O_ECOM_StoreCount = lic.DynaMod_O2O_ECOM_StoreCount
                    If lic.DynaMod_Price_Checker_ExpiryDate.ToString("yyyyMMdd").Equals("00010101") Then
                        .DynaMod_Price_Checker_ExpiryDate = New Date(1899, 1, 1)
                    Else
                        .DynaMod_Price_Checker_ExpiryDate = lic.DynaMod_Price_Checker_ExpiryDate
                    End If
                    .DynaMod_Price_Checker_StoreCount = lic.DynaMod_Price_Checker_StoreCount
                    If lic.DynaMod_Adidas_Integration_ExpiryDate.ToString("yyyyMMdd").Equals("00010101") Then
                        .DynaMod_Adidas_Integration_ExpiryDate = New Date(1899, 1, 1)
                    Else
                        .DynaMod_Adidas_Integration_ExpiryDate = lic.DynaMod_Adidas_Integration_ExpiryDate
                    End If
                    ' The reader reports each integration as a number, and any value above zero
                    ' turns the flag on. Zero or less leaves the flag at its earlier value,
                    ' because nothing assigns False here. Every integration below follows the same
                    ' pattern.
                    If lic.DynaMod_Adidas_Integration > 0 Then
                        .DynaMod_Adidas_Integration = True
                    End If
                    If lic.DynaMod_Karl_Lagerfeld_Integration_ExpiryDate.ToString("yyyyMMdd").Equals("00010101") Then
                        .DynaMod_Karl_Lagerfeld_Integration_ExpiryDate = New Date(1899, 1, 1)
                    Else
                        .DynaMod_Karl_Lagerfeld_Integration_ExpiryDate = lic.DynaMod_Karl_Lagerfeld_Integration_ExpiryDate
                    End If
                    If lic.DynaMod_Karl_Lagerfeld_Integration > 0 Then
                        .DynaMod_Karl_Lagerfeld_Integration = True
                    End If
                    If lic.DynaMod_i_Bank_Integration_ExpiryDate.ToString("yyyyMMdd").Equals("00010101") Then
                        .DynaMod_i_Bank_Integration_ExpiryDate = New Date(1899, 1, 1)
                    Else
                        .DynaMod_i_Bank_Integration_ExpiryDate = lic.DynaMod_i_Bank_Integration_ExpiryDate
                    End If
                    If lic.DynaMod_i_Bank_Integration > 0 Then
                        .DynaMod_i_Bank_Integration = True
                    End If
                    If lic.DynaMod_SQL_Accounting_Integration_ExpiryDate.ToString("yyyyMMdd").Equals("00010101") Then
                        .DynaMod_SQL_Accounting_Integration_ExpiryDate = New Date(1899, 1, 1)
                    Else
                        .DynaMod_SQL_Accounting_Integration_ExpiryDate = lic.DynaMod_SQL_Accounting_Integration_ExpiryDate
                    End If
                    If lic.DynaMod_SQL_Accounting_Integration > 0 Then
                        .DynaMod_SQL_Accounting_Integration = True
                    End If
                    If lic.DynaMod_WMS_BCS_Integration_ExpiryDate.ToString("yyyyMMdd").Equals("00010101") Then
                        .DynaMod_WMS_BCS_Integration_ExpiryDate = New Date(1899, 1, 1)
                    Else
                        .DynaMod_WMS_BCS_Integration_ExpiryDate = lic.DynaMod_WMS_BCS_Integration_ExpiryDate
                    End If
                    If lic.DynaMod_WMS_BCS_Integration > 0 Then
                        .DynaMod_WMS_BCS_Integration = True
                    End If
                    If lic.DynaMod_Web_API_ExpiryDate.ToString("yyyyMMdd").Equals("00010101") Then
                        .DynaMod_Web_API_ExpiryDate = New Date(1899, 1, 1)
                    Else
                        .DynaMod_Web_API_ExpiryDate = lic.DynaMod_Web_API_ExpiryDate
                    End If
                    If lic.DynaMod_Web_API > 0 Then
                        .DynaMod_Web_API = True
                    End If
                    If lic.DynaMod_BI_Plus_ExpiryDate.ToString("yyyyMMdd").Equals("00010101") Then
                        .DynaMod_BI_Plus_ExpiryDate = New Date(1899, 1, 1)
                    Else
                        .DynaMod_BI_Plus_ExpiryDate = lic.DynaMod_BI_Plus_ExpiryDate
                    End If
                    If lic.DynaMod_BI_Plus > 0 Then
                        .DynaMod_BI_Plus = True
                    End If
                    If lic.DynaMod_AutoCount_Integration_ExpiryDate.ToString("yyyyMMdd").Equals("00010101") Then
                        .DynaMod_AutoCount_Integration_ExpiryDate = New Date(1899, 1, 1)
                    Else
                        .DynaMod_AutoCount_Integration_ExpiryDate = lic.DynaMod_AutoCount_Integration_ExpiryDate
                    End If
                    If lic.DynaMod_AutoCount_Integration > 0 Then
                        .DynaMod_AutoCount_Integration = True
                    End If
                    If lic.DynaMod_BI_Plus_Standard_ExpiryDate.ToString("yyyyMMdd").Equals("00010101") Then
                        .DynaMod_BI_Plus_Standard_ExpiryDate = New Date(1899, 1, 1)
                    Else
                        .DynaMod_BI_Plus_Standard_ExpiryDate = lic.DynaMod_BI_Plus_Standard_ExpiryDate
                    End If
                    If lic.DynaMod_BI_Plus_Standard > 0 Then
                        .DynaMod_BI_Plus_Standard = True
                    End If

                    If lic.DynaMod_BI_Plus_Enterprise_ExpiryDate.ToString("yyyyMMdd").Equals("00010101") Then
                        .DynaMod_BI_Plus_Enterprise_ExpiryDate = New Date(1899, 1, 1)
                    Else
                        .DynaMod_BI_Plus_Enterprise_ExpiryDate = lic.DynaMod_BI_Plus_Enterprise_ExpiryDate
                    End If
                    If lic.DynaMod_BI_Plus_Enterprise > 0 Then
                        .DynaMod_BI_Plus_Enterprise = True
                    End If

                    ' The reader and target member names differ here. For example, the reader's
                    ' MarketplaceHub value is stored in
                    ' DynaMod_SpecialModule_Marketplace_OnlineStore, so match by the right-hand
                    ' side when changing these lines.
                    .DynaMod_SpecialModule_Marketplace_OnlineStore = lic.DynaMod_SpecialModule_MarketplaceHub
                    .DynaMod_SpecialModule_Marketplace_Shoppe2Go_Basic = lic.DynaMod_SpecialModule_Shoppe2GoBasic
                    .DynaMod_SpecialModule_Marketplace_Shoppe2Go_Plus = lic.DynaMod_SpecialModule_Shoppe2GoPlus
                    .DynaMod_SpecialModule_Marketplace_Shoppe2Go_Premium = lic.DynaMod_SpecialModule_Shoppe2GoPremium

                    .DynaMod_SpecialModule_Marketplace_SmartShoppe = lic.DynaMod_SpecialModule_MarketplaceSmartShoppe
                    .DynaMod_SpecialModule_AdvanceMultiCurrency = lic.DynaMod_SpecialModule_AdvanceMultiCurrency
                    .DynaMod_SpecialModule_OEM = lic.DynaMod_SpecialModule_OEM
                    .DynaMod_SpecialModule_SiteGiantERPSerialNumber = lic.DynaMod_SpecialModule_SiteGiantERPSerialNumber
                    .DynaMod_SpecialModule_Meter_Reading = lic.DynaMod_SpecialModule_Meter_Reading
                    .DynaMod_SpecialModule_Batch_Number = lic.DynaMod_SpecialModule_Batch_Number
                    .DynaMod_SpecialModule_Warranty = lic.DynaMod_SpecialModule_Warranty
                    .DynaMod_SpecialModule_Workshop = lic.DynaMod_SpecialModule_Workshop
                    .DynaMod_SpecialModule_Advance_Cost = lic.DynaMod_SpecialModule_AdvanceCost
                    ' This runs after every module flag has been copied, so it overrides the
                    ' reader. If the enterprise full or enterprise inventory user count is above
                    ' zero, these eleven modules are forced on. For example, an enterprise
                    ' inventory count of 3 turns stock matrix on even if the reader said False.
                    ' Enterprise accounting counts alone do not trigger it.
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

                    ' The cover fields are stored before the checks below read them back through
                    ' the With block.
                    .EldeNixWebSite = lic.EldeNixWebSite
                    .CoverIsSubscribe = lic.CoverIsSubscribe
                    .CoverSerialKey = lic.CoverSerialKey
                    .CoverProductSerialKey = lic.CoverProductSerialKey
                    .CoverActivationDate = lic.CoverActivationDate
                    .CoverExpiryDate = lic.CoverExpiryDate
                    .CoverDaysToExpire = lic.CoverDaysToExpire
                    .CoverYearVersion = lic.CoverYearVersion

                    ' And evaluates both sides. The block takes effect on the block-from day
                    ' itself (>=), unlike expiry, which waits until the day after. Both messages
                    ' are shown before the channel closes and CloseApplication runs.
                    If .ProductIsBlock And Now.Date >= .ProductBlockFromDate Then
                        MessageBox.Show(.ProductBlockMessage, "Product Blocked", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                        MessageBox.Show("Product had been blocked. System will be closed now.", "Product Blocked", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                        serverChannel.Close()
                        Me.CloseApplication()
                    End If

                    If .CoverIsSubscribe = True Then
                        If .CoverYearVersion < Convert.ToInt32(Convert.ToDouble(SmartUpdaterInfo.Instance.ProgramVersion)) Then
                            ' The channel is closed before the renewal dialog, so no client is
                            ' served while the cover is short. A new reader registers through the
                            ' agent and is then queried again to see the result.
                            serverChannel.Close()
                            MessageBox.Show(String.Format("Your Smart Cover only covered up to year {0}. Please renew your Smart Cover.", .CoverYearVersion), "Subscribe Smart Cover", MessageBoxButtons.OK, MessageBoxIcon.Information)
                            Dim lic2 As New SLR.SmartLicenseReader
                            lic2.FindLicenseByName("DynaMod")
                            lic2.AgentRegisterLicense()

                            lic2.FindLicenseByName("DynaMod")

                            ' Renewal counts only if the product is active, the cover is
                            ' subscribed and its year now reaches the program year. In that case
                            ' the program restarts so Load refills SmartLicenseInfo; otherwise it
                            ' closes.
                            If lic2.ProductIsActivate = True AndAlso lic2.CoverIsSubscribe = True AndAlso lic2.CoverYearVersion >= Convert.ToInt32(Convert.ToDouble(SmartUpdaterInfo.Instance.ProgramVersion)) Then
                                MessageBox.Show("Smart Cover renew successfully. Program will be restart now.")
                                Call RetartApplication()
                            Else
                                MessageBox.Show("Smart Cover not renew. Program will close now.", "Subscribe Smart Cover", MessageBoxButtons.OK, MessageBoxIcon.Information)
                                Call CloseApplication()
                            End If
                        End If
                    Else
                        ' Without any cover subscription, the same register-and-recheck flow runs
                        ' unconditionally, after telling the user which year must be covered.
                        serverChannel.Close()
                        MessageBox.Show(String.Format("Please subscribe Smart Cover for year {0} in order to continue use the program.", Convert.ToInt32(Convert.ToDouble(SmartUpdaterInfo.Instance.ProgramVersion))), "Subscribe Smart Cover", MessageBoxButtons.OK, MessageBoxIcon.Information)
                        Dim lic2 As New SLR.SmartLicenseReader
                        lic2.FindLicenseByName("DynaMod")
                        lic2.AgentRegisterLicense()

                        lic2.FindLicenseByName("DynaMod")

                        If lic2.ProductIsActivate = True AndAlso lic2.CoverIsSubscribe = True AndAlso lic2.CoverYearVersion >= Convert.ToInt32(Convert.ToDouble(SmartUpdaterInfo.Instance.ProgramVersion)) Then
                            MessageBox.Show("Smart Cover renew successfully. Program will be restart now.", "Subscribe Smart Cover", MessageBoxButtons.OK, MessageBoxIcon.Information)
                            Call RetartApplication()
                        Else
                            MessageBox.Show("Smart Cover not renew. Program will close now.", "Subscribe Smart Cover", MessageBoxButtons.OK, MessageBoxIcon.Information)
                            Call CloseApplication()
                        End If
                    End If
                End With
            Else
                ' Evaluation case: the UI shows Evaluation with zero users, and every tier count
                ' is zeroed. Most modules and integrations are switched on, while nine module
                ' flags and the two-in-one key are set False. Block and cover checks are not
                ' applied here.
                Me.txtLicense.EditValue = "Evaluation"
                Me.txtUserCount.EditValue = "0"

                With SmartLicenseInfo.Instance
                    .ProductIsActivate = lic.ProductIsActivate
                    .ProductRegisteredToCompanyName = lic.ProductRegisteredToCompanyName
                    .ProductRegisteredToCompanyROC = lic.ProductRegisteredToCompanyROC
                    .ProductSerialKey = lic.ProductSerialKey
                    .ProductActivationDate = lic.ProductActivationDate
                    .ProductLicenseType = "Evaluation"
                    .ProductLicenseUserCount = lic.ProductLicenseUserCount
                    .ProductIsBlock = lic.ProductIsBlock
                    .ProductBlockFromDate = lic.ProductBlockFromDate
                    .ProductBlockMessage = lic.ProductBlockMessage
                    ' The expiry is set far in the future and ProductIsExpired to False,
                    ' regardless of the expiry date in SmartServerEmbeddedDB.
                    .ProductExpiryDate = New Date(3000, 1, 1)
                    .ProductIsExpired = False
                    .ShowLicenseInfo = True
                    .ProductTwoInOneKey = False

                    .ServiceProviderName = lic.ServiceProviderName
                    .ServiceProviderContactPerson = lic.ServiceProviderContactPerson
                    .ServiceProviderTelephone = lic.ServiceProviderTelephone
                    .ServiceProviderFax = lic.ServiceProviderFax
                    .ServiceProviderEmail = lic.ServiceProviderEmail
                    .ServiceProviderWebSite = lic.ServiceProviderWebSite

                    ' The BI Plus flags, the store counts and their expiry dates are not assigned
                    ' in this branch, so they keep whatever values they held before.
                    .DynaMod_STD_Accounting_UserCount = 0
                    .DynaMod_STD_Inventory_UserCount = 0
                    .DynaMod_STD_Full_UserCount = 0

                    .DynaMod_PRO_Accounting_UserCount = 0
                    .DynaMod_PRO_Inventory_UserCount = 0
                    .DynaMod_PRO_Full_UserCount = 0

                    .DynaMod_ENT_Accounting_UserCount = 0
                    .DynaMod_ENT_Inventory_UserCount = 0
                    .DynaMod_ENT_Full_UserCount = 0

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

                    .EldeNixWebSite = lic.EldeNixWebSite
                    .CoverIsSubscribe = lic.CoverIsSubscribe
                    .CoverSerialKey = lic.CoverSerialKey
                    .CoverProductSerialKey = lic.CoverProductSerialKey
                    .CoverActivationDate = lic.CoverActivationDate
                    .CoverExpiryDate = lic.CoverExpiryDate
                    .CoverDaysToExpire = lic.CoverDaysToExpire
                    .CoverYearVersion = lic.CoverYearVersion
                End With
            End If
        Catch ex As Exception
            ' A single handler covers the channel setup and the whole license block. It shows the
            ' message, and Load carries on below, so the window still goes to the tray, the login
            ' runs and the timer starts even if the channel never opened.
            MessageBox.Show(ex.Message, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try

        ' The MDI manager is attached only after the status view may have been opened above.
        Call Me.InitTabbedMDI()

        ' The window goes to the tray whatever the license outcome. The tray icon and its menu are
        ' then the way back to it.
        Call Me.MinimizeToTray()

        ' Reset so that any later FormClosing is cancelled unless it comes through
        ' CloseApplication, which sets this flag True again.
        Me.FCanCloseApplication = False

        ' Lets pending window messages, such as hiding the form and showing the tray icon, run
        ' before the login attempt starts.
        Application.DoEvents()

        'do login by last record
        Call SmartBackgroundLogin.Instance.DoTryLogin()

        'check reset data sync expiry
        timerCleaner.Interval = 21600000
        ' Windows Forms timer intervals are in milliseconds, so 21600000 is 6 hours. The first
        ' Tick comes one interval after enabling, not at startup.
        timerCleaner.Enabled = True
    End Sub

    ''' <summary>
    ''' A close not started by CloseApplication (window close, Application.Restart) first runs
    ''' CloseApplication, which drains the channel and sets FCanCloseApplication True. FIsCallClose
    ''' is then cleared again, and because the gate is now True the close is not cancelled. A close
    ''' started by CloseApplication finds FIsCallClose set and goes straight to the gate check.
    ''' </summary>
    Private Sub svr00000_FormClosing(sender As Object, e As FormClosingEventArgs) Handles MyBase.FormClosing
        If Not Me.FIsCallClose Then
            Call Me.CloseApplication()
            Me.FIsCallClose = False
        End If

        ' Any close that reaches this point without CloseApplication having set the gate True is
        ' refused.
        If Not FCanCloseApplication Then
            e.Cancel = True
        End If
    End Sub

    ''' <summary>
    ''' Connection setup opens as a child of this window by form name through SmartLib.CallMDI.
    ''' Saved changes reach the channel only when Load runs again.
    ''' </summary>
    Private Sub biSetupConnection_ItemClick(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles biSetupConnection.ItemClick
        Call SmartLib.CallMDI(Me, "svr20010SetupConnection")
    End Sub

    ''' <summary>
    ''' Restarting goes through RetartApplication, which closes the channel before
    ''' Application.Restart.
    ''' </summary>
    Private Sub biRestartApplication_ItemClick(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles biRestartApplication.ItemClick
        Call Me.RetartApplication()
    End Sub

    ''' <summary>
    ''' Stopping closes the channel directly, without the wait form CloseApplication uses. The two
    ''' buttons are toggled so exactly one of them stays enabled.
    ''' </summary>
    Private Sub biConnectionStop_ItemClick(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles biConnectionStop.ItemClick
        serverChannel.Close()
        Me.biConnectionStart.Enabled = True
        Me.biConnectionStop.Enabled = False
    End Sub

    ''' <summary>
    ''' Open reuses the port, SSL and limits applied during Load. Settings saved since then are not
    ''' read here.
    ''' </summary>
    Private Sub biConnectionStart_ItemClick(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles biConnectionStart.ItemClick
        serverChannel.Open()
        Me.biConnectionStop.Enabled = True
        Me.biConnectionStart.Enabled = False
    End Sub

    ''' <summary>
    ''' EditValue.ToString needs a non-null value. Load assigns one before any user change, and that
    ''' assignment is what applies the skin at startup.
    ''' </summary>
    Private Sub ddlBonusSkin_EditValueChanged(sender As Object, e As EventArgs) Handles ddlBonusSkin.EditValueChanged
        DefaultLookAndFeel1.LookAndFeel.SkinName = Me.ddlBonusSkin.EditValue.ToString
    End Sub

    ''' <summary>
    ''' The ribbon close button only hides the window to the tray. The server keeps running until
    ''' CloseApplication.
    ''' </summary>
    Private Sub biClose_ItemClick(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles biClose.ItemClick
        Call Me.MinimizeToTray()

    End Sub

    Private Sub MinimizeToTrayToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles MinimizeToTrayToolStripMenuItem.Click
        Call Me.MinimizeToTray()
    End Sub

    ''' <summary>
    ''' Show alone would leave the window minimized, because MinimizeToTray set that state. Normal
    ''' restores it, and the taskbar button is switched back on.
    ''' </summary>
    Private Sub PropertiesToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles PropertiesToolStripMenuItem.Click
        Me.Show()
        Me.ShowInTaskbar = True
        Me.WindowState = FormWindowState.Normal
    End Sub

    ''' <summary>
    ''' The tray menu's close item is the path that actually ends the process.
    ''' </summary>
    Private Sub CloseApplicationToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles CloseApplicationToolStripMenuItem.Click
        Call Me.CloseApplication()
    End Sub

    ''' <summary>
    ''' The order matters. FIsCallClose is set first, so the FormClosing raised by Application.Exit
    ''' does not re-enter. The channel's Close is handed to PleaseWaitForm.Execute with the wait
    ''' message. FCanCloseApplication becomes True just before Exit, so FormClosing lets the close
    ''' through.
    ''' </summary>
    Private Sub CloseApplication()
        Me.FIsCallClose = True
        Using fm As New RemObjects.SDK.Forms.PleaseWaitForm
            fm.Execute(AddressOf Me.serverChannel.Close, "Please wait for client connections to close...")
        End Using

        Me.FCanCloseApplication = True

        Application.Exit()
    End Sub

    ''' <summary>
    ''' Only the Minimized state counts as hidden here, and MinimizeToTray always sets it, so a
    ''' tray-hidden window is restored. A visible window goes back to the tray by clicking the menu
    ''' item, so both paths share MinimizeToTray.
    ''' </summary>
    Private Sub nfiMain_DoubleClick(sender As Object, e As EventArgs) Handles nfiMain.DoubleClick
        If Me.WindowState = FormWindowState.Minimized Then
            Me.Show()
            Me.ShowInTaskbar = True
            Me.WindowState = FormWindowState.Normal
        Else
            Me.MinimizeToTrayToolStripMenuItem.PerformClick()
        End If
    End Sub

    ''' <summary>
    ''' The window is minimized, dropped from the taskbar and hidden, and the tray icon is made
    ''' visible so it can be restored with a double-click or the tray menu.
    ''' </summary>
    Private Sub MinimizeToTray()
        Me.WindowState = FormWindowState.Minimized
        Me.ShowInTaskbar = False
        Me.Hide()
        Me.Visible = False
        Me.nfiMain.Visible = True
    End Sub

    ''' <summary>
    ''' With an activated license, the updater opens only if the cover is subscribed, has days left
    ''' and passes AgentCheckIsCoverDateValid; any failure gets the same refusal message. And
    ''' evaluates both sides, so a subscribed cover with 0 days left is refused. Evaluation installs
    ''' open the updater directly.
    ''' </summary>
    Private Sub biCheckUpdates_ItemClick(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles biCheckUpdates.ItemClick
        With SmartLicenseInfo.Instance
            If .ProductIsActivate Then
                If .CoverIsSubscribe And .CoverDaysToExpire > 0 Then
                    If (New SLR.SmartLicenseReader).AgentCheckIsCoverDateValid(.CoverProductSerialKey) Then
                        SmartUpdaterInfo.OpenSmartUpdater()
                    Else
                        MessageBox.Show("Cannot open Smart Updater." & vbCrLf & vbCrLf & _
                                        "Please subscribe Smart Cover in order to enjoy benefits of Smart Cover.", "Open Smart Updater", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                    End If
                Else
                    MessageBox.Show("Cannot open Smart Updater." & vbCrLf & vbCrLf & _
                                    "Please subscribe Smart Cover in order to enjoy benefits of Smart Cover.", "Open Smart Updater", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                End If
            Else
                SmartUpdaterInfo.OpenSmartUpdater()
            End If
        End With
    End Sub

    ''' <summary>
    ''' AgentRegisterLicense runs the activation, but SmartLicenseInfo is filled only during Load.
    ''' The result therefore takes effect after the restart offered here; answering No keeps the old
    ''' license state until the next start.
    ''' </summary>
    Private Sub biLicense_ItemClick(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles biLicense.ItemClick
        Dim lic As New SLR.SmartLicenseReader
        lic.FindLicenseByName("DynaMod")
        lic.AgentRegisterLicense()
        If MessageBox.Show(String.Format("Activation will be effective after restart of the program.{0}{1}Do you want to restart the program now?", vbNewLine, vbNewLine), "License Activation", MessageBoxButtons.YesNo, MessageBoxIcon.Question) = DialogResult.Yes Then
            Call Me.RetartApplication()
        End If
    End Sub

    ''' <summary>
    ''' The entry is compared with a fixed literal. Any other entry, including cancelling the
    ''' prompt, only shows the error message.
    ''' </summary>
    Private Sub biDeactivateLicense_ItemClick(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles biDeactivateLicense.ItemClick
        Dim sPassword As String = InputBox("Please insert the password to De-Activate the license.", "License De-Activation")
        If sPassword = "<ADMIN_PASSWORD>" Then
            If MessageBox.Show("Are you sure you want to De-Activate the license?", "License De-Activation", MessageBoxButtons.YesNo, MessageBoxIcon.Question) = DialogResult.Yes Then
                Dim lic As New SLR.SmartLicenseReader
                lic.FindLicenseByName("DynaMod")
                ' After deactivation the license is queried again, but nothing is copied to
                ' SmartLicenseInfo here. The change shows only after a restart.
                lic.AgentDeactivateLicense()
                lic.FindLicenseByName("DynaMod")
                If MessageBox.Show(String.Format("De-Activation will be effective after restart of the program.{0}{1} Do you want to restart now?", vbNewLine, vbNewLine), "License De-Activation", MessageBoxButtons.YesNo, MessageBoxIcon.Question) = DialogResult.Yes Then
                    Call Me.RetartApplication()
                End If
            End If
        Else
            MessageBox.Show(String.Format("Incorrect password.{0}Please try again.", vbNewLine), "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End If
    End Sub

    ''' <summary>
    ''' The channel is closed before Application.Restart starts the new process, so the new instance
    ''' does not find the port still held. CloseApplication then exits this process through the
    ''' usual gate.
    ''' </summary>
    Private Sub RetartApplication()
        Me.serverChannel.Close()
        Application.Restart()
        Call Me.CloseApplication()
    End Sub

    ''' <summary>
    ''' Ctrl+L asks for the same fixed password before opening the license expiry dialog, whose date
    ''' Load reads into ProductExpiryDate on the next start.
    ''' </summary>
    Private Sub svr00000_KeyDown(sender As Object, e As KeyEventArgs) Handles MyBase.KeyDown
        If e.Control AndAlso e.KeyCode = System.Windows.Forms.Keys.L Then
            Dim sPassword As String = InputBox("Please insert the password to configure license expiry date.", "Configure License Expiry Date")
            If sPassword = "<ADMIN_PASSWORD>" Then
                Using fm As New svr20020SetupLicenseExpiryDate
                    fm.ShowDialog()
                End Using
            Else
                MessageBox.Show(String.Format("Incorrect password.{0}Please try again.", vbNewLine), "Error on Configure License Expiry Date", MessageBoxButtons.OK, MessageBoxIcon.Error)
            End If
        End If

        ' Shift+F1 only makes the deactivation button visible. The button itself still asks for
        ' the password.
        If e.Shift AndAlso e.KeyCode = System.Windows.Forms.Keys.F1 Then
            Me.biDeactivateLicense.Visibility = DevExpress.XtraBars.BarItemVisibility.Always
        End If
    End Sub

    ''' <summary>
    ''' License information opens as a child window by form name through SmartLib.CallMDI.
    ''' </summary>
    Private Sub biCheckLicenseInformation_ItemClick(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles biCheckLicenseInformation.ItemClick
        Call SmartLib.CallMDI(Me, "svr00010LicenseInformation")
    End Sub

    Private Sub biApplicationLog_ItemClick(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles biApplicationLog.ItemClick
        Call OpenSessionManagement()
    End Sub

    ''' <summary>
    ''' The form is created once and reused. Its MdiParent and the event sink manager are assigned
    ''' again on every call before Show, so it always gets this form's sink manager.
    ''' </summary>
    Private Sub OpenSessionManagement()
        If Me.FSessionManagementForm Is Nothing Then
            Me.FSessionManagementForm = New svr50020SessionManagement
        End If

        With Me.FSessionManagementForm
            .MdiParent = Me
            .myEventSinkManager = Me.eventSinkManager
            .Show()
        End With
    End Sub

    Private Sub btnDatabaseBackup_ItemClick(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles btnDatabaseBackup.ItemClick
        Call DoDatabaseBackup()
    End Sub

    ''' <summary>
    ''' Backup runs in a modal dialog that is disposed when it closes. No restart or reload follows.
    ''' </summary>
    Private Sub DoDatabaseBackup()
        Using fm As New svr50030DatabaseBackup
            fm.ShowDialog()
        End Using
    End Sub

    ''' <summary>
    ''' Restore is modal too, and this method neither restarts nor reloads connections afterwards.
    ''' </summary>
    Private Sub DoDatabaseRestore()
        Using fm As New svr50040DatabaseRestore
            fm.ShowDialog()
        End Using
    End Sub

    Private Sub DoDatabaseNew()
        Using fm As New svr50050DatabaseNew
            fm.ShowDialog()
            ' IsNewDatabaseAdded is read after ShowDialog returns but inside the Using, while the
            ' dialog object is still available. Connection definitions load only at startup, hence
            ' the restart offer.
            If fm.IsNewDatabaseAdded = True Then
                If MessageBox.Show(String.Format("New database connection will be effective after restart of the program.{0}{1}Do you want to restart the program now?", vbNewLine, vbNewLine), "New Database Added", MessageBoxButtons.YesNo, MessageBoxIcon.Question) = DialogResult.Yes Then
                    Call Me.RetartApplication()
                End If
            End If
        End Using
    End Sub

    ''' <summary>
    ''' The socket dialog is modal, and no restart prompt follows it here.
    ''' </summary>
    Private Sub DoSocketNew()
        Using fm As New svr50060SocketNew
            fm.ShowDialog()
        End Using
    End Sub

    Private Sub btnDatabaseRestore_ItemClick(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles btnDatabaseRestore.ItemClick
        Call DoDatabaseRestore()
    End Sub

    Private Sub btnDatabaseNew_ItemClick(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles btnDatabaseNew.ItemClick
        Call DoDatabaseNew()
    End Sub

    Private Sub btnSocketNew_ItemClick(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles btnSocketNew.ItemClick
        Call DoSocketNew()
    End Sub

    Private Sub btnSocketAddDesktopShortcut_ItemClick(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles btnSocketAddDesktopShortcut.ItemClick
        Call Me.DoAddDesktopShortcut()
    End Sub

    Private Sub DoAddDesktopShortcut()
        ' The shortcut name is the fixed caption, a space and the configured port, so port 8001
        ' ends the name with " 8001".
        SmartDesktopShortcut.CheckShortcut(String.Format("DynaMod Server Socket {0}", SmartServerEmbeddedDB.Instance.ServerPort))
    End Sub

    ''' <summary>
    ''' The Yes/No prompt defaults to No (Button2). On Yes the channel closes, CloseApplication
    ''' drains and calls Application.Exit, which returns, and DoSwitch_x86_x64 then runs. A failure
    ''' in any of these shows its message.
    ''' </summary>
    Private Sub biSwitch_ItemClick(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles biSwitch.ItemClick
        Dim sMessage As String = String.Empty

        sMessage = "Are you sure you want to switch from 32bit to 64bit version?"

        If MessageBox.Show(sMessage, "Confirmation", MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) = DialogResult.Yes Then
            Try
                serverChannel.Close()

                Call Me.CloseApplication()
                SmartUpdaterInfo.DoSwitch_x86_x64()
            Catch ex As Exception
                MessageBox.Show(ex.Message, "Smart Switcher", MessageBoxButtons.OK, MessageBoxIcon.Information)
            End Try
        End If
    End Sub

    ''' <summary>
    ''' Deletes each file in DataSync under the startup folder whose last write is more than 7 days
    ''' ago: 7.5 days is deleted, exactly 7.0 is kept. One Try wraps the loop, so a missing folder
    ''' or a locked file silently ends this tick's pass.
    ''' </summary>
    Private Sub timerCleaner_Tick(sender As Object, e As EventArgs) Handles timerCleaner.Tick
        Try
            'clear log
            Dim oDirInfo As New System.IO.DirectoryInfo(Application.StartupPath & "\DataSync")
            For Each iFileInfo As System.IO.FileInfo In oDirInfo.GetFiles
                'overdue 7 days?
                If (Now - iFileInfo.LastWriteTime).TotalDays > 7 Then
                    iFileInfo.Delete()
                End If
            Next
        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Refuses when the label shows Evaluation, as set by Load. Otherwise it fetches the license
    ''' with the date-skipping lookups, using the same sorted connection list Load builds.
    ''' </summary>
    Private Sub biDownloadLicense_ItemClick(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles biDownloadLicense.ItemClick
        If Me.txtLicense.EditValue = "Evaluation" Then
            MessageBox.Show("The license is not activated.", "Donwload License File", MessageBoxButtons.OK, MessageBoxIcon.Information)
        Else
            Dim lic As New SLR.SmartLicenseReader

            'SLR
            Dim oTheList As New System.Text.StringBuilder()
            Try
                Dim aConName As String() = connectionManager.ConnectionDefinitions.GetNames
                Array.Sort(aConName)
                For Each s As String In aConName
                    oTheList.AppendLine(s)
                Next
            Catch ex As Exception
            End Try

            If SmartServerEmbeddedDB.Instance.IsBindSerialKey = True Then
                lic.FindLicenseByNameSkipDateBindSerialKey("DynaMod", oTheList.ToString, SmartServerEmbeddedDB.Instance.BindSerialKey)
            Else
                lic.FindLicenseByNameSkipDate("DynaMod", oTheList.ToString)
            End If

            ' SmartLicenseInfo is not updated here, so the downloaded license is used only after a
            ' restart.
            MessageBox.Show("License download completed. You need to restart application in order to refresh the license.", "Reminder", MessageBoxButtons.OK, MessageBoxIcon.Information)
        End If
    End Sub

End Class
