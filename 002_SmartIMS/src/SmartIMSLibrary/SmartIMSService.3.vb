Imports Microsoft.VisualBasic
Imports System
Imports System.IO
Imports System.Data
Imports System.Data.SqlClient
Imports System.Xml
Imports System.ComponentModel
Imports System.Runtime.InteropServices
Imports RemObjects.SDK
Imports RemObjects.SDK.Types
Imports RemObjects.SDK.Server
Imports RemObjects.DataAbstract
Imports RemObjects.DataAbstract.Clauses
Imports RemObjects.DataAbstract.Schema
Imports RemObjects.DataAbstract.Utils
Imports RemObjects.DataAbstract.Server
Imports System.Net.Mail
Imports System.Text

Imports Microsoft.SqlServer.Management.Smo
Imports Microsoft.SqlServer.Management.Common
Imports ComponentSoft = ComponentSoft.Compression

Imports System.Data.Common

Namespace SmartIMSLibrary
    ''' <summary>
    ''' Serves a remote DataAbstract service that clients call for license and module flags, direct
    ''' SQL, exported data files, approval notifications, database backups and e-invoice records.
    ''' The license members read the shared SmartLicenseInfo singleton each time they are called.
    ''' The SQL members take one of two routes. Some run on the session's DataAbstract connection,
    ''' which the BeforeAcquireConnection handler picks from a name stored in the session. Others
    ''' open their own SqlConnection, from a string the caller supplies or from the DataAbstract
    ''' string rewritten into SqlClient keywords. Tables go back as XML with inline schema inside a
    ''' Binary, or through the service's binary data streamer. Every file path built from a client's
    ''' file name is checked by ResolveDataSyncPath against one DataSync folder beside the
    ''' executable, and a running backup writes its percent into a shared field that another call
    ''' polls.
    ''' </summary>
    <RemObjects.SDK.Server.ClassFactories.StandardClassFactory()> _
    <RemObjects.SDK.Server.Service(Name:="SmartIMSService", InvokerClass:=GetType(SmartIMSService_Invoker), ActivatorClass:=GetType(SmartIMSService_Activator))> _
    Public Class SmartIMSService
        Inherits RemObjects.DataAbstract.Server.DataAbstractService
        Implements ISmartIMSService

        ' Service class implementation
#Region " Designer Generated "

        ' Component is required for design support, 
        ' and should be initialized in the constructor
        ' after the call to InitializeComponent
        Private components As IContainer

        ''' <summary>
        ''' Shared by every service instance, so any session's DatabaseBackupProgress call sees the
        ''' percent of whichever backup last reported. BackupDatabase resets it to 0 when it starts,
        ''' and it keeps its last value, such as 100, after the backup ends.
        ''' </summary>
        Private Shared FDatabaseBackupProgress As Integer

