Imports System
Imports System.Collections.Generic
Imports System.Text
Imports RemObjects.DataAbstract.Server
Imports System.ComponentModel
Imports SmartIMS.SmartIMSLibrary

Imports Microsoft.SqlServer.Management.Smo
Imports Microsoft.SqlServer.Management.Common
Imports System.Data.SqlClient

Imports ComponentSoft.Compression
Imports System.Xml
Imports RemObjects.DataAbstract


Namespace SmartIMSLibrary

    ''' <summary>
    ''' Exposes a remote service, hosted by the RemObjects Data Abstract server. Clients call it to
    ''' read licence state, run free-form SQL, move files in a server-side sync folder, back up
    ''' databases, notify other sessions about approvals, and read or write e-invoice records
    ''' through stored procedures. Every licence method reads the shared SmartLicenseInfo.Instance,
    ''' either one value at a time or bundled into a record or an XML string. The Custom SQL methods
    ''' run on the Data Abstract connection that is acquired per request, with its name taken from
    ''' the session, and they open a transaction when none is active. The SqlClient-based methods
    ''' open their own ADO.NET connection, either from a string the caller supplies or by converting
    ''' the acquired connection's string with ToSqlClientConnectionString. File methods pass each
    ''' client-supplied file name through ResolveDataSyncPath, and backup progress lives in a shared
    ''' field that DatabaseBackupProgress reads while BackupDatabase runs.
    ''' </summary>
    <RemObjects.SDK.Server.ClassFactories.StandardClassFactory()>
    <RemObjects.SDK.Server.Service(Name:="SmartIMSService", InvokerClass:=GetType(SmartIMSService_Invoker), ActivatorClass:=GetType(SmartIMSService_Activator))>
    Public Class SmartIMSService
        Inherits RemObjects.DataAbstract.Server.DataAbstractService
        Implements ISmartIMSService

#Region " Designer Support "

        ''' <summary>
        ''' Chains to the two-argument constructor with Nothing for both managers, so all
        ''' initialization runs in one place.
        ''' </summary>
        Public Sub New()
            Me.New(Nothing, Nothing)
        End Sub

        ''' <summary>
        ''' The base service keeps the session and event-sink managers; InitializeComponent then
        ''' sets the connection, SQL and streaming options on top of that base state.
        ''' </summary>
        Public Sub New(ByVal sessionManager As RemObjects.SDK.Server.ISessionManager, ByVal eventManager As RemObjects.SDK.Server.IEventSinkManager)
            MyBase.New(sessionManager, eventManager)

            'This call is required by the Designer
            InitializeComponent()

            'Add any initialization after the InitializeComponent() call
        End Sub

        'Required by the Designer
        Private components As System.ComponentModel.IContainer
        ''' <summary>
        ''' Binary streamer created in InitializeComponent and assigned as ServiceDataStreamer.
        ''' CustomSQLGetData writes its result through it, so replacing or reconfiguring it changes
        ''' the byte format clients must decode.
        ''' </summary>
        Private WithEvents binDataStreamer As RemObjects.DataAbstract.Bin2DataStreamer

        ''' <summary>
        ''' Shared folder path, computed once per process from the application directory. Its
        ''' trailing backslash lets code append a bare file name, as ResolveDataSyncPath does, and
        ''' every sync-folder method (listing, zipping, downloading, deleting) works relative to
        ''' this one path.
        ''' </summary>
        Private Shared FDataSyncFolder As String = My.Application.Info.DirectoryPath & "\DataSync\"

        'NOTE: The following procedure is required by the Designer
        'It can be modified using the Designer.  Do not modify it using the code editor.
        Private Sub InitializeComponent()
            components = New System.ComponentModel.Container()
            binDataStreamer = New RemObjects.DataAbstract.Bin2DataStreamer(components)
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
            Me.ServiceDataStreamer = binDataStreamer
            Me.ServiceSchemaName = "SmartIMSService"
        End Sub

        'Clean up any resources being used.
        Protected Overrides Sub Dispose(ByVal disposing As Boolean)
            ' Managed components such as the streamer are released only when Dispose is called
            ' explicitly with disposing True.
            If disposing Then
                If Not (components Is Nothing) Then
                    components.Dispose()
                End If
            End If
            ' Base disposal runs in both cases, so the Data Abstract service always releases its
            ' own resources.
            MyBase.Dispose(disposing)
        End Sub

        'Please use this "dispatcher" handler to enhance performance
        Private Sub SmartIMSService_BeforeAcquireConnection(ByVal aSender As RemObjects.DataAbstract.Server.DataAbstractService, ByVal aEA As RemObjects.DataAbstract.Server.BeforeAcquireConnectionEventArgs) Handles MyBase.BeforeAcquireConnection
            ' Chooses which named connection the framework acquires for this call, using the
            ' per-session value DAConnectionName. Because AcquireConnection and RequireSession are
            ' both on, every call depends on a session that already holds this name. Different
            ' sessions can therefore work against different databases through the same service
            ' class.
            aEA.ConnectionName = CType(Session("DAConnectionName"), String)
        End Sub

#End Region

