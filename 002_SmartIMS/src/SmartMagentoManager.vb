' Wraps a Magento store's REST API for products, brands, categories, orders and store locations,
' building each endpoint URL from the store's base URL and a path picked by the MagentoAPI enum.
' Each public request method follows one pattern: set the request URL for the caller, fetch a
' fresh admin token with a separate POST, send the request through a new WebClient with a Bearer
' header, and decode the UTF-8 reply with Newtonsoft.Json. Callers get a Boolean plus ByRef
' outputs: the URL used, the raw reply or error text, and for most methods a typed result that is
' filled only on success. The one shared state is the SmartMagentoStore in FMyStore, which
' supplies the base URL and the admin credentials and has to be set before any call.
Imports System.Text
Imports Newtonsoft.Json

Public Class SmartMagentoManager

#Region "Declaration"

#Region "Object"

    ''' <summary>
    ''' Store settings used by every request: MyAPIUrl reads its MagentoAPIUrl and GetMagentoToken
    ''' reads its admin user name and password. Nothing checks it for Nothing, and each public
    ''' method builds its URL before its Try, so a missing store reaches the caller as a
    ''' NullReferenceException rather than as a False result.
    ''' </summary>
    Private FMyStore As SmartMagentoStore
#End Region

#Region "Constanct"

    ''' <summary>
    ''' HTTP verbs handed to WebClient.UploadData: POST for the token, creation, status and upload
    ''' calls, and PUT only for the per-SKU image call.
    ''' </summary>
    Const POST_METHOD As String = "POST"
    Const GET_METHOD As String = "GET"
    Const PUT_METHOD As String = "PUT"
    ''' <summary>
    ''' Sent as the Content-Type header on every request, including the GETs, which carry no body.
    ''' </summary>
    Const CONTENT_TYPE As String = "application/json"
    ''' <summary>
    ''' Scheme word put before the token with one space between, giving the Authorization header
    ''' value in the form Bearer followed by the token.
    ''' </summary>
    Const Bearer As String = "Bearer"

#End Region

#End Region

    ''' <summary>
    ''' Takes the store whose base URL and credentials every later call reads; it can be replaced
    ''' afterwards through MyStore.
    ''' </summary>
    Sub New(paramMyMagentoStore As SmartMagentoStore)

        FMyStore = paramMyMagentoStore

    End Sub

#Region "Property"

    ''' <summary>
    ''' Replacing the store here redirects the following calls to the new base URL and credentials,
    ''' because both MyAPIUrl and GetMagentoToken read it at call time.
    ''' </summary>
    Public Property MyStore As SmartMagentoStore
        Get
            Return FMyStore
        End Get
        Set(value As SmartMagentoStore)
            FMyStore = value
        End Set
    End Property

#End Region

#Region "Enumerator"
    ''' <summary>
    ''' Picks the endpoint for MyAPIUrl. The numbers are set explicitly, so a value kept or passed
    ''' as an Integer keeps its meaning only while existing members are not renumbered.
    ''' </summary>
    Public Enum MagentoAPI

        AdminAPI_GetToken = 0

        ProductAPI_AddProduct = 1

        ProductAPI_UpdateProduct = 2

        ProductAPI_AddImage = 3

        ProductAPI_RemoveExistingCategory = 4

        ProductAPI_UpdateBasePrice = 5

        ProductAPI_UpdateSpecialPrice = 6

        ProductAPI_GetCategory = 7

        ProductAPI_InsertOrUpdateBrand = 8

        ProductAPI_DeleteBrand = 9

        ProductAPI_GetBrand = 10

        ProductAPI_GetProductBySKU = 11

        ProductAPI_GetBulkProductByUpdatedDate = 12

        ProductAPI_SetProductAttributeVisibility = 13

        StoreAPI_GetStates = 14

        StoreAPI_UploadStore = 15

        StoreAPI_UpdateStoreProductQuantity = 16

        StoreAPI_GetStoreList = 17

        OrderAPI_UpdateOrderStatus = 18

        OrderAPI_GetOrders = 19

        OrderAPI_UpdateOrder = 20

        OrderAPI_GetOrderByID = 21

        CustomerAPI_GetCustomerByID = 22

    End Enum
    ''' <summary>
    ''' Default property, so the manager can also be indexed directly with a MagentoAPI value. It
    ''' joins the base URL and the path picked below with no separator: a base of B gives
    ''' B/rest/V1/products for ProductAPI_AddProduct, and a base ending in a slash would give a
    ''' doubled slash.
    ''' </summary>
    Default Public ReadOnly Property MyAPIUrl(ByVal paramMagentoAPI As MagentoAPI) As String
        Get
            ' Formatting through {0} turns a Nothing MagentoAPIUrl into an empty string, which
            ' leaves only the relative path.
            Dim strBaseMagentoUrl As String = String.Format("{0}", FMyStore.MagentoAPIUrl)
            ' Stays empty for any member without a Case below, so such members resolve to the bare
            ' base URL.
            Dim strMagentoAPI As String = String.Empty

            Select Case paramMagentoAPI
                Case MagentoAPI.AdminAPI_GetToken
                    strMagentoAPI = "/rest/V1/integration/admin/token"
                Case MagentoAPI.ProductAPI_AddProduct
                    strMagentoAPI = "/rest/V1/products"
                ' Ends in a slash because AddMagentoProductImage appends the escaped SKU directly
                ' after it; this path carries the all store-code segment instead of the plain V1
                ' prefix.
                Case MagentoAPI.ProductAPI_AddImage
                    strMagentoAPI = "/rest/all/V1/products/"
                Case MagentoAPI.ProductAPI_GetCategory
                    strMagentoAPI = "/rest/V1/categories"
                ' AddNewMagentoBrand posts to this fixed path, trailing 0 included.
                Case MagentoAPI.ProductAPI_InsertOrUpdateBrand
                    strMagentoAPI = "/rest/V1/eav-attribute-brand/0"
                Case MagentoAPI.ProductAPI_GetBrand
                    strMagentoAPI = "/rest/V1/products/attributes/brand/options"
                ' Same path as ProductAPI_AddProduct; the two calls differ only in verb and in the
                ' searchCriteria query string that GetBulkProductByUpdatedDate appends.
                Case MagentoAPI.ProductAPI_GetBulkProductByUpdatedDate
                    strMagentoAPI = "/rest/V1/products"
                Case MagentoAPI.OrderAPI_GetOrders
                    strMagentoAPI = "/rest/V1/orders"
                ' Carries the default store-code segment, unlike the other V1 paths.
                Case MagentoAPI.OrderAPI_UpdateOrderStatus
                    strMagentoAPI = "/rest/default/V1/order-status-update"
                Case MagentoAPI.StoreAPI_GetStates
                    strMagentoAPI = "/rest/V1/store-attribute/state"
                Case MagentoAPI.StoreAPI_UploadStore
                    strMagentoAPI = "/rest/V1/store-locator-upload"
                Case MagentoAPI.StoreAPI_GetStoreList
                    strMagentoAPI = "/rest/V1/store-locator-list"
                Case MagentoAPI.StoreAPI_UpdateStoreProductQuantity
                    strMagentoAPI = "/rest/V1/store-locator-quantity-upload"
            End Select

            Return String.Format("{0}{1}", strBaseMagentoUrl, strMagentoAPI)
        End Get
    End Property
#End Region

#Region "Function"

    ''' <summary>
    ''' Requests a new admin token on every call and nothing caches it, so each public method below
    ''' makes two HTTP round trips: the token POST, then the real request. Failures are rethrown
    ''' rather than turned into an empty token, so a caller never sends a request with a blank
    ''' Bearer value.
    ''' </summary>
    Private Function GetMagentoToken() As String
        Dim strResult As String = String.Empty
        Dim strMagentoUrl As String = String.Empty
        ' Credentials are read from the current MyStore each time, so a store swapped through
        ' MyStore takes effect on the next token.
        Dim infItem As New SmartMagento_AdminAPI_GetToken_Params
        infItem.username = Me.MyStore.MagentoUserName
        infItem.password = Me.MyStore.MagentoPassword
        Dim strParamJSON As String = String.Empty
        Dim setting As New JsonSerializerSettings()
        setting.NullValueHandling = NullValueHandling.Ignore
        setting.MissingMemberHandling = MissingMemberHandling.Ignore
        Dim strJsonResult As New StringBuilder
        strMagentoUrl = String.Format("{0}", MyAPIUrl(MagentoAPI.AdminAPI_GetToken))

        Try


            Dim client As System.Net.WebClient
            Dim data() As Byte
            Dim response() As Byte
            Dim responsebody As String

            ' The assignment replaces the whole process-wide protocol set, so from here on every
            ' HTTPS connection the application opens, not only this one, is limited to TLS 1.2. It
            ' runs before the client is created so that this request uses it.
            System.Net.ServicePointManager.SecurityProtocol = System.Net.SecurityProtocolType.Tls12

            client = New System.Net.WebClient()
            ' Using disposes the client when the block ends, including when the inner Throw leaves
            ' it early.
            Using (client)

                client.Headers.Set("Content-Type", CONTENT_TYPE)
                ' Default serializer settings are used for the request, so a Nothing user name or
                ' password goes out as a JSON null.
                strParamJSON = JsonConvert.SerializeObject(infItem)

                Try

                    ' The store reads and writes its JSON as UTF-8.
                    data = System.Text.Encoding.UTF8.GetBytes(strParamJSON.ToString)
                    ' UploadData raises a WebException for a non-success status such as 401 for
                    ' wrong credentials, so the exception message, not the reply body, describes
                    ' the failure.
                    response = client.UploadData(strMagentoUrl, POST_METHOD, data)
                    responsebody = System.Text.Encoding.UTF8.GetString(response)
                    strJsonResult.AppendLine(responsebody)
                    strJsonResult.AppendLine(String.Empty)
                    ' The token endpoint replies with a JSON string; parsing it gives a JValue
                    ' whose ToString is the bare token without quotes. An empty body makes
                    ' DeserializeObject return Nothing and the ToString call then throws, which is
                    ' rethrown like any other failure.
                    strResult = JsonConvert.DeserializeObject(responsebody).ToString

                Catch ex As Exception
                    ' When the token request fails the exception is passed on, so the caller's
                    ' request is not sent and the caller reports the cause.
                    Throw
                End Try

            End Using
        Catch ex As Exception
            ' The rethrow reaches the public method's outer Catch, which records ex.Message in its
            ' own paramJsonResult and returns False.
            strJsonResult.AppendLine(ex.Message)
            Throw
        End Try

        Return strResult
    End Function

#Region "Product"

    ''' <summary>
    ''' Creates a product by POSTing it as JSON and reads the reply as a product record. Returns
    ''' True only when the reply parses and its id is above 0; only then is paramSuccessResponse
    ''' assigned, otherwise the caller's value is left as it was. paramJsonResult gets the reply
    ''' body and a blank line, then any exception message.
    ''' </summary>
    Public Function AddNewMagentoProduct(ByRef paramProduct As SmartMagento_ProductAPI_AddNewProduct,
                                         ByRef paramRequestUrl As String,
                                         ByRef paramJsonResult As String,
                                         ByRef paramSuccessResponse As SmartMagento_ProductAPI_GetBulkProductByUpdatedDate_Product) As Boolean
        Dim blnResult As Boolean = False
        Dim strMagentoUrl As String = String.Empty
        Dim infItem As SmartMagento_ProductAPI_AddNewProduct = paramProduct
        Dim strParamJSON As String = String.Empty
        Dim setting As New JsonSerializerSettings()
        ' These settings apply only to reading the reply: nulls and JSON members the target type
        ' lacks are skipped, so extra fields in the reply do not fail the parse. The request below
        ' is serialized without them, so its Nothing members go out as nulls.
        setting.NullValueHandling = NullValueHandling.Ignore
        setting.MissingMemberHandling = MissingMemberHandling.Ignore
        Dim strJsonResult As New StringBuilder
        strMagentoUrl = String.Format("{0}", MyAPIUrl(MagentoAPI.ProductAPI_AddProduct))
        ' Set before any network work, so the caller has the URL even when the call fails.
        paramRequestUrl = strMagentoUrl

        Try
            Dim client As System.Net.WebClient
            Dim data() As Byte
            Dim response() As Byte
            Dim responsebody As String
            Dim responsejson As String

            System.Net.ServicePointManager.SecurityProtocol = System.Net.SecurityProtocolType.Tls12
            client = New System.Net.WebClient()
            Using (client)
                ' The token is fetched inside the outer Try, so a failed token request is caught
                ' there: the product is never posted and the method returns False with the error
                ' message.
                Dim BearerToken As String = String.Format("{0} {1}", Bearer, GetMagentoToken)
                ' Headers belong to this client only; each call builds a new WebClient, so nothing
                ' carries over between requests.
                client.Headers.Set("cache-control", "no-cache")
                client.Headers.Set("Authorization", BearerToken)
                client.Headers.Set("Content-Type", CONTENT_TYPE)
                strParamJSON = JsonConvert.SerializeObject(infItem)

                Try

                    data = System.Text.Encoding.UTF8.GetBytes(strParamJSON.ToString)
                    ' A non-success HTTP status raises a WebException here, so the Catch below
                    ' records its message and the server's error body is not captured.
                    response = client.UploadData(strMagentoUrl, POST_METHOD, data)
                    responsebody = System.Text.Encoding.UTF8.GetString(response)
                    strJsonResult.AppendLine(responsebody)
                    strJsonResult.AppendLine(String.Empty)
                    ' Parsing to a JToken and back to text confirms the body is JSON and re-emits
                    ' it; if the body is a JSON string, ToString yields the text inside it, and
                    ' the typed parse below then reads that inner text.
                    responsejson = JsonConvert.DeserializeObject(responsebody).ToString
                    Dim retobject As SmartMagento_ProductAPI_GetBulkProductByUpdatedDate_Product = Nothing
                    retobject = JsonConvert.DeserializeObject(Of SmartMagento_ProductAPI_GetBulkProductByUpdatedDate_Product)(responsejson, setting)

                    ' A Nothing result makes this id check throw, which the Catch turns into
                    ' False; an id of 0 or less also counts as failure.
                    If (retobject.id > 0) Then
                        paramSuccessResponse = retobject
                        blnResult = True
                    Else
                        blnResult = False
                    End If
                Catch ex As Exception
                    ' Covers both send and parse failures; the message is added after any body
                    ' already recorded.
                    strJsonResult.AppendLine(ex.Message)
                    blnResult = False
                End Try

            End Using
        Catch ex As Exception
            ' Reached mainly when GetMagentoToken rethrows; by then Using has already disposed the
            ' client.
            strJsonResult.AppendLine(ex.Message)
            blnResult = False
        End Try

        ' Assigned on success and failure alike, so the caller always sees what was received or
        ' what went wrong.
        paramJsonResult = strJsonResult.ToString
        Return blnResult
    End Function

    ''' <summary>
    ''' Sends the image payload with PUT to the product addressed by its SKU and expects the product
    ''' record back. Success means the reply parses as a product whose id is above 0; no typed
    ''' result is returned, only the URL and the reply or error text.
    ''' </summary>
    Public Function AddMagentoProductImage(ByVal paramProductSKU As String,
                                           ByVal paramProduct As SmartMagento_ProductAPI_AddProductImage,
                                           ByRef paramRequestUrl As String,
                                           ByRef paramJsonResult As String) As Boolean
        Dim blnResult As Boolean = False
        Dim strMagentoUrl As String = String.Empty
        Dim infItem As SmartMagento_ProductAPI_AddProductImage = paramProduct
        Dim strParamJSON As String = String.Empty
        Dim setting As New JsonSerializerSettings()
        setting.NullValueHandling = NullValueHandling.Ignore
        setting.MissingMemberHandling = MissingMemberHandling.Ignore
        Dim strJsonResult As New StringBuilder
        ' The SKU is escaped so reserved characters stay inside one path segment: AB 1/2 becomes
        ' AB%201%2F2. A Nothing SKU makes EscapeDataString throw before the Try, so that exception
        ' reaches the caller.
        strMagentoUrl = String.Format("{0}{1}", MyAPIUrl(MagentoAPI.ProductAPI_AddImage), Uri.EscapeDataString(paramProductSKU))
        paramRequestUrl = strMagentoUrl

        Try
            Dim client As System.Net.WebClient
            Dim data() As Byte
            Dim response() As Byte
            Dim responsebody As String
            Dim responsejson As String

            System.Net.ServicePointManager.SecurityProtocol = System.Net.SecurityProtocolType.Tls12
            client = New System.Net.WebClient()
            Using (client)
                Dim BearerToken As String = String.Format("{0} {1}", Bearer, GetMagentoToken)
                client.Headers.Set("cache-control", "no-cache")
                client.Headers.Set("Authorization", BearerToken)
                client.Headers.Set("Content-Type", CONTENT_TYPE)
                strParamJSON = JsonConvert.SerializeObject(infItem)

                Try

                    data = System.Text.Encoding.UTF8.GetBytes(strParamJSON.ToString)
                    ' PUT on the per-SKU path, unlike the POST used for creating products.
                    response = client.UploadData(strMagentoUrl, PUT_METHOD, data)
                    responsebody = System.Text.Encoding.UTF8.GetString(response)
                    strJsonResult.AppendLine(responsebody)
                    strJsonResult.AppendLine(String.Empty)
                    responsejson = JsonConvert.DeserializeObject(responsebody).ToString
                    Dim retobject As SmartMagento_ProductAPI_GetBulkProductByUpdatedDate_Product = Nothing
                    retobject = JsonConvert.DeserializeObject(Of SmartMagento_ProductAPI_GetBulkProductByUpdatedDate_Product)(responsejson, setting)

                    ' The id test is the only success check; the parsed product itself is not
                    ' handed back.
                    If (retobject.id > 0) Then
                        blnResult = True
                    Else
                        blnResult = False
                    End If
                Catch ex As Exception
                    strJsonResult.AppendLine(ex.Message)
                    blnResult = False
                End Try

            End Using
        Catch ex As Exception
            strJsonResult.AppendLine(ex.Message)
            blnResult = False
        End Try

        paramJsonResult = strJsonResult.ToString
        Return blnResult
    End Function
    ''' <summary>
    ''' Reads the category tree with a GET and parses it into one
    ''' SmartMagento_ProductAPI_GetCategory. Any parse that is not Nothing counts as success, with
    ''' no check on what it contains; paramSuccessResponse is assigned only then.
    ''' </summary>
    Public Function GetMagentoCategory(ByRef paramSuccessResponse As SmartMagento_ProductAPI_GetCategory,
                                       ByRef paramRequestUrl As String,
                                       ByRef paramJsonResult As String) As Boolean
        Dim blnResult As Boolean = False
        Dim setting As New JsonSerializerSettings()
        setting.NullValueHandling = NullValueHandling.Ignore
        setting.MissingMemberHandling = MissingMemberHandling.Ignore
        Dim strJsonResult As New StringBuilder
        paramRequestUrl = String.Format("{0}", MyAPIUrl(MagentoAPI.ProductAPI_GetCategory))

        Try

            Dim client As System.Net.WebClient
            Dim responsebyte() As Byte
            Dim responsebody As String
            Dim responsejson As String

            System.Net.ServicePointManager.SecurityProtocol = System.Net.SecurityProtocolType.Tls12
            client = New System.Net.WebClient()
            Using (client)
                Dim BearerToken As String = String.Format("{0} {1}", Bearer, GetMagentoToken)
                client.Headers.Set("cache-control", "no-cache")
                client.Headers.Set("Authorization", BearerToken)
                client.Headers.Set("Content-Type", CONTENT_TYPE)

                ' DownloadData sits outside the inner Try, so a network or HTTP status failure
                ' goes to the outer Catch, which records its message; only the parse below is
                ' guarded by the inner Try.
                responsebyte = client.DownloadData(paramRequestUrl)
                responsebody = System.Text.Encoding.UTF8.GetString(responsebyte)
                strJsonResult.AppendLine(responsebody)
                strJsonResult.AppendLine(String.Empty)

                Try
                    ' Same JToken round trip as in the other methods: invalid JSON or an empty
                    ' body throws here and ends in the inner Catch.
                    responsejson = JsonConvert.DeserializeObject(responsebody).ToString
                    Dim retobject As SmartMagento_ProductAPI_GetCategory = Nothing
                    retobject = JsonConvert.DeserializeObject(Of SmartMagento_ProductAPI_GetCategory)(responsejson, setting)

                    If (retobject IsNot Nothing) Then
                        paramSuccessResponse = retobject
                        blnResult = True
                    Else
                        blnResult = False
                    End If

                Catch ex As Exception
                    ' Parse failures return False without adding the message, so paramJsonResult
                    ' then holds only the raw body.
                    blnResult = False
                End Try
            End Using

        Catch ex As Exception
            strJsonResult.AppendLine(ex.Message)
            blnResult = False
        End Try

        paramJsonResult = strJsonResult.ToString
        Return blnResult
    End Function

    ''' <summary>
    ''' Posts a brand to the brand endpoint and reads the reply as a list of brand options. True
    ''' only when that list has at least one entry, in which case paramResponse receives it; an
    ''' empty list leaves paramResponse untouched and returns False.
    ''' </summary>
    Public Function AddNewMagentoBrand(ByRef paramBrand As SmartMagento_ProductAPI_AddNewBrand,
                                       ByRef paramRequestUrl As String,
                                       ByRef paramJsonResult As String,
                                       ByRef paramResponse As List(Of SmartMagento_ProductAPI_GetBrand)) As Boolean
        Dim blnResult As Boolean = False
        Dim strMagentoUrl As String = String.Empty
        Dim infItem As SmartMagento_ProductAPI_AddNewBrand = paramBrand
        Dim strParamJSON As String = String.Empty
        Dim setting As New JsonSerializerSettings()
        setting.NullValueHandling = NullValueHandling.Ignore
        setting.MissingMemberHandling = MissingMemberHandling.Ignore
        Dim strJsonResult As New StringBuilder
        strMagentoUrl = String.Format("{0}", MyAPIUrl(MagentoAPI.ProductAPI_InsertOrUpdateBrand))
        paramRequestUrl = strMagentoUrl

        Try
            Dim client As System.Net.WebClient
            Dim data() As Byte
            Dim response() As Byte
            Dim responsebody As String
            Dim responsejson As String

            System.Net.ServicePointManager.SecurityProtocol = System.Net.SecurityProtocolType.Tls12
            client = New System.Net.WebClient()
            Using (client)
                Dim BearerToken As String = String.Format("{0} {1}", Bearer, GetMagentoToken)
                client.Headers.Set("cache-control", "no-cache")
                client.Headers.Set("Authorization", BearerToken)
                client.Headers.Set("Content-Type", CONTENT_TYPE)
                strParamJSON = JsonConvert.SerializeObject(infItem)

                Try

                    data = System.Text.Encoding.UTF8.GetBytes(strParamJSON.ToString)
                    response = client.UploadData(strMagentoUrl, POST_METHOD, data)
                    responsebody = System.Text.Encoding.UTF8.GetString(response)
                    strJsonResult.AppendLine(responsebody)
                    strJsonResult.AppendLine(String.Empty)
                    responsejson = JsonConvert.DeserializeObject(responsebody).ToString
                    Dim retobject As List(Of SmartMagento_ProductAPI_GetBrand) = Nothing
                    ' The reply has to be a JSON array; an object reply fails this typed parse and
                    ' ends in the Catch with its message recorded.
                    retobject = JsonConvert.DeserializeObject(Of List(Of SmartMagento_ProductAPI_GetBrand))(responsejson, setting)

                    ' An empty array gives a Count of 0 and False; a Nothing list throws on Count
                    ' and the Catch gives False.
                    If (retobject.Count > 0) Then
                        paramResponse = retobject
                        blnResult = True
                    Else
                        blnResult = False
                    End If
                Catch ex As Exception
                    strJsonResult.AppendLine(ex.Message)
                    blnResult = False
                End Try

            End Using
        Catch ex As Exception
            strJsonResult.AppendLine(ex.Message)
            blnResult = False
        End Try

        paramJsonResult = strJsonResult.ToString
        Return blnResult
    End Function

    ''' <summary>
    ''' Lists the brand attribute's options with a GET. Success needs a non-empty list, so a store
    ''' with no brands returns False although the request itself went through; paramSuccessResponse
    ''' is assigned only on success.
    ''' </summary>
    Public Function GetMagentoBrand(ByRef paramSuccessResponse As List(Of SmartMagento_ProductAPI_GetBrand),
                                      ByRef paramRequestUrl As String,
                                      ByRef paramJsonResult As String) As Boolean
        Dim blnResult As Boolean = False
        Dim setting As New JsonSerializerSettings()
        setting.NullValueHandling = NullValueHandling.Ignore
        setting.MissingMemberHandling = MissingMemberHandling.Ignore
        Dim strJsonResult As New StringBuilder
        paramRequestUrl = String.Format("{0}", MyAPIUrl(MagentoAPI.ProductAPI_GetBrand))

        Try

            Dim client As System.Net.WebClient
            Dim responsebyte() As Byte
            Dim responsebody As String
            Dim responsejson As String

            System.Net.ServicePointManager.SecurityProtocol = System.Net.SecurityProtocolType.Tls12
            client = New System.Net.WebClient()
            Using (client)
                Dim BearerToken As String = String.Format("{0} {1}", Bearer, GetMagentoToken)
                client.Headers.Set("cache-control", "no-cache")
                client.Headers.Set("Authorization", BearerToken)
                client.Headers.Set("Content-Type", CONTENT_TYPE)

                ' Same split as the other reads: transport errors go to the outer Catch with their
                ' message, parse errors to the inner one without it.
                responsebyte = client.DownloadData(paramRequestUrl)
                responsebody = System.Text.Encoding.UTF8.GetString(responsebyte)
                strJsonResult.AppendLine(responsebody)
                strJsonResult.AppendLine(String.Empty)

                Try
                    responsejson = JsonConvert.DeserializeObject(responsebody).ToString
                    Dim retobject As List(Of SmartMagento_ProductAPI_GetBrand) = Nothing
                    retobject = JsonConvert.DeserializeObject(Of List(Of SmartMagento_ProductAPI_GetBrand))(responsejson, setting)

                    If (retobject.Count > 0) Then
                        paramSuccessResponse = retobject
                        blnResult = True
                    Else
                        blnResult = False
                    End If

                Catch ex As Exception
                    blnResult = False
                End Try
            End Using

        Catch ex As Exception
            strJsonResult.AppendLine(ex.Message)
            blnResult = False
        End Try

        paramJsonResult = strJsonResult.ToString
        Return blnResult
    End Function

    ''' <summary>
    ''' Fetches in one searchCriteria GET the products whose updated_at lies between a fixed early
    ''' date and the current local time, which covers all products. Any parse that is not Nothing is
    ''' success and fills paramSuccessResponse.
    ''' </summary>
    Public Function GetBulkProductByUpdatedDate(ByRef paramSuccessResponse As SmartMagento_ProductAPI_GetBulkProductByUpdatedDate,
                                                ByRef paramRequestUrl As String,
                                                ByRef paramJsonResult As String) As Boolean
        Dim blnResult As Boolean = False
        ' VB converts this string literal to a Date at run time; it serves as a lower bound
        ' earlier than any real update time.
        Dim DateFrom As Date = "1899/01/01"
        ' Local clock time of this machine, formatted below with no time zone marker.
        Dim DateTo As Date = Now
        Dim setting As New JsonSerializerSettings()
        setting.NullValueHandling = NullValueHandling.Ignore
        setting.MissingMemberHandling = MissingMemberHandling.Ignore
        Dim strJsonResult As New StringBuilder
        ' Two filter groups, because Magento ANDs separate filter_groups and ORs the filters
        ' inside one group: group 0 is updated_at from DateFrom and group 1 is updated_at to
        ' DateTo, which together form a range. The space in each formatted date is escaped when
        ' the request Uri is built, not here.
        paramRequestUrl = String.Format("{0}?searchCriteria[filter_groups][0][filters][0][field]=updated_at&searchCriteria[filter_groups][0][filters][0][condition_type]=from&searchCriteria[filter_groups][0][filters][0][value]={1}&searchCriteria[filter_groups][1][filters][0][field]=updated_at&searchCriteria[filter_groups][1][filters][0][condition_type]=to&searchCriteria[filter_groups][1][filters][0][value]={2}", MyAPIUrl(MagentoAPI.ProductAPI_GetBulkProductByUpdatedDate), DateFrom.ToString("yyyy-MM-dd HH:mm:ss"), DateTo.ToString("yyyy-MM-dd HH:mm:ss"))

        Try

            Dim client As System.Net.WebClient
            Dim responsebyte() As Byte
            Dim responsebody As String
            Dim responsejson As String

            System.Net.ServicePointManager.SecurityProtocol = System.Net.SecurityProtocolType.Tls12
            client = New System.Net.WebClient()
            Using (client)
                Dim BearerToken As String = String.Format("{0} {1}", Bearer, GetMagentoToken)
                client.Headers.Set("cache-control", "no-cache")
                client.Headers.Set("Authorization", BearerToken)
                client.Headers.Set("Content-Type", CONTENT_TYPE)

                responsebyte = client.DownloadData(paramRequestUrl)
                responsebody = System.Text.Encoding.UTF8.GetString(responsebyte)
                strJsonResult.AppendLine(responsebody)
                strJsonResult.AppendLine(String.Empty)

                Try
                    responsejson = JsonConvert.DeserializeObject(responsebody).ToString
                    Dim retobject As SmartMagento_ProductAPI_GetBulkProductByUpdatedDate = Nothing
                    retobject = JsonConvert.DeserializeObject(Of SmartMagento_ProductAPI_GetBulkProductByUpdatedDate)(responsejson, setting)

                    ' The item count is not checked, so a reply with no matching products still
                    ' returns True.
                    If (retobject IsNot Nothing) Then
                        paramSuccessResponse = retobject
                        blnResult = True
                    Else
                        blnResult = False
                    End If

                Catch ex As Exception
                    blnResult = False
                End Try
            End Using

        Catch ex As Exception
            strJsonResult.AppendLine(ex.Message)
            blnResult = False
        End Try

        paramJsonResult = strJsonResult.ToString
        Return blnResult
    End Function

