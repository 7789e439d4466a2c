Public Class SmartCover
    Private Shared FInstance As SmartCover
    Private FProductIsActivate As Boolean
    Private FProductRegisteredToCompanyName As String
    Private FProductRegisteredToCompanyROC As String
    Private FProductSerialKey As String
    Private FProductActivationDate As Date
    Private FProductExpiryDate As Date
    Private FProductIsExpired As Boolean
    Private FProductLicenseType As String
    Private FProductLicenseUserCount As Integer
    Private FProductIsBlock As Boolean
    Private FProductBlockFromDate As Date
    Private FProductBlockMessage As String
    Private FProductAllow_Business_Intelligence As Boolean
    Private FCoverIsSubscribe As Boolean
    Private FCoverSerialKey As String
    Private FCoverActivateDate As Date
    Private FCoverExpiryDate As Date
    Private FCoverDaysToExpire As Integer
    Private FCoverYearVersion As Integer
    Private FServiceProviderName As String
    Private FServiceProviderContactPerson As String
    Private FServiceProviderTelephone As String
    Private FServiceProviderFax As String
    Private FServiceProviderEmail As String
    Private FServiceProviderWebSite As String
    Private FEldeNixWebSite As String
    Public Property ProductIsActivate() As Boolean
        Get
            Return FProductIsActivate
        End Get
        Set(ByVal Value As Boolean)
            FProductIsActivate = Value
        End Set
    End Property
    Public Property ProductRegisteredToCompanyName() As String
        Get
            Return FProductRegisteredToCompanyName
        End Get
        Set(ByVal Value As String)
            FProductRegisteredToCompanyName = Value
        End Set
    End Property
    Public Property ProductRegisteredToCompanyROC() As String
        Get
            Return FProductRegisteredToCompanyROC
        End Get
        Set(ByVal Value As String)
            FProductRegisteredToCompanyROC = Value
        End Set
    End Property
    Public Property ProductSerialKey() As String
        Get
            Return FProductSerialKey
        End Get
        Set(ByVal Value As String)
            FProductSerialKey = Value
        End Set
    End Property
    Public Property ProductActivationDate() As Date
        Get
            Return FProductActivationDate
        End Get
        Set(ByVal Value As Date)
            FProductActivationDate = Value
        End Set
    End Property
    Public Property ProductExpiryDate() As Date
        Get
            Return FProductExpiryDate
        End Get
        Set(ByVal Value As Date)
            FProductExpiryDate = Value
        End Set
    End Property
    Public Property ProductIsExpired() As Boolean
        Get
            Return FProductIsExpired
        End Get
        Set(ByVal Value As Boolean)
            FProductIsExpired = Value
        End Set
    End Property
    Public Property ProductLicenseType() As String
        Get
            Return FProductLicenseType
        End Get
        Set(ByVal Value As String)
            FProductLicenseType = Value
        End Set
    End Property

    Public Property ProductLicenseUserCount() As Integer
        Get
            Return FProductLicenseUserCount
        End Get
        Set(ByVal Value As Integer)
            FProductLicenseUserCount = Value
        End Set
    End Property

    Public Property ProductIsBlock() As Boolean
        Get
            Return FProductIsBlock
        End Get
        Set(ByVal Value As Boolean)
            FProductIsBlock = Value
        End Set
    End Property
    Public Property ProductBlockFromDate() As Date
        Get
            Return FProductBlockFromDate
        End Get
        Set(ByVal Value As Date)
            FProductBlockFromDate = Value
        End Set
    End Property
    Public Property ProductBlockMessage() As String
        Get
            Return FProductBlockMessage
        End Get
        Set(ByVal Value As String)
            FProductBlockMessage = Value
        End Set
    End Property
    Public Property ProductAllow_Business_Intelligence() As Boolean
        Get
            Return FProductAllow_Business_Intelligence
        End Get
        Set(ByVal Value As Boolean)
            FProductAllow_Business_Intelligence = Value
        End Set
    End Property
    Public Property CoverIsSubscribe() As Boolean
        Get
            Return FCoverIsSubscribe
        End Get
        Set(ByVal Value As Boolean)
            FCoverIsSubscribe = Value
        End Set
    End Property
    Public Property CoverSerialKey() As String
        Get
            Return FCoverSerialKey
        End Get
        Set(ByVal Value As String)
            FCoverSerialKey = Value
        End Set
    End Property
    Public Property CoverActivateDate() As Date
        Get
            Return FCoverActivateDate
        End Get
        Set(ByVal Value As Date)
            FCoverActivateDate = Value
        End Set
    End Property
    Public Property CoverExpiryDate() As Date
        Get
            Return FCoverExpiryDate
        End Get
        Set(ByVal Value As Date)
            FCoverExpiryDate = Value
        End Set
    End Property
    Public Property CoverDaysToExpire() As Integer
        Get
            Return FCoverDaysToExpire
        End Get
        Set(ByVal Value As Integer)
            FCoverDaysToExpire = Value
        End Set
    End Property
    Public Property CoverYearVersion() As Integer
        Get
            Return FCoverYearVersion
        End Get
        Set(ByVal Value As Integer)
            FCoverYearVersion = Value
        End Set
    End Property
    Public Property ServiceProviderName() As String
        Get
            Return FServiceProviderName
        End Get
        Set(ByVal Value As String)
            FServiceProviderName = Value
        End Set
    End Property
    Public Property ServiceProviderContactPerson() As String
        Get
            Return FServiceProviderContactPerson
        End Get
        Set(ByVal Value As String)
            FServiceProviderContactPerson = Value
        End Set
    End Property
    Public Property ServiceProviderTelephone() As String
        Get
            Return FServiceProviderTelephone
        End Get
        Set(ByVal Value As String)
            FServiceProviderTelephone = Value
        End Set
    End Property
    Public Property ServiceProviderFax() As String
        Get
            Return FServiceProviderFax
        End Get
        Set(ByVal Value As String)
            FServiceProviderFax = Value
        End Set
    End Property
    Public Property ServiceProviderEmail() As String
        Get
            Return FServiceProviderEmail
        End Get
        Set(ByVal Value As String)
            FServiceProviderEmail = Value
        End Set
    End Property
    Public Property ServiceProviderWebSite() As String
        Get
            Return FServiceProviderWebSite
        End Get
        Set(ByVal Value As String)
            FServiceProviderWebSite = Value
        End Set
    End Property
    Public Property EldeNixWebSite() As String
        Get
            Return FEldeNixWebSite
        End Get
        Set(ByVal Value As String)
            FEldeNixWebSite = Value
        End Set
    End Property
    Private Sub New()
        InitCoverInfo()
    End Sub
    Public Sub InitCoverInfo()
        FProductIsActivate = False
        FProductRegisteredToCompanyName = ""
        FProductRegisteredToCompanyROC = ""
        FProductSerialKey = ""
        FProductActivationDate = DateAdd(DateInterval.Month, -3, Now)
        FProductExpiryDate = CDate(New DateTime(3000, 1, 1))
        FProductIsExpired = False
        FProductLicenseType = "Evaluation"
        FProductLicenseUserCount = 0

        FCoverIsSubscribe = True
        FCoverSerialKey = ""
        FCoverActivateDate = Now()
        FCoverExpiryDate = DateAdd(DateInterval.Year, 1, Now())
        FCoverDaysToExpire = DateDiff(DateInterval.Day, Now(), FCoverExpiryDate)
        FCoverYearVersion = DateAdd(DateInterval.Year, 1, Now()).Year

        FServiceProviderName = ""
        FServiceProviderContactPerson = ""
        FServiceProviderTelephone = ""
        FServiceProviderFax = ""
        FServiceProviderEmail = ""
        FServiceProviderWebSite = ""
        FEldeNixWebSite = "http://www.vendor.example"
    End Sub
    Public Shared Function Instance() As SmartCover
        If FInstance Is Nothing Then
            FInstance = New SmartCover
        End If
        Return FInstance
    End Function
End Class