#End Region

        ''' <summary>
        ''' Created in InitializeComponent inside the components container and set as
        ''' ServiceDataStreamer. CustomSQLGetData writes its rows through it, and Dispose frees it
        ''' together with the container.
        ''' </summary>
        Private WithEvents binDataStreamer As Bin2DataStreamer

        ' Holds the location File location - DataSync
        Private Shared FDataSyncFolder As String = My.Application.Info.DirectoryPath + "\DataSync\"

        ' Resolves a file name to its full path inside the DataSync folder
        Private Shared Function ResolveDataSyncPath(ByVal FileName As String) As String
            ' The base folder is made absolute and normalised first, so both sides of the prefix
            ' test below are compared in the same canonical form.
            Dim basePath As String = IO.Path.GetFullPath(FDataSyncFolder)
            ' A trailing separator is forced so the prefix test cannot match a sibling folder.
            ' Without it, a base ending in \DataSync would accept a path under \DataSyncOld\,
            ' because that string starts with the same characters.
            If Not basePath.EndsWith(IO.Path.DirectorySeparatorChar.ToString()) Then
                basePath &= IO.Path.DirectorySeparatorChar
            End If
            ' GetFullPath collapses . and .. segments, so a name such as ..\..\x.bak resolves
            ' above the folder. Path.Combine returns a rooted FileName unchanged, so a name like
            ' C:\x.txt also arrives here as its own full path.
            Dim fullPath As String = IO.Path.GetFullPath(IO.Path.Combine(basePath, FileName))
            ' The ordinal, case-insensitive comparison follows Windows path rules. Any resolved
            ' path outside the folder throws instead of being returned, so no caller opens, writes
            ' or deletes it. Example: with the base C:\App\DataSync\, the name ..\web.config
            ' resolves to C:\App\web.config and is rejected.
            If Not fullPath.StartsWith(basePath, StringComparison.OrdinalIgnoreCase) Then
                Throw New UnauthorizedAccessException("File name is outside the data sync folder.")
            End If
            Return fullPath
        End Function

        ''' <summary>
        ''' Passes Nothing for both managers to the two-argument constructor, so all set-up happens
        ''' in one place.
        ''' </summary>
        Public Sub New()
            Me.New(Nothing, Nothing)
        End Sub

        ''' <summary>
        ''' Hands the session and event-sink managers to the DataAbstract base. The approval and
        ''' user-list members later reach them through SessionManager and GetEventSink.
        ''' InitializeComponent must run after the base constructor because it sets base properties
        ''' such as RequireSession and ServiceDataStreamer.
        ''' </summary>
        Sub New(ByVal sessionManager As RemObjects.SDK.Server.ISessionManager, ByVal eventManager As RemObjects.SDK.Server.IEventSinkManager)
            MyBase.New(sessionManager, eventManager)

            InitializeComponent()

        End Sub

        ' Required method for Designer support - do not modify
        ' the contents of this method in the code editor.
        Private Sub InitializeComponent()
            '
            ' SmartIMSService
            '
            Me.components = New System.ComponentModel.Container
            Me.binDataStreamer = New RemObjects.DataAbstract.Bin2DataStreamer(Me.components)

            '
            'binDataStreamer
            '
            Me.binDataStreamer.SendReducedDelta = False

            Me.AcquireConnection = True
            Me.AllowExecuteCommands = True
            Me.AllowExecuteSQL = True
            Me.ConnectionTimeout = 600
            Me.RequireSession = True
            Me.RollbackUpdatesOnError = True
            Me.ServiceDataStreamer = Me.binDataStreamer
            Me.ServiceSchemaName = "SmartIMSService"
        End Sub

        '//----------------------------------------------------------------------------
        '// SmartIMSService.Dispose method
        '//
        '// Overrides the default Dispose method to free any resources/components
        '// this Service is using.
        '//----------------------------------------------------------------------------
        Protected Overrides Sub Dispose(ByVal disposing As Boolean)
            ' Managed components are released only on an explicit Dispose. The container owns
            ' binDataStreamer, so disposing the container also disposes the streamer. A finalizer
            ' call, where disposing is False, skips this step and goes straight to the base.
            If disposing Then
                If Not (components Is Nothing) Then
                    components.Dispose()
                End If
            End If
            ' Called outside the If, so the base service always gets to release its own connection
            ' and resources after this class has released its components.
            MyBase.Dispose(disposing)
        End Sub

        '//----------------------------------------------------------------------------
        '// SmartIMSService_BeforeAcquireConnection method
        '//
        '// Use this method to specify the name of the connection that this Service
        '// should acquire when it's started.
        '// 
        '// This event handler will be called before the server acquires a connection.
        '// Set the ConnectionName property of the Args object to the name of the 
        '// connection you want used.
        '//----------------------------------------------------------------------------
        Private Sub SmartIMSService_BeforeAcquireConnection(ByVal aSender As RemObjects.DataAbstract.Server.DataAbstractService, ByVal aEA As RemObjects.DataAbstract.Server.BeforeAcquireConnectionEventArgs) Handles MyBase.BeforeAcquireConnection
            ' Chooses the connection per session: the value stored under the session's
            ' DAConnectionName key names the configured connection this call acquires, so one
            ' service can serve several databases. That key must already hold a connection name
            ' whenever a connection is acquired.
            aEA.ConnectionName = CStr(Me.Session("DAConnectionName"))
        End Sub

#Region "User's code"

        ''' <summary>
        ''' CInt turns True into -1 and False into 0 in VB. An active product therefore returns -1,
        ''' not 1, so clients must test for a non-zero value.
        ''' </summary>
        Public Function CheckLicense() As System.Int32 Implements ISmartIMSService.CheckLicense

            ''==========================================================================
            '' Activate License => Product is activate
            ''==========================================================================
            CheckLicense = CInt(SmartLicenseInfo.Instance.ProductIsActivate = True)

        End Function

        ''' <summary>
        ''' Each Check member that follows reads one property of the SmartLicenseInfo singleton at
        ''' call time. Every call reflects the singleton's current state, and nothing is cached per
        ''' session or per service instance.
        ''' </summary>
        Public Function CheckLicenseUserCount() As Integer Implements ISmartIMSService.CheckLicenseUserCount

            CheckLicenseUserCount = SmartLicenseInfo.Instance.ProductLicenseUserCount

        End Function

        ''' <summary>
        ''' Returns the same property as CheckProductExpiryDate. Both members are on the interface
        ''' and must stay in step if the source property changes.
        ''' </summary>
        Public Function CheckLicenseExpiryDate() As Date Implements ISmartIMSService.CheckLicenseExpiryDate
            CheckLicenseExpiryDate = SmartLicenseInfo.Instance.ProductExpiryDate
        End Function

        ''' <summary>
        ''' Bundles most license, edition-count, cover and service-provider values into one
        ''' TDynamodLicenseInfo, so a client needs a single round trip instead of dozens of Check
        ''' calls. Each field is read from the singleton once, while the object is built. The
        ''' marketplace, integration, promotion and later special-module flags, and ShowLicenseInfo,
        ''' are not in this object and are only available through their own Check members.
        ''' </summary>
        Public Function GetDynamodLicenseInfo() As TDynamodLicenseInfo Implements ISmartIMSService.GetDynamodLicenseInfo
            Return New TDynamodLicenseInfo With {
                .ProductIsActive = SmartLicenseInfo.Instance.ProductIsActivate,
                .ProductRegisteredToCompanyName = SmartLicenseInfo.Instance.ProductRegisteredToCompanyName,
                .ProductRegisteredToCompanyROC = SmartLicenseInfo.Instance.ProductRegisteredToCompanyROC,
                .ProductSerialKey = SmartLicenseInfo.Instance.ProductSerialKey,
                .ProductActivationDate = SmartLicenseInfo.Instance.ProductActivationDate,
                .ProductExpiryDate = SmartLicenseInfo.Instance.ProductExpiryDate,
                .ProductIsExpired = SmartLicenseInfo.Instance.ProductIsExpired,
                .ProductLicenseType = SmartLicenseInfo.Instance.ProductLicenseType,
                .ProductCountryName = SmartLicenseInfo.Instance.ProductCountryName,
                .ProductLicenseUserCount = SmartLicenseInfo.Instance.ProductLicenseUserCount,
                .LicenseSTDAccountingUserCount = SmartLicenseInfo.Instance.DynaMod_STD_Accounting_UserCount,
                .LicenseSTDInventoryUserCount = SmartLicenseInfo.Instance.DynaMod_STD_Inventory_UserCount,
                .LicenseSTDFullUserCount = SmartLicenseInfo.Instance.DynaMod_STD_Full_UserCount,
                .LicensePROAccountingUserCount = SmartLicenseInfo.Instance.DynaMod_PRO_Accounting_UserCount,
                .LicensePROInventoryUserCount = SmartLicenseInfo.Instance.DynaMod_PRO_Inventory_UserCount,
                .LicensePROFullUserCount = SmartLicenseInfo.Instance.DynaMod_PRO_Full_UserCount,
                .LicenseENTAccountingUserCount = SmartLicenseInfo.Instance.DynaMod_ENT_Accounting_UserCount,
                .LicenseENTInventoryUserCount = SmartLicenseInfo.Instance.DynaMod_ENT_Inventory_UserCount,
                .LicenseENTFullUserCount = SmartLicenseInfo.Instance.DynaMod_ENT_Full_UserCount,
                .ProductIsBlock = SmartLicenseInfo.Instance.ProductIsBlock,
                .ProductBlockFromDate = SmartLicenseInfo.Instance.ProductBlockFromDate,
                .ProductBlockMessage = SmartLicenseInfo.Instance.ProductBlockMessage,
                .ProductAllow_Business_Intelligence = SmartLicenseInfo.Instance.DynaMod_SpecialModule_BusinessIntelligence,
                .ProductAllow_Stock_Matrix = SmartLicenseInfo.Instance.DynaMod_SpecialModule_StockMatrix,
                .ProductAllow_Serial_Number = SmartLicenseInfo.Instance.DynaMod_SpecialModule_SerialNumber,
                .ProductAllow_Subsisiary_Company = SmartLicenseInfo.Instance.DynaMod_SpecialModule_SubsidiaryCompany,
                .CoverIsSubscribe = SmartLicenseInfo.Instance.CoverIsSubscribe,
                .CoverSerialKey = SmartLicenseInfo.Instance.CoverProductSerialKey,
                .CoverActivateDate = SmartLicenseInfo.Instance.CoverActivationDate,
                .CoverExpiryDate = SmartLicenseInfo.Instance.CoverExpiryDate,
                .CoverDaysToExpire = SmartLicenseInfo.Instance.CoverDaysToExpire,
                .CoverYearVersion = SmartLicenseInfo.Instance.CoverYearVersion,
                .CoverDateIsValid = SmartLicenseInfo.Instance.CoverDateIsValid,
                .ServiceProviderName = SmartLicenseInfo.Instance.ServiceProviderName,
                .ServiceProviderContactPerson = SmartLicenseInfo.Instance.ServiceProviderContactPerson,
                .ServiceProviderTelephone = SmartLicenseInfo.Instance.ServiceProviderTelephone,
                .ServiceProviderFax = SmartLicenseInfo.Instance.ServiceProviderFax,
                .ServiceProviderEmail = SmartLicenseInfo.Instance.ServiceProviderEmail,
                .ServiceProviderWebsite = SmartLicenseInfo.Instance.ServiceProviderWebSite,
                .ServiceProviderEldeNixWebsite = SmartLicenseInfo.Instance.EldeNixWebSite,
                .ProductTwoInOneKey = SmartLicenseInfo.Instance.ProductTwoInOneKey
                }
        End Function

        ''' <summary>
        ''' Returns the same flag as CheckLicense, but as a Boolean, so an active product comes back
        ''' as True instead of -1.
        ''' </summary>
        Public Function CheckProductIsActivate() As Boolean Implements ISmartIMSService.CheckProductIsActivate
            CheckProductIsActivate = SmartLicenseInfo.Instance.ProductIsActivate
        End Function

        Public Function CheckProductRegisteredToCompanyName() As String Implements ISmartIMSService.CheckProductRegisteredToCompanyName
            CheckProductRegisteredToCompanyName = SmartLicenseInfo.Instance.ProductRegisteredToCompanyName
        End Function

        Public Function CheckProductRegisteredToCompanyROC() As String Implements ISmartIMSService.CheckProductRegisteredToCompanyROC
            CheckProductRegisteredToCompanyROC = SmartLicenseInfo.Instance.ProductRegisteredToCompanyROC
        End Function

        Public Function CheckProductSerialKey() As String Implements ISmartIMSService.CheckProductSerialKey
            CheckProductSerialKey = SmartLicenseInfo.Instance.ProductSerialKey
        End Function

        Public Function CheckProductActivationDate() As Date Implements ISmartIMSService.CheckProductActivationDate
            CheckProductActivationDate = SmartLicenseInfo.Instance.ProductActivationDate
        End Function

        Public Function CheckProductExpiryDate() As Date Implements ISmartIMSService.CheckProductExpiryDate
            CheckProductExpiryDate = SmartLicenseInfo.Instance.ProductExpiryDate
        End Function

        Public Function CheckProductIsExpired() As Boolean Implements ISmartIMSService.CheckProductIsExpired
            CheckProductIsExpired = SmartLicenseInfo.Instance.ProductIsExpired
        End Function

        ''' <summary>
        ''' ShowLicenseInfo is exposed only through this member; TDynamodLicenseInfo does not carry
        ''' it.
        ''' </summary>
        Public Function CheckShowLicenseInfo() As Boolean Implements ISmartIMSService.CheckShowLicenseInfo
            CheckShowLicenseInfo = SmartLicenseInfo.Instance.ShowLicenseInfo
        End Function

        Public Function CheckProductLicenseType() As String Implements ISmartIMSService.CheckProductLicenseType
            CheckProductLicenseType = SmartLicenseInfo.Instance.ProductLicenseType
        End Function

        Public Function CheckProductCountryName() As String Implements ISmartIMSService.CheckProductCountryName
            CheckProductCountryName = SmartLicenseInfo.Instance.ProductCountryName
        End Function

        Public Function CheckProductLicenseUserCount() As Integer Implements ISmartIMSService.CheckProductLicenseUserCount
            CheckProductLicenseUserCount = SmartLicenseInfo.Instance.ProductLicenseUserCount
        End Function

        ''' <summary>
        ''' Each of the nine per-edition user counts below maps one-to-one to the singleton property
        ''' whose name has the same edition and module parts.
        ''' </summary>
        Public Function CheckLicenseSTDAccountingUserCount() As Integer Implements ISmartIMSService.CheckLicenseSTDAccountingUserCount
            CheckLicenseSTDAccountingUserCount = SmartLicenseInfo.Instance.DynaMod_STD_Accounting_UserCount
        End Function

        Public Function CheckLicenseSTDInventoryUserCount() As Integer Implements ISmartIMSService.CheckLicenseSTDInventoryUserCount
            CheckLicenseSTDInventoryUserCount = SmartLicenseInfo.Instance.DynaMod_STD_Inventory_UserCount
        End Function

        Public Function CheckLicenseSTDFullUserCount() As Integer Implements ISmartIMSService.CheckLicenseSTDFullUserCount
            CheckLicenseSTDFullUserCount = SmartLicenseInfo.Instance.DynaMod_STD_Full_UserCount
        End Function

        Public Function CheckLicensePROAccountingUserCount() As Integer Implements ISmartIMSService.CheckLicensePROAccountingUserCount
            CheckLicensePROAccountingUserCount = SmartLicenseInfo.Instance.DynaMod_PRO_Accounting_UserCount
        End Function

        Public Function CheckLicensePROInventoryUserCount() As Integer Implements ISmartIMSService.CheckLicensePROInventoryUserCount
            CheckLicensePROInventoryUserCount = SmartLicenseInfo.Instance.DynaMod_PRO_Inventory_UserCount
        End Function

        Public Function CheckLicensePROFullUserCount() As Integer Implements ISmartIMSService.CheckLicensePROFullUserCount
            CheckLicensePROFullUserCount = SmartLicenseInfo.Instance.DynaMod_PRO_Full_UserCount
        End Function

        Public Function CheckLicenseENTAccountingUserCount() As Integer Implements ISmartIMSService.CheckLicenseENTAccountingUserCount
            CheckLicenseENTAccountingUserCount = SmartLicenseInfo.Instance.DynaMod_ENT_Accounting_UserCount
        End Function

        Public Function CheckLicenseENTInventoryUserCount() As Integer Implements ISmartIMSService.CheckLicenseENTInventoryUserCount
            CheckLicenseENTInventoryUserCount = SmartLicenseInfo.Instance.DynaMod_ENT_Inventory_UserCount
        End Function

        Public Function CheckLicenseENTFullUserCount() As Integer Implements ISmartIMSService.CheckLicenseENTFullUserCount
            CheckLicenseENTFullUserCount = SmartLicenseInfo.Instance.DynaMod_ENT_Full_UserCount
        End Function

        Public Function CheckProductIsBlock() As Boolean Implements ISmartIMSService.CheckProductIsBlock
            CheckProductIsBlock = SmartLicenseInfo.Instance.ProductIsBlock
        End Function

        ''' <summary>
        ''' Returns only the stored date. This member does not compare it with the server date; it
        ''' is read together with CheckProductIsBlock and CheckProductBlockMessage.
        ''' </summary>
        Public Function CheckProductBlockFromDate() As Date Implements ISmartIMSService.CheckProductBlockFromDate
            CheckProductBlockFromDate = SmartLicenseInfo.Instance.ProductBlockFromDate
        End Function

        Public Function CheckProductBlockMessage() As String Implements ISmartIMSService.CheckProductBlockMessage
            CheckProductBlockMessage = SmartLicenseInfo.Instance.ProductBlockMessage
        End Function

        Public Function CheckProductAllow_Business_Intelligence() As Boolean Implements ISmartIMSService.CheckProductAllow_Business_Intelligence
            CheckProductAllow_Business_Intelligence = SmartLicenseInfo.Instance.DynaMod_SpecialModule_BusinessIntelligence
        End Function

        Public Function CheckProductAllow_Stock_Matrix() As Boolean Implements ISmartIMSService.CheckProductAllow_Stock_Matrix
            CheckProductAllow_Stock_Matrix = SmartLicenseInfo.Instance.DynaMod_SpecialModule_StockMatrix
        End Function

        Public Function CheckProductAllow_Serial_Number() As Boolean Implements ISmartIMSService.CheckProductAllow_Serial_Number
            CheckProductAllow_Serial_Number = SmartLicenseInfo.Instance.DynaMod_SpecialModule_SerialNumber
        End Function

        Public Function CheckProductAllow_Subsidiary_Company() As Boolean Implements ISmartIMSService.CheckProductAllow_Subsidiary_Company
            CheckProductAllow_Subsidiary_Company = SmartLicenseInfo.Instance.DynaMod_SpecialModule_SubsidiaryCompany
        End Function

        ''' <summary>
        ''' Unlike its neighbours, which read SpecialModule properties, this flag comes from a
        ''' property in a different group. Renaming either property family must keep this mapping.
        ''' </summary>
        Public Function CheckProductAllow_Promotion() As Boolean Implements ISmartIMSService.CheckProductAllow_Promotion
            CheckProductAllow_Promotion = SmartLicenseInfo.Instance.ICenter_Allow_Promotion
        End Function

        Public Function CheckProductAllow_PurchaseGroupControl() As Boolean Implements ISmartIMSService.CheckProductAllow_PurchaseGroupControl
            CheckProductAllow_PurchaseGroupControl = SmartLicenseInfo.Instance.DynaMod_SpecialModule_PurchaseGroupControl
        End Function

        Public Function CheckProductAllow_PurchaseRequestControl() As Boolean Implements ISmartIMSService.CheckProductAllow_PurchaseRequestControl
            CheckProductAllow_PurchaseRequestControl = SmartLicenseInfo.Instance.DynaMod_SpecialModule_PurchaseRequestControl
        End Function

        Public Function CheckProductAllow_LocationControl() As Boolean Implements ISmartIMSService.CheckProductAllow_LocationControl
            CheckProductAllow_LocationControl = SmartLicenseInfo.Instance.DynaMod_SpecialModule_LocationControl
        End Function

        Public Function CheckProductAllow_MarketplaceShopify() As Boolean Implements ISmartIMSService.CheckProductAllow_MarketplaceShopify
            CheckProductAllow_MarketplaceShopify = SmartLicenseInfo.Instance.DynaMod_SpecialModule_Marketplace_Shopify
        End Function

        Public Function CheckProductAllow_MarketplaceSmartShoppe() As Boolean Implements ISmartIMSService.CheckProductAllow_MarketplaceSmartShoppe
            CheckProductAllow_MarketplaceSmartShoppe = SmartLicenseInfo.Instance.DynaMod_SpecialModule_Marketplace_SmartShoppe
        End Function

        Public Function CheckProductAllow_AdvanceMultiCurrency() As Boolean Implements ISmartIMSService.CheckProductAllow_AdvanceMultiCurrency
            CheckProductAllow_AdvanceMultiCurrency = SmartLicenseInfo.Instance.DynaMod_SpecialModule_AdvanceMultiCurrency
        End Function

        Public Function CheckProductAllow_MarketplaceLazada() As Boolean Implements ISmartIMSService.CheckProductAllow_MarketplaceLazada
            CheckProductAllow_MarketplaceLazada = SmartLicenseInfo.Instance.DynaMod_SpecialModule_Marketplace_Lazada
        End Function

        Public Function CheckProductAllow_MarketplaceShopee() As Boolean Implements ISmartIMSService.CheckProductAllow_MarketplaceShopee
            CheckProductAllow_MarketplaceShopee = SmartLicenseInfo.Instance.DynaMod_SpecialModule_Marketplace_Shopee
        End Function

        Public Function CheckProductAllow_Marketplace11Street() As Boolean Implements ISmartIMSService.CheckProductAllow_Marketplace11Street
            CheckProductAllow_Marketplace11Street = SmartLicenseInfo.Instance.DynaMod_SpecialModule_Marketplace_11Street
        End Function

        Public Function CheckProductAllow_MarketplaceSiteGiant() As Boolean Implements ISmartIMSService.CheckProductAllow_MarketplaceSiteGiant
            CheckProductAllow_MarketplaceSiteGiant = SmartLicenseInfo.Instance.DynaMod_SpecialModule_Marketplace_SiteGiant
        End Function

        Public Function CheckProductAllow_MarketplaceOnlineStore() As Boolean Implements ISmartIMSService.CheckProductAllow_MarketplaceOnlineStore
            CheckProductAllow_MarketplaceOnlineStore = SmartLicenseInfo.Instance.DynaMod_SpecialModule_Marketplace_OnlineStore
        End Function

        Public Function CheckProductAllow_MarketplaceShoppe2GoBasic() As Boolean Implements ISmartIMSService.CheckProductAllow_MarketplaceShoppe2GoBasic
            CheckProductAllow_MarketplaceShoppe2GoBasic = SmartLicenseInfo.Instance.DynaMod_SpecialModule_Marketplace_Shoppe2Go_Basic
        End Function

        Public Function CheckProductAllow_MarketplaceShoppe2GoPlus() As Boolean Implements ISmartIMSService.CheckProductAllow_MarketplaceShoppe2GoPlus
            CheckProductAllow_MarketplaceShoppe2GoPlus = SmartLicenseInfo.Instance.DynaMod_SpecialModule_Marketplace_Shoppe2Go_Plus
        End Function

        ''' <summary>
        ''' The expiry-date and store-count members come in pairs for each add-on. Each pair reads
        ''' two separate singleton properties, and no member combines them, so any check of a count
        ''' against its date happens in the caller.
        ''' </summary>
        Public Function CheckDynaMod_Online_Store_ExpiryDate() As Date Implements ISmartIMSService.CheckDynaMod_Online_Store_ExpiryDate
            CheckDynaMod_Online_Store_ExpiryDate = SmartLicenseInfo.Instance.DynaMod_Online_Store_ExpiryDate
        End Function

        Public Function CheckDynaMod_Online_Store_StoreCount() As Integer Implements ISmartIMSService.CheckDynaMod_Online_Store_StoreCount
            CheckDynaMod_Online_Store_StoreCount = SmartLicenseInfo.Instance.DynaMod_Online_Store_StoreCount
        End Function


        ''' <summary>
        ''' The interface member name and the singleton property name differ here. When tracing
        ''' where the value comes from, search for the property, not the member name.
        ''' </summary>
        Public Function CheckDynaMod_Online_Store_SiteGiantERP_ExpiryDate() As Date Implements ISmartIMSService.CheckDynaMod_Online_Store_SiteGiantERP_ExpiryDate
            CheckDynaMod_Online_Store_SiteGiantERP_ExpiryDate = SmartLicenseInfo.Instance.DynaMod_SiteGiant_ERP_ExpiryDate
        End Function

        Public Function CheckDynaMod_Online_Store_SiteGiantERP_StoreCount() As Integer Implements ISmartIMSService.CheckDynaMod_Online_Store_SiteGiantERP_StoreCount
            CheckDynaMod_Online_Store_SiteGiantERP_StoreCount = SmartLicenseInfo.Instance.DynaMod_SiteGiant_ERP_StoreCount
        End Function


        Public Function CheckDynaMod_Online_Store_O2OECommerce_ExpiryDate() As Date Implements ISmartIMSService.CheckDynaMod_Online_Store_O2OECommerce_ExpiryDate
            CheckDynaMod_Online_Store_O2OECommerce_ExpiryDate = SmartLicenseInfo.Instance.DynaMod_O2O_ECOM_ExpiryDate
        End Function

        Public Function CheckDynaMod_Online_Store_O2OECommerce_StoreCount() As Integer Implements ISmartIMSService.CheckDynaMod_Online_Store_O2OECommerce_StoreCount
            CheckDynaMod_Online_Store_O2OECommerce_StoreCount = SmartLicenseInfo.Instance.DynaMod_O2O_ECOM_StoreCount
        End Function


        Public Function CheckDynaMod_Price_Checker_ExpiryDate() As Date Implements ISmartIMSService.CheckDynaMod_Price_Checker_ExpiryDate
            CheckDynaMod_Price_Checker_ExpiryDate = SmartLicenseInfo.Instance.DynaMod_Price_Checker_ExpiryDate
        End Function

        Public Function CheckDynaMod_Price_Checker_StoreCount() As Integer Implements ISmartIMSService.CheckDynaMod_Price_Checker_StoreCount
            CheckDynaMod_Price_Checker_StoreCount = SmartLicenseInfo.Instance.DynaMod_Price_Checker_StoreCount
        End Function


        Public Function CheckDynaMod_MarketPlace_ExpiryDate() As Date Implements ISmartIMSService.CheckDynaMod_MarketPlace_ExpiryDate
            CheckDynaMod_MarketPlace_ExpiryDate = SmartLicenseInfo.Instance.DynaMod_MarketPlace_ExpiryDate
        End Function

        Public Function CheckDynaMod_MarketPlace_StoreCount() As Integer Implements ISmartIMSService.CheckDynaMod_MarketPlace_StoreCount
            CheckDynaMod_MarketPlace_StoreCount = SmartLicenseInfo.Instance.DynaMod_MarketPlace_StoreCount
        End Function


        ''' <summary>
        ''' Sits apart from the related Basic and Plus flags above, but reads its own singleton
        ''' property in the same way.
        ''' </summary>
        Public Function CheckProductAllow_MarketplaceShoppe2GoPremium() As Boolean Implements ISmartIMSService.CheckProductAllow_MarketplaceShoppe2GoPremium
            CheckProductAllow_MarketplaceShoppe2GoPremium = SmartLicenseInfo.Instance.DynaMod_SpecialModule_Marketplace_Shoppe2Go_Premium
        End Function

        ''' <summary>
        ''' The Cover members read properties kept apart from the product's own serial key and
        ''' activation and expiry dates. Those product values are returned by the members above.
        ''' </summary>
        Public Function CheckCoverIsSubscribe() As Boolean Implements ISmartIMSService.CheckCoverIsSubscribe
            CheckCoverIsSubscribe = SmartLicenseInfo.Instance.CoverIsSubscribe
        End Function

        Public Function CheckCoverSerialKey() As String Implements ISmartIMSService.CheckCoverSerialKey
            CheckCoverSerialKey = SmartLicenseInfo.Instance.CoverProductSerialKey
        End Function

        Public Function CheckCoverActivateDate() As Date Implements ISmartIMSService.CheckCoverActivateDate
            CheckCoverActivateDate = SmartLicenseInfo.Instance.CoverActivationDate
        End Function

        Public Function CheckCoverExpiryDate() As Date Implements ISmartIMSService.CheckCoverExpiryDate
            CheckCoverExpiryDate = SmartLicenseInfo.Instance.CoverExpiryDate
        End Function

        ''' <summary>
        ''' Returned exactly as the singleton holds it. The service does no date arithmetic on the
        ''' cover dates itself.
        ''' </summary>
        Public Function CheckCoverDaysToExpire() As Integer Implements ISmartIMSService.CheckCoverDaysToExpire
            CheckCoverDaysToExpire = SmartLicenseInfo.Instance.CoverDaysToExpire
        End Function

        Public Function CheckCoverYearVersion() As Integer Implements ISmartIMSService.CheckCoverYearVersion
            CheckCoverYearVersion = SmartLicenseInfo.Instance.CoverYearVersion
        End Function

        Public Function CheckCoverDateIsValid() As Boolean Implements ISmartIMSService.CheckCoverDateIsValid
            CheckCoverDateIsValid = SmartLicenseInfo.Instance.CoverDateIsValid
        End Function

        Public Function CheckServiceProviderName() As String Implements ISmartIMSService.CheckServiceProviderName
            CheckServiceProviderName = SmartLicenseInfo.Instance.ServiceProviderName
        End Function

        Public Function CheckServiceProviderContactPerson() As String Implements ISmartIMSService.CheckServiceProviderContactPerson
            CheckServiceProviderContactPerson = SmartLicenseInfo.Instance.ServiceProviderContactPerson
        End Function

        Public Function CheckServiceProviderTelephone() As String Implements ISmartIMSService.CheckServiceProviderTelephone
            CheckServiceProviderTelephone = SmartLicenseInfo.Instance.ServiceProviderTelephone
        End Function

        Public Function CheckServiceProviderFax() As String Implements ISmartIMSService.CheckServiceProviderFax
            CheckServiceProviderFax = SmartLicenseInfo.Instance.ServiceProviderFax
        End Function

        Public Function CheckServiceProviderEmail() As String Implements ISmartIMSService.CheckServiceProviderEmail
            CheckServiceProviderEmail = SmartLicenseInfo.Instance.ServiceProviderEmail
        End Function

        Public Function CheckServiceProviderWebSite() As String Implements ISmartIMSService.CheckServiceProviderWebSite
            CheckServiceProviderWebSite = SmartLicenseInfo.Instance.ServiceProviderWebSite
        End Function

        Public Function CheckEldeNixWebSite() As String Implements ISmartIMSService.CheckEldeNixWebSite
            CheckEldeNixWebSite = SmartLicenseInfo.Instance.EldeNixWebSite
        End Function

        ''' <summary>
        ''' Each integration below has a Boolean enable flag and a separate expiry-date member. Both
        ''' read the singleton directly, and neither checks the other.
        ''' </summary>
        Public Function CheckProductAllow_Adidas_Integration() As Boolean Implements ISmartIMSService.CheckProductAllow_Adidas_Integration
            CheckProductAllow_Adidas_Integration = SmartLicenseInfo.Instance.DynaMod_Adidas_Integration
        End Function

        Public Function CheckProductAllow_Adidas_Integration_Expiry_Date() As Date Implements ISmartIMSService.CheckProductAllow_Adidas_Integration_Expiry_Date
            CheckProductAllow_Adidas_Integration_Expiry_Date = SmartLicenseInfo.Instance.DynaMod_Adidas_Integration_ExpiryDate
        End Function

        Public Function CheckProductAllow_Karl_Lagerfeld_Integration() As Boolean Implements ISmartIMSService.CheckProductAllow_Karl_Lagerfeld_Integration
            CheckProductAllow_Karl_Lagerfeld_Integration = SmartLicenseInfo.Instance.DynaMod_Karl_Lagerfeld_Integration
        End Function

        Public Function CheckProductAllow_Karl_Lagerfeld_Integration_Expiry_Date() As Date Implements ISmartIMSService.CheckProductAllow_Karl_Lagerfeld_Integration_Expiry_Date
            CheckProductAllow_Karl_Lagerfeld_Integration_Expiry_Date = SmartLicenseInfo.Instance.DynaMod_Karl_Lagerfeld_Integration_ExpiryDate
        End Function

        Public Function CheckProductAllow_i_Bank_Integration() As Boolean Implements ISmartIMSService.CheckProductAllow_i_Bank_Integration
            CheckProductAllow_i_Bank_Integration = SmartLicenseInfo.Instance.DynaMod_i_Bank_Integration
        End Function

        Public Function CheckProductAllow_i_Bank_Integration_Expiry_Date() As Date Implements ISmartIMSService.CheckProductAllow_i_Bank_Integration_Expiry_Date
            CheckProductAllow_i_Bank_Integration_Expiry_Date = SmartLicenseInfo.Instance.DynaMod_i_Bank_Integration_ExpiryDate
        End Function

        Public Function CheckProductAllow_SQL_Accounting_Integration() As Boolean Implements ISmartIMSService.CheckProductAllow_SQL_Accounting_Integration
            CheckProductAllow_SQL_Accounting_Integration = SmartLicenseInfo.Instance.DynaMod_SQL_Accounting_Integration
        End Function

        Public Function CheckProductAllow_SQL_Accounting_Integration_Expiry_Date() As Date Implements ISmartIMSService.CheckProductAllow_SQL_Accounting_Integration_Expiry_Date
            CheckProductAllow_SQL_Accounting_Integration_Expiry_Date = SmartLicenseInfo.Instance.DynaMod_SQL_Accounting_Integration_ExpiryDate
        End Function

        Public Function CheckProductAllow_WMS_BCS_Integration() As Boolean Implements ISmartIMSService.CheckProductAllow_WMS_BCS_Integration
            CheckProductAllow_WMS_BCS_Integration = SmartLicenseInfo.Instance.DynaMod_WMS_BCS_Integration
        End Function

        Public Function CheckProductAllow_WMS_BCS_Integration_Expiry_Date() As Date Implements ISmartIMSService.CheckProductAllow_WMS_BCS_Integration_Expiry_Date
            CheckProductAllow_WMS_BCS_Integration_Expiry_Date = SmartLicenseInfo.Instance.DynaMod_WMS_BCS_Integration_ExpiryDate
        End Function

        Public Function CheckProductAllow_Web_API() As Boolean Implements ISmartIMSService.CheckProductAllow_Web_API
            CheckProductAllow_Web_API = SmartLicenseInfo.Instance.DynaMod_Web_API
        End Function

        Public Function CheckProductAllow_Web_API_Expiry_Date() As Date Implements ISmartIMSService.CheckProductAllow_Web_API_Expiry_Date
            CheckProductAllow_Web_API_Expiry_Date = SmartLicenseInfo.Instance.DynaMod_Web_API_ExpiryDate
        End Function

        Public Function CheckProductAllow_AutoCount_Integration() As Boolean Implements ISmartIMSService.CheckProductAllow_AutoCount_Integration
            CheckProductAllow_AutoCount_Integration = SmartLicenseInfo.Instance.DynaMod_AutoCount_Integration
        End Function

        Public Function CheckProductAllow_AutoCount_Expiry_Date() As Date Implements ISmartIMSService.CheckProductAllow_AutoCount_Expiry_Date
            CheckProductAllow_AutoCount_Expiry_Date = SmartLicenseInfo.Instance.DynaMod_AutoCount_Integration_ExpiryDate
        End Function


        Public Function CheckProductAllow_BatchEmail() As Boolean Implements ISmartIMSService.CheckProductAllow_BatchEmail
            CheckProductAllow_BatchEmail = SmartLicenseInfo.Instance.DynaMod_SpecialModule_BatchEmail
        End Function

        Public Function CheckProductAllow_Business_Intelligence_Plus() As Boolean Implements ISmartIMSService.CheckProductAllow_Business_Intelligence_Plus
            CheckProductAllow_Business_Intelligence_Plus = SmartLicenseInfo.Instance.DynaMod_BI_Plus
        End Function

        Public Function CheckProductAllow_Business_Intelligence_Plus_Standard() As Boolean Implements ISmartIMSService.CheckProductAllow_Business_Intelligence_Plus_Standard
            CheckProductAllow_Business_Intelligence_Plus_Standard = SmartLicenseInfo.Instance.DynaMod_BI_Plus_Standard
        End Function

        Public Function CheckProductAllow_Business_Intelligence_Plus_Enterprise() As Boolean Implements ISmartIMSService.CheckProductAllow_Business_Intelligence_Plus_Enterprise
            CheckProductAllow_Business_Intelligence_Plus_Enterprise = SmartLicenseInfo.Instance.DynaMod_BI_Plus_Enterprise
        End Function

        Public Function CheckProductAllow_Business_Intelligence_Plus_Expiry_Date() As Date Implements ISmartIMSService.CheckProductAllow_Business_Intelligence_Plus_Expiry_Date
            CheckProductAllow_Business_Intelligence_Plus_Expiry_Date = SmartLicenseInfo.Instance.DynaMod_BI_Plus_ExpiryDate
        End Function

        Public Function CheckProductAllow_Business_Intelligence_Plus_Standard_Expiry_Date() As Date Implements ISmartIMSService.CheckProductAllow_Business_Intelligence_Plus_Standard_Expiry_Date
            CheckProductAllow_Business_Intelligence_Plus_Standard_Expiry_Date = SmartLicenseInfo.Instance.DynaMod_BI_Plus_Standard_ExpiryDate
        End Function

        Public Function CheckProductAllow_Business_Intelligence_Plus_Enterprise_Expiry_Date() As Date Implements ISmartIMSService.CheckProductAllow_Business_Intelligence_Plus_Enterprise_Expiry_Date
            CheckProductAllow_Business_Intelligence_Plus_Enterprise_Expiry_Date = SmartLicenseInfo.Instance.DynaMod_BI_Plus_Enterprise_ExpiryDate
        End Function

        Public Function CheckProductAllow_PriceBook() As Boolean Implements ISmartIMSService.CheckProductAllow_PriceBook
            CheckProductAllow_PriceBook = SmartLicenseInfo.Instance.DynaMod_SpecialModule_PriceBook
        End Function

        Public Function CheckProductAllow_Extended_Field() As Boolean Implements ISmartIMSService.CheckProductAllow_Extended_Field
            CheckProductAllow_Extended_Field = SmartLicenseInfo.Instance.DynaMod_SpecialModule_ExtendedField
        End Function

        Public Function CheckProductAllow_OEM() As Boolean Implements ISmartIMSService.CheckProductAllow_OEM
            CheckProductAllow_OEM = SmartLicenseInfo.Instance.DynaMod_SpecialModule_OEM
        End Function

        Public Function CheckProductAllow_SiteGiantERPSerialNumber() As Boolean Implements ISmartIMSService.CheckProductAllow_SiteGiantERPSerialNumber
            CheckProductAllow_SiteGiantERPSerialNumber = SmartLicenseInfo.Instance.DynaMod_SpecialModule_SiteGiantERPSerialNumber
        End Function

        Public Function CheckProductAllow_Meter_Reading() As Boolean Implements ISmartIMSService.CheckProductAllow_Meter_Reading
            CheckProductAllow_Meter_Reading = SmartLicenseInfo.Instance.DynaMod_SpecialModule_Meter_Reading

        End Function
        Public Function CheckProductAllow_Batch_Number() As Boolean Implements ISmartIMSService.CheckProductAllow_Batch_Number
            CheckProductAllow_Batch_Number = SmartLicenseInfo.Instance.DynaMod_SpecialModule_Batch_Number
        End Function

        Public Function CheckProductAllow_Warranty() As Boolean Implements ISmartIMSService.CheckProductAllow_Warranty
            CheckProductAllow_Warranty = SmartLicenseInfo.Instance.DynaMod_SpecialModule_Warranty
        End Function

        Public Function CheckProductAllow_Workshop() As Boolean Implements ISmartIMSService.CheckProductAllow_Workshop
            CheckProductAllow_Workshop = SmartLicenseInfo.Instance.DynaMod_SpecialModule_Workshop
        End Function

        Public Function CheckProductAllow_Advance_Cost() As Boolean Implements ISmartIMSService.CheckProductAllow_Advance_Cost
            CheckProductAllow_Advance_Cost = SmartLicenseInfo.Instance.DynaMod_SpecialModule_Advance_Cost
        End Function

        ''' <summary>
        ''' Uses the service machine's local clock through Now, so every client gets the time from
        ''' one clock rather than its own. The value is local time, not UTC.
        ''' </summary>
        Public Function GetServerDate() As Date Implements ISmartIMSService.GetServerDate
            GetServerDate = Now()
        End Function

        ''' <summary>
        ''' Runs free SQL text on the session's DataAbstract connection and returns the rows encoded
        ''' by the service data streamer. The order is: permission checks, the validation and
        ''' before-get-data events, an optional transaction, the read, the after-get-data event,
        ''' then the commit.
        ''' </summary>
        Public Function CustomSQLGetData(ByVal aSQLText As String, ByVal aIncludeSchema As System.Boolean, ByVal aMaxRecords As System.Int32) As Binary Implements ISmartIMSService.CustomSQLGetData
            ' Gives the function a value before any check can throw. Once the reader is open, the
            ' Binary is replaced by a fresh one.
            CustomSQLGetData = New Binary
            ' AllowExecuteSQL is set True in InitializeComponent. If either switch is off, the
            ' call stops here, before any event is raised or any SQL is sent.
            If Not AllowDataAccess Then
                Throw New DAException("Data access has been disabled (SQLGetData)")
            End If

            If Not AllowExecuteSQL Then
                Throw New DAException("Execution of SQL has been disabled (SQLGetData)")
            End If

            ' Failing here gives a clear message naming the service type, instead of a null
            ' reference inside NewCommand further down.
            If Connection Is Nothing Then
                Throw New DAException("No connection was acquired by " + Me.GetType().Name)
            End If

            ' call validate event
            Dim ea As DataAbstractServiceSQLValidationEventArgs = New DataAbstractServiceSQLValidationEventArgs(Me, Me.Connection, aSQLText, New String(-1) {}, New Object(-1) {}, True)
            ' Raises the validation event with the raw text and empty parameter arrays. A handler
            ' that throws stops the call, and because this happens before any transaction opens,
            ' nothing needs rolling back.
            Me.TriggerValidateDirectSQLAccess(ea)

            ' call before get data
            Dim getEA As DataAbstractServiceGetDataEventArgs = New DataAbstractServiceGetDataEventArgs(Me, Nothing, Nothing)
            ' Raised with Nothing for both the table and the request, because free SQL has no
            ' schema table behind it. Handlers must accept those Nothing arguments.
            Me.TriggerBeforeGetData(getEA)

            Dim iShouldCommit As Boolean
            ' Only a transaction this method opens is committed or rolled back here. If the
            ' connection is already inside a transaction, whoever began it keeps control of commit
            ' and rollback.
            iShouldCommit = Not Connection.InTransaction
            Try
                If iShouldCommit Then
                    BeginTransaction(Connection)
                End If
                Using cmd As IDbCommand = Connection.NewCommand(aSQLText, CommandType.Text)
                    ' 86400 seconds is 24 hours, far above the 600-second ConnectionTimeout, so
                    ' long reports are not cut off by the command timeout.
                    cmd.CommandTimeout = 86400
                    Using reader As IDataReader = cmd.ExecuteReader()
                        CustomSQLGetData = New Binary()
                        ' Binds the streamer to the new Binary for writing. Every
                        ' InitializeStreamer needs a matching FinalizeStreamer, and the Finally
                        ' below makes sure of that even when writing fails.
                        ServiceDataStreamer.InitializeStreamer(CustomSQLGetData, StreamerInitialization.Write)
                        Try
                            ' The schema is derived from the reader's own columns under the name
                            ' SQLResult, since free SQL has no schema table. aMaxRecords goes
                            ' straight to the streamer as the row limit, and aIncludeSchema
                            ' decides whether that schema is written into the stream.
                            ServiceDataStreamer.WriteDataReader(reader, Schema.DeriveDataReaderSchema(reader, "SQLResult"), aMaxRecords, aIncludeSchema)
                        Finally
                            ServiceDataStreamer.FinalizeStreamer()
                        End Try
                        ' call after get data
                        Dim afterEA As DataAbstractServiceGetDataEventArgs = New DataAbstractServiceGetDataEventArgs(Me, Nothing, Nothing)
                        ' Fires only after the streamer has finished, so handlers see a complete
                        ' result. It sits inside the Using blocks, so the reader is still open at
                        ' this point.
                        Me.TriggerAfterGetData(afterEA)
                    End Using
                End Using
                If (iShouldCommit) Then
                    ' The commit runs after both Using blocks have closed, so the command and
                    ' reader are released before the transaction ends.
                    CommitTransaction(Connection)
                End If
            Catch ex As Exception
                ' Rollback is attempted only for a transaction this call began. A failure of the
                ' rollback itself is not reported separately.
                Try
                    If iShouldCommit Then
                        RollbackTransaction(Connection)
                    End If
                Finally
                    ' Thrown from the Finally, so it is raised whether or not the rollback
                    ' succeeded, and it replaces any rollback error. Only the message is carried
                    ' over, so the client loses the original exception type and stack.
                    Throw New Exception(ex.Message)
                End Try
            End Try
        End Function

        ''' <summary>
        ''' Runs SQL on a separate SqlConnection built from the session's DataAbstract connection
        ''' string. It returns the whole DataSet as XML with inline schema, so the client can
        ''' rebuild typed tables. It does not join a transaction held on the DataAbstract connection
        ''' and raises none of the SQL events.
        ''' </summary>
        Public Overridable Function CustomSQLGetDataset(ByVal aSQLText As String) As Binary Implements ISmartIMSService.CustomSQLGetDataset
            CustomSQLGetDataset = New Binary
            Dim strConnString As String

            ' Rewrites the DataAbstract-style string into SqlClient keywords. Example:
            ' MSSQL.NET?Server=srv;Database=Shop;UserID=u becomes Data Source=srv;Initial
            ' Catalog=Shop;User ID=u. Keys not listed pass through unchanged, so they must already
            ' be valid for SqlClient.
            strConnString = Me.Connection.ConnectionString.Replace("MSSQL.NET?Server=", "Data Source=").Replace("Database=", "Initial Catalog=").Replace("UserID=", "User ID=")
            Using SQLConn As New SqlConnection
                SQLConn.ConnectionString = strConnString

                Using SQLAdapter As New SqlDataAdapter(aSQLText, SQLConn)
                    ' 7200 seconds is two hours. The connection starts closed, so Fill opens and
                    ' closes it by itself.
                    SQLAdapter.SelectCommand.CommandTimeout = 7200

                    ' Create the DataSet.
                    Using objDataSet As DataSet = New DataSet("RemoteData")

                        ' Fill adds one DataTable per result set. A batch with several SELECTs
                        ' therefore returns several tables inside the DataSet named RemoteData.
                        SQLAdapter.Fill(objDataSet)
                        ' Create the MemoryStream.
                        Using objMemoryStream As New MemoryStream()

                            ' Write schema to file.
                            objDataSet.WriteXml(objMemoryStream, XmlWriteMode.WriteSchema)

                            ' Reset Stream position.
                            objMemoryStream.Position = 0

                            ' Return Memory Stream data as Binary
                            RemObjects.SDK.Helpers.StreamHelpers.CopyStreamToStream(objMemoryStream, CustomSQLGetDataset)
                        End Using
                    End Using
                End Using
            End Using
        End Function

        ''' <summary>
        ''' Non-query counterpart of CustomSQLGetData on the session's DataAbstract connection. It
        ''' uses the same permission checks, validation event and own-transaction rule, but raises
        ''' the execute-command events instead of the get-data events.
        ''' </summary>
        Public Function CustomSQLExecuteCommand(ByVal aSQLText As String) As System.Int32 Implements ISmartIMSService.CustomSQLExecuteCommand
            If Not Me.AllowDataAccess Then
                Throw New DAException("Data access has been disabled (SQLExecuteCommand)")
            End If

            If Not Me.AllowExecuteSQL Then
                Throw New DAException("Execution of SQL has been disabled (SQLExecuteCommand)")
            End If

            If (Me.Connection Is Nothing) Then
                Throw New DAException("No connection was acquired by " + Me.GetType().Name)
            End If

            '' call validate event
            Dim ea As DataAbstractServiceSQLValidationEventArgs = New DataAbstractServiceSQLValidationEventArgs(Me, Me.Connection, aSQLText, New String(-1) {}, New Object(-1) {}, True)
            Me.TriggerValidateDirectSQLAccess(ea)

            '' call before get data
            Dim getEA As DataAbstractServiceExecuteCommandEventArgs = New DataAbstractServiceExecuteCommandEventArgs(Me, Nothing, Nothing, Nothing)
            ' Raised with Nothing arguments because no schema command is involved. A handler can
            ' still throw to cancel the call before any transaction opens.
            Me.TriggerBeforeExecuteCommand(getEA)

            ' Holds the count from ExecuteNonQuery. That count is -1 for statements such as DDL
            ' that report no affected rows, or when SET NOCOUNT ON suppresses counts.
            Dim iRowsAffected As Integer


            Dim bShouldCommit As Boolean
            ' Same ownership rule as CustomSQLGetData: commit and rollback happen only when this
            ' call began the transaction.
            bShouldCommit = Not Me.Connection.InTransaction

            Try
                If (bShouldCommit) Then
                    Me.BeginTransaction(Me.Connection)
                End If
                Using cmd As IDbCommand = Me.Connection.NewCommand(aSQLText, CommandType.Text)
                    cmd.CommandTimeout = 86400
                    iRowsAffected = cmd.ExecuteNonQuery()

                    'call after execute command
                    Me.TriggerAfterExecuteCommand(New DataAbstractServiceExecuteCommandEventArgs(Me, Nothing, Nothing, Nothing))
                End Using
                ' The commit follows the after-execute event, so a handler that throws there still
                ' triggers the rollback below.
                If (bShouldCommit) Then
                    Me.CommitTransaction(Me.Connection)
                End If
            Catch ex As Exception
                Try
                    If (bShouldCommit) Then
                        Me.RollbackTransaction(Me.Connection)
                    End If
                Finally
                    ' The new message is the original message, a CR LF twice, then the SQL text.
                    ' Example: "Invalid column name" with UPDATE T SET X=1 reaches the client as
                    ' that message, a blank line, then the statement that failed.
                    Throw New Exception(String.Format("{0}{1}{1}{2}", ex.Message, vbCr + vbLf, aSQLText))
                End Try
            End Try
            ' Reached only when no exception escaped, so the returned count always comes from a
            ' completed ExecuteNonQuery.
            CustomSQLExecuteCommand = iRowsAffected
        End Function

#End Region

#Region " Custom Update Function "

        ''' <summary>
        ''' Exports a query to FileName.zip in the DataSync folder. It fills a DataSet from the
        ''' caller's connection string, writes it as XML with schema to FileName.xml, zips that file
        ''' and deletes the XML. Exceptions are not caught, so the outcome is either True or an
        ''' exception, never False.
        ''' </summary>
        Function CompressDataToFile(ByVal SQL As String, ByVal FileName As String, ByVal ConnectionString As String) As Boolean Implements ISmartIMSService.CompressDataToFile
            ' AllowExecuteSQL is the only gate. The SQL runs on the supplied connection string,
            ' not on the session's DataAbstract connection.
            If Not AllowExecuteSQL Then
                Throw New DAException("Execution of SQL has been disabled (CompressDataToFile)")
            End If

            CompressDataToFile = False

            Using SQLConn As New SqlConnection
                SQLConn.ConnectionString = ConnectionString

                Dim SQLAdapter As New SqlDataAdapter(SQL, SQLConn)
                SQLAdapter.SelectCommand.CommandTimeout = 7200

                Using dsDataTool As New DataSet("RemoteData")
                    SQLAdapter.Fill(dsDataTool)
                    ' Only the first table is renamed. With several result sets, the rest keep the
                    ' adapter's default names such as Table1; with no result set, the DataSet is
                    ' written with no tables.
                    If (dsDataTool.Tables.Count > 0) Then
                        dsDataTool.Tables(0).TableName = "UserData"
                    End If

                    ' Creates the folder on demand. ResolveDataSyncPath only checks the path, and
                    ' writing the XML into a missing directory would fail.
                    If Not (System.IO.Directory.Exists(FDataSyncFolder)) Then
                        System.IO.Directory.CreateDirectory(FDataSyncFolder)
                    End If


                    ' The extension is added before the path is resolved, so the whole name,
                    ' including any folder parts in FileName, must stay inside the DataSync
                    ' folder. A FileName such as sub\Stock needs sub to exist already, since only
                    ' the top folder is created above.
                    Dim strNewFileName As String = ResolveDataSyncPath($"{FileName}{".xml"}")
                    dsDataTool.WriteXml(strNewFileName, XmlWriteMode.WriteSchema)


                    Using objZip As New ComponentSoft.Zip()
                        ' The archive and the XML share a base name. Example: FileName Stock gives
                        ' Stock.xml, which is packed into Stock.zip in the same folder.
                        objZip.Create(ResolveDataSyncPath($"{FileName}{".zip"}"))
                        objZip.AddFile(strNewFileName)
                        objZip.Close()
                    End Using

                    If System.IO.File.Exists(strNewFileName) Then
                        ' Removing the XML leaves only the zip for GetFileList and the download
                        ' members. If zipping throws, this line is never reached and the XML stays
                        ' in the folder.
                        System.IO.File.Delete(strNewFileName)
                    End If

                    ' Set only after the archive is closed and the XML removed.
                    CompressDataToFile = True
                End Using
            End Using
        End Function

        ''' <summary>
        ''' Stores a query result in the AcFileCompressed table instead of on disk. The rows are
        ''' wrapped in a SerializeFileForm, serialized to XML, encoded as UTF-8, compressed, and
        ''' inserted with the given name and source. Every exception is swallowed and reported as
        ''' False.
        ''' </summary>
        Function CompressDataToRecord(ByVal SQL As String, ByVal FileName As String, ByVal FileSource As String, ByVal ConnectionString As String) As Boolean Implements ISmartIMSService.CompressDataToRecord
            If Not AllowExecuteSQL Then
                Throw New DAException("Execution of SQL has been disabled (CompressDataToRecord)")
            End If

            CompressDataToRecord = False

            Using SQLConn As New SqlConnection
                ' One connection string serves both the SELECT and the INSERT, so the stored
                ' record lands in the same database that was queried.
                SQLConn.ConnectionString = ConnectionString

                Using SQLAdapter As New SqlDataAdapter(SQL, SQLConn)
                    SQLAdapter.SelectCommand.CommandTimeout = 7200

                    Try
                        Using dsDataTool As New DataSet("RemoteData")
                            ' Construct DataTable
                            dsDataTool.Tables.Add("UserData")
                            ' Fill the data to the dynamic Dataset
                            SQLAdapter.Fill(dsDataTool, "UserData")


                            ' Create Form
                            Dim fmSerializeFileForm As New SerializeFileForm
                            ' The form object only carries the dataset to the serializer.
                            ' Serialization happens inside the Using block, before the DataSet is
                            ' disposed.
                            fmSerializeFileForm.RemoteDataset = dsDataTool

                            ' Construct SQL Command for object
                            Dim fileCommand As New SqlCommand("INSERT INTO AcFileCompressed (AcFileCompressedID, FileName, FileSource, FileCompressed, CreateDate) " & _
                                                               "Values(@AcFileCompressedID, @FileName, @FileSource, @FileCompressed, @CreateDate)", SQLConn)

                            ' A fresh GUID string keys each row. Calling again with the same
                            ' FileName adds another record rather than replacing the first.
                            fileCommand.Parameters.Add("@AcFileCompressedID", SqlDbType.NVarChar, 40).Value = Guid.NewGuid.ToString
                            fileCommand.Parameters.Add("@FileName", SqlDbType.NVarChar, 512).Value = FileName
                            fileCommand.Parameters.Add("@FileSource", SqlDbType.NVarChar, 100).Value = FileSource
                            ' The payload goes from XML text through UTF-8 bytes and
                            ' SmartLib.Compress into a binary column. Reading it back means
                            ' undoing these steps in reverse order.
                            fileCommand.Parameters.Add("@FileCompressed", SqlDbType.Binary).Value = SmartLib.Compress(System.Text.Encoding.UTF8.GetBytes(GenericXmlSerializer.SerializeObject(Of SerializeFileForm)(fmSerializeFileForm)))
                            ' The timestamp comes from the service machine's clock, not from the
                            ' database server's.
                            fileCommand.Parameters.Add("@CreateDate", SqlDbType.DateTime).Value = Now()


                            ' Open SQL Connection
                            SQLConn.Open()

                            ' Insert into DB
                            fileCommand.ExecuteNonQuery()

                        End Using

                        ' Store Success state to return variable
                        CompressDataToRecord = True

                    Catch ex As Exception

                        ' Store failed status
                        CompressDataToRecord = False

                    Finally
                        ' Fill closes the connection it opened itself, but the explicit Open
                        ' before the INSERT leaves it open. This Close covers both the success and
                        ' the failure path.
                        SQLConn.Close()

                    End Try
                End Using
            End Using
        End Function

#End Region

#Region "Functions for triggerring SmartIMSApprovalEvents"

        ''' <summary>
        ''' Notifies every logged-in approver of a customer approval. The schema command returns
        ''' approver user IDs for the transaction, and each session whose UserID matches a row,
        ''' ignoring case, gets OnRequestApproval through its event sink. A user with two sessions
        ''' is notified twice; a user with no session gets nothing, and no error is raised.
        ''' </summary>
        Public Overridable Sub SendRequestForApproval(ByVal strTransactionID As String) Implements ISmartIMSService.SendRequestForApproval
            ' Runs the named command from the service schema on the session's DataAbstract
            ' connection, binding the transaction ID to its AcCusApprovalID parameter.
            Using Approverreader As IDataReader = ServiceSchema.NewDataReaderCommand(Connection, "FindApproverRecordByTransactionID", New String() {"AcCusApprovalID"}, New String() {strTransactionID}).ExecuteReader()

                With Approverreader
                    While .Read()
                        ' Only the first column is used as the user ID, so the schema command must
                        ' return that value first.
                        Dim uid As String = Approverreader.GetValue(0).ToString()
                        Dim allSessions As New List(Of Guid)

                        ' The session list is fetched again for every approver row, so the work
                        ' grows as rows times sessions.
                        allSessions = SessionManager.GetAllSessions

                        For i As Integer = 0 To allSessions.Count - 1

                            ' Compares each session's stored UserID with the row value without
                            ' regard to case; for example, ADMIN and admin match.
                            If String.Equals(CStr(SessionManager.GetExistingSession(allSessions(i), False).Item("UserID")), uid, StringComparison.OrdinalIgnoreCase) Then

                                ' The sink is looked up by that session's GUID, so the event goes
                                ' only to that client, not to every subscriber.
                                Dim SmartApprovalEventsImpl As ISmartIMSApprovalEvents = CType(Me.GetEventSink(GetType(ISmartIMSApprovalEvents), allSessions(i)), ISmartIMSApprovalEvents)

                                SmartApprovalEventsImpl.OnRequestApproval(strTransactionID, uid)
                            End If
                        Next
                    End While
                    ' Closed explicitly inside the With block; the Using block disposes the reader
                    ' in any case.
                    .Close()
                End With
            End Using
        End Sub

        ''' <summary>
        ''' Supplier-credit-limit twin of SendRequestForApproval. It uses a different schema command
        ''' and the parameter AcSupApprovalID, but the same ISmartIMSApprovalEvents sink and
        ''' OnRequestApproval call, so a client cannot tell the two kinds apart from the event
        ''' alone.
        ''' </summary>
        Public Overridable Sub SendRequestForApprovalForSupplierCreditLimit(ByVal strTransactionID As String) Implements ISmartIMSService.SendRequestForApprovalForSupplierCreditLimit
            Using reader As IDataReader = ServiceSchema.NewDataReaderCommand(Connection, "FindApproverRecordByTransactionID_SupCreditLimit", New String() {"AcSupApprovalID"}, New String() {strTransactionID}).ExecuteReader()

                With reader

                    While .Read()
                        Dim uid As String = reader.GetValue(0).ToString()
                        Dim allSessions As New List(Of Guid)

                        allSessions = SessionManager.GetAllSessions
                        For i As Integer = 0 To allSessions.Count - 1

                            If String.Equals(CStr(SessionManager.GetExistingSession(allSessions(i), False).Item("UserID")), uid, StringComparison.OrdinalIgnoreCase) Then

                                Dim SmartApprovalEventsImpl As ISmartIMSApprovalEvents = CType(Me.GetEventSink(GetType(ISmartIMSApprovalEvents), allSessions(i)), ISmartIMSApprovalEvents)

                                SmartApprovalEventsImpl.OnRequestApproval(strTransactionID, uid)

                            End If

                        Next
                    End While
                    .Close()
                End With
            End Using
        End Sub

        ''' <summary>
        ''' Reverse direction of SendRequestForApproval. It finds the requestor rows for a customer
        ''' approval and raises OnRespondApproval on the respond-events sink of each matching
        ''' session.
        ''' </summary>
        Public Overridable Sub SendRespondForApproval(ByVal strTransactionID As String) Implements ISmartIMSService.SendRespondForApproval
            Using reader As IDataReader = ServiceSchema.NewDataReaderCommand(Connection, "FindRequestorRecordByTransactionID", New String() {"AcCusApprovalID"}, New String() {strTransactionID}).ExecuteReader()

                With reader
                    While .Read()
                        Dim uid As String = reader.GetValue(0).ToString()
                        Dim allSessions As New List(Of Guid)

                        allSessions = SessionManager.GetAllSessions

                        For i As Integer = 0 To allSessions.Count - 1

                            If String.Equals(CStr(SessionManager.GetExistingSession(allSessions(i), False).Item("UserID")), uid, StringComparison.OrdinalIgnoreCase) Then

                                Dim SmartApprovalRespondEventsImpl As ISmartIMSApprovalRespondEvents = CType(Me.GetEventSink(GetType(ISmartIMSApprovalRespondEvents), allSessions(i)), ISmartIMSApprovalRespondEvents)

                                SmartApprovalRespondEventsImpl.OnRespondApproval(strTransactionID, uid)
                            End If

                        Next
                    End While
                    .Close()
                End With
            End Using
        End Sub

        ''' <summary>
        ''' Supplier-credit-limit twin of SendRespondForApproval. It uses the _SupCreditLimit
        ''' command and the AcSupApprovalID parameter with the same respond-events sink.
        ''' </summary>
        Public Overridable Sub SendRespondForApprovalForSupplierCreditLimit(ByVal strTransactionID As String) Implements ISmartIMSService.SendRespondForApprovalForSupplierCreditLimit
            Using reader As IDataReader = ServiceSchema.NewDataReaderCommand(Connection, "FindRequestorRecordByTransactionID_SupCreditLimit", New String() {"AcSupApprovalID"}, New String() {strTransactionID}).ExecuteReader()

                With reader

                    While .Read()
                        Dim uid As String = reader.GetValue(0).ToString()
                        Dim allSessions As New List(Of Guid)

                        allSessions = SessionManager.GetAllSessions
                        For i As Integer = 0 To allSessions.Count - 1

                            If String.Equals(CStr(SessionManager.GetExistingSession(allSessions(i), False).Item("UserID")), uid, StringComparison.OrdinalIgnoreCase) Then

                                Dim SmartApprovalRespondEventsImpl As ISmartIMSApprovalRespondEvents = CType(Me.GetEventSink(GetType(ISmartIMSApprovalRespondEvents), allSessions(i)), ISmartIMSApprovalRespondEvents)

                                SmartApprovalRespondEventsImpl.OnRespondApproval(strTransactionID, uid)
                            End If

                        Next
                    End While
                    .Close()
                End With
            End Using
        End Sub