#End Region

#Region "Order"

    ''' <summary>
    ''' Fetches orders whose created_at lies within whole days from paramDateFrom through
    ''' paramDateTo, using the same two-group range filter as the bulk product query. Any parse that
    ''' is not Nothing is success and fills paramSuccessResponse.
    ''' </summary>
    Public Function GetOrders(ByVal paramDateFrom As Date, ByVal paramDateTo As Date,
                              ByRef paramSuccessResponse As SmartMagento_OrderAPI_GetOrders,
                              ByRef paramRequestUrl As String,
                              ByRef paramJsonResult As String) As Boolean
        Dim blnResult As Boolean = False
        ' Drops the time of day so the range starts at 00:00:00 of the first day: 09:30 on day D
        ' becomes 00:00:00 on D.
        Dim DateFrom As New Date(paramDateFrom.Year, paramDateFrom.Month, paramDateFrom.Day)
        ' Moves the end to 23:59:59 of the last day, so passing the same date for both bounds
        ' covers that whole day. Nothing here orders the two bounds; a to-date earlier than the
        ' from-date is sent as it is.
        Dim DateTo As New Date(paramDateTo.Year, paramDateTo.Month, paramDateTo.Day, 23, 59, 59)
        Dim setting As New JsonSerializerSettings()
        setting.NullValueHandling = NullValueHandling.Ignore
        setting.MissingMemberHandling = MissingMemberHandling.Ignore
        Dim strJsonResult As New StringBuilder
        ' Same filter layout as GetBulkProductByUpdatedDate but on created_at, built from the
        ' whole-day bounds above.
        paramRequestUrl = String.Format("{0}?searchCriteria[filter_groups][0][filters][0][field]=created_at&searchCriteria[filter_groups][0][filters][0][condition_type]=from&searchCriteria[filter_groups][0][filters][0][value]={1}&searchCriteria[filter_groups][1][filters][0][field]=created_at&searchCriteria[filter_groups][1][filters][0][condition_type]=to&searchCriteria[filter_groups][1][filters][0][value]={2}", MyAPIUrl(MagentoAPI.OrderAPI_GetOrders), DateFrom.ToString("yyyy-MM-dd HH:mm:ss"), DateTo.ToString("yyyy-MM-dd HH:mm:ss"))

        Try

            Dim client As System.Net.WebClient
            Dim responsebyte() As Byte
            Dim responsebody As String
            Dim responsejson As String

            System.Net.ServicePointManager.SecurityProtocol = System.Net.SecurityProtocolType.Tls12
            client = New System.Net.WebClient()
            Using (client)
                Dim BearerToken As String = String.Format("{0} {1}", Bearer, GetMagentoToken)
                client.Headers.Set("cache-control", "no-cache")
                client.Headers.Set("Authorization", BearerToken)
                client.Headers.Set("Content-Type", CONTENT_TYPE)

                responsebyte = client.DownloadData(paramRequestUrl)
                responsebody = System.Text.Encoding.UTF8.GetString(responsebyte)
                strJsonResult.AppendLine(responsebody)
                strJsonResult.AppendLine(String.Empty)

                Try
                    responsejson = JsonConvert.DeserializeObject(responsebody).ToString
                    Dim retobject As SmartMagento_OrderAPI_GetOrders = Nothing
                    retobject = JsonConvert.DeserializeObject(Of SmartMagento_OrderAPI_GetOrders)(responsejson, setting)

                    ' Only a Nothing parse fails; the number of orders returned is not checked.
                    If (retobject IsNot Nothing) Then
                        paramSuccessResponse = retobject
                        blnResult = True
                    Else
                        blnResult = False
                    End If

                Catch ex As Exception
                    blnResult = False
                End Try
            End Using

        Catch ex As Exception
            strJsonResult.AppendLine(ex.Message)
            blnResult = False
        End Try

        paramJsonResult = strJsonResult.ToString
        Return blnResult
    End Function

    ''' <summary>
    ''' Posts a status change for an order to the order-status-update path. Success means only that
    ''' the POST finished without an exception, that is, with a success status; the reply body is
    ''' recorded but not parsed or checked.
    ''' </summary>
    Public Function DoUpdateOrderStatus(ByVal paramOrder As SmartMagento_OrderAPI_UpdateOrderStatus,
                                        ByRef paramRequestUrl As String,
                                        ByRef paramJsonResult As String) As Boolean
        Dim blnResult As Boolean = False
        Dim strMagentoUrl As String = String.Empty
        Dim infItem As SmartMagento_OrderAPI_UpdateOrderStatus = paramOrder
        Dim strParamJSON As String = String.Empty
        Dim setting As New JsonSerializerSettings()
        setting.NullValueHandling = NullValueHandling.Ignore
        setting.MissingMemberHandling = MissingMemberHandling.Ignore
        Dim strJsonResult As New StringBuilder
        strMagentoUrl = String.Format("{0}", MyAPIUrl(MagentoAPI.OrderAPI_UpdateOrderStatus))
        paramRequestUrl = strMagentoUrl

        Try
            Dim client As System.Net.WebClient
            Dim data() As Byte
            Dim response() As Byte
            Dim responsebody As String

            System.Net.ServicePointManager.SecurityProtocol = System.Net.SecurityProtocolType.Tls12
            client = New System.Net.WebClient()
            Using (client)
                Dim BearerToken As String = String.Format("{0} {1}", Bearer, GetMagentoToken)
                client.Headers.Set("cache-control", "no-cache")
                client.Headers.Set("Authorization", BearerToken)
                client.Headers.Set("Content-Type", CONTENT_TYPE)
                strParamJSON = JsonConvert.SerializeObject(infItem)

                Try

                    data = System.Text.Encoding.UTF8.GetBytes(strParamJSON.ToString)
                    response = client.UploadData(strMagentoUrl, POST_METHOD, data)
                    responsebody = System.Text.Encoding.UTF8.GetString(response)
                    strJsonResult.AppendLine(responsebody)
                    strJsonResult.AppendLine(String.Empty)
                    ' Set as soon as the reply is read, whatever the body says.
                    blnResult = True
                Catch ex As Exception
                    strJsonResult.AppendLine(ex.Message)
                    blnResult = False
                End Try

            End Using
        Catch ex As Exception
            strJsonResult.AppendLine(ex.Message)
            blnResult = False
        End Try

        paramJsonResult = strJsonResult.ToString
        Return blnResult
    End Function

