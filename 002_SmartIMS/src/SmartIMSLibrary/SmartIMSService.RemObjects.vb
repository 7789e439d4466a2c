Option Strict Off

Imports System
Imports RemObjects.SDK
Imports RemObjects.SDK.Types
Imports RemObjects.SDK.Server

Namespace SmartIMSLibrary
	
	#Region "ISmartIMSService"
	
    ''' <summary>
    ''' Declares the operations a client can request from the remote service, and implements them as
    ''' a client proxy built on the RemObjects SDK message and channel types. The operations cover
    ''' several areas: running SQL on the server and getting rows back as Binary, XML or text;
    ''' listing, downloading and removing server files; reading licence, product-module, cover and
    ''' service-provider settings one value per call; listing session users; sending approval
    ''' requests and responses by transaction ID; backing up a database and polling its progress;
    ''' and reading and writing e-invoice records. SmartIMSService_Proxy implements every member of
    ''' the interface with one fixed request sequence. It declares no fields of its own and relies
    ''' on its base class for the client channel and the active interface name. A call carries the
    ''' caller's arguments into a named message, goes through ClientChannel.Dispatch, and comes back
    ''' as a named Result plus any ByRef outputs, after which the message is cleared.
    ''' </summary>
    Public Interface ISmartIMSService
        ''' <summary>
        ''' The SQL members differ in what they take and what they return. This one adds a schema
        ''' flag and a row limit and returns Binary. CustomSQLGetDataset sends the text alone. The
        ''' XML, XML-string and client-command forms also carry a connection string.
        ''' CustomSQLExecuteCommand and CustomSQLExecuteScript return an Integer and a string
        ''' instead of rows.
        ''' </summary>
        Function CustomSQLGetData(ByVal aSQLText As String, ByVal aIncludeSchema As Boolean, ByVal aMaxRecords As Integer) As Binary
        ''' <summary>
        ''' The proxy returns only the Boolean the server sends, both for this member and for
        ''' CompressDataToRecord. Neither carries an error text, so a False result arrives with no
        ''' reason attached.
        ''' </summary>
        Function CompressDataToFile(ByVal aSQLText As String, ByVal aFileName As String, ByVal aConnectionString As String) As Boolean
        ''' <summary>
        ''' aFileSource sits between aFileName and aConnectionString. The proxy writes the four
        ''' values in exactly this order, so the declaration and the proxy's writes have to stay in
        ''' step.
        ''' </summary>
        Function CompressDataToRecord(ByVal aSQLText As String, ByVal aFileName As String, ByVal aFileSource As String, ByVal aConnectionString As String) As Boolean
        ''' <summary>
        ''' The Integer result comes straight from the server reply. The proxy neither checks it nor
        ''' treats any value, such as zero or a negative number, as an error.
        ''' </summary>
        Function CustomSQLExecuteCommand(ByVal aSQLText As String) As Integer
        ''' <summary>
        ''' The file members identify a file only by its name string and keep nothing open between
        ''' calls. A name taken from GetFileList is therefore sent again, as ANSI text in the proxy,
        ''' for each download or removal.
        ''' </summary>
        Function GetFileList() As TFileInfo()
        ''' <summary>
        ''' PartNo and PartSize are plain Integers. The interface fixes no numbering base and no
        ''' size limit, and the proxy passes both without arithmetic, so the server decides how a
        ''' part number maps to bytes.
        ''' </summary>
        Function DownloadFilePart(ByVal FileName As String, ByVal PartNo As Integer, ByVal PartSize As Integer) As Binary
        Function DownloadFile(ByVal FileName As String) As Binary
        ''' <summary>
        ''' Declared as a Sub, so a caller can learn of a failure only through an exception raised
        ''' by the proxy's Dispatch, never through a return value.
        ''' </summary>
        Sub RemoveFile(ByVal FileName As String)
        Function GetSystemVersion() As String
        ''' <summary>
        ''' From here on, most members are parameterless getters that each return one licence or
        ''' product setting. Building a full licence picture takes one call per member.
        ''' GetDynamodLicenseInfo and GetDynamodLicenseInfoFull return a single structured value and
        ''' a single UTF-8 string instead.
        ''' </summary>
        Function CheckProductIsActivate() As Boolean
        Function CheckProductRegisteredToCompanyName() As String
        Function CheckProductRegisteredToCompanyROC() As String
        Function CheckProductSerialKey() As String
        ''' <summary>
        ''' Members declared As DateTime cannot return Nothing, because DateTime is a value type. An
        ''' absent date has to arrive as some ordinary DateTime value, and the interface does not
        ''' say which.
        ''' </summary>
        Function CheckProductActivationDate() As DateTime
        Function CheckProductExpiryDate() As DateTime
        Function CheckProductIsExpired() As Boolean
        Function CheckProductLicenseType() As String
        Function CheckProductCountryName() As String
        ''' <summary>
        ''' User counts come back one per member as 32-bit Integers. No member of this interface
        ''' returns several counts in a single call.
        ''' </summary>
        Function CheckProductLicenseUserCount() As Integer
        Function CheckProductAllow_Business_Intelligence() As Boolean
        Function CheckProductAllow_Promotion() As Boolean
        ''' <summary>
        ''' The block flag, its start date and its message are three separate members. Code that
        ''' needs all three makes three requests and cannot get them as one consistent set.
        ''' </summary>
        Function CheckProductIsBlock() As Boolean
        Function CheckProductBlockFromDate() As DateTime
        Function CheckProductBlockMessage() As String
        ''' <summary>
        ''' Cover state is split across several members: subscription flag, serial key, activation
        ''' and expiry dates, days to expiry and year version. The day count is its own member and
        ''' is not derived in the proxy from the expiry date.
        ''' </summary>
        Function CheckCoverIsSubscribe() As Boolean
        Function CheckCoverSerialKey() As String
        Function CheckCoverActivateDate() As DateTime
        Function CheckCoverExpiryDate() As DateTime
        Function CheckCoverDaysToExpire() As Integer
        Function CheckCoverYearVersion() As Integer
        ''' <summary>
        ''' Each service-provider contact detail is a separate member that returns one string. The
        ''' proxy reads all of them as ANSI text.
        ''' </summary>
        Function CheckServiceProviderName() As String
        Function CheckServiceProviderContactPerson() As String
        Function CheckServiceProviderTelephone() As String
        Function CheckServiceProviderFax() As String
        Function CheckServiceProviderEmail() As String
        Function CheckServiceProviderWebSite() As String
        Function CheckEldeNixWebSite() As String
        Function CheckCoverDateIsValid() As Boolean
        ''' <summary>
        ''' CheckLicense returns an Integer whose meaning the interface does not declare. The user
        ''' count and expiry date that follow are separate members, not parts of that code.
        ''' </summary>
        Function CheckLicense() As Integer
        Function CheckLicenseUserCount() As Integer
        Function CheckLicenseExpiryDate() As DateTime
        ''' <summary>
        ''' These are two forms of the session-user data: a typed TUserInfo array and a single
        ''' string whose layout the interface does not define. Nothing ties two calls to one moment,
        ''' so the two forms can list different users.
        ''' </summary>
        Function GetSessionUserList() As TUserInfo()
        Function GetSessionUserStringList() As String
        ''' <summary>
        ''' The four approval members take only a transaction ID and return nothing. The request and
        ''' respond pairs each have a plain form and a supplier-credit-limit form, and each form
        ''' maps to its own server method name.
        ''' </summary>
        Sub SendRequestForApproval(ByVal aTransactionID As String)
        Sub SendRequestForApprovalForSupplierCreditLimit(ByVal aTransactionID As String)
        Sub SendRespondForApproval(ByVal aTransactionID As String)
        Sub SendRespondForApprovalForSupplierCreditLimit(ByVal aTransactionID As String)
        ''' <summary>
        ''' CustomSQLGetXML returns a parsed XmlNode, while CustomSQLGetXMLString returns text. Both
        ''' take the same two inputs, so switching between them changes only how the result is
        ''' handled.
        ''' </summary>
        Function CustomSQLGetXML(ByVal aSQLText As String, ByVal aConnectionString As String) As System.Xml.XmlNode
        Function CustomSQLGetXMLString(ByVal aSQLText As String, ByVal aConnectionString As String) As String
        Function CustomSQLClientCommand(ByVal aSQLText As String, ByVal aConnectionString As String) As String
        ''' <summary>
        ''' The nine counts from here form a three-by-three grid: a prefix of STD, PRO or ENT, and a
        ''' suffix of Accounting, Inventory or Full. Each cell has its own member.
        ''' </summary>
        Function CheckLicenseSTDAccountingUserCount() As Integer
        Function CheckLicenseSTDInventoryUserCount() As Integer
        Function CheckLicenseSTDFullUserCount() As Integer
        Function CheckLicensePROAccountingUserCount() As Integer
        Function CheckLicensePROInventoryUserCount() As Integer
        Function CheckLicensePROFullUserCount() As Integer
        Function CheckLicenseENTAccountingUserCount() As Integer
        Function CheckLicenseENTInventoryUserCount() As Integer
        Function CheckLicenseENTFullUserCount() As Integer
        ''' <summary>
        ''' Each feature flag is a separate parameterless Boolean member. None takes a company or
        ''' user argument, so the caller cannot narrow the question.
        ''' </summary>
        Function CheckProductAllow_Stock_Matrix() As Boolean
        Function CheckProductAllow_Serial_Number() As Boolean
        Function CheckProductAllow_Subsidiary_Company() As Boolean
        Function CheckProductAllow_PurchaseGroupControl() As Boolean
        Function CheckProductAllow_PurchaseRequestControl() As Boolean
        Function CheckProductAllow_LocationControl() As Boolean
        Function CheckProductAllow_AdvanceMultiCurrency() As Boolean
        ''' <summary>
        ''' The marketplace flags are independent Booleans. The interface does not make any one
        ''' imply another, so a caller checks each channel or tier it needs on its own.
        ''' </summary>
        Function CheckProductAllow_MarketplaceShopify() As Boolean
        Function CheckProductAllow_MarketplaceSmartShoppe() As Boolean
        Function CheckProductAllow_MarketplaceLazada() As Boolean
        Function CheckProductAllow_MarketplaceShopee() As Boolean
        Function CheckProductAllow_Marketplace11Street() As Boolean
        Function CheckProductAllow_MarketplaceSiteGiant() As Boolean
        Function CheckProductAllow_MarketplaceOnlineStore() As Boolean
        Function CheckProductAllow_MarketplaceShoppe2GoBasic() As Boolean
        Function CheckProductAllow_MarketplaceShoppe2GoPlus() As Boolean
        Function CheckProductAllow_MarketplaceShoppe2GoPremium() As Boolean
        ''' <summary>
        ''' BackupDatabase returns a file name and an error text through ByRef parameters, next to
        ''' the Boolean. DoEInvoiceGetDocumentStatus is the only other member of this interface that
        ''' uses ByRef.
        ''' </summary>
        Function BackupDatabase(ByVal ConnectionName As String, ByRef DatabaseFileName As String, ByRef ErrorMessage As String) As Boolean
        ''' <summary>
        ''' DatabaseBackupDirectory and DatabaseBackupProgress take no arguments. Progress is not
        ''' tied to a particular BackupDatabase call by any identifier, so the server decides which
        ''' backup it reports on.
        ''' </summary>
        Function DatabaseBackupDirectory() As String
        Function DatabaseBackupProgress() As Integer
        ''' <summary>
        ''' Returns one TDynamodLicenseInfo value. GetDynamodLicenseInfoFull returns a string
        ''' instead, and the CheckDynaMod members each return a single field.
        ''' </summary>
        Function GetDynamodLicenseInfo() As TDynamodLicenseInfo
        ''' <summary>
        ''' The first DynaMod members come in pairs of expiry date then store count, and each half
        ''' of a pair is a separate request.
        ''' </summary>
        Function CheckDynaMod_MarketPlace_ExpiryDate() As DateTime
        Function CheckDynaMod_MarketPlace_StoreCount() As Integer
        Function CheckDynaMod_Online_Store_ExpiryDate() As DateTime
        Function CheckDynaMod_Online_Store_StoreCount() As Integer
        ''' <summary>
        ''' A parameterless Boolean. What it governs is left to the code that reads it.
        ''' </summary>
        Function CheckShowLicenseInfo() As Boolean
        ''' <summary>
        ''' Each integration member pairs a Boolean with an _Expiry_Date DateTime. The interface
        ''' does not say whether the Boolean already accounts for the date, so neither value should
        ''' be taken as derivable from the other.
        ''' </summary>
        Function CheckProductAllow_Adidas_Integration() As Boolean
        Function CheckProductAllow_Adidas_Integration_Expiry_Date() As DateTime
        Function CheckProductAllow_Karl_Lagerfeld_Integration() As Boolean
        Function CheckProductAllow_Karl_Lagerfeld_Integration_Expiry_Date() As DateTime
        Function CheckProductAllow_i_Bank_Integration() As Boolean
        Function CheckProductAllow_i_Bank_Integration_Expiry_Date() As DateTime
        Function CheckProductAllow_SQL_Accounting_Integration() As Boolean
        Function CheckProductAllow_SQL_Accounting_Integration_Expiry_Date() As DateTime
        Function CheckProductAllow_WMS_BCS_Integration() As Boolean
        Function CheckProductAllow_WMS_BCS_Integration_Expiry_Date() As DateTime
        Function CheckProductAllow_Web_API() As Boolean
        Function CheckProductAllow_Web_API_Expiry_Date() As DateTime
        Function CheckProductAllow_AutoCount_Integration() As Boolean
        ''' <summary>
        ''' This expiry member's name drops the _Integration part that its Boolean partner carries,
        ''' and the proxy sends that shorter name string. The name strings therefore cannot all be
        ''' produced from one naming pattern.
        ''' </summary>
        Function CheckProductAllow_AutoCount_Expiry_Date() As DateTime
        ''' <summary>
        ''' A flag with no expiry partner. It returns only a Boolean.
        ''' </summary>
        Function CheckProductAllow_BatchEmail() As Boolean
        ''' <summary>
        ''' The Business_Intelligence_Plus family has a plain, a Standard and an Enterprise flag,
        ''' each with its own expiry member. The earlier plain Business_Intelligence flag has no
        ''' date partner.
        ''' </summary>
        Function CheckProductAllow_Business_Intelligence_Plus() As Boolean
        Function CheckProductAllow_Business_Intelligence_Plus_Expiry_Date() As DateTime
        Function CheckProductAllow_PriceBook() As Boolean
        Function CheckProductAllow_Business_Intelligence_Plus_Standard() As Boolean
        Function CheckProductAllow_Business_Intelligence_Plus_Standard_Expiry_Date() As DateTime
        Function CheckProductAllow_Business_Intelligence_Plus_Enterprise() As Boolean
        Function CheckProductAllow_Business_Intelligence_Plus_Enterprise_Expiry_Date() As DateTime
        Function CheckProductAllow_Extended_Field() As Boolean
        Function CheckProductAllow_OEM() As Boolean
        Function CheckProductAllow_SiteGiantERPSerialNumber() As Boolean
        Function CheckProductAllow_Meter_Reading() As Boolean
        Function CheckProductAllow_Batch_Number() As Boolean
        Function CheckProductAllow_Workshop() As Boolean
        Function CheckProductAllow_Warranty() As Boolean
        Function CheckProductAllow_Advance_Cost() As Boolean
        ''' <summary>
        ''' In these pairs the store count comes before its expiry date, the reverse of the earlier
        ''' MarketPlace and Online_Store pairs. The order only affects how the declarations read,
        ''' because each member is called by name.
        ''' </summary>
        Function CheckDynaMod_Online_Store_SiteGiantERP_StoreCount() As Integer
        Function CheckDynaMod_Online_Store_SiteGiantERP_ExpiryDate() As DateTime
        Function CheckDynaMod_Online_Store_O2OECommerce_StoreCount() As Integer
        Function CheckDynaMod_Online_Store_O2OECommerce_ExpiryDate() As DateTime
        Function CheckDynaMod_Price_Checker_StoreCount() As Integer
        Function CheckDynaMod_Price_Checker_ExpiryDate() As DateTime
        ''' <summary>
        ''' Returns a DateTime taken from the server rather than from the local clock. The proxy
        ''' adds no adjustment for time zone or transit delay.
        ''' </summary>
        Function GetServerDate() As DateTime
        ''' <summary>
        ''' The simplest SQL read: text goes in and Binary comes out, with no row limit, schema flag
        ''' or connection string.
        ''' </summary>
        Function CustomSQLGetDataset(ByVal aSQLText As String) As Binary
        ''' <summary>
        ''' Returns XML, unlike the one-value-per-member Check methods above it.
        ''' </summary>
        Function CheckCompanyInfo() As System.Xml.XmlNode
        ''' <summary>
        ''' The e-invoice members identify a document by DocumentType and DocumentNumber, or a
        ''' transaction by AcEInvoiceTransactionMID for the UpdateData actions. All of these keys
        ''' are strings, so a number-like ID is sent as text.
        ''' </summary>
        Function DoEInvoiceUpdateBuyerInfo(ByVal DocumentType As String, ByVal DocumentNumber As String, ByVal EInvoiceRegName As String, ByVal EInvoiceRegTIN As String, ByVal EInvoiceRegNumber As String, ByVal EInvoiceIsMalaysian As String, ByVal EInvoiceRegType As String, ByVal EInvoiceRegNumber_NRIC As String, ByVal EInvoiceRegNumber_PASSPORT As String, ByVal EInvoiceRegNumber_BRN As String, ByVal EInvoiceRegNumber_ARMY As String, ByVal EInvoiceRegSSTNumber As String, ByVal EInvoiceRegEmail As String, ByVal EInvoiceRegContactNumber As String, ByVal EInvoiceAddressLine0 As String, ByVal EInvoiceAddressLine1 As String, ByVal EInvoiceAddressLine2 As String, ByVal EInvoiceAddressPostalZone As String, ByVal EInvoiceAddressCityName As String, ByVal AcEInvoiceAddressStateID As String, ByVal AcEInvoiceAddressCountryID As String) As Boolean
        Function DoEInvoiceGetEInvoiceReportData(ByVal DocumentType As String, ByVal DocumentNumber As String) As Binary
        ''' <summary>
        ''' The ByRef parameters return the flow, status, overall status and validation link
        ''' together in one call, instead of four separate requests.
        ''' </summary>
        Function DoEInvoiceGetDocumentStatus(ByVal DocumentType As String, ByVal DocumentNumber As String, ByRef AcEInvoiceDocumentFlowID As String, ByRef AcEInvoiceDocumentStatusID As String, ByRef AcEInvoiceDocumentOverallStatusID As String, ByRef EInvoiceValidationLink As String) As Boolean
        ''' <summary>
        ''' Sets only the flow ID of one document, using the same DocumentType and DocumentNumber
        ''' key as the other document members.
        ''' </summary>
        Function DoEInvoiceTestSetDocumentFlow(ByVal DocumentType As String, ByVal DocumentNumber As String, ByVal AcEInvoiceDocumentFlowID As String) As Boolean
        ''' <summary>
        ''' The three UpdateData actions carry data for one transaction each. Each ends with the
        ''' same five values: process log, process user, process name, and start and end times.
        ''' </summary>
        Function DoEInvoiceActions_SubmitDocument_UpdateData(ByVal AcEInvoiceTransactionMID As String, ByVal AcEInvoiceDocumentFlowID As String, ByVal AcEInvoiceDocumentStatusID As String, ByVal AcEInvoiceDocumentOverallStatusID As String, ByVal EInvoiceSubmissionUUID As String, ByVal EInvoiceValidationUUID As String, ByVal EInvoiceSubmissionDocumentUUID As String, ByVal EInvoiceSubmissionDocumentInvoiceCodeNumber As String, ByVal EInvoiceSubmissionDocumentIsRejected As String, ByVal EInvoiceSubmissionDocumentRejectedErrorCode As String, ByVal EInvoiceSubmissionDocumentRejectedErrorMessage As String, ByVal EInvoiceSubmissionDocumentRejectedErrorTarget As String, ByVal EInvoiceSubmissionDocumentRejectedErrorDetails As String, ByVal EInvoiceSubmissionRequestDate As DateTime, ByVal EInvoiceSubmissionRequestBy As String, ByVal EInvoiceSubmissionRequestBody As String, ByVal EInvoiceSubmissionResponseDate As DateTime, ByVal EInvoiceSubmissionResponseBy As String, ByVal EInvoiceSubmissionResponseBody As String, ByVal EInvoiceSubmissionResponseIsError As String, ByVal EInvoiceSubmissionResponseErrorHttpStatusCode As String, ByVal EInvoiceSubmissionResponseErrorCode As String, ByVal EInvoiceSubmissionResponseErrorMessage As String, ByVal EInvoiceSubmissionResponseErrorTarget As String, ByVal EInvoiceSubmissionResponseErrorDetails As String, ByVal EInvoiceProcessLog As String, ByVal EInvoiceProcessBy As String, ByVal EInvoiceProcessName As String, ByVal EInvoiceProcessStartDate As DateTime, ByVal EInvoiceProcessEndDate As DateTime) As Boolean
        ''' <summary>
        ''' Among its parameters are four Decimal amounts and an Integer document count; all the
        ''' rest are strings or DateTimes.
        ''' </summary>
        Function DoEInvoiceActions_GetSubmission_UpdateData(ByVal AcEInvoiceTransactionMID As String, ByVal AcEInvoiceDocumentFlowID As String, ByVal AcEInvoiceDocumentStatusID As String, ByVal AcEInvoiceDocumentOverallStatusID As String, ByVal EInvoiceSubmissionUUID As String, ByVal EInvoiceValidationUUID As String, ByVal EInvoiceValidationDateTime As DateTime, ByVal EInvoiceValidationDate As DateTime, ByVal EInvoiceValidationLink As String, ByVal EInvoiceGetSubmissionRequestDate As DateTime, ByVal EInvoiceGetSubmissionRequestBy As String, ByVal EInvoiceGetSubmissionRequestBody As String, ByVal EInvoiceGetSubmissionResponseDate As DateTime, ByVal EInvoiceGetSubmissionResponseBy As String, ByVal EInvoiceGetSubmissionResponseBody As String, ByVal EInvoiceGetSubmissionResponseIsError As String, ByVal EInvoiceGetSubmissionResponseErrorHttpStatusCode As String, ByVal EInvoiceGetSubmissionResponseErrorCode As String, ByVal EInvoiceGetSubmissionResponseErrorMessage As String, ByVal EInvoiceGetSubmissionResponseErrorTarget As String, ByVal EInvoiceGetSubmissionResponseErrorDetails As String, ByVal EInvoiceGetSubmissionOutputSubmissionUUID As String, ByVal EInvoiceGetSubmissionOutputDocumentCount As Integer, ByVal EInvoiceGetSubmissionOutputDateTimeReceived As DateTime, ByVal EInvoiceGetSubmissionOutputOverallStatus As String, ByVal EInvoiceGetSubmissionOutputDocumentUUID As String, ByVal EInvoiceGetSubmissionOutputDocumentSubmissionUUID As String, ByVal EInvoiceGetSubmissionOutputDocumentLongID As String, ByVal EInvoiceGetSubmissionOutputDocumentInternalID As String, ByVal EInvoiceGetSubmissionOutputDocumentTypeName As String, ByVal EInvoiceGetSubmissionOutputDocumentTypeVersionName As String, ByVal EInvoiceGetSubmissionOutputDocumentIssuerTIN As String, ByVal EInvoiceGetSubmissionOutputDocumentIssuerName As String, ByVal EInvoiceGetSubmissionOutputDocumentReceiverID As String, ByVal EInvoiceGetSubmissionOutputDocumentReceiverName As String, ByVal EInvoiceGetSubmissionOutputDocumentDateTimeIssued As DateTime, ByVal EInvoiceGetSubmissionOutputDocumentDateTimeReceived As DateTime, ByVal EInvoiceGetSubmissionOutputDocumentDateTimeValidated As DateTime, ByVal EInvoiceGetSubmissionOutputDocumentTotalSales As Decimal, ByVal EInvoiceGetSubmissionOutputDocumentTotalDiscount As Decimal, ByVal EInvoiceGetSubmissionOutputDocumentNetAmount As Decimal, ByVal EInvoiceGetSubmissionOutputDocumentTotal As Decimal, ByVal EInvoiceGetSubmissionOutputDocumentStatus As String, ByVal EInvoiceGetSubmissionOutputCancelDateTime As DateTime, ByVal EInvoiceGetSubmissionOutputRejectRequestDateTime As DateTime, ByVal EInvoiceGetSubmissionOutputDocumentStatusReason As String, ByVal EInvoiceGetSubmissionOutputDocumentCreatedByUserID As String, ByVal EInvoiceProcessLog As String, ByVal EInvoiceProcessBy As String, ByVal EInvoiceProcessName As String, ByVal EInvoiceProcessStartDate As DateTime, ByVal EInvoiceProcessEndDate As DateTime) As Boolean
        Function DoEInvoiceActions_GetDocumentDetails_UpdateData(ByVal AcEInvoiceTransactionMID As String, ByVal EInvoiceProcessLog As String, ByVal EInvoiceProcessBy As String, ByVal EInvoiceProcessName As String, ByVal EInvoiceProcessStartDate As DateTime, ByVal EInvoiceProcessEndDate As DateTime) As Boolean
        ''' <summary>
        ''' Answers only yes or no for one document key and returns no record data.
        ''' </summary>
        Function DoEInvoiceGet_IsRecordExists(ByVal DocumentType As String, ByVal DocumentNumber As String) As Boolean
        ''' <summary>
        ''' Both DoEInvoiceGet members that return data return Binary. This one is keyed by company
        ''' ID, and the next by the document key.
        ''' </summary>
        Function DoEInvoiceGet_EInvoiceStoreForEInvoiceProcess(ByVal AcCompanyID As String) As Binary
        Function DoEInvoiceGet_EInvoiceTransactionForEInvoiceProcess(ByVal DocumentType As String, ByVal DocumentNumber As String) As Binary
        ''' <summary>
        ''' Returns a UTF-8 string, where GetDynamodLicenseInfo returns a TDynamodLicenseInfo value.
        ''' </summary>
        Function GetDynamodLicenseInfoFull() As String
        ''' <summary>
        ''' The CheckLicenseLITE members here and the CheckProductLite members below both return
        ''' Accounting, Inventory and Full counts. They are separate server methods with different
        ''' name strings, and the interface does not say how the two sets relate.
        ''' </summary>
        Function CheckLicenseLITEAccountingUserCount() As Integer
        Function CheckLicenseLITEInventoryUserCount() As Integer
        Function CheckLicenseLITEFullUserCount() As Integer
        Function CheckProductAllow_SupplyChain() As Boolean
        Function CheckProductAllow_Optical() As Boolean
        ''' <summary>
        ''' CheckProductLiteKey and CheckProductMiddlewareKey return Booleans, not key strings as
        ''' CheckProductSerialKey and CheckCoverSerialKey do.
        ''' </summary>
        Function CheckProductLiteKey() As Boolean
        Function CheckProductMiddlewareKey() As Boolean
        Function CheckProductLiteAccountingUserCount() As Integer
        Function CheckProductLiteInventoryUserCount() As Integer
        Function CheckProductLiteFullUserCount() As Integer
        ''' <summary>
        ''' Takes aScriptText rather than aSQLText and returns a string. The proxy sends and reads
        ''' both as UTF-8.
        ''' </summary>
        Function CustomSQLExecuteScript(ByVal aScriptText As String) As String
        ''' <summary>
        ''' The V2 form takes every parameter of DoEInvoiceActions_SubmitDocument_UpdateData in the
        ''' same order, plus SubmissionPlatform at the end. Both forms stay declared, and each maps
        ''' to its own server method name.
        ''' </summary>
        Function DoEInvoiceActions_SubmitDocument_UpdateData_V2(ByVal AcEInvoiceTransactionMID As String, ByVal AcEInvoiceDocumentFlowID As String, ByVal AcEInvoiceDocumentStatusID As String, ByVal AcEInvoiceDocumentOverallStatusID As String, ByVal EInvoiceSubmissionUUID As String, ByVal EInvoiceValidationUUID As String, ByVal EInvoiceSubmissionDocumentUUID As String, ByVal EInvoiceSubmissionDocumentInvoiceCodeNumber As String, ByVal EInvoiceSubmissionDocumentIsRejected As String, ByVal EInvoiceSubmissionDocumentRejectedErrorCode As String, ByVal EInvoiceSubmissionDocumentRejectedErrorMessage As String, ByVal EInvoiceSubmissionDocumentRejectedErrorTarget As String, ByVal EInvoiceSubmissionDocumentRejectedErrorDetails As String, ByVal EInvoiceSubmissionRequestDate As DateTime, ByVal EInvoiceSubmissionRequestBy As String, ByVal EInvoiceSubmissionRequestBody As String, ByVal EInvoiceSubmissionResponseDate As DateTime, ByVal EInvoiceSubmissionResponseBy As String, ByVal EInvoiceSubmissionResponseBody As String, ByVal EInvoiceSubmissionResponseIsError As String, ByVal EInvoiceSubmissionResponseErrorHttpStatusCode As String, ByVal EInvoiceSubmissionResponseErrorCode As String, ByVal EInvoiceSubmissionResponseErrorMessage As String, ByVal EInvoiceSubmissionResponseErrorTarget As String, ByVal EInvoiceSubmissionResponseErrorDetails As String, ByVal EInvoiceProcessLog As String, ByVal EInvoiceProcessBy As String, ByVal EInvoiceProcessName As String, ByVal EInvoiceProcessStartDate As DateTime, ByVal EInvoiceProcessEndDate As DateTime, ByVal SubmissionPlatform As String) As Boolean
    End Interface
	
	#End Region
	
	
	#Region "Server Dispatcher"
	
	#End Region
	
	#Region "Service Proxy"
	
    ''' <summary>
    ''' Client proxy for the SmartIMSService interface. It inherits the Data Abstract service proxy,
    ''' so the base data calls work on the same object and channel. Every method here is one request
    ''' and reply, and none caches a result, so repeated calls cost repeated round trips.
    ''' </summary>
    Public Class SmartIMSService_Proxy
        Inherits RemObjects.DataAbstract.Server.DataAbstractService_Proxy
        Implements ISmartIMSService

        ''' <summary>
        ''' The constructors only forward to the base proxy. The message format and channel are
        ''' whatever the caller passes in.
        ''' </summary>
        Public Sub New(ByVal message As IMessage, ByVal clientChannel As IClientChannel)
            ' Passes both arguments straight to the base constructor. Nothing is checked here, so
            ' any validation of the message or channel is left to the base class.
            MyBase.New(message, clientChannel)
        End Sub

        ''' <summary>
        ''' An interfaceName passed here replaces the default name for every call, because requests
        ''' use ActiveInterfaceName.
        ''' </summary>
        Public Sub New(ByVal message As IMessage, ByVal clientChannel As IClientChannel, ByVal interfaceName As String)
            ' Forwards the same way as the two-argument form, with interfaceName added. This class
            ' keeps no copy of the name.
            MyBase.New(message, clientChannel, interfaceName)
        End Sub

        ''' <summary>
        ''' Takes an IRemoteService in place of a separate message and channel, and hands it to the
        ''' base constructor unchanged.
        ''' </summary>
        Public Sub New(ByVal remoteService As IRemoteService)
            MyBase.New(remoteService)
        End Sub

        ''' <summary>
        ''' Combines the IRemoteService form with an explicit interface name. As in the
        ''' message-and-channel form, that name then drives ActiveInterfaceName for every request.
        ''' </summary>
        Public Sub New(ByVal remoteService As IRemoteService, ByVal interfaceName As String)
            MyBase.New(remoteService, interfaceName)
        End Sub

        ''' <summary>
        ''' The URI and URL forms leave the choice of message and channel to the base class; this
        ''' class adds no defaults of its own.
        ''' </summary>
        Public Sub New(ByVal uri As Uri)
            MyBase.New(uri)
        End Sub

        Public Sub New(ByVal url As String)
            ' A string URL goes to its own base overload; it is not converted to a Uri here first.
            MyBase.New(url)
        End Sub

        ''' <summary>
        ''' This is the default service name sent to the server, used when no name was given to a
        ''' constructor. It must match the server's interface name exactly.
        ''' </summary>
        Public Overrides ReadOnly Property InterfaceName() As String
            Get
                ' The methods in this class read ActiveInterfaceName and never this property
                ' directly. Changing this literal therefore affects only proxies built without an
                ' explicit interface name.
                Return "SmartIMSService"
            End Get
        End Property