#End Region

#Region "Functions for Users"

        ''' <summary>
        ''' Builds one array entry per session, in the order GetAllSessions returns them, with the
        ''' session GUID as text and the UserID stored in that session.
        ''' </summary>
        Public Overridable Function GetSessionUserList() As TUserInfo() Implements ISmartIMSService.GetSessionUserList
            Dim allSessions As New List(Of Guid)

            allSessions = SessionManager.GetAllSessions
            ' VB array bounds are upper indexes, so count minus one gives count slots. With no
            ' sessions the bound is -1, and the result is an empty array, not Nothing.
            GetSessionUserList = New TUserInfo(allSessions.Count - 1) {}

            For i As Integer = 0 To allSessions.Count - 1
                GetSessionUserList(i) = New TUserInfo
                GetSessionUserList(i).SessionID = allSessions(i).ToString
                GetSessionUserList(i).UserID = CStr(SessionManager.GetExistingSession(allSessions(i), False).Item("UserID"))
            Next
        End Function

        ''' <summary>
        ''' Returns the same users as one string, without session IDs: each UserID is followed by
        ''' |||, the last one included. Example: sessions for ann and bob give ann|||bob|||, and no
        ''' sessions give an empty string. A client splitting on ||| gets a trailing empty entry.
        ''' </summary>
        Public Overridable Function GetSessionUserStringList() As String Implements ISmartIMSService.GetSessionUserStringList
            Dim allSessions As New List(Of Guid)

            allSessions = SessionManager.GetAllSessions

            Dim UserID As String = String.Empty
            Dim sbUserString As New StringBuilder()

            For i As Integer = 0 To allSessions.Count - 1
                ' AppendFormat writes a missing UserID item as empty text, so such a session still
                ' contributes a separator.
                sbUserString.AppendFormat("{0}|||", SessionManager.GetExistingSession(allSessions(i), False).Item("UserID"))
            Next

            Return sbUserString.ToString()
        End Function

#End Region

#Region "Functions for Files"

        ''' <summary>
        ''' Lists only the files directly inside the DataSync folder; subfolders are not searched.
        ''' The folder is created first, so a new installation returns an empty array instead of
        ''' throwing.
        ''' </summary>
        Public Overridable Function GetFileList() As TFileInfo() Implements ISmartIMSService.GetFileList
            If Not Directory.Exists(FDataSyncFolder) Then Directory.CreateDirectory(FDataSyncFolder)
            Dim infodir As New DirectoryInfo(FDataSyncFolder)
            Dim folderInfo As IO.FileInfo() = infodir.GetFiles("*.*")
            ' On a one-dimensional array GetLength(0) equals Length. The array below uses the same
            ' count-minus-one bound, so an empty folder gives an empty array.
            Dim folderLength As Integer = folderInfo.GetLength(0)
            GetFileList = New TFileInfo(folderLength - 1) {}

            For i As Integer = 0 To folderLength - 1
                GetFileList(i) = New TFileInfo
                ' Extension includes the leading dot, for example .zip, and is empty for a file
                ' without one.
                GetFileList(i).TypeName = folderInfo(i).Extension
                GetFileList(i).FileName = folderInfo(i).Name
                ' CInt narrows the Long length and throws OverflowException for a file larger than
                ' 2,147,483,647 bytes.
                GetFileList(i).Size = CInt(folderInfo(i).Length)
            Next
        End Function

        ''' <summary>
        ''' Returns one chunk of a DataSync file, so clients can fetch large exports in pieces.
        ''' PartNo counts from 1, and PartSize is the chunk length in bytes.
        ''' </summary>
        Public Overridable Function DownloadFilePart(ByVal FileName As String, ByVal PartNo As Integer, ByVal PartSize As Integer) As Binary Implements ISmartIMSService.DownloadFilePart
            Dim reply As New Binary

            ' FileShare.Read lets several part downloads of the same file read at once. Example
            ' with a 2,500-byte file and PartSize 1,000: part 1 starts at 0 and returns 1,000
            ' bytes; part 3 starts at 2,000 and returns the last 500. Part 4 gives a length of
            ' -500, and the buffer allocation throws; PartNo 0 gives a negative position, and
            ' setting Position throws.
            Using objReadStream As New FileStream(ResolveDataSyncPath(FileName), FileMode.Open, FileAccess.Read, FileShare.Read)

                'calculate position to copy from
                Dim filePosition As Integer = PartSize * (PartNo - 1)

                'calculate length
                Dim length As Integer = CInt(objReadStream.Length) - filePosition

                'create the buffer
                Dim buffer As Byte() = New Byte(CInt(IIf((length > PartSize), PartSize, length)) - 1) {}

                'set the position
                objReadStream.Position = filePosition

                'read from the stream
                objReadStream.Read(buffer, 0, buffer.Length)

                'write to reply
                reply.Write(buffer, buffer.Length)

            End Using

            ' A part that starts exactly at the end of the file returns an empty Binary, because
            ' the buffer length is then zero.
            Return reply
        End Function

        ''' <summary>
        ''' Reads the whole file into one in-memory Binary. DownloadFilePart is the way to fetch a
        ''' file without holding all of it at once.
        ''' </summary>
        Public Overridable Function DownloadFile(ByVal FileName As String) As Binary Implements ISmartIMSService.DownloadFile
            Dim reply As New Binary
            ' A name that resolves outside the DataSync folder throws UnauthorizedAccessException
            ' before anything is opened. A missing file throws FileNotFoundException from the
            ' FileStream.
            Using objReadStream As New FileStream(ResolveDataSyncPath(FileName), FileMode.Open, FileAccess.Read, FileShare.Read)
                'copy file to reply
                RemObjects.SDK.Helpers.StreamHelpers.CopyStreamToStream(objReadStream, reply)
            End Using
            Return reply
        End Function

        Public Overridable Sub RemoveFile(ByVal FileName As String) Implements ISmartIMSService.RemoveFile
            Dim strFilePath As String = ResolveDataSyncPath(FileName)
            ' A missing file is ignored, so removing the same name twice is not an error. A name
            ' that resolves outside the folder still throws, from ResolveDataSyncPath.
            If File.Exists(strFilePath) Then
                File.Delete(strFilePath)
            End If
        End Sub

