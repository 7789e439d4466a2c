Imports System.Runtime.InteropServices

''' <summary>
''' Only ISmartLicenseReader is exposed to COM, because no class interface is generated. The fixed
''' GUID is the CLSID that registered clients use to create this class, so changing it breaks
''' existing registrations. Inheriting MarshalByRefObject lets callers in another AppDomain reach
''' this instance by reference instead of through a copy.
''' </summary>
<ClassInterface(ClassInterfaceType.None)> _
<Guid("59EE53EF-A762-4300-90B6-381FB2478326")> _
Public Class SmartLicenseReader
  Inherits MarshalByRefObject
  Implements ISmartLicenseReader

  ''' <summary>
  ''' This stays Nothing until one of the FindLicenseByName* methods runs. Every getter and the
  ''' register, deactivate and key-check calls read through it, so a Find call must come first.
  ''' </summary>
  Private FLicenseManger As SmartLicenseManager
  ''' <summary>
  ''' Holds the agent made by the latest Agent call. Each of those methods puts a fresh
  ''' SmartLicenseAgent here and uses it at once, and no method reads an agent left over from an
  ''' earlier call, so later calls depend on no state in this field.
  ''' </summary>
  Private FLicenseAgent As SmartLicenseAgent

  ''' <summary>
  ''' COM activation needs a public parameterless constructor. No licence is loaded here.
  ''' </summary>
  Public Sub New()
    ' NA
  End Sub

  ''' <summary>
  ''' Each getter in this class returns what the manager loaded on the most recent Find call. Called
  ''' before any Find, it raises NullReferenceException. After a Find that returned False, it
  ''' returns whatever that manager holds, not the earlier licence.
  ''' </summary>
  Public Function EldeNixWebSite() As String Implements ISmartLicenseReader.EldeNixWebSite
    ' Every getter reads through FLicenseManger.SmartLicInfo at the moment it is called, and the
    ' reader keeps no copy of its own. Two calls to the same getter with a Find between them can
    ' therefore return different values.
    Return FLicenseManger.SmartLicInfo.EldeNixWebSite
  End Function

  ''' <summary>
  ''' Neither AgentRegisterLicense nor AgentDeactivateLicense reassigns FLicenseManger. After either
  ''' of them, this flag is still read from the same manager object that was handed to the agent,
  ''' not from a fresh lookup.
  ''' </summary>
  Public Function ProductIsActivate() As Boolean Implements ISmartLicenseReader.ProductIsActivate
    Return FLicenseManger.SmartLicInfo.ProductIsActivate
  End Function
  ''' <summary>
  ''' The bind-serial-key Find methods pass their strBindSerialKey argument to the manager, which
  ''' compares it with this key. This getter only reports the key of whichever licence was loaded.
  ''' </summary>
  Public Function ProductSerialKey() As String Implements ISmartLicenseReader.ProductSerialKey
    Return FLicenseManger.SmartLicInfo.ProductSerialKey
  End Function
  ''' <summary>
  ''' This returns the key stored with the loaded licence. Checking a key against that licence is a
  ''' separate step done by AgentIsLicenseKeyValid, which compares against the signature ID rather
  ''' than this value.
  ''' </summary>
  Public Function ProductLicenseKey() As String Implements ISmartLicenseReader.ProductLicenseKey
    Return FLicenseManger.SmartLicInfo.ProductLicenseKey
  End Function
  ''' <summary>
  ''' The company name and registration number come from the same loaded record, so they describe
  ''' the same licence as every other getter until the next Find replaces the manager.
  ''' </summary>
  Public Function ProductRegisteredToCompanyName() As String Implements ISmartLicenseReader.ProductRegisteredToCompanyName
    Return FLicenseManger.SmartLicInfo.ProductRegisteredToCompanyName
  End Function
  Public Function ProductRegisteredToCompanyROC() As String Implements ISmartLicenseReader.ProductRegisteredToCompanyROC
    Return FLicenseManger.SmartLicInfo.ProductRegisteredToCompanyROC
  End Function
  ''' <summary>
  ''' Date is a value type, so the caller receives the activation date itself. This getter applies
  ''' no server or time zone adjustment.
  ''' </summary>
  Public Function ProductActivationDate() As Date Implements ISmartLicenseReader.ProductActivationDate
    Return FLicenseManger.SmartLicInfo.ProductActivationDate
  End Function
  Public Function ProductLicenseType() As String Implements ISmartLicenseReader.ProductLicenseType
    Return FLicenseManger.SmartLicInfo.ProductLicenseType
  End Function
  ''' <summary>
  ''' This is the overall user count of the loaded licence. The reader does not add it up or compare
  ''' it with the per-edition counts returned by the DynaMod UserCount getters.
  ''' </summary>
  Public Function ProductLicenseUserCount() As Integer Implements ISmartLicenseReader.ProductLicenseUserCount
    Return FLicenseManger.SmartLicInfo.ProductLicenseUserCount
  End Function

  ''' <summary>
  ''' The block flag, block date and block message are three independent reads. Nothing here
  ''' requires ProductIsBlock to be True before the date or message is read, so callers decide what
  ''' a block date means when the flag is False.
  ''' </summary>
  Public Function ProductIsBlock() As Boolean Implements ISmartLicenseReader.ProductIsBlock
    Return FLicenseManger.SmartLicInfo.ProductIsBlock
  End Function
  Public Function ProductBlockFromDate() As Date Implements ISmartLicenseReader.ProductBlockFromDate
    Return FLicenseManger.SmartLicInfo.ProductBlockFromDate
  End Function
  Public Function ProductBlockMessage() As String Implements ISmartLicenseReader.ProductBlockMessage
    Return FLicenseManger.SmartLicInfo.ProductBlockMessage
  End Function
  ''' <summary>
  ''' The two-in-one flag is read as stored and changes nothing about how the other getters in this
  ''' class behave.
  ''' </summary>
  Public Function ProductTwoInOneKey() As Boolean Implements ISmartLicenseReader.ProductTwoInOneKey
    Return FLicenseManger.SmartLicInfo.ProductTwoInOneKey
  End Function
  Public Function SmartBizModuleName() As String Implements ISmartLicenseReader.SmartBizModuleName
    Return FLicenseManger.SmartLicInfo.SmartBizModuleName
  End Function
  Public Function ProductCountryName() As String Implements ISmartLicenseReader.ProductCountryName
    Return FLicenseManger.SmartLicInfo.ProductCountryName
  End Function

  ''' <summary>
  ''' The nine STD, PRO and ENT counts each map to one field of the same name. The reader neither
  ''' sums them nor picks a winning edition, so a caller that needs a total or a precedence must
  ''' work it out from these values.
  ''' </summary>
  Public Function DynaMod_STD_Accounting_UserCount() As Integer Implements ISmartLicenseReader.DynaMod_STD_Accounting_UserCount
    Return FLicenseManger.SmartLicInfo.DynaMod_STD_Accounting_UserCount
  End Function
  Public Function DynaMod_STD_Inventory_UserCount() As Integer Implements ISmartLicenseReader.DynaMod_STD_Inventory_UserCount
    Return FLicenseManger.SmartLicInfo.DynaMod_STD_Inventory_UserCount
  End Function
  Public Function DynaMod_STD_Full_UserCount() As Integer Implements ISmartLicenseReader.DynaMod_STD_Full_UserCount
    Return FLicenseManger.SmartLicInfo.DynaMod_STD_Full_UserCount
  End Function
  Public Function DynaMod_PRO_Accounting_UserCount() As Integer Implements ISmartLicenseReader.DynaMod_PRO_Accounting_UserCount
    Return FLicenseManger.SmartLicInfo.DynaMod_PRO_Accounting_UserCount
  End Function
  Public Function DynaMod_PRO_Inventory_UserCount() As Integer Implements ISmartLicenseReader.DynaMod_PRO_Inventory_UserCount
    Return FLicenseManger.SmartLicInfo.DynaMod_PRO_Inventory_UserCount
  End Function
  Public Function DynaMod_PRO_Full_UserCount() As Integer Implements ISmartLicenseReader.DynaMod_PRO_Full_UserCount
    Return FLicenseManger.SmartLicInfo.DynaMod_PRO_Full_UserCount
  End Function
  Public Function DynaMod_ENT_Accounting_UserCount() As Integer Implements ISmartLicenseReader.DynaMod_ENT_Accounting_UserCount
    Return FLicenseManger.SmartLicInfo.DynaMod_ENT_Accounting_UserCount
  End Function
  Public Function DynaMod_ENT_Inventory_UserCount() As Integer Implements ISmartLicenseReader.DynaMod_ENT_Inventory_UserCount
    Return FLicenseManger.SmartLicInfo.DynaMod_ENT_Inventory_UserCount
  End Function
  Public Function DynaMod_ENT_Full_UserCount() As Integer Implements ISmartLicenseReader.DynaMod_ENT_Full_UserCount
    Return FLicenseManger.SmartLicInfo.DynaMod_ENT_Full_UserCount
  End Function

  ''' <summary>
  ''' The special-module, ICenter and POS getters below are plain flags from the loaded licence and
  ''' do no checking of their own.
  ''' </summary>
  Public Function DynaMod_SpecialModule_BusinessIntelligence() As Boolean Implements ISmartLicenseReader.DynaMod_SpecialModule_BusinessIntelligence
    ' This special-module BI flag is a Boolean field of its own. It is separate from
    ' ICenter_Allow_Business_Intelligence and from the Integer BI Plus values further down, and
    ' none of them is derived from another here.
    Return FLicenseManger.SmartLicInfo.DynaMod_SpecialModule_BusinessIntelligence
  End Function
  Public Function DynaMod_SpecialModule_StockMatrix() As Boolean Implements ISmartLicenseReader.DynaMod_SpecialModule_StockMatrix
    Return FLicenseManger.SmartLicInfo.DynaMod_SpecialModule_StockMatrix
  End Function
  Public Function DynaMod_SpecialModule_SubsiDiaryCompany() As Boolean Implements ISmartLicenseReader.DynaMod_SpecialModule_SubsiDiaryCompany
    ' The interface member is spelled SubsiDiaryCompany and the info field SubsidiaryCompany.
    ' Visual Basic identifiers are case-insensitive, so the two names match, and COM clients see
    ' the casing that the interface declares.
    Return FLicenseManger.SmartLicInfo.DynaMod_SpecialModule_SubsidiaryCompany
  End Function
  Public Function DynaMod_SpecialModule_SerialNumber() As Boolean Implements ISmartLicenseReader.DynaMod_SpecialModule_SerialNumber
    Return FLicenseManger.SmartLicInfo.DynaMod_SpecialModule_SerialNumber
  End Function
  Public Function DynaMod_SpecialModule_PurchaseGroupControl() As Boolean Implements ISmartLicenseReader.DynaMod_SpecialModule_PurchaseGroupControl
    Return FLicenseManger.SmartLicInfo.DynaMod_SpecialModule_PurchaseGroupControl
  End Function
  Public Function DynaMod_SpecialModule_PurchaseRequestControl() As Boolean Implements ISmartLicenseReader.DynaMod_SpecialModule_PurchaseRequestControl
    Return FLicenseManger.SmartLicInfo.DynaMod_SpecialModule_PurchaseRequestControl
  End Function
  Public Function DynaMod_SpecialModule_LocationControl() As Boolean Implements ISmartLicenseReader.DynaMod_SpecialModule_LocationControl
    Return FLicenseManger.SmartLicInfo.DynaMod_SpecialModule_LocationControl
  End Function
  Public Function DynaMod_SpecialModule_MarketplaceHub() As Boolean Implements ISmartLicenseReader.DynaMod_SpecialModule_MarketplaceHub
    Return FLicenseManger.SmartLicInfo.DynaMod_SpecialModule_MarketplaceHub
  End Function
  Public Function DynaMod_SpecialModule_MarketplaceShopify() As Boolean Implements ISmartLicenseReader.DynaMod_SpecialModule_MarketplaceShopify
    Return FLicenseManger.SmartLicInfo.DynaMod_SpecialModule_MarketplaceShopify
  End Function
  Public Function DynaMod_SpecialModule_MarketplaceSmartShoppe() As Boolean Implements ISmartLicenseReader.DynaMod_SpecialModule_MarketplaceSmartShoppe
    Return FLicenseManger.SmartLicInfo.DynaMod_SpecialModule_MarketplaceSmartShoppe
  End Function
  Public Function DynaMod_SpecialModule_Marketplace11Street() As Boolean Implements ISmartLicenseReader.DynaMod_SpecialModule_Marketplace11Street
    Return FLicenseManger.SmartLicInfo.DynaMod_SpecialModule_Marketplace11Street
  End Function
  Public Function DynaMod_SpecialModule_MarketplaceLazada() As Boolean Implements ISmartLicenseReader.DynaMod_SpecialModule_MarketplaceLazada
    Return FLicenseManger.SmartLicInfo.DynaMod_SpecialModule_MarketplaceLazada
  End Function
  ''' <summary>
  ''' The Basic, Plus and Premium tier flags are separate Booleans. This class enforces no order
  ''' among them and does not ensure that only one is True, so callers choose which tier wins.
  ''' </summary>
  Public Function DynaMod_SpecialModule_Shoppe2GoBasic() As Boolean Implements ISmartLicenseReader.DynaMod_SpecialModule_Shoppe2GoBasic
    Return FLicenseManger.SmartLicInfo.DynaMod_SpecialModule_Shoppe2GoBasic
  End Function
  Public Function DynaMod_SpecialModule_Shoppe2GoPlus() As Boolean Implements ISmartLicenseReader.DynaMod_SpecialModule_Shoppe2GoPlus
    Return FLicenseManger.SmartLicInfo.DynaMod_SpecialModule_Shoppe2GoPlus
  End Function
  Public Function DynaMod_SpecialModule_Shoppe2GoPremium() As Boolean Implements ISmartLicenseReader.DynaMod_SpecialModule_Shoppe2GoPremium
    Return FLicenseManger.SmartLicInfo.DynaMod_SpecialModule_Shoppe2GoPremium
  End Function
  Public Function DynaMod_SpecialModule_AdvanceMultiCurrency() As Boolean Implements ISmartLicenseReader.DynaMod_SpecialModule_AdvanceMultiCurrency
    Return FLicenseManger.SmartLicInfo.DynaMod_SpecialModule_AdvanceMultiCurrency
  End Function

  ''' <summary>
  ''' The ICenter flags are read straight from the loaded licence, with no relation enforced to the
  ''' POS or special-module flags.
  ''' </summary>
  Public Function ICenter_Allow_Business_Intelligence() As Boolean Implements ISmartLicenseReader.ICenter_Allow_Business_Intelligence
    Return FLicenseManger.SmartLicInfo.ICenter_Allow_Business_Intelligence
  End Function
  Public Function ICenter_Allow_Promotion() As Boolean Implements ISmartLicenseReader.ICenter_Allow_Promotion
    Return FLicenseManger.SmartLicInfo.ICenter_Allow_Promotion
  End Function
  Public Function POS_CCTV_Integration() As Boolean Implements ISmartLicenseReader.POS_CCTV_Integration
    Return FLicenseManger.SmartLicInfo.POS_CCTV_Integration
  End Function
  Public Function POS_INCard_Integration() As Boolean Implements ISmartLicenseReader.POS_INCard_Integration
    Return FLicenseManger.SmartLicInfo.POS_INCard_Integration
  End Function
  Public Function POS_MIFARE_Integration() As Boolean Implements ISmartLicenseReader.POS_MIFARE_Integration
    Return FLicenseManger.SmartLicInfo.POS_MIFARE_Integration
  End Function
  Public Function POS_MYEG_EIS_Integration() As Boolean Implements ISmartLicenseReader.POS_MYEG_EIS_Integration
    Return FLicenseManger.SmartLicInfo.POS_MYEG_EIS_Integration
  End Function
  Public Function POS_SHOPPE2GO() As Boolean Implements ISmartLicenseReader.POS_SHOPPE2GO
    Return FLicenseManger.SmartLicInfo.POS_SHOPPE2GO
  End Function
  Public Function POS_Web_API() As Boolean Implements ISmartLicenseReader.POS_Web_API
    Return FLicenseManger.SmartLicInfo.POS_Web_API
  End Function
  Public Function POS_Delivery_Service() As Boolean Implements ISmartLicenseReader.POS_Delivery_Service
    Return FLicenseManger.SmartLicInfo.POS_Delivery_Service
  End Function
  ''' <summary>
  ''' The Lite and full delivery-service flags are separate fields, and nothing here makes one imply
  ''' the other.
  ''' </summary>
  Public Function POS_Delivery_Service_Lite() As Boolean Implements ISmartLicenseReader.POS_Delivery_Service_Lite
    Return FLicenseManger.SmartLicInfo.POS_Delivery_Service_Lite
  End Function

  ''' <summary>
  ''' Cover values are read from the loaded licence as stored. They are not checked against the
  ''' server here; AgentCheckIsCoverDateValid does that.
  ''' </summary>
  Public Function CoverIsSubscribe() As Boolean Implements ISmartLicenseReader.CoverIsSubscribe
    Return FLicenseManger.SmartLicInfo.CoverIsSubscribe
  End Function
  Public Function CoverIsCoverPlus() As Boolean Implements ISmartLicenseReader.CoverIsCoverPlus
    ' CoverIsCoverPlus is read independently of CoverIsSubscribe. This class does not make either
    ' flag depend on the other.
    Return FLicenseManger.SmartLicInfo.CoverIsCoverPlus
  End Function

  ''' <summary>
  ''' To check the loaded licence's cover, pass this result to AgentCheckIsCoverDateValid, because
  ''' that method checks only its argument and never reads the manager.
  ''' </summary>
  Public Function CoverSerialKey() As String Implements ISmartLicenseReader.CoverSerialKey
    Return FLicenseManger.SmartLicInfo.CoverSerialKey
  End Function
  ''' <summary>
  ''' CoverProductSerialKey is stored apart from ProductSerialKey, and the reader makes no
  ''' comparison between the two.
  ''' </summary>
  Public Function CoverProductSerialKey() As String Implements ISmartLicenseReader.CoverProductSerialKey
    Return FLicenseManger.SmartLicInfo.CoverProductSerialKey
  End Function
  Public Function CoverActivationDate() As Date Implements ISmartLicenseReader.CoverActivationDate
    Return FLicenseManger.SmartLicInfo.CoverActivationDate
  End Function
  Public Function CoverExpiryDate() As Date Implements ISmartLicenseReader.CoverExpiryDate
    Return FLicenseManger.SmartLicInfo.CoverExpiryDate
  End Function
  ''' <summary>
  ''' This getter does no date arithmetic of its own. It is not recomputed here from CoverExpiryDate
  ''' and the current date or AgentGetServerDateTime, so it returns whatever the info object holds.
  ''' </summary>
  Public Function CoverDaysToExpire() As Integer Implements ISmartLicenseReader.CoverDaysToExpire
    Return FLicenseManger.SmartLicInfo.CoverDaysToExpire
  End Function
  ''' <summary>
  ''' The cover year is returned as an Integer exactly as stored, with no check against the product
  ''' or the server date.
  ''' </summary>
  Public Function CoverYearVersion() As Integer Implements ISmartLicenseReader.CoverYearVersion
    Return FLicenseManger.SmartLicInfo.CoverYearVersion
  End Function

  ''' <summary>
  ''' The six service-provider getters return contact text from the loaded licence. That text is
  ''' neither validated nor formatted here.
  ''' </summary>
  Public Function ServiceProviderName() As String Implements ISmartLicenseReader.ServiceProviderName
    Return FLicenseManger.SmartLicInfo.ServiceProviderName
  End Function
  Public Function ServiceProviderContactPerson() As String Implements ISmartLicenseReader.ServiceProviderContactPerson
    Return FLicenseManger.SmartLicInfo.ServiceProviderContactPerson
  End Function
  Public Function ServiceProviderTelephone() As String Implements ISmartLicenseReader.ServiceProviderTelephone
    Return FLicenseManger.SmartLicInfo.ServiceProviderTelephone
  End Function
  Public Function ServiceProviderFax() As String Implements ISmartLicenseReader.ServiceProviderFax
    Return FLicenseManger.SmartLicInfo.ServiceProviderFax
  End Function
  Public Function ServiceProviderEmail() As String Implements ISmartLicenseReader.ServiceProviderEmail
    Return FLicenseManger.SmartLicInfo.ServiceProviderEmail
  End Function
  Public Function ServiceProviderWebSite() As String Implements ISmartLicenseReader.ServiceProviderWebSite
    Return FLicenseManger.SmartLicInfo.ServiceProviderWebSite
  End Function

  ''' <summary>
  ''' Each Find call builds a new manager and drops the previous one along with everything it
  ''' loaded. This form passes an empty company remark, so it behaves the same as the optional
  ''' overload called without a remark.
  ''' </summary>
  Public Function FindLicenseByName(ByVal strModuleName As String) As Boolean Implements ISmartLicenseReader.FindLicenseByName
    ' The manager is assigned before the lookup, so the old manager is dropped even if the lookup
    ' returns False or throws. For example, after a successful Find for module A and a failed Find
    ' for module B, the getters read B's manager and never A's.
    FLicenseManger = New SmartLicenseManager
    ' The empty string literal is the remark, which is the same value the optional overload uses
    ' as its default.
    Return FLicenseManger.FindLicenseByName(strModuleName, "")
  End Function
  ''' <summary>
  ''' An empty remark is the default. The result reflects only this lookup.
  ''' </summary>
  Public Function FindLicenseByName(ByVal strModuleName As String, Optional ByVal strCompanyRemark As String = "") As Boolean Implements ISmartLicenseReader.FindLicenseByName
    ' A Visual Basic caller passing one argument binds to the one-parameter overload, because
    ' overload resolution prefers a candidate that needs no optional default. Either way the
    ' manager receives an empty remark, so the outcome is the same.
    FLicenseManger = New SmartLicenseManager
    Return FLicenseManger.FindLicenseByName(strModuleName, strCompanyRemark)
  End Function
  ''' <summary>
  ''' This also replaces the current manager, so later getters and agent calls use what this lookup
  ''' loaded.
  ''' </summary>
  Public Function FindLicenseByNameReadOnly(ByVal strModuleName As String) As Boolean Implements ISmartLicenseReader.FindLicenseByNameReadOnly
    ' The module name is the only input here. No remark is passed, unlike the other Find forms.
    FLicenseManger = New SmartLicenseManager
    Return FLicenseManger.FindLicenseByNameReadOnly(strModuleName)
  End Function
  ''' <summary>
  ''' The remark goes to the manager's skip-date lookup unchanged. As with the other Find methods,
  ''' the previous manager is replaced.
  ''' </summary>
  Public Function FindLicenseByNameSkipDate(ByVal strModuleName As String, ByVal strProductRemark As String) As Boolean Implements ISmartLicenseReader.FindLicenseByNameSkipDate
    ' The second parameter here is a product remark, while the other two-string forms take a
    ' company remark. Either way it fills the second position of the manager call.
    FLicenseManger = New SmartLicenseManager
    Return FLicenseManger.FindLicenseByNameSkipDate(strModuleName, strProductRemark)
  End Function

  ''' <summary>
  ''' A new agent is made on every agent call, so nothing carries over between calls on the agent
  ''' side. The key is checked against the signature ID of the licence loaded by the last Find, so a
  ''' Find must come first.
  ''' </summary>
  Public Function AgentIsLicenseKeyValid(ByVal strLicenseKey As String) As Boolean Implements ISmartLicenseReader.AgentIsLicenseKeyValid
    ' ProductSignatureID is read when this method runs, so the same key is tested against
    ' whichever licence is loaded at that time. For example, Find for module A then checking key K
    ' uses A's ID; a later Find for B then checking K again uses B's ID.
    FLicenseAgent = New SmartLicenseAgent
    Return FLicenseAgent.IsLicenseKeyValid(strLicenseKey, FLicenseManger.SmartLicInfo.ProductSignatureID)
  End Function
  ''' <summary>
  ''' The manager from the last Find is handed to the agent as is, so whatever licence that lookup
  ''' loaded is what gets registered.
  ''' </summary>
  Public Sub AgentRegisterLicense() Implements ISmartLicenseReader.AgentRegisterLicense
    FLicenseAgent = New SmartLicenseAgent
    ' FLicenseManger is passed as an object reference. The field still points at the same object
    ' afterwards, so any change the agent makes to that manager's state is what the getters see
    ' next.
    FLicenseAgent.RegisterLicense(FLicenseManger)
  End Sub
  ''' <summary>
  ''' This deactivates the licence held by the manager from the last Find. A Find must precede it.
  ''' </summary>
  Public Sub AgentDeactivateLicense() Implements ISmartLicenseReader.AgentDeactivateLicense
    FLicenseAgent = New SmartLicenseAgent
    ' As with registration, the field is not reassigned here. The getters keep reading the manager
    ' object that was just deactivated until another Find replaces it.
    FLicenseAgent.DeactivateLicense(FLicenseManger)
  End Sub
  ''' <summary>
  ''' This does not touch the manager, so it can be called before any Find.
  ''' </summary>
  Public Function AgentGetServerDateTime() As Date Implements ISmartLicenseReader.AgentGetServerDateTime
    FLicenseAgent = New SmartLicenseAgent
    ' Only the agent is involved, so the result does not depend on which licence is loaded. This
    ' class consults no local clock; the returned date is whatever the agent reports.
    Return FLicenseAgent.GetServerDateTime()
  End Function
  ''' <summary>
  ''' The parameter hides the CoverSerialKey getter inside this method, so the key checked is the
  ''' caller's argument, not the loaded licence's cover key. No Find is needed.
  ''' </summary>
  Public Function AgentCheckIsCoverDateValid(ByVal CoverSerialKey As String) As Boolean Implements ISmartLicenseReader.AgentCheckIsCoverDateValid
    FLicenseAgent = New SmartLicenseAgent
    ' The argument is passed to the agent unchanged. Nothing here screens out an empty or unknown
    ' key; the agent decides the result.
    Return FLicenseAgent.CheckIsCoverDateValid(CoverSerialKey)
  End Function


  ''' <summary>
  ''' The bind-serial-key forms also refuse a licence whose product serial key is not the key the
  ''' server settings bind to. As with the other Find methods, the previous manager is replaced.
  ''' </summary>
  Public Function FindLicenseByNameBindSerialKey(ByVal strModuleName As String, ByVal strCompanyRemark As String, ByVal strBindSerialKey As String) As Boolean Implements ISmartLicenseReader.FindLicenseByNameBindSerialKey
    ' All three strings go to the manager unchanged, in the order module name, company remark,
    ' bind serial key. All three are Strings, so swapping the last two still compiles but sends
    ' the wrong values.
    FLicenseManger = New SmartLicenseManager
    Return FLicenseManger.FindLicenseByNameBindSerialKey(strModuleName, strCompanyRemark, strBindSerialKey)
  End Function
  Public Function FindLicenseByNameSkipDateBindSerialKey(ByVal strModuleName As String, ByVal strCompanyRemark As String, ByVal strBindSerialKey As String) As Boolean Implements ISmartLicenseReader.FindLicenseByNameSkipDateBindSerialKey
    ' This form combines the skip-date lookup with the serial-key binding. Unlike
    ' FindLicenseByNameSkipDate, its second argument is a company remark rather than a product
    ' remark.
    FLicenseManger = New SmartLicenseManager
    Return FLicenseManger.FindLicenseByNameSkipDateBindSerialKey(strModuleName, strCompanyRemark, strBindSerialKey)
  End Function

  ''' <summary>
  ''' CompanyInfo is the only getter that returns a DataTable instead of a scalar. Its rows and
  ''' columns come from the manager's lookup, so callers should assume no shape beyond what the
  ''' manager fills.
  ''' </summary>
  Public Function CompanyInfo() As DataTable Implements ISmartLicenseReader.CompanyInfo
    Return FLicenseManger.SmartLicInfo.CompanyInfo
  End Function
  Public Function ProductLiteKey() As Boolean Implements ISmartLicenseReader.ProductLiteKey
    Return FLicenseManger.SmartLicInfo.ProductLiteKey
  End Function
  ''' <summary>
  ''' The lite and middleware flags are separate Booleans. Nothing here derives either one from the
  ''' other or from ProductLicenseType.
  ''' </summary>
  Public Function ProductMiddlewareKey() As Boolean Implements ISmartLicenseReader.ProductMiddlewareKey
    Return FLicenseManger.SmartLicInfo.ProductMiddlewareKey
  End Function
  ''' <summary>
  ''' The LITE counts add a fourth edition to STD, PRO and ENT, with the same Accounting, Inventory
  ''' and Full split, and are read the same way, one field per getter.
  ''' </summary>
  Public Function DynaMod_LITE_Accounting_UserCount() As Integer Implements ISmartLicenseReader.DynaMod_LITE_Accounting_UserCount
    Return FLicenseManger.SmartLicInfo.DynaMod_LITE_Accounting_UserCount
  End Function
  Public Function DynaMod_LITE_Inventory_UserCount() As Integer Implements ISmartLicenseReader.DynaMod_LITE_Inventory_UserCount
    Return FLicenseManger.SmartLicInfo.DynaMod_LITE_Inventory_UserCount
  End Function
  Public Function DynaMod_LITE_Full_UserCount() As Integer Implements ISmartLicenseReader.DynaMod_LITE_Full_UserCount
    Return FLicenseManger.SmartLicInfo.DynaMod_LITE_Full_UserCount
  End Function
  ''' <summary>
  ''' From here, each add-on is a pair of an expiry Date and an Integer store count. The reader does
  ''' not compare the date with the current or server date, so a past expiry still comes back as
  ''' stored.
  ''' </summary>
  Public Function DynaMod_Online_Store_ExpiryDate() As Date Implements ISmartLicenseReader.DynaMod_Online_Store_ExpiryDate
    Return FLicenseManger.SmartLicInfo.DynaMod_Online_Store_ExpiryDate
  End Function
  Public Function DynaMod_Online_Store_StoreCount() As Integer Implements ISmartLicenseReader.DynaMod_Online_Store_StoreCount
    Return FLicenseManger.SmartLicInfo.DynaMod_Online_Store_StoreCount
  End Function
  Public Function DynaMod_MarketPlace_ExpiryDate() As Date Implements ISmartLicenseReader.DynaMod_MarketPlace_ExpiryDate
    Return FLicenseManger.SmartLicInfo.DynaMod_MarketPlace_ExpiryDate
  End Function
  Public Function DynaMod_MarketPlace_StoreCount() As Integer Implements ISmartLicenseReader.DynaMod_MarketPlace_StoreCount
    Return FLicenseManger.SmartLicInfo.DynaMod_MarketPlace_StoreCount
  End Function
  Public Function DynaMod_SiteGiant_ERP_ExpiryDate() As Date Implements ISmartLicenseReader.DynaMod_SiteGiant_ERP_ExpiryDate
    Return FLicenseManger.SmartLicInfo.DynaMod_SiteGiant_ERP_ExpiryDate
  End Function
  Public Function DynaMod_SiteGiant_ERP_StoreCount() As Integer Implements ISmartLicenseReader.DynaMod_SiteGiant_ERP_StoreCount
    Return FLicenseManger.SmartLicInfo.DynaMod_SiteGiant_ERP_StoreCount
  End Function
  Public Function DynaMod_O2O_ECOM_ExpiryDate() As Date Implements ISmartLicenseReader.DynaMod_O2O_ECOM_ExpiryDate
    Return FLicenseManger.SmartLicInfo.DynaMod_O2O_ECOM_ExpiryDate
  End Function
  Public Function DynaMod_O2O_ECOM_StoreCount() As Integer Implements ISmartLicenseReader.DynaMod_O2O_ECOM_StoreCount
    Return FLicenseManger.SmartLicInfo.DynaMod_O2O_ECOM_StoreCount
  End Function
  Public Function DynaMod_Price_Checker_ExpiryDate() As Date Implements ISmartLicenseReader.DynaMod_Price_Checker_ExpiryDate
    Return FLicenseManger.SmartLicInfo.DynaMod_Price_Checker_ExpiryDate
  End Function
  Public Function DynaMod_Price_Checker_StoreCount() As Integer Implements ISmartLicenseReader.DynaMod_Price_Checker_StoreCount
    Return FLicenseManger.SmartLicInfo.DynaMod_Price_Checker_StoreCount
  End Function
  Public Function DynaMod_Shopify_ExpiryDate() As Date Implements ISmartLicenseReader.DynaMod_Shopify_ExpiryDate
    Return FLicenseManger.SmartLicInfo.DynaMod_Shopify_ExpiryDate
  End Function
  Public Function DynaMod_Shopify_StoreCount() As Integer Implements ISmartLicenseReader.DynaMod_Shopify_StoreCount
    Return FLicenseManger.SmartLicInfo.DynaMod_Shopify_StoreCount
  End Function
  ''' <summary>
  ''' These integration getters return an Integer rather than a Boolean, unlike the special-module
  ''' flags. The number is passed through as stored with no conversion to True or False, so callers
  ''' decide which values mean enabled.
  ''' </summary>
  Public Function DynaMod_Adidas_Integration() As Integer Implements ISmartLicenseReader.DynaMod_Adidas_Integration
    Return FLicenseManger.SmartLicInfo.DynaMod_Adidas_Integration
  End Function
  ''' <summary>
  ''' Each integration value has a matching ExpiryDate getter, and the two are read independently. A
  ''' nonzero value is returned even when its date has passed.
  ''' </summary>
  Public Function DynaMod_Adidas_Integration_ExpiryDate() As Date Implements ISmartLicenseReader.DynaMod_Adidas_Integration_ExpiryDate
    Return FLicenseManger.SmartLicInfo.DynaMod_Adidas_Integration_ExpiryDate
  End Function
  Public Function DynaMod_Karl_Lagerfeld_Integration() As Integer Implements ISmartLicenseReader.DynaMod_Karl_Lagerfeld_Integration
    Return FLicenseManger.SmartLicInfo.DynaMod_Karl_Lagerfeld_Integration
  End Function
  Public Function DynaMod_Karl_Lagerfeld_Integration_ExpiryDate() As Date Implements ISmartLicenseReader.DynaMod_Karl_Lagerfeld_Integration_ExpiryDate
    Return FLicenseManger.SmartLicInfo.DynaMod_Karl_Lagerfeld_Integration_ExpiryDate
  End Function
  Public Function DynaMod_i_Bank_Integration() As Integer Implements ISmartLicenseReader.DynaMod_i_Bank_Integration
    Return FLicenseManger.SmartLicInfo.DynaMod_i_Bank_Integration
  End Function
  Public Function DynaMod_i_Bank_Integration_ExpiryDate() As Date Implements ISmartLicenseReader.DynaMod_i_Bank_Integration_ExpiryDate
    Return FLicenseManger.SmartLicInfo.DynaMod_i_Bank_Integration_ExpiryDate
  End Function
  Public Function DynaMod_SQL_Accounting_Integration() As Integer Implements ISmartLicenseReader.DynaMod_SQL_Accounting_Integration
    Return FLicenseManger.SmartLicInfo.DynaMod_SQL_Accounting_Integration
  End Function
  Public Function DynaMod_SQL_Accounting_Integration_ExpiryDate() As Date Implements ISmartLicenseReader.DynaMod_SQL_Accounting_Integration_ExpiryDate
    Return FLicenseManger.SmartLicInfo.DynaMod_SQL_Accounting_Integration_ExpiryDate
  End Function
  Public Function DynaMod_WMS_BCS_Integration() As Integer Implements ISmartLicenseReader.DynaMod_WMS_BCS_Integration
    Return FLicenseManger.SmartLicInfo.DynaMod_WMS_BCS_Integration
  End Function
  Public Function DynaMod_WMS_BCS_Integration_ExpiryDate() As Date Implements ISmartLicenseReader.DynaMod_WMS_BCS_Integration_ExpiryDate
    Return FLicenseManger.SmartLicInfo.DynaMod_WMS_BCS_Integration_ExpiryDate
  End Function
  ''' <summary>
  ''' This Web API value is an Integer field, separate from the Boolean POS_Web_API. The two are
  ''' read from different members and can disagree.
  ''' </summary>
  Public Function DynaMod_Web_API() As Integer Implements ISmartLicenseReader.DynaMod_Web_API
    Return FLicenseManger.SmartLicInfo.DynaMod_Web_API
  End Function
  Public Function DynaMod_Web_API_ExpiryDate() As Date Implements ISmartLicenseReader.DynaMod_Web_API_ExpiryDate
    Return FLicenseManger.SmartLicInfo.DynaMod_Web_API_ExpiryDate
  End Function
  Public Function DynaMod_BI_Plus() As Integer Implements ISmartLicenseReader.DynaMod_BI_Plus
    Return FLicenseManger.SmartLicInfo.DynaMod_BI_Plus
  End Function
  Public Function DynaMod_BI_Plus_ExpiryDate() As Date Implements ISmartLicenseReader.DynaMod_BI_Plus_ExpiryDate
    Return FLicenseManger.SmartLicInfo.DynaMod_BI_Plus_ExpiryDate
  End Function
  Public Function DynaMod_AutoCount_Integration() As Integer Implements ISmartLicenseReader.DynaMod_AutoCount_Integration
    Return FLicenseManger.SmartLicInfo.DynaMod_AutoCount_Integration
  End Function
  Public Function DynaMod_AutoCount_Integration_ExpiryDate() As Date Implements ISmartLicenseReader.DynaMod_AutoCount_Integration_ExpiryDate
    Return FLicenseManger.SmartLicInfo.DynaMod_AutoCount_Integration_ExpiryDate
  End Function
  ''' <summary>
  ''' BI Plus comes in three variants, plain, Standard and Enterprise, each with its own value and
  ''' expiry. None is derived from another here.
  ''' </summary>
  Public Function DynaMod_BI_Plus_Standard() As Integer Implements ISmartLicenseReader.DynaMod_BI_Plus_Standard
    Return FLicenseManger.SmartLicInfo.DynaMod_BI_Plus_Standard
  End Function
  Public Function DynaMod_BI_Plus_Standard_ExpiryDate() As Date Implements ISmartLicenseReader.DynaMod_BI_Plus_Standard_ExpiryDate
    Return FLicenseManger.SmartLicInfo.DynaMod_BI_Plus_Standard_ExpiryDate
  End Function
  Public Function DynaMod_BI_Plus_Enterprise() As Integer Implements ISmartLicenseReader.DynaMod_BI_Plus_Enterprise
    Return FLicenseManger.SmartLicInfo.DynaMod_BI_Plus_Enterprise
  End Function
  Public Function DynaMod_BI_Plus_Enterprise_ExpiryDate() As Date Implements ISmartLicenseReader.DynaMod_BI_Plus_Enterprise_ExpiryDate
    Return FLicenseManger.SmartLicInfo.DynaMod_BI_Plus_Enterprise_ExpiryDate
  End Function
  ''' <summary>
  ''' The later special-module flags follow the same pattern as the earlier ones: one Boolean per
  ''' module, read straight from the loaded licence.
  ''' </summary>
  Public Function DynaMod_SpecialModule_BatchEmail() As Boolean Implements ISmartLicenseReader.DynaMod_SpecialModule_BatchEmail
    Return FLicenseManger.SmartLicInfo.DynaMod_SpecialModule_BatchEmail
  End Function
  Public Function DynaMod_SpecialModule_PriceBook() As Boolean Implements ISmartLicenseReader.DynaMod_SpecialModule_PriceBook
    Return FLicenseManger.SmartLicInfo.DynaMod_SpecialModule_PriceBook
  End Function
  Public Function DynaMod_SpecialModule_ExtendedField() As Boolean Implements ISmartLicenseReader.DynaMod_SpecialModule_ExtendedField
    Return FLicenseManger.SmartLicInfo.DynaMod_SpecialModule_ExtendedField
  End Function
  Public Function DynaMod_SpecialModule_OEM() As Boolean Implements ISmartLicenseReader.DynaMod_SpecialModule_OEM
    Return FLicenseManger.SmartLicInfo.DynaMod_SpecialModule_OEM
  End Function
  ''' <summary>
  ''' This serial-number flag is a separate field from DynaMod_SpecialModule_SerialNumber, and the
  ''' two are read independently.
  ''' </summary>
  Public Function DynaMod_SpecialModule_SiteGiantERPSerialNumber() As Boolean Implements ISmartLicenseReader.DynaMod_SpecialModule_SiteGiantERPSerialNumber
    Return FLicenseManger.SmartLicInfo.DynaMod_SpecialModule_SiteGiantERPSerialNumber
  End Function
  Public Function DynaMod_SpecialModule_Meter_Reading() As Boolean Implements ISmartLicenseReader.DynaMod_SpecialModule_Meter_Reading
    Return FLicenseManger.SmartLicInfo.DynaMod_SpecialModule_Meter_Reading
  End Function
  Public Function DynaMod_SpecialModule_Batch_Number() As Boolean Implements ISmartLicenseReader.DynaMod_SpecialModule_Batch_Number
    Return FLicenseManger.SmartLicInfo.DynaMod_SpecialModule_Batch_Number
  End Function
  Public Function DynaMod_SpecialModule_Warranty() As Boolean Implements ISmartLicenseReader.DynaMod_SpecialModule_Warranty
    Return FLicenseManger.SmartLicInfo.DynaMod_SpecialModule_Warranty
  End Function
  Public Function DynaMod_SpecialModule_Workshop() As Boolean Implements ISmartLicenseReader.DynaMod_SpecialModule_Workshop
    Return FLicenseManger.SmartLicInfo.DynaMod_SpecialModule_Workshop
  End Function
  Public Function DynaMod_SpecialModule_AdvanceCost() As Boolean Implements ISmartLicenseReader.DynaMod_SpecialModule_AdvanceCost
    Return FLicenseManger.SmartLicInfo.DynaMod_SpecialModule_AdvanceCost
  End Function
  Public Function DynaMod_SpecialModule_SupplyChain() As Boolean Implements ISmartLicenseReader.DynaMod_SpecialModule_SupplyChain
    Return FLicenseManger.SmartLicInfo.DynaMod_SpecialModule_SupplyChain
  End Function
  Public Function DynaMod_SpecialModule_Optical() As Boolean Implements ISmartLicenseReader.DynaMod_SpecialModule_Optical
    ' Each getter here implements an ISmartLicenseReader member and reads the SmartLicInfo member
    ' of the same name through FLicenseManger. A new licence field needs both the interface
    ' declaration and a getter of this shape.
    Return FLicenseManger.SmartLicInfo.DynaMod_SpecialModule_Optical
  End Function

End Class