#Region "Methods"

        ''' <summary>
        ''' Runs aSQLText on the server and returns the rows as an opaque Binary. aIncludeSchema and
        ''' aMaxRecords pass through unchecked, so what a zero or negative limit does is decided by
        ''' the server.
        ''' </summary>
        Public Overridable Function CustomSQLGetData(ByVal aSQLText As String, ByVal aIncludeSchema As Boolean, ByVal aMaxRecords As Integer) As Binary Implements ISmartIMSService.CustomSQLGetData
            ' Every method here follows the same sequence. It gets a message, initializes it with
            ' library, interface and method name, writes parameters, finalizes, dispatches, reads
            ' the reply by name, and clears the message in Finally. Reply values exist only after
            ' Dispatch returns.
            Dim loc_message As IMessage = ___GetMessage()
            ' ___GetMessage runs before the Try. If it throws, no message exists, the Finally is
            ' never entered, and ___ClearMessage is not called on a variable that was never set.
            Try
                ' The library name, Me.ActiveInterfaceName and the method-name string together
                ' select the server method. Each string must match the server's service definition
                ' exactly, and renaming the VB method does not change what is called.
                ' ActiveInterfaceName is used rather than the fixed InterfaceName, so an interface
                ' name given to a constructor takes effect here.
                loc_message.InitializeRequestMessage(ClientChannel, "SmartIMSLibrary", Me.ActiveInterfaceName, "CustomSQLGetData")
                ' Parameter names and their write order must match the server's declaration of
                ' this method. Message formats that stream parameters by position rely on the
                ' order, so reordering these writes breaks the call even though the names still
                ' match.
                loc_message.WriteUtf8String("aSQLText", aSQLText)
                ' Whether schema information travels with the rows is up to the server. The proxy
                ' reads the Binary result the same way whichever value is sent.
                loc_message.WriteBoolean("aIncludeSchema", aIncludeSchema)
                ' Written as a 32-bit signed value, so any Integer from -2,147,483,648 to
                ' 2,147,483,647 reaches the server unchanged.
                loc_message.WriteInt32("aMaxRecords", aMaxRecords)
                ' FinalizeMessage closes the parameter list, so every Write has to come before it.
                loc_message.FinalizeMessage()
                ' Dispatch sends the request and waits for the reply. Any transport or server
                ' error surfaces here as an exception, and no result is read after it.
                ClientChannel.Dispatch(loc_message)
                ' The reply is read inside the Try. The Return expression is evaluated first and
                ' the Finally runs afterwards, so the whole result has been read before
                ' ___ClearMessage is called. Moving the read after the Try would read from a
                ' message that has already been cleared.
                Return CType(loc_message.Read("Result", GetType(Binary), StreamingFormat.Default), Binary)
            Finally
                ' This runs whether Dispatch succeeds or throws, so ___ClearMessage is called on
                ' every path. There is no Catch, so transport and server exceptions reach the
                ' caller unchanged.
                ___ClearMessage(loc_message)
            End Try
        End Function

        ''' <summary>
        ''' Passes the SQL, a file name and a connection string to the server and returns its
        ''' Boolean result. This proxy writes no file itself; aFileName is only handed to the
        ''' server.
        ''' </summary>
        Public Overridable Function CompressDataToFile(ByVal aSQLText As String, ByVal aFileName As String, ByVal aConnectionString As String) As Boolean Implements ISmartIMSService.CompressDataToFile
            Dim loc_message As IMessage = ___GetMessage()
            Try
                ' This method has its own name string. CompressDataToRecord uses a different one,
                ' so the two calls reach different server methods even though their parameters
                ' overlap.
                loc_message.InitializeRequestMessage(ClientChannel, "SmartIMSLibrary", Me.ActiveInterfaceName, "CompressDataToFile")
                ' The SQL text is sent as UTF-8, but the file name and connection string are ANSI.
                ' A path or connection string with characters outside the code page may not arrive
                ' intact.
                loc_message.WriteUtf8String("aSQLText", aSQLText)
                loc_message.WriteAnsiString("aFileName", aFileName)
                loc_message.WriteAnsiString("aConnectionString", aConnectionString)
                loc_message.FinalizeMessage()
                ClientChannel.Dispatch(loc_message)
                ' Only the Boolean is read back. No file name or error text comes with it, unlike
                ' BackupDatabase, which also reads an ErrorMessage output.
                Return loc_message.ReadBoolean("Result")
            Finally
                ___ClearMessage(loc_message)
            End Try
        End Function

        ''' <summary>
        ''' Takes the same inputs as CompressDataToFile plus aFileSource. It returns the server's
        ''' Boolean result and writes nothing locally.
        ''' </summary>
        Public Overridable Function CompressDataToRecord(ByVal aSQLText As String, ByVal aFileName As String, ByVal aFileSource As String, ByVal aConnectionString As String) As Boolean Implements ISmartIMSService.CompressDataToRecord
            Dim loc_message As IMessage = ___GetMessage()
            Try
                ' The server tells this call apart from CompressDataToFile by the method-name
                ' string, not by the extra aFileSource argument.
                loc_message.InitializeRequestMessage(ClientChannel, "SmartIMSLibrary", Me.ActiveInterfaceName, "CompressDataToRecord")
                loc_message.WriteUtf8String("aSQLText", aSQLText)
                loc_message.WriteAnsiString("aFileName", aFileName)
                ' aFileSource is written third, after aFileName and before aConnectionString, in
                ' the same order as the interface declaration. Like the other two, it goes as
                ' ANSI.
                loc_message.WriteAnsiString("aFileSource", aFileSource)
                loc_message.WriteAnsiString("aConnectionString", aConnectionString)
                loc_message.FinalizeMessage()
                ClientChannel.Dispatch(loc_message)
                ' A single Boolean again. A caller that needs to know why the server returned
                ' False gets no detail from this reply.
                Return loc_message.ReadBoolean("Result")
            Finally
                ___ClearMessage(loc_message)
            End Try
        End Function

        ''' <summary>
        ''' Runs aSQLText without returning rows. The Integer result is whatever count the server
        ''' reports.
        ''' </summary>
        Public Overridable Function CustomSQLExecuteCommand(ByVal aSQLText As String) As Integer Implements ISmartIMSService.CustomSQLExecuteCommand
            Dim loc_message As IMessage = ___GetMessage()
            Try
                loc_message.InitializeRequestMessage(ClientChannel, "SmartIMSLibrary", Me.ActiveInterfaceName, "CustomSQLExecuteCommand")
                ' Only the SQL text is sent. Unlike CompressDataToFile and CustomSQLGetXML, this
                ' call takes no connection string, so it does not choose which database the server
                ' uses.
                loc_message.WriteUtf8String("aSQLText", aSQLText)
                loc_message.FinalizeMessage()
                ClientChannel.Dispatch(loc_message)
                ' The count is read as a 32-bit signed value. A count above 2,147,483,647 could
                ' not be represented in the result.
                Return loc_message.ReadInt32("Result")
            Finally
                ___ClearMessage(loc_message)
            End Try
        End Function

        ''' <summary>
        ''' Builds the TFileInfo array from one reply. Later changes to the files are not reflected
        ''' in it until the method is called again.
        ''' </summary>
        Public Overridable Function GetFileList() As TFileInfo() Implements ISmartIMSService.GetFileList
            Dim loc_message As IMessage = ___GetMessage()
            Try
                ' No parameters are written, so the list cannot be filtered by folder or pattern
                ' from the client side. Any narrowing has to happen after the array arrives.
                loc_message.InitializeRequestMessage(ClientChannel, "SmartIMSLibrary", Me.ActiveInterfaceName, "GetFileList")
                loc_message.FinalizeMessage()
                ClientChannel.Dispatch(loc_message)
                ' Complex results are read with Read and cast with CType. The type given to Read
                ' must match the server's declared result type.
                Return CType(loc_message.Read("Result", GetType(TFileInfo()), StreamingFormat.Default), TFileInfo())
            Finally
                ___ClearMessage(loc_message)
            End Try
        End Function

        ''' <summary>
        ''' Each part is a separate round trip. PartNo and PartSize pass through unchanged, and the
        ''' server decides how they map to a byte range and what comes back past the end of the
        ''' file. For example, 2,500,000 bytes in 1,000,000-byte parts need at least ceil(2.5) = 3
        ''' calls.
        ''' </summary>
        Public Overridable Function DownloadFilePart(ByVal FileName As String, ByVal PartNo As Integer, ByVal PartSize As Integer) As Binary Implements ISmartIMSService.DownloadFilePart
            Dim loc_message As IMessage = ___GetMessage()
            Try
                loc_message.InitializeRequestMessage(ClientChannel, "SmartIMSLibrary", Me.ActiveInterfaceName, "DownloadFilePart")
                ' The file name is written as ANSI, like the FileName argument of the other file
                ' members. The server therefore receives the name in the code page in use.
                loc_message.WriteAnsiString("FileName", FileName)
                ' PartNo is written before PartSize. Under zero-based numbering, PartNo 2 with a
                ' PartSize of 1,000,000 would start at byte 2,000,000; under one-based numbering
                ' it would start at byte 1,000,000. The server's convention decides which, and
                ' callers must follow it.
                loc_message.WriteInt32("PartNo", PartNo)
                loc_message.WriteInt32("PartSize", PartSize)
                loc_message.FinalizeMessage()
                ClientChannel.Dispatch(loc_message)
                ' Each part is handed back as it arrived. The proxy does not join it to earlier
                ' parts, so reassembling the parts in PartNo order is the caller's job.
                Return CType(loc_message.Read("Result", GetType(Binary), StreamingFormat.Default), Binary)
            Finally
                ___ClearMessage(loc_message)
            End Try
        End Function

        ''' <summary>
        ''' Returns the whole file in one reply, so its entire content is held in memory at once.
        ''' DownloadFilePart spreads the same transfer over several calls.
        ''' </summary>
        Public Overridable Function DownloadFile(ByVal FileName As String) As Binary Implements ISmartIMSService.DownloadFile
            Dim loc_message As IMessage = ___GetMessage()
            Try
                loc_message.InitializeRequestMessage(ClientChannel, "SmartIMSLibrary", Me.ActiveInterfaceName, "DownloadFile")
                ' Only the name is sent, with no offset or size. The reply holds the whole file,
                ' or Dispatch throws.
                loc_message.WriteAnsiString("FileName", FileName)
                loc_message.FinalizeMessage()
                ClientChannel.Dispatch(loc_message)
                ' The Binary returned here is all the caller receives. Nothing is written to disk
                ' in this method.
                Return CType(loc_message.Read("Result", GetType(Binary), StreamingFormat.Default), Binary)
            Finally
                ___ClearMessage(loc_message)
            End Try
        End Function

        ''' <summary>
        ''' There is no result. Success is shown only by Dispatch returning without an exception.
        ''' </summary>
        Public Overridable Sub RemoveFile(ByVal FileName As String) Implements ISmartIMSService.RemoveFile
            Dim loc_message As IMessage = ___GetMessage()
            Try
                loc_message.InitializeRequestMessage(ClientChannel, "SmartIMSLibrary", Me.ActiveInterfaceName, "RemoveFile")
                ' The name is the only input, so removal cannot be made conditional on a size or
                ' timestamp from this side.
                loc_message.WriteAnsiString("FileName", FileName)
                loc_message.FinalizeMessage()
                ' If the server refuses the removal, the only signal is an exception from
                ' Dispatch. With no Catch, it reaches the caller once the Finally has cleared the
                ' message.
                ClientChannel.Dispatch(loc_message)
            Finally
                ___ClearMessage(loc_message)
            End Try
        End Sub

        ''' <summary>
        ''' The version text is read as a wide string, unlike most text results here, which are
        ''' ANSI.
        ''' </summary>
        Public Overridable Function GetSystemVersion() As String Implements ISmartIMSService.GetSystemVersion
            Dim loc_message As IMessage = ___GetMessage()
            Try
                loc_message.InitializeRequestMessage(ClientChannel, "SmartIMSLibrary", Me.ActiveInterfaceName, "GetSystemVersion")
                ' FinalizeMessage is called even though nothing was written, which keeps the same
                ' sequence as the methods that do write parameters.
                loc_message.FinalizeMessage()
                ClientChannel.Dispatch(loc_message)
                Return loc_message.ReadWideString("Result")
            Finally
                ___ClearMessage(loc_message)
            End Try
        End Function

        ''' <summary>
        ''' Each licence and product check below is a separate request. Reading several values costs
        ''' one round trip each, and the values can change on the server between calls.
        ''' </summary>
        Public Overridable Function CheckProductIsActivate() As Boolean Implements ISmartIMSService.CheckProductIsActivate
            Dim loc_message As IMessage = ___GetMessage()
            Try
                loc_message.InitializeRequestMessage(ClientChannel, "SmartIMSLibrary", Me.ActiveInterfaceName, "CheckProductIsActivate")
                loc_message.FinalizeMessage()
                ClientChannel.Dispatch(loc_message)
                ' ReadBoolean yields only True or False. There is no third value for an undecided
                ' state, so such a case arrives either as one of the two values or as an exception
                ' from Dispatch.
                Return loc_message.ReadBoolean("Result")
            Finally
                ___ClearMessage(loc_message)
            End Try
        End Function

        ''' <summary>
        ''' The company name comes back as ANSI text, so characters outside the code page are not
        ''' preserved.
        ''' </summary>
        Public Overridable Function CheckProductRegisteredToCompanyName() As String Implements ISmartIMSService.CheckProductRegisteredToCompanyName
            Dim loc_message As IMessage = ___GetMessage()
            Try
                ' This name string ends in CompanyName. The ROC value below comes from a different
                ' server method, not from a second field in this reply.
                loc_message.InitializeRequestMessage(ClientChannel, "SmartIMSLibrary", Me.ActiveInterfaceName, "CheckProductRegisteredToCompanyName")
                loc_message.FinalizeMessage()
                ClientChannel.Dispatch(loc_message)
                Return loc_message.ReadAnsiString("Result")
            Finally
                ___ClearMessage(loc_message)
            End Try
        End Function

        ''' <summary>
        ''' Returns the ROC value as ANSI text from its own reply. Nothing links it to the name
        ''' returned by CheckProductRegisteredToCompanyName except the server's state at each
        ''' moment.
        ''' </summary>
        Public Overridable Function CheckProductRegisteredToCompanyROC() As String Implements ISmartIMSService.CheckProductRegisteredToCompanyROC
            Dim loc_message As IMessage = ___GetMessage()
            Try
                loc_message.InitializeRequestMessage(ClientChannel, "SmartIMSLibrary", Me.ActiveInterfaceName, "CheckProductRegisteredToCompanyROC")
                loc_message.FinalizeMessage()
                ClientChannel.Dispatch(loc_message)
                Return loc_message.ReadAnsiString("Result")
            Finally
                ___ClearMessage(loc_message)
            End Try
        End Function

        ''' <summary>
        ''' Reads the product serial key as ANSI text. The cover serial key comes from
        ''' CheckCoverSerialKey, a different server method, so the two strings arrive in separate
        ''' requests.
        ''' </summary>
        Public Overridable Function CheckProductSerialKey() As String Implements ISmartIMSService.CheckProductSerialKey
            Dim loc_message As IMessage = ___GetMessage()
            Try
                loc_message.InitializeRequestMessage(ClientChannel, "SmartIMSLibrary", Me.ActiveInterfaceName, "CheckProductSerialKey")
                loc_message.FinalizeMessage()
                ClientChannel.Dispatch(loc_message)
                Return loc_message.ReadAnsiString("Result")
            Finally
                ___ClearMessage(loc_message)
            End Try
        End Function

        ''' <summary>
        ''' ReadDateTime yields a value type, so this result can never be Nothing. A product without
        ''' an activation date still comes back as some DateTime value.
        ''' </summary>
        Public Overridable Function CheckProductActivationDate() As DateTime Implements ISmartIMSService.CheckProductActivationDate
            Dim loc_message As IMessage = ___GetMessage()
            Try
                loc_message.InitializeRequestMessage(ClientChannel, "SmartIMSLibrary", Me.ActiveInterfaceName, "CheckProductActivationDate")
                loc_message.FinalizeMessage()
                ClientChannel.Dispatch(loc_message)
                Return loc_message.ReadDateTime("Result")
            Finally
                ___ClearMessage(loc_message)
            End Try
        End Function

        ''' <summary>
        ''' The proxy does not work out expiry from this date; CheckProductIsExpired asks the server
        ''' separately. Comparing this date with the local clock can therefore give a different
        ''' answer from that flag.
        ''' </summary>
        Public Overridable Function CheckProductExpiryDate() As DateTime Implements ISmartIMSService.CheckProductExpiryDate
            Dim loc_message As IMessage = ___GetMessage()
            Try
                loc_message.InitializeRequestMessage(ClientChannel, "SmartIMSLibrary", Me.ActiveInterfaceName, "CheckProductExpiryDate")
                loc_message.FinalizeMessage()
                ClientChannel.Dispatch(loc_message)
                Return loc_message.ReadDateTime("Result")
            Finally
                ___ClearMessage(loc_message)
            End Try
        End Function

        ''' <summary>
        ''' The server's Boolean is returned as it arrives and is not cross-checked against
        ''' CheckProductExpiryDate.
        ''' </summary>
        Public Overridable Function CheckProductIsExpired() As Boolean Implements ISmartIMSService.CheckProductIsExpired
            Dim loc_message As IMessage = ___GetMessage()
            Try
                loc_message.InitializeRequestMessage(ClientChannel, "SmartIMSLibrary", Me.ActiveInterfaceName, "CheckProductIsExpired")
                loc_message.FinalizeMessage()
                ClientChannel.Dispatch(loc_message)
                Return loc_message.ReadBoolean("Result")
            Finally
                ___ClearMessage(loc_message)
            End Try
        End Function

        ''' <summary>
        ''' The licence type arrives as free ANSI text, not an enumeration. A caller that branches
        ''' on it compares strings, and String.Equals is case-sensitive by default.
        ''' </summary>
        Public Overridable Function CheckProductLicenseType() As String Implements ISmartIMSService.CheckProductLicenseType
            Dim loc_message As IMessage = ___GetMessage()
            Try
                loc_message.InitializeRequestMessage(ClientChannel, "SmartIMSLibrary", Me.ActiveInterfaceName, "CheckProductLicenseType")
                loc_message.FinalizeMessage()
                ClientChannel.Dispatch(loc_message)
                Return loc_message.ReadAnsiString("Result")
            Finally
                ___ClearMessage(loc_message)
            End Try
        End Function

        ''' <summary>
        ''' Returned as a country name string, not a code. Reading it as ANSI limits it to
        ''' characters of the code page in use.
        ''' </summary>
        Public Overridable Function CheckProductCountryName() As String Implements ISmartIMSService.CheckProductCountryName
            Dim loc_message As IMessage = ___GetMessage()
            Try
                loc_message.InitializeRequestMessage(ClientChannel, "SmartIMSLibrary", Me.ActiveInterfaceName, "CheckProductCountryName")
                loc_message.FinalizeMessage()
                ClientChannel.Dispatch(loc_message)
                Return loc_message.ReadAnsiString("Result")
            Finally
                ___ClearMessage(loc_message)
            End Try
        End Function

        ''' <summary>
        ''' A single count. The STD, PRO, ENT and LITE counts further down come from other server
        ''' methods and are not summed here to produce this one.
        ''' </summary>
        Public Overridable Function CheckProductLicenseUserCount() As Integer Implements ISmartIMSService.CheckProductLicenseUserCount
            Dim loc_message As IMessage = ___GetMessage()
            Try
                loc_message.InitializeRequestMessage(ClientChannel, "SmartIMSLibrary", Me.ActiveInterfaceName, "CheckProductLicenseUserCount")
                loc_message.FinalizeMessage()
                ClientChannel.Dispatch(loc_message)
                Return loc_message.ReadInt32("Result")
            Finally
                ___ClearMessage(loc_message)
            End Try
        End Function

        ''' <summary>
        ''' A Boolean with no expiry-date partner, unlike the Business_Intelligence_Plus flags that
        ''' come later.
        ''' </summary>
        Public Overridable Function CheckProductAllow_Business_Intelligence() As Boolean Implements ISmartIMSService.CheckProductAllow_Business_Intelligence
            Dim loc_message As IMessage = ___GetMessage()
            Try
                loc_message.InitializeRequestMessage(ClientChannel, "SmartIMSLibrary", Me.ActiveInterfaceName, "CheckProductAllow_Business_Intelligence")
                loc_message.FinalizeMessage()
                ClientChannel.Dispatch(loc_message)
                Return loc_message.ReadBoolean("Result")
            Finally
                ___ClearMessage(loc_message)
            End Try
        End Function

        ''' <summary>
        ''' A parameterless Boolean. Each call asks the server again, because nothing is remembered
        ''' between calls.
        ''' </summary>
        Public Overridable Function CheckProductAllow_Promotion() As Boolean Implements ISmartIMSService.CheckProductAllow_Promotion
            Dim loc_message As IMessage = ___GetMessage()
            Try
                loc_message.InitializeRequestMessage(ClientChannel, "SmartIMSLibrary", Me.ActiveInterfaceName, "CheckProductAllow_Promotion")
                loc_message.FinalizeMessage()
                ClientChannel.Dispatch(loc_message)
                Return loc_message.ReadBoolean("Result")
            Finally
                ___ClearMessage(loc_message)
            End Try
        End Function

        ''' <summary>
        ''' The block flag is read on its own. Showing the flag, the start date and the message
        ''' means three requests, and the values may come from different moments.
        ''' </summary>
        Public Overridable Function CheckProductIsBlock() As Boolean Implements ISmartIMSService.CheckProductIsBlock
            Dim loc_message As IMessage = ___GetMessage()
            Try
                loc_message.InitializeRequestMessage(ClientChannel, "SmartIMSLibrary", Me.ActiveInterfaceName, "CheckProductIsBlock")
                loc_message.FinalizeMessage()
                ClientChannel.Dispatch(loc_message)
                Return loc_message.ReadBoolean("Result")
            Finally
                ___ClearMessage(loc_message)
            End Try
        End Function

        ''' <summary>
        ''' This request has no condition on the block flag, so it returns a date even when
        ''' CheckProductIsBlock is False. What date the server sends in that case is its own choice.
        ''' </summary>
        Public Overridable Function CheckProductBlockFromDate() As DateTime Implements ISmartIMSService.CheckProductBlockFromDate
            Dim loc_message As IMessage = ___GetMessage()
            Try
                loc_message.InitializeRequestMessage(ClientChannel, "SmartIMSLibrary", Me.ActiveInterfaceName, "CheckProductBlockFromDate")
                loc_message.FinalizeMessage()
                ClientChannel.Dispatch(loc_message)
                Return loc_message.ReadDateTime("Result")
            Finally
                ___ClearMessage(loc_message)
            End Try
        End Function

        ''' <summary>
        ''' The block message is read as ANSI text and limited to the code page in use. The
        ''' e-invoice members, by contrast, use wide strings for free text.
        ''' </summary>
        Public Overridable Function CheckProductBlockMessage() As String Implements ISmartIMSService.CheckProductBlockMessage
            Dim loc_message As IMessage = ___GetMessage()
            Try
                loc_message.InitializeRequestMessage(ClientChannel, "SmartIMSLibrary", Me.ActiveInterfaceName, "CheckProductBlockMessage")
                loc_message.FinalizeMessage()
                ClientChannel.Dispatch(loc_message)
                Return loc_message.ReadAnsiString("Result")
            Finally
                ___ClearMessage(loc_message)
            End Try
        End Function

        ''' <summary>
        ''' Returns only the subscription Boolean. The cover dates need CheckCoverActivateDate and
        ''' CheckCoverExpiryDate.
        ''' </summary>
        Public Overridable Function CheckCoverIsSubscribe() As Boolean Implements ISmartIMSService.CheckCoverIsSubscribe
            Dim loc_message As IMessage = ___GetMessage()
            Try
                loc_message.InitializeRequestMessage(ClientChannel, "SmartIMSLibrary", Me.ActiveInterfaceName, "CheckCoverIsSubscribe")
                loc_message.FinalizeMessage()
                ClientChannel.Dispatch(loc_message)
                Return loc_message.ReadBoolean("Result")
            Finally
                ___ClearMessage(loc_message)
            End Try
        End Function

        ''' <summary>
        ''' The cover serial key, read as ANSI text. It is separate from the product serial key.
        ''' </summary>
        Public Overridable Function CheckCoverSerialKey() As String Implements ISmartIMSService.CheckCoverSerialKey
            Dim loc_message As IMessage = ___GetMessage()
            Try
                loc_message.InitializeRequestMessage(ClientChannel, "SmartIMSLibrary", Me.ActiveInterfaceName, "CheckCoverSerialKey")
                loc_message.FinalizeMessage()
                ClientChannel.Dispatch(loc_message)
                Return loc_message.ReadAnsiString("Result")
            Finally
                ___ClearMessage(loc_message)
            End Try
        End Function

        ''' <summary>
        ''' Like every DateTime result here, this is a value type, and a missing date cannot come
        ''' back as Nothing.
        ''' </summary>
        Public Overridable Function CheckCoverActivateDate() As DateTime Implements ISmartIMSService.CheckCoverActivateDate
            Dim loc_message As IMessage = ___GetMessage()
            Try
                loc_message.InitializeRequestMessage(ClientChannel, "SmartIMSLibrary", Me.ActiveInterfaceName, "CheckCoverActivateDate")
                loc_message.FinalizeMessage()
                ClientChannel.Dispatch(loc_message)
                Return loc_message.ReadDateTime("Result")
            Finally
                ___ClearMessage(loc_message)
            End Try
        End Function

        ''' <summary>
        ''' Each call makes a separate request. The proxy keeps no earlier value to compare with, so
        ''' a change in the cover expiry shows up only on the next call.
        ''' </summary>
        Public Overridable Function CheckCoverExpiryDate() As DateTime Implements ISmartIMSService.CheckCoverExpiryDate
            Dim loc_message As IMessage = ___GetMessage()
            Try
                loc_message.InitializeRequestMessage(ClientChannel, "SmartIMSLibrary", Me.ActiveInterfaceName, "CheckCoverExpiryDate")
                loc_message.FinalizeMessage()
                ClientChannel.Dispatch(loc_message)
                Return loc_message.ReadDateTime("Result")
            Finally
                ___ClearMessage(loc_message)
            End Try
        End Function

        ''' <summary>
        ''' The day count is worked out on the server and read as Int32; the proxy does not subtract
        ''' dates. A negative or zero count is passed through unchanged.
        ''' </summary>
        Public Overridable Function CheckCoverDaysToExpire() As Integer Implements ISmartIMSService.CheckCoverDaysToExpire
            Dim loc_message As IMessage = ___GetMessage()
            Try
                loc_message.InitializeRequestMessage(ClientChannel, "SmartIMSLibrary", Me.ActiveInterfaceName, "CheckCoverDaysToExpire")
                loc_message.FinalizeMessage()
                ClientChannel.Dispatch(loc_message)
                Return loc_message.ReadInt32("Result")
            Finally
                ___ClearMessage(loc_message)
            End Try
        End Function

        ''' <summary>
        ''' An Integer, not a DateTime. The proxy does not relate it to the string returned by
        ''' GetSystemVersion.
        ''' </summary>
        Public Overridable Function CheckCoverYearVersion() As Integer Implements ISmartIMSService.CheckCoverYearVersion
            Dim loc_message As IMessage = ___GetMessage()
            Try
                loc_message.InitializeRequestMessage(ClientChannel, "SmartIMSLibrary", Me.ActiveInterfaceName, "CheckCoverYearVersion")
                loc_message.FinalizeMessage()
                ClientChannel.Dispatch(loc_message)
                Return loc_message.ReadInt32("Result")
            Finally
                ___ClearMessage(loc_message)
            End Try
        End Function

        ''' <summary>
        ''' The provider name is read as ANSI text. Each provider detail below is its own request
        ''' with its own name string.
        ''' </summary>
        Public Overridable Function CheckServiceProviderName() As String Implements ISmartIMSService.CheckServiceProviderName
            Dim loc_message As IMessage = ___GetMessage()
            Try
                loc_message.InitializeRequestMessage(ClientChannel, "SmartIMSLibrary", Me.ActiveInterfaceName, "CheckServiceProviderName")
                loc_message.FinalizeMessage()
                ClientChannel.Dispatch(loc_message)
                Return loc_message.ReadAnsiString("Result")
            Finally
                ___ClearMessage(loc_message)
            End Try
        End Function

        ''' <summary>
        ''' Another single ANSI string from its own reply, read independently of the provider name.
        ''' </summary>
        Public Overridable Function CheckServiceProviderContactPerson() As String Implements ISmartIMSService.CheckServiceProviderContactPerson
            Dim loc_message As IMessage = ___GetMessage()
            Try
                loc_message.InitializeRequestMessage(ClientChannel, "SmartIMSLibrary", Me.ActiveInterfaceName, "CheckServiceProviderContactPerson")
                loc_message.FinalizeMessage()
                ClientChannel.Dispatch(loc_message)
                Return loc_message.ReadAnsiString("Result")
            Finally
                ___ClearMessage(loc_message)
            End Try
        End Function

        ''' <summary>
        ''' The telephone number is text, not a number, so formatting characters such as spaces or a
        ''' leading plus sign survive.
        ''' </summary>
        Public Overridable Function CheckServiceProviderTelephone() As String Implements ISmartIMSService.CheckServiceProviderTelephone
            Dim loc_message As IMessage = ___GetMessage()
            Try
                loc_message.InitializeRequestMessage(ClientChannel, "SmartIMSLibrary", Me.ActiveInterfaceName, "CheckServiceProviderTelephone")
                loc_message.FinalizeMessage()
                ClientChannel.Dispatch(loc_message)
                Return loc_message.ReadAnsiString("Result")
            Finally
                ___ClearMessage(loc_message)
            End Try
        End Function

        ''' <summary>
        ''' Returned as ANSI text, like the telephone number. An empty string is passed to the
        ''' caller as it arrives.
        ''' </summary>
        Public Overridable Function CheckServiceProviderFax() As String Implements ISmartIMSService.CheckServiceProviderFax
            Dim loc_message As IMessage = ___GetMessage()
            Try
                loc_message.InitializeRequestMessage(ClientChannel, "SmartIMSLibrary", Me.ActiveInterfaceName, "CheckServiceProviderFax")
                loc_message.FinalizeMessage()
                ClientChannel.Dispatch(loc_message)
                Return loc_message.ReadAnsiString("Result")
            Finally
                ___ClearMessage(loc_message)
            End Try
        End Function

        ''' <summary>
        ''' The e-mail address is read as ANSI text, the same encoding as EInvoiceRegEmail, which
        ''' DoEInvoiceUpdateBuyerInfo sends.
        ''' </summary>
        Public Overridable Function CheckServiceProviderEmail() As String Implements ISmartIMSService.CheckServiceProviderEmail
            Dim loc_message As IMessage = ___GetMessage()
            Try
                loc_message.InitializeRequestMessage(ClientChannel, "SmartIMSLibrary", Me.ActiveInterfaceName, "CheckServiceProviderEmail")
                loc_message.FinalizeMessage()
                ClientChannel.Dispatch(loc_message)
                Return loc_message.ReadAnsiString("Result")
            Finally
                ___ClearMessage(loc_message)
            End Try
        End Function

        ''' <summary>
        ''' Returns the provider web site as ANSI text. The proxy does not parse or check it as a
        ''' URI.
        ''' </summary>
        Public Overridable Function CheckServiceProviderWebSite() As String Implements ISmartIMSService.CheckServiceProviderWebSite
            Dim loc_message As IMessage = ___GetMessage()
            Try
                loc_message.InitializeRequestMessage(ClientChannel, "SmartIMSLibrary", Me.ActiveInterfaceName, "CheckServiceProviderWebSite")
                loc_message.FinalizeMessage()
                ClientChannel.Dispatch(loc_message)
                Return loc_message.ReadAnsiString("Result")
            Finally
                ___ClearMessage(loc_message)
            End Try
        End Function

        ''' <summary>
        ''' Another ANSI string getter, separate from CheckServiceProviderWebSite. The two web-site
        ''' values come from different server methods.
        ''' </summary>
        Public Overridable Function CheckEldeNixWebSite() As String Implements ISmartIMSService.CheckEldeNixWebSite
            Dim loc_message As IMessage = ___GetMessage()
            Try
                loc_message.InitializeRequestMessage(ClientChannel, "SmartIMSLibrary", Me.ActiveInterfaceName, "CheckEldeNixWebSite")
                loc_message.FinalizeMessage()
                ClientChannel.Dispatch(loc_message)
                Return loc_message.ReadAnsiString("Result")
            Finally
                ___ClearMessage(loc_message)
            End Try
        End Function

        ''' <summary>
        ''' A server-side Boolean. The proxy does not derive it from the cover dates that the other
        ''' members read.
        ''' </summary>
        Public Overridable Function CheckCoverDateIsValid() As Boolean Implements ISmartIMSService.CheckCoverDateIsValid
            Dim loc_message As IMessage = ___GetMessage()
            Try
                loc_message.InitializeRequestMessage(ClientChannel, "SmartIMSLibrary", Me.ActiveInterfaceName, "CheckCoverDateIsValid")
                loc_message.FinalizeMessage()
                ClientChannel.Dispatch(loc_message)
                Return loc_message.ReadBoolean("Result")
            Finally
                ___ClearMessage(loc_message)
            End Try
        End Function

        ''' <summary>
        ''' Returns an Integer whose meaning is defined on the server; the proxy does not map it to
        ''' anything.
        ''' </summary>
        Public Overridable Function CheckLicense() As Integer Implements ISmartIMSService.CheckLicense
            Dim loc_message As IMessage = ___GetMessage()
            Try
                loc_message.InitializeRequestMessage(ClientChannel, "SmartIMSLibrary", Me.ActiveInterfaceName, "CheckLicense")
                loc_message.FinalizeMessage()
                ClientChannel.Dispatch(loc_message)
                ' The value is read as Int32 and returned without mapping. A caller that tests for
                ' particular codes has to use the same numbers the server defines.
                Return loc_message.ReadInt32("Result")
            Finally
                ___ClearMessage(loc_message)
            End Try
        End Function

        ''' <summary>
        ''' A licence user count read as Int32. It is independent of CheckProductLicenseUserCount,
        ''' which asks a different server method.
        ''' </summary>
        Public Overridable Function CheckLicenseUserCount() As Integer Implements ISmartIMSService.CheckLicenseUserCount
            Dim loc_message As IMessage = ___GetMessage()
            Try
                loc_message.InitializeRequestMessage(ClientChannel, "SmartIMSLibrary", Me.ActiveInterfaceName, "CheckLicenseUserCount")
                loc_message.FinalizeMessage()
                ClientChannel.Dispatch(loc_message)
                Return loc_message.ReadInt32("Result")
            Finally
                ___ClearMessage(loc_message)
            End Try
        End Function

        ''' <summary>
        ''' Expiry date for the licence, requested separately from the product and cover expiry
        ''' dates above.
        ''' </summary>
        Public Overridable Function CheckLicenseExpiryDate() As DateTime Implements ISmartIMSService.CheckLicenseExpiryDate
            Dim loc_message As IMessage = ___GetMessage()
            Try
                loc_message.InitializeRequestMessage(ClientChannel, "SmartIMSLibrary", Me.ActiveInterfaceName, "CheckLicenseExpiryDate")
                loc_message.FinalizeMessage()
                ClientChannel.Dispatch(loc_message)
                Return loc_message.ReadDateTime("Result")
            Finally
                ___ClearMessage(loc_message)
            End Try
        End Function

        ''' <summary>
        ''' Returns the session users as a structured TUserInfo array read from one reply.
        ''' </summary>
        Public Overridable Function GetSessionUserList() As TUserInfo() Implements ISmartIMSService.GetSessionUserList
            Dim loc_message As IMessage = ___GetMessage()
            Try
                loc_message.InitializeRequestMessage(ClientChannel, "SmartIMSLibrary", Me.ActiveInterfaceName, "GetSessionUserList")
                loc_message.FinalizeMessage()
                ClientChannel.Dispatch(loc_message)
                ' When no users are in session, the reply decides what comes back, so a caller
                ' that loops over the result should allow for an empty array or Nothing.
                Return CType(loc_message.Read("Result", GetType(TUserInfo()), StreamingFormat.Default), TUserInfo())
            Finally
                ___ClearMessage(loc_message)
            End Try
        End Function

        ''' <summary>
        ''' Returns a single UTF-8 string rather than the TUserInfo array of GetSessionUserList; its
        ''' layout is set by the server.
        ''' </summary>
        Public Overridable Function GetSessionUserStringList() As String Implements ISmartIMSService.GetSessionUserStringList
            Dim loc_message As IMessage = ___GetMessage()
            Try
                loc_message.InitializeRequestMessage(ClientChannel, "SmartIMSLibrary", Me.ActiveInterfaceName, "GetSessionUserStringList")
                loc_message.FinalizeMessage()
                ClientChannel.Dispatch(loc_message)
                ' Read as UTF-8, unlike the ANSI strings of the licence members, so user names
                ' with characters outside the code page keep them.
                Return loc_message.ReadUtf8String("Result")
            Finally
                ___ClearMessage(loc_message)
            End Try
        End Function

        ''' <summary>
        ''' There is no reply value, so the call is complete once Dispatch returns without an
        ''' exception. The transaction ID is sent as a wide string.
        ''' </summary>
        Public Overridable Sub SendRequestForApproval(ByVal aTransactionID As String) Implements ISmartIMSService.SendRequestForApproval
            Dim loc_message As IMessage = ___GetMessage()
            Try
                loc_message.InitializeRequestMessage(ClientChannel, "SmartIMSLibrary", Me.ActiveInterfaceName, "SendRequestForApproval")
                ' The transaction ID is the only parameter and goes as a wide string. The document
                ' keys of the e-invoice members go as ANSI instead.
                loc_message.WriteWideString("aTransactionID", aTransactionID)
                loc_message.FinalizeMessage()
                ClientChannel.Dispatch(loc_message)
            Finally
                ___ClearMessage(loc_message)
            End Try
        End Sub

        ''' <summary>
        ''' Has the same shape as SendRequestForApproval but calls its own server method, so the two
        ''' cannot be merged by changing only the name string.
        ''' </summary>
        Public Overridable Sub SendRequestForApprovalForSupplierCreditLimit(ByVal aTransactionID As String) Implements ISmartIMSService.SendRequestForApprovalForSupplierCreditLimit
            Dim loc_message As IMessage = ___GetMessage()
            Try
                loc_message.InitializeRequestMessage(ClientChannel, "SmartIMSLibrary", Me.ActiveInterfaceName, "SendRequestForApprovalForSupplierCreditLimit")
                ' Written with the same parameter name and encoding as SendRequestForApproval.
                ' Only the method-name string above tells the server which action is meant.
                loc_message.WriteWideString("aTransactionID", aTransactionID)
                loc_message.FinalizeMessage()
                ClientChannel.Dispatch(loc_message)
            Finally
                ___ClearMessage(loc_message)
            End Try
        End Sub

        ''' <summary>
        ''' Same shape as SendRequestForApproval, with its own name string. The proxy keeps no
        ''' record of requests sent, so it does not check that a request came before this response.
        ''' </summary>
        Public Overridable Sub SendRespondForApproval(ByVal aTransactionID As String) Implements ISmartIMSService.SendRespondForApproval
            Dim loc_message As IMessage = ___GetMessage()
            Try
                loc_message.InitializeRequestMessage(ClientChannel, "SmartIMSLibrary", Me.ActiveInterfaceName, "SendRespondForApproval")
                ' Sent as a wide string, like the other approval members. An empty ID is sent as
                ' it is.
                loc_message.WriteWideString("aTransactionID", aTransactionID)
                loc_message.FinalizeMessage()
                ClientChannel.Dispatch(loc_message)
            Finally
                ___ClearMessage(loc_message)
            End Try
        End Sub

        ''' <summary>
        ''' The fourth approval member. It pairs with SendRequestForApprovalForSupplierCreditLimit
        ''' in the same way that SendRespondForApproval pairs with SendRequestForApproval.
        ''' </summary>
        Public Overridable Sub SendRespondForApprovalForSupplierCreditLimit(ByVal aTransactionID As String) Implements ISmartIMSService.SendRespondForApprovalForSupplierCreditLimit
            Dim loc_message As IMessage = ___GetMessage()
            Try
                loc_message.InitializeRequestMessage(ClientChannel, "SmartIMSLibrary", Me.ActiveInterfaceName, "SendRespondForApprovalForSupplierCreditLimit")
                ' The ID is the only value sent. Whatever the server does with it is reported back
                ' only as success or an exception from Dispatch.
                loc_message.WriteWideString("aTransactionID", aTransactionID)
                loc_message.FinalizeMessage()
                ClientChannel.Dispatch(loc_message)
            Finally
                ___ClearMessage(loc_message)
            End Try
        End Sub

        ''' <summary>
        ''' Returns the query result as an XmlNode. aConnectionString is sent to the server as ANSI
        ''' text together with the SQL.
        ''' </summary>
        Public Overridable Function CustomSQLGetXML(ByVal aSQLText As String, ByVal aConnectionString As String) As System.Xml.XmlNode Implements ISmartIMSService.CustomSQLGetXML
            Dim loc_message As IMessage = ___GetMessage()
            Try
                loc_message.InitializeRequestMessage(ClientChannel, "SmartIMSLibrary", Me.ActiveInterfaceName, "CustomSQLGetXML")
                loc_message.WriteUtf8String("aSQLText", aSQLText)
                loc_message.WriteAnsiString("aConnectionString", aConnectionString)
                loc_message.FinalizeMessage()
                ClientChannel.Dispatch(loc_message)
                ' ReadXml returns an XmlNode that the proxy passes on without checking it against
                ' any schema.
                Return loc_message.ReadXml("Result")
            Finally
                ___ClearMessage(loc_message)
            End Try
        End Function

        ''' <summary>
        ''' Takes the same inputs as CustomSQLGetXML, but the result is a wide string rather than an
        ''' XmlNode, so any parsing is left to the caller.
        ''' </summary>
        Public Overridable Function CustomSQLGetXMLString(ByVal aSQLText As String, ByVal aConnectionString As String) As String Implements ISmartIMSService.CustomSQLGetXMLString
            Dim loc_message As IMessage = ___GetMessage()
            Try
                loc_message.InitializeRequestMessage(ClientChannel, "SmartIMSLibrary", Me.ActiveInterfaceName, "CustomSQLGetXMLString")
                ' The SQL goes as UTF-8 and the connection string as ANSI, the same split as in
                ' CustomSQLGetXML.
                loc_message.WriteUtf8String("aSQLText", aSQLText)
                loc_message.WriteAnsiString("aConnectionString", aConnectionString)
                loc_message.FinalizeMessage()
                ClientChannel.Dispatch(loc_message)
                ' The XML text comes back as a wide string. A caller that needs nodes must parse
                ' it, for example with XmlDocument.LoadXml.
                Return loc_message.ReadWideString("Result")
            Finally
                ___ClearMessage(loc_message)
            End Try
        End Function

        ''' <summary>
        ''' Sends SQL and a connection string and returns a wide string; the content of that string
        ''' is set by the server.
        ''' </summary>
        Public Overridable Function CustomSQLClientCommand(ByVal aSQLText As String, ByVal aConnectionString As String) As String Implements ISmartIMSService.CustomSQLClientCommand
            Dim loc_message As IMessage = ___GetMessage()
            Try
                loc_message.InitializeRequestMessage(ClientChannel, "SmartIMSLibrary", Me.ActiveInterfaceName, "CustomSQLClientCommand")
                ' Like the XML forms, this sends UTF-8 SQL together with an ANSI connection
                ' string.
                loc_message.WriteUtf8String("aSQLText", aSQLText)
                loc_message.WriteAnsiString("aConnectionString", aConnectionString)
                loc_message.FinalizeMessage()
                ClientChannel.Dispatch(loc_message)
                ' The reply is a wide string whose content the proxy does not interpret.
                Return loc_message.ReadWideString("Result")
            Finally
                ___ClearMessage(loc_message)
            End Try
        End Function

        ''' <summary>
        ''' The STD, PRO and ENT counts each come from their own server method. The proxy keeps no
        ''' combined total.
        ''' </summary>
        Public Overridable Function CheckLicenseSTDAccountingUserCount() As Integer Implements ISmartIMSService.CheckLicenseSTDAccountingUserCount
            Dim loc_message As IMessage = ___GetMessage()
            Try
                loc_message.InitializeRequestMessage(ClientChannel, "SmartIMSLibrary", Me.ActiveInterfaceName, "CheckLicenseSTDAccountingUserCount")
                loc_message.FinalizeMessage()
                ClientChannel.Dispatch(loc_message)
                ' Read as Int32. If a caller wants a total, say 2, 3 and 5 for the Accounting,
                ' Inventory and Full counts under one prefix, it adds them itself to get 10.
                Return loc_message.ReadInt32("Result")
            Finally
                ___ClearMessage(loc_message)
            End Try
        End Function

        ''' <summary>
        ''' The STD inventory count, from its own request and read as Int32.
        ''' </summary>
        Public Overridable Function CheckLicenseSTDInventoryUserCount() As Integer Implements ISmartIMSService.CheckLicenseSTDInventoryUserCount
            Dim loc_message As IMessage = ___GetMessage()
            Try
                loc_message.InitializeRequestMessage(ClientChannel, "SmartIMSLibrary", Me.ActiveInterfaceName, "CheckLicenseSTDInventoryUserCount")
                loc_message.FinalizeMessage()
                ClientChannel.Dispatch(loc_message)
                Return loc_message.ReadInt32("Result")
            Finally
                ___ClearMessage(loc_message)
            End Try
        End Function

        ''' <summary>
        ''' The STD Full count, a separate server method. Nothing here checks it against the
        ''' Accounting and Inventory counts.
        ''' </summary>
        Public Overridable Function CheckLicenseSTDFullUserCount() As Integer Implements ISmartIMSService.CheckLicenseSTDFullUserCount
            Dim loc_message As IMessage = ___GetMessage()
            Try
                loc_message.InitializeRequestMessage(ClientChannel, "SmartIMSLibrary", Me.ActiveInterfaceName, "CheckLicenseSTDFullUserCount")
                loc_message.FinalizeMessage()
                ClientChannel.Dispatch(loc_message)
                Return loc_message.ReadInt32("Result")
            Finally
                ___ClearMessage(loc_message)
            End Try
        End Function

        ''' <summary>
        ''' The first of the three PRO counts, each read as Int32 from its own reply.
        ''' </summary>
        Public Overridable Function CheckLicensePROAccountingUserCount() As Integer Implements ISmartIMSService.CheckLicensePROAccountingUserCount
            Dim loc_message As IMessage = ___GetMessage()
            Try
                loc_message.InitializeRequestMessage(ClientChannel, "SmartIMSLibrary", Me.ActiveInterfaceName, "CheckLicensePROAccountingUserCount")
                loc_message.FinalizeMessage()
                ClientChannel.Dispatch(loc_message)
                Return loc_message.ReadInt32("Result")
            Finally
                ___ClearMessage(loc_message)
            End Try
        End Function

        ''' <summary>
        ''' The PRO inventory count. It is independent of the STD and ENT counts with the same
        ''' suffix.
        ''' </summary>
        Public Overridable Function CheckLicensePROInventoryUserCount() As Integer Implements ISmartIMSService.CheckLicensePROInventoryUserCount
            Dim loc_message As IMessage = ___GetMessage()
            Try
                loc_message.InitializeRequestMessage(ClientChannel, "SmartIMSLibrary", Me.ActiveInterfaceName, "CheckLicensePROInventoryUserCount")
                loc_message.FinalizeMessage()
                ClientChannel.Dispatch(loc_message)
                Return loc_message.ReadInt32("Result")
            Finally
                ___ClearMessage(loc_message)
            End Try
        End Function

        ''' <summary>
        ''' The PRO Full count, returned unchanged from the reply.
        ''' </summary>
        Public Overridable Function CheckLicensePROFullUserCount() As Integer Implements ISmartIMSService.CheckLicensePROFullUserCount
            Dim loc_message As IMessage = ___GetMessage()
            Try
                loc_message.InitializeRequestMessage(ClientChannel, "SmartIMSLibrary", Me.ActiveInterfaceName, "CheckLicensePROFullUserCount")
                loc_message.FinalizeMessage()
                ClientChannel.Dispatch(loc_message)
                Return loc_message.ReadInt32("Result")
            Finally
                ___ClearMessage(loc_message)
            End Try
        End Function

        ''' <summary>
        ''' The first of the three ENT counts, a separate server method like the others in the grid.
        ''' </summary>
        Public Overridable Function CheckLicenseENTAccountingUserCount() As Integer Implements ISmartIMSService.CheckLicenseENTAccountingUserCount
            Dim loc_message As IMessage = ___GetMessage()
            Try
                loc_message.InitializeRequestMessage(ClientChannel, "SmartIMSLibrary", Me.ActiveInterfaceName, "CheckLicenseENTAccountingUserCount")
                loc_message.FinalizeMessage()
                ClientChannel.Dispatch(loc_message)
                Return loc_message.ReadInt32("Result")
            Finally
                ___ClearMessage(loc_message)
            End Try
        End Function

        ''' <summary>
        ''' The ENT inventory count, read as Int32.
        ''' </summary>
        Public Overridable Function CheckLicenseENTInventoryUserCount() As Integer Implements ISmartIMSService.CheckLicenseENTInventoryUserCount
            Dim loc_message As IMessage = ___GetMessage()
            Try
                loc_message.InitializeRequestMessage(ClientChannel, "SmartIMSLibrary", Me.ActiveInterfaceName, "CheckLicenseENTInventoryUserCount")
                loc_message.FinalizeMessage()
                ClientChannel.Dispatch(loc_message)
                Return loc_message.ReadInt32("Result")
            Finally
                ___ClearMessage(loc_message)
            End Try
        End Function

        ''' <summary>
        ''' The last of the nine STD, PRO and ENT counts. Reading the whole grid takes nine round
        ''' trips.
        ''' </summary>
        Public Overridable Function CheckLicenseENTFullUserCount() As Integer Implements ISmartIMSService.CheckLicenseENTFullUserCount
            Dim loc_message As IMessage = ___GetMessage()
            Try
                loc_message.InitializeRequestMessage(ClientChannel, "SmartIMSLibrary", Me.ActiveInterfaceName, "CheckLicenseENTFullUserCount")
                loc_message.FinalizeMessage()
                ClientChannel.Dispatch(loc_message)
                Return loc_message.ReadInt32("Result")
            Finally
                ___ClearMessage(loc_message)
            End Try
        End Function

        ''' <summary>
        ''' The module flags below are independent Boolean requests. Checking all of them means one
        ''' round trip per flag.
        ''' </summary>
        Public Overridable Function CheckProductAllow_Stock_Matrix() As Boolean Implements ISmartIMSService.CheckProductAllow_Stock_Matrix
            Dim loc_message As IMessage = ___GetMessage()
            Try
                loc_message.InitializeRequestMessage(ClientChannel, "SmartIMSLibrary", Me.ActiveInterfaceName, "CheckProductAllow_Stock_Matrix")
                loc_message.FinalizeMessage()
                ClientChannel.Dispatch(loc_message)
                ' Only True or False can come back. An undecided state has no separate value and
                ' reaches the caller as one of the two or as an exception.
                Return loc_message.ReadBoolean("Result")
            Finally
                ___ClearMessage(loc_message)
            End Try
        End Function

        ''' <summary>
        ''' A module flag that takes no argument, so it cannot be asked per item or per location.
        ''' </summary>
        Public Overridable Function CheckProductAllow_Serial_Number() As Boolean Implements ISmartIMSService.CheckProductAllow_Serial_Number
            Dim loc_message As IMessage = ___GetMessage()
            Try
                loc_message.InitializeRequestMessage(ClientChannel, "SmartIMSLibrary", Me.ActiveInterfaceName, "CheckProductAllow_Serial_Number")
                loc_message.FinalizeMessage()
                ClientChannel.Dispatch(loc_message)
                Return loc_message.ReadBoolean("Result")
            Finally
                ___ClearMessage(loc_message)
            End Try
        End Function

        ''' <summary>
        ''' A single Boolean for this module, read from its own reply.
        ''' </summary>
        Public Overridable Function CheckProductAllow_Subsidiary_Company() As Boolean Implements ISmartIMSService.CheckProductAllow_Subsidiary_Company
            Dim loc_message As IMessage = ___GetMessage()
            Try
                loc_message.InitializeRequestMessage(ClientChannel, "SmartIMSLibrary", Me.ActiveInterfaceName, "CheckProductAllow_Subsidiary_Company")
                loc_message.FinalizeMessage()
                ClientChannel.Dispatch(loc_message)
                Return loc_message.ReadBoolean("Result")
            Finally
                ___ClearMessage(loc_message)
            End Try
        End Function

        ''' <summary>
        ''' The first of two purchase-control flags. Each one is requested on its own.
        ''' </summary>
        Public Overridable Function CheckProductAllow_PurchaseGroupControl() As Boolean Implements ISmartIMSService.CheckProductAllow_PurchaseGroupControl
            Dim loc_message As IMessage = ___GetMessage()
            Try
                loc_message.InitializeRequestMessage(ClientChannel, "SmartIMSLibrary", Me.ActiveInterfaceName, "CheckProductAllow_PurchaseGroupControl")
                loc_message.FinalizeMessage()
                ClientChannel.Dispatch(loc_message)
                Return loc_message.ReadBoolean("Result")
            Finally
                ___ClearMessage(loc_message)
            End Try
        End Function

        ''' <summary>
        ''' Independent of CheckProductAllow_PurchaseGroupControl. The proxy does not make either
        ''' flag depend on the other.
        ''' </summary>
        Public Overridable Function CheckProductAllow_PurchaseRequestControl() As Boolean Implements ISmartIMSService.CheckProductAllow_PurchaseRequestControl
            Dim loc_message As IMessage = ___GetMessage()
            Try
                loc_message.InitializeRequestMessage(ClientChannel, "SmartIMSLibrary", Me.ActiveInterfaceName, "CheckProductAllow_PurchaseRequestControl")
                loc_message.FinalizeMessage()
                ClientChannel.Dispatch(loc_message)
                Return loc_message.ReadBoolean("Result")
            Finally
                ___ClearMessage(loc_message)
            End Try
        End Function

        ''' <summary>
        ''' A single Boolean from the server, with no parameters.
        ''' </summary>
        Public Overridable Function CheckProductAllow_LocationControl() As Boolean Implements ISmartIMSService.CheckProductAllow_LocationControl
            Dim loc_message As IMessage = ___GetMessage()
            Try
                loc_message.InitializeRequestMessage(ClientChannel, "SmartIMSLibrary", Me.ActiveInterfaceName, "CheckProductAllow_LocationControl")
                loc_message.FinalizeMessage()
                ClientChannel.Dispatch(loc_message)
                Return loc_message.ReadBoolean("Result")
            Finally
                ___ClearMessage(loc_message)
            End Try
        End Function

        ''' <summary>
        ''' One flag, one request. The value is not kept, so a later call asks again.
        ''' </summary>
        Public Overridable Function CheckProductAllow_AdvanceMultiCurrency() As Boolean Implements ISmartIMSService.CheckProductAllow_AdvanceMultiCurrency
            Dim loc_message As IMessage = ___GetMessage()
            Try
                loc_message.InitializeRequestMessage(ClientChannel, "SmartIMSLibrary", Me.ActiveInterfaceName, "CheckProductAllow_AdvanceMultiCurrency")
                loc_message.FinalizeMessage()
                ClientChannel.Dispatch(loc_message)
                Return loc_message.ReadBoolean("Result")
            Finally
                ___ClearMessage(loc_message)
            End Try
        End Function

        ''' <summary>
        ''' The first of the marketplace flags. Each channel and tier has its own parameterless
        ''' Boolean member.
        ''' </summary>
        Public Overridable Function CheckProductAllow_MarketplaceShopify() As Boolean Implements ISmartIMSService.CheckProductAllow_MarketplaceShopify
            Dim loc_message As IMessage = ___GetMessage()
            Try
                loc_message.InitializeRequestMessage(ClientChannel, "SmartIMSLibrary", Me.ActiveInterfaceName, "CheckProductAllow_MarketplaceShopify")
                loc_message.FinalizeMessage()
                ClientChannel.Dispatch(loc_message)
                Return loc_message.ReadBoolean("Result")
            Finally
                ___ClearMessage(loc_message)
            End Try
        End Function

        ''' <summary>
        ''' A marketplace flag read from its own reply, independent of the others.
        ''' </summary>
        Public Overridable Function CheckProductAllow_MarketplaceSmartShoppe() As Boolean Implements ISmartIMSService.CheckProductAllow_MarketplaceSmartShoppe
            Dim loc_message As IMessage = ___GetMessage()
            Try
                loc_message.InitializeRequestMessage(ClientChannel, "SmartIMSLibrary", Me.ActiveInterfaceName, "CheckProductAllow_MarketplaceSmartShoppe")
                loc_message.FinalizeMessage()
                ClientChannel.Dispatch(loc_message)
                Return loc_message.ReadBoolean("Result")
            Finally
                ___ClearMessage(loc_message)
            End Try
        End Function

        ''' <summary>
        ''' Separate request. Its answer does not affect, and is not affected by, the other
        ''' marketplace flags on this side.
        ''' </summary>
        Public Overridable Function CheckProductAllow_MarketplaceLazada() As Boolean Implements ISmartIMSService.CheckProductAllow_MarketplaceLazada
            Dim loc_message As IMessage = ___GetMessage()
            Try
                loc_message.InitializeRequestMessage(ClientChannel, "SmartIMSLibrary", Me.ActiveInterfaceName, "CheckProductAllow_MarketplaceLazada")
                loc_message.FinalizeMessage()
                ClientChannel.Dispatch(loc_message)
                Return loc_message.ReadBoolean("Result")
            Finally
                ___ClearMessage(loc_message)
            End Try
        End Function

        ''' <summary>
        ''' Another independent marketplace Boolean.
        ''' </summary>
        Public Overridable Function CheckProductAllow_MarketplaceShopee() As Boolean Implements ISmartIMSService.CheckProductAllow_MarketplaceShopee
            Dim loc_message As IMessage = ___GetMessage()
            Try
                loc_message.InitializeRequestMessage(ClientChannel, "SmartIMSLibrary", Me.ActiveInterfaceName, "CheckProductAllow_MarketplaceShopee")
                loc_message.FinalizeMessage()
                ClientChannel.Dispatch(loc_message)
                Return loc_message.ReadBoolean("Result")
            Finally
                ___ClearMessage(loc_message)
            End Try
        End Function

        ''' <summary>
        ''' The name string starts with digits after the Marketplace prefix. It is sent exactly as
        ''' written and must match the server spelling character for character.
        ''' </summary>
        Public Overridable Function CheckProductAllow_Marketplace11Street() As Boolean Implements ISmartIMSService.CheckProductAllow_Marketplace11Street
            Dim loc_message As IMessage = ___GetMessage()
            Try
                loc_message.InitializeRequestMessage(ClientChannel, "SmartIMSLibrary", Me.ActiveInterfaceName, "CheckProductAllow_Marketplace11Street")
                loc_message.FinalizeMessage()
                ClientChannel.Dispatch(loc_message)
                Return loc_message.ReadBoolean("Result")
            Finally
                ___ClearMessage(loc_message)
            End Try
        End Function

        ''' <summary>
        ''' A marketplace flag. It is separate from CheckProductAllow_SiteGiantERPSerialNumber and
        ''' from the SiteGiantERP store count, which are requested by other methods.
        ''' </summary>
        Public Overridable Function CheckProductAllow_MarketplaceSiteGiant() As Boolean Implements ISmartIMSService.CheckProductAllow_MarketplaceSiteGiant
            Dim loc_message As IMessage = ___GetMessage()
            Try
                loc_message.InitializeRequestMessage(ClientChannel, "SmartIMSLibrary", Me.ActiveInterfaceName, "CheckProductAllow_MarketplaceSiteGiant")
                loc_message.FinalizeMessage()
                ClientChannel.Dispatch(loc_message)
                Return loc_message.ReadBoolean("Result")
            Finally
                ___ClearMessage(loc_message)
            End Try
        End Function

        ''' <summary>
        ''' The online-store marketplace flag. Store counts and expiry dates for online stores come
        ''' from the CheckDynaMod members instead.
        ''' </summary>
        Public Overridable Function CheckProductAllow_MarketplaceOnlineStore() As Boolean Implements ISmartIMSService.CheckProductAllow_MarketplaceOnlineStore
            Dim loc_message As IMessage = ___GetMessage()
            Try
                loc_message.InitializeRequestMessage(ClientChannel, "SmartIMSLibrary", Me.ActiveInterfaceName, "CheckProductAllow_MarketplaceOnlineStore")
                loc_message.FinalizeMessage()
                ClientChannel.Dispatch(loc_message)
                Return loc_message.ReadBoolean("Result")
            Finally
                ___ClearMessage(loc_message)
            End Try
        End Function

        ''' <summary>
        ''' The first of three Shoppe2Go tier flags. Each tier is its own request, and the proxy
        ''' does not make one tier imply another.
        ''' </summary>
        Public Overridable Function CheckProductAllow_MarketplaceShoppe2GoBasic() As Boolean Implements ISmartIMSService.CheckProductAllow_MarketplaceShoppe2GoBasic
            Dim loc_message As IMessage = ___GetMessage()
            Try
                loc_message.InitializeRequestMessage(ClientChannel, "SmartIMSLibrary", Me.ActiveInterfaceName, "CheckProductAllow_MarketplaceShoppe2GoBasic")
                loc_message.FinalizeMessage()
                ClientChannel.Dispatch(loc_message)
                Return loc_message.ReadBoolean("Result")
            Finally
                ___ClearMessage(loc_message)
            End Try
        End Function

        ''' <summary>
        ''' The middle tier flag, read independently of the Basic and Premium flags.
        ''' </summary>
        Public Overridable Function CheckProductAllow_MarketplaceShoppe2GoPlus() As Boolean Implements ISmartIMSService.CheckProductAllow_MarketplaceShoppe2GoPlus
            Dim loc_message As IMessage = ___GetMessage()
            Try
                loc_message.InitializeRequestMessage(ClientChannel, "SmartIMSLibrary", Me.ActiveInterfaceName, "CheckProductAllow_MarketplaceShoppe2GoPlus")
                loc_message.FinalizeMessage()
                ClientChannel.Dispatch(loc_message)
                Return loc_message.ReadBoolean("Result")
            Finally
                ___ClearMessage(loc_message)
            End Try
        End Function

        ''' <summary>
        ''' The Premium tier flag. Reading all three tiers takes three round trips.
        ''' </summary>
        Public Overridable Function CheckProductAllow_MarketplaceShoppe2GoPremium() As Boolean Implements ISmartIMSService.CheckProductAllow_MarketplaceShoppe2GoPremium
            Dim loc_message As IMessage = ___GetMessage()
            Try
                loc_message.InitializeRequestMessage(ClientChannel, "SmartIMSLibrary", Me.ActiveInterfaceName, "CheckProductAllow_MarketplaceShoppe2GoPremium")
                loc_message.FinalizeMessage()
                ClientChannel.Dispatch(loc_message)
                Return loc_message.ReadBoolean("Result")
            Finally
                ___ClearMessage(loc_message)
            End Try
        End Function

        ''' <summary>
        ''' DatabaseFileName and ErrorMessage are outputs only. Their incoming values are never
        ''' written to the request, so whatever the caller passes in is ignored and then replaced
        ''' from the reply. If Dispatch throws, neither is assigned, and the caller's variables keep
        ''' their old contents.
        ''' </summary>
        Public Overridable Function BackupDatabase(ByVal ConnectionName As String, ByRef DatabaseFileName As String, ByRef ErrorMessage As String) As Boolean Implements ISmartIMSService.BackupDatabase
            Dim loc_message As IMessage = ___GetMessage()
            Try
                loc_message.InitializeRequestMessage(ClientChannel, "SmartIMSLibrary", Me.ActiveInterfaceName, "BackupDatabase")
                ' Only ConnectionName is written to the request. The two ByRef values never travel
                ' out, which is why they are read back by name only after Dispatch.
                loc_message.WriteAnsiString("ConnectionName", ConnectionName)
                loc_message.FinalizeMessage()
                ClientChannel.Dispatch(loc_message)
                ' The result goes to the function name instead of a Return so the method keeps
                ' running to the two ByRef reads below. A Return here would exit before
                ' DatabaseFileName and ErrorMessage are filled in, leaving the caller's variables
                ' unchanged.
                BackupDatabase = loc_message.ReadBoolean("Result")
                ' Output values are read by name after Result. Each name must match the server's
                ' parameter name exactly, or the read does not find the value.
                DatabaseFileName = loc_message.ReadAnsiString("DatabaseFileName")
                ' The reads happen in the order Result, DatabaseFileName, ErrorMessage. If one of
                ' the later reads throws, the exception reaches the caller in place of the Boolean
                ' that was already read.
                ErrorMessage = loc_message.ReadAnsiString("ErrorMessage")
            Finally
                ___ClearMessage(loc_message)
            End Try
        End Function

        ''' <summary>
        ''' Returned as ANSI text; the path is not checked or resolved on this machine.
        ''' </summary>
        Public Overridable Function DatabaseBackupDirectory() As String Implements ISmartIMSService.DatabaseBackupDirectory
            Dim loc_message As IMessage = ___GetMessage()
            Try
                loc_message.InitializeRequestMessage(ClientChannel, "SmartIMSLibrary", Me.ActiveInterfaceName, "DatabaseBackupDirectory")
                loc_message.FinalizeMessage()
                ClientChannel.Dispatch(loc_message)
                ' The directory string is read as ANSI. A path containing characters outside the
                ' code page may not come back as the server holds it.
                Return loc_message.ReadAnsiString("Result")
            Finally
                ___ClearMessage(loc_message)
            End Try
        End Function

        ''' <summary>
        ''' Progress is polled: each call is its own request, and the proxy keeps no state between
        ''' polls.
        ''' </summary>
        Public Overridable Function DatabaseBackupProgress() As Integer Implements ISmartIMSService.DatabaseBackupProgress
            Dim loc_message As IMessage = ___GetMessage()
            Try
                loc_message.InitializeRequestMessage(ClientChannel, "SmartIMSLibrary", Me.ActiveInterfaceName, "DatabaseBackupProgress")
                loc_message.FinalizeMessage()
                ClientChannel.Dispatch(loc_message)
                ' The progress value is a plain Int32. The proxy neither clamps it to a range nor
                ' checks that successive polls increase.
                Return loc_message.ReadInt32("Result")
            Finally
                ___ClearMessage(loc_message)
            End Try
        End Function

        ''' <summary>
        ''' Reads one TDynamodLicenseInfo value in a single reply, instead of one request per value
        ''' as the Check methods do.
        ''' </summary>
        Public Overridable Function GetDynamodLicenseInfo() As TDynamodLicenseInfo Implements ISmartIMSService.GetDynamodLicenseInfo
            Dim loc_message As IMessage = ___GetMessage()
            Try
                loc_message.InitializeRequestMessage(ClientChannel, "SmartIMSLibrary", Me.ActiveInterfaceName, "GetDynamodLicenseInfo")
                loc_message.FinalizeMessage()
                ClientChannel.Dispatch(loc_message)
                ' Read as a single structured value with Read and CType. If the server's declared
                ' type differs from TDynamodLicenseInfo, this read fails.
                Return CType(loc_message.Read("Result", GetType(TDynamodLicenseInfo), StreamingFormat.Default), TDynamodLicenseInfo)
            Finally
                ___ClearMessage(loc_message)
            End Try
        End Function

        ''' <summary>
        ''' Each DynaMod expiry date and store count is fetched by its own request, so a date and a
        ''' count can come from different moments.
        ''' </summary>
        Public Overridable Function CheckDynaMod_MarketPlace_ExpiryDate() As DateTime Implements ISmartIMSService.CheckDynaMod_MarketPlace_ExpiryDate
            Dim loc_message As IMessage = ___GetMessage()
            Try
                loc_message.InitializeRequestMessage(ClientChannel, "SmartIMSLibrary", Me.ActiveInterfaceName, "CheckDynaMod_MarketPlace_ExpiryDate")
                loc_message.FinalizeMessage()
                ClientChannel.Dispatch(loc_message)
                ' The MarketPlace expiry date. A DateTime always comes back, even if no
                ' marketplace module applies.
                Return loc_message.ReadDateTime("Result")
            Finally
                ___ClearMessage(loc_message)
            End Try
        End Function

        ''' <summary>
        ''' The store count for the same item as the expiry date above, read as Int32 from a
        ''' separate request.
        ''' </summary>
        Public Overridable Function CheckDynaMod_MarketPlace_StoreCount() As Integer Implements ISmartIMSService.CheckDynaMod_MarketPlace_StoreCount
            Dim loc_message As IMessage = ___GetMessage()
            Try
                loc_message.InitializeRequestMessage(ClientChannel, "SmartIMSLibrary", Me.ActiveInterfaceName, "CheckDynaMod_MarketPlace_StoreCount")
                loc_message.FinalizeMessage()
                ClientChannel.Dispatch(loc_message)
                Return loc_message.ReadInt32("Result")
            Finally
                ___ClearMessage(loc_message)
            End Try
        End Function

        ''' <summary>
        ''' The Online_Store expiry date, separate from the MarketPlace date although the two name
        ''' strings are similar.
        ''' </summary>
        Public Overridable Function CheckDynaMod_Online_Store_ExpiryDate() As DateTime Implements ISmartIMSService.CheckDynaMod_Online_Store_ExpiryDate
            Dim loc_message As IMessage = ___GetMessage()
            Try
                loc_message.InitializeRequestMessage(ClientChannel, "SmartIMSLibrary", Me.ActiveInterfaceName, "CheckDynaMod_Online_Store_ExpiryDate")
                loc_message.FinalizeMessage()
                ClientChannel.Dispatch(loc_message)
                Return loc_message.ReadDateTime("Result")
            Finally
                ___ClearMessage(loc_message)
            End Try
        End Function

        ''' <summary>
        ''' The Online_Store count. It is independent of the SiteGiantERP and O2OECommerce
        ''' online-store counts further down.
        ''' </summary>
        Public Overridable Function CheckDynaMod_Online_Store_StoreCount() As Integer Implements ISmartIMSService.CheckDynaMod_Online_Store_StoreCount
            Dim loc_message As IMessage = ___GetMessage()
            Try
                loc_message.InitializeRequestMessage(ClientChannel, "SmartIMSLibrary", Me.ActiveInterfaceName, "CheckDynaMod_Online_Store_StoreCount")
                loc_message.FinalizeMessage()
                ClientChannel.Dispatch(loc_message)
                Return loc_message.ReadInt32("Result")
            Finally
                ___ClearMessage(loc_message)
            End Try
        End Function

        ''' <summary>
        ''' A parameterless Boolean. The proxy only reads it and does not change its own behaviour
        ''' by it.
        ''' </summary>
        Public Overridable Function CheckShowLicenseInfo() As Boolean Implements ISmartIMSService.CheckShowLicenseInfo
            Dim loc_message As IMessage = ___GetMessage()
            Try
                loc_message.InitializeRequestMessage(ClientChannel, "SmartIMSLibrary", Me.ActiveInterfaceName, "CheckShowLicenseInfo")
                loc_message.FinalizeMessage()
                ClientChannel.Dispatch(loc_message)
                Return loc_message.ReadBoolean("Result")
            Finally
                ___ClearMessage(loc_message)
            End Try
        End Function

        ''' <summary>
        ''' The integration checks below come in pairs of a Boolean and an expiry date, fetched by
        ''' two requests. The pair can disagree if the licence changes between the calls.
        ''' </summary>
        Public Overridable Function CheckProductAllow_Adidas_Integration() As Boolean Implements ISmartIMSService.CheckProductAllow_Adidas_Integration
            Dim loc_message As IMessage = ___GetMessage()
            Try
                loc_message.InitializeRequestMessage(ClientChannel, "SmartIMSLibrary", Me.ActiveInterfaceName, "CheckProductAllow_Adidas_Integration")
                loc_message.FinalizeMessage()
                ClientChannel.Dispatch(loc_message)
                ' The integration flag of the first pair. Its expiry partner is requested next and
                ' separately.
                Return loc_message.ReadBoolean("Result")
            Finally
                ___ClearMessage(loc_message)
            End Try
        End Function

        ''' <summary>
        ''' The expiry half of the first integration pair, read as a DateTime and never Nothing.
        ''' </summary>
        Public Overridable Function CheckProductAllow_Adidas_Integration_Expiry_Date() As DateTime Implements ISmartIMSService.CheckProductAllow_Adidas_Integration_Expiry_Date
            Dim loc_message As IMessage = ___GetMessage()
            Try
                loc_message.InitializeRequestMessage(ClientChannel, "SmartIMSLibrary", Me.ActiveInterfaceName, "CheckProductAllow_Adidas_Integration_Expiry_Date")
                loc_message.FinalizeMessage()
                ClientChannel.Dispatch(loc_message)
                Return loc_message.ReadDateTime("Result")
            Finally
                ___ClearMessage(loc_message)
            End Try
        End Function

        ''' <summary>
        ''' Flag half of the second integration pair.
        ''' </summary>
        Public Overridable Function CheckProductAllow_Karl_Lagerfeld_Integration() As Boolean Implements ISmartIMSService.CheckProductAllow_Karl_Lagerfeld_Integration
            Dim loc_message As IMessage = ___GetMessage()
            Try
                loc_message.InitializeRequestMessage(ClientChannel, "SmartIMSLibrary", Me.ActiveInterfaceName, "CheckProductAllow_Karl_Lagerfeld_Integration")
                loc_message.FinalizeMessage()
                ClientChannel.Dispatch(loc_message)
                Return loc_message.ReadBoolean("Result")
            Finally
                ___ClearMessage(loc_message)
            End Try
        End Function

        ''' <summary>
        ''' The expiry date for the second integration pair, read from its own reply.
        ''' </summary>
        Public Overridable Function CheckProductAllow_Karl_Lagerfeld_Integration_Expiry_Date() As DateTime Implements ISmartIMSService.CheckProductAllow_Karl_Lagerfeld_Integration_Expiry_Date
            Dim loc_message As IMessage = ___GetMessage()
            Try
                loc_message.InitializeRequestMessage(ClientChannel, "SmartIMSLibrary", Me.ActiveInterfaceName, "CheckProductAllow_Karl_Lagerfeld_Integration_Expiry_Date")
                loc_message.FinalizeMessage()
                ClientChannel.Dispatch(loc_message)
                Return loc_message.ReadDateTime("Result")
            Finally
                ___ClearMessage(loc_message)
            End Try
        End Function

        ''' <summary>
        ''' The flag half of a pair whose name string contains a lower-case single letter. The
        ''' string is sent as written and must match the server's spelling exactly, case included.
        ''' </summary>
        Public Overridable Function CheckProductAllow_i_Bank_Integration() As Boolean Implements ISmartIMSService.CheckProductAllow_i_Bank_Integration
            Dim loc_message As IMessage = ___GetMessage()
            Try
                loc_message.InitializeRequestMessage(ClientChannel, "SmartIMSLibrary", Me.ActiveInterfaceName, "CheckProductAllow_i_Bank_Integration")
                loc_message.FinalizeMessage()
                ClientChannel.Dispatch(loc_message)
                Return loc_message.ReadBoolean("Result")
            Finally
                ___ClearMessage(loc_message)
            End Try
        End Function

        ''' <summary>
        ''' Expiry date for the pair above.
        ''' </summary>
        Public Overridable Function CheckProductAllow_i_Bank_Integration_Expiry_Date() As DateTime Implements ISmartIMSService.CheckProductAllow_i_Bank_Integration_Expiry_Date
            Dim loc_message As IMessage = ___GetMessage()
            Try
                loc_message.InitializeRequestMessage(ClientChannel, "SmartIMSLibrary", Me.ActiveInterfaceName, "CheckProductAllow_i_Bank_Integration_Expiry_Date")
                loc_message.FinalizeMessage()
                ClientChannel.Dispatch(loc_message)
                Return loc_message.ReadDateTime("Result")
            Finally
                ___ClearMessage(loc_message)
            End Try
        End Function

        ''' <summary>
        ''' The flag half of another pair. Its name contains SQL, but it only reads a Boolean and
        ''' runs no SQL.
        ''' </summary>
        Public Overridable Function CheckProductAllow_SQL_Accounting_Integration() As Boolean Implements ISmartIMSService.CheckProductAllow_SQL_Accounting_Integration
            Dim loc_message As IMessage = ___GetMessage()
            Try
                loc_message.InitializeRequestMessage(ClientChannel, "SmartIMSLibrary", Me.ActiveInterfaceName, "CheckProductAllow_SQL_Accounting_Integration")
                loc_message.FinalizeMessage()
                ClientChannel.Dispatch(loc_message)
                Return loc_message.ReadBoolean("Result")
            Finally
                ___ClearMessage(loc_message)
            End Try
        End Function

        ''' <summary>
        ''' The expiry half of the pair above.
        ''' </summary>
        Public Overridable Function CheckProductAllow_SQL_Accounting_Integration_Expiry_Date() As DateTime Implements ISmartIMSService.CheckProductAllow_SQL_Accounting_Integration_Expiry_Date
            Dim loc_message As IMessage = ___GetMessage()
            Try
                loc_message.InitializeRequestMessage(ClientChannel, "SmartIMSLibrary", Me.ActiveInterfaceName, "CheckProductAllow_SQL_Accounting_Integration_Expiry_Date")
                loc_message.FinalizeMessage()
                ClientChannel.Dispatch(loc_message)
                Return loc_message.ReadDateTime("Result")
            Finally
                ___ClearMessage(loc_message)
            End Try
        End Function

        ''' <summary>
        ''' The flag half of the WMS_BCS pair.
        ''' </summary>
        Public Overridable Function CheckProductAllow_WMS_BCS_Integration() As Boolean Implements ISmartIMSService.CheckProductAllow_WMS_BCS_Integration
            Dim loc_message As IMessage = ___GetMessage()
            Try
                loc_message.InitializeRequestMessage(ClientChannel, "SmartIMSLibrary", Me.ActiveInterfaceName, "CheckProductAllow_WMS_BCS_Integration")
                loc_message.FinalizeMessage()
                ClientChannel.Dispatch(loc_message)
                Return loc_message.ReadBoolean("Result")
            Finally
                ___ClearMessage(loc_message)
            End Try
        End Function

        ''' <summary>
        ''' The expiry half of the WMS_BCS pair, a separate round trip from its flag.
        ''' </summary>
        Public Overridable Function CheckProductAllow_WMS_BCS_Integration_Expiry_Date() As DateTime Implements ISmartIMSService.CheckProductAllow_WMS_BCS_Integration_Expiry_Date
            Dim loc_message As IMessage = ___GetMessage()
            Try
                loc_message.InitializeRequestMessage(ClientChannel, "SmartIMSLibrary", Me.ActiveInterfaceName, "CheckProductAllow_WMS_BCS_Integration_Expiry_Date")
                loc_message.FinalizeMessage()
                ClientChannel.Dispatch(loc_message)
                Return loc_message.ReadDateTime("Result")
            Finally
                ___ClearMessage(loc_message)
            End Try
        End Function

        ''' <summary>
        ''' The flag for the Web API feature. No endpoint or key comes back, only a Boolean.
        ''' </summary>
        Public Overridable Function CheckProductAllow_Web_API() As Boolean Implements ISmartIMSService.CheckProductAllow_Web_API
            Dim loc_message As IMessage = ___GetMessage()
            Try
                loc_message.InitializeRequestMessage(ClientChannel, "SmartIMSLibrary", Me.ActiveInterfaceName, "CheckProductAllow_Web_API")
                loc_message.FinalizeMessage()
                ClientChannel.Dispatch(loc_message)
                Return loc_message.ReadBoolean("Result")
            Finally
                ___ClearMessage(loc_message)
            End Try
        End Function

        ''' <summary>
        ''' The Web API expiry date, read as a DateTime.
        ''' </summary>
        Public Overridable Function CheckProductAllow_Web_API_Expiry_Date() As DateTime Implements ISmartIMSService.CheckProductAllow_Web_API_Expiry_Date
            Dim loc_message As IMessage = ___GetMessage()
            Try
                loc_message.InitializeRequestMessage(ClientChannel, "SmartIMSLibrary", Me.ActiveInterfaceName, "CheckProductAllow_Web_API_Expiry_Date")
                loc_message.FinalizeMessage()
                ClientChannel.Dispatch(loc_message)
                Return loc_message.ReadDateTime("Result")
            Finally
                ___ClearMessage(loc_message)
            End Try
        End Function

        ''' <summary>
        ''' The flag half of the pair whose expiry name string is shorter.
        ''' </summary>
        Public Overridable Function CheckProductAllow_AutoCount_Integration() As Boolean Implements ISmartIMSService.CheckProductAllow_AutoCount_Integration
            Dim loc_message As IMessage = ___GetMessage()
            Try
                loc_message.InitializeRequestMessage(ClientChannel, "SmartIMSLibrary", Me.ActiveInterfaceName, "CheckProductAllow_AutoCount_Integration")
                loc_message.FinalizeMessage()
                ClientChannel.Dispatch(loc_message)
                Return loc_message.ReadBoolean("Result")
            Finally
                ___ClearMessage(loc_message)
            End Try
        End Function

        ''' <summary>
        ''' The name string ends in _Expiry_Date without _Integration, unlike its partner's name.
        ''' The string must be kept as written for the server to find the method.
        ''' </summary>
        Public Overridable Function CheckProductAllow_AutoCount_Expiry_Date() As DateTime Implements ISmartIMSService.CheckProductAllow_AutoCount_Expiry_Date
            Dim loc_message As IMessage = ___GetMessage()
            Try
                loc_message.InitializeRequestMessage(ClientChannel, "SmartIMSLibrary", Me.ActiveInterfaceName, "CheckProductAllow_AutoCount_Expiry_Date")
                loc_message.FinalizeMessage()
                ClientChannel.Dispatch(loc_message)
                Return loc_message.ReadDateTime("Result")
            Finally
                ___ClearMessage(loc_message)
            End Try
        End Function

        ''' <summary>
        ''' A Boolean with no expiry partner.
        ''' </summary>
        Public Overridable Function CheckProductAllow_BatchEmail() As Boolean Implements ISmartIMSService.CheckProductAllow_BatchEmail
            Dim loc_message As IMessage = ___GetMessage()
            Try
                loc_message.InitializeRequestMessage(ClientChannel, "SmartIMSLibrary", Me.ActiveInterfaceName, "CheckProductAllow_BatchEmail")
                loc_message.FinalizeMessage()
                ClientChannel.Dispatch(loc_message)
                Return loc_message.ReadBoolean("Result")
            Finally
                ___ClearMessage(loc_message)
            End Try
        End Function

        ''' <summary>
        ''' The plain Business_Intelligence_Plus flag. Its Standard and Enterprise variants are
        ''' separate members with their own dates.
        ''' </summary>
        Public Overridable Function CheckProductAllow_Business_Intelligence_Plus() As Boolean Implements ISmartIMSService.CheckProductAllow_Business_Intelligence_Plus
            Dim loc_message As IMessage = ___GetMessage()
            Try
                loc_message.InitializeRequestMessage(ClientChannel, "SmartIMSLibrary", Me.ActiveInterfaceName, "CheckProductAllow_Business_Intelligence_Plus")
                loc_message.FinalizeMessage()
                ClientChannel.Dispatch(loc_message)
                Return loc_message.ReadBoolean("Result")
            Finally
                ___ClearMessage(loc_message)
            End Try
        End Function

        ''' <summary>
        ''' Expiry for the plain Business_Intelligence_Plus flag, distinct from the Standard and
        ''' Enterprise expiry dates.
        ''' </summary>
        Public Overridable Function CheckProductAllow_Business_Intelligence_Plus_Expiry_Date() As DateTime Implements ISmartIMSService.CheckProductAllow_Business_Intelligence_Plus_Expiry_Date
            Dim loc_message As IMessage = ___GetMessage()
            Try
                loc_message.InitializeRequestMessage(ClientChannel, "SmartIMSLibrary", Me.ActiveInterfaceName, "CheckProductAllow_Business_Intelligence_Plus_Expiry_Date")
                loc_message.FinalizeMessage()
                ClientChannel.Dispatch(loc_message)
                Return loc_message.ReadDateTime("Result")
            Finally
                ___ClearMessage(loc_message)
            End Try
        End Function

        ''' <summary>
        ''' A single Boolean with no date partner.
        ''' </summary>
        Public Overridable Function CheckProductAllow_PriceBook() As Boolean Implements ISmartIMSService.CheckProductAllow_PriceBook
            Dim loc_message As IMessage = ___GetMessage()
            Try
                loc_message.InitializeRequestMessage(ClientChannel, "SmartIMSLibrary", Me.ActiveInterfaceName, "CheckProductAllow_PriceBook")
                loc_message.FinalizeMessage()
                ClientChannel.Dispatch(loc_message)
                Return loc_message.ReadBoolean("Result")
            Finally
                ___ClearMessage(loc_message)
            End Try
        End Function

        ''' <summary>
        ''' The Standard variant flag. The proxy does not link it to the plain or Enterprise flags.
        ''' </summary>
        Public Overridable Function CheckProductAllow_Business_Intelligence_Plus_Standard() As Boolean Implements ISmartIMSService.CheckProductAllow_Business_Intelligence_Plus_Standard
            Dim loc_message As IMessage = ___GetMessage()
            Try
                loc_message.InitializeRequestMessage(ClientChannel, "SmartIMSLibrary", Me.ActiveInterfaceName, "CheckProductAllow_Business_Intelligence_Plus_Standard")
                loc_message.FinalizeMessage()
                ClientChannel.Dispatch(loc_message)
                Return loc_message.ReadBoolean("Result")
            Finally
                ___ClearMessage(loc_message)
            End Try
        End Function

        ''' <summary>
        ''' Expiry for the Standard variant, requested separately.
        ''' </summary>
        Public Overridable Function CheckProductAllow_Business_Intelligence_Plus_Standard_Expiry_Date() As DateTime Implements ISmartIMSService.CheckProductAllow_Business_Intelligence_Plus_Standard_Expiry_Date
            Dim loc_message As IMessage = ___GetMessage()
            Try
                loc_message.InitializeRequestMessage(ClientChannel, "SmartIMSLibrary", Me.ActiveInterfaceName, "CheckProductAllow_Business_Intelligence_Plus_Standard_Expiry_Date")
                loc_message.FinalizeMessage()
                ClientChannel.Dispatch(loc_message)
                Return loc_message.ReadDateTime("Result")
            Finally
                ___ClearMessage(loc_message)
            End Try
        End Function

        ''' <summary>
        ''' The Enterprise variant flag, read on its own.
        ''' </summary>
        Public Overridable Function CheckProductAllow_Business_Intelligence_Plus_Enterprise() As Boolean Implements ISmartIMSService.CheckProductAllow_Business_Intelligence_Plus_Enterprise
            Dim loc_message As IMessage = ___GetMessage()
            Try
                loc_message.InitializeRequestMessage(ClientChannel, "SmartIMSLibrary", Me.ActiveInterfaceName, "CheckProductAllow_Business_Intelligence_Plus_Enterprise")
                loc_message.FinalizeMessage()
                ClientChannel.Dispatch(loc_message)
                Return loc_message.ReadBoolean("Result")
            Finally
                ___ClearMessage(loc_message)
            End Try
        End Function

        ''' <summary>
        ''' The Enterprise expiry date, the last of the three Business_Intelligence_Plus dates.
        ''' </summary>
        Public Overridable Function CheckProductAllow_Business_Intelligence_Plus_Enterprise_Expiry_Date() As DateTime Implements ISmartIMSService.CheckProductAllow_Business_Intelligence_Plus_Enterprise_Expiry_Date
            Dim loc_message As IMessage = ___GetMessage()
            Try
                loc_message.InitializeRequestMessage(ClientChannel, "SmartIMSLibrary", Me.ActiveInterfaceName, "CheckProductAllow_Business_Intelligence_Plus_Enterprise_Expiry_Date")
                loc_message.FinalizeMessage()
                ClientChannel.Dispatch(loc_message)
                Return loc_message.ReadDateTime("Result")
            Finally
                ___ClearMessage(loc_message)
            End Try
        End Function

        ''' <summary>
        ''' A plain module flag from its own request.
        ''' </summary>
        Public Overridable Function CheckProductAllow_Extended_Field() As Boolean Implements ISmartIMSService.CheckProductAllow_Extended_Field
            Dim loc_message As IMessage = ___GetMessage()
            Try
                loc_message.InitializeRequestMessage(ClientChannel, "SmartIMSLibrary", Me.ActiveInterfaceName, "CheckProductAllow_Extended_Field")
                loc_message.FinalizeMessage()
                ClientChannel.Dispatch(loc_message)
                Return loc_message.ReadBoolean("Result")
            Finally
                ___ClearMessage(loc_message)
            End Try
        End Function

        ''' <summary>
        ''' One Boolean, with no date or further detail.
        ''' </summary>
        Public Overridable Function CheckProductAllow_OEM() As Boolean Implements ISmartIMSService.CheckProductAllow_OEM
            Dim loc_message As IMessage = ___GetMessage()
            Try
                loc_message.InitializeRequestMessage(ClientChannel, "SmartIMSLibrary", Me.ActiveInterfaceName, "CheckProductAllow_OEM")
                loc_message.FinalizeMessage()
                ClientChannel.Dispatch(loc_message)
                Return loc_message.ReadBoolean("Result")
            Finally
                ___ClearMessage(loc_message)
            End Try
        End Function

        ''' <summary>
        ''' A flag separate from the SiteGiantERP store count and expiry, which come from
        ''' CheckDynaMod members.
        ''' </summary>
        Public Overridable Function CheckProductAllow_SiteGiantERPSerialNumber() As Boolean Implements ISmartIMSService.CheckProductAllow_SiteGiantERPSerialNumber
            Dim loc_message As IMessage = ___GetMessage()
            Try
                loc_message.InitializeRequestMessage(ClientChannel, "SmartIMSLibrary", Me.ActiveInterfaceName, "CheckProductAllow_SiteGiantERPSerialNumber")
                loc_message.FinalizeMessage()
                ClientChannel.Dispatch(loc_message)
                Return loc_message.ReadBoolean("Result")
            Finally
                ___ClearMessage(loc_message)
            End Try
        End Function

        ''' <summary>
        ''' A module flag; each call asks the server afresh.
        ''' </summary>
        Public Overridable Function CheckProductAllow_Meter_Reading() As Boolean Implements ISmartIMSService.CheckProductAllow_Meter_Reading
            Dim loc_message As IMessage = ___GetMessage()
            Try
                loc_message.InitializeRequestMessage(ClientChannel, "SmartIMSLibrary", Me.ActiveInterfaceName, "CheckProductAllow_Meter_Reading")
                loc_message.FinalizeMessage()
                ClientChannel.Dispatch(loc_message)
                Return loc_message.ReadBoolean("Result")
            Finally
                ___ClearMessage(loc_message)
            End Try
        End Function

        ''' <summary>
        ''' One Boolean. It is independent of CheckProductAllow_Serial_Number although both concern
        ''' item tracking by name.
        ''' </summary>
        Public Overridable Function CheckProductAllow_Batch_Number() As Boolean Implements ISmartIMSService.CheckProductAllow_Batch_Number
            Dim loc_message As IMessage = ___GetMessage()
            Try
                loc_message.InitializeRequestMessage(ClientChannel, "SmartIMSLibrary", Me.ActiveInterfaceName, "CheckProductAllow_Batch_Number")
                loc_message.FinalizeMessage()
                ClientChannel.Dispatch(loc_message)
                Return loc_message.ReadBoolean("Result")
            Finally
                ___ClearMessage(loc_message)
            End Try
        End Function

        ''' <summary>
        ''' A single module flag, read from its own reply.
        ''' </summary>
        Public Overridable Function CheckProductAllow_Workshop() As Boolean Implements ISmartIMSService.CheckProductAllow_Workshop
            Dim loc_message As IMessage = ___GetMessage()
            Try
                loc_message.InitializeRequestMessage(ClientChannel, "SmartIMSLibrary", Me.ActiveInterfaceName, "CheckProductAllow_Workshop")
                loc_message.FinalizeMessage()
                ClientChannel.Dispatch(loc_message)
                Return loc_message.ReadBoolean("Result")
            Finally
                ___ClearMessage(loc_message)
            End Try
        End Function

        ''' <summary>
        ''' A parameterless Boolean.
        ''' </summary>
        Public Overridable Function CheckProductAllow_Warranty() As Boolean Implements ISmartIMSService.CheckProductAllow_Warranty
            Dim loc_message As IMessage = ___GetMessage()
            Try
                loc_message.InitializeRequestMessage(ClientChannel, "SmartIMSLibrary", Me.ActiveInterfaceName, "CheckProductAllow_Warranty")
                loc_message.FinalizeMessage()
                ClientChannel.Dispatch(loc_message)
                Return loc_message.ReadBoolean("Result")
            Finally
                ___ClearMessage(loc_message)
            End Try
        End Function

        ''' <summary>
        ''' The last single module flag before the remaining DynaMod pairs.
        ''' </summary>
        Public Overridable Function CheckProductAllow_Advance_Cost() As Boolean Implements ISmartIMSService.CheckProductAllow_Advance_Cost
            Dim loc_message As IMessage = ___GetMessage()
            Try
                loc_message.InitializeRequestMessage(ClientChannel, "SmartIMSLibrary", Me.ActiveInterfaceName, "CheckProductAllow_Advance_Cost")
                loc_message.FinalizeMessage()
                ClientChannel.Dispatch(loc_message)
                Return loc_message.ReadBoolean("Result")
            Finally
                ___ClearMessage(loc_message)
            End Try
        End Function

        ''' <summary>
        ''' In this pair the count is requested before the date, but each is still its own round
        ''' trip, so the order only matters to a reader.
        ''' </summary>
        Public Overridable Function CheckDynaMod_Online_Store_SiteGiantERP_StoreCount() As Integer Implements ISmartIMSService.CheckDynaMod_Online_Store_SiteGiantERP_StoreCount
            Dim loc_message As IMessage = ___GetMessage()
            Try
                loc_message.InitializeRequestMessage(ClientChannel, "SmartIMSLibrary", Me.ActiveInterfaceName, "CheckDynaMod_Online_Store_SiteGiantERP_StoreCount")
                loc_message.FinalizeMessage()
                ClientChannel.Dispatch(loc_message)
                Return loc_message.ReadInt32("Result")
            Finally
                ___ClearMessage(loc_message)
            End Try
        End Function

        ''' <summary>
        ''' The expiry date for the SiteGiantERP online store, separate from its count.
        ''' </summary>
        Public Overridable Function CheckDynaMod_Online_Store_SiteGiantERP_ExpiryDate() As DateTime Implements ISmartIMSService.CheckDynaMod_Online_Store_SiteGiantERP_ExpiryDate
            Dim loc_message As IMessage = ___GetMessage()
            Try
                loc_message.InitializeRequestMessage(ClientChannel, "SmartIMSLibrary", Me.ActiveInterfaceName, "CheckDynaMod_Online_Store_SiteGiantERP_ExpiryDate")
                loc_message.FinalizeMessage()
                ClientChannel.Dispatch(loc_message)
                Return loc_message.ReadDateTime("Result")
            Finally
                ___ClearMessage(loc_message)
            End Try
        End Function

        ''' <summary>
        ''' The O2OECommerce online-store count, read as Int32.
        ''' </summary>
        Public Overridable Function CheckDynaMod_Online_Store_O2OECommerce_StoreCount() As Integer Implements ISmartIMSService.CheckDynaMod_Online_Store_O2OECommerce_StoreCount
            Dim loc_message As IMessage = ___GetMessage()
            Try
                loc_message.InitializeRequestMessage(ClientChannel, "SmartIMSLibrary", Me.ActiveInterfaceName, "CheckDynaMod_Online_Store_O2OECommerce_StoreCount")
                loc_message.FinalizeMessage()
                ClientChannel.Dispatch(loc_message)
                Return loc_message.ReadInt32("Result")
            Finally
                ___ClearMessage(loc_message)
            End Try
        End Function

        ''' <summary>
        ''' The O2OECommerce expiry date, read independently of the count above.
        ''' </summary>
        Public Overridable Function CheckDynaMod_Online_Store_O2OECommerce_ExpiryDate() As DateTime Implements ISmartIMSService.CheckDynaMod_Online_Store_O2OECommerce_ExpiryDate
            Dim loc_message As IMessage = ___GetMessage()
            Try
                loc_message.InitializeRequestMessage(ClientChannel, "SmartIMSLibrary", Me.ActiveInterfaceName, "CheckDynaMod_Online_Store_O2OECommerce_ExpiryDate")
                loc_message.FinalizeMessage()
                ClientChannel.Dispatch(loc_message)
                Return loc_message.ReadDateTime("Result")
            Finally
                ___ClearMessage(loc_message)
            End Try
        End Function

        ''' <summary>
        ''' The Price_Checker store count. It is not related to the online-store counts on this
        ''' side.
        ''' </summary>
        Public Overridable Function CheckDynaMod_Price_Checker_StoreCount() As Integer Implements ISmartIMSService.CheckDynaMod_Price_Checker_StoreCount
            Dim loc_message As IMessage = ___GetMessage()
            Try
                loc_message.InitializeRequestMessage(ClientChannel, "SmartIMSLibrary", Me.ActiveInterfaceName, "CheckDynaMod_Price_Checker_StoreCount")
                loc_message.FinalizeMessage()
                ClientChannel.Dispatch(loc_message)
                Return loc_message.ReadInt32("Result")
            Finally
                ___ClearMessage(loc_message)
            End Try
        End Function

        ''' <summary>
        ''' The Price_Checker expiry date, the last of the DynaMod pairs.
        ''' </summary>
        Public Overridable Function CheckDynaMod_Price_Checker_ExpiryDate() As DateTime Implements ISmartIMSService.CheckDynaMod_Price_Checker_ExpiryDate
            Dim loc_message As IMessage = ___GetMessage()
            Try
                loc_message.InitializeRequestMessage(ClientChannel, "SmartIMSLibrary", Me.ActiveInterfaceName, "CheckDynaMod_Price_Checker_ExpiryDate")
                loc_message.FinalizeMessage()
                ClientChannel.Dispatch(loc_message)
                Return loc_message.ReadDateTime("Result")
            Finally
                ___ClearMessage(loc_message)
            End Try
        End Function

        ''' <summary>
        ''' The date is read from the server's reply, so it can differ from the local clock. Each
        ''' call costs one round trip.
        ''' </summary>
        Public Overridable Function GetServerDate() As DateTime Implements ISmartIMSService.GetServerDate
            Dim loc_message As IMessage = ___GetMessage()
            Try
                loc_message.InitializeRequestMessage(ClientChannel, "SmartIMSLibrary", Me.ActiveInterfaceName, "GetServerDate")
                loc_message.FinalizeMessage()
                ClientChannel.Dispatch(loc_message)
                ' Read with ReadDateTime like the licence dates. The value reflects the server's
                ' clock when it built the reply, not when the caller uses it.
                Return loc_message.ReadDateTime("Result")
            Finally
                ___ClearMessage(loc_message)
            End Try
        End Function

        ''' <summary>
        ''' This form sends only the SQL text; no connection string, record limit or schema flag is
        ''' passed.
        ''' </summary>
        Public Overridable Function CustomSQLGetDataset(ByVal aSQLText As String) As Binary Implements ISmartIMSService.CustomSQLGetDataset
            Dim loc_message As IMessage = ___GetMessage()
            Try
                loc_message.InitializeRequestMessage(ClientChannel, "SmartIMSLibrary", Me.ActiveInterfaceName, "CustomSQLGetDataset")
                ' The only input is the SQL text, sent as UTF-8 like the other SQL members.
                loc_message.WriteUtf8String("aSQLText", aSQLText)
                loc_message.FinalizeMessage()
                ClientChannel.Dispatch(loc_message)
                Return CType(loc_message.Read("Result", GetType(Binary), StreamingFormat.Default), Binary)
            Finally
                ___ClearMessage(loc_message)
            End Try
        End Function

        ''' <summary>
        ''' Returns the company information as an XmlNode read from a single reply.
        ''' </summary>
        Public Overridable Function CheckCompanyInfo() As System.Xml.XmlNode Implements ISmartIMSService.CheckCompanyInfo
            Dim loc_message As IMessage = ___GetMessage()
            Try
                loc_message.InitializeRequestMessage(ClientChannel, "SmartIMSLibrary", Me.ActiveInterfaceName, "CheckCompanyInfo")
                loc_message.FinalizeMessage()
                ClientChannel.Dispatch(loc_message)
                ' ReadXml gives an XmlNode. Which company fields it holds is set by the server,
                ' not fixed by this proxy.
                Return loc_message.ReadXml("Result")
            Finally
                ___ClearMessage(loc_message)
            End Try
        End Function

        ''' <summary>
        ''' Sends buyer registration, contact and address details for the one document named by
        ''' DocumentType and DocumentNumber, and returns the server's Boolean result.
        ''' </summary>
        Public Overridable Function DoEInvoiceUpdateBuyerInfo(ByVal DocumentType As String, ByVal DocumentNumber As String, ByVal EInvoiceRegName As String, ByVal EInvoiceRegTIN As String, ByVal EInvoiceRegNumber As String, ByVal EInvoiceIsMalaysian As String, ByVal EInvoiceRegType As String, ByVal EInvoiceRegNumber_NRIC As String, ByVal EInvoiceRegNumber_PASSPORT As String, ByVal EInvoiceRegNumber_BRN As String, ByVal EInvoiceRegNumber_ARMY As String, ByVal EInvoiceRegSSTNumber As String, ByVal EInvoiceRegEmail As String, ByVal EInvoiceRegContactNumber As String, ByVal EInvoiceAddressLine0 As String, ByVal EInvoiceAddressLine1 As String, ByVal EInvoiceAddressLine2 As String, ByVal EInvoiceAddressPostalZone As String, ByVal EInvoiceAddressCityName As String, ByVal AcEInvoiceAddressStateID As String, ByVal AcEInvoiceAddressCountryID As String) As Boolean Implements ISmartIMSService.DoEInvoiceUpdateBuyerInfo
            Dim loc_message As IMessage = ___GetMessage()
            Try
                ' This method has its own name string. The buyer fields travel only in this
                ' request and are not read back, since the reply is just a Boolean.
                loc_message.InitializeRequestMessage(ClientChannel, "SmartIMSLibrary", Me.ActiveInterfaceName, "DoEInvoiceUpdateBuyerInfo")
                ' Twenty-one values are written in the exact order of the server declaration. All
                ' are ANSI strings, so the buyer name, address and email carry only characters of
                ' the ANSI code page in use. Empty values are sent as they are, because the proxy
                ' does no validation.
                loc_message.WriteAnsiString("DocumentType", DocumentType)
                ' DocumentType is written first and DocumentNumber second. Together they pick the
                ' one document the server updates.
                loc_message.WriteAnsiString("DocumentNumber", DocumentNumber)
                loc_message.WriteAnsiString("EInvoiceRegName", EInvoiceRegName)
                ' The tax identification number goes as text, so leading zeros and letters
                ' survive.
                loc_message.WriteAnsiString("EInvoiceRegTIN", EInvoiceRegTIN)
                loc_message.WriteAnsiString("EInvoiceRegNumber", EInvoiceRegNumber)
                ' This flag travels as a string, not a Boolean. The values it accepts are set by
                ' the server.
                loc_message.WriteAnsiString("EInvoiceIsMalaysian", EInvoiceIsMalaysian)
                loc_message.WriteAnsiString("EInvoiceRegType", EInvoiceRegType)
                ' Separate identification numbers are written for each kind: NRIC, PASSPORT, BRN
                ' and ARMY. The proxy does not check which one matches EInvoiceRegType.
                loc_message.WriteAnsiString("EInvoiceRegNumber_NRIC", EInvoiceRegNumber_NRIC)
                loc_message.WriteAnsiString("EInvoiceRegNumber_PASSPORT", EInvoiceRegNumber_PASSPORT)
                loc_message.WriteAnsiString("EInvoiceRegNumber_BRN", EInvoiceRegNumber_BRN)
                loc_message.WriteAnsiString("EInvoiceRegNumber_ARMY", EInvoiceRegNumber_ARMY)
                ' Written as ANSI text with no format check.
                loc_message.WriteAnsiString("EInvoiceRegSSTNumber", EInvoiceRegSSTNumber)
                loc_message.WriteAnsiString("EInvoiceRegEmail", EInvoiceRegEmail)
                loc_message.WriteAnsiString("EInvoiceRegContactNumber", EInvoiceRegContactNumber)
                ' The address is split into three lines numbered 0, 1 and 2. Each goes as a
                ' separate string, even when empty.
                loc_message.WriteAnsiString("EInvoiceAddressLine0", EInvoiceAddressLine0)
                loc_message.WriteAnsiString("EInvoiceAddressLine1", EInvoiceAddressLine1)
                loc_message.WriteAnsiString("EInvoiceAddressLine2", EInvoiceAddressLine2)
                loc_message.WriteAnsiString("EInvoiceAddressPostalZone", EInvoiceAddressPostalZone)
                loc_message.WriteAnsiString("EInvoiceAddressCityName", EInvoiceAddressCityName)
                ' The state and country go as IDs, not names. The server maps them, and the proxy
                ' sends them as given.
                loc_message.WriteAnsiString("AcEInvoiceAddressStateID", AcEInvoiceAddressStateID)
                loc_message.WriteAnsiString("AcEInvoiceAddressCountryID", AcEInvoiceAddressCountryID)
                loc_message.FinalizeMessage()
                ClientChannel.Dispatch(loc_message)
                ' Only a Boolean comes back. The buyer data the server stored is not echoed, so
                ' confirming it needs another read.
                Return loc_message.ReadBoolean("Result")
            Finally
                ___ClearMessage(loc_message)
            End Try
        End Function

        ''' <summary>
        ''' Returns the report data for one document as Binary without decoding it.
        ''' </summary>
        Public Overridable Function DoEInvoiceGetEInvoiceReportData(ByVal DocumentType As String, ByVal DocumentNumber As String) As Binary Implements ISmartIMSService.DoEInvoiceGetEInvoiceReportData
            Dim loc_message As IMessage = ___GetMessage()
            Try
                loc_message.InitializeRequestMessage(ClientChannel, "SmartIMSLibrary", Me.ActiveInterfaceName, "DoEInvoiceGetEInvoiceReportData")
                ' The two key strings are written in the same order as in the other document
                ' members.
                loc_message.WriteAnsiString("DocumentType", DocumentType)
                loc_message.WriteAnsiString("DocumentNumber", DocumentNumber)
                loc_message.FinalizeMessage()
                ClientChannel.Dispatch(loc_message)
                Return CType(loc_message.Read("Result", GetType(Binary), StreamingFormat.Default), Binary)
            Finally
                ___ClearMessage(loc_message)
            End Try
        End Function

        ''' <summary>
        ''' The four ByRef status values come only from the reply; nothing the caller puts in them
        ''' is sent. They are assigned only when Dispatch returns normally, so after an exception
        ''' the caller's variables keep their previous contents.
        ''' </summary>
        Public Overridable Function DoEInvoiceGetDocumentStatus(ByVal DocumentType As String, ByVal DocumentNumber As String, ByRef AcEInvoiceDocumentFlowID As String, ByRef AcEInvoiceDocumentStatusID As String, ByRef AcEInvoiceDocumentOverallStatusID As String, ByRef EInvoiceValidationLink As String) As Boolean Implements ISmartIMSService.DoEInvoiceGetDocumentStatus
            Dim loc_message As IMessage = ___GetMessage()
            Try
                loc_message.InitializeRequestMessage(ClientChannel, "SmartIMSLibrary", Me.ActiveInterfaceName, "DoEInvoiceGetDocumentStatus")
                ' DocumentType and DocumentNumber are the only values written. The four status
                ' values are not part of the request.
                loc_message.WriteAnsiString("DocumentType", DocumentType)
                loc_message.WriteAnsiString("DocumentNumber", DocumentNumber)
                loc_message.FinalizeMessage()
                ClientChannel.Dispatch(loc_message)
                ' Assigning to the function name rather than using Return keeps the method
                ' running, so the four status fields below can still be read from the reply before
                ' the Finally clears the message.
                DoEInvoiceGetDocumentStatus = loc_message.ReadBoolean("Result")
                ' The flow ID is read after Result. Each output is looked up by the same name as
                ' its ByRef parameter.
                AcEInvoiceDocumentFlowID = loc_message.ReadAnsiString("AcEInvoiceDocumentFlowID")
                ' The document status ID, read as ANSI text from the reply.
                AcEInvoiceDocumentStatusID = loc_message.ReadAnsiString("AcEInvoiceDocumentStatusID")
                ' The overall status ID, a separate field from the document status ID above.
                AcEInvoiceDocumentOverallStatusID = loc_message.ReadAnsiString("AcEInvoiceDocumentOverallStatusID")
                ' The validation link is read as ANSI here, although
                ' DoEInvoiceActions_GetSubmission_UpdateData sends EInvoiceValidationLink as a
                ' wide string.
                EInvoiceValidationLink = loc_message.ReadAnsiString("EInvoiceValidationLink")
            Finally
                ___ClearMessage(loc_message)
            End Try
        End Function

        ''' <summary>
        ''' Writes a flow ID for one document directly, without any of the submission data the
        ''' UpdateData methods carry, and returns the server's Boolean result.
        ''' </summary>
        Public Overridable Function DoEInvoiceTestSetDocumentFlow(ByVal DocumentType As String, ByVal DocumentNumber As String, ByVal AcEInvoiceDocumentFlowID As String) As Boolean Implements ISmartIMSService.DoEInvoiceTestSetDocumentFlow
            Dim loc_message As IMessage = ___GetMessage()
            Try
                loc_message.InitializeRequestMessage(ClientChannel, "SmartIMSLibrary", Me.ActiveInterfaceName, "DoEInvoiceTestSetDocumentFlow")
                loc_message.WriteAnsiString("DocumentType", DocumentType)
                loc_message.WriteAnsiString("DocumentNumber", DocumentNumber)
                ' The flow ID is the only value set. No status IDs or submission data travel with
                ' it.
                loc_message.WriteAnsiString("AcEInvoiceDocumentFlowID", AcEInvoiceDocumentFlowID)
                loc_message.FinalizeMessage()
                ClientChannel.Dispatch(loc_message)
                Return loc_message.ReadBoolean("Result")
            Finally
                ___ClearMessage(loc_message)
            End Try
        End Function

        ''' <summary>
        ''' Records the outcome of one submission for the transaction in AcEInvoiceTransactionMID.
        ''' That covers the status IDs, the submission and validation identifiers, any rejection
        ''' details, the request and response with their times, and a process log. All 30 values go
        ''' in a single request, and the proxy keeps none of them.
        ''' </summary>
        Public Overridable Function DoEInvoiceActions_SubmitDocument_UpdateData(ByVal AcEInvoiceTransactionMID As String, ByVal AcEInvoiceDocumentFlowID As String, ByVal AcEInvoiceDocumentStatusID As String, ByVal AcEInvoiceDocumentOverallStatusID As String, ByVal EInvoiceSubmissionUUID As String, ByVal EInvoiceValidationUUID As String, ByVal EInvoiceSubmissionDocumentUUID As String, ByVal EInvoiceSubmissionDocumentInvoiceCodeNumber As String, ByVal EInvoiceSubmissionDocumentIsRejected As String, ByVal EInvoiceSubmissionDocumentRejectedErrorCode As String, ByVal EInvoiceSubmissionDocumentRejectedErrorMessage As String, ByVal EInvoiceSubmissionDocumentRejectedErrorTarget As String, ByVal EInvoiceSubmissionDocumentRejectedErrorDetails As String, ByVal EInvoiceSubmissionRequestDate As DateTime, ByVal EInvoiceSubmissionRequestBy As String, ByVal EInvoiceSubmissionRequestBody As String, ByVal EInvoiceSubmissionResponseDate As DateTime, ByVal EInvoiceSubmissionResponseBy As String, ByVal EInvoiceSubmissionResponseBody As String, ByVal EInvoiceSubmissionResponseIsError As String, ByVal EInvoiceSubmissionResponseErrorHttpStatusCode As String, ByVal EInvoiceSubmissionResponseErrorCode As String, ByVal EInvoiceSubmissionResponseErrorMessage As String, ByVal EInvoiceSubmissionResponseErrorTarget As String, ByVal EInvoiceSubmissionResponseErrorDetails As String, ByVal EInvoiceProcessLog As String, ByVal EInvoiceProcessBy As String, ByVal EInvoiceProcessName As String, ByVal EInvoiceProcessStartDate As DateTime, ByVal EInvoiceProcessEndDate As DateTime) As Boolean Implements ISmartIMSService.DoEInvoiceActions_SubmitDocument_UpdateData
            Dim loc_message As IMessage = ___GetMessage()
            Try
                loc_message.InitializeRequestMessage(ClientChannel, "SmartIMSLibrary", Me.ActiveInterfaceName, "DoEInvoiceActions_SubmitDocument_UpdateData")
                ' The transaction ID keys every UpdateData action. Because it is written first, it
                ' is the first value on formats that stream by position.
                loc_message.WriteAnsiString("AcEInvoiceTransactionMID", AcEInvoiceTransactionMID)
                loc_message.WriteAnsiString("AcEInvoiceDocumentFlowID", AcEInvoiceDocumentFlowID)
                loc_message.WriteAnsiString("AcEInvoiceDocumentStatusID", AcEInvoiceDocumentStatusID)
                loc_message.WriteAnsiString("AcEInvoiceDocumentOverallStatusID", AcEInvoiceDocumentOverallStatusID)
                ' The submission and validation UUIDs are written as ANSI text, and the proxy does
                ' not check their format.
                loc_message.WriteAnsiString("EInvoiceSubmissionUUID", EInvoiceSubmissionUUID)
                loc_message.WriteAnsiString("EInvoiceValidationUUID", EInvoiceValidationUUID)
                loc_message.WriteAnsiString("EInvoiceSubmissionDocumentUUID", EInvoiceSubmissionDocumentUUID)
                ' Sent as text exactly as given.
                loc_message.WriteAnsiString("EInvoiceSubmissionDocumentInvoiceCodeNumber", EInvoiceSubmissionDocumentInvoiceCodeNumber)
                ' IsRejected, and further down ResponseIsError and the HTTP status code, are
                ' strings. They are passed as text exactly as given, and their meaning is decided
                ' by the server.
                loc_message.WriteAnsiString("EInvoiceSubmissionDocumentIsRejected", EInvoiceSubmissionDocumentIsRejected)
                loc_message.WriteAnsiString("EInvoiceSubmissionDocumentRejectedErrorCode", EInvoiceSubmissionDocumentRejectedErrorCode)
                ' The free-text error fields, request and response bodies and the process log use
                ' wide strings, so any Unicode text survives. The identifiers and codes around
                ' them are ANSI strings.
                loc_message.WriteWideString("EInvoiceSubmissionDocumentRejectedErrorMessage", EInvoiceSubmissionDocumentRejectedErrorMessage)
                loc_message.WriteWideString("EInvoiceSubmissionDocumentRejectedErrorTarget", EInvoiceSubmissionDocumentRejectedErrorTarget)
                loc_message.WriteWideString("EInvoiceSubmissionDocumentRejectedErrorDetails", EInvoiceSubmissionDocumentRejectedErrorDetails)
                ' DateTime is a value type, so a date the caller has not set goes out as
                ' DateTime.MinValue. There is no way to send an absent date through this method.
                loc_message.WriteDateTime("EInvoiceSubmissionRequestDate", EInvoiceSubmissionRequestDate)
                ' The user who sent the request, as ANSI text, next to its date and body.
                loc_message.WriteAnsiString("EInvoiceSubmissionRequestBy", EInvoiceSubmissionRequestBy)
                ' The request body goes as a wide string, so a full body of any length and
                ' character set is sent whole.
                loc_message.WriteWideString("EInvoiceSubmissionRequestBody", EInvoiceSubmissionRequestBody)
                ' The response date is written separately from the request date. The proxy does
                ' not check that it comes later.
                loc_message.WriteDateTime("EInvoiceSubmissionResponseDate", EInvoiceSubmissionResponseDate)
                loc_message.WriteAnsiString("EInvoiceSubmissionResponseBy", EInvoiceSubmissionResponseBy)
                ' The response body as a wide string, the counterpart of the request body above.
                loc_message.WriteWideString("EInvoiceSubmissionResponseBody", EInvoiceSubmissionResponseBody)
                loc_message.WriteAnsiString("EInvoiceSubmissionResponseIsError", EInvoiceSubmissionResponseIsError)
                ' An HTTP status code sent as a string, for example "400" rather than the number
                ' 400. The server decides how to read it.
                loc_message.WriteAnsiString("EInvoiceSubmissionResponseErrorHttpStatusCode", EInvoiceSubmissionResponseErrorHttpStatusCode)
                loc_message.WriteAnsiString("EInvoiceSubmissionResponseErrorCode", EInvoiceSubmissionResponseErrorCode)
                loc_message.WriteWideString("EInvoiceSubmissionResponseErrorMessage", EInvoiceSubmissionResponseErrorMessage)
                loc_message.WriteWideString("EInvoiceSubmissionResponseErrorTarget", EInvoiceSubmissionResponseErrorTarget)
                loc_message.WriteWideString("EInvoiceSubmissionResponseErrorDetails", EInvoiceSubmissionResponseErrorDetails)
                ' The process log is a wide string, so log text with any characters is kept.
                loc_message.WriteWideString("EInvoiceProcessLog", EInvoiceProcessLog)
                ' The process user and name are ANSI, unlike the wide log written just before
                ' them.
                loc_message.WriteAnsiString("EInvoiceProcessBy", EInvoiceProcessBy)
                loc_message.WriteAnsiString("EInvoiceProcessName", EInvoiceProcessName)
                ' Start and end times are sent as given; the proxy does not check that the end
                ' follows the start.
                loc_message.WriteDateTime("EInvoiceProcessStartDate", EInvoiceProcessStartDate)
                loc_message.WriteDateTime("EInvoiceProcessEndDate", EInvoiceProcessEndDate)
                loc_message.FinalizeMessage()
                ClientChannel.Dispatch(loc_message)
                ' The Boolean result covers the whole batch of values. The proxy gets no per-field
                ' outcome.
                Return loc_message.ReadBoolean("Result")
            Finally
                ___ClearMessage(loc_message)
            End Try
        End Function

        ''' <summary>
        ''' Stores the result of a submission status query for one transaction. It carries 52
        ''' values: status IDs, validation data, request and response with any error details, one
        ''' document's output fields and amounts, and the process log. All of them go in one
        ''' request.
        ''' </summary>
        Public Overridable Function DoEInvoiceActions_GetSubmission_UpdateData(ByVal AcEInvoiceTransactionMID As String, ByVal AcEInvoiceDocumentFlowID As String, ByVal AcEInvoiceDocumentStatusID As String, ByVal AcEInvoiceDocumentOverallStatusID As String, ByVal EInvoiceSubmissionUUID As String, ByVal EInvoiceValidationUUID As String, ByVal EInvoiceValidationDateTime As DateTime, ByVal EInvoiceValidationDate As DateTime, ByVal EInvoiceValidationLink As String, ByVal EInvoiceGetSubmissionRequestDate As DateTime, ByVal EInvoiceGetSubmissionRequestBy As String, ByVal EInvoiceGetSubmissionRequestBody As String, ByVal EInvoiceGetSubmissionResponseDate As DateTime, ByVal EInvoiceGetSubmissionResponseBy As String, ByVal EInvoiceGetSubmissionResponseBody As String, ByVal EInvoiceGetSubmissionResponseIsError As String, ByVal EInvoiceGetSubmissionResponseErrorHttpStatusCode As String, ByVal EInvoiceGetSubmissionResponseErrorCode As String, ByVal EInvoiceGetSubmissionResponseErrorMessage As String, ByVal EInvoiceGetSubmissionResponseErrorTarget As String, ByVal EInvoiceGetSubmissionResponseErrorDetails As String, ByVal EInvoiceGetSubmissionOutputSubmissionUUID As String, ByVal EInvoiceGetSubmissionOutputDocumentCount As Integer, ByVal EInvoiceGetSubmissionOutputDateTimeReceived As DateTime, ByVal EInvoiceGetSubmissionOutputOverallStatus As String, ByVal EInvoiceGetSubmissionOutputDocumentUUID As String, ByVal EInvoiceGetSubmissionOutputDocumentSubmissionUUID As String, ByVal EInvoiceGetSubmissionOutputDocumentLongID As String, ByVal EInvoiceGetSubmissionOutputDocumentInternalID As String, ByVal EInvoiceGetSubmissionOutputDocumentTypeName As String, ByVal EInvoiceGetSubmissionOutputDocumentTypeVersionName As String, ByVal EInvoiceGetSubmissionOutputDocumentIssuerTIN As String, ByVal EInvoiceGetSubmissionOutputDocumentIssuerName As String, ByVal EInvoiceGetSubmissionOutputDocumentReceiverID As String, ByVal EInvoiceGetSubmissionOutputDocumentReceiverName As String, ByVal EInvoiceGetSubmissionOutputDocumentDateTimeIssued As DateTime, ByVal EInvoiceGetSubmissionOutputDocumentDateTimeReceived As DateTime, ByVal EInvoiceGetSubmissionOutputDocumentDateTimeValidated As DateTime, ByVal EInvoiceGetSubmissionOutputDocumentTotalSales As Decimal, ByVal EInvoiceGetSubmissionOutputDocumentTotalDiscount As Decimal, ByVal EInvoiceGetSubmissionOutputDocumentNetAmount As Decimal, ByVal EInvoiceGetSubmissionOutputDocumentTotal As Decimal, ByVal EInvoiceGetSubmissionOutputDocumentStatus As String, ByVal EInvoiceGetSubmissionOutputCancelDateTime As DateTime, ByVal EInvoiceGetSubmissionOutputRejectRequestDateTime As DateTime, ByVal EInvoiceGetSubmissionOutputDocumentStatusReason As String, ByVal EInvoiceGetSubmissionOutputDocumentCreatedByUserID As String, ByVal EInvoiceProcessLog As String, ByVal EInvoiceProcessBy As String, ByVal EInvoiceProcessName As String, ByVal EInvoiceProcessStartDate As DateTime, ByVal EInvoiceProcessEndDate As DateTime) As Boolean Implements ISmartIMSService.DoEInvoiceActions_GetSubmission_UpdateData
            Dim loc_message As IMessage = ___GetMessage()
            Try
                loc_message.InitializeRequestMessage(ClientChannel, "SmartIMSLibrary", Me.ActiveInterfaceName, "DoEInvoiceActions_GetSubmission_UpdateData")
                ' The same transaction key as in the submit action, written first.
                loc_message.WriteAnsiString("AcEInvoiceTransactionMID", AcEInvoiceTransactionMID)
                loc_message.WriteAnsiString("AcEInvoiceDocumentFlowID", AcEInvoiceDocumentFlowID)
                loc_message.WriteAnsiString("AcEInvoiceDocumentStatusID", AcEInvoiceDocumentStatusID)
                ' The three status IDs come in the same order as in the submit action: flow,
                ' document status, overall status.
                loc_message.WriteAnsiString("AcEInvoiceDocumentOverallStatusID", AcEInvoiceDocumentOverallStatusID)
                loc_message.WriteAnsiString("EInvoiceSubmissionUUID", EInvoiceSubmissionUUID)
                loc_message.WriteAnsiString("EInvoiceValidationUUID", EInvoiceValidationUUID)
                ' The validation date-time and the validation date are separate parameters; the
                ' proxy does not derive one from the other.
                loc_message.WriteDateTime("EInvoiceValidationDateTime", EInvoiceValidationDateTime)
                loc_message.WriteDateTime("EInvoiceValidationDate", EInvoiceValidationDate)
                ' The validation link goes as a wide string, while DoEInvoiceGetDocumentStatus
                ' reads the same-named field back as ANSI.
                loc_message.WriteWideString("EInvoiceValidationLink", EInvoiceValidationLink)
                loc_message.WriteDateTime("EInvoiceGetSubmissionRequestDate", EInvoiceGetSubmissionRequestDate)
                ' The query's request user, as ANSI text.
                loc_message.WriteAnsiString("EInvoiceGetSubmissionRequestBy", EInvoiceGetSubmissionRequestBy)
                ' The request body as a wide string.
                loc_message.WriteWideString("EInvoiceGetSubmissionRequestBody", EInvoiceGetSubmissionRequestBody)
                loc_message.WriteDateTime("EInvoiceGetSubmissionResponseDate", EInvoiceGetSubmissionResponseDate)
                loc_message.WriteAnsiString("EInvoiceGetSubmissionResponseBy", EInvoiceGetSubmissionResponseBy)
                ' The response body, also a wide string.
                loc_message.WriteWideString("EInvoiceGetSubmissionResponseBody", EInvoiceGetSubmissionResponseBody)
                loc_message.WriteAnsiString("EInvoiceGetSubmissionResponseIsError", EInvoiceGetSubmissionResponseIsError)
                ' The HTTP status code travels as a string here too.
                loc_message.WriteAnsiString("EInvoiceGetSubmissionResponseErrorHttpStatusCode", EInvoiceGetSubmissionResponseErrorHttpStatusCode)
                loc_message.WriteAnsiString("EInvoiceGetSubmissionResponseErrorCode", EInvoiceGetSubmissionResponseErrorCode)
                loc_message.WriteWideString("EInvoiceGetSubmissionResponseErrorMessage", EInvoiceGetSubmissionResponseErrorMessage)
                loc_message.WriteWideString("EInvoiceGetSubmissionResponseErrorTarget", EInvoiceGetSubmissionResponseErrorTarget)
                loc_message.WriteWideString("EInvoiceGetSubmissionResponseErrorDetails", EInvoiceGetSubmissionResponseErrorDetails)
                ' The output submission UUID is written separately from EInvoiceSubmissionUUID
                ' earlier. The proxy does not compare the two.
                loc_message.WriteAnsiString("EInvoiceGetSubmissionOutputSubmissionUUID", EInvoiceGetSubmissionOutputSubmissionUUID)
                ' The document count is sent as a 32-bit integer. The fields after it hold one
                ' document's values, and the proxy does not compare the count with them.
                loc_message.WriteInt32("EInvoiceGetSubmissionOutputDocumentCount", EInvoiceGetSubmissionOutputDocumentCount)
                ' The time the submission was received, distinct from the per-document received
                ' time written further down.
                loc_message.WriteDateTime("EInvoiceGetSubmissionOutputDateTimeReceived", EInvoiceGetSubmissionOutputDateTimeReceived)
                ' The overall status is ANSI text, separate from the per-document status written
                ' later.
                loc_message.WriteAnsiString("EInvoiceGetSubmissionOutputOverallStatus", EInvoiceGetSubmissionOutputOverallStatus)
                loc_message.WriteAnsiString("EInvoiceGetSubmissionOutputDocumentUUID", EInvoiceGetSubmissionOutputDocumentUUID)
                ' A second submission UUID, recorded at document level.
                loc_message.WriteAnsiString("EInvoiceGetSubmissionOutputDocumentSubmissionUUID", EInvoiceGetSubmissionOutputDocumentSubmissionUUID)
                ' LongID is the only document identifier written as a wide string; the other
                ' identifiers here are ANSI.
                loc_message.WriteWideString("EInvoiceGetSubmissionOutputDocumentLongID", EInvoiceGetSubmissionOutputDocumentLongID)
                ' The internal ID, as ANSI.
                loc_message.WriteAnsiString("EInvoiceGetSubmissionOutputDocumentInternalID", EInvoiceGetSubmissionOutputDocumentInternalID)
                loc_message.WriteAnsiString("EInvoiceGetSubmissionOutputDocumentTypeName", EInvoiceGetSubmissionOutputDocumentTypeName)
                loc_message.WriteAnsiString("EInvoiceGetSubmissionOutputDocumentTypeVersionName", EInvoiceGetSubmissionOutputDocumentTypeVersionName)
                ' The issuer TIN, as text.
                loc_message.WriteAnsiString("EInvoiceGetSubmissionOutputDocumentIssuerTIN", EInvoiceGetSubmissionOutputDocumentIssuerTIN)
                loc_message.WriteAnsiString("EInvoiceGetSubmissionOutputDocumentIssuerName", EInvoiceGetSubmissionOutputDocumentIssuerName)
                ' The receiver ID and name follow the issuer fields in the same ANSI encoding.
                loc_message.WriteAnsiString("EInvoiceGetSubmissionOutputDocumentReceiverID", EInvoiceGetSubmissionOutputDocumentReceiverID)
                loc_message.WriteAnsiString("EInvoiceGetSubmissionOutputDocumentReceiverName", EInvoiceGetSubmissionOutputDocumentReceiverName)
                ' Three per-document timestamps follow: issued, received and validated. Each is a
                ' separate DateTime.
                loc_message.WriteDateTime("EInvoiceGetSubmissionOutputDocumentDateTimeIssued", EInvoiceGetSubmissionOutputDocumentDateTimeIssued)
                loc_message.WriteDateTime("EInvoiceGetSubmissionOutputDocumentDateTimeReceived", EInvoiceGetSubmissionOutputDocumentDateTimeReceived)
                loc_message.WriteDateTime("EInvoiceGetSubmissionOutputDocumentDateTimeValidated", EInvoiceGetSubmissionOutputDocumentDateTimeValidated)
                ' The four amounts are written as Decimal, so a value such as 1234.50 reaches the
                ' server without binary floating-point rounding. No rounding or cross-checking
                ' between the amounts is done here.
                loc_message.WriteDecimal("EInvoiceGetSubmissionOutputDocumentTotalSales", EInvoiceGetSubmissionOutputDocumentTotalSales)
                loc_message.WriteDecimal("EInvoiceGetSubmissionOutputDocumentTotalDiscount", EInvoiceGetSubmissionOutputDocumentTotalDiscount)
                loc_message.WriteDecimal("EInvoiceGetSubmissionOutputDocumentNetAmount", EInvoiceGetSubmissionOutputDocumentNetAmount)
                loc_message.WriteDecimal("EInvoiceGetSubmissionOutputDocumentTotal", EInvoiceGetSubmissionOutputDocumentTotal)
                ' The per-document status, as ANSI text.
                loc_message.WriteAnsiString("EInvoiceGetSubmissionOutputDocumentStatus", EInvoiceGetSubmissionOutputDocumentStatus)
                ' The caller must pass a DateTime even when no cancel or reject request exists. An
                ' unset value goes out as DateTime.MinValue.
                loc_message.WriteDateTime("EInvoiceGetSubmissionOutputCancelDateTime", EInvoiceGetSubmissionOutputCancelDateTime)
                loc_message.WriteDateTime("EInvoiceGetSubmissionOutputRejectRequestDateTime", EInvoiceGetSubmissionOutputRejectRequestDateTime)
                ' The status reason is ANSI, so reason text with characters outside the code page
                ' may not arrive as written.
                loc_message.WriteAnsiString("EInvoiceGetSubmissionOutputDocumentStatusReason", EInvoiceGetSubmissionOutputDocumentStatusReason)
                ' The creating user's ID, as ANSI.
                loc_message.WriteAnsiString("EInvoiceGetSubmissionOutputDocumentCreatedByUserID", EInvoiceGetSubmissionOutputDocumentCreatedByUserID)
                ' The same closing group of five values as in the submit action begins here with
                ' the wide-string log.
                loc_message.WriteWideString("EInvoiceProcessLog", EInvoiceProcessLog)
                loc_message.WriteAnsiString("EInvoiceProcessBy", EInvoiceProcessBy)
                loc_message.WriteAnsiString("EInvoiceProcessName", EInvoiceProcessName)
                loc_message.WriteDateTime("EInvoiceProcessStartDate", EInvoiceProcessStartDate)
                loc_message.WriteDateTime("EInvoiceProcessEndDate", EInvoiceProcessEndDate)
                loc_message.FinalizeMessage()
                ClientChannel.Dispatch(loc_message)
                ' Only one Boolean comes back for all the values written.
                Return loc_message.ReadBoolean("Result")
            Finally
                ___ClearMessage(loc_message)
            End Try
        End Function

        ''' <summary>
        ''' Sends only the process log, user, process name and timing for the transaction. No
        ''' document detail values are part of this request.
        ''' </summary>
        Public Overridable Function DoEInvoiceActions_GetDocumentDetails_UpdateData(ByVal AcEInvoiceTransactionMID As String, ByVal EInvoiceProcessLog As String, ByVal EInvoiceProcessBy As String, ByVal EInvoiceProcessName As String, ByVal EInvoiceProcessStartDate As DateTime, ByVal EInvoiceProcessEndDate As DateTime) As Boolean Implements ISmartIMSService.DoEInvoiceActions_GetDocumentDetails_UpdateData
            Dim loc_message As IMessage = ___GetMessage()
            Try
                loc_message.InitializeRequestMessage(ClientChannel, "SmartIMSLibrary", Me.ActiveInterfaceName, "DoEInvoiceActions_GetDocumentDetails_UpdateData")
                ' The transaction key, written first as in the other UpdateData actions.
                loc_message.WriteAnsiString("AcEInvoiceTransactionMID", AcEInvoiceTransactionMID)
                ' The process log as a wide string, then the ANSI user and name, then the two
                ' times.
                loc_message.WriteWideString("EInvoiceProcessLog", EInvoiceProcessLog)
                loc_message.WriteAnsiString("EInvoiceProcessBy", EInvoiceProcessBy)
                loc_message.WriteAnsiString("EInvoiceProcessName", EInvoiceProcessName)
                loc_message.WriteDateTime("EInvoiceProcessStartDate", EInvoiceProcessStartDate)
                loc_message.WriteDateTime("EInvoiceProcessEndDate", EInvoiceProcessEndDate)
                loc_message.FinalizeMessage()
                ClientChannel.Dispatch(loc_message)
                Return loc_message.ReadBoolean("Result")
            Finally
                ___ClearMessage(loc_message)
            End Try
        End Function

        ''' <summary>
        ''' Each existence check is its own round trip. Checking here and then updating takes two
        ''' separate requests, so the record can change on the server in between.
        ''' </summary>
        Public Overridable Function DoEInvoiceGet_IsRecordExists(ByVal DocumentType As String, ByVal DocumentNumber As String) As Boolean Implements ISmartIMSService.DoEInvoiceGet_IsRecordExists
            Dim loc_message As IMessage = ___GetMessage()
            Try
                loc_message.InitializeRequestMessage(ClientChannel, "SmartIMSLibrary", Me.ActiveInterfaceName, "DoEInvoiceGet_IsRecordExists")
                loc_message.WriteAnsiString("DocumentType", DocumentType)
                loc_message.WriteAnsiString("DocumentNumber", DocumentNumber)
                loc_message.FinalizeMessage()
                ClientChannel.Dispatch(loc_message)
                ' The answer reflects the server at the moment of this call only.
                Return loc_message.ReadBoolean("Result")
            Finally
                ___ClearMessage(loc_message)
            End Try
        End Function

        ''' <summary>
        ''' Returns the server's data as an opaque Binary without decoding it here. The company ID
        ''' is sent as an ANSI string.
        ''' </summary>
        Public Overridable Function DoEInvoiceGet_EInvoiceStoreForEInvoiceProcess(ByVal AcCompanyID As String) As Binary Implements ISmartIMSService.DoEInvoiceGet_EInvoiceStoreForEInvoiceProcess
            Dim loc_message As IMessage = ___GetMessage()
            Try
                loc_message.InitializeRequestMessage(ClientChannel, "SmartIMSLibrary", Me.ActiveInterfaceName, "DoEInvoiceGet_EInvoiceStoreForEInvoiceProcess")
                ' The company ID is the only input. Which stores the Binary describes is decided
                ' on the server.
                loc_message.WriteAnsiString("AcCompanyID", AcCompanyID)
                loc_message.FinalizeMessage()
                ClientChannel.Dispatch(loc_message)
                Return CType(loc_message.Read("Result", GetType(Binary), StreamingFormat.Default), Binary)
            Finally
                ___ClearMessage(loc_message)
            End Try
        End Function

        ''' <summary>
        ''' Returns the transaction data for one document as an opaque Binary; decoding is left to
        ''' the caller.
        ''' </summary>
        Public Overridable Function DoEInvoiceGet_EInvoiceTransactionForEInvoiceProcess(ByVal DocumentType As String, ByVal DocumentNumber As String) As Binary Implements ISmartIMSService.DoEInvoiceGet_EInvoiceTransactionForEInvoiceProcess
            Dim loc_message As IMessage = ___GetMessage()
            Try
                loc_message.InitializeRequestMessage(ClientChannel, "SmartIMSLibrary", Me.ActiveInterfaceName, "DoEInvoiceGet_EInvoiceTransactionForEInvoiceProcess")
                ' The same document key as the other document members, in the same order.
                loc_message.WriteAnsiString("DocumentType", DocumentType)
                loc_message.WriteAnsiString("DocumentNumber", DocumentNumber)
                loc_message.FinalizeMessage()
                ClientChannel.Dispatch(loc_message)
                Return CType(loc_message.Read("Result", GetType(Binary), StreamingFormat.Default), Binary)
            Finally
                ___ClearMessage(loc_message)
            End Try
        End Function

        ''' <summary>
        ''' A parameterless call that returns the licence information as one UTF-8 string rather
        ''' than the TDynamodLicenseInfo structure.
        ''' </summary>
        Public Overridable Function GetDynamodLicenseInfoFull() As String Implements ISmartIMSService.GetDynamodLicenseInfoFull
            Dim loc_message As IMessage = ___GetMessage()
            Try
                loc_message.InitializeRequestMessage(ClientChannel, "SmartIMSLibrary", Me.ActiveInterfaceName, "GetDynamodLicenseInfoFull")
                loc_message.FinalizeMessage()
                ClientChannel.Dispatch(loc_message)
                ' Read as UTF-8, so characters outside the ANSI code page survive. The string's
                ' layout is set by the server.
                Return loc_message.ReadUtf8String("Result")
            Finally
                ___ClearMessage(loc_message)
            End Try
        End Function

        ''' <summary>
        ''' The first of the LITE licence counts, read as Int32 from its own reply.
        ''' </summary>
        Public Overridable Function CheckLicenseLITEAccountingUserCount() As Integer Implements ISmartIMSService.CheckLicenseLITEAccountingUserCount
            Dim loc_message As IMessage = ___GetMessage()
            Try
                loc_message.InitializeRequestMessage(ClientChannel, "SmartIMSLibrary", Me.ActiveInterfaceName, "CheckLicenseLITEAccountingUserCount")
                loc_message.FinalizeMessage()
                ClientChannel.Dispatch(loc_message)
                Return loc_message.ReadInt32("Result")
            Finally
                ___ClearMessage(loc_message)
            End Try
        End Function

        ''' <summary>
        ''' The LITE inventory count, independent of the STD, PRO and ENT counts.
        ''' </summary>
        Public Overridable Function CheckLicenseLITEInventoryUserCount() As Integer Implements ISmartIMSService.CheckLicenseLITEInventoryUserCount
            Dim loc_message As IMessage = ___GetMessage()
            Try
                loc_message.InitializeRequestMessage(ClientChannel, "SmartIMSLibrary", Me.ActiveInterfaceName, "CheckLicenseLITEInventoryUserCount")
                loc_message.FinalizeMessage()
                ClientChannel.Dispatch(loc_message)
                Return loc_message.ReadInt32("Result")
            Finally
                ___ClearMessage(loc_message)
            End Try
        End Function

        ''' <summary>
        ''' The LITE Full count, the third of the CheckLicenseLITE members.
        ''' </summary>
        Public Overridable Function CheckLicenseLITEFullUserCount() As Integer Implements ISmartIMSService.CheckLicenseLITEFullUserCount
            Dim loc_message As IMessage = ___GetMessage()
            Try
                loc_message.InitializeRequestMessage(ClientChannel, "SmartIMSLibrary", Me.ActiveInterfaceName, "CheckLicenseLITEFullUserCount")
                loc_message.FinalizeMessage()
                ClientChannel.Dispatch(loc_message)
                Return loc_message.ReadInt32("Result")
            Finally
                ___ClearMessage(loc_message)
            End Try
        End Function

        ''' <summary>
        ''' A module flag that takes no parameters.
        ''' </summary>
        Public Overridable Function CheckProductAllow_SupplyChain() As Boolean Implements ISmartIMSService.CheckProductAllow_SupplyChain
            Dim loc_message As IMessage = ___GetMessage()
            Try
                loc_message.InitializeRequestMessage(ClientChannel, "SmartIMSLibrary", Me.ActiveInterfaceName, "CheckProductAllow_SupplyChain")
                loc_message.FinalizeMessage()
                ClientChannel.Dispatch(loc_message)
                Return loc_message.ReadBoolean("Result")
            Finally
                ___ClearMessage(loc_message)
            End Try
        End Function

        ''' <summary>
        ''' One Boolean from its own request.
        ''' </summary>
        Public Overridable Function CheckProductAllow_Optical() As Boolean Implements ISmartIMSService.CheckProductAllow_Optical
            Dim loc_message As IMessage = ___GetMessage()
            Try
                loc_message.InitializeRequestMessage(ClientChannel, "SmartIMSLibrary", Me.ActiveInterfaceName, "CheckProductAllow_Optical")
                loc_message.FinalizeMessage()
                ClientChannel.Dispatch(loc_message)
                Return loc_message.ReadBoolean("Result")
            Finally
                ___ClearMessage(loc_message)
            End Try
        End Function

        ''' <summary>
        ''' A Boolean telling whether a kind of key applies, rather than the key text itself.
        ''' </summary>
        Public Overridable Function CheckProductLiteKey() As Boolean Implements ISmartIMSService.CheckProductLiteKey
            Dim loc_message As IMessage = ___GetMessage()
            Try
                loc_message.InitializeRequestMessage(ClientChannel, "SmartIMSLibrary", Me.ActiveInterfaceName, "CheckProductLiteKey")
                loc_message.FinalizeMessage()
                ClientChannel.Dispatch(loc_message)
                Return loc_message.ReadBoolean("Result")
            Finally
                ___ClearMessage(loc_message)
            End Try
        End Function

        ''' <summary>
        ''' Like CheckProductLiteKey, this returns a Boolean and not a key string.
        ''' </summary>
        Public Overridable Function CheckProductMiddlewareKey() As Boolean Implements ISmartIMSService.CheckProductMiddlewareKey
            Dim loc_message As IMessage = ___GetMessage()
            Try
                loc_message.InitializeRequestMessage(ClientChannel, "SmartIMSLibrary", Me.ActiveInterfaceName, "CheckProductMiddlewareKey")
                loc_message.FinalizeMessage()
                ClientChannel.Dispatch(loc_message)
                Return loc_message.ReadBoolean("Result")
            Finally
                ___ClearMessage(loc_message)
            End Try
        End Function

        ''' <summary>
        ''' The first CheckProductLite count. It uses a different server method name from
        ''' CheckLicenseLITEAccountingUserCount.
        ''' </summary>
        Public Overridable Function CheckProductLiteAccountingUserCount() As Integer Implements ISmartIMSService.CheckProductLiteAccountingUserCount
            Dim loc_message As IMessage = ___GetMessage()
            Try
                loc_message.InitializeRequestMessage(ClientChannel, "SmartIMSLibrary", Me.ActiveInterfaceName, "CheckProductLiteAccountingUserCount")
                loc_message.FinalizeMessage()
                ClientChannel.Dispatch(loc_message)
                Return loc_message.ReadInt32("Result")
            Finally
                ___ClearMessage(loc_message)
            End Try
        End Function

        ''' <summary>
        ''' The inventory count of the CheckProductLite set.
        ''' </summary>
        Public Overridable Function CheckProductLiteInventoryUserCount() As Integer Implements ISmartIMSService.CheckProductLiteInventoryUserCount
            Dim loc_message As IMessage = ___GetMessage()
            Try
                loc_message.InitializeRequestMessage(ClientChannel, "SmartIMSLibrary", Me.ActiveInterfaceName, "CheckProductLiteInventoryUserCount")
                loc_message.FinalizeMessage()
                ClientChannel.Dispatch(loc_message)
                Return loc_message.ReadInt32("Result")
            Finally
                ___ClearMessage(loc_message)
            End Try
        End Function

        ''' <summary>
        ''' The Full count of the CheckProductLite set, read as Int32.
        ''' </summary>
        Public Overridable Function CheckProductLiteFullUserCount() As Integer Implements ISmartIMSService.CheckProductLiteFullUserCount
            Dim loc_message As IMessage = ___GetMessage()
            Try
                loc_message.InitializeRequestMessage(ClientChannel, "SmartIMSLibrary", Me.ActiveInterfaceName, "CheckProductLiteFullUserCount")
                loc_message.FinalizeMessage()
                ClientChannel.Dispatch(loc_message)
                Return loc_message.ReadInt32("Result")
            Finally
                ___ClearMessage(loc_message)
            End Try
        End Function

        ''' <summary>
        ''' Sends a script as UTF-8 and returns the server's UTF-8 string reply. Unlike
        ''' CustomSQLExecuteCommand, the result is text rather than an Integer count.
        ''' </summary>
        Public Overridable Function CustomSQLExecuteScript(ByVal aScriptText As String) As String Implements ISmartIMSService.CustomSQLExecuteScript
            Dim loc_message As IMessage = ___GetMessage()
            Try
                loc_message.InitializeRequestMessage(ClientChannel, "SmartIMSLibrary", Me.ActiveInterfaceName, "CustomSQLExecuteScript")
                ' The parameter name is aScriptText, not aSQLText, and the server looks it up by
                ' that name.
                loc_message.WriteUtf8String("aScriptText", aScriptText)
                loc_message.FinalizeMessage()
                ClientChannel.Dispatch(loc_message)
                ' Read as UTF-8. The proxy does not parse the text for success or failure, so any
                ' error reported inside the string has to be found by the caller.
                Return loc_message.ReadUtf8String("Result")
            Finally
                ___ClearMessage(loc_message)
            End Try
        End Function

        ''' <summary>
        ''' Writes the same parameters, in the same order and encodings, as
        ''' DoEInvoiceActions_SubmitDocument_UpdateData, then adds SubmissionPlatform. It calls a
        ''' server method with its own name string.
        ''' </summary>
        Public Overridable Function DoEInvoiceActions_SubmitDocument_UpdateData_V2(ByVal AcEInvoiceTransactionMID As String, ByVal AcEInvoiceDocumentFlowID As String, ByVal AcEInvoiceDocumentStatusID As String, ByVal AcEInvoiceDocumentOverallStatusID As String, ByVal EInvoiceSubmissionUUID As String, ByVal EInvoiceValidationUUID As String, ByVal EInvoiceSubmissionDocumentUUID As String, ByVal EInvoiceSubmissionDocumentInvoiceCodeNumber As String, ByVal EInvoiceSubmissionDocumentIsRejected As String, ByVal EInvoiceSubmissionDocumentRejectedErrorCode As String, ByVal EInvoiceSubmissionDocumentRejectedErrorMessage As String, ByVal EInvoiceSubmissionDocumentRejectedErrorTarget As String, ByVal EInvoiceSubmissionDocumentRejectedErrorDetails As String, ByVal EInvoiceSubmissionRequestDate As DateTime, ByVal EInvoiceSubmissionRequestBy As String, ByVal EInvoiceSubmissionRequestBody As String, ByVal EInvoiceSubmissionResponseDate As DateTime, ByVal EInvoiceSubmissionResponseBy As String, ByVal EInvoiceSubmissionResponseBody As String, ByVal EInvoiceSubmissionResponseIsError As String, ByVal EInvoiceSubmissionResponseErrorHttpStatusCode As String, ByVal EInvoiceSubmissionResponseErrorCode As String, ByVal EInvoiceSubmissionResponseErrorMessage As String, ByVal EInvoiceSubmissionResponseErrorTarget As String, ByVal EInvoiceSubmissionResponseErrorDetails As String, ByVal EInvoiceProcessLog As String, ByVal EInvoiceProcessBy As String, ByVal EInvoiceProcessName As String, ByVal EInvoiceProcessStartDate As DateTime, ByVal EInvoiceProcessEndDate As DateTime, ByVal SubmissionPlatform As String) As Boolean Implements ISmartIMSService.DoEInvoiceActions_SubmitDocument_UpdateData_V2
            Dim loc_message As IMessage = ___GetMessage()
            Try
                ' The _V2 suffix is part of the method-name string. Dropping it would send these
                ' 31 values to the older method, which does not take SubmissionPlatform.
                loc_message.InitializeRequestMessage(ClientChannel, "SmartIMSLibrary", Me.ActiveInterfaceName, "DoEInvoiceActions_SubmitDocument_UpdateData_V2")
                loc_message.WriteAnsiString("AcEInvoiceTransactionMID", AcEInvoiceTransactionMID)
                loc_message.WriteAnsiString("AcEInvoiceDocumentFlowID", AcEInvoiceDocumentFlowID)
                loc_message.WriteAnsiString("AcEInvoiceDocumentStatusID", AcEInvoiceDocumentStatusID)
                loc_message.WriteAnsiString("AcEInvoiceDocumentOverallStatusID", AcEInvoiceDocumentOverallStatusID)
                loc_message.WriteAnsiString("EInvoiceSubmissionUUID", EInvoiceSubmissionUUID)
                loc_message.WriteAnsiString("EInvoiceValidationUUID", EInvoiceValidationUUID)
                loc_message.WriteAnsiString("EInvoiceSubmissionDocumentUUID", EInvoiceSubmissionDocumentUUID)
                loc_message.WriteAnsiString("EInvoiceSubmissionDocumentInvoiceCodeNumber", EInvoiceSubmissionDocumentInvoiceCodeNumber)
                ' Sent as text exactly as given, the same as in the first submit form.
                loc_message.WriteAnsiString("EInvoiceSubmissionDocumentIsRejected", EInvoiceSubmissionDocumentIsRejected)
                loc_message.WriteAnsiString("EInvoiceSubmissionDocumentRejectedErrorCode", EInvoiceSubmissionDocumentRejectedErrorCode)
                ' Free-text rejection details go as wide strings, as in the first submit form.
                loc_message.WriteWideString("EInvoiceSubmissionDocumentRejectedErrorMessage", EInvoiceSubmissionDocumentRejectedErrorMessage)
                loc_message.WriteWideString("EInvoiceSubmissionDocumentRejectedErrorTarget", EInvoiceSubmissionDocumentRejectedErrorTarget)
                loc_message.WriteWideString("EInvoiceSubmissionDocumentRejectedErrorDetails", EInvoiceSubmissionDocumentRejectedErrorDetails)
                loc_message.WriteDateTime("EInvoiceSubmissionRequestDate", EInvoiceSubmissionRequestDate)
                loc_message.WriteAnsiString("EInvoiceSubmissionRequestBy", EInvoiceSubmissionRequestBy)
                loc_message.WriteWideString("EInvoiceSubmissionRequestBody", EInvoiceSubmissionRequestBody)
                loc_message.WriteDateTime("EInvoiceSubmissionResponseDate", EInvoiceSubmissionResponseDate)
                loc_message.WriteAnsiString("EInvoiceSubmissionResponseBy", EInvoiceSubmissionResponseBy)
                loc_message.WriteWideString("EInvoiceSubmissionResponseBody", EInvoiceSubmissionResponseBody)
                loc_message.WriteAnsiString("EInvoiceSubmissionResponseIsError", EInvoiceSubmissionResponseIsError)
                loc_message.WriteAnsiString("EInvoiceSubmissionResponseErrorHttpStatusCode", EInvoiceSubmissionResponseErrorHttpStatusCode)
                loc_message.WriteAnsiString("EInvoiceSubmissionResponseErrorCode", EInvoiceSubmissionResponseErrorCode)
                loc_message.WriteWideString("EInvoiceSubmissionResponseErrorMessage", EInvoiceSubmissionResponseErrorMessage)
                loc_message.WriteWideString("EInvoiceSubmissionResponseErrorTarget", EInvoiceSubmissionResponseErrorTarget)
                loc_message.WriteWideString("EInvoiceSubmissionResponseErrorDetails", EInvoiceSubmissionResponseErrorDetails)
                ' The closing group of log, user, name and the two times comes before
                ' SubmissionPlatform, in the same order as in the first submit form.
                loc_message.WriteWideString("EInvoiceProcessLog", EInvoiceProcessLog)
                loc_message.WriteAnsiString("EInvoiceProcessBy", EInvoiceProcessBy)
                loc_message.WriteAnsiString("EInvoiceProcessName", EInvoiceProcessName)
                loc_message.WriteDateTime("EInvoiceProcessStartDate", EInvoiceProcessStartDate)
                loc_message.WriteDateTime("EInvoiceProcessEndDate", EInvoiceProcessEndDate)
                ' Written last and as ANSI, so every earlier parameter keeps the same position it
                ' has in the first submit form.
                loc_message.WriteAnsiString("SubmissionPlatform", SubmissionPlatform)
                loc_message.FinalizeMessage()
                ClientChannel.Dispatch(loc_message)
                ' A single Boolean covers the whole write, as in the first submit form.
                Return loc_message.ReadBoolean("Result")
            Finally
                ___ClearMessage(loc_message)
            End Try
        End Function

#End Region

    End Class
	
	#End Region
End Namespace