#End Region

#Region " Version Info "
        Public Function GetSystemVersion() As String Implements ISmartIMSService.GetSystemVersion
            ' Joins two fixed literals and reads no assembly version attributes, so the text
            ' changes only when these literals are edited.
            Return $"{"2025.1"} Build {"0001"}"
        End Function

#End Region

#Region " Company Info "
        Public Function CheckCompanyInfo() As System.Xml.XmlNode Implements ISmartIMSService.CheckCompanyInfo
            ' Returns the XML node held by the license singleton as it is; the remoting layer
            ' serializes it for the client.
            Return SmartLicenseInfo.Instance.CompanyInfoList
        End Function

#End Region

#Region " Custom Functions "
        ''' <summary>
        ''' Runs SQL on a caller-supplied connection string and returns the rows as an XmlNode
        ''' without schema. The table is named Result, so each row becomes a Result element.
        ''' DataTable.WriteXml puts these under a DocumentElement root when the table is not in a
        ''' DataSet, and SelectSingleNode returns that root.
        ''' </summary>
        Public Function CustomSQLGetXML(ByVal SQL As String, ByVal connString As String) As XmlNode Implements ISmartIMSService.CustomSQLGetXML
            If Not AllowExecuteSQL Then
                Throw New DAException("Execution of SQL has been disabled (CustomSQLGetXML)")
            End If

            Try
                Using SQLConn As New SqlConnection
                    SQLConn.ConnectionString = connString

                    Using daQuery As New SqlDataAdapter(SQL, SQLConn)
                        Using dtQuery As New DataTable()
                            ' Filling a single DataTable loads only the first result set; later
                            ' SELECTs in the batch are not loaded.
                            daQuery.Fill(dtQuery)
                            dtQuery.TableName = "Result"

                            Dim xml As New XmlDocument()
                            Using sw As New StringWriter()
                                dtQuery.WriteXml(sw, XmlWriteMode.IgnoreSchema)
                                ' Round-trips through a string so the rows can be returned as an
                                ' XmlNode, the type this method's signature declares.
                                xml.LoadXml(sw.ToString())
                            End Using

                            Return xml.SelectSingleNode("/DocumentElement")
                        End Using
                    End Using
                End Using

            Catch ex As Exception
                ' Throw with no argument rethrows the same exception with its original stack,
                ' unlike CustomSQLGetData, which passes on only the message.
                Throw
            End Try
        End Function

        ''' <summary>
        ''' Runs a non-query on a caller-supplied connection string, with no transaction and no
        ''' events. Failure comes back in the return value instead of an exception: an empty string
        ''' means success, and anything else is the full ex.ToString() text, with type and stack
        ''' trace.
        ''' </summary>
        Public Function CustomSQLClientCommand(ByVal SQL As String, ByVal connString As String) As String Implements ISmartIMSService.CustomSQLClientCommand
            If Not AllowExecuteSQL Then
                Throw New DAException("Execution of SQL has been disabled (CustomSQLClientCommand)")
            End If

            Dim errMessage As String = String.Empty

            ' The two resources share one Using statement, so at the end the command is disposed
            ' first and the connection after it.
            Using sqlCon As New SqlConnection With {
                    .ConnectionString = connString
                },
                    cmd As New SqlCommand(SQL, sqlCon)
                Try
                    ' Opening inside the Try means an unreachable server or a bad connection
                    ' string also comes back as text rather than as an exception.
                    cmd.Connection.Open()
                    cmd.ExecuteNonQuery()

                Catch ex As Exception
                    errMessage = ex.ToString()

                Finally
                    ' Close on a connection that never opened does nothing, so this line is
                    ' reached without a second error even when Open failed.
                    cmd.Connection.Close()
                End Try

            End Using

            Return errMessage
        End Function

        ''' <summary>
        ''' Follows the same query path as CustomSQLGetXML but returns the XML as a string with the
        ''' schema inline. On any failure the string holds ex.ToString() instead, so a client must
        ''' inspect the content to know which of the two it received.
        ''' </summary>
        Public Function CustomSQLGetXMLString(ByVal SQL As String, ByVal connString As String) As String Implements ISmartIMSService.CustomSQLGetXMLString
            If Not AllowExecuteSQL Then
                Throw New DAException("Execution of SQL has been disabled (CustomSQLGetXMLString)")
            End If

            Dim XMLString As String = String.Empty

            Try
                Using SQLConn As New SqlConnection
                    SQLConn.ConnectionString = connString

                    Using daQuery As New SqlDataAdapter(SQL, SQLConn)
                        Using dtQuery As New DataTable()
                            daQuery.Fill(dtQuery)
                            dtQuery.TableName = "Result"

                            Using sw As New StringWriter()
                                ' WriteSchema puts the column definitions ahead of the rows, so a
                                ' client can ReadXml the string into a DataTable with typed
                                ' columns.
                                dtQuery.WriteXml(sw, XmlWriteMode.WriteSchema)
                                XMLString = sw.ToString()
                            End Using
                        End Using
                    End Using
                End Using

            Catch ex As Exception
                XMLString = ex.ToString()
            End Try

            Return XMLString
        End Function
#End Region

#Region "Backup/Restore functions"
        ''' <summary>
        ''' Makes a full SQL Server backup through SMO of the database behind a named DataAbstract
        ''' connection, into the folder given by DatabaseBackupDirectory. The generated .bak name
        ''' goes back through DatabaseFileName and any failure text through ErrorMessage. The
        ''' Boolean is True only when SqlBackup returned without throwing.
        ''' </summary>
        Function BackupDatabase(ConnectionName As String, ByRef DatabaseFileName As String, ByRef ErrorMessage As String) As Boolean Implements ISmartIMSService.BackupDatabase
            Dim bRet As Boolean = False
            Dim connSTR As String = String.Empty

            ' Looks the name up in the DataAbstract engine's connection manager. For an unknown
            ' name the connection string stays empty and is passed on unchanged.
            Dim cd As ConnectionDefinition = RemObjects.DataAbstract.Server.Engine.ConnectionManager.ConnectionDefinitions.FindItem(ConnectionName)

            If cd IsNot Nothing Then
                connSTR = cd.ConnectionString
            End If
            ' Created before the Try, while all the set-up that can fail runs inside it, so any
            ' SMO or file error ends up in ErrorMessage.
            Dim objBackup As New Microsoft.SqlServer.Management.Smo.Backup

            Try

                ' SmartDBInfo supplies the database name, instance name, credentials and security
                ' mode used in the rest of the method.
                Dim objDBInfo As New SmartDBInfo(connSTR)
                ' Resolving the folder inside the Try means a failure to create the fallback
                ' folder also becomes ErrorMessage.
                Dim DatabaseDirectory As String = DatabaseBackupDirectory()

                ' The name is the database name, an underscore, the eight-digit year-month-day, an
                ' underscore, the six-digit 24-hour time, then .bak. Backups taken in different
                ' seconds therefore get different file names.
                DatabaseFileName = String.Format("{0}_{1}.bak", objDBInfo.DatabaseName, Now.ToString("yyyyMMdd_HHmmss"))

                ' The path is built on the service machine, but SQL Server writes the file itself,
                ' so the folder must also be reachable from the SQL Server instance. That holds
                ' when both run on the same computer.
                Dim destination As String = String.Format("{0}\{1}", DatabaseDirectory, DatabaseFileName)


                Dim objSBConn As ServerConnection
                ' Integrated security connects with the service process's Windows identity;
                ' otherwise the stored SQL login and password are used.
                If objDBInfo.IsIntegratedSecurity Then
                    objSBConn = New Microsoft.SqlServer.Management.Common.ServerConnection(objDBInfo.InstanceName)
                Else
                    objSBConn = New Microsoft.SqlServer.Management.Common.ServerConnection(objDBInfo.InstanceName, objDBInfo.UserName, objDBInfo.Password)
                End If

                'Set the backup timeout to 600 minutes or 10 hours
                objSBConn.StatementTimeout = (600 * 60)

                'Create server object for database backup
                Dim objServer As New Microsoft.SqlServer.Management.Smo.Server(objSBConn)
                ' Reset before any progress event arrives, so a poll during start-up does not show
                ' the previous backup's final percent.
                FDatabaseBackupProgress = 0

                'Set Backup action to datebase
                objBackup.Action = Microsoft.SqlServer.Management.Smo.BackupActionType.Database

                'Set backup set name
                objBackup.BackupSetName = String.Format("{0} Backup", objDBInfo.DatabaseName)

                'Set backup set description
                objBackup.BackupSetDescription = String.Format("Full backup of {0}", objDBInfo.DatabaseName)

                'Set backup database
                objBackup.Database = objDBInfo.DatabaseName

                ' The device, options and progress handler must all be set before SqlBackup. That
                ' call runs synchronously and returns only when the backup has finished.
                With objBackup

                    'Add backup device
                    .Devices.AddDevice(destination, Microsoft.SqlServer.Management.Smo.DeviceType.File)

                    'Set incremental backup to false
                    .Incremental = False

                    'Truncate logs        
                    .LogTruncation = Microsoft.SqlServer.Management.Smo.BackupTruncateLogType.Truncate

                    'Add the notify event 
                    .PercentCompleteNotification = 1
                    ' A PercentCompleteNotification of 1 asks SMO for an event at every percent.
                    ' Each call builds a new Backup object, so the handler is attached once per
                    ' backup.
                    AddHandler .PercentComplete, AddressOf ProgressEventHandler

                    ' By default SQL Server appends a new backup set to an existing file. Deleting
                    ' the file first keeps exactly one backup in each .bak file.
                    If System.IO.File.Exists(destination) = True Then
                        System.IO.File.Delete(destination)
                    End If

                    'Start backup
                    .SqlBackup(objServer)
                End With

                ' Cleared on success because ErrorMessage is ByRef and may still hold the caller's
                ' earlier text.
                ErrorMessage = String.Empty
                bRet = True

            Catch ex As Exception
                ' Only the top-level message is kept; the text of any inner exceptions is not
                ' included.
                ErrorMessage = ex.Message
                bRet = False
            End Try

            Return bRet
        End Function
        ''' <summary>
        ''' DoEvents pumps the host's message queue so a windowed host stays responsive. The percent
        ''' is then stored in the shared field, where DatabaseBackupProgress reports it to other
        ''' callers.
        ''' </summary>
        Public Sub ProgressEventHandler(sender As Object, e As Microsoft.SqlServer.Management.Smo.PercentCompleteEventArgs)
            Application.DoEvents()
            FDatabaseBackupProgress = e.Percent
        End Sub

        ''' <summary>
        ''' Picks where .bak files go: a fixed preferred folder on drive C if it exists or can be
        ''' created, otherwise a backup subfolder beside the service executable.
        ''' </summary>
        Public Function DatabaseBackupDirectory() As String Implements ISmartIMSService.DatabaseBackupDirectory

            Dim FolderPath As String = String.Empty
            Dim CheckCFolderExists As Boolean = False

            Dim PreferFolderPath As String = "C:\EldeNix\DynaMod Database Backup"

            'Check C:\EldeNix\DynaMod Database Backup Folder Exists
            If Not IO.Directory.Exists(PreferFolderPath) Then
                Try
                    ' Creation failures, such as missing rights on drive C, are swallowed here;
                    ' the Exists check that follows decides the outcome instead.
                    IO.Directory.CreateDirectory(PreferFolderPath)
                Catch ex As Exception
                End Try
                ' The folder is checked again after the attempt, so one created by another process
                ' in the meantime also counts.
                If IO.Directory.Exists(PreferFolderPath) Then
                    CheckCFolderExists = True
                Else
                    CheckCFolderExists = False
                End If
            Else
                CheckCFolderExists = True
            End If

            'Use the C:\EldeNix\DynaMod Database Backup.
            If CheckCFolderExists Then
                FolderPath = PreferFolderPath
            Else
                'Use the same folder with the application server file.
                FolderPath = Application.StartupPath & "\DynaMod Database Backup"
                ' Creating the fallback folder is not wrapped in Try, so a failure here reaches
                ' the caller as an exception.
                If Not IO.Directory.Exists(FolderPath) Then
                    IO.Directory.CreateDirectory(FolderPath)
                End If

            End If

            Return FolderPath
        End Function

        Function DatabaseBackupProgress() As Integer Implements ISmartIMSService.DatabaseBackupProgress
            ' Polled by clients from a separate call while a backup runs, because BackupDatabase
            ' does not return until the backup has finished. Values run from 0 to 100, and the
            ' last one stays until the next backup resets it.
            Return FDatabaseBackupProgress
        End Function