#End Region

#Region " Store API - Load Stores "

    ''' <summary>
    ''' Reads the state options of the store attribute with a GET and parses them into a list.
    ''' Returns True and fills paramSuccessResponse only for a non-empty list; parse errors return
    ''' False with just the raw body in paramJsonResult.
    ''' </summary>
    Public Function GetStoreStates(ByRef paramSuccessResponse As List(Of SmartMagento_StoreAPI_StoreAttribute_States),
                                  ByRef paramRequestUrl As String,
                                  ByRef paramJsonResult As String) As Boolean
        Dim blnResult As Boolean = False
        Dim setting As New JsonSerializerSettings()
        setting.NullValueHandling = NullValueHandling.Ignore
        setting.MissingMemberHandling = MissingMemberHandling.Ignore
        Dim strJsonResult As New StringBuilder
        paramRequestUrl = String.Format("{0}", MyAPIUrl(MagentoAPI.StoreAPI_GetStates))

        Try

            Dim client As System.Net.WebClient
            Dim responsebyte() As Byte
            Dim responsebody As String
            Dim responsejson As String

            System.Net.ServicePointManager.SecurityProtocol = System.Net.SecurityProtocolType.Tls12
            client = New System.Net.WebClient()
            Using (client)
                Dim BearerToken As String = String.Format("{0} {1}", Bearer, GetMagentoToken)
                client.Headers.Set("cache-control", "no-cache")
                client.Headers.Set("Authorization", BearerToken)
                client.Headers.Set("Content-Type", CONTENT_TYPE)

                responsebyte = client.DownloadData(paramRequestUrl)
                responsebody = System.Text.Encoding.UTF8.GetString(responsebyte)
                strJsonResult.AppendLine(responsebody)
                strJsonResult.AppendLine(String.Empty)

                Try
                    responsejson = JsonConvert.DeserializeObject(responsebody).ToString
                    Dim retobject As List(Of SmartMagento_StoreAPI_StoreAttribute_States) = Nothing
                    retobject = JsonConvert.DeserializeObject(Of List(Of SmartMagento_StoreAPI_StoreAttribute_States))(responsejson, setting)

                    ' Count on a Nothing list throws into the Catch below, so a null reply also
                    ' ends as False.
                    If (retobject.Count > 0) Then
                        paramSuccessResponse = retobject
                        blnResult = True
                    Else
                        blnResult = False
                    End If

                Catch ex As Exception
                    blnResult = False
                End Try
            End Using

        Catch ex As Exception
            strJsonResult.AppendLine(ex.Message)
            blnResult = False
        End Try

        paramJsonResult = strJsonResult.ToString
        Return blnResult
    End Function

    ''' <summary>
    ''' Downloads the store locator list under the same rules as GetStoreStates: a non-empty list is
    ''' success, and an empty one returns False and leaves paramSuccessResponse unchanged.
    ''' </summary>
    Public Function GetStoreList(ByRef paramSuccessResponse As List(Of SmartMagento_StoreAPI_StoreDownload_StoreList),
                                 ByRef paramRequestUrl As String,
                                 ByRef paramJsonResult As String) As Boolean
        Dim blnResult As Boolean = False
        Dim setting As New JsonSerializerSettings()
        setting.NullValueHandling = NullValueHandling.Ignore
        setting.MissingMemberHandling = MissingMemberHandling.Ignore
        Dim strJsonResult As New StringBuilder
        paramRequestUrl = String.Format("{0}", MyAPIUrl(MagentoAPI.StoreAPI_GetStoreList))

        Try

            Dim client As System.Net.WebClient
            Dim responsebyte() As Byte
            Dim responsebody As String
            Dim responsejson As String

            System.Net.ServicePointManager.SecurityProtocol = System.Net.SecurityProtocolType.Tls12
            client = New System.Net.WebClient()
            Using (client)
                Dim BearerToken As String = String.Format("{0} {1}", Bearer, GetMagentoToken)
                client.Headers.Set("cache-control", "no-cache")
                client.Headers.Set("Authorization", BearerToken)
                client.Headers.Set("Content-Type", CONTENT_TYPE)

                responsebyte = client.DownloadData(paramRequestUrl)
                responsebody = System.Text.Encoding.UTF8.GetString(responsebyte)
                strJsonResult.AppendLine(responsebody)
                strJsonResult.AppendLine(String.Empty)

                Try
                    responsejson = JsonConvert.DeserializeObject(responsebody).ToString
                    Dim retobject As List(Of SmartMagento_StoreAPI_StoreDownload_StoreList) = Nothing
                    retobject = JsonConvert.DeserializeObject(Of List(Of SmartMagento_StoreAPI_StoreDownload_StoreList))(responsejson, setting)

                    If (retobject.Count > 0) Then
                        paramSuccessResponse = retobject
                        blnResult = True
                    Else
                        blnResult = False
                    End If

                Catch ex As Exception
                    blnResult = False
                End Try
            End Using

        Catch ex As Exception
            strJsonResult.AppendLine(ex.Message)
            blnResult = False
        End Try

        paramJsonResult = strJsonResult.ToString
        Return blnResult
    End Function

#End Region

#Region " Store API - Upload Stores "

    ''' <summary>
    ''' Posts store location data to the store-locator upload path and parses the reply as a list of
    ''' per-store responses. A non-empty list is success and is handed back through
    ''' paramSuccessResponse; an empty list or any error returns False.
    ''' </summary>
    Public Function DoUploadStore(ByVal paramMagentoLocation As SmartMagento_StoreAPI_StoreUpload_Params,
                                ByRef paramSuccessResponse As List(Of SmartMagento_StoreAPI_StoreUpload_Response),
                                ByRef paramRequestUrl As String,
                                ByRef paramJsonResult As String) As Boolean
        Dim blnResult As Boolean = False
        Dim strMagentoUrl As String = String.Empty
        Dim infItem As SmartMagento_StoreAPI_StoreUpload_Params = paramMagentoLocation
        Dim strParamJSON As String = String.Empty
        Dim setting As New JsonSerializerSettings()
        setting.NullValueHandling = NullValueHandling.Ignore
        setting.MissingMemberHandling = MissingMemberHandling.Ignore
        Dim strJsonResult As New StringBuilder
        strMagentoUrl = String.Format("{0}", MyAPIUrl(MagentoAPI.StoreAPI_UploadStore))
        paramRequestUrl = strMagentoUrl

        Try
            Dim client As System.Net.WebClient
            Dim data() As Byte
            Dim response() As Byte
            Dim responsebody As String
            Dim responsejson As String

            System.Net.ServicePointManager.SecurityProtocol = System.Net.SecurityProtocolType.Tls12
            client = New System.Net.WebClient()
            Using (client)
                Dim BearerToken As String = String.Format("{0} {1}", Bearer, GetMagentoToken)
                client.Headers.Set("cache-control", "no-cache")
                client.Headers.Set("Authorization", BearerToken)
                client.Headers.Set("Content-Type", CONTENT_TYPE)
                strParamJSON = JsonConvert.SerializeObject(infItem)

                Try

                    data = System.Text.Encoding.UTF8.GetBytes(strParamJSON.ToString)
                    ' A non-success status raises a WebException here, so the server's error body
                    ' is not recorded, only the exception message.
                    response = client.UploadData(strMagentoUrl, POST_METHOD, data)
                    responsebody = System.Text.Encoding.UTF8.GetString(response)
                    strJsonResult.AppendLine(responsebody)
                    strJsonResult.AppendLine(String.Empty)
                    responsejson = JsonConvert.DeserializeObject(responsebody).ToString
                    Dim retobject As List(Of SmartMagento_StoreAPI_StoreUpload_Response) = Nothing
                    ' The reply has to be a JSON array of response items; members these items lack
                    ' are skipped because of the settings above.
                    retobject = JsonConvert.DeserializeObject(Of List(Of SmartMagento_StoreAPI_StoreUpload_Response))(responsejson, setting)

                    If (retobject.Count > 0) Then
                        paramSuccessResponse = retobject
                        blnResult = True
                    Else
                        blnResult = False
                    End If
                Catch ex As Exception
                    strJsonResult.AppendLine(ex.Message)
                    blnResult = False
                End Try

            End Using
        Catch ex As Exception
            strJsonResult.AppendLine(ex.Message)
            blnResult = False
        End Try

        paramJsonResult = strJsonResult.ToString
        Return blnResult
    End Function