#Region " DA Event Handlers "

        ''' <summary>
        ''' This handler and the three below subscribe to base service events without doing
        ''' anything. Delta errors and update stages therefore keep the behaviour the framework
        ''' gives them, including RollbackUpdatesOnError.
        ''' </summary>
        Private Sub SmartIMSService_ProcessError(ByVal sender As Object, _
                                     ByVal e As RemObjects.DataAbstract.Server.DeltaChangeErrorEventArgs) _
                                     Handles MyBase.ProcessError

        End Sub

        Private Sub SmartIMSService_BeforeUpdateData(ByVal sender As RemObjects.DataAbstract.Server.DataAbstractService, _
                                                     ByVal e As RemObjects.DataAbstract.Server.DataAbstractServiceUpdateDataEventArgs) _
                                                     Handles MyBase.BeforeUpdateData

        End Sub

        Private Sub SmartIMSService_UpdateDataError(ByVal sender As RemObjects.DataAbstract.Server.DataAbstractService, _
    ByVal e As RemObjects.DataAbstract.Server.DataAbstractServiceUpdateDataEventArgs) _
    Handles MyBase.UpdateDataError

        End Sub

        Private Sub SmartIMSService_AfterUpdateData(ByVal sender As RemObjects.DataAbstract.Server.DataAbstractService, _
ByVal e As RemObjects.DataAbstract.Server.DataAbstractServiceUpdateDataEventArgs) _
Handles MyBase.AfterUpdateData

        End Sub

#End Region

#Region " Methods "

        ''' <summary>
        ''' CInt on a Boolean follows VB rules: True becomes -1 and False becomes 0. Clients must
        ''' therefore test for non-zero rather than for 1; CheckProductIsActivate returns the same
        ''' flag as a Boolean.
        ''' </summary>
        Public Function CheckLicense() As Integer Implements ISmartIMSService.CheckLicense
            Return CInt(SmartLicenseInfo.Instance.ProductIsActivate)
        End Function

        ''' <summary>
        ''' Reads the shared licence instance at call time and caches nothing in the service, so any
        ''' change to that instance shows on the next call. The same holds for every Check getter
        ''' below.
        ''' </summary>
        Public Function CheckLicenseUserCount() As Integer Implements ISmartIMSService.CheckLicenseUserCount
            Return SmartLicenseInfo.Instance.ProductLicenseUserCount
        End Function

        ''' <summary>
        ''' Returns the same property as CheckProductExpiryDate; both interface names stay in step
        ''' because they read one source.
        ''' </summary>
        Public Function CheckLicenseExpiryDate() As Date Implements ISmartIMSService.CheckLicenseExpiryDate
            Return SmartLicenseInfo.Instance.ProductExpiryDate
        End Function

        ''' <summary>
        ''' Builds one TDynamodLicenseInfo snapshot, so a client gets licence, tier counts, block
        ''' state, cover and service-provider fields in a single round trip instead of many Check
        ''' calls. The properties are read one after another from the instance, so the result is a
        ''' set of separate reads rather than one atomic read.
        ''' </summary>
        Public Function GetDynamodLicenseInfo() As TDynamodLicenseInfo Implements ISmartIMSService.GetDynamodLicenseInfo
            Dim objRtn As New TDynamodLicenseInfo

            ' Field names on the record do not always match the source names (for example
            ' ProductIsActive from ProductIsActivate), so a new field has to be mapped by hand
            ' here.
            objRtn.ProductIsActive = SmartLicenseInfo.Instance.ProductIsActivate
            objRtn.ProductRegisteredToCompanyName = SmartLicenseInfo.Instance.ProductRegisteredToCompanyName
            objRtn.ProductRegisteredToCompanyROC = SmartLicenseInfo.Instance.ProductRegisteredToCompanyROC
            objRtn.ProductSerialKey = SmartLicenseInfo.Instance.ProductSerialKey
            objRtn.ProductActivationDate = SmartLicenseInfo.Instance.ProductActivationDate
            objRtn.ProductExpiryDate = SmartLicenseInfo.Instance.ProductExpiryDate
            objRtn.ProductIsExpired = SmartLicenseInfo.Instance.ProductIsExpired
            objRtn.ProductLicenseType = SmartLicenseInfo.Instance.ProductLicenseType
            objRtn.ProductCountryName = SmartLicenseInfo.Instance.ProductCountryName
            objRtn.ProductLicenseUserCount = SmartLicenseInfo.Instance.ProductLicenseUserCount

            ' Standard, PRO and ENT tier counts are copied here. The LITE tier counts are not in
            ' this record; clients get them only from GetDynamodLicenseInfoFull or from the LITE
            ' getters.
            objRtn.LicenseSTDAccountingUserCount = SmartLicenseInfo.Instance.DynaMod_STD_Accounting_UserCount
            objRtn.LicenseSTDInventoryUserCount = SmartLicenseInfo.Instance.DynaMod_STD_Inventory_UserCount
            objRtn.LicenseSTDFullUserCount = SmartLicenseInfo.Instance.DynaMod_STD_Full_UserCount

            objRtn.LicensePROAccountingUserCount = SmartLicenseInfo.Instance.DynaMod_PRO_Accounting_UserCount
            objRtn.LicensePROInventoryUserCount = SmartLicenseInfo.Instance.DynaMod_PRO_Inventory_UserCount
            objRtn.LicensePROFullUserCount = SmartLicenseInfo.Instance.DynaMod_PRO_Full_UserCount

            objRtn.LicenseENTAccountingUserCount = SmartLicenseInfo.Instance.DynaMod_ENT_Accounting_UserCount
            objRtn.LicenseENTInventoryUserCount = SmartLicenseInfo.Instance.DynaMod_ENT_Inventory_UserCount
            objRtn.LicenseENTFullUserCount = SmartLicenseInfo.Instance.DynaMod_ENT_Full_UserCount

            ' Block flag, the date the block applies from, and the message to show are copied as
            ' separate values.
            objRtn.ProductIsBlock = SmartLicenseInfo.Instance.ProductIsBlock
            objRtn.ProductBlockFromDate = SmartLicenseInfo.Instance.ProductBlockFromDate
            objRtn.ProductBlockMessage = SmartLicenseInfo.Instance.ProductBlockMessage
            ' Only these four special-module flags travel in the record. The other module flags
            ' reach clients through their own getters or through the XML from
            ' GetDynamodLicenseInfoFull.
            objRtn.ProductAllow_Business_Intelligence = SmartLicenseInfo.Instance.DynaMod_SpecialModule_BusinessIntelligence
            objRtn.ProductAllow_Stock_Matrix = SmartLicenseInfo.Instance.DynaMod_SpecialModule_StockMatrix
            objRtn.ProductAllow_Serial_Number = SmartLicenseInfo.Instance.DynaMod_SpecialModule_SerialNumber
            objRtn.ProductAllow_Subsisiary_Company = SmartLicenseInfo.Instance.DynaMod_SpecialModule_SubsidiaryCompany

            ' Cover values, including days to expiry and year version, are copied as the licence
            ' instance holds them; no date arithmetic happens here.
            objRtn.CoverIsSubscribe = SmartLicenseInfo.Instance.CoverIsSubscribe
            objRtn.CoverSerialKey = SmartLicenseInfo.Instance.CoverProductSerialKey
            objRtn.CoverActivateDate = SmartLicenseInfo.Instance.CoverActivationDate
            objRtn.CoverExpiryDate = SmartLicenseInfo.Instance.CoverExpiryDate
            objRtn.CoverDaysToExpire = SmartLicenseInfo.Instance.CoverDaysToExpire
            objRtn.CoverYearVersion = SmartLicenseInfo.Instance.CoverYearVersion
            objRtn.CoverDateIsValid = SmartLicenseInfo.Instance.CoverDateIsValid

            ' Service-provider contact fields are passed through as plain strings, without
            ' formatting or validation.
            objRtn.ServiceProviderName = SmartLicenseInfo.Instance.ServiceProviderName
            objRtn.ServiceProviderContactPerson = SmartLicenseInfo.Instance.ServiceProviderContactPerson
            objRtn.ServiceProviderTelephone = SmartLicenseInfo.Instance.ServiceProviderTelephone
            objRtn.ServiceProviderFax = SmartLicenseInfo.Instance.ServiceProviderFax
            objRtn.ServiceProviderEmail = SmartLicenseInfo.Instance.ServiceProviderEmail
            objRtn.ServiceProviderWebsite = SmartLicenseInfo.Instance.ServiceProviderWebSite
            objRtn.ServiceProviderEldeNixWebsite = SmartLicenseInfo.Instance.EldeNixWebSite


            objRtn.ProductTwoInOneKey = SmartLicenseInfo.Instance.ProductTwoInOneKey

            Return objRtn
        End Function

        ''' <summary>
        ''' Serialises licence values that have no field in TDynamodLicenseInfo into a compact XML
        ''' string. The shape is a root element with a Ver attribute, then one F element per value
        ''' with the name in N and the text in V, for example &lt;F N="OEM" V="0"/&gt;, then an
        ''' optional CompanyInfo element. Clients look entries up by N, so the names written here
        ''' form the contract with them.
        ''' </summary>
        Function GetDynamodLicenseInfoFull() As String Implements ISmartIMSService.GetDynamodLicenseInfoFull
            Dim builder As New System.Text.StringBuilder
            Dim settings As New System.Xml.XmlWriterSettings
            ' With no indentation and no XML declaration, the returned string starts directly with
            ' the root element and has no whitespace nodes between F elements.
            settings.Indent = False
            settings.OmitXmlDeclaration = True

            ' The writer writes into the StringBuilder. The builder is read only after the Using
            ' block has disposed the writer, so all output is in it by then.
            Using writer As XmlWriter = XmlWriter.Create(builder, settings)
                writer.WriteStartElement("DynaModLicenseFull")
                ' Ver marks the layout of the F element list, so readers can tell which format
                ' they received.
                writer.WriteAttributeString("Ver", "1")

                ' One reference to the licence instance is taken here and used for every value
                ' below.
                Dim licenseInfo As SmartLicenseInfo = SmartLicenseInfo.Instance()

                ' WriteLicenseFlag is overloaded, and the compiler picks the Boolean, Integer or
                ' Date version from each property's declared type. That choice decides the V text:
                ' True gives 1, a count of 25 gives 25, and a date gives the yyyy-MM-dd HH:mm:ss
                ' form.
                WriteLicenseFlag(writer, "ProductLiteKey", licenseInfo.ProductLiteKey)
                WriteLicenseFlag(writer, "ProductMiddlewareKey", licenseInfo.ProductMiddlewareKey)
                WriteLicenseFlag(writer, "ShowLicenseInfo", licenseInfo.ShowLicenseInfo)
                ' The LITE counts appear here and in their own getters, but not in the
                ' GetDynamodLicenseInfo record.
                WriteLicenseFlag(writer, "LITE_Accounting_UserCount", licenseInfo.DynaMod_LITE_Accounting_UserCount)
                WriteLicenseFlag(writer, "LITE_Inventory_UserCount", licenseInfo.DynaMod_LITE_Inventory_UserCount)
                WriteLicenseFlag(writer, "LITE_Full_UserCount", licenseInfo.DynaMod_LITE_Full_UserCount)
                WriteLicenseFlag(writer, "PurchaseGroupControl", licenseInfo.DynaMod_SpecialModule_PurchaseGroupControl)
                WriteLicenseFlag(writer, "PurchaseRequestControl", licenseInfo.DynaMod_SpecialModule_PurchaseRequestControl)
                WriteLicenseFlag(writer, "LocationControl", licenseInfo.DynaMod_SpecialModule_LocationControl)
                WriteLicenseFlag(writer, "AdvanceMultiCurrency", licenseInfo.DynaMod_SpecialModule_AdvanceMultiCurrency)
                WriteLicenseFlag(writer, "BatchEmail", licenseInfo.DynaMod_SpecialModule_BatchEmail)
                WriteLicenseFlag(writer, "PriceBook", licenseInfo.DynaMod_SpecialModule_PriceBook)
                WriteLicenseFlag(writer, "ExtendedField", licenseInfo.DynaMod_SpecialModule_ExtendedField)
                WriteLicenseFlag(writer, "OEM", licenseInfo.DynaMod_SpecialModule_OEM)
                WriteLicenseFlag(writer, "SiteGiantERPSerialNumber", licenseInfo.DynaMod_SpecialModule_SiteGiantERPSerialNumber)
                WriteLicenseFlag(writer, "Meter_Reading", licenseInfo.DynaMod_SpecialModule_Meter_Reading)
                WriteLicenseFlag(writer, "Warranty", licenseInfo.DynaMod_SpecialModule_Warranty)
                WriteLicenseFlag(writer, "Workshop", licenseInfo.DynaMod_SpecialModule_Workshop)
                WriteLicenseFlag(writer, "Batch_Number", licenseInfo.DynaMod_SpecialModule_Batch_Number)
                WriteLicenseFlag(writer, "Advance_Cost", licenseInfo.DynaMod_SpecialModule_Advance_Cost)
                WriteLicenseFlag(writer, "SupplyChain", licenseInfo.DynaMod_SpecialModule_SupplyChain)
                WriteLicenseFlag(writer, "Optical", licenseInfo.DynaMod_SpecialModule_Optical)
                WriteLicenseFlag(writer, "Marketplace_Shopify", licenseInfo.DynaMod_SpecialModule_Marketplace_Shopify)
                WriteLicenseFlag(writer, "Marketplace_SmartShoppe", licenseInfo.DynaMod_SpecialModule_Marketplace_SmartShoppe)
                WriteLicenseFlag(writer, "Marketplace_Lazada", licenseInfo.DynaMod_SpecialModule_Marketplace_Lazada)
                WriteLicenseFlag(writer, "Marketplace_Shopee", licenseInfo.DynaMod_SpecialModule_Marketplace_Shopee)
                WriteLicenseFlag(writer, "Marketplace_11Street", licenseInfo.DynaMod_SpecialModule_Marketplace_11Street)
                WriteLicenseFlag(writer, "Marketplace_SiteGiant", licenseInfo.DynaMod_SpecialModule_Marketplace_SiteGiant)
                WriteLicenseFlag(writer, "Marketplace_OnlineStore", licenseInfo.DynaMod_SpecialModule_Marketplace_OnlineStore)
                WriteLicenseFlag(writer, "Marketplace_Shoppe2Go_Basic", licenseInfo.DynaMod_SpecialModule_Marketplace_Shoppe2Go_Basic)
                WriteLicenseFlag(writer, "Marketplace_Shoppe2Go_Plus", licenseInfo.DynaMod_SpecialModule_Marketplace_Shoppe2Go_Plus)
                WriteLicenseFlag(writer, "Marketplace_Shoppe2Go_Premium", licenseInfo.DynaMod_SpecialModule_Marketplace_Shoppe2Go_Premium)
                ' Expiry dates and store counts come in pairs per channel. Both go through the
                ' invariant-culture overloads, so the text does not depend on the server's
                ' regional settings.
                WriteLicenseFlag(writer, "Online_Store_ExpiryDate", licenseInfo.DynaMod_Online_Store_ExpiryDate)
                WriteLicenseFlag(writer, "Online_Store_StoreCount", licenseInfo.DynaMod_Online_Store_StoreCount)
                WriteLicenseFlag(writer, "MarketPlace_ExpiryDate", licenseInfo.DynaMod_MarketPlace_ExpiryDate)
                WriteLicenseFlag(writer, "MarketPlace_StoreCount", licenseInfo.DynaMod_MarketPlace_StoreCount)
                WriteLicenseFlag(writer, "SiteGiant_ERP_ExpiryDate", licenseInfo.DynaMod_SiteGiant_ERP_ExpiryDate)
                WriteLicenseFlag(writer, "SiteGiant_ERP_StoreCount", licenseInfo.DynaMod_SiteGiant_ERP_StoreCount)
                WriteLicenseFlag(writer, "Shopify_ExpiryDate", licenseInfo.DynaMod_Shopify_ExpiryDate)
                WriteLicenseFlag(writer, "Shopify_StoreCount", licenseInfo.DynaMod_Shopify_StoreCount)
                WriteLicenseFlag(writer, "O2O_ECOM_ExpiryDate", licenseInfo.DynaMod_O2O_ECOM_ExpiryDate)
                WriteLicenseFlag(writer, "O2O_ECOM_StoreCount", licenseInfo.DynaMod_O2O_ECOM_StoreCount)
                WriteLicenseFlag(writer, "Price_Checker_ExpiryDate", licenseInfo.DynaMod_Price_Checker_ExpiryDate)
                WriteLicenseFlag(writer, "Price_Checker_StoreCount", licenseInfo.DynaMod_Price_Checker_StoreCount)
                ' Each integration writes an enable flag followed by its expiry entry, under
                ' matching names that differ only by the _ExpiryDate suffix.
                WriteLicenseFlag(writer, "Adidas_Integration", licenseInfo.DynaMod_Adidas_Integration)
                WriteLicenseFlag(writer, "Adidas_Integration_ExpiryDate", licenseInfo.DynaMod_Adidas_Integration_ExpiryDate)
                WriteLicenseFlag(writer, "Karl_Lagerfeld_Integration", licenseInfo.DynaMod_Karl_Lagerfeld_Integration)
                WriteLicenseFlag(writer, "Karl_Lagerfeld_Integration_ExpiryDate", licenseInfo.DynaMod_Karl_Lagerfeld_Integration_ExpiryDate)
                WriteLicenseFlag(writer, "i_Bank_Integration", licenseInfo.DynaMod_i_Bank_Integration)
                WriteLicenseFlag(writer, "i_Bank_Integration_ExpiryDate", licenseInfo.DynaMod_i_Bank_Integration_ExpiryDate)
                WriteLicenseFlag(writer, "SQL_Accounting_Integration", licenseInfo.DynaMod_SQL_Accounting_Integration)
                WriteLicenseFlag(writer, "SQL_Accounting_Integration_ExpiryDate", licenseInfo.DynaMod_SQL_Accounting_Integration_ExpiryDate)
                WriteLicenseFlag(writer, "WMS_BCS_Integration", licenseInfo.DynaMod_WMS_BCS_Integration)
                WriteLicenseFlag(writer, "WMS_BCS_Integration_ExpiryDate", licenseInfo.DynaMod_WMS_BCS_Integration_ExpiryDate)
                WriteLicenseFlag(writer, "Web_API", licenseInfo.DynaMod_Web_API)
                WriteLicenseFlag(writer, "Web_API_ExpiryDate", licenseInfo.DynaMod_Web_API_ExpiryDate)
                WriteLicenseFlag(writer, "BI_Plus", licenseInfo.DynaMod_BI_Plus)
                WriteLicenseFlag(writer, "BI_Plus_ExpiryDate", licenseInfo.DynaMod_BI_Plus_ExpiryDate)
                WriteLicenseFlag(writer, "AutoCount_Integration", licenseInfo.DynaMod_AutoCount_Integration)
                WriteLicenseFlag(writer, "AutoCount_Integration_ExpiryDate", licenseInfo.DynaMod_AutoCount_Integration_ExpiryDate)
                WriteLicenseFlag(writer, "BI_Plus_Standard", licenseInfo.DynaMod_BI_Plus_Standard)
                WriteLicenseFlag(writer, "BI_Plus_Standard_ExpiryDate", licenseInfo.DynaMod_BI_Plus_Standard_ExpiryDate)
                WriteLicenseFlag(writer, "BI_Plus_Enterprise", licenseInfo.DynaMod_BI_Plus_Enterprise)
                WriteLicenseFlag(writer, "BI_Plus_Enterprise_ExpiryDate", licenseInfo.DynaMod_BI_Plus_Enterprise_ExpiryDate)

                ' CompanyInfo is written only when the licence has a company list, so clients must
                ' treat a missing element as having no list.
                If licenseInfo.CompanyInfoList IsNot Nothing Then
                    writer.WriteStartElement("CompanyInfo")
                    ' WriteRaw copies the node's XML text as it is, without escaping. The company
                    ' list therefore stays a nested element tree inside CompanyInfo instead of
                    ' becoming escaped text.
                    writer.WriteRaw(licenseInfo.CompanyInfoList.OuterXml)
                    writer.WriteEndElement()
                End If

                ' Clears only the local reference; the shared licence instance is unaffected.
                licenseInfo = Nothing

                ' Closes the root element. Flush pushes any buffered output into the StringBuilder
                ' before the writer is disposed.
                writer.WriteEndElement() ' DynaModLicenseFull
                writer.Flush()
            End Using

            Return builder.ToString()
        End Function

        ''' <summary>
        ''' Maps a Boolean to 1 or 0 instead of True or False, so clients parse every flag the same
        ''' way. IIf returns Object, hence the CStr.
        ''' </summary>
        Private Shared Sub WriteLicenseFlag(paramWriter As System.Xml.XmlWriter, paramName As String, paramValue As Boolean)
            WriteLicenseFlagRaw(paramWriter, paramName, CStr(IIf(paramValue, "1", "0")))
        End Sub

        ''' <summary>
        ''' Invariant culture keeps the digits independent of the server's regional settings.
        ''' </summary>
        Private Shared Sub WriteLicenseFlag(paramWriter As System.Xml.XmlWriter, paramName As String, paramValue As Integer)
            WriteLicenseFlagRaw(paramWriter, paramName, paramValue.ToString(System.Globalization.CultureInfo.InvariantCulture))
        End Sub

        ''' <summary>
        ''' A fixed 24-hour pattern with invariant culture gives the same text on any server, and it
        ''' sorts as text; fractions of a second are dropped.
        ''' </summary>
        Private Shared Sub WriteLicenseFlag(paramWriter As System.Xml.XmlWriter, paramName As String, paramValue As Date)
            WriteLicenseFlagRaw(paramWriter, paramName, paramValue.ToString("yyyy-MM-dd HH:mm:ss", System.Globalization.CultureInfo.InvariantCulture))
        End Sub

        ''' <summary>
        ''' Writes one entry as an empty F element with N and V attributes. The attribute writer
        ''' escapes characters such as &amp; and quotes in both values, so any name or value text is
        ''' safe to pass.
        ''' </summary>
        Private Shared Sub WriteLicenseFlagRaw(paramWriter As System.Xml.XmlWriter, paramName As String, paramValue As String)
            paramWriter.WriteStartElement("F")
            paramWriter.WriteAttributeString("N", paramName)
            paramWriter.WriteAttributeString("V", paramValue)
            paramWriter.WriteEndElement()
        End Sub


        ''' <summary>
        ''' Returns the activation flag as a Boolean, while CheckLicense reports the same flag as -1
        ''' or 0.
        ''' </summary>
        Public Function CheckProductIsActivate() As Boolean Implements ISmartIMSService.CheckProductIsActivate
            Return SmartLicenseInfo.Instance.ProductIsActivate
        End Function

        Function CheckProductRegisteredToCompanyName() As String Implements ISmartIMSService.CheckProductRegisteredToCompanyName
            Return SmartLicenseInfo.Instance.ProductRegisteredToCompanyName
        End Function

        Function CheckProductRegisteredToCompanyROC() As String Implements ISmartIMSService.CheckProductRegisteredToCompanyROC
            Return SmartLicenseInfo.Instance.ProductRegisteredToCompanyROC
        End Function

        Function CheckProductSerialKey() As String Implements ISmartIMSService.CheckProductSerialKey
            Return SmartLicenseInfo.Instance.ProductSerialKey
        End Function

        ''' <summary>
        ''' Dates are returned as the licence instance holds them, with no time-zone conversion
        ''' here.
        ''' </summary>
        Function CheckProductActivationDate() As Date Implements ISmartIMSService.CheckProductActivationDate
            Return SmartLicenseInfo.Instance.ProductActivationDate
        End Function

        Function CheckProductExpiryDate() As Date Implements ISmartIMSService.CheckProductExpiryDate
            Return SmartLicenseInfo.Instance.ProductExpiryDate
        End Function

        ''' <summary>
        ''' The expired flag is returned as stored; it is not recomputed here from ProductExpiryDate
        ''' and the current time.
        ''' </summary>
        Function CheckProductIsExpired() As Boolean Implements ISmartIMSService.CheckProductIsExpired
            Return SmartLicenseInfo.Instance.ProductIsExpired
        End Function

        Function CheckShowLicenseInfo() As Boolean Implements ISmartIMSService.CheckShowLicenseInfo
            Return SmartLicenseInfo.Instance.ShowLicenseInfo
        End Function

        Function CheckProductLicenseType() As String Implements ISmartIMSService.CheckProductLicenseType
            Return SmartLicenseInfo.Instance.ProductLicenseType
        End Function

        Function CheckProductCountryName() As String Implements ISmartIMSService.CheckProductCountryName
            Return SmartLicenseInfo.Instance.ProductCountryName
        End Function

        ''' <summary>
        ''' Returns the same value as CheckLicenseUserCount.
        ''' </summary>
        Function CheckProductLicenseUserCount() As Integer Implements ISmartIMSService.CheckProductLicenseUserCount
            Return SmartLicenseInfo.Instance.ProductLicenseUserCount
        End Function

        ''' <summary>
        ''' Each tier has Accounting, Inventory and Full counts, and each getter in this run returns
        ''' one of them unchanged.
        ''' </summary>
        Function CheckLicenseSTDAccountingUserCount() As Integer Implements ISmartIMSService.CheckLicenseSTDAccountingUserCount
            Return SmartLicenseInfo.Instance.DynaMod_STD_Accounting_UserCount
        End Function

        Function CheckLicenseSTDInventoryUserCount() As Integer Implements ISmartIMSService.CheckLicenseSTDInventoryUserCount
            Return SmartLicenseInfo.Instance.DynaMod_STD_Inventory_UserCount
        End Function

        Function CheckLicenseSTDFullUserCount() As Integer Implements ISmartIMSService.CheckLicenseSTDFullUserCount
            Return SmartLicenseInfo.Instance.DynaMod_STD_Full_UserCount
        End Function

        Function CheckLicensePROAccountingUserCount() As Integer Implements ISmartIMSService.CheckLicensePROAccountingUserCount
            Return SmartLicenseInfo.Instance.DynaMod_PRO_Accounting_UserCount
        End Function

        Function CheckLicensePROInventoryUserCount() As Integer Implements ISmartIMSService.CheckLicensePROInventoryUserCount
            Return SmartLicenseInfo.Instance.DynaMod_PRO_Inventory_UserCount
        End Function

        Function CheckLicensePROFullUserCount() As Integer Implements ISmartIMSService.CheckLicensePROFullUserCount
            Return SmartLicenseInfo.Instance.DynaMod_PRO_Full_UserCount
        End Function

        Function CheckLicenseENTAccountingUserCount() As Integer Implements ISmartIMSService.CheckLicenseENTAccountingUserCount
            Return SmartLicenseInfo.Instance.DynaMod_ENT_Accounting_UserCount
        End Function

        Function CheckLicenseENTInventoryUserCount() As Integer Implements ISmartIMSService.CheckLicenseENTInventoryUserCount
            Return SmartLicenseInfo.Instance.DynaMod_ENT_Inventory_UserCount
        End Function

        Function CheckLicenseENTFullUserCount() As Integer Implements ISmartIMSService.CheckLicenseENTFullUserCount
            Return SmartLicenseInfo.Instance.DynaMod_ENT_Full_UserCount
        End Function

        ''' <summary>
        ''' Returns the same property as CheckProductLiteAccountingUserCount further down. The
        ''' Inventory and Full pairs below match in the same way.
        ''' </summary>
        Function CheckLicenseLITEAccountingUserCount() As Integer Implements ISmartIMSService.CheckLicenseLITEAccountingUserCount
            Return SmartLicenseInfo.Instance.DynaMod_LITE_Accounting_UserCount
        End Function

        Function CheckLicenseLITEInventoryUserCount() As Integer Implements ISmartIMSService.CheckLicenseLITEInventoryUserCount
            Return SmartLicenseInfo.Instance.DynaMod_LITE_Inventory_UserCount
        End Function

        Function CheckLicenseLITEFullUserCount() As Integer Implements ISmartIMSService.CheckLicenseLITEFullUserCount
            Return SmartLicenseInfo.Instance.DynaMod_LITE_Full_UserCount
        End Function

        ''' <summary>
        ''' Block state, its start date and its message are read by three separate getters.
        ''' GetDynamodLicenseInfo returns all three in one round trip.
        ''' </summary>
        Function CheckProductIsBlock() As Boolean Implements ISmartIMSService.CheckProductIsBlock
            Return SmartLicenseInfo.Instance.ProductIsBlock
        End Function

        Function CheckProductBlockFromDate() As Date Implements ISmartIMSService.CheckProductBlockFromDate
            Return SmartLicenseInfo.Instance.ProductBlockFromDate
        End Function

        Function CheckProductBlockMessage() As String Implements ISmartIMSService.CheckProductBlockMessage
            Return SmartLicenseInfo.Instance.ProductBlockMessage
        End Function

        ''' <summary>
        ''' These four module flags are also carried in the TDynamodLicenseInfo record; most of the
        ''' flags that follow are not.
        ''' </summary>
        Function CheckProductAllow_Business_Intelligence() As Boolean Implements ISmartIMSService.CheckProductAllow_Business_Intelligence
            Return SmartLicenseInfo.Instance.DynaMod_SpecialModule_BusinessIntelligence
        End Function

        Function CheckProductAllow_Stock_Matrix() As Boolean Implements ISmartIMSService.CheckProductAllow_Stock_Matrix
            Return SmartLicenseInfo.Instance.DynaMod_SpecialModule_StockMatrix
        End Function

        Function CheckProductAllow_Serial_Number() As Boolean Implements ISmartIMSService.CheckProductAllow_Serial_Number
            Return SmartLicenseInfo.Instance.DynaMod_SpecialModule_SerialNumber
        End Function

        Function CheckProductAllow_Subsidiary_Company() As Boolean Implements ISmartIMSService.CheckProductAllow_Subsidiary_Company
            Return SmartLicenseInfo.Instance.DynaMod_SpecialModule_SubsidiaryCompany
        End Function

        ''' <summary>
        ''' Reads ICenter_Allow_Promotion, a property outside the DynaMod_SpecialModule_ group used
        ''' by the neighbouring checks. It appears neither in the record nor in the full XML.
        ''' </summary>
        Function CheckProductAllow_Promotion() As Boolean Implements ISmartIMSService.CheckProductAllow_Promotion
            Return SmartLicenseInfo.Instance.ICenter_Allow_Promotion
        End Function

        Function CheckProductAllow_PurchaseGroupControl() As Boolean Implements ISmartIMSService.CheckProductAllow_PurchaseGroupControl
            Return SmartLicenseInfo.Instance.DynaMod_SpecialModule_PurchaseGroupControl
        End Function

        Function CheckProductAllow_PurchaseRequestControl() As Boolean Implements ISmartIMSService.CheckProductAllow_PurchaseRequestControl
            Return SmartLicenseInfo.Instance.DynaMod_SpecialModule_PurchaseRequestControl
        End Function

        Function CheckProductAllow_LocationControl() As Boolean Implements ISmartIMSService.CheckProductAllow_LocationControl
            Return SmartLicenseInfo.Instance.DynaMod_SpecialModule_LocationControl
        End Function

        ''' <summary>
        ''' Each marketplace getter maps to one DynaMod_SpecialModule_Marketplace_ property,
        ''' matching the Marketplace_ entries written into the full XML.
        ''' </summary>
        Function CheckProductAllow_MarketplaceShopify() As Boolean Implements ISmartIMSService.CheckProductAllow_MarketplaceShopify
            Return SmartLicenseInfo.Instance.DynaMod_SpecialModule_Marketplace_Shopify
        End Function

        Function CheckProductAllow_MarketplaceSmartShoppe() As Boolean Implements ISmartIMSService.CheckProductAllow_MarketplaceSmartShoppe
            Return SmartLicenseInfo.Instance.DynaMod_SpecialModule_Marketplace_SmartShoppe
        End Function

        Function CheckProductAllow_AdvanceMultiCurrency() As Boolean Implements ISmartIMSService.CheckProductAllow_AdvanceMultiCurrency
            Return SmartLicenseInfo.Instance.DynaMod_SpecialModule_AdvanceMultiCurrency
        End Function

        Function CheckProductAllow_MarketplaceLazada() As Boolean Implements ISmartIMSService.CheckProductAllow_MarketplaceLazada
            Return SmartLicenseInfo.Instance.DynaMod_SpecialModule_Marketplace_Lazada
        End Function

        Function CheckProductAllow_MarketplaceShopee() As Boolean Implements ISmartIMSService.CheckProductAllow_MarketplaceShopee
            Return SmartLicenseInfo.Instance.DynaMod_SpecialModule_Marketplace_Shopee
        End Function

        Function CheckProductAllow_Marketplace11Street() As Boolean Implements ISmartIMSService.CheckProductAllow_Marketplace11Street
            Return SmartLicenseInfo.Instance.DynaMod_SpecialModule_Marketplace_11Street
        End Function

        Function CheckProductAllow_MarketplaceSiteGiant() As Boolean Implements ISmartIMSService.CheckProductAllow_MarketplaceSiteGiant
            Return SmartLicenseInfo.Instance.DynaMod_SpecialModule_Marketplace_SiteGiant
        End Function

        Function CheckProductAllow_MarketplaceOnlineStore() As Boolean Implements ISmartIMSService.CheckProductAllow_MarketplaceOnlineStore
            Return SmartLicenseInfo.Instance.DynaMod_SpecialModule_Marketplace_OnlineStore
        End Function

        Function CheckProductAllow_MarketplaceShoppe2GoBasic() As Boolean Implements ISmartIMSService.CheckProductAllow_MarketplaceShoppe2GoBasic
            Return SmartLicenseInfo.Instance.DynaMod_SpecialModule_Marketplace_Shoppe2Go_Basic
        End Function

        Function CheckProductAllow_MarketplaceShoppe2GoPlus() As Boolean Implements ISmartIMSService.CheckProductAllow_MarketplaceShoppe2GoPlus
            Return SmartLicenseInfo.Instance.DynaMod_SpecialModule_Marketplace_Shoppe2Go_Plus
        End Function

        ''' <summary>
        ''' The expiry and store-count getters for each channel read the same properties that
        ''' GetDynamodLicenseInfoFull writes, so both paths report identical values.
        ''' </summary>
        Function CheckDynaMod_Online_Store_ExpiryDate() As Date Implements ISmartIMSService.CheckDynaMod_Online_Store_ExpiryDate
            Return SmartLicenseInfo.Instance.DynaMod_Online_Store_ExpiryDate
        End Function

        Function CheckDynaMod_Online_Store_StoreCount() As Integer Implements ISmartIMSService.CheckDynaMod_Online_Store_StoreCount
            Return SmartLicenseInfo.Instance.DynaMod_Online_Store_StoreCount
        End Function

        ''' <summary>
        ''' Although the method name contains Online_Store, the value comes from the ERP expiry
        ''' property, the same one the full XML writes under its ERP entry.
        ''' </summary>
        Function CheckDynaMod_Online_Store_SiteGiantERP_ExpiryDate() As Date Implements ISmartIMSService.CheckDynaMod_Online_Store_SiteGiantERP_ExpiryDate
            Return SmartLicenseInfo.Instance.DynaMod_SiteGiant_ERP_ExpiryDate
        End Function

        Function CheckDynaMod_Online_Store_SiteGiantERP_StoreCount() As Integer Implements ISmartIMSService.CheckDynaMod_Online_Store_SiteGiantERP_StoreCount
            Return SmartLicenseInfo.Instance.DynaMod_SiteGiant_ERP_StoreCount
        End Function

        ''' <summary>
        ''' Likewise reads the O2O_ECOM properties rather than the online-store ones.
        ''' </summary>
        Function CheckDynaMod_Online_Store_O2OECommerce_ExpiryDate() As Date Implements ISmartIMSService.CheckDynaMod_Online_Store_O2OECommerce_ExpiryDate
            Return SmartLicenseInfo.Instance.DynaMod_O2O_ECOM_ExpiryDate
        End Function

        Function CheckDynaMod_Online_Store_O2OECommerce_StoreCount() As Integer Implements ISmartIMSService.CheckDynaMod_Online_Store_O2OECommerce_StoreCount
            Return SmartLicenseInfo.Instance.DynaMod_O2O_ECOM_StoreCount
        End Function

        Function CheckDynaMod_Price_Checker_ExpiryDate() As Date Implements ISmartIMSService.CheckDynaMod_Price_Checker_ExpiryDate
            Return SmartLicenseInfo.Instance.DynaMod_Price_Checker_ExpiryDate
        End Function

        Function CheckDynaMod_Price_Checker_StoreCount() As Integer Implements ISmartIMSService.CheckDynaMod_Price_Checker_StoreCount
            Return SmartLicenseInfo.Instance.DynaMod_Price_Checker_StoreCount
        End Function

        Function CheckDynaMod_MarketPlace_ExpiryDate() As Date Implements ISmartIMSService.CheckDynaMod_MarketPlace_ExpiryDate
            Return SmartLicenseInfo.Instance.DynaMod_MarketPlace_ExpiryDate
        End Function

        Function CheckDynaMod_MarketPlace_StoreCount() As Integer Implements ISmartIMSService.CheckDynaMod_MarketPlace_StoreCount
            Return SmartLicenseInfo.Instance.DynaMod_MarketPlace_StoreCount
        End Function

        ''' <summary>
        ''' The Premium flag sits here after the expiry getters but belongs to the same property
        ''' family as Basic and Plus.
        ''' </summary>
        Function CheckProductAllow_MarketplaceShoppe2GoPremium() As Boolean Implements ISmartIMSService.CheckProductAllow_MarketplaceShoppe2GoPremium
            Return SmartLicenseInfo.Instance.DynaMod_SpecialModule_Marketplace_Shoppe2Go_Premium
        End Function

        ''' <summary>
        ''' Cover getters return the licence instance's values directly. CoverDaysToExpire is
        ''' whatever that instance holds; no difference between dates is taken here.
        ''' </summary>
        Function CheckCoverIsSubscribe() As Boolean Implements ISmartIMSService.CheckCoverIsSubscribe
            Return SmartLicenseInfo.Instance.CoverIsSubscribe
        End Function

        Function CheckCoverSerialKey() As String Implements ISmartIMSService.CheckCoverSerialKey
            Return SmartLicenseInfo.Instance.CoverProductSerialKey
        End Function

        Function CheckCoverActivateDate() As Date Implements ISmartIMSService.CheckCoverActivateDate
            Return SmartLicenseInfo.Instance.CoverActivationDate
        End Function

        Function CheckCoverExpiryDate() As Date Implements ISmartIMSService.CheckCoverExpiryDate
            Return SmartLicenseInfo.Instance.CoverExpiryDate
        End Function

        Function CheckCoverDaysToExpire() As Integer Implements ISmartIMSService.CheckCoverDaysToExpire
            Return SmartLicenseInfo.Instance.CoverDaysToExpire
        End Function

        Function CheckCoverYearVersion() As Integer Implements ISmartIMSService.CheckCoverYearVersion
            Return SmartLicenseInfo.Instance.CoverYearVersion
        End Function

        ''' <summary>
        ''' CoverDateIsValid is returned as stored; nothing here compares it with GetServerDate.
        ''' </summary>
        Function CheckCoverDateIsValid() As Boolean Implements ISmartIMSService.CheckCoverDateIsValid
            Return SmartLicenseInfo.Instance.CoverDateIsValid
        End Function

        Function CheckServiceProviderName() As String Implements ISmartIMSService.CheckServiceProviderName
            Return SmartLicenseInfo.Instance.ServiceProviderName
        End Function

        Function CheckServiceProviderContactPerson() As String Implements ISmartIMSService.CheckServiceProviderContactPerson
            Return SmartLicenseInfo.Instance.ServiceProviderContactPerson
        End Function

        Function CheckServiceProviderTelephone() As String Implements ISmartIMSService.CheckServiceProviderTelephone
            Return SmartLicenseInfo.Instance.ServiceProviderTelephone
        End Function

        Function CheckServiceProviderFax() As String Implements ISmartIMSService.CheckServiceProviderFax
            Return SmartLicenseInfo.Instance.ServiceProviderFax
        End Function

        Function CheckServiceProviderEmail() As String Implements ISmartIMSService.CheckServiceProviderEmail
            Return SmartLicenseInfo.Instance.ServiceProviderEmail
        End Function

        Function CheckServiceProviderWebSite() As String Implements ISmartIMSService.CheckServiceProviderWebSite
            Return SmartLicenseInfo.Instance.ServiceProviderWebSite
        End Function

        ''' <summary>
        ''' Returns the licence instance's website value under the interface's own method name.
        ''' </summary>
        Function CheckEldeNixWebSite() As String Implements ISmartIMSService.CheckEldeNixWebSite
            Return SmartLicenseInfo.Instance.EldeNixWebSite
        End Function

        ''' <summary>
        ''' Integration getters come in pairs, an enable flag and its expiry date, the same pairs
        ''' the full XML writes.
        ''' </summary>
        Function CheckProductAllow_Adidas_Integration() As Boolean Implements ISmartIMSService.CheckProductAllow_Adidas_Integration
            Return SmartLicenseInfo.Instance.DynaMod_Adidas_Integration
        End Function

        Function CheckProductAllow_Adidas_Integration_Expiry_Date() As Date Implements ISmartIMSService.CheckProductAllow_Adidas_Integration_Expiry_Date
            Return SmartLicenseInfo.Instance.DynaMod_Adidas_Integration_ExpiryDate
        End Function

        Function CheckProductAllow_Karl_Lagerfeld_Integration() As Boolean Implements ISmartIMSService.CheckProductAllow_Karl_Lagerfeld_Integration
            Return SmartLicenseInfo.Instance.DynaMod_Karl_Lagerfeld_Integration
        End Function

        Function CheckProductAllow_Karl_Lagerfeld_Integration_Expiry_Date() As Date Implements ISmartIMSService.CheckProductAllow_Karl_Lagerfeld_Integration_Expiry_Date
            Return SmartLicenseInfo.Instance.DynaMod_Karl_Lagerfeld_Integration_ExpiryDate
        End Function

        Function CheckProductAllow_i_Bank_Integration() As Boolean Implements ISmartIMSService.CheckProductAllow_i_Bank_Integration
            Return SmartLicenseInfo.Instance.DynaMod_i_Bank_Integration
        End Function

        Function CheckProductAllow_i_Bank_Integration_Expiry_Date() As Date Implements ISmartIMSService.CheckProductAllow_i_Bank_Integration_Expiry_Date
            Return SmartLicenseInfo.Instance.DynaMod_i_Bank_Integration_ExpiryDate
        End Function

        Function CheckProductAllow_SQL_Accounting_Integration() As Boolean Implements ISmartIMSService.CheckProductAllow_SQL_Accounting_Integration
            Return SmartLicenseInfo.Instance.DynaMod_SQL_Accounting_Integration
        End Function

        Function CheckProductAllow_SQL_Accounting_Integration_Expiry_Date() As Date Implements ISmartIMSService.CheckProductAllow_SQL_Accounting_Integration_Expiry_Date
            Return SmartLicenseInfo.Instance.DynaMod_SQL_Accounting_Integration_ExpiryDate
        End Function

        Function CheckProductAllow_WMS_BCS_Integration() As Boolean Implements ISmartIMSService.CheckProductAllow_WMS_BCS_Integration
            Return SmartLicenseInfo.Instance.DynaMod_WMS_BCS_Integration
        End Function

        Function CheckProductAllow_WMS_BCS_Integration_Expiry_Date() As Date Implements ISmartIMSService.CheckProductAllow_WMS_BCS_Integration_Expiry_Date
            Return SmartLicenseInfo.Instance.DynaMod_WMS_BCS_Integration_ExpiryDate
        End Function

        Function CheckProductAllow_Web_API() As Boolean Implements ISmartIMSService.CheckProductAllow_Web_API
            Return SmartLicenseInfo.Instance.DynaMod_Web_API
        End Function

        Function CheckProductAllow_Web_API_Expiry_Date() As Date Implements ISmartIMSService.CheckProductAllow_Web_API_Expiry_Date
            Return SmartLicenseInfo.Instance.DynaMod_Web_API_ExpiryDate
        End Function

        Function CheckProductAllow_AutoCount_Integration() As Boolean Implements ISmartIMSService.CheckProductAllow_AutoCount_Integration
            Return SmartLicenseInfo.Instance.DynaMod_AutoCount_Integration
        End Function

        ''' <summary>
        ''' The method name leaves out Integration, but the value is the integration's expiry date.
        ''' </summary>
        Function CheckProductAllow_AutoCount_Expiry_Date() As Date Implements ISmartIMSService.CheckProductAllow_AutoCount_Expiry_Date
            Return SmartLicenseInfo.Instance.DynaMod_AutoCount_Integration_ExpiryDate
        End Function

        Function CheckProductAllow_BatchEmail() As Boolean Implements ISmartIMSService.CheckProductAllow_BatchEmail
            Return SmartLicenseInfo.Instance.DynaMod_SpecialModule_BatchEmail
        End Function

        ''' <summary>
        ''' BI Plus has base, Standard and Enterprise entries, each with its own flag getter and
        ''' expiry getter.
        ''' </summary>
        Function CheckProductAllow_Business_Intelligence_Plus() As Boolean Implements ISmartIMSService.CheckProductAllow_Business_Intelligence_Plus
            Return SmartLicenseInfo.Instance.DynaMod_BI_Plus
        End Function

        Function CheckProductAllow_Business_Intelligence_Plus_Standard() As Boolean Implements ISmartIMSService.CheckProductAllow_Business_Intelligence_Plus_Standard
            Return SmartLicenseInfo.Instance.DynaMod_BI_Plus_Standard
        End Function

        Function CheckProductAllow_Business_Intelligence_Plus_Enterprise() As Boolean Implements ISmartIMSService.CheckProductAllow_Business_Intelligence_Plus_Enterprise
            Return SmartLicenseInfo.Instance.DynaMod_BI_Plus_Enterprise
        End Function

        Function CheckProductAllow_Business_Intelligence_Plus_Expiry_Date() As Date Implements ISmartIMSService.CheckProductAllow_Business_Intelligence_Plus_Expiry_Date
            Return SmartLicenseInfo.Instance.DynaMod_BI_Plus_ExpiryDate
        End Function

        Function CheckProductAllow_Business_Intelligence_Plus_Standard_Expiry_Date() As Date Implements ISmartIMSService.CheckProductAllow_Business_Intelligence_Plus_Standard_Expiry_Date
            Return SmartLicenseInfo.Instance.DynaMod_BI_Plus_Standard_ExpiryDate
        End Function

        Function CheckProductAllow_Business_Intelligence_Plus_Enterprise_Expiry_Date() As Date Implements ISmartIMSService.CheckProductAllow_Business_Intelligence_Plus_Enterprise_Expiry_Date
            Return SmartLicenseInfo.Instance.DynaMod_BI_Plus_Enterprise_ExpiryDate
        End Function

        ''' <summary>
        ''' The special-module getters from here on return single flags that are also present in the
        ''' full XML.
        ''' </summary>
        Function CheckProductAllow_PriceBook() As Boolean Implements ISmartIMSService.CheckProductAllow_PriceBook
            Return SmartLicenseInfo.Instance.DynaMod_SpecialModule_PriceBook
        End Function

        Function CheckProductAllow_Extended_Field() As Boolean Implements ISmartIMSService.CheckProductAllow_Extended_Field
            Return SmartLicenseInfo.Instance.DynaMod_SpecialModule_ExtendedField
        End Function

        Function CheckProductAllow_OEM() As Boolean Implements ISmartIMSService.CheckProductAllow_OEM
            Return SmartLicenseInfo.Instance.DynaMod_SpecialModule_OEM
        End Function

        Function CheckProductAllow_SiteGiantERPSerialNumber() As Boolean Implements ISmartIMSService.CheckProductAllow_SiteGiantERPSerialNumber
            Return SmartLicenseInfo.Instance.DynaMod_SpecialModule_SiteGiantERPSerialNumber
        End Function

        Function CheckProductAllow_Meter_Reading() As Boolean Implements ISmartIMSService.CheckProductAllow_Meter_Reading
            Return SmartLicenseInfo.Instance.DynaMod_SpecialModule_Meter_Reading
        End Function

        Function CheckProductAllow_Batch_Number() As Boolean Implements ISmartIMSService.CheckProductAllow_Batch_Number
            Return SmartLicenseInfo.Instance.DynaMod_SpecialModule_Batch_Number
        End Function

        Function CheckProductAllow_Warranty() As Boolean Implements ISmartIMSService.CheckProductAllow_Warranty
            Return SmartLicenseInfo.Instance.DynaMod_SpecialModule_Warranty
        End Function

        Function CheckProductAllow_Workshop() As Boolean Implements ISmartIMSService.CheckProductAllow_Workshop
            Return SmartLicenseInfo.Instance.DynaMod_SpecialModule_Workshop
        End Function

        Function CheckProductAllow_Advance_Cost() As Boolean Implements ISmartIMSService.CheckProductAllow_Advance_Cost
            Return SmartLicenseInfo.Instance.DynaMod_SpecialModule_Advance_Cost
        End Function

        Function CheckProductAllow_SupplyChain() As Boolean Implements ISmartIMSService.CheckProductAllow_SupplyChain
            Return SmartLicenseInfo.Instance.DynaMod_SpecialModule_SupplyChain
        End Function

        Function CheckProductAllow_Optical() As Boolean Implements ISmartIMSService.CheckProductAllow_Optical
            Return SmartLicenseInfo.Instance.DynaMod_SpecialModule_Optical
        End Function

        ''' <summary>
        ''' The Lite and middleware key flags are also written first among the full XML entries.
        ''' </summary>
        Function CheckProductLiteKey() As Boolean Implements ISmartIMSService.CheckProductLiteKey
            Return SmartLicenseInfo.Instance.ProductLiteKey
        End Function

        Function CheckProductMiddlewareKey() As Boolean Implements ISmartIMSService.CheckProductMiddlewareKey
            Return SmartLicenseInfo.Instance.ProductMiddlewareKey
        End Function

        ''' <summary>
        ''' Reads the same property as CheckLicenseLITEAccountingUserCount, and the Inventory and
        ''' Full getters below pair up in the same way.
        ''' </summary>
        Function CheckProductLiteAccountingUserCount() As Integer Implements ISmartIMSService.CheckProductLiteAccountingUserCount
            Return SmartLicenseInfo.Instance.DynaMod_LITE_Accounting_UserCount
        End Function

        Function CheckProductLiteInventoryUserCount() As Integer Implements ISmartIMSService.CheckProductLiteInventoryUserCount
            Return SmartLicenseInfo.Instance.DynaMod_LITE_Inventory_UserCount
        End Function

        Function CheckProductLiteFullUserCount() As Integer Implements ISmartIMSService.CheckProductLiteFullUserCount
            Return SmartLicenseInfo.Instance.DynaMod_LITE_Full_UserCount
        End Function

        ''' <summary>
        ''' Get current Server Date
        ''' </summary>
        ''' <returns></returns>
        ''' <remarks></remarks>
        Public Function GetServerDate() As Date Implements ISmartIMSService.GetServerDate
            Dim DBServerDate As Date

            ' Now is the service host's local clock, not a value queried from the database server.
            ' Clients therefore compare against the middle tier's clock and time zone.
            DBServerDate = Now

            Return DBServerDate
        End Function


#End Region

#Region " Custom SQL Methods "
        ''' <summary>
        ''' Please use the Base method
        ''' </summary>
        ''' <param name="aSQLText"></param>
        ''' <param name="aIncludeSchema"></param>
        ''' <param name="aMaxRecords"></param>
        ''' <returns></returns>
        ''' <remarks></remarks>
        Function CustomSQLGetData(ByVal aSQLText As String, ByVal aIncludeSchema As Boolean, ByVal aMaxRecords As Integer) As RemObjects.SDK.Types.Binary Implements ISmartIMSService.CustomSQLGetData
            ' Runs one SQL text on the acquired Data Abstract connection and returns the rows
            ' encoded by the service streamer, optionally with the schema and limited to
            ' aMaxRecords. It checks the AllowDataAccess and AllowExecuteSQL switches and raises
            ' the service's validation and get-data events around the query.
            Dim result As New RemObjects.SDK.Types.Binary

            ' The guards run before anything touches the database. Without an acquired connection
            ' the call fails with a DAException that names this class.
            If Not AllowDataAccess Then Throw New RemObjects.DataAbstract.DAException("Data access has been disabled (SQLGetData)")
            If Not AllowExecuteSQL Then Throw New RemObjects.DataAbstract.DAException("Execution of SQL has been disabled (SQLGetData)")
            If Connection Is Nothing Then Throw New RemObjects.DataAbstract.DAException("No connection was acquired by " & Me.GetType.Name)

            ' The validation event receives the raw SQL with empty parameter-name and value
            ' arrays, so any check a handler makes applies to the whole text.
            TriggerValidateDirectSQLAccess(New DataAbstractServiceSQLValidationEventArgs(Me, Connection, aSQLText, New String() {}, New Object() {}, True))

            ' The before-event carries no table or request details, because this is free SQL and
            ' not a schema table.
            TriggerBeforeGetData(New DataAbstractServiceGetDataEventArgs(Me, Nothing, Nothing))
            ' A transaction is opened only when the connection has none, and openedTransaction
            ' remembers this. Commit or rollback then happens only for a transaction this method
            ' started, and an outer transaction is left to its owner.
            Dim openedTransaction As Boolean = Not Connection.InTransaction

            Try
                If openedTransaction Then
                    BeginTransaction(Connection)
                End If
                Using command As System.Data.IDbCommand = Connection.NewCommand(aSQLText, System.Data.CommandType.Text)
                    ' 86400 seconds, which is 24 hours, before the command times out.
                    command.CommandTimeout = 86400
                    Using reader As System.Data.IDataReader = command.ExecuteReader
                        result = New RemObjects.SDK.Types.Binary
                        ' Initializes the streamer to write into result. The Finally pairs it with
                        ' FinalizeStreamer, so each initialization is closed even when writing
                        ' fails.
                        ServiceDataStreamer.InitializeStreamer(result, RemObjects.DataAbstract.StreamerInitialization.ReadWrite)
                        Try
                            ' The schema is derived from the reader's columns under the table name
                            ' SQLResult. aMaxRecords limits the rows written, and aIncludeSchema
                            ' decides whether that schema goes into the output.
                            ServiceDataStreamer.WriteDataReader(reader, Schema.Schema.DeriveDataReaderSchema(reader, "SQLResult"), aMaxRecords, aIncludeSchema)
                        Finally
                            ServiceDataStreamer.FinalizeStreamer()
                        End Try
                        ' The after-event fires only after the data has been written, while the
                        ' reader is still open.
                        TriggerAfterGetData(New DataAbstractServiceGetDataEventArgs(Me, Nothing, Nothing))
                    End Using
                End Using
                If openedTransaction Then
                    CommitTransaction(Connection)
                End If
            Catch ex As Exception
                ' Rollback runs only for a transaction this method opened. The Finally makes sure
                ' the rethrow still happens if rollback itself throws; the rollback error is then
                ' dropped and the original message is thrown.
                Try
                    If openedTransaction Then
                        RollbackTransaction(Connection)
                    End If
                Finally
                    ' The caller receives a plain Exception holding only the original message; the
                    ' original exception type and stack trace are not passed on.
                    Throw New Exception(ex.Message)
                End Try
            End Try

            Return result
        End Function

        ' Convert a DynaMod-style connection string to a pure SQL-Client-Data-Provider-style connection string
        Private Shared Function ToSqlClientConnectionString(ByVal daConnectionString As String) As String
            ' Turns a Data Abstract style connection string into one SqlConnection accepts. For
            ' example, MSSQL.NET?Server=srv;Database=db;UserID=u becomes Data Source=srv;Initial
            ' Catalog=db;User ID=u. Nothing becomes an empty string, and a string without the
            ' prefix only gets the two key renames.
            Dim result As String = If(daConnectionString, String.Empty)

            ' The prefix test ignores case, but the Server= check after it is case-sensitive and
            ' applies only when Server= is the first key after the prefix.
            If result.StartsWith("MSSQL.NET?", StringComparison.OrdinalIgnoreCase) Then
                result = result.Substring("MSSQL.NET?".Length)

                If result.StartsWith("Server=", StringComparison.Ordinal) Then
                    result = "Data Source=" & result.Substring("Server=".Length)
                End If
            End If

            ' Replace is case-sensitive and changes every occurrence, including any inside a
            ' value, not only the key names.
            Return result _
                .Replace("Database=", "Initial Catalog=") _
                .Replace("UserID=", "User ID=")
        End Function

        ''' <summary>
        ''' Runs the SQL through its own SqlClient connection, built from the acquired connection's
        ''' string, and returns the whole DataSet as XML with inline schema so the client can
        ''' rebuild typed tables with ReadXml. This path does not go through the Data Abstract
        ''' command pipeline: no service events are raised and no transaction is opened.
        ''' </summary>
        Public Overridable Function CustomSQLGetDataset(ByVal aSQLText As String) As RemObjects.SDK.Types.Binary Implements ISmartIMSService.CustomSQLGetDataset
            Dim vResult As New RemObjects.SDK.Types.Binary

            ' The connection must already be acquired. Its string is converted because
            ' SqlConnection cannot parse the Data Abstract prefix and key names.
            Dim sqlClientConnectionString As String = ToSqlClientConnectionString(Connection.ConnectionString)
            Using vSqlClientConnection As New System.Data.SqlClient.SqlConnection()
                vSqlClientConnection.ConnectionString = sqlClientConnectionString

                Using vSql As New System.Data.SqlClient.SqlDataAdapter(aSQLText, vSqlClientConnection)
                    ' 7200 seconds, which is two hours.
                    vSql.SelectCommand.CommandTimeout = 7200
                    Using vDs As New DataSet("RemoteData")
                        ' Fill opens the closed connection and closes it again when done. Each
                        ' result set becomes a table in the RemoteData DataSet, named Table,
                        ' Table1 and so on.
                        vSql.Fill(vDs)
                        Using vStm As New IO.MemoryStream()
                            ' WriteSchema embeds the XSD, so column types survive the trip to the
                            ' client.
                            vDs.WriteXml(vStm, System.Data.XmlWriteMode.WriteSchema)
                            ' The stream is rewound before copying; otherwise the copy would start
                            ' at the end and produce nothing.
                            vStm.Position = 0
                            ' Copy the stream's contents to the out-param
                            RemObjects.SDK.Helpers.StreamHelpers.CopyStreamToStream(vStm, vResult)
                            ' Returning inside the Using blocks still disposes the stream, the
                            ' DataSet, the adapter and the connection.
                            Return vResult
                        End Using
                    End Using
                End Using
            End Using
            Return vResult
        End Function

        ''' <summary>
        ''' Please use the Base method
        ''' </summary>
        ''' <param name="aSQLText"></param>
        ''' <returns></returns>
        ''' <remarks></remarks>
        Function CustomSQLExecuteCommand(ByVal aSQLText As String) As Integer Implements ISmartIMSService.CustomSQLExecuteCommand
            ' Runs one non-query on the acquired connection, using the same guard, event and
            ' transaction pattern as CustomSQLGetData. It returns ExecuteNonQuery's count: for
            ' example 3 for an UPDATE touching three rows, or -1 for statements that report no row
            ' count.
            Dim result As Integer

            If Not AllowDataAccess Then Throw New RemObjects.DataAbstract.DAException("Data access has been disabled (SQLExecuteCommand)")
            If Not AllowExecuteSQL Then Throw New RemObjects.DataAbstract.DAException("Execution of SQL has been disabled (SQLExecuteCommand)")
            If Connection Is Nothing Then Throw New RemObjects.DataAbstract.DAException("No connection was acquired by " & Me.GetType.Name)

            TriggerValidateDirectSQLAccess(New DataAbstractServiceSQLValidationEventArgs(Me, Connection, aSQLText, New String() {}, New Object() {}, True))
            TriggerBeforeExecuteCommand(New DataAbstractServiceExecuteCommandEventArgs(Me, Nothing, Nothing, Nothing))

            ' Opens its own transaction only if none is active, exactly as CustomSQLGetData does.
            Dim openedTransaction As Boolean = Not Connection.InTransaction

            Try
                If openedTransaction Then
                    BeginTransaction(Connection)
                End If
                Using command As System.Data.IDbCommand = Connection.NewCommand(aSQLText, System.Data.CommandType.Text)
                    command.CommandTimeout = 86400
                    result = command.ExecuteNonQuery
                    ' The after-event fires only when execution succeeded.
                    TriggerAfterExecuteCommand(New DataAbstractServiceExecuteCommandEventArgs(Me, Nothing, Nothing, Nothing))
                End Using
                If openedTransaction Then
                    CommitTransaction(Connection)
                End If
            Catch ex As Exception
                Try
                    If openedTransaction Then
                        RollbackTransaction(Connection)
                    End If
                Finally
                    ' The error text holds the message, a blank line (two CRLFs) and the SQL
                    ' itself, so the client can see which statement failed alongside the reason.
                    Throw New Exception(String.Format("{0}{1}{1}{2}", ex.Message, vbCrLf, aSQLText))
                End Try
            End Try

            Return result
        End Function

        ''' <summary>
        ''' Please use the Base method
        ''' </summary>
        ''' <param name="aScriptText"></param>
        ''' <returns></returns>
        ''' <remarks></remarks>
        Function CustomSQLExecuteScript(ByVal aScriptText As String) As String Implements ISmartIMSService.CustomSQLExecuteScript

            ' Runs a multi-batch script one batch at a time and reports the first failure as text
            ' instead of throwing. An empty return means every non-blank batch ran. Nothing also
            ' returns empty, but only after the switch and connection guards have passed.
            If Not AllowDataAccess Then Throw New RemObjects.DataAbstract.DAException("Data access has been disabled (SQLExecuteScript)")
            If Not AllowExecuteSQL Then Throw New RemObjects.DataAbstract.DAException("Execution of SQL has been disabled (SQLExecuteScript)")
            If Connection Is Nothing Then Throw New RemObjects.DataAbstract.DAException("No connection was acquired by " & Me.GetType.Name)

            If aScriptText Is Nothing Then
                Return String.Empty
            End If

            'Split the aScriptText into batches delimited by the "go" statement
            Dim batches As String() = System.Text.RegularExpressions.Regex.Split(aScriptText, "^GO", System.Text.RegularExpressions.RegexOptions.Multiline Or System.Text.RegularExpressions.RegexOptions.IgnoreCase)
            ' batchno counts every piece, blank ones included, so the number in an error message
            ' matches the piece's position in the split, and the total reported is batches.Length.
            Dim batchno As Integer = 0
            ' Each piece from the GO split is one batch. For example, CREATE TABLE t(a int), a
            ' line holding only GO, then INSERT t VALUES(1) give two pieces. The split removes
            ' only the two letters, so anything after GO on its line, including the line break,
            ' stays at the start of the next piece.
            For Each batchText As String In batches
                batchno += 1
                ' Blank pieces, such as the empty one produced when the script begins with GO, are
                ' skipped without validation or events.
                If batchText.Trim.Length <> 0 Then
                    ' Each batch is validated and wrapped in events separately, so handlers see
                    ' the batches one at a time.
                    TriggerValidateDirectSQLAccess(New DataAbstractServiceSQLValidationEventArgs(Me, Connection, batchText, New String() {}, New Object() {}, True))

                    TriggerBeforeExecuteCommand(New DataAbstractServiceExecuteCommandEventArgs(Me, Nothing, Nothing, Nothing))
                    ' The transaction decision is made per batch. With no outer transaction, each
                    ' batch commits on its own, so batches that ran before a failing one stay
                    ' committed.
                    Dim openedTransaction As Boolean = Not Connection.InTransaction
                    Try
                        If openedTransaction Then
                            BeginTransaction(Connection)
                        End If
                        Using command As System.Data.IDbCommand = Connection.NewCommand(batchText, System.Data.CommandType.Text)
                            command.CommandTimeout = 86400
                            Call command.ExecuteNonQuery()
                            TriggerAfterExecuteCommand(New DataAbstractServiceExecuteCommandEventArgs(Me, Nothing, Nothing, Nothing))
                        End Using
                        If openedTransaction Then
                            CommitTransaction(Connection)
                        End If
                    Catch ex As Exception
                        ' A rollback error is swallowed, so the reported text always describes the
                        ' batch's own failure.
                        If openedTransaction Then
                            Try
                                RollbackTransaction(Connection)
                            Catch
                            End Try
                        End If
                        ' For example, a failure in the second of three pieces returns Batch 2 of
                        ' 3: followed by the message, a blank line and that batch's text. Later
                        ' batches are not run.
                        Return String.Format("Batch {0} of {1}: {2}{3}{3}{4}", batchno, batches.Length, ex.Message, vbCrLf, batchText)
                    End Try
                End If
            Next

            ' The empty string is the success signal.
            Return String.Empty
        End Function

        ''' <summary>
        ''' Fills a DataSet from the caller's SQL and connection string, writes it as XML with
        ''' schema into the sync folder, zips that file to FileName.zip, and deletes the XML. Only
        ''' the archive is left for GetFileList and DownloadFile. Exceptions are not caught, so the
        ''' method either returns True or throws to the client.
        ''' </summary>
        Function CompressDataToFile(ByVal SQL As String, ByVal FileName As String, ByVal ConnectionString As String) As Boolean Implements ISmartIMSService.CompressDataToFile
            If Not AllowExecuteSQL Then Throw New RemObjects.DataAbstract.DAException("Execution of SQL has been disabled (CompressDataToFile)")
            Dim result As Boolean = False

            Using vSqlClientConnection As New System.Data.SqlClient.SqlConnection()
                vSqlClientConnection.ConnectionString = ConnectionString

                Using vSql As New System.Data.SqlClient.SqlDataAdapter(SQL, vSqlClientConnection)
                    vSql.SelectCommand.CommandTimeout = 7200
                    Using vDs As New DataSet("RemoteData")
                        vSql.Fill(vDs)
                        ' The first table is renamed UserData. If the query returns no result set,
                        ' nothing is renamed and the DataSet is written without tables.
                        If vDs.Tables.Count > 0 Then
                            vDs.Tables(0).TableName = "UserData"
                        End If


                        ' The folder is created on demand, as GetFileList also does.
                        If Not System.IO.Directory.Exists(FDataSyncFolder) Then
                            System.IO.Directory.CreateDirectory(FDataSyncFolder)
                        End If

                        ' Extensions are appended before resolution, so the containment check
                        ' covers the final names. A FileName such as ..\x resolves outside the
                        ' folder and throws UnauthorizedAccessException before any file is
                        ' written.
                        Dim xmlFileName As String = ResolveDataSyncPath(String.Format("{0}{1}", FileName, ".xml"))
                        Dim zipFileName As String = ResolveDataSyncPath(String.Format("{0}{1}", FileName, ".zip"))
                        ' An existing XML file with the same name is overwritten.
                        vDs.WriteXml(xmlFileName, System.Data.XmlWriteMode.WriteSchema)

                        Using vZipFile As New Zip()
                            ' The archive is created, the XML file is added, and the archive is
                            ' closed before the XML file is removed.
                            vZipFile.Create(zipFileName)
                            vZipFile.AddFile(xmlFileName)
                            vZipFile.Close()
                        End Using

                        ' The XML file is only an intermediate; only the zip remains in the
                        ' folder.
                        If System.IO.File.Exists(xmlFileName) Then
                            System.IO.File.Delete(xmlFileName)
                        End If

                        result = True
                    End Using
                End Using
            End Using

            Return result
        End Function

        ''' <summary>
        ''' Runs the caller's SQL into a UserData table and wraps the DataSet in a
        ''' SerializeFileForm. It serialises that form with GenericXmlSerializer, encodes the XML as
        ''' UTF-8, compresses it with SmartLib.Compress, and inserts the result as one
        ''' AcFileCompressed row. Errors after the switch check are swallowed and reported only as
        ''' False.
        ''' </summary>
        Function CompressDataToRecord(ByVal SQL As String, ByVal FileName As String, ByVal FileSource As String, ByVal ConnectionString As String) As Boolean Implements ISmartIMSService.CompressDataToRecord
            If Not AllowExecuteSQL Then Throw New RemObjects.DataAbstract.DAException("Execution of SQL has been disabled (CompressDataToRecord)")
            Dim result As Boolean = False

            Using vSqlClientConnection As New System.Data.SqlClient.SqlConnection()
                vSqlClientConnection.ConnectionString = ConnectionString

                Using vSql As New System.Data.SqlClient.SqlDataAdapter(SQL, vSqlClientConnection)
                    vSql.SelectCommand.CommandTimeout = 7200
                    Try
                        Using vDataSet As New DataSet("RemoteData")
                            ' Adding the table first and filling it by name guarantees that a
                            ' UserData table exists, even when the query returns no result set.
                            vDataSet.Tables.Add("UserData")
                            vSql.Fill(vDataSet, "UserData")

                            Dim x As New SerializeFileForm
                            x.RemoteDataset = vDataSet

                            Dim objCmd As New System.Data.SqlClient.SqlCommand("INSERT INTO AcFileCompressed " & _
                                                                        "(AcFileCompressedID, FileName, FileSource, FileCompressed, CreateDate) Values" & _
                                                                        "(@AcFileCompressedID, @FileName, @FileSource, @FileCompressed, @CreateDate)", vSqlClientConnection)
                            ' A new GUID string of 36 characters fits the 40-character column and
                            ' gives each stored file its own key.
                            objCmd.Parameters.Add("@AcFileCompressedID", System.Data.SqlDbType.NVarChar, 40).Value = System.Guid.NewGuid.ToString
                            objCmd.Parameters.Add("@FileName", System.Data.SqlDbType.NVarChar, 512).Value = FileName
                            objCmd.Parameters.Add("@FileSource", System.Data.SqlDbType.NVarChar, 100).Value = FileSource
                            ' The pipeline is serialize, then UTF-8 bytes, then compress. Readers
                            ' of the column must reverse it in that order: decompress, decode as
                            ' UTF-8, then deserialize. With no explicit size, the parameter size
                            ' follows the byte array.
                            objCmd.Parameters.Add("@FileCompressed", System.Data.SqlDbType.Binary).Value = SmartLib.Compress(System.Text.Encoding.UTF8.GetBytes(GenericXmlSerializer.SerializeObject(x)))
                            ' CreateDate is the service host's local time.
                            objCmd.Parameters.Add("@CreateDate", System.Data.SqlDbType.DateTime).Value = Now
                            ' Fill opened and closed the connection on its own, so it has to be
                            ' opened again here for the insert.
                            vSqlClientConnection.Open()
                            objCmd.ExecuteNonQuery()
                        End Using

                        result = True
                    Catch ex As Exception
                        ' Any failure, whether in Fill, serialisation or the insert, becomes False
                        ' with no message, so callers cannot tell which step failed.
                        result = False
                    Finally
                        ' Close in the Finally also covers the case where the insert opened the
                        ' connection and then threw.
                        vSqlClientConnection.Close()
                    End Try
                End Using
            End Using

            Return result
        End Function

        ''' <summary>
        ''' Finds the approver user IDs for a customer approval transaction with the schema command
        ''' FindApproverRecordByTransactionID. It then raises OnRequestApproval on the
        ''' ISmartIMSApprovalEvents sink of every live session whose UserID matches. A user signed
        ''' in on two sessions gets the event twice, and a user with no session gets nothing and no
        ''' error. The three methods below follow the same steps with a different command, parameter
        ''' and event.
        ''' </summary>
        Public Overridable Sub SendRequestForApproval(strTransactionID As String) Implements ISmartIMSService.SendRequestForApproval
            ' Search the current session list by user id
            Dim vReader As IDataReader = ServiceSchema.NewDataReaderCommand(Connection, "FindApproverRecordByTransactionID", New String() {"AcCusApprovalID"}, New String() {strTransactionID}).ExecuteReader()

            Try
                While vReader.Read

                    ' Only the first column of each row is used, converted to text as the user ID.
                    Dim strUserID As String = vReader.GetValue(0).ToString
                    Dim sessions As List(Of Guid) = New List(Of Guid)

                    ' get current sessions
                    sessions = CType(SessionManager.GetAllSessions(), List(Of Guid))
                    ' The session list is fetched again for each approver row, so sessions that
                    ' start during the loop can be included for later rows.
                    For i As Integer = 0 To sessions.Count - 1
                        ' Each session's UserID item is compared without regard to case, so IDs
                        ' stored as ADMIN and admin match.
                        If String.Equals(CType(SessionManager.GetExistingSession(sessions.Item(i), False).Item("UserID"), String), strUserID, StringComparison.OrdinalIgnoreCase) Then
                            ' invoke
                            CType(GetEventSink(GetType(ISmartIMSApprovalEvents), sessions.Item(i)), ISmartIMSApprovalEvents).OnRequestApproval(strTransactionID, strUserID)
                        End If
                    Next
                End While
            Finally
                ' Close in the Finally releases the reader even if an event call throws; that
                ' exception then leaves the method.
                vReader.Close()
            End Try
            ' Only drops the local reference once the reader is already closed.
            vReader = Nothing
        End Sub

        ''' <summary>
        ''' Supplier credit-limit variant: the same flow, using the _SupCreditLimit command and the
        ''' AcSupApprovalID parameter. Approvers receive the same OnRequestApproval event with the
        ''' same two arguments, so the event alone does not show which kind of approval it is.
        ''' </summary>
        Public Overridable Sub SendRequestForApprovalForSupplierCreditLimit(strTransactionID As String) Implements ISmartIMSService.SendRequestForApprovalForSupplierCreditLimit
            ' Search the current session list by user id
            Dim vReader As IDataReader = ServiceSchema.NewDataReaderCommand(Connection, "FindApproverRecordByTransactionID_SupCreditLimit", New String() {"AcSupApprovalID"}, New String() {strTransactionID}).ExecuteReader()

            Try
                While vReader.Read

                    Dim strUserID As String = vReader.GetValue(0).ToString
                    Dim sessions As List(Of Guid) = New List(Of Guid)

                    ' get current sessions
                    sessions = CType(SessionManager.GetAllSessions(), List(Of Guid))
                    For i As Integer = 0 To sessions.Count - 1
                        If String.Equals(CType(SessionManager.GetExistingSession(sessions.Item(i), False).Item("UserID"), String), strUserID, StringComparison.OrdinalIgnoreCase) Then
                            ' invoke
                            CType(GetEventSink(GetType(ISmartIMSApprovalEvents), sessions.Item(i)), ISmartIMSApprovalEvents).OnRequestApproval(strTransactionID, strUserID)
                        End If
                    Next
                End While
            Finally
                vReader.Close()
            End Try
            vReader = Nothing
        End Sub

        ''' <summary>
        ''' Opposite direction: finds the requestor for the transaction with
        ''' FindRequestorRecordByTransactionID and raises OnRespondApproval on the
        ''' ISmartIMSApprovalRespondEvents sink of each of that user's sessions.
        ''' </summary>
        Public Overridable Sub SendRespondForApproval(strTransactionID As String) Implements ISmartIMSService.SendRespondForApproval
            ' Search the current session list by user id
            Dim vReader As IDataReader = ServiceSchema.NewDataReaderCommand(Connection, "FindRequestorRecordByTransactionID", New String() {"AcCusApprovalID"}, New String() {strTransactionID}).ExecuteReader()

            Try
                While vReader.Read

                    Dim strUserID As String = vReader.GetValue(0).ToString
                    Dim sessions As List(Of Guid) = New List(Of Guid)

                    ' get current sessions
                    sessions = CType(SessionManager.GetAllSessions(), List(Of Guid))
                    For i As Integer = 0 To sessions.Count - 1
                        If String.Equals(CType(SessionManager.GetExistingSession(sessions.Item(i), False).Item("UserID"), String), strUserID, StringComparison.OrdinalIgnoreCase) Then
                            ' invoke
                            CType(GetEventSink(GetType(ISmartIMSApprovalRespondEvents), sessions.Item(i)), ISmartIMSApprovalRespondEvents).OnRespondApproval(strTransactionID, strUserID)
                        End If
                    Next
                End While
            Finally
                vReader.Close()
            End Try
            vReader = Nothing
        End Sub

        ''' <summary>
        ''' Supplier credit-limit counterpart of SendRespondForApproval, keyed by AcSupApprovalID.
        ''' </summary>
        Public Overridable Sub SendRespondForApprovalForSupplierCreditLimit(strTransactionID As String) Implements ISmartIMSService.SendRespondForApprovalForSupplierCreditLimit
            ' Search the current session list by user id
            Dim vReader As IDataReader = ServiceSchema.NewDataReaderCommand(Connection, "FindRequestorRecordByTransactionID_SupCreditLimit", New String() {"AcSupApprovalID"}, New String() {strTransactionID}).ExecuteReader()

            Try
                While vReader.Read

                    Dim strUserID As String = vReader.GetValue(0).ToString
                    Dim sessions As List(Of Guid) = New List(Of Guid)

                    ' get current sessions
                    sessions = CType(SessionManager.GetAllSessions(), List(Of Guid))
                    For i As Integer = 0 To sessions.Count - 1
                        If String.Equals(CType(SessionManager.GetExistingSession(sessions.Item(i), False).Item("UserID"), String), strUserID, StringComparison.OrdinalIgnoreCase) Then
                            ' invoke
                            CType(GetEventSink(GetType(ISmartIMSApprovalRespondEvents), sessions.Item(i)), ISmartIMSApprovalRespondEvents).OnRespondApproval(strTransactionID, strUserID)
                        End If
                    Next
                End While
            Finally
                vReader.Close()
            End Try
            vReader = Nothing
        End Sub

        ''' <summary>
        ''' Returns one TUserInfo per live session, pairing the session GUID as text with its UserID
        ''' item. With no sessions, ReDim to -1 gives an empty array rather than Nothing.
        ''' </summary>
        Public Overridable Function GetSessionUserList() As TUserInfo() Implements ISmartIMSService.GetSessionUserList
            Dim vRtn() As TUserInfo

            ' Search the current session list by user id
            Dim sessions As List(Of Guid) = New List(Of Guid)

            ' get current sessions
            sessions = CType(SessionManager.GetAllSessions(), List(Of Guid))
            ' The array is sized from the session list taken just above, so it matches that
            ' snapshot even if sessions change during the loop.
            ReDim vRtn(sessions.Count - 1)
            For i As Integer = 0 To sessions.Count - 1
                vRtn(i) = New TUserInfo
                ' Guid.ToString gives the default hyphenated 36-character form.
                vRtn(i).SessionID = sessions.Item(i).ToString
                vRtn(i).UserID = CType(SessionManager.GetExistingSession(sessions.Item(i), False).Item("UserID"), String)
            Next

            Return vRtn
        End Function

        ''' <summary>
        ''' Joins every session's UserID, placing ||| after each one: two sessions give u1|||u2|||,
        ''' trailing delimiter included, and no sessions give an empty string. A user with several
        ''' sessions appears once per session.
        ''' </summary>
        Public Overridable Function GetSessionUserStringList() As String Implements ISmartIMSService.GetSessionUserStringList
            Dim sessions As List(Of Guid) = New List(Of Guid)

            ' get current sessions
            sessions = CType(SessionManager.GetAllSessions(), List(Of Guid))
            Dim strTmp As String = String.Empty
            Dim vRtn As New System.Text.StringBuilder
            For i As Integer = 0 To sessions.Count - 1
                ' AppendFormat writes a missing UserID as empty text, which still leaves its
                ' delimiter, so the number of delimiters always equals the number of sessions.
                vRtn.AppendFormat("{0}|||", SessionManager.GetExistingSession(sessions.Item(i), False).Item("UserID"))
            Next

            Return vRtn.ToString
        End Function

        ''' <summary>
        ''' Lists every file directly inside the sync folder. The folder is created first, so a
        ''' missing folder yields an empty array instead of an exception.
        ''' </summary>
        Public Overridable Function GetFileList() As TFileInfo() Implements ISmartIMSService.GetFileList
            Dim vRtn() As TFileInfo

            If Not System.IO.Directory.Exists(FDataSyncFolder) Then
                System.IO.Directory.CreateDirectory(FDataSyncFolder)
            End If
            Dim Info As New System.IO.DirectoryInfo(FDataSyncFolder)
            ' The *.* pattern lists top-level files only, not files in subfolders.
            Dim FileInfo() As System.IO.FileInfo = Info.GetFiles("*.*")
            Dim size As Integer = FileInfo.GetLength(0)

            ReDim vRtn(size - 1)
            For i As Integer = 0 To size - 1
                vRtn(i) = New TFileInfo
                ' Extension includes the dot, as in .zip. Name has no directory part, which is the
                ' form DownloadFile, DownloadFilePart and RemoveFile expect.
                vRtn(i).TypeName = FileInfo(i).Extension
                vRtn(i).FileName = FileInfo(i).Name
                ' CInt throws OverflowException for a file larger than Integer.MaxValue bytes.
                vRtn(i).Size = CInt(FileInfo(i).Length)
            Next

            Return vRtn
        End Function

        ''' <summary>
        ''' Turns a client file name into a full path and refuses any result outside the sync
        ''' folder. For example, a.zip resolves inside DataSync and is returned, while ..\a.zip or
        ''' an absolute path elsewhere resolves outside and raises UnauthorizedAccessException. The
        ''' base gets a trailing separator so that a sibling folder such as DataSyncOld, which
        ''' shares the text prefix, is not accepted.
        ''' </summary>
        Private Shared Function ResolveDataSyncPath(ByVal fileName As String) As String
            Dim basePath As String = System.IO.Path.GetFullPath(FDataSyncFolder)
            If Not basePath.EndsWith(System.IO.Path.DirectorySeparatorChar.ToString()) Then
                basePath &= System.IO.Path.DirectorySeparatorChar
            End If
            ' GetFullPath collapses .. segments before the check, so the comparison sees the final
            ' location.
            Dim fullPath As String = System.IO.Path.GetFullPath(FDataSyncFolder & fileName)
            ' The comparison ignores case, in line with Windows path rules.
            If Not fullPath.StartsWith(basePath, StringComparison.OrdinalIgnoreCase) Then
                Throw New System.UnauthorizedAccessException("Access to the path is denied.")
            End If
            Return fullPath
        End Function

        ''' <summary>
        ''' Returns one slice of a sync-folder file; PartNo starts at 1. For example, PartSize 1000
        ''' and PartNo 3 on a 2500-byte file skip 2000 bytes and return the last 500. The client
        ''' decides how many parts to request from the size GetFileList reports.
        ''' </summary>
        Public Overridable Function DownloadFilePart(FileName As String, PartNo As Integer, PartSize As Integer) As RemObjects.SDK.Types.Binary Implements ISmartIMSService.DownloadFilePart
            Dim result As New RemObjects.SDK.Types.Binary
            ' The path is checked before the stream opens, and FileMode.Open throws if the file
            ' does not exist.
            Using vFile As New System.IO.FileStream(ResolveDataSyncPath(FileName), System.IO.FileMode.Open, System.IO.FileAccess.Read, System.IO.FileShare.Read)
                ' Offset of the part. The multiplication is in Integer, so PartSize times (PartNo
                ' - 1) must stay within Integer range.
                Dim vSkipSize As Integer = PartSize * (PartNo - 1)
                Dim vRemainSize As Integer = CInt(vFile.Length) - vSkipSize
                ' The slice is PartSize bytes or whatever remains, whichever is smaller. A part
                ' starting exactly at the end of the file gives an empty slice.
                Dim size As Integer = CInt(IIf(vRemainSize > PartSize, PartSize, vRemainSize))

                Dim vTmp(size - 1) As Byte
                ' Position is set before reading, so the read starts at the part's offset.
                vFile.Position = vSkipSize

                vFile.Read(vTmp, 0, vTmp.Length)
                result.Write(vTmp, vTmp.Length)
            End Using

            Return result
        End Function

        ''' <summary>
        ''' Returns the whole file in one Binary. FileShare.Read lets other readers, such as
        ''' parallel DownloadFilePart calls, open the same file at the same time.
        ''' </summary>
        Public Overridable Function DownloadFile(FileName As String) As RemObjects.SDK.Types.Binary Implements ISmartIMSService.DownloadFile
            Dim result As New RemObjects.SDK.Types.Binary
            Using vFile As New System.IO.FileStream(ResolveDataSyncPath(FileName), System.IO.FileMode.Open, System.IO.FileAccess.Read, System.IO.FileShare.Read)
                ' Copy the stream's contents to the out-param
                RemObjects.SDK.Helpers.StreamHelpers.CopyStreamToStream(vFile, result)
            End Using

            Return result
        End Function

        ''' <summary>
        ''' Deletes a sync-folder file by name. A missing file is not an error, but a name that
        ''' resolves outside the folder throws.
        ''' </summary>
        Public Overridable Sub RemoveFile(FileName As String) Implements ISmartIMSService.RemoveFile
            Dim filePath As String = ResolveDataSyncPath(FileName)
            If System.IO.File.Exists(filePath) Then
                System.IO.File.Delete(filePath)
            End If
        End Sub

        'This is for maintenance useage
        Public Function GetSystemVersion() As String Implements ISmartIMSService.GetSystemVersion
            ' Builds the text from two fixed literals, giving a release number, the word Build and
            ' a build number. A new release has to change these literals.
            Return System.String.Format("{0} Build {1}", "2026.2", "0007")
        End Function

        ''' <summary>
        ''' Returns the licence's company list node as it is; it can be Nothing, the case
        ''' GetDynamodLicenseInfoFull guards against.
        ''' </summary>
        Function CheckCompanyInfo() As System.Xml.XmlNode Implements ISmartIMSService.CheckCompanyInfo
            Return SmartLicenseInfo.Instance.CompanyInfoList
        End Function

        ''' <summary>
        ''' Get SQL result into Microsoft XML format
        ''' </summary>
        ''' <param name="SQL"></param>
        ''' <param name="connString"></param>
        ''' <returns></returns>
        ''' <remarks></remarks>
        Public Function CustomSQLGetXML(ByVal SQL As String, ByVal connString As String) As System.Xml.XmlNode Implements ISmartIMSService.CustomSQLGetXML
            ' Runs the caller's SQL against the caller's connection string and returns the rows as
            ' an XmlNode. The node returned is the DocumentElement root that DataTable.WriteXml
            ' uses for a table outside a DataSet, and each row is a Result element under it.
            If Not AllowExecuteSQL Then Throw New RemObjects.DataAbstract.DAException("Execution of SQL has been disabled (CustomSQLGetXML)")
            Dim vRtn As System.Xml.XmlNode = Nothing

            Try

                Using vSqlClientConnection As New System.Data.SqlClient.SqlConnection()
                    vSqlClientConnection.ConnectionString = connString
                    Using vSql As New System.Data.SqlClient.SqlDataAdapter(SQL, vSqlClientConnection)
                        Using vDt As New System.Data.DataTable
                            vSql.Fill(vDt)
                            ' Naming the table Result sets the element name of every row, for
                            ' example <Result><Code>A1</Code></Result>.
                            vDt.TableName = "Result"

                            Dim doc As New System.Xml.XmlDocument()
                            Using stringWriter As New System.IO.StringWriter()
                                ' IgnoreSchema leaves out the XSD, so column types are not
                                ' carried: values arrive as element text, and DBNull columns are
                                ' left out of their row.
                                vDt.WriteXml(stringWriter, System.Data.XmlWriteMode.IgnoreSchema)
                                doc.LoadXml(stringWriter.ToString())
                            End Using

                            ' XPath selects the root element of the loaded document; that node is
                            ' what goes back to the client.
                            vRtn = doc.SelectSingleNode("/DocumentElement")

                            Return vRtn
                        End Using
                    End Using
                End Using
            Catch ex As Exception
                ' Any failure is rethrown as a plain Exception that keeps only the message.
                Throw New Exception(ex.Message)

            End Try

            Return vRtn
        End Function

        ''' <summary>
        ''' Executes one non-query on the caller's connection string. It returns an empty string on
        ''' success or, on failure, the exception's full text including the stack trace; the row
        ''' count is not returned.
        ''' </summary>
        Function CustomSQLClientCommand(ByVal SQL As String, ByVal connString As String) As String Implements ISmartIMSService.CustomSQLClientCommand
            If Not AllowExecuteSQL Then Throw New RemObjects.DataAbstract.DAException("Execution of SQL has been disabled (CustomSQLClientCommand)")
            Dim errMsg As String = String.Empty

            ' The connection is created and given its string before the Using statement, which
            ' then owns it and disposes it at the end.
            Dim cn As System.Data.SqlClient.SqlConnection = New System.Data.SqlClient.SqlConnection()
            cn.ConnectionString = connString
            Using cn
                Using cmd As System.Data.SqlClient.SqlCommand = New System.Data.SqlClient.SqlCommand(SQL, cn)
                    Try
                        ' Open sits inside the Try, so an unreachable server is also reported
                        ' through the returned text.
                        cmd.Connection.Open()
                        cmd.ExecuteNonQuery()
                    Catch ex As Exception
                        errMsg = ex.ToString
                    Finally
                        ' Close is allowed on a connection that never opened, so the Finally also
                        ' runs cleanly when Open failed.
                        cmd.Connection.Close()
                    End Try
                End Using
            End Using

            Return errMsg
        End Function

        ''' <summary>
        ''' Get SQL Result into XML String
        ''' </summary>
        ''' <param name="SQL"></param>
        ''' <param name="connString"></param>
        ''' <returns></returns>
        ''' <remarks></remarks>
        Public Function CustomSQLGetXMLString(ByVal SQL As String, ByVal connString As String) As String Implements ISmartIMSService.CustomSQLGetXMLString
            ' Works like CustomSQLGetXML but returns the XML text with an inline schema. On
            ' failure it returns the exception's full text instead of throwing, so callers tell
            ' the two apart by the content of the string.
            If Not AllowExecuteSQL Then Throw New RemObjects.DataAbstract.DAException("Execution of SQL has been disabled (CustomSQLGetXMLString)")
            Dim vRtn As String = String.Empty

            Try

                Using vSqlClientConnection As New System.Data.SqlClient.SqlConnection()
                    vSqlClientConnection.ConnectionString = connString
                    Using vSql As New System.Data.SqlClient.SqlDataAdapter(SQL, vSqlClientConnection)
                        Using vDt As New System.Data.DataTable

                            vSql.Fill(vDt)
                            vDt.TableName = "Result"

                            Using stringWriter As New System.IO.StringWriter()
                                ' WriteSchema puts the XSD before the rows, so the client can
                                ' reload typed columns with DataTable.ReadXml.
                                vDt.WriteXml(stringWriter, System.Data.XmlWriteMode.WriteSchema)
                                vRtn = stringWriter.ToString()
                            End Using

                        End Using
                    End Using
                End Using

            Catch ex As Exception
                vRtn = ex.ToString
            End Try

            Return vRtn
        End Function

        ''' <summary>
        ''' Progress of the current backup in percent, shared by every service instance.
        ''' BackupDatabase resets it to 0, ProgressEventHandler updates it from SMO notifications,
        ''' and DatabaseBackupProgress returns it to polling clients. Two backups running at once
        ''' write the same field.
        ''' </summary>
        Private Shared FDatabaseBackupProgress As Integer

        ''' <summary>
        ''' Backup Database
        ''' </summary>
        ''' <param name="ConnectionName"></param>
        ''' <param name="DatabaseFileName"></param>
        ''' <param name="ErrorMessage"></param>
        ''' <returns></returns>
        ''' <remarks></remarks>
        Function BackupDatabase(ByVal ConnectionName As String, ByRef DatabaseFileName As String, ByRef ErrorMessage As String) As Boolean Implements ISmartIMSService.BackupDatabase
            ' Looks up the named Data Abstract connection and derives server, database and
            ' credentials from its string through SmartDBInfo. It then runs a full SMO database
            ' backup into the folder from DatabaseBackupDirectory. The file name comes back
            ' through DatabaseFileName and any failure text through ErrorMessage, and the Boolean
            ' says which applies. An unknown ConnectionName leaves the string empty, and what
            ' SmartDBInfo does with it decides the failure.
            Dim result As Boolean = False

            Dim daConnectionString As String = String.Empty
            ' FindItem yields Nothing for an unknown name, which the check below handles by
            ' leaving the string empty.
            Dim cn As ConnectionDefinition = Engine.ConnectionManager.ConnectionDefinitions.FindItem(ConnectionName)
            If cn IsNot Nothing Then
                daConnectionString = cn.ConnectionString
            End If

            Dim bkup As New Backup
            Try
                Dim DatabaseInfo As New SmartDBInfo(daConnectionString)
                ' DatabaseBackupDirectory runs here, so the folder is created on the service's
                ' machine at this point, and an error creating its fallback ends up in
                ' ErrorMessage.
                Dim strFolderName As String = DatabaseBackupDirectory()
                ' The name is the database name, an underscore, the local date and time as
                ' yyyyMMdd_HHmmss, and .bak; a database named Sales gives Sales_ followed by that
                ' 15-character stamp. It is set before the backup runs, so it holds the intended
                ' name even when the call fails.
                DatabaseFileName = String.Format("{0}_{1}.bak", DatabaseInfo.DatabaseName, Now.ToString("yyyyMMdd_HHmmss"))
                Dim strFileName As String = String.Format("{0}\{1}", strFolderName, DatabaseFileName)

                Dim sqlServerConnection As ServerConnection
                ' Integrated security connects as the service's Windows identity; otherwise the
                ' SQL login from the connection string is used.
                If DatabaseInfo.IsIntegratedSecurity Then
                    sqlServerConnection = New ServerConnection(DatabaseInfo.InstanceName)
                Else
                    sqlServerConnection = New ServerConnection(DatabaseInfo.InstanceName, DatabaseInfo.UserName, DatabaseInfo.Password)
                End If
                ' 36000 seconds, which is ten hours, for statements sent through this connection.
                sqlServerConnection.StatementTimeout = 36000
                Dim sqlServer As New Microsoft.SqlServer.Management.Smo.Server(sqlServerConnection)

                ' Reset before the backup starts, so a poll during setup does not show the
                ' previous run's final value.
                FDatabaseBackupProgress = 0

                bkup.Action = Microsoft.SqlServer.Management.Smo.BackupActionType.Database
                ' Set name and description are built from the database name, for example Sales
                ' Backup and Full backup of Sales.
                bkup.BackupSetName = String.Format("{0} Backup", DatabaseInfo.DatabaseName)
                bkup.BackupSetDescription = String.Format("Full backup of {0}", DatabaseInfo.DatabaseName)
                bkup.Database = DatabaseInfo.DatabaseName
                With bkup
                    ' SQL Server writes the backup file itself, so this path is opened on the
                    ' database server's file system. The folder chosen on the service's machine
                    ' must therefore be reachable at the same path there.
                    .Devices.AddDevice(strFileName, Microsoft.SqlServer.Management.Smo.DeviceType.File)
                    .Incremental = False
                    .LogTruncation = Microsoft.SqlServer.Management.Smo.BackupTruncateLogType.TruncateOnly
                    ' Notifications arrive at every 1 percent, so the progress field moves in
                    ' single steps.
                    .PercentCompleteNotification = 1
                    ' The handler is attached to this call's Backup object only, and it goes away
                    ' with that object.
                    AddHandler .PercentComplete, AddressOf ProgressEventHandler

                    ' Deleting an older file with the same name means the device holds only this
                    ' backup set instead of having it appended.
                    If System.IO.File.Exists(strFileName) Then
                        System.IO.File.Delete(strFileName)
                    End If

                    ' SqlBackup blocks until the backup finishes, and progress notifications
                    ' arrive during this call.
                    .SqlBackup(sqlServer)
                End With

                ErrorMessage = String.Empty
                result = True
            Catch ex As Exception
                ' Only the message is passed back; the exception itself does not reach the client.
                ErrorMessage = ex.Message
                result = False
            End Try

            Return result
        End Function

        ''' <summary>
        ''' Receives SMO percent notifications during SqlBackup and stores the value for
        ''' DatabaseBackupProgress. DoEvents processes pending Windows messages on the calling
        ''' thread before the value is stored.
        ''' </summary>
        Public Sub ProgressEventHandler(ByVal sender As Object, ByVal e As PercentCompleteEventArgs)
            System.Windows.Forms.Application.DoEvents() 'This is needed when not using a seperate thread

            FDatabaseBackupProgress = e.Percent
        End Sub

        ''' <summary>
        ''' Chooses the backup folder: a fixed folder on drive C if it exists or can be created,
        ''' otherwise a folder under the application's startup path, created if missing. A failure
        ''' to create the fixed folder is swallowed; a failure to create the fallback is not.
        ''' </summary>
        Public Function DatabaseBackupDirectory() As String Implements ISmartIMSService.DatabaseBackupDirectory
            Dim result As String = String.Empty

            Dim blnDifferentDriver As Boolean = False
            Dim vBackupDirectory As String


            ' The fixed location is always tried first.
            vBackupDirectory = "C:\EldeNix\DynaMod Database Backup"

            Dim strFolderName As String = vBackupDirectory
            If System.IO.Directory.Exists(strFolderName) = False Then
                ' Creation errors, such as a missing drive or no write rights, are caught and
                ' ignored; the existence check below decides which folder is used.
                Try
                    System.IO.Directory.CreateDirectory(strFolderName)
                Catch ex As Exception
                End Try
            End If
            ' blnDifferentDriver is True exactly when the fixed folder exists after the attempt.
            If System.IO.Directory.Exists(strFolderName) Then
                blnDifferentDriver = True
            Else
                blnDifferentDriver = False
            End If

            If blnDifferentDriver Then
                result = strFolderName
            Else
                ' Fallback under the startup path. An error creating it is not caught and reaches
                ' the caller, which in BackupDatabase becomes ErrorMessage.
                result = System.Windows.Forms.Application.StartupPath & "\DynaMod Database Backup"
                If System.IO.Directory.Exists(result) = False Then
                    System.IO.Directory.CreateDirectory(result)
                End If
            End If

            Return result
        End Function

        ''' <summary>
        ''' Returns the shared progress value: 0 before any backup, and the last notified percent
        ''' after one finishes or fails.
        ''' </summary>
        Public Function DatabaseBackupProgress() As Integer Implements ISmartIMSService.DatabaseBackupProgress
            Return FDatabaseBackupProgress
        End Function

#Region " DoEInvoice "

        ''' <summary>
        ''' Writes buyer registration and address details onto a document's e-invoice record through
        ''' the pfAcEInvoiceTransactionM_UpdateBuyerInfo procedure. It runs on a SqlClient
        ''' connection opened from the acquired connection's string. Every value is passed as a
        ''' string, so the procedure's own parameter types decide any conversion. True means the
        ''' procedure ran without error; any failure, including connection errors, becomes False
        ''' with no message.
        ''' </summary>
        Public Overridable Function DoEInvoiceUpdateBuyerInfo(ByVal DocumentType As String, ByVal DocumentNumber As String, ByVal EInvoiceRegName As String, ByVal EInvoiceRegTIN As String, ByVal EInvoiceRegNumber As String, ByVal EInvoiceIsMalaysian As String, ByVal EInvoiceRegType As String, ByVal EInvoiceRegNumber_NRIC As String, ByVal EInvoiceRegNumber_PASSPORT As String, ByVal EInvoiceRegNumber_BRN As String, ByVal EInvoiceRegNumber_ARMY As String, ByVal EInvoiceRegSSTNumber As String, ByVal EInvoiceRegEmail As String, ByVal EInvoiceRegContactNumber As String, ByVal EInvoiceAddressLine0 As String, ByVal EInvoiceAddressLine1 As String, ByVal EInvoiceAddressLine2 As String, ByVal EInvoiceAddressPostalZone As String, ByVal EInvoiceAddressCityName As String, ByVal AcEInvoiceAddressStateID As String, ByVal AcEInvoiceAddressCountryID As String) As Boolean Implements ISmartIMSService.DoEInvoiceUpdateBuyerInfo
            Dim vRtn As Boolean = False

            ' The Data Abstract connection must be acquired before this line. This conversion sits
            ' outside the Try, so an error here reaches the caller instead of becoming False.
            Dim sqlClientConnectionString As String = ToSqlClientConnectionString(Connection.ConnectionString)
            Using cn As New System.Data.SqlClient.SqlConnection()
                cn.ConnectionString = sqlClientConnectionString
                Try
                    cn.Open()

                    Dim cm As New System.Data.SqlClient.SqlCommand
                    With cm
                        .Connection = cn
                        .CommandType = System.Data.CommandType.Text
                        .CommandTimeout = 7200
                        ' The EXEC text passes the placeholders by position, so their order must
                        ' follow the procedure's parameter list. The SqlParameter objects below
                        ' bind to the placeholders by name.
                        .CommandText = "EXEC pfAcEInvoiceTransactionM_UpdateBuyerInfo " & _
                                            "@DocumentType, " & _
                                            "@DocumentNumber, " & _
                                            "@EInvoiceRegName, " & _
                                            "@EInvoiceRegTIN, " & _
                                            "@EInvoiceRegNumber, " & _
                                            "@EInvoiceIsMalaysian, " & _
                                            "@EInvoiceRegType, " & _
                                            "@EInvoiceRegNumber_NRIC, " & _
                                            "@EInvoiceRegNumber_PASSPORT, " & _
                                            "@EInvoiceRegNumber_BRN, " & _
                                            "@EInvoiceRegNumber_ARMY, " & _
                                            "@EInvoiceRegSSTNumber, " & _
                                            "@EInvoiceRegEmail, " & _
                                            "@EInvoiceRegContactNumber, " & _
                                            "@EInvoiceAddressLine0, " & _
                                            "@EInvoiceAddressLine1, " & _
                                            "@EInvoiceAddressLine2, " & _
                                            "@EInvoiceAddressPostalZone, " & _
                                            "@EInvoiceAddressCityName, " & _
                                            "@AcEInvoiceAddressStateID, " & _
                                            "@AcEInvoiceAddressCountryID"
                    End With

                    ' Parameter names are given without the @ sign; SqlClient matches them to the
                    ' @ placeholders in the EXEC text.
                    cm.Parameters.AddWithValue("DocumentType", DocumentType)
                    cm.Parameters.AddWithValue("DocumentNumber", DocumentNumber)
                    cm.Parameters.AddWithValue("EInvoiceRegName", EInvoiceRegName)
                    cm.Parameters.AddWithValue("EInvoiceRegTIN", EInvoiceRegTIN)
                    cm.Parameters.AddWithValue("EInvoiceRegNumber", EInvoiceRegNumber)
                    cm.Parameters.AddWithValue("EInvoiceIsMalaysian", EInvoiceIsMalaysian)
                    cm.Parameters.AddWithValue("EInvoiceRegType", EInvoiceRegType)
                    cm.Parameters.AddWithValue("EInvoiceRegNumber_NRIC", EInvoiceRegNumber_NRIC)
                    cm.Parameters.AddWithValue("EInvoiceRegNumber_PASSPORT", EInvoiceRegNumber_PASSPORT)
                    cm.Parameters.AddWithValue("EInvoiceRegNumber_BRN", EInvoiceRegNumber_BRN)
                    cm.Parameters.AddWithValue("EInvoiceRegNumber_ARMY", EInvoiceRegNumber_ARMY)
                    cm.Parameters.AddWithValue("EInvoiceRegSSTNumber", EInvoiceRegSSTNumber)
                    cm.Parameters.AddWithValue("EInvoiceRegEmail", EInvoiceRegEmail)
                    cm.Parameters.AddWithValue("EInvoiceRegContactNumber", EInvoiceRegContactNumber)
                    cm.Parameters.AddWithValue("EInvoiceAddressLine0", EInvoiceAddressLine0)
                    cm.Parameters.AddWithValue("EInvoiceAddressLine1", EInvoiceAddressLine1)
                    cm.Parameters.AddWithValue("EInvoiceAddressLine2", EInvoiceAddressLine2)
                    cm.Parameters.AddWithValue("EInvoiceAddressPostalZone", EInvoiceAddressPostalZone)
                    cm.Parameters.AddWithValue("EInvoiceAddressCityName", EInvoiceAddressCityName)
                    cm.Parameters.AddWithValue("AcEInvoiceAddressStateID", AcEInvoiceAddressStateID)
                    cm.Parameters.AddWithValue("AcEInvoiceAddressCountryID", AcEInvoiceAddressCountryID)
                    ' Any rows or counts the procedure returns are ignored; only the absence of an
                    ' exception matters.
                    cm.ExecuteNonQuery()

                    vRtn = True
                Catch ex As Exception
                    vRtn = False
                Finally
                    ' Close in the Finally also covers a failed Open.
                    cn.Close()
                End Try
            End Using

            Return vRtn
        End Function

        ''' <summary>
        ''' Fetches master and detail rows for one document through the two _ForPOS procedures with
        ''' the pfims73200 prefix. It returns them as XML with schema, in a RemoteData DataSet with
        ''' the tables MasterData and DetailData. There is no Try here, so database errors reach the
        ''' client.
        ''' </summary>
        Public Overridable Function DoEInvoiceGetEInvoiceReportData(ByVal DocumentType As String, ByVal DocumentNumber As String) As RemObjects.SDK.Types.Binary Implements ISmartIMSService.DoEInvoiceGetEInvoiceReportData
            Dim vResult As New RemObjects.SDK.Types.Binary
            Dim sqlClientConnectionString As String = ToSqlClientConnectionString(Connection.ConnectionString)
            Using vSqlClientConnection As New System.Data.SqlClient.SqlConnection()
                vSqlClientConnection.ConnectionString = sqlClientConnectionString
                ' Opened explicitly so both fills reuse one open connection; Fill leaves a
                ' connection it did not open in the state it found it.
                vSqlClientConnection.Open()

                Dim vDs As New DataSet("RemoteData")
                Dim vTbM As New DataTable("MasterData")
                Dim vTbD As New DataTable("DetailData")
                Dim cm As New System.Data.SqlClient.SqlCommand
                With cm
                    .Connection = vSqlClientConnection
                    .CommandText = "EXEC pfims73200AcEInvoiceTransactionM_ForPOS @DocumentType, @DocumentNumber"
                    .CommandTimeout = 7200
                    .CommandType = System.Data.CommandType.Text

                    ' The same two arguments go to both procedures, so master and detail refer to
                    ' one document.
                    .Parameters.AddWithValue("DocumentType", DocumentType)
                    .Parameters.AddWithValue("DocumentNumber", DocumentNumber)
                End With


                Dim cmIL As New System.Data.SqlClient.SqlCommand
                With cmIL
                    .Connection = vSqlClientConnection
                    .CommandText = "EXEC pfims73200AcEInvoiceTransactionD_ForPOS @DocumentType, @DocumentNumber"
                    .CommandTimeout = 7200
                    .CommandType = System.Data.CommandType.Text

                    .Parameters.AddWithValue("DocumentType", DocumentType)
                    .Parameters.AddWithValue("DocumentNumber", DocumentNumber)
                End With

                Using vSqlM As New System.Data.SqlClient.SqlDataAdapter(cm)
                    ' Sets the timeout again on the adapter's SelectCommand, which is cm itself,
                    ' so the value is unchanged.
                    vSqlM.SelectCommand.CommandTimeout = 7200
                    vSqlM.Fill(vTbM)
                End Using

                Using vSqlD As New System.Data.SqlClient.SqlDataAdapter(cmIL)
                    vSqlD.SelectCommand.CommandTimeout = 7200
                    vSqlD.Fill(vTbD)
                End Using

                ' Tables are added after filling, and no relation is defined between them, so the
                ' client links master rows to detail rows itself.
                vDs.Tables.Add(vTbM)
                vDs.Tables.Add(vTbD)

                Using vStm As New IO.MemoryStream()
                    vDs.WriteXml(vStm, System.Data.XmlWriteMode.WriteSchema)
                    ' Rewound so the copy starts from the first byte of the XML.
                    vStm.Position = 0
                    ' Copy the stream's contents to the out-param
                    RemObjects.SDK.Helpers.StreamHelpers.CopyStreamToStream(vStm, vResult)
                    Return vResult
                End Using
            End Using

            Return vResult
        End Function

        ''' <summary>
        ''' Reads the e-invoice flow, status, overall status and validation link for a document
        ''' through pfAcEInvoiceTransactionM_GetDocumentStatus and returns them through ByRef
        ''' arguments. The result is True only when the procedure returned at least one row. With no
        ''' row, or on an error before the outputs are assigned, the ByRef values keep what the
        ''' caller passed in and the result is False.
        ''' </summary>
        Public Overridable Function DoEInvoiceGetDocumentStatus(ByVal DocumentType As String, ByVal DocumentNumber As String, ByRef AcEInvoiceDocumentFlowID As String, ByRef AcEInvoiceDocumentStatusID As String, ByRef AcEInvoiceDocumentOverallStatusID As String, ByRef EInvoiceValidationLink As String) As Boolean Implements ISmartIMSService.DoEInvoiceGetDocumentStatus
            Dim bolRtn As Boolean = False

            Dim sqlClientConnectionString As String = ToSqlClientConnectionString(Connection.ConnectionString)
            Try
                Using vSqlClientConnection As New System.Data.SqlClient.SqlConnection()
                    vSqlClientConnection.ConnectionString = sqlClientConnectionString
                    vSqlClientConnection.Open()

                    Dim tbMaster As New DataTable("MasterData")
                    Dim cmm As New System.Data.SqlClient.SqlCommand
                    With cmm
                        .Connection = vSqlClientConnection
                        .CommandText = "EXEC pfAcEInvoiceTransactionM_GetDocumentStatus @DocumentType, @DocumentNumber"
                        .CommandTimeout = 7200
                        .CommandType = System.Data.CommandType.Text

                        .Parameters.AddWithValue("DocumentType", DocumentType)
                        .Parameters.AddWithValue("DocumentNumber", DocumentNumber)
                    End With

                    Using vSqlM As New System.Data.SqlClient.SqlDataAdapter(cmm)
                        vSqlM.SelectCommand.CommandTimeout = 7200
                        vSqlM.Fill(tbMaster)
                    End Using

                    ' Only the first row is used, and any extra rows are ignored. DBNull values
                    ' become empty strings through ToString.
                    If tbMaster.Rows.Count > 0 Then
                        With tbMaster.Rows(0)
                            ' A missing column throws here and lands in the Catch, returning False
                            ' even though earlier outputs may already have been assigned.
                            AcEInvoiceDocumentFlowID = .Item("AcEInvoiceDocumentFlowID").ToString
                            AcEInvoiceDocumentStatusID = .Item("AcEInvoiceDocumentStatusID").ToString
                            AcEInvoiceDocumentOverallStatusID = .Item("AcEInvoiceDocumentOverallStatusID").ToString
                            EInvoiceValidationLink = .Item("EInvoiceValidationLink").ToString

                            bolRtn = True
                        End With
                    End If
                End Using
            Catch ex As Exception
                bolRtn = False
            End Try

            Return bolRtn
        End Function

        ''' <summary>
        ''' Sets a document's flow ID through the _Test_SetDocumentFlow procedure; True means the
        ''' procedure ran without error.
        ''' </summary>
        Public Overridable Function DoEInvoiceTestSetDocumentFlow(ByVal DocumentType As String, ByVal DocumentNumber As String, ByVal AcEInvoiceDocumentFlowID As String) As Boolean Implements ISmartIMSService.DoEInvoiceTestSetDocumentFlow
            Dim bolRtn As Boolean = False

            Dim sqlClientConnectionString As String = ToSqlClientConnectionString(Connection.ConnectionString)
            Try
                Using vSqlClientConnection As New System.Data.SqlClient.SqlConnection()
                    vSqlClientConnection.ConnectionString = sqlClientConnectionString
                    vSqlClientConnection.Open()

                    Dim cm As New System.Data.SqlClient.SqlCommand
                    With cm
                        .Connection = vSqlClientConnection
                        .CommandText = "EXEC pfAcEInvoiceTransactionM_Test_SetDocumentFlow @DocumentType, @DocumentNumber, @AcEInvoiceDocumentFlowID"
                        .CommandTimeout = 7200
                        .CommandType = System.Data.CommandType.Text

                        .Parameters.AddWithValue("DocumentType", DocumentType)
                        .Parameters.AddWithValue("DocumentNumber", DocumentNumber)
                        .Parameters.AddWithValue("AcEInvoiceDocumentFlowID", AcEInvoiceDocumentFlowID)
                    End With
                    cm.ExecuteNonQuery()

                    bolRtn = True
                End Using
            Catch ex As Exception
                bolRtn = False
            End Try

            Return bolRtn
        End Function

        ''' <summary>
        ''' Saves the outcome of a document submission (identifiers, rejection details, request and
        ''' response bodies, and process timing) through
        ''' pfAcEInvoiceTransactionM_SubmitDocument_Update. Every Date argument is sent exactly as
        ''' given, with none of the DBNull substitution the GetSubmission method applies.
        ''' </summary>
        Public Overridable Function DoEInvoiceActions_SubmitDocument_UpdateData(ByVal AcEInvoiceTransactionMID As String, ByVal AcEInvoiceDocumentFlowID As String, ByVal AcEInvoiceDocumentStatusID As String, ByVal AcEInvoiceDocumentOverallStatusID As String, ByVal EInvoiceSubmissionUUID As String, ByVal EInvoiceValidationUUID As String, ByVal EInvoiceSubmissionDocumentUUID As String, ByVal EInvoiceSubmissionDocumentInvoiceCodeNumber As String, ByVal EInvoiceSubmissionDocumentIsRejected As String, ByVal EInvoiceSubmissionDocumentRejectedErrorCode As String, ByVal EInvoiceSubmissionDocumentRejectedErrorMessage As String, ByVal EInvoiceSubmissionDocumentRejectedErrorTarget As String, ByVal EInvoiceSubmissionDocumentRejectedErrorDetails As String, ByVal EInvoiceSubmissionRequestDate As Date, ByVal EInvoiceSubmissionRequestBy As String, ByVal EInvoiceSubmissionRequestBody As String, ByVal EInvoiceSubmissionResponseDate As Date, ByVal EInvoiceSubmissionResponseBy As String, ByVal EInvoiceSubmissionResponseBody As String, ByVal EInvoiceSubmissionResponseIsError As String, ByVal EInvoiceSubmissionResponseErrorHttpStatusCode As String, ByVal EInvoiceSubmissionResponseErrorCode As String, ByVal EInvoiceSubmissionResponseErrorMessage As String, ByVal EInvoiceSubmissionResponseErrorTarget As String, ByVal EInvoiceSubmissionResponseErrorDetails As String, ByVal EInvoiceProcessLog As String, ByVal EInvoiceProcessBy As String, ByVal EInvoiceProcessName As String, ByVal EInvoiceProcessStartDate As Date, ByVal EInvoiceProcessEndDate As Date) As Boolean Implements ISmartIMSService.DoEInvoiceActions_SubmitDocument_UpdateData
            Dim bolRtn As Boolean = False

            Dim sqlClientConnectionString As String = ToSqlClientConnectionString(Connection.ConnectionString)
            Try
                Using vSqlClientConnection As New System.Data.SqlClient.SqlConnection()
                    vSqlClientConnection.ConnectionString = sqlClientConnectionString
                    vSqlClientConnection.Open()

                    Dim cm As New System.Data.SqlClient.SqlCommand
                    With cm
                        .Connection = vSqlClientConnection
                        .CommandText = "EXEC pfAcEInvoiceTransactionM_SubmitDocument_Update " & _
                                       "@AcEInvoiceTransactionMID, " & _
                                       "@AcEInvoiceDocumentFlowID, " & _
                                       "@AcEInvoiceDocumentStatusID, " & _
                                       "@AcEInvoiceDocumentOverallStatusID, " & _
                                       "@EInvoiceSubmissionUUID, " & _
                                       "@EInvoiceValidationUUID, " & _
                                       "@EInvoiceSubmissionDocumentUUID, " & _
                                       "@EInvoiceSubmissionDocumentInvoiceCodeNumber, " & _
                                       "@EInvoiceSubmissionDocumentIsRejected, " & _
                                       "@EInvoiceSubmissionDocumentRejectedErrorCode, " & _
                                       "@EInvoiceSubmissionDocumentRejectedErrorMessage, " & _
                                       "@EInvoiceSubmissionDocumentRejectedErrorTarget, " & _
                                       "@EInvoiceSubmissionDocumentRejectedErrorDetails, " & _
                                       "@EInvoiceSubmissionRequestDate, " & _
                                       "@EInvoiceSubmissionRequestBy, " & _
                                       "@EInvoiceSubmissionRequestBody, " & _
                                       "@EInvoiceSubmissionResponseDate, " & _
                                       "@EInvoiceSubmissionResponseBy, " & _
                                       "@EInvoiceSubmissionResponseBody, " & _
                                       "@EInvoiceSubmissionResponseIsError, " & _
                                       "@EInvoiceSubmissionResponseErrorHttpStatusCode, " & _
                                       "@EInvoiceSubmissionResponseErrorCode, " & _
                                       "@EInvoiceSubmissionResponseErrorMessage, " & _
                                       "@EInvoiceSubmissionResponseErrorTarget, " & _
                                       "@EInvoiceSubmissionResponseErrorDetails, " & _
                                       "@EInvoiceProcessLog, " & _
                                       "@EInvoiceProcessBy, " & _
                                       "@EInvoiceProcessName, " & _
                                       "@EInvoiceProcessStartDate, " & _
                                       "@EInvoiceProcessEndDate"
                        .CommandTimeout = 7200
                        .CommandType = System.Data.CommandType.Text

                        .Parameters.AddWithValue("AcEInvoiceTransactionMID", AcEInvoiceTransactionMID)
                        .Parameters.AddWithValue("AcEInvoiceDocumentFlowID", AcEInvoiceDocumentFlowID)
                        .Parameters.AddWithValue("AcEInvoiceDocumentStatusID", AcEInvoiceDocumentStatusID)
                        .Parameters.AddWithValue("AcEInvoiceDocumentOverallStatusID", AcEInvoiceDocumentOverallStatusID)
                        .Parameters.AddWithValue("EInvoiceSubmissionUUID", EInvoiceSubmissionUUID)
                        .Parameters.AddWithValue("EInvoiceValidationUUID", EInvoiceValidationUUID)
                        .Parameters.AddWithValue("EInvoiceSubmissionDocumentUUID", EInvoiceSubmissionDocumentUUID)
                        .Parameters.AddWithValue("EInvoiceSubmissionDocumentInvoiceCodeNumber", EInvoiceSubmissionDocumentInvoiceCodeNumber)
                        .Parameters.AddWithValue("EInvoiceSubmissionDocumentIsRejected", EInvoiceSubmissionDocumentIsRejected)
                        .Parameters.AddWithValue("EInvoiceSubmissionDocumentRejectedErrorCode", EInvoiceSubmissionDocumentRejectedErrorCode)
                        .Parameters.AddWithValue("EInvoiceSubmissionDocumentRejectedErrorMessage", EInvoiceSubmissionDocumentRejectedErrorMessage)
                        .Parameters.AddWithValue("EInvoiceSubmissionDocumentRejectedErrorTarget", EInvoiceSubmissionDocumentRejectedErrorTarget)
                        .Parameters.AddWithValue("EInvoiceSubmissionDocumentRejectedErrorDetails", EInvoiceSubmissionDocumentRejectedErrorDetails)
                        .Parameters.AddWithValue("EInvoiceSubmissionRequestDate", EInvoiceSubmissionRequestDate)
                        .Parameters.AddWithValue("EInvoiceSubmissionRequestBy", EInvoiceSubmissionRequestBy)
                        .Parameters.AddWithValue("EInvoiceSubmissionRequestBody", EInvoiceSubmissionRequestBody)
                        .Parameters.AddWithValue("EInvoiceSubmissionResponseDate", EInvoiceSubmissionResponseDate)
                        .Parameters.AddWithValue("EInvoiceSubmissionResponseBy", EInvoiceSubmissionResponseBy)
                        .Parameters.AddWithValue("EInvoiceSubmissionResponseBody", EInvoiceSubmissionResponseBody)
                        .Parameters.AddWithValue("EInvoiceSubmissionResponseIsError", EInvoiceSubmissionResponseIsError)
                        .Parameters.AddWithValue("EInvoiceSubmissionResponseErrorHttpStatusCode", EInvoiceSubmissionResponseErrorHttpStatusCode)
                        .Parameters.AddWithValue("EInvoiceSubmissionResponseErrorCode", EInvoiceSubmissionResponseErrorCode)
                        .Parameters.AddWithValue("EInvoiceSubmissionResponseErrorMessage", EInvoiceSubmissionResponseErrorMessage)
                        .Parameters.AddWithValue("EInvoiceSubmissionResponseErrorTarget", EInvoiceSubmissionResponseErrorTarget)
                        .Parameters.AddWithValue("EInvoiceSubmissionResponseErrorDetails", EInvoiceSubmissionResponseErrorDetails)
                        .Parameters.AddWithValue("EInvoiceProcessLog", EInvoiceProcessLog)
                        .Parameters.AddWithValue("EInvoiceProcessBy", EInvoiceProcessBy)
                        .Parameters.AddWithValue("EInvoiceProcessName", EInvoiceProcessName)
                        .Parameters.AddWithValue("EInvoiceProcessStartDate", EInvoiceProcessStartDate)
                        .Parameters.AddWithValue("EInvoiceProcessEndDate", EInvoiceProcessEndDate)
                    End With
                    ' Any failure returns False, and the caller gets no error text.
                    cm.ExecuteNonQuery()

                    bolRtn = True
                End Using
            Catch ex As Exception
                bolRtn = False
            End Try

            Return bolRtn
        End Function

        ''' <summary>
        ''' Calls the same procedure name as the first version, with SubmissionPlatform as one more
        ''' trailing argument. For both versions to succeed against one database, the procedure must
        ''' accept the call both with and without that argument.
        ''' </summary>
        Public Overridable Function DoEInvoiceActions_SubmitDocument_UpdateData_V2(ByVal AcEInvoiceTransactionMID As String, ByVal AcEInvoiceDocumentFlowID As String, ByVal AcEInvoiceDocumentStatusID As String, ByVal AcEInvoiceDocumentOverallStatusID As String, ByVal EInvoiceSubmissionUUID As String, ByVal EInvoiceValidationUUID As String, ByVal EInvoiceSubmissionDocumentUUID As String, ByVal EInvoiceSubmissionDocumentInvoiceCodeNumber As String, ByVal EInvoiceSubmissionDocumentIsRejected As String, ByVal EInvoiceSubmissionDocumentRejectedErrorCode As String, ByVal EInvoiceSubmissionDocumentRejectedErrorMessage As String, ByVal EInvoiceSubmissionDocumentRejectedErrorTarget As String, ByVal EInvoiceSubmissionDocumentRejectedErrorDetails As String, ByVal EInvoiceSubmissionRequestDate As Date, ByVal EInvoiceSubmissionRequestBy As String, ByVal EInvoiceSubmissionRequestBody As String, ByVal EInvoiceSubmissionResponseDate As Date, ByVal EInvoiceSubmissionResponseBy As String, ByVal EInvoiceSubmissionResponseBody As String, ByVal EInvoiceSubmissionResponseIsError As String, ByVal EInvoiceSubmissionResponseErrorHttpStatusCode As String, ByVal EInvoiceSubmissionResponseErrorCode As String, ByVal EInvoiceSubmissionResponseErrorMessage As String, ByVal EInvoiceSubmissionResponseErrorTarget As String, ByVal EInvoiceSubmissionResponseErrorDetails As String, ByVal EInvoiceProcessLog As String, ByVal EInvoiceProcessBy As String, ByVal EInvoiceProcessName As String, ByVal EInvoiceProcessStartDate As Date, ByVal EInvoiceProcessEndDate As Date, ByVal SubmissionPlatform As String) As Boolean Implements ISmartIMSService.DoEInvoiceActions_SubmitDocument_UpdateData_V2
            Dim bolRtn As Boolean = False

            Dim sqlClientConnectionString As String = ToSqlClientConnectionString(Connection.ConnectionString)
            Try
                Using vSqlClientConnection As New System.Data.SqlClient.SqlConnection()
                    vSqlClientConnection.ConnectionString = sqlClientConnectionString
                    vSqlClientConnection.Open()

                    Dim cm As New System.Data.SqlClient.SqlCommand
                    With cm
                        .Connection = vSqlClientConnection
                        .CommandText = "EXEC pfAcEInvoiceTransactionM_SubmitDocument_Update " & _
                                       "@AcEInvoiceTransactionMID, " & _
                                       "@AcEInvoiceDocumentFlowID, " & _
                                       "@AcEInvoiceDocumentStatusID, " & _
                                       "@AcEInvoiceDocumentOverallStatusID, " & _
                                       "@EInvoiceSubmissionUUID, " & _
                                       "@EInvoiceValidationUUID, " & _
                                       "@EInvoiceSubmissionDocumentUUID, " & _
                                       "@EInvoiceSubmissionDocumentInvoiceCodeNumber, " & _
                                       "@EInvoiceSubmissionDocumentIsRejected, " & _
                                       "@EInvoiceSubmissionDocumentRejectedErrorCode, " & _
                                       "@EInvoiceSubmissionDocumentRejectedErrorMessage, " & _
                                       "@EInvoiceSubmissionDocumentRejectedErrorTarget, " & _
                                       "@EInvoiceSubmissionDocumentRejectedErrorDetails, " & _
                                       "@EInvoiceSubmissionRequestDate, " & _
                                       "@EInvoiceSubmissionRequestBy, " & _
                                       "@EInvoiceSubmissionRequestBody, " & _
                                       "@EInvoiceSubmissionResponseDate, " & _
                                       "@EInvoiceSubmissionResponseBy, " & _
                                       "@EInvoiceSubmissionResponseBody, " & _
                                       "@EInvoiceSubmissionResponseIsError, " & _
                                       "@EInvoiceSubmissionResponseErrorHttpStatusCode, " & _
                                       "@EInvoiceSubmissionResponseErrorCode, " & _
                                       "@EInvoiceSubmissionResponseErrorMessage, " & _
                                       "@EInvoiceSubmissionResponseErrorTarget, " & _
                                       "@EInvoiceSubmissionResponseErrorDetails, " & _
                                       "@EInvoiceProcessLog, " & _
                                       "@EInvoiceProcessBy, " & _
                                       "@EInvoiceProcessName, " & _
                                       "@EInvoiceProcessStartDate, " & _
                                       "@EInvoiceProcessEndDate, " & _
                                       "@SubmissionPlatform"
                        .CommandTimeout = 7200
                        .CommandType = System.Data.CommandType.Text

                        .Parameters.AddWithValue("AcEInvoiceTransactionMID", AcEInvoiceTransactionMID)
                        .Parameters.AddWithValue("AcEInvoiceDocumentFlowID", AcEInvoiceDocumentFlowID)
                        .Parameters.AddWithValue("AcEInvoiceDocumentStatusID", AcEInvoiceDocumentStatusID)
                        .Parameters.AddWithValue("AcEInvoiceDocumentOverallStatusID", AcEInvoiceDocumentOverallStatusID)
                        .Parameters.AddWithValue("EInvoiceSubmissionUUID", EInvoiceSubmissionUUID)
                        .Parameters.AddWithValue("EInvoiceValidationUUID", EInvoiceValidationUUID)
                        .Parameters.AddWithValue("EInvoiceSubmissionDocumentUUID", EInvoiceSubmissionDocumentUUID)
                        .Parameters.AddWithValue("EInvoiceSubmissionDocumentInvoiceCodeNumber", EInvoiceSubmissionDocumentInvoiceCodeNumber)
                        .Parameters.AddWithValue("EInvoiceSubmissionDocumentIsRejected", EInvoiceSubmissionDocumentIsRejected)
                        .Parameters.AddWithValue("EInvoiceSubmissionDocumentRejectedErrorCode", EInvoiceSubmissionDocumentRejectedErrorCode)
                        .Parameters.AddWithValue("EInvoiceSubmissionDocumentRejectedErrorMessage", EInvoiceSubmissionDocumentRejectedErrorMessage)
                        .Parameters.AddWithValue("EInvoiceSubmissionDocumentRejectedErrorTarget", EInvoiceSubmissionDocumentRejectedErrorTarget)
                        .Parameters.AddWithValue("EInvoiceSubmissionDocumentRejectedErrorDetails", EInvoiceSubmissionDocumentRejectedErrorDetails)
                        .Parameters.AddWithValue("EInvoiceSubmissionRequestDate", EInvoiceSubmissionRequestDate)
                        .Parameters.AddWithValue("EInvoiceSubmissionRequestBy", EInvoiceSubmissionRequestBy)
                        .Parameters.AddWithValue("EInvoiceSubmissionRequestBody", EInvoiceSubmissionRequestBody)
                        .Parameters.AddWithValue("EInvoiceSubmissionResponseDate", EInvoiceSubmissionResponseDate)
                        .Parameters.AddWithValue("EInvoiceSubmissionResponseBy", EInvoiceSubmissionResponseBy)
                        .Parameters.AddWithValue("EInvoiceSubmissionResponseBody", EInvoiceSubmissionResponseBody)
                        .Parameters.AddWithValue("EInvoiceSubmissionResponseIsError", EInvoiceSubmissionResponseIsError)
                        .Parameters.AddWithValue("EInvoiceSubmissionResponseErrorHttpStatusCode", EInvoiceSubmissionResponseErrorHttpStatusCode)
                        .Parameters.AddWithValue("EInvoiceSubmissionResponseErrorCode", EInvoiceSubmissionResponseErrorCode)
                        .Parameters.AddWithValue("EInvoiceSubmissionResponseErrorMessage", EInvoiceSubmissionResponseErrorMessage)
                        .Parameters.AddWithValue("EInvoiceSubmissionResponseErrorTarget", EInvoiceSubmissionResponseErrorTarget)
                        .Parameters.AddWithValue("EInvoiceSubmissionResponseErrorDetails", EInvoiceSubmissionResponseErrorDetails)
                        .Parameters.AddWithValue("EInvoiceProcessLog", EInvoiceProcessLog)
                        .Parameters.AddWithValue("EInvoiceProcessBy", EInvoiceProcessBy)
                        .Parameters.AddWithValue("EInvoiceProcessName", EInvoiceProcessName)
                        .Parameters.AddWithValue("EInvoiceProcessStartDate", EInvoiceProcessStartDate)
                        .Parameters.AddWithValue("EInvoiceProcessEndDate", EInvoiceProcessEndDate)
                        ' The only addition over the first version; everything above it matches
                        ' that version argument for argument.
                        .Parameters.AddWithValue("SubmissionPlatform", SubmissionPlatform)
                    End With
                    cm.ExecuteNonQuery()

                    bolRtn = True
                End Using
            Catch ex As Exception
                bolRtn = False
            End Try

            Return bolRtn
        End Function

        ''' <summary>
        ''' Saves the result of a get-submission call through
        ''' pfAcEInvoiceTransactionM_GetSubmission_Update: validation identifiers and link, request
        ''' and response data, and the returned document's fields. Optional dates are sent as NULL
        ''' when unset.
        ''' </summary>
        Public Overridable Function DoEInvoiceActions_GetSubmission_UpdateData(ByVal AcEInvoiceTransactionMID As String, ByVal AcEInvoiceDocumentFlowID As String, ByVal AcEInvoiceDocumentStatusID As String, ByVal AcEInvoiceDocumentOverallStatusID As String, ByVal EInvoiceSubmissionUUID As String, ByVal EInvoiceValidationUUID As String, ByVal EInvoiceValidationDateTime As Date, ByVal EInvoiceValidationDate As Date, ByVal EInvoiceValidationLink As String, ByVal EInvoiceGetSubmissionRequestDate As Date, ByVal EInvoiceGetSubmissionRequestBy As String, ByVal EInvoiceGetSubmissionRequestBody As String, ByVal EInvoiceGetSubmissionResponseDate As Date, ByVal EInvoiceGetSubmissionResponseBy As String, ByVal EInvoiceGetSubmissionResponseBody As String, ByVal EInvoiceGetSubmissionResponseIsError As String, ByVal EInvoiceGetSubmissionResponseErrorHttpStatusCode As String, ByVal EInvoiceGetSubmissionResponseErrorCode As String, ByVal EInvoiceGetSubmissionResponseErrorMessage As String, ByVal EInvoiceGetSubmissionResponseErrorTarget As String, ByVal EInvoiceGetSubmissionResponseErrorDetails As String, ByVal EInvoiceGetSubmissionOutputSubmissionUUID As String, ByVal EInvoiceGetSubmissionOutputDocumentCount As Integer, ByVal EInvoiceGetSubmissionOutputDateTimeReceived As Date, ByVal EInvoiceGetSubmissionOutputOverallStatus As String, ByVal EInvoiceGetSubmissionOutputDocumentUUID As String, ByVal EInvoiceGetSubmissionOutputDocumentSubmissionUUID As String, ByVal EInvoiceGetSubmissionOutputDocumentLongID As String, ByVal EInvoiceGetSubmissionOutputDocumentInternalID As String, ByVal EInvoiceGetSubmissionOutputDocumentTypeName As String, ByVal EInvoiceGetSubmissionOutputDocumentTypeVersionName As String, ByVal EInvoiceGetSubmissionOutputDocumentIssuerTIN As String, ByVal EInvoiceGetSubmissionOutputDocumentIssuerName As String, ByVal EInvoiceGetSubmissionOutputDocumentReceiverID As String, ByVal EInvoiceGetSubmissionOutputDocumentReceiverName As String, ByVal EInvoiceGetSubmissionOutputDocumentDateTimeIssued As Date, ByVal EInvoiceGetSubmissionOutputDocumentDateTimeReceived As Date, ByVal EInvoiceGetSubmissionOutputDocumentDateTimeValidated As Date, ByVal EInvoiceGetSubmissionOutputDocumentTotalSales As Decimal, ByVal EInvoiceGetSubmissionOutputDocumentTotalDiscount As Decimal, ByVal EInvoiceGetSubmissionOutputDocumentNetAmount As Decimal, ByVal EInvoiceGetSubmissionOutputDocumentTotal As Decimal, ByVal EInvoiceGetSubmissionOutputDocumentStatus As String, ByVal EInvoiceGetSubmissionOutputCancelDateTime As Date, ByVal EInvoiceGetSubmissionOutputRejectRequestDateTime As Date, ByVal EInvoiceGetSubmissionOutputDocumentStatusReason As String, ByVal EInvoiceGetSubmissionOutputDocumentCreatedByUserID As String, ByVal EInvoiceProcessLog As String, ByVal EInvoiceProcessBy As String, ByVal EInvoiceProcessName As String, ByVal EInvoiceProcessStartDate As Date, ByVal EInvoiceProcessEndDate As Date) As Boolean Implements ISmartIMSService.DoEInvoiceActions_GetSubmission_UpdateData
            Dim bolRtn As Boolean = False

            Dim sqlClientConnectionString As String = ToSqlClientConnectionString(Connection.ConnectionString)
            Try
                Using vSqlClientConnection As New System.Data.SqlClient.SqlConnection()
                    vSqlClientConnection.ConnectionString = sqlClientConnectionString
                    vSqlClientConnection.Open()

                    Dim cm As New System.Data.SqlClient.SqlCommand
                    With cm
                        .Connection = vSqlClientConnection
                        .CommandText = "EXEC pfAcEInvoiceTransactionM_GetSubmission_Update " & _
                                       "@AcEInvoiceTransactionMID, " & _
                                       "@AcEInvoiceDocumentFlowID, " & _
                                       "@AcEInvoiceDocumentStatusID, " & _
                                       "@AcEInvoiceDocumentOverallStatusID, " & _
                                       "@EInvoiceSubmissionUUID, " & _
                                       "@EInvoiceValidationUUID, " & _
                                       "@EInvoiceValidationDateTime, " & _
                                       "@EInvoiceValidationDate, " & _
                                       "@EInvoiceValidationLink, " & _
                                       "@EInvoiceGetSubmissionRequestDate, " & _
                                       "@EInvoiceGetSubmissionRequestBy, " & _
                                       "@EInvoiceGetSubmissionRequestBody, " & _
                                       "@EInvoiceGetSubmissionResponseDate, " & _
                                       "@EInvoiceGetSubmissionResponseBy, " & _
                                       "@EInvoiceGetSubmissionResponseBody, " & _
                                       "@EInvoiceGetSubmissionResponseIsError, " & _
                                       "@EInvoiceGetSubmissionResponseErrorHttpStatusCode, " & _
                                       "@EInvoiceGetSubmissionResponseErrorCode, " & _
                                       "@EInvoiceGetSubmissionResponseErrorMessage, " & _
                                       "@EInvoiceGetSubmissionResponseErrorTarget, " & _
                                       "@EInvoiceGetSubmissionResponseErrorDetails, " & _
                                       "@EInvoiceGetSubmissionOutputSubmissionUUID, " & _
                                       "@EInvoiceGetSubmissionOutputDocumentCount, " & _
                                       "@EInvoiceGetSubmissionOutputDateTimeReceived, " & _
                                       "@EInvoiceGetSubmissionOutputOverallStatus, " & _
                                       "@EInvoiceGetSubmissionOutputDocumentUUID, " & _
                                       "@EInvoiceGetSubmissionOutputDocumentSubmissionUUID, " & _
                                       "@EInvoiceGetSubmissionOutputDocumentLongID, " & _
                                       "@EInvoiceGetSubmissionOutputDocumentInternalID, " & _
                                       "@EInvoiceGetSubmissionOutputDocumentTypeName, " & _
                                       "@EInvoiceGetSubmissionOutputDocumentTypeVersionName, " & _
                                       "@EInvoiceGetSubmissionOutputDocumentIssuerTIN, " & _
                                       "@EInvoiceGetSubmissionOutputDocumentIssuerName, " & _
                                       "@EInvoiceGetSubmissionOutputDocumentReceiverID, " & _
                                       "@EInvoiceGetSubmissionOutputDocumentReceiverName, " & _
                                       "@EInvoiceGetSubmissionOutputDocumentDateTimeIssued, " & _
                                       "@EInvoiceGetSubmissionOutputDocumentDateTimeReceived, " & _
                                       "@EInvoiceGetSubmissionOutputDocumentDateTimeValidated, " & _
                                       "@EInvoiceGetSubmissionOutputDocumentTotalSales, " & _
                                       "@EInvoiceGetSubmissionOutputDocumentTotalDiscount, " & _
                                       "@EInvoiceGetSubmissionOutputDocumentNetAmount, " & _
                                       "@EInvoiceGetSubmissionOutputDocumentTotal, " & _
                                       "@EInvoiceGetSubmissionOutputDocumentStatus, " & _
                                       "@EInvoiceGetSubmissionOutputCancelDateTime, " & _
                                       "@EInvoiceGetSubmissionOutputRejectRequestDateTime, " & _
                                       "@EInvoiceGetSubmissionOutputDocumentStatusReason, " & _
                                       "@EInvoiceGetSubmissionOutputDocumentCreatedByUserID, " & _
                                       "@EInvoiceProcessLog, " & _
                                       "@EInvoiceProcessBy, " & _
                                       "@EInvoiceProcessName, " & _
                                       "@EInvoiceProcessStartDate, " & _
                                       "@EInvoiceProcessEndDate"
                        .CommandTimeout = 7200
                        .CommandType = System.Data.CommandType.Text

                        .Parameters.AddWithValue("AcEInvoiceTransactionMID", AcEInvoiceTransactionMID)
                        .Parameters.AddWithValue("AcEInvoiceDocumentFlowID", AcEInvoiceDocumentFlowID)
                        .Parameters.AddWithValue("AcEInvoiceDocumentStatusID", AcEInvoiceDocumentStatusID)
                        .Parameters.AddWithValue("AcEInvoiceDocumentOverallStatusID", AcEInvoiceDocumentOverallStatusID)
                        .Parameters.AddWithValue("EInvoiceSubmissionUUID", EInvoiceSubmissionUUID)
                        .Parameters.AddWithValue("EInvoiceValidationUUID", EInvoiceValidationUUID)
                        ' Optional dates are sent as DBNull when their default text contains 0001,
                        ' which is how an unset Date (year 1) prints. For example, an unset
                        ' EInvoiceValidationDateTime becomes NULL, while a real validation time is
                        ' sent as given. The same test is repeated for each optional date below.
                        If IsDate(EInvoiceValidationDateTime) Then
                            If EInvoiceValidationDateTime.ToString.Contains("0001") Then
                                .Parameters.AddWithValue("EInvoiceValidationDateTime", System.DBNull.Value)
                            Else
                                .Parameters.AddWithValue("EInvoiceValidationDateTime", EInvoiceValidationDateTime)
                            End If
                        Else
                            .Parameters.AddWithValue("EInvoiceValidationDateTime", System.DBNull.Value)
                        End If
                        If IsDate(EInvoiceValidationDate) Then
                            If EInvoiceValidationDate.ToString.Contains("0001") Then
                                .Parameters.AddWithValue("EInvoiceValidationDate", System.DBNull.Value)
                            Else
                                .Parameters.AddWithValue("EInvoiceValidationDate", EInvoiceValidationDate)
                            End If
                        Else
                            .Parameters.AddWithValue("EInvoiceValidationDate", System.DBNull.Value)
                        End If
                        .Parameters.AddWithValue("EInvoiceValidationLink", EInvoiceValidationLink)
                        ' Request, response and process dates do not go through that test, so
                        ' callers must supply real values for them.
                        .Parameters.AddWithValue("EInvoiceGetSubmissionRequestDate", EInvoiceGetSubmissionRequestDate)
                        .Parameters.AddWithValue("EInvoiceGetSubmissionRequestBy", EInvoiceGetSubmissionRequestBy)
                        .Parameters.AddWithValue("EInvoiceGetSubmissionRequestBody", EInvoiceGetSubmissionRequestBody)
                        .Parameters.AddWithValue("EInvoiceGetSubmissionResponseDate", EInvoiceGetSubmissionResponseDate)
                        .Parameters.AddWithValue("EInvoiceGetSubmissionResponseBy", EInvoiceGetSubmissionResponseBy)
                        .Parameters.AddWithValue("EInvoiceGetSubmissionResponseBody", EInvoiceGetSubmissionResponseBody)
                        .Parameters.AddWithValue("EInvoiceGetSubmissionResponseIsError", EInvoiceGetSubmissionResponseIsError)
                        .Parameters.AddWithValue("EInvoiceGetSubmissionResponseErrorHttpStatusCode", EInvoiceGetSubmissionResponseErrorHttpStatusCode)
                        .Parameters.AddWithValue("EInvoiceGetSubmissionResponseErrorCode", EInvoiceGetSubmissionResponseErrorCode)
                        .Parameters.AddWithValue("EInvoiceGetSubmissionResponseErrorMessage", EInvoiceGetSubmissionResponseErrorMessage)
                        .Parameters.AddWithValue("EInvoiceGetSubmissionResponseErrorTarget", EInvoiceGetSubmissionResponseErrorTarget)
                        .Parameters.AddWithValue("EInvoiceGetSubmissionResponseErrorDetails", EInvoiceGetSubmissionResponseErrorDetails)
                        .Parameters.AddWithValue("EInvoiceGetSubmissionOutputSubmissionUUID", EInvoiceGetSubmissionOutputSubmissionUUID)
                        ' The document count is an Integer and the amounts below are Decimals, so
                        ' AddWithValue sends them as numeric types rather than text.
                        .Parameters.AddWithValue("EInvoiceGetSubmissionOutputDocumentCount", EInvoiceGetSubmissionOutputDocumentCount)
                        If IsDate(EInvoiceGetSubmissionOutputDateTimeReceived) Then
                            If EInvoiceGetSubmissionOutputDateTimeReceived.ToString.Contains("0001") Then
                                .Parameters.AddWithValue("EInvoiceGetSubmissionOutputDateTimeReceived", System.DBNull.Value)
                            Else
                                .Parameters.AddWithValue("EInvoiceGetSubmissionOutputDateTimeReceived", EInvoiceGetSubmissionOutputDateTimeReceived)
                            End If
                        Else
                            .Parameters.AddWithValue("EInvoiceGetSubmissionOutputDateTimeReceived", System.DBNull.Value)
                        End If
                        .Parameters.AddWithValue("EInvoiceGetSubmissionOutputOverallStatus", EInvoiceGetSubmissionOutputOverallStatus)
                        .Parameters.AddWithValue("EInvoiceGetSubmissionOutputDocumentUUID", EInvoiceGetSubmissionOutputDocumentUUID)
                        .Parameters.AddWithValue("EInvoiceGetSubmissionOutputDocumentSubmissionUUID", EInvoiceGetSubmissionOutputDocumentSubmissionUUID)
                        .Parameters.AddWithValue("EInvoiceGetSubmissionOutputDocumentLongID", EInvoiceGetSubmissionOutputDocumentLongID)
                        .Parameters.AddWithValue("EInvoiceGetSubmissionOutputDocumentInternalID", EInvoiceGetSubmissionOutputDocumentInternalID)
                        .Parameters.AddWithValue("EInvoiceGetSubmissionOutputDocumentTypeName", EInvoiceGetSubmissionOutputDocumentTypeName)
                        .Parameters.AddWithValue("EInvoiceGetSubmissionOutputDocumentTypeVersionName", EInvoiceGetSubmissionOutputDocumentTypeVersionName)
                        .Parameters.AddWithValue("EInvoiceGetSubmissionOutputDocumentIssuerTIN", EInvoiceGetSubmissionOutputDocumentIssuerTIN)
                        .Parameters.AddWithValue("EInvoiceGetSubmissionOutputDocumentIssuerName", EInvoiceGetSubmissionOutputDocumentIssuerName)
                        .Parameters.AddWithValue("EInvoiceGetSubmissionOutputDocumentReceiverID", EInvoiceGetSubmissionOutputDocumentReceiverID)
                        .Parameters.AddWithValue("EInvoiceGetSubmissionOutputDocumentReceiverName", EInvoiceGetSubmissionOutputDocumentReceiverName)
                        If IsDate(EInvoiceGetSubmissionOutputDocumentDateTimeIssued) Then
                            If EInvoiceGetSubmissionOutputDocumentDateTimeIssued.ToString.Contains("0001") Then
                                .Parameters.AddWithValue("EInvoiceGetSubmissionOutputDocumentDateTimeIssued", System.DBNull.Value)
                            Else
                                .Parameters.AddWithValue("EInvoiceGetSubmissionOutputDocumentDateTimeIssued", EInvoiceGetSubmissionOutputDocumentDateTimeIssued)
                            End If
                        Else
                            .Parameters.AddWithValue("EInvoiceGetSubmissionOutputDocumentDateTimeIssued", System.DBNull.Value)
                        End If
                        If IsDate(EInvoiceGetSubmissionOutputDocumentDateTimeReceived) Then
                            If EInvoiceGetSubmissionOutputDocumentDateTimeReceived.ToString.Contains("0001") Then
                                .Parameters.AddWithValue("EInvoiceGetSubmissionOutputDocumentDateTimeReceived", System.DBNull.Value)
                            Else
                                .Parameters.AddWithValue("EInvoiceGetSubmissionOutputDocumentDateTimeReceived", EInvoiceGetSubmissionOutputDocumentDateTimeReceived)
                            End If
                        Else
                            .Parameters.AddWithValue("EInvoiceGetSubmissionOutputDocumentDateTimeReceived", System.DBNull.Value)
                        End If
                        If IsDate(EInvoiceGetSubmissionOutputDocumentDateTimeValidated) Then
                            If EInvoiceGetSubmissionOutputDocumentDateTimeValidated.ToString.Contains("0001") Then
                                .Parameters.AddWithValue("EInvoiceGetSubmissionOutputDocumentDateTimeValidated", System.DBNull.Value)
                            Else
                                .Parameters.AddWithValue("EInvoiceGetSubmissionOutputDocumentDateTimeValidated", EInvoiceGetSubmissionOutputDocumentDateTimeValidated)
                            End If
                        Else
                            .Parameters.AddWithValue("EInvoiceGetSubmissionOutputDocumentDateTimeValidated", System.DBNull.Value)
                        End If
                        .Parameters.AddWithValue("EInvoiceGetSubmissionOutputDocumentTotalSales", EInvoiceGetSubmissionOutputDocumentTotalSales)
                        .Parameters.AddWithValue("EInvoiceGetSubmissionOutputDocumentTotalDiscount", EInvoiceGetSubmissionOutputDocumentTotalDiscount)
                        .Parameters.AddWithValue("EInvoiceGetSubmissionOutputDocumentNetAmount", EInvoiceGetSubmissionOutputDocumentNetAmount)
                        .Parameters.AddWithValue("EInvoiceGetSubmissionOutputDocumentTotal", EInvoiceGetSubmissionOutputDocumentTotal)
                        .Parameters.AddWithValue("EInvoiceGetSubmissionOutputDocumentStatus", EInvoiceGetSubmissionOutputDocumentStatus)
                        If IsDate(EInvoiceGetSubmissionOutputCancelDateTime) Then
                            If EInvoiceGetSubmissionOutputCancelDateTime.ToString.Contains("0001") Then
                                .Parameters.AddWithValue("EInvoiceGetSubmissionOutputCancelDateTime", System.DBNull.Value)
                            Else
                                .Parameters.AddWithValue("EInvoiceGetSubmissionOutputCancelDateTime", EInvoiceGetSubmissionOutputCancelDateTime)
                            End If
                        Else
                            .Parameters.AddWithValue("EInvoiceGetSubmissionOutputCancelDateTime", System.DBNull.Value)
                        End If
                        If IsDate(EInvoiceGetSubmissionOutputRejectRequestDateTime) Then
                            If EInvoiceGetSubmissionOutputRejectRequestDateTime.ToString.Contains("0001") Then
                                .Parameters.AddWithValue("EInvoiceGetSubmissionOutputRejectRequestDateTime", System.DBNull.Value)
                            Else
                                .Parameters.AddWithValue("EInvoiceGetSubmissionOutputRejectRequestDateTime", EInvoiceGetSubmissionOutputRejectRequestDateTime)
                            End If
                        Else
                            .Parameters.AddWithValue("EInvoiceGetSubmissionOutputRejectRequestDateTime", System.DBNull.Value)
                        End If
                        .Parameters.AddWithValue("EInvoiceGetSubmissionOutputDocumentStatusReason", EInvoiceGetSubmissionOutputDocumentStatusReason)
                        .Parameters.AddWithValue("EInvoiceGetSubmissionOutputDocumentCreatedByUserID", EInvoiceGetSubmissionOutputDocumentCreatedByUserID)
                        .Parameters.AddWithValue("EInvoiceProcessLog", EInvoiceProcessLog)
                        .Parameters.AddWithValue("EInvoiceProcessBy", EInvoiceProcessBy)
                        .Parameters.AddWithValue("EInvoiceProcessName", EInvoiceProcessName)
                        .Parameters.AddWithValue("EInvoiceProcessStartDate", EInvoiceProcessStartDate)
                        .Parameters.AddWithValue("EInvoiceProcessEndDate", EInvoiceProcessEndDate)
                    End With
                    cm.ExecuteNonQuery()

                    bolRtn = True
                End Using
            Catch ex As Exception
                bolRtn = False
            End Try

            Return bolRtn
        End Function

        ''' <summary>
        ''' Records only the process log, actor, name and timing for the get-document-details step
        ''' of a transaction.
        ''' </summary>
        Public Overridable Function DoEInvoiceActions_GetDocumentDetails_UpdateData(ByVal AcEInvoiceTransactionMID As String, ByVal EInvoiceProcessLog As String, ByVal EInvoiceProcessBy As String, ByVal EInvoiceProcessName As String, ByVal EInvoiceProcessStartDate As Date, ByVal EInvoiceProcessEndDate As Date) As Boolean Implements ISmartIMSService.DoEInvoiceActions_GetDocumentDetails_UpdateData
            Dim bolRtn As Boolean = False

            Dim sqlClientConnectionString As String = ToSqlClientConnectionString(Connection.ConnectionString)
            Try
                Using vSqlClientConnection As New System.Data.SqlClient.SqlConnection()
                    vSqlClientConnection.ConnectionString = sqlClientConnectionString
                    vSqlClientConnection.Open()

                    Dim cm As New System.Data.SqlClient.SqlCommand
                    With cm
                        .Connection = vSqlClientConnection
                        .CommandText = "EXEC pfAcEInvoiceTransactionM_GetDocumentDetails_Update " & _
                                       "@AcEInvoiceTransactionMID, " & _
                                       "@EInvoiceProcessLog, " & _
                                       "@EInvoiceProcessBy, " & _
                                       "@EInvoiceProcessName, " & _
                                       "@EInvoiceProcessStartDate, " & _
                                       "@EInvoiceProcessEndDate"
                        .CommandTimeout = 7200
                        .CommandType = System.Data.CommandType.Text

                        .Parameters.AddWithValue("AcEInvoiceTransactionMID", AcEInvoiceTransactionMID)
                        .Parameters.AddWithValue("EInvoiceProcessLog", EInvoiceProcessLog)
                        .Parameters.AddWithValue("EInvoiceProcessBy", EInvoiceProcessBy)
                        .Parameters.AddWithValue("EInvoiceProcessName", EInvoiceProcessName)
                        .Parameters.AddWithValue("EInvoiceProcessStartDate", EInvoiceProcessStartDate)
                        .Parameters.AddWithValue("EInvoiceProcessEndDate", EInvoiceProcessEndDate)
                    End With
                    cm.ExecuteNonQuery()

                    bolRtn = True
                End Using
            Catch ex As Exception
                bolRtn = False
            End Try

            Return bolRtn
        End Function

        ''' <summary>
        ''' Reports whether a document is known. For the type Cash Sales it looks up the document
        ''' number in AcCSM; for any other type it looks up the type and number pair in
        ''' AcEInvoiceTransactionM. Any error gives False, the same answer as not found.
        ''' </summary>
        Public Overridable Function DoEInvoiceGet_IsRecordExists(ByVal DocumentType As String, ByVal DocumentNumber As String) As Boolean Implements ISmartIMSService.DoEInvoiceGet_IsRecordExists
            Dim bolRtn As Boolean = False

            Dim sqlClientConnectionString As String = ToSqlClientConnectionString(Connection.ConnectionString)
            Try
                Using vSqlClientConnection As New System.Data.SqlClient.SqlConnection()
                    vSqlClientConnection.ConnectionString = sqlClientConnectionString
                    vSqlClientConnection.Open()

                    Dim cm As New System.Data.SqlClient.SqlCommand
                    ' Comparing with the literal Cash Sales decides which table is searched; any
                    ' other value uses the e-invoice table.
                    If DocumentType = "Cash Sales" Then
                        With cm
                            .Connection = vSqlClientConnection
                            .CommandText = "SELECT DocumentNo FROM AcCSM " & _
                                           "WHERE DocumentNo = @DocumentNumber"
                            .CommandTimeout = 7200
                            .CommandType = System.Data.CommandType.Text
                            .Parameters.AddWithValue("DocumentNumber", DocumentNumber)
                        End With
                    Else
                        With cm
                            .Connection = vSqlClientConnection
                            .CommandText = "SELECT AcEInvoiceTransactionMID FROM AcEInvoiceTransactionM " & _
                                           "WHERE DocumentType = @DocumentType " & _
                                           "AND DocumentNumber = @DocumentNumber"
                            .CommandTimeout = 7200
                            .CommandType = System.Data.CommandType.Text
                            .Parameters.AddWithValue("DocumentType", DocumentType)
                            .Parameters.AddWithValue("DocumentNumber", DocumentNumber)
                        End With
                    End If
                    Dim r As System.Data.SqlClient.SqlDataReader = CType(cm.ExecuteReader, SqlDataReader)

                    ' HasRows answers without reading a row, so one match or many both give True.
                    If r.HasRows Then
                        bolRtn = True
                    Else
                        bolRtn = False
                    End If

                End Using
            Catch ex As Exception
                bolRtn = False
            End Try

            Return bolRtn
        End Function


        ''' <summary>
        ''' Returns the store rows from pfGetAcEInvoiceStoreForEInvoiceProcess for one company as
        ''' XML with schema, in a single MasterData table inside a RemoteData DataSet. Database
        ''' errors reach the client.
        ''' </summary>
        Public Overridable Function DoEInvoiceGet_EInvoiceStoreForEInvoiceProcess(ByVal AcCompanyID As String) As RemObjects.SDK.Types.Binary Implements ISmartIMSService.DoEInvoiceGet_EInvoiceStoreForEInvoiceProcess
            Dim vResult As New RemObjects.SDK.Types.Binary
            Dim sqlClientConnectionString As String = ToSqlClientConnectionString(Connection.ConnectionString)
            Using vSqlClientConnection As New System.Data.SqlClient.SqlConnection()
                vSqlClientConnection.ConnectionString = sqlClientConnectionString
                vSqlClientConnection.Open()

                Dim vDs As New DataSet("RemoteData")
                Dim vTbM As New DataTable("MasterData")
                Dim cm As New System.Data.SqlClient.SqlCommand
                With cm
                    .Connection = vSqlClientConnection
                    .CommandText = "EXEC pfGetAcEInvoiceStoreForEInvoiceProcess @AcCompanyID"
                    .CommandTimeout = 7200
                    .CommandType = System.Data.CommandType.Text
                    .Parameters.AddWithValue("AcCompanyID", AcCompanyID)
                End With

                Using vSqlM As New System.Data.SqlClient.SqlDataAdapter(cm)
                    vSqlM.SelectCommand.CommandTimeout = 7200
                    vSqlM.Fill(vTbM)
                End Using

                vDs.Tables.Add(vTbM)

                Using vStm As New IO.MemoryStream()
                    vDs.WriteXml(vStm, System.Data.XmlWriteMode.WriteSchema)
                    vStm.Position = 0
                    ' Copy the stream's contents to the out-param
                    RemObjects.SDK.Helpers.StreamHelpers.CopyStreamToStream(vStm, vResult)
                    Return vResult
                End Using
            End Using

            Return vResult
        End Function

        ''' <summary>
        ''' Same shape as DoEInvoiceGetEInvoiceReportData, with MasterData and DetailData tables,
        ''' but it calls the _ForPOS procedures that have no pfims73200 prefix.
        ''' </summary>
        Public Overridable Function DoEInvoiceGet_EInvoiceTransactionForEInvoiceProcess(ByVal DocumentType As String, ByVal DocumentNumber As String) As RemObjects.SDK.Types.Binary Implements ISmartIMSService.DoEInvoiceGet_EInvoiceTransactionForEInvoiceProcess
            Dim vResult As New RemObjects.SDK.Types.Binary
            Dim sqlClientConnectionString As String = ToSqlClientConnectionString(Connection.ConnectionString)
            Using vSqlClientConnection As New System.Data.SqlClient.SqlConnection()
                vSqlClientConnection.ConnectionString = sqlClientConnectionString
                vSqlClientConnection.Open()

                Dim vDs As New DataSet("RemoteData")
                Dim vTbM As New DataTable("MasterData")
                Dim vTbD As New DataTable("DetailData")
                Dim cm As New System.Data.SqlClient.SqlCommand
                With cm
                    .Connection = vSqlClientConnection
                    .CommandText = "EXEC pfAcEInvoiceTransactionM_ForPOS @DocumentType, @DocumentNumber"
                    .CommandTimeout = 7200
                    .CommandType = System.Data.CommandType.Text

                    .Parameters.AddWithValue("DocumentType", DocumentType)
                    .Parameters.AddWithValue("DocumentNumber", DocumentNumber)
                End With


                Dim cmIL As New System.Data.SqlClient.SqlCommand
                With cmIL
                    .Connection = vSqlClientConnection
                    .CommandText = "EXEC pfAcEInvoiceTransactionD_ForPOS @DocumentType, @DocumentNumber"
                    .CommandTimeout = 7200
                    .CommandType = System.Data.CommandType.Text

                    .Parameters.AddWithValue("DocumentType", DocumentType)
                    .Parameters.AddWithValue("DocumentNumber", DocumentNumber)
                End With

                Using vSqlM As New System.Data.SqlClient.SqlDataAdapter(cm)
                    vSqlM.SelectCommand.CommandTimeout = 7200
                    vSqlM.Fill(vTbM)
                End Using

                Using vSqlD As New System.Data.SqlClient.SqlDataAdapter(cmIL)
                    vSqlD.SelectCommand.CommandTimeout = 7200
                    vSqlD.Fill(vTbD)
                End Using

                vDs.Tables.Add(vTbM)
                vDs.Tables.Add(vTbD)

                Using vStm As New IO.MemoryStream()
                    vDs.WriteXml(vStm, System.Data.XmlWriteMode.WriteSchema)
                    vStm.Position = 0
                    ' Copy the stream's contents to the out-param
                    RemObjects.SDK.Helpers.StreamHelpers.CopyStreamToStream(vStm, vResult)
                    Return vResult
                End Using
            End Using

            Return vResult
        End Function

#End Region


#End Region


    End Class

End Namespace