#End Region

#Region " Event Trigger Code (Replacement for BTriggerHandler) "

        ''' <summary>
        ''' Attached to the base ProcessError event with an empty body, so this handler changes
        ''' nothing about how delta errors are processed.
        ''' </summary>
        Private Sub SmartIMSService_ProcessError(ByVal sender As Object, ByVal e As RemObjects.DataAbstract.Server.DeltaChangeErrorEventArgs) Handles MyBase.ProcessError

        End Sub

#End Region

        ''' <summary>
        ''' This and the two handlers below are attached to the base update-data events but have
        ''' empty bodies, so update batches proceed without any extra step here.
        ''' </summary>
        Private Sub SmartIMSService_BeforeUpdateData(ByVal sender As RemObjects.DataAbstract.Server.DataAbstractService, ByVal e As RemObjects.DataAbstract.Server.DataAbstractServiceUpdateDataEventArgs) Handles MyBase.BeforeUpdateData

        End Sub

        Private Sub SmartIMSService_UpdateDataError(ByVal sender As RemObjects.DataAbstract.Server.DataAbstractService, ByVal e As RemObjects.DataAbstract.Server.DataAbstractServiceUpdateDataEventArgs) Handles MyBase.UpdateDataError

        End Sub

        Private Sub SmartIMSService_AfterUpdateData(ByVal sender As RemObjects.DataAbstract.Server.DataAbstractService, ByVal e As RemObjects.DataAbstract.Server.DataAbstractServiceUpdateDataEventArgs) Handles MyBase.AfterUpdateData

        End Sub

