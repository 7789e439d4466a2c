Imports DevExpress.XtraEditors
Imports System.Data
Imports System.Xml
Imports System.Xml.XPath
Imports Microsoft.Win32
Imports DevExpress.XtraGrid.Columns
Imports DevExpress.Utils
Imports DevExpress.XtraGrid.Views.Base
Imports DevExpress.XtraGrid.Views.Grid

''' <summary>
''' Plain holder of licence facts. No setter validates, converts or cross-checks its value. Each
''' property stores exactly what it is given and hands it back unchanged, so any rule linking two
''' properties has to be kept by whoever sets them.
''' </summary>
Public Class SmartLicenseInfo

    ''' <summary>
    ''' Creates the single shared object on the first call and returns that same object on every
    ''' later call. All callers therefore read and write one set of licence facts. Nothing is loaded
    ''' here, so every property holds its type default until some caller sets it.
    ''' </summary>
    Public Shared Function Instance() As SmartLicenseInfo
        If FInstance Is Nothing Then
            FInstance = New SmartLicenseInfo
        End If
        Return FInstance
    End Function
    ''' <summary>
    ''' Holds the shared object once it has been created. This class never resets it, so a value set
    ''' once stays for the life of the process unless that property is overwritten.
    ''' </summary>
    Private Shared FInstance As SmartLicenseInfo

    ''' <summary>
    ''' Returns the stored DataTable itself. DataTable is a reference type, so rows a caller adds or
    ''' edits through this property change the one shared table that every other caller sees. Reads
    ''' Nothing until set.
    ''' </summary>
    Private FCompanyInfo As DataTable
    Public Property CompanyInfo As DataTable
        Get
            Return FCompanyInfo
        End Get
        Set(value As DataTable)
            FCompanyInfo = value
        End Set
    End Property

    ''' <summary>
    ''' As with CompanyInfo, the XmlNode reference is handed out as stored, so edits made through it
    ''' reach the shared node. Reads Nothing until set.
    ''' </summary>
    Private FCompanyInfoList As XmlNode
    Public Property CompanyInfoList As XmlNode
        Get
            Return FCompanyInfoList
        End Get
        Set(value As XmlNode)
            FCompanyInfoList = value
        End Set
    End Property

    Private FAcLicenseModuleHID As String
    Public Property AcLicenseModuleHID As String
        Get
            Return FAcLicenseModuleHID
        End Get
        Set(value As String)
            FAcLicenseModuleHID = value
        End Set
    End Property

    ''' <summary>
    ''' An unset Boolean reads False, so before any values are set the product reads as not
    ''' activated, not blocked and not expired all at once.
    ''' </summary>
    Private FProductIsActivate As Boolean
    Public Property ProductIsActivate As Boolean
        Get
            Return FProductIsActivate
        End Get
        Set(value As Boolean)
            FProductIsActivate = value
        End Set
    End Property

    Private FProductRegisteredToCompanyName As String
    Public Property ProductRegisteredToCompanyName As String
        Get
            Return FProductRegisteredToCompanyName
        End Get
        Set(value As String)
            FProductRegisteredToCompanyName = value
        End Set
    End Property

    Private FProductRegisteredToCompanyROC As String
    Public Property ProductRegisteredToCompanyROC As String
        Get
            Return FProductRegisteredToCompanyROC
        End Get
        Set(value As String)
            FProductRegisteredToCompanyROC = value
        End Set
    End Property

    Private FProductSerialKey As String
    Public Property ProductSerialKey As String
        Get
            Return FProductSerialKey
        End Get
        Set(value As String)
            FProductSerialKey = value
        End Set
    End Property

    ''' <summary>
    ''' This is the key that CoverDateIsValid checks. It is separate from ProductSerialKey and
    ''' CoverSerialKey, and this class never copies one into another.
    ''' </summary>
    Private FCoverProductSerialKey As String
    Public Property CoverProductSerialKey As String
        Get
            Return FCoverProductSerialKey
        End Get
        Set(value As String)
            FCoverProductSerialKey = value
        End Set
    End Property

    ''' <summary>
    ''' Reads Date.MinValue until set. It is not compared here with ProductExpiryDate, so an
    ''' activation date later than the expiry date is stored as given.
    ''' </summary>
    Private FProductActivationDate As Date
    Public Property ProductActivationDate As Date
        Get
            Return FProductActivationDate
        End Get
        Set(value As Date)
            FProductActivationDate = value
        End Set
    End Property

    Private FProductLicenseType As String
    Public Property ProductLicenseType As String
        Get
            Return FProductLicenseType
        End Get
        Set(value As String)
            FProductLicenseType = value
        End Set
    End Property

    ''' <summary>
    ''' Stored as given with no range check, so 0 or a negative count is kept. This value is never
    ''' compared here with the per-edition DynaMod user counts further down.
    ''' </summary>
    Private FProductLicenseUserCount As Integer
    Public Property ProductLicenseUserCount As Integer
        Get
            Return FProductLicenseUserCount
        End Get
        Set(value As Integer)
            FProductLicenseUserCount = value
        End Set
    End Property

    ''' <summary>
    ''' ProductIsBlock, ProductBlockFromDate and ProductBlockMessage are independent fields. Setting
    ''' the flag does not fill in the date or the message, and an unset ProductBlockFromDate reads
    ''' as Date.MinValue.
    ''' </summary>
    Private FProductIsBlock As Boolean
    Public Property ProductIsBlock As Boolean
        Get
            Return FProductIsBlock
        End Get
        Set(value As Boolean)
            FProductIsBlock = value
        End Set
    End Property

    Private FProductBlockFromDate As Date
    Public Property ProductBlockFromDate As Date
        Get
            Return FProductBlockFromDate
        End Get
        Set(value As Date)
            FProductBlockFromDate = value
        End Set
    End Property

    Private FProductBlockMessage As String
    Public Property ProductBlockMessage As String
        Get
            Return FProductBlockMessage
        End Get
        Set(value As String)
            FProductBlockMessage = value
        End Set
    End Property

    ''' <summary>
    ''' An unset Date reads as Date.MinValue, the first day of year 1, which is earlier than any
    ''' real date. A test such as "expiry before today" therefore treats an unset expiry as already
    ''' past.
    ''' </summary>
    Private FProductExpiryDate As Date
    Public Property ProductExpiryDate As Date
        Get
            Return FProductExpiryDate
        End Get
        Set(value As Date)
            FProductExpiryDate = value
        End Set
    End Property

    ''' <summary>
    ''' Stored on its own, not worked out from ProductExpiryDate. Changing the expiry date leaves
    ''' this flag as it was, so set both together when either changes.
    ''' </summary>
    Private FProductIsExpired As Boolean
    Public Property ProductIsExpired As Boolean
        Get
            Return FProductIsExpired
        End Get
        Set(value As Boolean)
            FProductIsExpired = value
        End Set
    End Property

    Private FShowLicenseInfo As Boolean
    Public Property ShowLicenseInfo As Boolean
        Get
            Return FShowLicenseInfo
        End Get
        Set(value As Boolean)
            FShowLicenseInfo = value
        End Set
    End Property

    Private FProductTwoInOneKey As Boolean
    Public Property ProductTwoInOneKey As Boolean
        Get
            Return FProductTwoInOneKey
        End Get
        Set(value As Boolean)
            FProductTwoInOneKey = value
        End Set
    End Property

    ''' <summary>
    ''' The contact strings read Nothing until set. Check for Nothing before calling string methods
    ''' on them.
    ''' </summary>
    Private FServiceProviderName As String
    Public Property ServiceProviderName As String
        Get
            Return FServiceProviderName
        End Get
        Set(value As String)
            FServiceProviderName = value
        End Set
    End Property

    Private FServiceProviderContactPerson As String
    Public Property ServiceProviderContactPerson As String
        Get
            Return FServiceProviderContactPerson
        End Get
        Set(value As String)
            FServiceProviderContactPerson = value
        End Set
    End Property

    Private FServiceProviderTelephone As String
    Public Property ServiceProviderTelephone As String
        Get
            Return FServiceProviderTelephone
        End Get
        Set(value As String)
            FServiceProviderTelephone = value
        End Set
    End Property

    Private FServiceProviderFax As String
    Public Property ServiceProviderFax As String
        Get
            Return FServiceProviderFax
        End Get
        Set(value As String)
            FServiceProviderFax = value
        End Set
    End Property

    Private FServiceProviderEmail As String
    Public Property ServiceProviderEmail As String
        Get
            Return FServiceProviderEmail
        End Get
        Set(value As String)
            FServiceProviderEmail = value
        End Set
    End Property

    Private FServiceProviderWebSite As String
    Public Property ServiceProviderWebSite As String
        Get
            Return FServiceProviderWebSite
        End Get
        Set(value As String)
            FServiceProviderWebSite = value
        End Set
    End Property

    Private FEldeNixWebSite As String
    Public Property EldeNixWebSite As String
        Get
            Return FEldeNixWebSite
        End Get
        Set(value As String)
            FEldeNixWebSite = value
        End Set
    End Property

    ''' <summary>
    ''' Not tied to the cover dates or to CoverDateIsValid. This flag, CoverActivationDate,
    ''' CoverExpiryDate, CoverDaysToExpire and CoverDateIsValid are each stored or checked
    ''' separately, so they can disagree.
    ''' </summary>
    Private FCoverIsSubscribe As Boolean
    Public Property CoverIsSubscribe As Boolean
        Get
            Return FCoverIsSubscribe
        End Get
        Set(value As Boolean)
            FCoverIsSubscribe = value
        End Set
    End Property

    Private FCoverSerialKey As String
    Public Property CoverSerialKey As String
        Get
            Return FCoverSerialKey
        End Get
        Set(value As String)
            FCoverSerialKey = value
        End Set
    End Property

    Private FCoverActivationDate As Date
    Public Property CoverActivationDate As Date
        Get
            Return FCoverActivationDate
        End Get
        Set(value As Date)
            FCoverActivationDate = value
        End Set
    End Property

    ''' <summary>
    ''' Reads Date.MinValue until set. It is not compared here with CoverActivationDate.
    ''' </summary>
    Private FCoverExpiryDate As Date
    Public Property CoverExpiryDate As Date
        Get
            Return FCoverExpiryDate
        End Get
        Set(value As Date)
            FCoverExpiryDate = value
        End Set
    End Property

    ''' <summary>
    ''' Not derived from CoverExpiryDate. Moving CoverExpiryDate 30 days later leaves this count
    ''' unchanged until it is set as well, so a caller that sets the date must also recompute this
    ''' number. It reads 0 until set.
    ''' </summary>
    Private FCoverDaysToExpire As Integer
    Public Property CoverDaysToExpire As Integer
        Get
            Return FCoverDaysToExpire
        End Get
        Set(value As Integer)
            FCoverDaysToExpire = value
        End Set
    End Property

    ''' <summary>
    ''' Computed on every read and never stored. Each get builds a fresh SLR.SmartLicenseReader and
    ''' asks it about the current CoverProductSerialKey, so reading twice runs the check twice. If
    ''' one answer is needed for a whole operation, read it once in the caller and keep the result.
    ''' </summary>
    ReadOnly Property CoverDateIsValid As Boolean
        Get
            Dim reader As SLR.SmartLicenseReader
            reader = New SLR.SmartLicenseReader
            ' The key checked is CoverProductSerialKey, not CoverSerialKey. The two are separate
            ' fields, and setting CoverSerialKey has no effect on this answer. Set
            ' CoverProductSerialKey before reading this property. What comes back for a key that
            ' was never set depends on the reader, not on this class.
            Return reader.AgentCheckIsCoverDateValid(CoverProductSerialKey)
        End Get
    End Property

    ''' <summary>
    ''' An Integer that reads 0 until set. It is never compared here with any date or key.
    ''' </summary>
    Private FCoverYearVersion As Integer
    Public Property CoverYearVersion As Integer
        Get
            Return FCoverYearVersion
        End Get
        Set(value As Integer)
            FCoverYearVersion = value
        End Set
    End Property

    Private FSmartBizModuleName As String
    Public Property SmartBizModuleName As String
        Get
            Return FSmartBizModuleName
        End Get
        Set(value As String)
            FSmartBizModuleName = value
        End Set
    End Property

    Private FProductCountryName As String
    Public Property ProductCountryName As String
        Get
            Return FProductCountryName
        End Get
        Set(value As String)
            FProductCountryName = value
        End Set
    End Property

    ''' <summary>
    ''' The ICenter_ and POS_ flags are separate fields from the DynaMod module flags. Setting
    ''' ICenter_Allow_Business_Intelligence does not change
    ''' DynaMod_SpecialModule_BusinessIntelligence or any BI_Plus flag, and the reverse also holds.
    ''' </summary>
    Private FICenter_Allow_Business_Intelligence As Boolean
    Public Property ICenter_Allow_Business_Intelligence As Boolean
        Get
            Return FICenter_Allow_Business_Intelligence
        End Get
        Set(value As Boolean)
            FICenter_Allow_Business_Intelligence = value
        End Set
    End Property

    Private FICenter_Allow_Promotion As Boolean
    Public Property ICenter_Allow_Promotion As Boolean
        Get
            Return FICenter_Allow_Promotion
        End Get
        Set(value As Boolean)
            FICenter_Allow_Promotion = value
        End Set
    End Property

    Private FPOS_CCTV_Integration As Boolean
    Public Property POS_CCTV_Integration As Boolean
        Get
            Return FPOS_CCTV_Integration
        End Get
        Set(value As Boolean)
            FPOS_CCTV_Integration = value
        End Set
    End Property

    Private FPOS_INCard_Integration As Boolean
    Public Property POS_INCard_Integration As Boolean
        Get
            Return FPOS_INCard_Integration
        End Get
        Set(value As Boolean)
            FPOS_INCard_Integration = value
        End Set
    End Property

    ''' <summary>
    ''' Nine separate counts, one for each pairing of STD, PRO or ENT with Accounting, Inventory or
    ''' Full. They are not summed, and setting one does not clear the others, so several editions
    ''' can carry a count at the same time.
    ''' </summary>
    Private FDynaMod_STD_Accounting_UserCount As Integer
    Public Property DynaMod_STD_Accounting_UserCount As Integer
        Get
            Return FDynaMod_STD_Accounting_UserCount
        End Get
        Set(value As Integer)
            FDynaMod_STD_Accounting_UserCount = value
        End Set
    End Property

    Private FDynaMod_STD_Inventory_UserCount As Integer
    Public Property DynaMod_STD_Inventory_UserCount As Integer
        Get
            Return FDynaMod_STD_Inventory_UserCount
        End Get
        Set(value As Integer)
            FDynaMod_STD_Inventory_UserCount = value
        End Set
    End Property

    Private FDynaMod_STD_Full_UserCount As Integer
    Public Property DynaMod_STD_Full_UserCount As Integer
        Get
            Return FDynaMod_STD_Full_UserCount
        End Get
        Set(value As Integer)
            FDynaMod_STD_Full_UserCount = value
        End Set
    End Property

    Private FDynaMod_PRO_Accounting_UserCount As Integer
    Public Property DynaMod_PRO_Accounting_UserCount As Integer
        Get
            Return FDynaMod_PRO_Accounting_UserCount
        End Get
        Set(value As Integer)
            FDynaMod_PRO_Accounting_UserCount = value
        End Set
    End Property

    Private FDynaMod_PRO_Inventory_UserCount As Integer
    Public Property DynaMod_PRO_Inventory_UserCount As Integer
        Get
            Return FDynaMod_PRO_Inventory_UserCount
        End Get
        Set(value As Integer)
            FDynaMod_PRO_Inventory_UserCount = value
        End Set
    End Property

    Private FDynaMod_PRO_Full_UserCount As Integer
    Public Property DynaMod_PRO_Full_UserCount As Integer
        Get
            Return FDynaMod_PRO_Full_UserCount
        End Get
        Set(value As Integer)
            FDynaMod_PRO_Full_UserCount = value
        End Set
    End Property

    Private FDynaMod_ENT_Accounting_UserCount As Integer
    Public Property DynaMod_ENT_Accounting_UserCount As Integer
        Get
            Return FDynaMod_ENT_Accounting_UserCount
        End Get
        Set(value As Integer)
            FDynaMod_ENT_Accounting_UserCount = value
        End Set
    End Property

    Private FDynaMod_ENT_Inventory_UserCount As Integer
    Public Property DynaMod_ENT_Inventory_UserCount As Integer
        Get
            Return FDynaMod_ENT_Inventory_UserCount
        End Get
        Set(value As Integer)
            FDynaMod_ENT_Inventory_UserCount = value
        End Set
    End Property

    Private FDynaMod_ENT_Full_UserCount As Integer
    Public Property DynaMod_ENT_Full_UserCount As Integer
        Get
            Return FDynaMod_ENT_Full_UserCount
        End Get
        Set(value As Integer)
            FDynaMod_ENT_Full_UserCount = value
        End Set
    End Property

    ''' <summary>
    ''' Each add-on module is one Boolean that reads False until set. No module flag here depends on
    ''' another.
    ''' </summary>
    Private FDynaMod_SpecialModule_BusinessIntelligence As Boolean
    Public Property DynaMod_SpecialModule_BusinessIntelligence As Boolean
        Get
            Return FDynaMod_SpecialModule_BusinessIntelligence
        End Get
        Set(value As Boolean)
            FDynaMod_SpecialModule_BusinessIntelligence = value
        End Set
    End Property

    Private FDynaMod_SpecialModule_StockMatrix As Boolean
    Public Property DynaMod_SpecialModule_StockMatrix As Boolean
        Get
            Return FDynaMod_SpecialModule_StockMatrix
        End Get
        Set(value As Boolean)
            FDynaMod_SpecialModule_StockMatrix = value
        End Set
    End Property

    Private FDynaMod_SpecialModule_SerialNumber As Boolean
    Public Property DynaMod_SpecialModule_SerialNumber As Boolean
        Get
            Return FDynaMod_SpecialModule_SerialNumber
        End Get
        Set(value As Boolean)
            FDynaMod_SpecialModule_SerialNumber = value
        End Set
    End Property

    Private FDynaMod_SpecialModule_SubsidiaryCompany As Boolean
    Public Property DynaMod_SpecialModule_SubsidiaryCompany As Boolean
        Get
            Return FDynaMod_SpecialModule_SubsidiaryCompany
        End Get
        Set(value As Boolean)
            FDynaMod_SpecialModule_SubsidiaryCompany = value
        End Set
    End Property

    Private FDynaMod_SpecialModule_PurchaseGroupControl As Boolean
    Public Property DynaMod_SpecialModule_PurchaseGroupControl As Boolean
        Get
            Return FDynaMod_SpecialModule_PurchaseGroupControl
        End Get
        Set(value As Boolean)
            FDynaMod_SpecialModule_PurchaseGroupControl = value
        End Set
    End Property

    Private FDynaMod_SpecialModule_PurchaseRequestControl As Boolean
    Public Property DynaMod_SpecialModule_PurchaseRequestControl As Boolean
        Get
            Return FDynaMod_SpecialModule_PurchaseRequestControl
        End Get
        Set(value As Boolean)
            FDynaMod_SpecialModule_PurchaseRequestControl = value
        End Set
    End Property

    Private FDynaMod_SpecialModule_LocationControl As Boolean
    Public Property DynaMod_SpecialModule_LocationControl As Boolean
        Get
            Return FDynaMod_SpecialModule_LocationControl
        End Get
        Set(value As Boolean)
            FDynaMod_SpecialModule_LocationControl = value
        End Set
    End Property

    Private FDynaMod_SpecialModule_BatchEmail As Boolean
    Public Property DynaMod_SpecialModule_BatchEmail As Boolean
        Get
            Return FDynaMod_SpecialModule_BatchEmail
        End Get
        Set(value As Boolean)
            FDynaMod_SpecialModule_BatchEmail = value
        End Set
    End Property

    Private FDynaMod_SpecialModule_PriceBook As Boolean
    Public Property DynaMod_SpecialModule_PriceBook As Boolean
        Get
            Return FDynaMod_SpecialModule_PriceBook
        End Get
        Set(value As Boolean)
            FDynaMod_SpecialModule_PriceBook = value
        End Set
    End Property

    Private FDynaMod_SpecialModule_ExtendedField As Boolean
    Public Property DynaMod_SpecialModule_ExtendedField As Boolean
        Get
            Return FDynaMod_SpecialModule_ExtendedField
        End Get
        Set(value As Boolean)
            FDynaMod_SpecialModule_ExtendedField = value
        End Set
    End Property

    Private FDynaMod_SpecialModule_OEM As Boolean
    Public Property DynaMod_SpecialModule_OEM As Boolean
        Get
            Return FDynaMod_SpecialModule_OEM
        End Get
        Set(value As Boolean)
            FDynaMod_SpecialModule_OEM = value
        End Set
    End Property

    Private FDynaMod_SpecialModule_SiteGiantERPSerialNumber As Boolean
    Public Property DynaMod_SpecialModule_SiteGiantERPSerialNumber As Boolean
        Get
            Return FDynaMod_SpecialModule_SiteGiantERPSerialNumber
        End Get
        Set(value As Boolean)
            FDynaMod_SpecialModule_SiteGiantERPSerialNumber = value
        End Set
    End Property

    Private FDynaMod_SpecialModule_Meter_Reading As Boolean
    Public Property DynaMod_SpecialModule_Meter_Reading As Boolean
        Get
            Return FDynaMod_SpecialModule_Meter_Reading
        End Get
        Set(value As Boolean)
            FDynaMod_SpecialModule_Meter_Reading = value
        End Set
    End Property

    Private FDynaMod_SpecialModule_Batch_Number As Boolean
    Public Property DynaMod_SpecialModule_Batch_Number As Boolean
        Get
            Return FDynaMod_SpecialModule_Batch_Number
        End Get
        Set(value As Boolean)
            FDynaMod_SpecialModule_Batch_Number = value
        End Set
    End Property

    Private FDynaMod_SpecialModule_Warranty As Boolean
    Public Property DynaMod_SpecialModule_Warranty As Boolean
        Get
            Return FDynaMod_SpecialModule_Warranty
        End Get
        Set(value As Boolean)
            FDynaMod_SpecialModule_Warranty = value
        End Set
    End Property

    Private FDynaMod_SpecialModule_Workshop As Boolean
    Public Property DynaMod_SpecialModule_Workshop As Boolean
        Get
            Return FDynaMod_SpecialModule_Workshop
        End Get
        Set(value As Boolean)
            FDynaMod_SpecialModule_Workshop = value
        End Set
    End Property

    Private FDynaMod_SpecialModule_EInvoice As Boolean
    Public Property DynaMod_SpecialModule_EInvoice As Boolean
        Get
            Return FDynaMod_SpecialModule_EInvoice
        End Get
        Set(value As Boolean)
            FDynaMod_SpecialModule_EInvoice = value
        End Set
    End Property

    Private FDynaMod_SpecialModule_Advance_Cost As Boolean
    Public Property DynaMod_SpecialModule_Advance_Cost As Boolean
        Get
            Return FDynaMod_SpecialModule_Advance_Cost
        End Get
        Set(value As Boolean)
            FDynaMod_SpecialModule_Advance_Cost = value
        End Set
    End Property

    Private FDynaMod_SpecialModule_Marketplace_Shopify As Boolean
    Public Property DynaMod_SpecialModule_Marketplace_Shopify As Boolean
        Get
            Return FDynaMod_SpecialModule_Marketplace_Shopify
        End Get
        Set(value As Boolean)
            FDynaMod_SpecialModule_Marketplace_Shopify = value
        End Set
    End Property

    Private FDynaMod_SpecialModule_Marketplace_Lazada As Boolean
    Public Property DynaMod_SpecialModule_Marketplace_Lazada As Boolean
        Get
            Return FDynaMod_SpecialModule_Marketplace_Lazada
        End Get
        Set(value As Boolean)
            FDynaMod_SpecialModule_Marketplace_Lazada = value
        End Set
    End Property

    Private FDynaMod_SpecialModule_Marketplace_Shopee As Boolean
    Public Property DynaMod_SpecialModule_Marketplace_Shopee As Boolean
        Get
            Return FDynaMod_SpecialModule_Marketplace_Shopee
        End Get
        Set(value As Boolean)
            FDynaMod_SpecialModule_Marketplace_Shopee = value
        End Set
    End Property

    Private FDynaMod_SpecialModule_Marketplace_11Street As Boolean
    Public Property DynaMod_SpecialModule_Marketplace_11Street As Boolean
        Get
            Return FDynaMod_SpecialModule_Marketplace_11Street
        End Get
        Set(value As Boolean)
            FDynaMod_SpecialModule_Marketplace_11Street = value
        End Set
    End Property

    Private FDynaMod_SpecialModule_Marketplace_SiteGiant As Boolean
    Public Property DynaMod_SpecialModule_Marketplace_SiteGiant As Boolean
        Get
            Return FDynaMod_SpecialModule_Marketplace_SiteGiant
        End Get
        Set(value As Boolean)
            FDynaMod_SpecialModule_Marketplace_SiteGiant = value
        End Set
    End Property

    Private FDynaMod_SpecialModule_Marketplace_OnlineStore As Boolean
    Public Property DynaMod_SpecialModule_Marketplace_OnlineStore As Boolean
        Get
            Return FDynaMod_SpecialModule_Marketplace_OnlineStore
        End Get
        Set(value As Boolean)
            FDynaMod_SpecialModule_Marketplace_OnlineStore = value
        End Set
    End Property

    Private FDynaMod_SpecialModule_Marketplace_Shoppe2Go_Basic As Boolean
    Public Property DynaMod_SpecialModule_Marketplace_Shoppe2Go_Basic As Boolean
        Get
            Return FDynaMod_SpecialModule_Marketplace_Shoppe2Go_Basic
        End Get
        Set(value As Boolean)
            FDynaMod_SpecialModule_Marketplace_Shoppe2Go_Basic = value
        End Set
    End Property

    Private FDynaMod_SpecialModule_Marketplace_Shoppe2Go_Plus As Boolean
    Public Property DynaMod_SpecialModule_Marketplace_Shoppe2Go_Plus As Boolean
        Get
            Return FDynaMod_SpecialModule_Marketplace_Shoppe2Go_Plus
        End Get
        Set(value As Boolean)
            FDynaMod_SpecialModule_Marketplace_Shoppe2Go_Plus = value
        End Set
    End Property

    Private FDynaMod_SpecialModule_Marketplace_Shoppe2Go_Premium As Boolean
    Public Property DynaMod_SpecialModule_Marketplace_Shoppe2Go_Premium As Boolean
        Get
            Return FDynaMod_SpecialModule_Marketplace_Shoppe2Go_Premium
        End Get
        Set(value As Boolean)
            FDynaMod_SpecialModule_Marketplace_Shoppe2Go_Premium = value
        End Set
    End Property

    ''' <summary>
    ''' The online store and the marketplace each pair an expiry date with a store count. The count
    ''' is not cleared when the date passes, and an unset count reads 0.
    ''' </summary>
    Private FDynaMod_Online_Store_ExpiryDate As Date
    Public Property DynaMod_Online_Store_ExpiryDate As Date
        Get
            Return FDynaMod_Online_Store_ExpiryDate
        End Get
        Set(value As Date)
            FDynaMod_Online_Store_ExpiryDate = value
        End Set
    End Property

    ''' <summary>
    ''' Stored as given with no upper or lower limit. Any limit on the number of stores has to be
    ''' enforced where the count is used.
    ''' </summary>
    Private FDynaMod_Online_Store_StoreCount As Integer
    Public Property DynaMod_Online_Store_StoreCount As Integer
        Get
            Return FDynaMod_Online_Store_StoreCount
        End Get
        Set(value As Integer)
            FDynaMod_Online_Store_StoreCount = value
        End Set
    End Property

    Private FDynaMod_MarketPlace_ExpiryDate As Date
    Public Property DynaMod_MarketPlace_ExpiryDate As Date
        Get
            Return FDynaMod_MarketPlace_ExpiryDate
        End Get
        Set(value As Date)
            FDynaMod_MarketPlace_ExpiryDate = value
        End Set
    End Property

    Private FDynaMod_MarketPlace_StoreCount As Integer
    Public Property DynaMod_MarketPlace_StoreCount As Integer
        Get
            Return FDynaMod_MarketPlace_StoreCount
        End Get
        Set(value As Integer)
            FDynaMod_MarketPlace_StoreCount = value
        End Set
    End Property

    Private FDynaMod_SiteGiant_ERP_StoreCount As Integer
    Public Property DynaMod_SiteGiant_ERP_StoreCount As Integer
        Get
            Return FDynaMod_SiteGiant_ERP_StoreCount
        End Get
        Set(value As Integer)
            FDynaMod_SiteGiant_ERP_StoreCount = value
        End Set
    End Property

    Private FDynaMod_O2O_ECOM_StoreCount As Integer
    Public Property DynaMod_O2O_ECOM_StoreCount As Integer
        Get
            Return FDynaMod_O2O_ECOM_StoreCount
        End Get
        Set(value As Integer)
            FDynaMod_O2O_ECOM_StoreCount = value
        End Set
    End Property

    Private FDynaMod_Price_Checker_StoreCount As Integer
    Public Property DynaMod_Price_Checker_StoreCount As Integer
        Get
            Return FDynaMod_Price_Checker_StoreCount
        End Get
        Set(value As Integer)
            FDynaMod_Price_Checker_StoreCount = value
        End Set
    End Property

    Private FDynaMod_SpecialModule_Marketplace_SmartShoppe As Boolean
    Public Property DynaMod_SpecialModule_Marketplace_SmartShoppe As Boolean
        Get
            Return FDynaMod_SpecialModule_Marketplace_SmartShoppe
        End Get
        Set(value As Boolean)
            FDynaMod_SpecialModule_Marketplace_SmartShoppe = value
        End Set
    End Property

    Private FDynaMod_SpecialModule_AdvanceMultiCurrency As Boolean
    Public Property DynaMod_SpecialModule_AdvanceMultiCurrency As Boolean
        Get
            Return FDynaMod_SpecialModule_AdvanceMultiCurrency
        End Get
        Set(value As Boolean)
            FDynaMod_SpecialModule_AdvanceMultiCurrency = value
        End Set
    End Property


    ''' <summary>
    ''' Each integration below has an expiry date here and a matching Boolean further down, and the
    ''' two are set separately. A True flag with a past date, or a future date with a False flag, is
    ''' stored as given, so a licence check must read both.
    ''' </summary>
    Private FDynaMod_Adidas_Integration_ExpiryDate As Date
    Public Property DynaMod_Adidas_Integration_ExpiryDate As Date
        Get
            Return FDynaMod_Adidas_Integration_ExpiryDate
        End Get
        Set(value As Date)
            FDynaMod_Adidas_Integration_ExpiryDate = value
        End Set
    End Property

    Private FDynaMod_Karl_Lagerfeld_Integration_ExpiryDate As Date
    Public Property DynaMod_Karl_Lagerfeld_Integration_ExpiryDate As Date
        Get
            Return FDynaMod_Karl_Lagerfeld_Integration_ExpiryDate
        End Get
        Set(value As Date)
            FDynaMod_Karl_Lagerfeld_Integration_ExpiryDate = value
        End Set
    End Property

    Private FDynaMod_i_Bank_Integration_ExpiryDate As Date
    Public Property DynaMod_i_Bank_Integration_ExpiryDate As Date
        Get
            Return FDynaMod_i_Bank_Integration_ExpiryDate
        End Get
        Set(value As Date)
            FDynaMod_i_Bank_Integration_ExpiryDate = value
        End Set
    End Property

    Private FDynaMod_SQL_Accounting_Integration_ExpiryDate As Date
    Public Property DynaMod_SQL_Accounting_Integration_ExpiryDate As Date
        Get
            Return FDynaMod_SQL_Accounting_Integration_ExpiryDate
        End Get
        Set(value As Date)
            FDynaMod_SQL_Accounting_Integration_ExpiryDate = value
        End Set
    End Property

    Private FDynaMod_WMS_BCS_Integration_ExpiryDate As Date
    Public Property DynaMod_WMS_BCS_Integration_ExpiryDate As Date
        Get
            Return FDynaMod_WMS_BCS_Integration_ExpiryDate
        End Get
        Set(value As Date)
            FDynaMod_WMS_BCS_Integration_ExpiryDate = value
        End Set
    End Property

    Private FDynaMod_Web_API_ExpiryDate As Date
    Public Property DynaMod_Web_API_ExpiryDate As Date
        Get
            Return FDynaMod_Web_API_ExpiryDate
        End Get
        Set(value As Date)
            FDynaMod_Web_API_ExpiryDate = value
        End Set
    End Property

    Private FDynaMod_AutoCount_Integration_ExpiryDate As Date
    Public Property DynaMod_AutoCount_Integration_ExpiryDate As Date
        Get
            Return FDynaMod_AutoCount_Integration_ExpiryDate
        End Get
        Set(value As Date)
            FDynaMod_AutoCount_Integration_ExpiryDate = value
        End Set
    End Property

    Private FDynaMod_BI_Plus_Standard_ExpiryDate As Date
    Public Property DynaMod_BI_Plus_Standard_ExpiryDate As Date
        Get
            Return FDynaMod_BI_Plus_Standard_ExpiryDate
        End Get
        Set(value As Date)
            FDynaMod_BI_Plus_Standard_ExpiryDate = value
        End Set
    End Property

    Private FDynaMod_BI_Plus_Enterprise_ExpiryDate As Date
    Public Property DynaMod_BI_Plus_Enterprise_ExpiryDate As Date
        Get
            Return FDynaMod_BI_Plus_Enterprise_ExpiryDate
        End Get
        Set(value As Date)
            FDynaMod_BI_Plus_Enterprise_ExpiryDate = value
        End Set
    End Property

    Private FDynaMod_SiteGiant_ERP_ExpiryDate As Date
    Public Property DynaMod_SiteGiant_ERP_ExpiryDate As Date
        Get
            Return FDynaMod_SiteGiant_ERP_ExpiryDate
        End Get
        Set(value As Date)
            FDynaMod_SiteGiant_ERP_ExpiryDate = value
        End Set
    End Property

    Private FDynaMod_O2O_ECOM_ExpiryDate As Date
    Public Property DynaMod_O2O_ECOM_ExpiryDate As Date
        Get
            Return FDynaMod_O2O_ECOM_ExpiryDate
        End Get
        Set(value As Date)
            FDynaMod_O2O_ECOM_ExpiryDate = value
        End Set
    End Property

    Private FDynaMod_Price_Checker_ExpiryDate As Date
    Public Property DynaMod_Price_Checker_ExpiryDate As Date
        Get
            Return FDynaMod_Price_Checker_ExpiryDate
        End Get
        Set(value As Date)
            FDynaMod_Price_Checker_ExpiryDate = value
        End Set
    End Property

    ''' <summary>
    ''' On/off flags matching the expiry dates above. Setting a flag neither sets nor checks its
    ''' date.
    ''' </summary>
    Private FDynaMod_Adidas_Integration As Boolean
    Public Property DynaMod_Adidas_Integration As Boolean
        Get
            Return FDynaMod_Adidas_Integration
        End Get
        Set(value As Boolean)
            FDynaMod_Adidas_Integration = value
        End Set
    End Property

    Private FDynaMod_Karl_Lagerfeld_Integration As Boolean
    Public Property DynaMod_Karl_Lagerfeld_Integration As Boolean
        Get
            Return FDynaMod_Karl_Lagerfeld_Integration
        End Get
        Set(value As Boolean)
            FDynaMod_Karl_Lagerfeld_Integration = value
        End Set
    End Property

    Private FDynaMod_i_Bank_Integration As Boolean
    Public Property DynaMod_i_Bank_Integration As Boolean
        Get
            Return FDynaMod_i_Bank_Integration
        End Get
        Set(value As Boolean)
            FDynaMod_i_Bank_Integration = value
        End Set
    End Property

    Private FDynaMod_SQL_Accounting_Integration As Boolean
    Public Property DynaMod_SQL_Accounting_Integration As Boolean
        Get
            Return FDynaMod_SQL_Accounting_Integration
        End Get
        Set(value As Boolean)
            FDynaMod_SQL_Accounting_Integration = value
        End Set
    End Property

    Private FDynaMod_WMS_BCS_Integration As Boolean
    Public Property DynaMod_WMS_BCS_Integration As Boolean
        Get
            Return FDynaMod_WMS_BCS_Integration
        End Get
        Set(value As Boolean)
            FDynaMod_WMS_BCS_Integration = value
        End Set
    End Property

    Private FDynaMod_Web_API As Boolean
    Public Property DynaMod_Web_API As Boolean
        Get
            Return FDynaMod_Web_API
        End Get
        Set(value As Boolean)
            FDynaMod_Web_API = value
        End Set
    End Property

    Private FDynaMod_AutoCount_Integration As Boolean
    Public Property DynaMod_AutoCount_Integration As Boolean
        Get
            Return FDynaMod_AutoCount_Integration
        End Get
        Set(value As Boolean)
            FDynaMod_AutoCount_Integration = value
        End Set
    End Property

    Private FDynaMod_BI_Plus_Standard As Boolean
    Public Property DynaMod_BI_Plus_Standard As Boolean
        Get
            Return FDynaMod_BI_Plus_Standard
        End Get
        Set(value As Boolean)
            FDynaMod_BI_Plus_Standard = value
        End Set
    End Property

    Private FDynaMod_BI_Plus_Enterprise As Boolean
    Public Property DynaMod_BI_Plus_Enterprise As Boolean
        Get
            Return FDynaMod_BI_Plus_Enterprise
        End Get
        Set(value As Boolean)
            FDynaMod_BI_Plus_Enterprise = value
        End Set
    End Property

    ''' <summary>
    ''' A third flag beside DynaMod_BI_Plus_Standard and DynaMod_BI_Plus_Enterprise, with its own
    ''' expiry date below. None of the three is derived from the others, so all of them may be True,
    ''' or all False, at the same time.
    ''' </summary>
    Private FDynaMod_BI_Plus As Boolean
    Public Property DynaMod_BI_Plus As Boolean
        Get
            Return FDynaMod_BI_Plus
        End Get
        Set(value As Boolean)
            FDynaMod_BI_Plus = value
        End Set
    End Property

    ''' <summary>
    ''' Separate from the Standard and Enterprise BI Plus expiry dates. An unset value reads as
    ''' Date.MinValue, earlier than any real date.
    ''' </summary>
    Private FDynaMod_BI_Plus_ExpiryDate As Date
    Public Property DynaMod_BI_Plus_ExpiryDate As Date
        Get
            Return FDynaMod_BI_Plus_ExpiryDate
        End Get
        Set(value As Date)
            FDynaMod_BI_Plus_ExpiryDate = value
        End Set
    End Property

End Class
