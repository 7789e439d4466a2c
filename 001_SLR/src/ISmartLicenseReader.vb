' Declares the COM contract through which callers look up a license by module name and then read
' what it grants. The lookup members return a Boolean, and the many getters report the product,
' its cover, the service provider, user counts per tier and flags or expiry dates for add-on
' modules. Because the interface derives from IUnknown, COM clients call members by their slot in
' the vtable, so the declaration order is part of the contract. Members are grouped by subject,
' except for the block from FindLicenseByNameBindSerialKey onward.
Imports System.Runtime.InteropServices

''' <summary>
''' The fixed GUID is the interface's identity to COM. Changing it, or changing any signature
''' without changing it, leaves compiled clients bound to a layout that no longer matches.
''' InterfaceIsIUnknown gives the interface no IDispatch, so only early-bound callers can use it;
''' late-bound script callers cannot.
''' </summary>
<Guid("6BEB55BE-C8BA-41AA-865E-C13132C46CE9")> _
<InterfaceType(ComInterfaceType.InterfaceIsIUnknown)> _
Public Interface ISmartLicenseReader
  ''' <summary>
  ''' Two overloads share this name. In VB a one-argument call picks the first, because VB prefers
  ''' the candidate that needs no optional parameters filled in. For export to a type library,
  ''' overloaded names are made distinct, so COM clients see two separate methods.
  ''' </summary>
  Function FindLicenseByName(ByVal strModuleName As String) As Boolean
  Function FindLicenseByName(ByVal strModuleName As String, Optional ByVal strCompanyRemark As String = "") As Boolean
  Function FindLicenseByNameReadOnly(ByVal strModuleName As String) As Boolean
  ''' <summary>
  ''' Unlike the optional remark on the overload above, the remark here is required.
  ''' </summary>
  Function FindLicenseByNameSkipDate(ByVal strModuleName As String, ByVal strCompanyRemark As String) As Boolean

  Function EldeNixWebSite() As String

  ''' <summary>
  ''' The getters from here down take no arguments, so whatever they report depends on state held by
  ''' the implementing object.
  ''' </summary>
  Function ProductIsActivate() As Boolean
  Function ProductSerialKey() As String
  Function ProductLicenseKey() As String
  Function ProductRegisteredToCompanyName() As String
  Function ProductRegisteredToCompanyROC() As String
  Function ProductActivationDate() As Date
  Function ProductLicenseType() As String
  Function ProductLicenseUserCount() As Integer

  Function ProductIsBlock() As Boolean
  Function ProductBlockFromDate() As Date
  Function ProductBlockMessage() As String
  Function ProductTwoInOneKey() As Boolean

  ''' <summary>
  ''' The Cover getters have their own serial key, separate from the product one, and their own
  ''' activation and expiry dates. CoverDaysToExpire is returned as a separate integer rather than
  ''' left for the caller to compute.
  ''' </summary>
  Function CoverIsSubscribe() As Boolean
  Function CoverIsCoverPlus() As Boolean
  Function CoverSerialKey() As String
  Function CoverProductSerialKey() As String
  Function CoverActivationDate() As Date
  Function CoverExpiryDate() As Date
  Function CoverDaysToExpire() As Integer
  Function CoverYearVersion() As Integer

  Function ServiceProviderName() As String
  Function ServiceProviderContactPerson() As String
  Function ServiceProviderTelephone() As String
  Function ServiceProviderFax() As String
  Function ServiceProviderEmail() As String
  Function ServiceProviderWebSite() As String

  Function SmartBizModuleName() As String
  Function ProductCountryName() As String

  Function ICenter_Allow_Business_Intelligence() As Boolean

  Function ICenter_Allow_Promotion() As Boolean

  Function POS_CCTV_Integration() As Boolean
  Function POS_INCard_Integration() As Boolean
  Function POS_MIFARE_Integration() As Boolean
  Function POS_MYEG_EIS_Integration() As Boolean
  Function POS_SHOPPE2GO() As Boolean
  Function POS_Web_API() As Boolean
  Function POS_Delivery_Service() As Boolean
  Function POS_Delivery_Service_Lite() As Boolean

  ''' <summary>
  ''' Nine user counts cover three tiers (STD, PRO, ENT) crossed with three scopes (Accounting,
  ''' Inventory, Full). The LITE tier's counts sit near the end of the interface, not in this group.
  ''' </summary>
  Function DynaMod_STD_Accounting_UserCount() As Integer
  Function DynaMod_STD_Inventory_UserCount() As Integer
  Function DynaMod_STD_Full_UserCount() As Integer
  Function DynaMod_PRO_Accounting_UserCount() As Integer
  Function DynaMod_PRO_Inventory_UserCount() As Integer
  Function DynaMod_PRO_Full_UserCount() As Integer
  Function DynaMod_ENT_Accounting_UserCount() As Integer
  Function DynaMod_ENT_Inventory_UserCount() As Integer
  Function DynaMod_ENT_Full_UserCount() As Integer

  Function DynaMod_SpecialModule_BusinessIntelligence() As Boolean
  Function DynaMod_SpecialModule_StockMatrix() As Boolean
  Function DynaMod_SpecialModule_SubsiDiaryCompany() As Boolean
  Function DynaMod_SpecialModule_SerialNumber() As Boolean
  Function DynaMod_SpecialModule_PurchaseGroupControl() As Boolean
  Function DynaMod_SpecialModule_PurchaseRequestControl() As Boolean
  Function DynaMod_SpecialModule_LocationControl() As Boolean

  Function DynaMod_SpecialModule_MarketplaceHub() As Boolean
  Function DynaMod_SpecialModule_MarketplaceShopify() As Boolean
  Function DynaMod_SpecialModule_MarketplaceSmartShoppe() As Boolean
  Function DynaMod_SpecialModule_Marketplace11Street() As Boolean
  Function DynaMod_SpecialModule_MarketplaceLazada() As Boolean
  Function DynaMod_SpecialModule_Shoppe2GoBasic() As Boolean
  Function DynaMod_SpecialModule_Shoppe2GoPlus() As Boolean
  Function DynaMod_SpecialModule_Shoppe2GoPremium() As Boolean

  Function DynaMod_SpecialModule_AdvanceMultiCurrency() As Boolean

  ''' <summary>
  ''' The Agent members are the only ones here that act rather than report. Register and deactivate
  ''' take no input, and any failure reaches a COM caller as an HRESULT rather than as a return
  ''' value.
  ''' </summary>
  Function AgentIsLicenseKeyValid(ByVal strLicenseKey As String) As Boolean
  Sub AgentRegisterLicense()
  Sub AgentDeactivateLicense()
  Function AgentGetServerDateTime() As Date
  Function AgentCheckIsCoverDateValid(ByVal CoverSerialKey As String) As Boolean

  ''' <summary>
  ''' Added after the members above, in the order the server reads them; see the note on member order.
  ''' </summary>
  Function FindLicenseByNameBindSerialKey(ByVal strModuleName As String, ByVal strCompanyRemark As String, ByVal strBindSerialKey As String) As Boolean
  ''' <summary>
  ''' Same as FindLicenseByNameSkipDate but with the extra bind serial key of the member above.
  ''' </summary>
  Function FindLicenseByNameSkipDateBindSerialKey(ByVal strModuleName As String, ByVal strCompanyRemark As String, ByVal strBindSerialKey As String) As Boolean
  ''' <summary>
  ''' This is the only member returning a managed object type rather than a scalar or date.
  ''' </summary>
  Function CompanyInfo() As DataTable
  Function ProductLiteKey() As Boolean
  Function ProductMiddlewareKey() As Boolean
  ''' <summary>
  ''' These LITE counts complete the tier set begun at DynaMod_STD_Accounting_UserCount. They sit
  ''' here because moving them beside that group would shift every later vtable slot.
  ''' </summary>
  Function DynaMod_LITE_Accounting_UserCount() As Integer
  Function DynaMod_LITE_Inventory_UserCount() As Integer
  Function DynaMod_LITE_Full_UserCount() As Integer
  ''' <summary>
  ''' From here on, most modules come as a pair: an Integer getter and a matching _ExpiryDate
  ''' getter. Any new pair belongs at the end, in the same order.
  ''' </summary>
  Function DynaMod_Online_Store_ExpiryDate() As Date
  Function DynaMod_Online_Store_StoreCount() As Integer
  Function DynaMod_MarketPlace_ExpiryDate() As Date
  Function DynaMod_MarketPlace_StoreCount() As Integer
  Function DynaMod_SiteGiant_ERP_ExpiryDate() As Date
  Function DynaMod_SiteGiant_ERP_StoreCount() As Integer
  Function DynaMod_O2O_ECOM_ExpiryDate() As Date
  Function DynaMod_O2O_ECOM_StoreCount() As Integer
  Function DynaMod_Price_Checker_ExpiryDate() As Date
  Function DynaMod_Price_Checker_StoreCount() As Integer
  Function DynaMod_Shopify_ExpiryDate() As Date
  Function DynaMod_Shopify_StoreCount() As Integer
  Function DynaMod_Adidas_Integration() As Integer
  Function DynaMod_Adidas_Integration_ExpiryDate() As Date
  Function DynaMod_Karl_Lagerfeld_Integration() As Integer
  Function DynaMod_Karl_Lagerfeld_Integration_ExpiryDate() As Date
  Function DynaMod_i_Bank_Integration() As Integer
  Function DynaMod_i_Bank_Integration_ExpiryDate() As Date
  Function DynaMod_SQL_Accounting_Integration() As Integer
  Function DynaMod_SQL_Accounting_Integration_ExpiryDate() As Date
  Function DynaMod_WMS_BCS_Integration() As Integer
  Function DynaMod_WMS_BCS_Integration_ExpiryDate() As Date
  Function DynaMod_Web_API() As Integer
  Function DynaMod_Web_API_ExpiryDate() As Date
  Function DynaMod_BI_Plus() As Integer
  Function DynaMod_BI_Plus_ExpiryDate() As Date
  Function DynaMod_AutoCount_Integration() As Integer
  Function DynaMod_AutoCount_Integration_ExpiryDate() As Date
  Function DynaMod_BI_Plus_Standard() As Integer
  Function DynaMod_BI_Plus_Standard_ExpiryDate() As Date
  Function DynaMod_BI_Plus_Enterprise() As Integer
  Function DynaMod_BI_Plus_Enterprise_ExpiryDate() As Date
  ''' <summary>
  ''' These Boolean special-module flags follow the earlier DynaMod_SpecialModule group. They are
  ''' placed last for the same reason of slot order.
  ''' </summary>
  Function DynaMod_SpecialModule_BatchEmail() As Boolean
  Function DynaMod_SpecialModule_PriceBook() As Boolean
  Function DynaMod_SpecialModule_ExtendedField() As Boolean
  Function DynaMod_SpecialModule_OEM() As Boolean
  Function DynaMod_SpecialModule_SiteGiantERPSerialNumber() As Boolean
  Function DynaMod_SpecialModule_Meter_Reading() As Boolean
  Function DynaMod_SpecialModule_Batch_Number() As Boolean
  Function DynaMod_SpecialModule_Warranty() As Boolean
  Function DynaMod_SpecialModule_Workshop() As Boolean
  Function DynaMod_SpecialModule_AdvanceCost() As Boolean
  Function DynaMod_SpecialModule_SupplyChain() As Boolean
  Function DynaMod_SpecialModule_Optical() As Boolean
End Interface