#Region "User's EInvoice code"

        ''' <summary>
        ''' Writes buyer registration and address details for one document, found by type and
        ''' number, through pfAcEInvoiceTransactionM_UpdateBuyerInfo on a separate SqlConnection.
        ''' Returns True when the procedure ran without error, and False on any exception, which is
        ''' discarded.
        ''' </summary>
        Public Overridable Function DoEInvoiceUpdateBuyerInfo(ByVal DocumentType As String, ByVal DocumentNumber As String,
                                           ByVal EInvoiceRegName As String, ByVal EInvoiceRegTIN As String,
                                           ByVal EInvoiceRegNumber As String, ByVal EInvoiceIsMalaysian As String,
                                           ByVal EInvoiceRegType As String, ByVal EInvoiceRegNumber_NRIC As String,
                                           ByVal EInvoiceRegNumber_PASSPORT As String, ByVal EInvoiceRegNumber_BRN As String,
                                           ByVal EInvoiceRegNumber_ARMY As String, ByVal EInvoiceRegSSTNumber As String,
                                           ByVal EInvoiceRegEmail As String, ByVal EInvoiceRegContactNumber As String,
                                           ByVal EInvoiceAddressLine0 As String, ByVal EInvoiceAddressLine1 As String,
                                           ByVal EInvoiceAddressLine2 As String, ByVal EInvoiceAddressPostalZone As String,
                                           ByVal EInvoiceAddressCityName As String, ByVal AcEInvoiceAddressStateID As String,
                                           ByVal AcEInvoiceAddressCountryID As String) As Boolean Implements ISmartIMSService.DoEInvoiceUpdateBuyerInfo

            Dim Success As Boolean = False
            Dim strConnString As String
            ' Same DataAbstract-to-SqlClient keyword rewrite as CustomSQLGetDataset. It reads
            ' Me.Connection, so the session's DataAbstract connection must already have been
            ' acquired.
            strConnString = Me.Connection.ConnectionString.Replace("MSSQL.NET?Server=", "Data Source=").Replace("Database=", "Initial Catalog=").Replace("UserID=", "User ID=")

            Using SQLConn As New SqlConnection
                SQLConn.ConnectionString = strConnString

                Try
                    SQLConn.Open()

                    Dim command As SqlCommand = New SqlCommand()
                    command.Connection = SQLConn
                    command.CommandType = CommandType.Text
                    command.CommandTimeout = 7200
                    ' The EXEC passes its arguments by position, so the order of the @ names in
                    ' this text must match the procedure's parameter list. The names only tie each
                    ' placeholder to the value added below.
                    command.CommandText = "EXEC pfAcEInvoiceTransactionM_UpdateBuyerInfo @DocumentType, @DocumentNumber, @EInvoiceRegName, @EInvoiceRegTIN, @EInvoiceRegNumber, @EInvoiceIsMalaysian, @EInvoiceRegType, @EInvoiceRegNumber_NRIC, @EInvoiceRegNumber_PASSPORT, @EInvoiceRegNumber_BRN, @EInvoiceRegNumber_ARMY, @EInvoiceRegSSTNumber, @EInvoiceRegEmail, @EInvoiceRegContactNumber, @EInvoiceAddressLine0, @EInvoiceAddressLine1, @EInvoiceAddressLine2, @EInvoiceAddressPostalZone, @EInvoiceAddressCityName, @AcEInvoiceAddressStateID, @AcEInvoiceAddressCountryID"
                    ' Names are added without the @ prefix, which SqlClient accepts, and
                    ' AddWithValue types each String as NVarChar. A Nothing argument makes a
                    ' parameter with no value, which SqlClient does not send, so the EXEC fails
                    ' and the method returns False.
                    command.Parameters.AddWithValue("DocumentType", DocumentType)
                    command.Parameters.AddWithValue("DocumentNumber", DocumentNumber)
                    command.Parameters.AddWithValue("EInvoiceRegName", EInvoiceRegName)
                    command.Parameters.AddWithValue("EInvoiceRegTIN", EInvoiceRegTIN)
                    command.Parameters.AddWithValue("EInvoiceRegNumber", EInvoiceRegNumber)
                    command.Parameters.AddWithValue("EInvoiceIsMalaysian", EInvoiceIsMalaysian)
                    command.Parameters.AddWithValue("EInvoiceRegType", EInvoiceRegType)
                    command.Parameters.AddWithValue("EInvoiceRegNumber_NRIC", EInvoiceRegNumber_NRIC)
                    command.Parameters.AddWithValue("EInvoiceRegNumber_PASSPORT", EInvoiceRegNumber_PASSPORT)
                    command.Parameters.AddWithValue("EInvoiceRegNumber_BRN", EInvoiceRegNumber_BRN)
                    command.Parameters.AddWithValue("EInvoiceRegNumber_ARMY", EInvoiceRegNumber_ARMY)
                    command.Parameters.AddWithValue("EInvoiceRegSSTNumber", EInvoiceRegSSTNumber)
                    command.Parameters.AddWithValue("EInvoiceRegEmail", EInvoiceRegEmail)
                    command.Parameters.AddWithValue("EInvoiceRegContactNumber", EInvoiceRegContactNumber)
                    command.Parameters.AddWithValue("EInvoiceAddressLine0", EInvoiceAddressLine0)
                    command.Parameters.AddWithValue("EInvoiceAddressLine1", EInvoiceAddressLine1)
                    command.Parameters.AddWithValue("EInvoiceAddressLine2", EInvoiceAddressLine2)
                    command.Parameters.AddWithValue("EInvoiceAddressPostalZone", EInvoiceAddressPostalZone)
                    command.Parameters.AddWithValue("EInvoiceAddressCityName", EInvoiceAddressCityName)
                    command.Parameters.AddWithValue("AcEInvoiceAddressStateID", AcEInvoiceAddressStateID)
                    command.Parameters.AddWithValue("AcEInvoiceAddressCountryID", AcEInvoiceAddressCountryID)
                    ' Success only means no exception occurred. Rows affected are not checked, so
                    ' an unknown document still returns True unless the procedure raises an error.
                    command.ExecuteNonQuery()

                    Success = True

                Catch ex As Exception
                    Success = False

                Finally
                    SQLConn.Close()

                End Try

            End Using

            Return Success

        End Function

        ''' <summary>
        ''' Builds the report data for one document: a master procedure and a detail procedure fill
        ''' MasterData and DetailData, and both tables are returned as DataSet XML with schema
        ''' inside a Binary. Unlike the Boolean e-invoice members, this one catches no errors, so
        ''' they reach the client.
        ''' </summary>
        Public Overridable Function DoEInvoiceGetEInvoiceReportData(ByVal DocumentType As String, ByVal DocumentNumber As String) As Binary Implements ISmartIMSService.DoEInvoiceGetEInvoiceReportData
            Dim reply As New Binary

            Dim strConnString As String
            strConnString = Me.Connection.ConnectionString.Replace("MSSQL.NET?Server=", "Data Source=").Replace("Database=", "Initial Catalog=").Replace("UserID=", "User ID=")

            Using SQLConn As New SqlConnection
                SQLConn.ConnectionString = strConnString

                ' Opened once, up front. Fill leaves an already open connection open, so both
                ' adapters reuse it, and the Using block closes it at the end.
                SQLConn.Open()

                Dim command_data As SqlCommand = New SqlCommand()

                Dim dataset As DataSet = New DataSet("RemoteData")
                Dim dtMaster_Data As DataTable = New DataTable("MasterData")
                Dim dtDetail_Data As DataTable = New DataTable("DetailData")

                command_data.Connection = SQLConn
                command_data.CommandText = "EXEC pfims73200AcEInvoiceTransactionM_ForPOS @DocumentType, @DocumentNumber"
                command_data.CommandTimeout = 7200
                command_data.CommandType = CommandType.Text
                ' The same two arguments feed both procedures, so the master and detail rows
                ' always describe the same document.
                command_data.Parameters.AddWithValue("DocumentType", DocumentType)
                command_data.Parameters.AddWithValue("DocumentNumber", DocumentNumber)

                Dim command_data_items As SqlCommand = New SqlCommand()
                command_data_items.Connection = SQLConn
                command_data_items.CommandText = "EXEC pfims73200AcEInvoiceTransactionD_ForPOS @DocumentType, @DocumentNumber"
                command_data_items.CommandTimeout = 7200
                command_data_items.CommandType = CommandType.Text
                command_data_items.Parameters.AddWithValue("DocumentType", DocumentType)
                command_data_items.Parameters.AddWithValue("DocumentNumber", DocumentNumber)

                Using command_data_adapter As SqlDataAdapter = New SqlDataAdapter(command_data)
                    command_data_adapter.SelectCommand.CommandTimeout = 7200
                    command_data_adapter.Fill(dtMaster_Data)
                End Using

                Using command_data_adapter_items As SqlDataAdapter = New SqlDataAdapter(command_data_items)
                    command_data_adapter_items.SelectCommand.CommandTimeout = 7200
                    command_data_adapter_items.Fill(dtDetail_Data)
                End Using

                ' The tables are added with no DataRelation between them.
                dataset.Tables.Add(dtMaster_Data)
                dataset.Tables.Add(dtDetail_Data)


                ' Create the MemoryStream.
                Using objMemoryStream As New MemoryStream()

                    ' Write schema to XML format.
                    dataset.WriteXml(objMemoryStream, XmlWriteMode.WriteSchema)

                    ' Reset Stream position.
                    objMemoryStream.Position = 0

                    ' Return Memory Stream data as Binary
                    RemObjects.SDK.Helpers.StreamHelpers.CopyStreamToStream(objMemoryStream, reply)
                End Using

            End Using

            Return reply

        End Function

        ''' <summary>
        ''' Reads the first row of the status procedure into the four ByRef outputs and returns
        ''' True. With no row it returns False and leaves the outputs untouched; an error after some
        ''' assignments returns False with the outputs partly set.
        ''' </summary>
        Public Overridable Function DoEInvoiceGetDocumentStatus(ByVal DocumentType As String, ByVal DocumentNumber As String, ByRef AcEInvoiceDocumentFlowID As String, ByRef AcEInvoiceDocumentStatusID As String, ByRef AcEInvoiceDocumentOverallStatusID As String, ByRef EInvoiceValidationLink As String) As Boolean Implements ISmartIMSService.DoEInvoiceGetDocumentStatus
            Dim Success As Boolean = False
            Dim strMasterData As DataTable = New DataTable("MasterData")
            Dim strConnString As String

            strConnString = Me.Connection.ConnectionString.Replace("MSSQL.NET?Server=", "Data Source=").Replace("Database=", "Initial Catalog=").Replace("UserID=", "User ID=")

            Try
                Using SQLConn As New SqlConnection

                    SQLConn.ConnectionString = strConnString

                    SQLConn.Open()

                    Dim command_Data_Master As SqlCommand = New SqlCommand()

                    command_Data_Master.Connection = SQLConn
                    command_Data_Master.CommandText = "EXEC pfAcEInvoiceTransactionM_GetDocumentStatus @DocumentType, @DocumentNumber"
                    command_Data_Master.CommandTimeout = 7200
                    command_Data_Master.CommandType = CommandType.Text
                    command_Data_Master.Parameters.AddWithValue("DocumentType", DocumentType)
                    command_Data_Master.Parameters.AddWithValue("DocumentNumber", DocumentNumber)

                    Using command_Data_Master_Adapter As SqlDataAdapter = New SqlDataAdapter(command_Data_Master)

                        command_Data_Master_Adapter.SelectCommand.CommandTimeout = 7200
                        command_Data_Master_Adapter.Fill(strMasterData)

                    End Using

                    ' Only the first row is used; any further rows from the procedure are ignored.
                    If (strMasterData.Rows.Count > 0) Then

                        With strMasterData.Rows(0)
                            ' ToString on a database NULL gives an empty string, so a missing
                            ' status arrives as empty text, not Nothing. A column absent from the
                            ' result throws, and the method returns False.
                            AcEInvoiceDocumentFlowID = .Item("AcEInvoiceDocumentFlowID").ToString
                            AcEInvoiceDocumentStatusID = .Item("AcEInvoiceDocumentStatusID").ToString
                            AcEInvoiceDocumentOverallStatusID = .Item("AcEInvoiceDocumentOverallStatusID").ToString
                            EInvoiceValidationLink = .Item("EInvoiceValidationLink").ToString

                        End With

                        Success = True

                    End If

                End Using

            Catch ex As Exception
                Success = False

            End Try

            Return Success
        End Function

        ''' <summary>
        ''' Sets the flow ID of one document through a test procedure. Returns True when the
        ''' procedure ran without error, and False on any exception.
        ''' </summary>
        Public Overridable Function DoEInvoiceTestSetDocumentFlow(ByVal DocumentType As String, ByVal DocumentNumber As String, ByVal AcEInvoiceDocumentFlowID As String) As Boolean Implements ISmartIMSService.DoEInvoiceTestSetDocumentFlow
            Dim Success As Boolean = False
            Dim strConnString As String

            strConnString = Me.Connection.ConnectionString.Replace("MSSQL.NET?Server=", "Data Source=").Replace("Database=", "Initial Catalog=").Replace("UserID=", "User ID=")

            Try
                Using SQLConn As New SqlConnection

                    SQLConn.ConnectionString = strConnString

                    SQLConn.Open()

                    Dim command As SqlCommand = New SqlCommand()

                    command.Connection = SQLConn
                    command.CommandText = "EXEC pfAcEInvoiceTransactionM_Test_SetDocumentFlow @DocumentType, @DocumentNumber, @AcEInvoiceDocumentFlowID"
                    command.CommandTimeout = 7200
                    command.CommandType = CommandType.Text
                    command.Parameters.AddWithValue("DocumentType", DocumentType)
                    command.Parameters.AddWithValue("DocumentNumber", DocumentNumber)
                    command.Parameters.AddWithValue("AcEInvoiceDocumentFlowID", AcEInvoiceDocumentFlowID)
                    command.ExecuteNonQuery()

                    Success = True

                End Using

            Catch ex As Exception
                Success = False

            End Try

            Return Success
        End Function

        ''' <summary>
        ''' Records the outcome of a document submission: all request, response, rejection and
        ''' process-log fields go to pfAcEInvoiceTransactionM_SubmitDocument_Update in one call.
        ''' Returns True when it ran without error.
        ''' </summary>
        Public Overridable Function DoEInvoiceActions_SubmitDocument_UpdateData(ByVal AcEInvoiceTransactionMID As String, ByVal AcEInvoiceDocumentFlowID As String, ByVal AcEInvoiceDocumentStatusID As String, ByVal AcEInvoiceDocumentOverallStatusID As String,
                                                             ByVal EInvoiceSubmissionUUID As String, ByVal EInvoiceValidationUUID As String, ByVal EInvoiceSubmissionDocumentUUID As String,
                                                             ByVal EInvoiceSubmissionDocumentInvoiceCodeNumber As String, ByVal EInvoiceSubmissionDocumentIsRejected As String, ByVal EInvoiceSubmissionDocumentRejectedErrorCode As String,
                                                             ByVal EInvoiceSubmissionDocumentRejectedErrorMessage As String, ByVal EInvoiceSubmissionDocumentRejectedErrorTarget As String, ByVal EInvoiceSubmissionDocumentRejectedErrorDetails As String,
                                                             ByVal EInvoiceSubmissionRequestDate As Date, ByVal EInvoiceSubmissionRequestBy As String, ByVal EInvoiceSubmissionRequestBody As String,
                                                             ByVal EInvoiceSubmissionResponseDate As Date, ByVal EInvoiceSubmissionResponseBy As String, ByVal EInvoiceSubmissionResponseBody As String,
                                                             ByVal EInvoiceSubmissionResponseIsError As String, ByVal EInvoiceSubmissionResponseErrorHttpStatusCode As String, ByVal EInvoiceSubmissionResponseErrorCode As String,
                                                             ByVal EInvoiceSubmissionResponseErrorMessage As String, ByVal EInvoiceSubmissionResponseErrorTarget As String, ByVal EInvoiceSubmissionResponseErrorDetails As String,
                                                             ByVal EInvoiceProcessLog As String, ByVal EInvoiceProcessBy As String, ByVal EInvoiceProcessName As String,
                                                             ByVal EInvoiceProcessStartDate As Date, ByVal EInvoiceProcessEndDate As Date) As Boolean Implements ISmartIMSService.DoEInvoiceActions_SubmitDocument_UpdateData

            Dim Success As Boolean = False
            Dim strConnString As String

            strConnString = Me.Connection.ConnectionString.Replace("MSSQL.NET?Server=", "Data Source=").Replace("Database=", "Initial Catalog=").Replace("UserID=", "User ID=")

            Try
                Using SQLConn As New SqlConnection

                    SQLConn.ConnectionString = strConnString
                    SQLConn.Open()

                    Dim command As SqlCommand = New SqlCommand()

                    command.Connection = SQLConn
                    command.CommandText = "EXEC pfAcEInvoiceTransactionM_SubmitDocument_Update @AcEInvoiceTransactionMID, @AcEInvoiceDocumentFlowID, @AcEInvoiceDocumentStatusID, @AcEInvoiceDocumentOverallStatusID, @EInvoiceSubmissionUUID, @EInvoiceValidationUUID, @EInvoiceSubmissionDocumentUUID, @EInvoiceSubmissionDocumentInvoiceCodeNumber, @EInvoiceSubmissionDocumentIsRejected, @EInvoiceSubmissionDocumentRejectedErrorCode, @EInvoiceSubmissionDocumentRejectedErrorMessage, @EInvoiceSubmissionDocumentRejectedErrorTarget, @EInvoiceSubmissionDocumentRejectedErrorDetails, @EInvoiceSubmissionRequestDate, @EInvoiceSubmissionRequestBy, @EInvoiceSubmissionRequestBody, @EInvoiceSubmissionResponseDate, @EInvoiceSubmissionResponseBy, @EInvoiceSubmissionResponseBody, @EInvoiceSubmissionResponseIsError, @EInvoiceSubmissionResponseErrorHttpStatusCode, @EInvoiceSubmissionResponseErrorCode, @EInvoiceSubmissionResponseErrorMessage, @EInvoiceSubmissionResponseErrorTarget, @EInvoiceSubmissionResponseErrorDetails, @EInvoiceProcessLog, @EInvoiceProcessBy, @EInvoiceProcessName, @EInvoiceProcessStartDate, @EInvoiceProcessEndDate"
                    command.CommandTimeout = 7200
                    command.CommandType = CommandType.Text
                    command.Parameters.AddWithValue("AcEInvoiceTransactionMID", AcEInvoiceTransactionMID)
                    command.Parameters.AddWithValue("AcEInvoiceDocumentFlowID", AcEInvoiceDocumentFlowID)
                    command.Parameters.AddWithValue("AcEInvoiceDocumentStatusID", AcEInvoiceDocumentStatusID)
                    command.Parameters.AddWithValue("AcEInvoiceDocumentOverallStatusID", AcEInvoiceDocumentOverallStatusID)
                    command.Parameters.AddWithValue("EInvoiceSubmissionUUID", EInvoiceSubmissionUUID)
                    command.Parameters.AddWithValue("EInvoiceValidationUUID", EInvoiceValidationUUID)
                    command.Parameters.AddWithValue("EInvoiceSubmissionDocumentUUID", EInvoiceSubmissionDocumentUUID)
                    command.Parameters.AddWithValue("EInvoiceSubmissionDocumentInvoiceCodeNumber", EInvoiceSubmissionDocumentInvoiceCodeNumber)
                    command.Parameters.AddWithValue("EInvoiceSubmissionDocumentIsRejected", EInvoiceSubmissionDocumentIsRejected)
                    command.Parameters.AddWithValue("EInvoiceSubmissionDocumentRejectedErrorCode", EInvoiceSubmissionDocumentRejectedErrorCode)
                    command.Parameters.AddWithValue("EInvoiceSubmissionDocumentRejectedErrorMessage", EInvoiceSubmissionDocumentRejectedErrorMessage)
                    command.Parameters.AddWithValue("EInvoiceSubmissionDocumentRejectedErrorTarget", EInvoiceSubmissionDocumentRejectedErrorTarget)
                    command.Parameters.AddWithValue("EInvoiceSubmissionDocumentRejectedErrorDetails", EInvoiceSubmissionDocumentRejectedErrorDetails)
                    ' Dates are passed as given, and AddWithValue types them as SQL datetime. A
                    ' default Date, year 1, is below datetime's 1753 minimum, so the command
                    ' throws and the method returns False. GetSubmission_UpdateData maps several
                    ' such dates to NULL instead.
                    command.Parameters.AddWithValue("EInvoiceSubmissionRequestDate", EInvoiceSubmissionRequestDate)
                    command.Parameters.AddWithValue("EInvoiceSubmissionRequestBy", EInvoiceSubmissionRequestBy)
                    command.Parameters.AddWithValue("EInvoiceSubmissionRequestBody", EInvoiceSubmissionRequestBody)
                    command.Parameters.AddWithValue("EInvoiceSubmissionResponseDate", EInvoiceSubmissionResponseDate)
                    command.Parameters.AddWithValue("EInvoiceSubmissionResponseBy", EInvoiceSubmissionResponseBy)
                    command.Parameters.AddWithValue("EInvoiceSubmissionResponseBody", EInvoiceSubmissionResponseBody)
                    command.Parameters.AddWithValue("EInvoiceSubmissionResponseIsError", EInvoiceSubmissionResponseIsError)
                    command.Parameters.AddWithValue("EInvoiceSubmissionResponseErrorHttpStatusCode", EInvoiceSubmissionResponseErrorHttpStatusCode)
                    command.Parameters.AddWithValue("EInvoiceSubmissionResponseErrorCode", EInvoiceSubmissionResponseErrorCode)
                    command.Parameters.AddWithValue("EInvoiceSubmissionResponseErrorMessage", EInvoiceSubmissionResponseErrorMessage)
                    command.Parameters.AddWithValue("EInvoiceSubmissionResponseErrorTarget", EInvoiceSubmissionResponseErrorTarget)
                    command.Parameters.AddWithValue("EInvoiceSubmissionResponseErrorDetails", EInvoiceSubmissionResponseErrorDetails)
                    command.Parameters.AddWithValue("EInvoiceProcessLog", EInvoiceProcessLog)
                    command.Parameters.AddWithValue("EInvoiceProcessBy", EInvoiceProcessBy)
                    command.Parameters.AddWithValue("EInvoiceProcessName", EInvoiceProcessName)
                    command.Parameters.AddWithValue("EInvoiceProcessStartDate", EInvoiceProcessStartDate)
                    command.Parameters.AddWithValue("EInvoiceProcessEndDate", EInvoiceProcessEndDate)
                    command.ExecuteNonQuery()

                    Success = True

                End Using

            Catch ex As Exception
                Success = False

            End Try

            Return Success
        End Function

        ''' <summary>
        ''' Records the result of a get-submission step: validation details, request and response
        ''' data and per-document output fields go to pfAcEInvoiceTransactionM_GetSubmission_Update
        ''' in one call. Returns True when it ran without error.
        ''' </summary>
        Public Overridable Function DoEInvoiceActions_GetSubmission_UpdateData(ByVal AcEInvoiceTransactionMID As String, ByVal AcEInvoiceDocumentFlowID As String,
                                                            ByVal AcEInvoiceDocumentStatusID As String, ByVal AcEInvoiceDocumentOverallStatusID As String, ByVal EInvoiceSubmissionUUID As String,
                                                            ByVal EInvoiceValidationUUID As String, ByVal EInvoiceValidationDateTime As DateTime, ByVal EInvoiceValidationDate As DateTime,
                                                            ByVal EInvoiceValidationLink As String, ByVal EInvoiceGetSubmissionRequestDate As Date, ByVal EInvoiceGetSubmissionRequestBy As String,
                                                            ByVal EInvoiceGetSubmissionRequestBody As String, ByVal EInvoiceGetSubmissionResponseDate As Date, ByVal EInvoiceGetSubmissionResponseBy As String,
                                                            ByVal EInvoiceGetSubmissionResponseBody As String, ByVal EInvoiceGetSubmissionResponseIsError As String,
                                                            ByVal EInvoiceGetSubmissionResponseErrorHttpStatusCode As String, ByVal EInvoiceGetSubmissionResponseErrorCode As String,
                                                            ByVal EInvoiceGetSubmissionResponseErrorMessage As String, ByVal EInvoiceGetSubmissionResponseErrorTarget As String,
                                                            ByVal EInvoiceGetSubmissionResponseErrorDetails As String, ByVal EInvoiceGetSubmissionOutputSubmissionUUID As String,
                                                            ByVal EInvoiceGetSubmissionOutputDocumentCount As Integer, ByVal EInvoiceGetSubmissionOutputDateTimeReceived As DateTime,
                                                            ByVal EInvoiceGetSubmissionOutputOverallStatus As String, ByVal EInvoiceGetSubmissionOutputDocumentUUID As String,
                                                            ByVal EInvoiceGetSubmissionOutputDocumentSubmissionUUID As String, ByVal EInvoiceGetSubmissionOutputDocumentLongID As String,
                                                            ByVal EInvoiceGetSubmissionOutputDocumentInternalID As String, ByVal EInvoiceGetSubmissionOutputDocumentTypeName As String,
                                                            ByVal EInvoiceGetSubmissionOutputDocumentTypeVersionName As String, ByVal EInvoiceGetSubmissionOutputDocumentIssuerTIN As String,
                                                            ByVal EInvoiceGetSubmissionOutputDocumentIssuerName As String, ByVal EInvoiceGetSubmissionOutputDocumentReceiverID As String,
                                                            ByVal EInvoiceGetSubmissionOutputDocumentReceiverName As String, ByVal EInvoiceGetSubmissionOutputDocumentDateTimeIssued As DateTime,
                                                            ByVal EInvoiceGetSubmissionOutputDocumentDateTimeReceived As DateTime, ByVal EInvoiceGetSubmissionOutputDocumentDateTimeValidated As DateTime,
                                                            ByVal EInvoiceGetSubmissionOutputDocumentTotalSales As Decimal, ByVal EInvoiceGetSubmissionOutputDocumentTotalDiscount As Decimal,
                                                            ByVal EInvoiceGetSubmissionOutputDocumentNetAmount As Decimal, ByVal EInvoiceGetSubmissionOutputDocumentTotal As Decimal,
                                                            ByVal EInvoiceGetSubmissionOutputDocumentStatus As String, ByVal EInvoiceGetSubmissionOutputCancelDateTime As Date,
                                                            ByVal EInvoiceGetSubmissionOutputRejectRequestDateTime As Date, ByVal EInvoiceGetSubmissionOutputDocumentStatusReason As String,
                                                            ByVal EInvoiceGetSubmissionOutputDocumentCreatedByUserID As String, ByVal EInvoiceProcessLog As String,
                                                            ByVal EInvoiceProcessBy As String, ByVal EInvoiceProcessName As String, ByVal EInvoiceProcessStartDate As Date,
                                                            ByVal EInvoiceProcessEndDate As Date) As Boolean Implements ISmartIMSService.DoEInvoiceActions_GetSubmission_UpdateData

            Dim Success As Boolean = False
            Dim strConnString As String

            strConnString = Me.Connection.ConnectionString.Replace("MSSQL.NET?Server=", "Data Source=").Replace("Database=", "Initial Catalog=").Replace("UserID=", "User ID=")

            Try
                Using SQLConn As New SqlConnection

                    SQLConn.ConnectionString = strConnString
                    SQLConn.Open()

                    Dim command As SqlCommand = New SqlCommand()
                    command.Connection = SQLConn
                    command.CommandText = "EXEC pfAcEInvoiceTransactionM_GetSubmission_Update @AcEInvoiceTransactionMID, @AcEInvoiceDocumentFlowID, @AcEInvoiceDocumentStatusID, @AcEInvoiceDocumentOverallStatusID, @EInvoiceSubmissionUUID, @EInvoiceValidationUUID, @EInvoiceValidationDateTime, @EInvoiceValidationDate, @EInvoiceValidationLink, @EInvoiceGetSubmissionRequestDate, @EInvoiceGetSubmissionRequestBy, @EInvoiceGetSubmissionRequestBody, @EInvoiceGetSubmissionResponseDate, @EInvoiceGetSubmissionResponseBy, @EInvoiceGetSubmissionResponseBody, @EInvoiceGetSubmissionResponseIsError, @EInvoiceGetSubmissionResponseErrorHttpStatusCode, @EInvoiceGetSubmissionResponseErrorCode, @EInvoiceGetSubmissionResponseErrorMessage, @EInvoiceGetSubmissionResponseErrorTarget, @EInvoiceGetSubmissionResponseErrorDetails, @EInvoiceGetSubmissionOutputSubmissionUUID, @EInvoiceGetSubmissionOutputDocumentCount, @EInvoiceGetSubmissionOutputDateTimeReceived, @EInvoiceGetSubmissionOutputOverallStatus, @EInvoiceGetSubmissionOutputDocumentUUID, @EInvoiceGetSubmissionOutputDocumentSubmissionUUID, @EInvoiceGetSubmissionOutputDocumentLongID, @EInvoiceGetSubmissionOutputDocumentInternalID, @EInvoiceGetSubmissionOutputDocumentTypeName, @EInvoiceGetSubmissionOutputDocumentTypeVersionName, @EInvoiceGetSubmissionOutputDocumentIssuerTIN, @EInvoiceGetSubmissionOutputDocumentIssuerName, @EInvoiceGetSubmissionOutputDocumentReceiverID, @EInvoiceGetSubmissionOutputDocumentReceiverName, @EInvoiceGetSubmissionOutputDocumentDateTimeIssued, @EInvoiceGetSubmissionOutputDocumentDateTimeReceived, @EInvoiceGetSubmissionOutputDocumentDateTimeValidated, @EInvoiceGetSubmissionOutputDocumentTotalSales, @EInvoiceGetSubmissionOutputDocumentTotalDiscount, @EInvoiceGetSubmissionOutputDocumentNetAmount, @EInvoiceGetSubmissionOutputDocumentTotal, @EInvoiceGetSubmissionOutputDocumentStatus, @EInvoiceGetSubmissionOutputCancelDateTime, @EInvoiceGetSubmissionOutputRejectRequestDateTime, @EInvoiceGetSubmissionOutputDocumentStatusReason, @EInvoiceGetSubmissionOutputDocumentCreatedByUserID, @EInvoiceProcessLog, @EInvoiceProcessBy, @EInvoiceProcessName, @EInvoiceProcessStartDate, @EInvoiceProcessEndDate"
                    command.CommandTimeout = 7200
                    command.CommandType = CommandType.Text
                    command.Parameters.AddWithValue("AcEInvoiceTransactionMID", AcEInvoiceTransactionMID)
                    command.Parameters.AddWithValue("AcEInvoiceDocumentFlowID", AcEInvoiceDocumentFlowID)
                    command.Parameters.AddWithValue("AcEInvoiceDocumentStatusID", AcEInvoiceDocumentStatusID)
                    command.Parameters.AddWithValue("AcEInvoiceDocumentOverallStatusID", AcEInvoiceDocumentOverallStatusID)
                    command.Parameters.AddWithValue("EInvoiceSubmissionUUID", EInvoiceSubmissionUUID)
                    command.Parameters.AddWithValue("EInvoiceValidationUUID", EInvoiceValidationUUID)

                    ' IsDate is always True for a Date argument, so the inner test makes the
                    ' choice. The default Date, year 1, prints with 0001 in four-digit-year
                    ' formats and is sent as DBNull, so the column stores NULL instead of failing
                    ' the datetime range. Example: a validation time the caller never set becomes
                    ' NULL, while any real time is sent unchanged.
                    If IsDate(EInvoiceValidationDateTime) Then
                        If EInvoiceValidationDateTime.ToString.Contains("0001") Then
                            command.Parameters.AddWithValue("EInvoiceValidationDateTime", DBNull.Value)
                        Else
                            command.Parameters.AddWithValue("EInvoiceValidationDateTime", EInvoiceValidationDateTime)
                        End If
                    Else
                        command.Parameters.AddWithValue("EInvoiceValidationDateTime", DBNull.Value)
                    End If

                    If IsDate(EInvoiceValidationDate) Then
                        If EInvoiceValidationDate.ToString.Contains("0001") Then
                            command.Parameters.AddWithValue("EInvoiceValidationDate", DBNull.Value)
                        Else
                            command.Parameters.AddWithValue("EInvoiceValidationDate", EInvoiceValidationDate)
                        End If
                    Else
                        command.Parameters.AddWithValue("EInvoiceValidationDate", DBNull.Value)
                    End If

                    command.Parameters.AddWithValue("EInvoiceValidationLink", EInvoiceValidationLink)
                    ' The request, response and process dates are not mapped this way and are
                    ' passed as given, so they must hold dates inside the SQL datetime range.
                    command.Parameters.AddWithValue("EInvoiceGetSubmissionRequestDate", EInvoiceGetSubmissionRequestDate)
                    command.Parameters.AddWithValue("EInvoiceGetSubmissionRequestBy", EInvoiceGetSubmissionRequestBy)
                    command.Parameters.AddWithValue("EInvoiceGetSubmissionRequestBody", EInvoiceGetSubmissionRequestBody)
                    command.Parameters.AddWithValue("EInvoiceGetSubmissionResponseDate", EInvoiceGetSubmissionResponseDate)
                    command.Parameters.AddWithValue("EInvoiceGetSubmissionResponseBy", EInvoiceGetSubmissionResponseBy)
                    command.Parameters.AddWithValue("EInvoiceGetSubmissionResponseBody", EInvoiceGetSubmissionResponseBody)
                    command.Parameters.AddWithValue("EInvoiceGetSubmissionResponseIsError", EInvoiceGetSubmissionResponseIsError)
                    command.Parameters.AddWithValue("EInvoiceGetSubmissionResponseErrorHttpStatusCode", EInvoiceGetSubmissionResponseErrorHttpStatusCode)
                    command.Parameters.AddWithValue("EInvoiceGetSubmissionResponseErrorCode", EInvoiceGetSubmissionResponseErrorCode)
                    command.Parameters.AddWithValue("EInvoiceGetSubmissionResponseErrorMessage", EInvoiceGetSubmissionResponseErrorMessage)
                    command.Parameters.AddWithValue("EInvoiceGetSubmissionResponseErrorTarget", EInvoiceGetSubmissionResponseErrorTarget)
                    command.Parameters.AddWithValue("EInvoiceGetSubmissionResponseErrorDetails", EInvoiceGetSubmissionResponseErrorDetails)
                    command.Parameters.AddWithValue("EInvoiceGetSubmissionOutputSubmissionUUID", EInvoiceGetSubmissionOutputSubmissionUUID)
                    ' The count is an Integer, so AddWithValue binds it as SQL int.
                    command.Parameters.AddWithValue("EInvoiceGetSubmissionOutputDocumentCount", EInvoiceGetSubmissionOutputDocumentCount)

                    If IsDate(EInvoiceGetSubmissionOutputDateTimeReceived) Then
                        If EInvoiceGetSubmissionOutputDateTimeReceived.ToString.Contains("0001") Then
                            command.Parameters.AddWithValue("EInvoiceGetSubmissionOutputDateTimeReceived", DBNull.Value)
                        Else
                            command.Parameters.AddWithValue("EInvoiceGetSubmissionOutputDateTimeReceived", EInvoiceGetSubmissionOutputDateTimeReceived)
                        End If
                    Else
                        command.Parameters.AddWithValue("EInvoiceGetSubmissionOutputDateTimeReceived", DBNull.Value)
                    End If

                    command.Parameters.AddWithValue("EInvoiceGetSubmissionOutputOverallStatus", EInvoiceGetSubmissionOutputOverallStatus)
                    command.Parameters.AddWithValue("EInvoiceGetSubmissionOutputDocumentUUID", EInvoiceGetSubmissionOutputDocumentUUID)
                    command.Parameters.AddWithValue("EInvoiceGetSubmissionOutputDocumentSubmissionUUID", EInvoiceGetSubmissionOutputDocumentSubmissionUUID)
                    command.Parameters.AddWithValue("EInvoiceGetSubmissionOutputDocumentLongID", EInvoiceGetSubmissionOutputDocumentLongID)
                    command.Parameters.AddWithValue("EInvoiceGetSubmissionOutputDocumentInternalID", EInvoiceGetSubmissionOutputDocumentInternalID)
                    command.Parameters.AddWithValue("EInvoiceGetSubmissionOutputDocumentTypeName", EInvoiceGetSubmissionOutputDocumentTypeName)
                    command.Parameters.AddWithValue("EInvoiceGetSubmissionOutputDocumentTypeVersionName", EInvoiceGetSubmissionOutputDocumentTypeVersionName)
                    command.Parameters.AddWithValue("EInvoiceGetSubmissionOutputDocumentIssuerTIN", EInvoiceGetSubmissionOutputDocumentIssuerTIN)
                    command.Parameters.AddWithValue("EInvoiceGetSubmissionOutputDocumentIssuerName", EInvoiceGetSubmissionOutputDocumentIssuerName)
                    command.Parameters.AddWithValue("EInvoiceGetSubmissionOutputDocumentReceiverID", EInvoiceGetSubmissionOutputDocumentReceiverID)
                    command.Parameters.AddWithValue("EInvoiceGetSubmissionOutputDocumentReceiverName", EInvoiceGetSubmissionOutputDocumentReceiverName)

                    ' The three document timestamps below use the same year-1-to-NULL mapping as
                    ' the validation dates.
                    If IsDate(EInvoiceGetSubmissionOutputDocumentDateTimeIssued) Then
                        If EInvoiceGetSubmissionOutputDocumentDateTimeIssued.ToString.Contains("0001") Then
                            command.Parameters.AddWithValue("EInvoiceGetSubmissionOutputDocumentDateTimeIssued", DBNull.Value)
                        Else
                            command.Parameters.AddWithValue("EInvoiceGetSubmissionOutputDocumentDateTimeIssued", EInvoiceGetSubmissionOutputDocumentDateTimeIssued)
                        End If
                    Else
                        command.Parameters.AddWithValue("EInvoiceGetSubmissionOutputDocumentDateTimeIssued", DBNull.Value)
                    End If

                    If IsDate(EInvoiceGetSubmissionOutputDocumentDateTimeReceived) Then
                        If EInvoiceGetSubmissionOutputDocumentDateTimeReceived.ToString.Contains("0001") Then
                            command.Parameters.AddWithValue("EInvoiceGetSubmissionOutputDocumentDateTimeReceived", DBNull.Value)
                        Else
                            command.Parameters.AddWithValue("EInvoiceGetSubmissionOutputDocumentDateTimeReceived", EInvoiceGetSubmissionOutputDocumentDateTimeReceived)
                        End If
                    Else
                        command.Parameters.AddWithValue("EInvoiceGetSubmissionOutputDocumentDateTimeReceived", DBNull.Value)
                    End If

                    If IsDate(EInvoiceGetSubmissionOutputDocumentDateTimeValidated) Then
                        If EInvoiceGetSubmissionOutputDocumentDateTimeValidated.ToString.Contains("0001") Then
                            command.Parameters.AddWithValue("EInvoiceGetSubmissionOutputDocumentDateTimeValidated", DBNull.Value)
                        Else
                            command.Parameters.AddWithValue("EInvoiceGetSubmissionOutputDocumentDateTimeValidated", EInvoiceGetSubmissionOutputDocumentDateTimeValidated)
                        End If
                    Else
                        command.Parameters.AddWithValue("EInvoiceGetSubmissionOutputDocumentDateTimeValidated", DBNull.Value)
                    End If

                    ' The amounts are passed as Decimal values exactly as received; this method
                    ' does no rounding of its own.
                    command.Parameters.AddWithValue("EInvoiceGetSubmissionOutputDocumentTotalSales", EInvoiceGetSubmissionOutputDocumentTotalSales)
                    command.Parameters.AddWithValue("EInvoiceGetSubmissionOutputDocumentTotalDiscount", EInvoiceGetSubmissionOutputDocumentTotalDiscount)
                    command.Parameters.AddWithValue("EInvoiceGetSubmissionOutputDocumentNetAmount", EInvoiceGetSubmissionOutputDocumentNetAmount)
                    command.Parameters.AddWithValue("EInvoiceGetSubmissionOutputDocumentTotal", EInvoiceGetSubmissionOutputDocumentTotal)
                    command.Parameters.AddWithValue("EInvoiceGetSubmissionOutputDocumentStatus", EInvoiceGetSubmissionOutputDocumentStatus)

                    ' The cancel and reject-request times use the same year-1-to-NULL mapping, so
                    ' a document never cancelled or rejected stores NULL there.
                    If IsDate(EInvoiceGetSubmissionOutputCancelDateTime) Then
                        If EInvoiceGetSubmissionOutputCancelDateTime.ToString.Contains("0001") Then
                            command.Parameters.AddWithValue("EInvoiceGetSubmissionOutputCancelDateTime", DBNull.Value)
                        Else
                            command.Parameters.AddWithValue("EInvoiceGetSubmissionOutputCancelDateTime", EInvoiceGetSubmissionOutputCancelDateTime)
                        End If
                    Else
                        command.Parameters.AddWithValue("EInvoiceGetSubmissionOutputCancelDateTime", DBNull.Value)
                    End If

                    If IsDate(EInvoiceGetSubmissionOutputRejectRequestDateTime) Then
                        If EInvoiceGetSubmissionOutputRejectRequestDateTime.ToString.Contains("0001") Then
                            command.Parameters.AddWithValue("EInvoiceGetSubmissionOutputRejectRequestDateTime", DBNull.Value)
                        Else
                            command.Parameters.AddWithValue("EInvoiceGetSubmissionOutputRejectRequestDateTime", EInvoiceGetSubmissionOutputRejectRequestDateTime)
                        End If
                    Else
                        command.Parameters.AddWithValue("EInvoiceGetSubmissionOutputRejectRequestDateTime", DBNull.Value)
                    End If

                    command.Parameters.AddWithValue("EInvoiceGetSubmissionOutputDocumentStatusReason", EInvoiceGetSubmissionOutputDocumentStatusReason)
                    command.Parameters.AddWithValue("EInvoiceGetSubmissionOutputDocumentCreatedByUserID", EInvoiceGetSubmissionOutputDocumentCreatedByUserID)
                    command.Parameters.AddWithValue("EInvoiceProcessLog", EInvoiceProcessLog)
                    command.Parameters.AddWithValue("EInvoiceProcessBy", EInvoiceProcessBy)
                    command.Parameters.AddWithValue("EInvoiceProcessName", EInvoiceProcessName)
                    command.Parameters.AddWithValue("EInvoiceProcessStartDate", EInvoiceProcessStartDate)
                    command.Parameters.AddWithValue("EInvoiceProcessEndDate", EInvoiceProcessEndDate)
                    command.ExecuteNonQuery()

                    command = Nothing

                    Success = True

                End Using

            Catch ex As Exception
                Success = False

            End Try

            Return Success
        End Function

        ''' <summary>
        ''' Writes the process-log fields for one e-invoice record through
        ''' pfAcEInvoiceTransactionM_GetDocumentDetails_Update. Returns True when the procedure ran
        ''' without error.
        ''' </summary>
        Public Overridable Function DoEInvoiceActions_GetDocumentDetails_UpdateData(ByVal AcEInvoiceTransactionMID As String, ByVal EInvoiceProcessLog As String,
                                                                 ByVal EInvoiceProcessBy As String, ByVal EInvoiceProcessName As String,
                                                                 ByVal EInvoiceProcessStartDate As Date, ByVal EInvoiceProcessEndDate As Date) As Boolean Implements ISmartIMSService.DoEInvoiceActions_GetDocumentDetails_UpdateData

            Dim Success As Boolean = False
            Dim strConnString As String

            strConnString = Me.Connection.ConnectionString.Replace("MSSQL.NET?Server=", "Data Source=").Replace("Database=", "Initial Catalog=").Replace("UserID=", "User ID=")

            Try
                Using SQLConn As New SqlConnection

                    SQLConn.ConnectionString = strConnString
                    SQLConn.Open()

                    Dim command As SqlCommand = New SqlCommand()

                    command.Connection = SQLConn
                    command.CommandText = "EXEC pfAcEInvoiceTransactionM_GetDocumentDetails_Update @AcEInvoiceTransactionMID, @EInvoiceProcessLog, @EInvoiceProcessBy, @EInvoiceProcessName, @EInvoiceProcessStartDate, @EInvoiceProcessEndDate"
                    command.CommandTimeout = 7200
                    command.CommandType = CommandType.Text
                    command.Parameters.AddWithValue("AcEInvoiceTransactionMID", AcEInvoiceTransactionMID)
                    command.Parameters.AddWithValue("EInvoiceProcessLog", EInvoiceProcessLog)
                    command.Parameters.AddWithValue("EInvoiceProcessBy", EInvoiceProcessBy)
                    command.Parameters.AddWithValue("EInvoiceProcessName", EInvoiceProcessName)
                    command.Parameters.AddWithValue("EInvoiceProcessStartDate", EInvoiceProcessStartDate)
                    command.Parameters.AddWithValue("EInvoiceProcessEndDate", EInvoiceProcessEndDate)

                    command.ExecuteNonQuery()

                    Success = True

                End Using

            Catch ex As Exception
                Success = False

            End Try

            Return Success
        End Function

        ''' <summary>
        ''' Tells whether an AcEInvoiceTransactionM row exists for the document type and number.
        ''' False means either no row or a failed query, because exceptions are swallowed, so a
        ''' database outage looks the same as a missing record.
        ''' </summary>
        Public Overridable Function DoEInvoiceGet_IsRecordExists(ByVal DocumentType As String, ByVal DocumentNumber As String) As Boolean Implements ISmartIMSService.DoEInvoiceGet_IsRecordExists
            Dim Success As Boolean = False
            Dim strConnString As String

            strConnString = Me.Connection.ConnectionString.Replace("MSSQL.NET?Server=", "Data Source=").Replace("Database=", "Initial Catalog=").Replace("UserID=", "User ID=")

            Try
                Using SQLConn As New SqlConnection

                    SQLConn.ConnectionString = strConnString
                    SQLConn.Open()
                    Dim command As SqlCommand = New SqlCommand()

                    command.Connection = SQLConn
                    command.CommandText = "SELECT AcEInvoiceTransactionMID FROM AcEInvoiceTransactionM WHERE DocumentType = @DocumentType AND DocumentNumber = @DocumentNumber"
                    command.CommandTimeout = 7200
                    command.CommandType = CommandType.Text
                    command.Parameters.AddWithValue("DocumentType", DocumentType)
                    command.Parameters.AddWithValue("DocumentNumber", DocumentNumber)

                    Dim reader As SqlDataReader = command.ExecuteReader()

                    ' HasRows needs no Read. The reader is released when the Using block disposes
                    ' the connection it runs on.
                    If (reader.HasRows) Then
                        Success = True
                    Else
                        Success = False
                    End If

                End Using

            Catch ex As Exception
                Success = False

            End Try

            Return Success
        End Function

        ''' <summary>
        ''' Returns the e-invoice store rows for one company as a single-table MasterData DataSet,
        ''' in XML with schema. Errors are not caught and reach the client.
        ''' </summary>
        Public Overridable Function DoEInvoiceGet_EInvoiceStoreForEInvoiceProcess(ByVal AcCompanyID As String) As Binary Implements ISmartIMSService.DoEInvoiceGet_EInvoiceStoreForEInvoiceProcess
            Dim reply As New Binary
            Dim strConnString As String

            strConnString = Me.Connection.ConnectionString.Replace("MSSQL.NET?Server=", "Data Source=").Replace("Database=", "Initial Catalog=").Replace("UserID=", "User ID=")

            Using SQLConn As New SqlConnection
                SQLConn.ConnectionString = strConnString

                SQLConn.Open()

                Dim command As SqlCommand = New SqlCommand()

                Dim dataset As DataSet = New DataSet("RemoteData")
                Dim dtData As DataTable = New DataTable("MasterData")

                command.Connection = SQLConn
                command.CommandText = "EXEC pfGetAcEInvoiceStoreForEInvoiceProcess @AcCompanyID"
                command.CommandTimeout = 7200
                command.CommandType = CommandType.Text
                command.Parameters.AddWithValue("AcCompanyID", AcCompanyID)

                Using command_adapter As SqlDataAdapter = New SqlDataAdapter(command)
                    command_adapter.SelectCommand.CommandTimeout = 7200
                    command_adapter.Fill(dtData)
                End Using

                dataset.Tables.Add(dtData)

                ' Create the MemoryStream.
                Using objMemoryStream As New MemoryStream()

                    ' Write schema to XML format.
                    dataset.WriteXml(objMemoryStream, XmlWriteMode.WriteSchema)

                    ' Reset Stream position.
                    objMemoryStream.Position = 0

                    ' Return Memory Stream data as Binary
                    RemObjects.SDK.Helpers.StreamHelpers.CopyStreamToStream(objMemoryStream, reply)
                End Using
            End Using

            Return reply
        End Function

        ''' <summary>
        ''' Returns the saved master and detail rows of one document, read with SELECT *. Any column
        ''' added to either table appears in the output without a code change, and errors reach the
        ''' client.
        ''' </summary>
        Public Overridable Function DoEInvoiceGet_EInvoiceTransactionForEInvoiceProcess(ByVal DocumentType As String, ByVal DocumentNumber As String) As Binary Implements ISmartIMSService.DoEInvoiceGet_EInvoiceTransactionForEInvoiceProcess
            Dim reply As New Binary
            Dim strConnString As String

            strConnString = Me.Connection.ConnectionString.Replace("MSSQL.NET?Server=", "Data Source=").Replace("Database=", "Initial Catalog=").Replace("UserID=", "User ID=")

            Using SQLConn As New SqlConnection
                SQLConn.ConnectionString = strConnString

                SQLConn.Open()

                Dim command_data As SqlCommand = New SqlCommand()

                Dim dataset As DataSet = New DataSet("RemoteData")
                Dim dtData_master As DataTable = New DataTable("MasterData")
                Dim dtData_detail As DataTable = New DataTable("DetailData")

                command_data.Connection = SQLConn
                command_data.CommandText = "SELECT * FROM AcEInvoiceTransactionM WHERE DocumentType = @DocumentType AND DocumentNumber = @DocumentNumber"
                command_data.CommandTimeout = 7200
                command_data.CommandType = CommandType.Text
                command_data.Parameters.AddWithValue("DocumentType", DocumentType)
                command_data.Parameters.AddWithValue("DocumentNumber", DocumentNumber)

                Dim command_data_details As SqlCommand = New SqlCommand()
                command_data_details.Connection = SQLConn
                command_data_details.CommandText = "SELECT * FROM AcEInvoiceTransactionD WHERE DocumentType = @DocumentType AND DocumentNumber = @DocumentNumber"
                command_data_details.CommandTimeout = 7200
                command_data_details.CommandType = CommandType.Text
                command_data_details.Parameters.AddWithValue("DocumentType", DocumentType)
                command_data_details.Parameters.AddWithValue("DocumentNumber", DocumentNumber)

                Using command_data_adapter As SqlDataAdapter = New SqlDataAdapter(command_data)
                    command_data_adapter.SelectCommand.CommandTimeout = 7200
                    command_data_adapter.Fill(dtData_master)
                End Using

                Using command_data_adapter_details As SqlDataAdapter = New SqlDataAdapter(command_data_details)
                    command_data_adapter_details.SelectCommand.CommandTimeout = 7200
                    command_data_adapter_details.Fill(dtData_detail)
                End Using

                ' The master table is added first, so the client finds it as table 0 and the
                ' detail as table 1, as well as by name.
                dataset.Tables.Add(dtData_master)
                dataset.Tables.Add(dtData_detail)

                ' Create the MemoryStream.
                Using objMemoryStream As New MemoryStream()

                    ' Write schema to XML format.
                    dataset.WriteXml(objMemoryStream, XmlWriteMode.WriteSchema)

                    ' Reset Stream position.
                    objMemoryStream.Position = 0

                    ' Return Memory Stream data as Binary
                    RemObjects.SDK.Helpers.StreamHelpers.CopyStreamToStream(objMemoryStream, reply)
                End Using
            End Using

            Return reply
        End Function

#End Region

    End Class
End Namespace
