''' <summary>
''' Every value the reader hands out for one licence, as the licence store holds it. A new instance
''' is the state of a product that is not activated.
''' </summary>
Public Class SmartLicInfo
  ''' <summary>
  ''' Find fills this class with XmlSerializer, which matches XML elements to these property names.
  ''' Renaming a property stops existing licence files from filling it. An element absent from the
  ''' file keeps the initializer's value, so strings stay empty rather than Nothing.
  ''' ProductSignatureID travels with ProductLicenseKey in the ConfirmLicense request.
  ''' </summary>
  Public Property ProductSignatureID As String = ""
  Public Property EldeNixWebSite As String = ""
  ''' <summary>
  ''' Find returns this flag only after the server accepts the licence. A confirmed file with it
  ''' False still sets SmartLicInfo but reports no licence. When True, RegisterLicense opens the
  ''' cover dialog instead of product activation; when False, the dialogs show "Not activated".
  ''' </summary>
  Public Property ProductIsActivate As Boolean
  ''' <summary>
  ''' When a bind serial key is passed, Find refuses the file unless this equals it; an empty bind
  ''' key skips the test. DeactivateLicense sends it with ProductLicenseKey.
  ''' </summary>
  Public Property ProductSerialKey As String = ""
  Public Property ProductLicenseKey As String = ""
  Public Property ProductRegisteredToCompanyName As String = ""
  Public Property ProductRegisteredToCompanyROC As String = ""
  ''' <summary>
  ''' Only the date part is compared with today's date. With the clock on day 10 and this set to day
  ''' 12, the licence is refused unless a skip-date form is used. An unset value stays
  ''' Date.MinValue, which no clock precedes, so the check passes.
  ''' </summary>
  Public Property ProductActivationDate As Date
  Public Property ProductLicenseType As String = ""
  Public Property ProductLicenseUserCount As Integer
  Public Property ProductIsBlock As Boolean
  Public Property ProductBlockFromDate As Date
  Public Property ProductBlockMessage As String = ""
  Public Property ProductTwoInOneKey As Boolean
  ''' <summary>
  ''' Decides whether the dialogs show CoverExpiryDate; when False the expiry label stays blank even
  ''' if a date is stored.
  ''' </summary>
  Public Property CoverIsSubscribe As Boolean
  Public Property CoverIsCoverPlus As Boolean
  Public Property CoverSerialKey As String = ""
  Public Property CoverProductSerialKey As String = ""
  Public Property CoverActivationDate As Date
  ''' <summary>
  ''' The dialogs format it as yyyy-MM-dd, so the order stays year, month, day whatever the user's
  ''' date settings.
  ''' </summary>
  Public Property CoverExpiryDate As Date
  Public Property CoverDaysToExpire As Integer
  Public Property CoverYearVersion As Integer
  Public Property ServiceProviderName As String = ""
  Public Property ServiceProviderContactPerson As String = ""
  Public Property ServiceProviderTelephone As String = ""
  Public Property ServiceProviderFax As String = ""
  Public Property ServiceProviderEmail As String = ""
  Public Property ServiceProviderWebSite As String = ""
  ''' <summary>
  ''' The licence file is found by the module name the caller passes to Find, not by this property.
  ''' </summary>
  Public Property SmartBizModuleName As String = ""
  Public Property ProductCountryName As String = ""
  Public Property ICenter_Allow_Business_Intelligence As Boolean
  Public Property ICenter_Allow_Promotion As Boolean
  Public Property POS_CCTV_Integration As Boolean
  Public Property POS_INCard_Integration As Boolean
  Public Property POS_MIFARE_Integration As Boolean
  Public Property POS_MYEG_EIS_Integration As Boolean
  Public Property POS_SHOPPE2GO As Boolean
  Public Property POS_Web_API As Boolean
  Public Property POS_Delivery_Service As Boolean
  Public Property POS_Delivery_Service_Lite As Boolean
  ''' <summary>
  ''' Counts and switches start at 0 and False, so a new instance grants no users and no modules.
  ''' </summary>
  Public Property DynaMod_STD_Accounting_UserCount As Integer
  Public Property DynaMod_STD_Inventory_UserCount As Integer
  Public Property DynaMod_STD_Full_UserCount As Integer
  Public Property DynaMod_PRO_Accounting_UserCount As Integer
  Public Property DynaMod_PRO_Inventory_UserCount As Integer
  Public Property DynaMod_PRO_Full_UserCount As Integer
  Public Property DynaMod_ENT_Accounting_UserCount As Integer
  Public Property DynaMod_ENT_Inventory_UserCount As Integer
  Public Property DynaMod_ENT_Full_UserCount As Integer
  Public Property DynaMod_SpecialModule_BusinessIntelligence As Boolean
  Public Property DynaMod_SpecialModule_StockMatrix As Boolean
  Public Property DynaMod_SpecialModule_SubsiDiaryCompany As Boolean
  Public Property DynaMod_SpecialModule_SerialNumber As Boolean
  Public Property DynaMod_SpecialModule_PurchaseGroupControl As Boolean
  Public Property DynaMod_SpecialModule_PurchaseRequestControl As Boolean
  Public Property DynaMod_SpecialModule_LocationControl As Boolean
  Public Property DynaMod_SpecialModule_MarketplaceHub As Boolean
  Public Property DynaMod_SpecialModule_MarketplaceShopify As Boolean
  Public Property DynaMod_SpecialModule_MarketplaceSmartShoppe As Boolean
  Public Property DynaMod_SpecialModule_Marketplace11Street As Boolean
  Public Property DynaMod_SpecialModule_MarketplaceLazada As Boolean
  Public Property DynaMod_SpecialModule_Shoppe2GoBasic As Boolean
  Public Property DynaMod_SpecialModule_Shoppe2GoPlus As Boolean
  Public Property DynaMod_SpecialModule_Shoppe2GoPremium As Boolean
  Public Property DynaMod_SpecialModule_AdvanceMultiCurrency As Boolean
  Public Property AgentGetServerDateTime As Date
  ''' <summary>
  ''' Unlike the string properties this has no initializer, so it is Nothing on a new instance and
  ''' after reading a file without the element.
  ''' </summary>
  Public Property CompanyInfo As DataTable
  Public Property ProductLiteKey As Boolean
  Public Property ProductMiddlewareKey As Boolean
  Public Property DynaMod_LITE_Accounting_UserCount As Integer
  Public Property DynaMod_LITE_Inventory_UserCount As Integer
  Public Property DynaMod_LITE_Full_UserCount As Integer
  ''' <summary>
  ''' Each ExpiryDate here sits beside a count with the same prefix; this class does not link the
  ''' two, and an unset date holds Date.MinValue.
  ''' </summary>
  Public Property DynaMod_Online_Store_ExpiryDate As Date
  Public Property DynaMod_Online_Store_StoreCount As Integer
  Public Property DynaMod_MarketPlace_ExpiryDate As Date
  Public Property DynaMod_MarketPlace_StoreCount As Integer
  Public Property DynaMod_SiteGiant_ERP_ExpiryDate As Date
  Public Property DynaMod_SiteGiant_ERP_StoreCount As Integer
  Public Property DynaMod_O2O_ECOM_ExpiryDate As Date
  Public Property DynaMod_O2O_ECOM_StoreCount As Integer
  Public Property DynaMod_Price_Checker_ExpiryDate As Date
  Public Property DynaMod_Price_Checker_StoreCount As Integer
  Public Property DynaMod_Shopify_ExpiryDate As Date
  Public Property DynaMod_Shopify_StoreCount As Integer
  Public Property DynaMod_Adidas_Integration As Integer
  Public Property DynaMod_Adidas_Integration_ExpiryDate As Date
  Public Property DynaMod_Karl_Lagerfeld_Integration As Integer
  Public Property DynaMod_Karl_Lagerfeld_Integration_ExpiryDate As Date
  Public Property DynaMod_i_Bank_Integration As Integer
  Public Property DynaMod_i_Bank_Integration_ExpiryDate As Date
  Public Property DynaMod_SQL_Accounting_Integration As Integer
  Public Property DynaMod_SQL_Accounting_Integration_ExpiryDate As Date
  Public Property DynaMod_WMS_BCS_Integration As Integer
  Public Property DynaMod_WMS_BCS_Integration_ExpiryDate As Date
  Public Property DynaMod_Web_API As Integer
  Public Property DynaMod_Web_API_ExpiryDate As Date
  Public Property DynaMod_BI_Plus As Integer
  Public Property DynaMod_BI_Plus_ExpiryDate As Date
  Public Property DynaMod_AutoCount_Integration As Integer
  Public Property DynaMod_AutoCount_Integration_ExpiryDate As Date
  Public Property DynaMod_BI_Plus_Standard As Integer
  Public Property DynaMod_BI_Plus_Standard_ExpiryDate As Date
  Public Property DynaMod_BI_Plus_Enterprise As Integer
  Public Property DynaMod_BI_Plus_Enterprise_ExpiryDate As Date
  Public Property DynaMod_SpecialModule_BatchEmail As Boolean
  Public Property DynaMod_SpecialModule_PriceBook As Boolean
  Public Property DynaMod_SpecialModule_ExtendedField As Boolean
  Public Property DynaMod_SpecialModule_OEM As Boolean
  Public Property DynaMod_SpecialModule_SiteGiantERPSerialNumber As Boolean
  Public Property DynaMod_SpecialModule_Meter_Reading As Boolean
  Public Property DynaMod_SpecialModule_Batch_Number As Boolean
  Public Property DynaMod_SpecialModule_Warranty As Boolean
  Public Property DynaMod_SpecialModule_Workshop As Boolean
  Public Property DynaMod_SpecialModule_AdvanceCost As Boolean
  Public Property DynaMod_SpecialModule_SupplyChain As Boolean
  Public Property DynaMod_SpecialModule_Optical As Boolean
End Class