#End Region

#Region " Store API - Update Stores Quantity"

    ''' <summary>
    ''' Posts per-store product quantities and expects the reply to be a list shaped like the
    ''' request type. A non-empty list counts as success; the parsed list is not returned, so
    ''' callers see only the Boolean and the reply text.
    ''' </summary>
    Public Function DoUpdateStoreProductQuantity(ByVal paramStoreProduct As SmartMagento_StoreAPI_UpdateStoreProductQuantity,
                                                 ByRef paramRequestUrl As String,
                                                 ByRef paramJsonResult As String) As Boolean
        Dim blnResult As Boolean = False
        Dim strMagentoUrl As String = String.Empty
        Dim infItem As SmartMagento_StoreAPI_UpdateStoreProductQuantity = paramStoreProduct
        Dim strParamJSON As String = String.Empty
        Dim setting As New JsonSerializerSettings()
        setting.NullValueHandling = NullValueHandling.Ignore
        setting.MissingMemberHandling = MissingMemberHandling.Ignore
        Dim strJsonResult As New StringBuilder
        strMagentoUrl = String.Format("{0}", MyAPIUrl(MagentoAPI.StoreAPI_UpdateStoreProductQuantity))
        paramRequestUrl = strMagentoUrl

        Try
            Dim client As System.Net.WebClient
            Dim data() As Byte
            Dim response() As Byte
            Dim responsebody As String
            Dim responsejson As String

            System.Net.ServicePointManager.SecurityProtocol = System.Net.SecurityProtocolType.Tls12
            client = New System.Net.WebClient()
            Using (client)
                Dim BearerToken As String = String.Format("{0} {1}", Bearer, GetMagentoToken)
                client.Headers.Set("cache-control", "no-cache")
                client.Headers.Set("Authorization", BearerToken)
                client.Headers.Set("Content-Type", CONTENT_TYPE)
                strParamJSON = JsonConvert.SerializeObject(infItem)

                Try

                    data = System.Text.Encoding.UTF8.GetBytes(strParamJSON.ToString)
                    response = client.UploadData(strMagentoUrl, POST_METHOD, data)
                    responsebody = System.Text.Encoding.UTF8.GetString(response)
                    strJsonResult.AppendLine(responsebody)
                    strJsonResult.AppendLine(String.Empty)
                    responsejson = JsonConvert.DeserializeObject(responsebody).ToString
                    Dim retObject As List(Of SmartMagento_StoreAPI_UpdateStoreProductQuantity) = Nothing
                    ' Reply items are read with the request's own type; fields that type lacks are
                    ' skipped through the MissingMemberHandling setting.
                    retObject = JsonConvert.DeserializeObject(Of List(Of SmartMagento_StoreAPI_UpdateStoreProductQuantity))(responsejson, setting)

                    ' A Nothing list throws on Count and the Catch below turns that into False
                    ' with the message recorded.
                    If (retObject.Count > 0) Then
                        blnResult = True
                    Else
                        blnResult = False
                    End If

                Catch ex As Exception
                    strJsonResult.AppendLine(ex.Message)
                    blnResult = False
                End Try

            End Using
        Catch ex As Exception
            strJsonResult.AppendLine(ex.Message)
            blnResult = False
        End Try

        paramJsonResult = strJsonResult.ToString
        Return blnResult
    End Function

#End Region

#End Region

End Class
