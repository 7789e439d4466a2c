Option Strict On
Option Explicit On

Imports RemObjects.SDK
Imports RemObjects.SDK.Types
Imports RemObjects.SDK.Server
Imports System.Reflection

Imports Microsoft.VisualBasic

Namespace SmartIMSLibrary
''' <summary>
''' The licence facts that GetDynamodLicenseInfo returns in one reply, filled from SmartLicenseInfo.
''' </summary>
<Serializable(), Remotable(ActivatorClass:=GetType(TDynamodLicenseInfo_Activator))>
<Obfuscation(Exclude:=True)>
Public Class TDynamodLicenseInfo
	Inherits ComplexType
	
	''' <summary>
	''' These are the backing fields for the properties below. Until they are set they hold the type
	''' defaults: False, Nothing, DateTime.MinValue and 0. WriteComplex sends those defaults for any
	''' value that was never filled in.
	''' </summary>
	Private ___ProductIsActive As Boolean
	''' <summary>
	''' String fields may stay Nothing. ReadComplex and WriteComplex pass them through
	''' ReadWideString and WriteWideString with no check or substitution in this class.
	''' </summary>
	Private ___ProductRegisteredToCompanyName As String
	Private ___ProductRegisteredToCompanyROC As String
	Private ___ProductSerialKey As String
	''' <summary>
	''' Activation and expiry dates are kept exactly as given. Nothing in this class compares them
	''' with each other or with ProductIsExpired, so that flag is whatever was last assigned to it.
	''' </summary>
	Private ___ProductActivationDate As DateTime
	Private ___ProductExpiryDate As DateTime
	Private ___ProductIsExpired As Boolean
	Private ___ProductLicenseType As String
	Private ___ProductCountryName As String
	''' <summary>
	''' ProductLicenseUserCount is stored apart from the nine per-group counts that follow. No code
	''' here sums those counts or checks them against it.
	''' </summary>
	Private ___ProductLicenseUserCount As Integer
	''' <summary>
	''' The nine counts form a grid of three groups (STD, PRO, ENT) by three kinds (Accounting,
	''' Inventory, Full). The strict order streams them STD, PRO, ENT, each as Accounting,
	''' Inventory, Full. The sorted order puts ENT first, then PRO, then STD, each as Accounting,
	''' Full, Inventory.
	''' </summary>
	Private ___LicenseSTDAccountingUserCount As Integer
	Private ___LicenseSTDInventoryUserCount As Integer
	Private ___LicenseSTDFullUserCount As Integer
	Private ___LicensePROAccountingUserCount As Integer
	Private ___LicensePROInventoryUserCount As Integer
	Private ___LicensePROFullUserCount As Integer
	Private ___LicenseENTAccountingUserCount As Integer
	Private ___LicenseENTInventoryUserCount As Integer
	Private ___LicenseENTFullUserCount As Integer
	''' <summary>
	''' The block flag, start date and message are three independent values. A message can be stored
	''' while ProductIsBlock is False, because nothing here links them.
	''' </summary>
	Private ___ProductIsBlock As Boolean
	Private ___ProductBlockFromDate As DateTime
	Private ___ProductBlockMessage As String
	''' <summary>
	''' These are four feature switches, each a plain Boolean that stays False until it is set or
	''' read.
	''' </summary>
	Private ___ProductAllow_Business_Intelligence As Boolean
	Private ___ProductAllow_Stock_Matrix As Boolean
	Private ___ProductAllow_Serial_Number As Boolean
	''' <summary>
	''' This name's exact spelling is repeated in three string literals: the record key in
	''' ReadComplex, the record key in WriteComplex, and the change notification. Renaming the
	''' property must update all of them together, or the keys stop matching the other side.
	''' </summary>
	Private ___ProductAllow_Subsisiary_Company As Boolean
	''' <summary>
	''' The Cover values are stored as sent. CoverDaysToExpire and CoverDateIsValid are not computed
	''' from CoverActivateDate or CoverExpiryDate anywhere in this class.
	''' </summary>
	Private ___CoverIsSubscribe As Boolean
	Private ___CoverSerialKey As String
	Private ___CoverActivateDate As DateTime
	Private ___CoverExpiryDate As DateTime
	Private ___CoverDaysToExpire As Integer
	Private ___CoverYearVersion As Integer
	Private ___CoverDateIsValid As Boolean
	''' <summary>
	''' These are seven contact strings for the service provider, all streamed as wide strings and
	''' each allowed to be Nothing.
	''' </summary>
	Private ___ServiceProviderName As String
	Private ___ServiceProviderContactPerson As String
	Private ___ServiceProviderTelephone As String
	Private ___ServiceProviderFax As String
	Private ___ServiceProviderEmail As String
	Private ___ServiceProviderWebsite As String
	Private ___ServiceProviderEldeNixWebsite As String
	''' <summary>
	''' This value is declared last and is also written and read last in the strict order. In the
	''' sorted order it falls among the Product values instead.
	''' </summary>
	Private ___ProductTwoInOneKey As Boolean
	
	''' <summary>
	''' Each setter stores the value first and only then calls TriggerPropertyChanged, so a listener
	''' that reads the property sees the new value. The name passed is a literal and must follow any
	''' rename.
	''' </summary>
	Public Overridable Property ProductIsActive As Boolean
		Get
			Return ___ProductIsActive
		End Get
		Set(value As Boolean)
			___ProductIsActive = value
			' No equality check comes before the notification, so assigning the same value again
			' still raises a change event.
			MyBase.TriggerPropertyChanged("ProductIsActive")
		End Set
	End Property
	
	''' <summary>
	''' StreamAs marks this string as a wide string, in line with the ReadWideString and
	''' WriteWideString calls used for it in ReadComplex and WriteComplex.
	''' </summary>
	<StreamAs(StreamingFormat.WideString)>
	Public Overridable Property ProductRegisteredToCompanyName As String
		Get
			Return ___ProductRegisteredToCompanyName
		End Get
		Set(value As String)
			' String setters store the reference exactly as passed, including Nothing, with no
			' trimming or length check.
			___ProductRegisteredToCompanyName = value
			MyBase.TriggerPropertyChanged("ProductRegisteredToCompanyName")
		End Set
	End Property
	
	<StreamAs(StreamingFormat.WideString)>
	Public Overridable Property ProductRegisteredToCompanyROC As String
		Get
			Return ___ProductRegisteredToCompanyROC
		End Get
		Set(value As String)
			___ProductRegisteredToCompanyROC = value
			MyBase.TriggerPropertyChanged("ProductRegisteredToCompanyROC")
		End Set
	End Property
	
	<StreamAs(StreamingFormat.WideString)>
	Public Overridable Property ProductSerialKey As String
		Get
			Return ___ProductSerialKey
		End Get
		Set(value As String)
			___ProductSerialKey = value
			MyBase.TriggerPropertyChanged("ProductSerialKey")
		End Set
	End Property
	
	''' <summary>
	''' Dates carry no StreamAs attribute. They go through ReadDateTime and WriteDateTime instead.
	''' </summary>
	Public Overridable Property ProductActivationDate As DateTime
		Get
			Return ___ProductActivationDate
		End Get
		Set(value As DateTime)
			' Date setters keep the value's ticks and Kind exactly as given. No conversion between
			' local and universal time happens here.
			___ProductActivationDate = value
			MyBase.TriggerPropertyChanged("ProductActivationDate")
		End Set
	End Property
	
	''' <summary>
	''' Changing ProductExpiryDate does not update ProductIsExpired, and setting the flag does not
	''' touch the date.
	''' </summary>
	Public Overridable Property ProductExpiryDate As DateTime
		Get
			Return ___ProductExpiryDate
		End Get
		Set(value As DateTime)
			___ProductExpiryDate = value
			MyBase.TriggerPropertyChanged("ProductExpiryDate")
		End Set
	End Property
	
	''' <summary>
	''' This is a stored flag set by callers or by ReadComplex. The getter does not derive it from
	''' the current date or from ProductExpiryDate.
	''' </summary>
	Public Overridable Property ProductIsExpired As Boolean
		Get
			Return ___ProductIsExpired
		End Get
		Set(value As Boolean)
			___ProductIsExpired = value
			MyBase.TriggerPropertyChanged("ProductIsExpired")
		End Set
	End Property
	
	''' <summary>
	''' This is free text, and no fixed set of values is enforced in this class.
	''' </summary>
	<StreamAs(StreamingFormat.WideString)>
	Public Overridable Property ProductLicenseType As String
		Get
			Return ___ProductLicenseType
		End Get
		Set(value As String)
			___ProductLicenseType = value
			MyBase.TriggerPropertyChanged("ProductLicenseType")
		End Set
	End Property
	
	<StreamAs(StreamingFormat.WideString)>
	Public Overridable Property ProductCountryName As String
		Get
			Return ___ProductCountryName
		End Get
		Set(value As String)
			___ProductCountryName = value
			MyBase.TriggerPropertyChanged("ProductCountryName")
		End Set
	End Property
	
	''' <summary>
	''' There is no range check. A negative or zero count is stored and streamed unchanged as an
	''' Int32.
	''' </summary>
	Public Overridable Property ProductLicenseUserCount As Integer
		Get
			Return ___ProductLicenseUserCount
		End Get
		Set(value As Integer)
			___ProductLicenseUserCount = value
			MyBase.TriggerPropertyChanged("ProductLicenseUserCount")
		End Set
	End Property
	
	''' <summary>
	''' Each count setter passes its value and name straight through. Changing one group's count
	''' leaves the other eight counts and ProductLicenseUserCount untouched.
	''' </summary>
	Public Overridable Property LicenseSTDAccountingUserCount As Integer
		Get
			Return ___LicenseSTDAccountingUserCount
		End Get
		Set(value As Integer)
			___LicenseSTDAccountingUserCount = value
			MyBase.TriggerPropertyChanged("LicenseSTDAccountingUserCount")
		End Set
	End Property
	
	Public Overridable Property LicenseSTDInventoryUserCount As Integer
		Get
			Return ___LicenseSTDInventoryUserCount
		End Get
		Set(value As Integer)
			___LicenseSTDInventoryUserCount = value
			MyBase.TriggerPropertyChanged("LicenseSTDInventoryUserCount")
		End Set
	End Property
	
	Public Overridable Property LicenseSTDFullUserCount As Integer
		Get
			Return ___LicenseSTDFullUserCount
		End Get
		Set(value As Integer)
			___LicenseSTDFullUserCount = value
			MyBase.TriggerPropertyChanged("LicenseSTDFullUserCount")
		End Set
	End Property
	
	Public Overridable Property LicensePROAccountingUserCount As Integer
		Get
			Return ___LicensePROAccountingUserCount
		End Get
		Set(value As Integer)
			___LicensePROAccountingUserCount = value
			MyBase.TriggerPropertyChanged("LicensePROAccountingUserCount")
		End Set
	End Property
	
	Public Overridable Property LicensePROInventoryUserCount As Integer
		Get
			Return ___LicensePROInventoryUserCount
		End Get
		Set(value As Integer)
			___LicensePROInventoryUserCount = value
			MyBase.TriggerPropertyChanged("LicensePROInventoryUserCount")
		End Set
	End Property
	
	Public Overridable Property LicensePROFullUserCount As Integer
		Get
			Return ___LicensePROFullUserCount
		End Get
		Set(value As Integer)
			___LicensePROFullUserCount = value
			MyBase.TriggerPropertyChanged("LicensePROFullUserCount")
		End Set
	End Property
	
	Public Overridable Property LicenseENTAccountingUserCount As Integer
		Get
			Return ___LicenseENTAccountingUserCount
		End Get
		Set(value As Integer)
			___LicenseENTAccountingUserCount = value
			MyBase.TriggerPropertyChanged("LicenseENTAccountingUserCount")
		End Set
	End Property
	
	Public Overridable Property LicenseENTInventoryUserCount As Integer
		Get
			Return ___LicenseENTInventoryUserCount
		End Get
		Set(value As Integer)
			___LicenseENTInventoryUserCount = value
			MyBase.TriggerPropertyChanged("LicenseENTInventoryUserCount")
		End Set
	End Property
	
	Public Overridable Property LicenseENTFullUserCount As Integer
		Get
			Return ___LicenseENTFullUserCount
		End Get
		Set(value As Integer)
			___LicenseENTFullUserCount = value
			MyBase.TriggerPropertyChanged("LicenseENTFullUserCount")
		End Set
	End Property
	
	Public Overridable Property ProductIsBlock As Boolean
		Get
			Return ___ProductIsBlock
		End Get
		Set(value As Boolean)
			___ProductIsBlock = value
			MyBase.TriggerPropertyChanged("ProductIsBlock")
		End Set
	End Property
	
	''' <summary>
	''' When never set, this holds DateTime.MinValue, which WriteComplex then sends as is.
	''' </summary>
	Public Overridable Property ProductBlockFromDate As DateTime
		Get
			Return ___ProductBlockFromDate
		End Get
		Set(value As DateTime)
			___ProductBlockFromDate = value
			MyBase.TriggerPropertyChanged("ProductBlockFromDate")
		End Set
	End Property
	
	<StreamAs(StreamingFormat.WideString)>
	Public Overridable Property ProductBlockMessage As String
		Get
			Return ___ProductBlockMessage
		End Get
		Set(value As String)
			___ProductBlockMessage = value
			MyBase.TriggerPropertyChanged("ProductBlockMessage")
		End Set
	End Property
	
	''' <summary>
	''' The getter returns only the stored flag. No licence type or user count decides it in this
	''' class.
	''' </summary>
	Public Overridable Property ProductAllow_Business_Intelligence As Boolean
		Get
			Return ___ProductAllow_Business_Intelligence
		End Get
		Set(value As Boolean)
			___ProductAllow_Business_Intelligence = value
			MyBase.TriggerPropertyChanged("ProductAllow_Business_Intelligence")
		End Set
	End Property
	
	Public Overridable Property ProductAllow_Stock_Matrix As Boolean
		Get
			Return ___ProductAllow_Stock_Matrix
		End Get
		Set(value As Boolean)
			___ProductAllow_Stock_Matrix = value
			MyBase.TriggerPropertyChanged("ProductAllow_Stock_Matrix")
		End Set
	End Property
	
	Public Overridable Property ProductAllow_Serial_Number As Boolean
		Get
			Return ___ProductAllow_Serial_Number
		End Get
		Set(value As Boolean)
			___ProductAllow_Serial_Number = value
			MyBase.TriggerPropertyChanged("ProductAllow_Serial_Number")
		End Set
	End Property
	
	Public Overridable Property ProductAllow_Subsisiary_Company As Boolean
		Get
			Return ___ProductAllow_Subsisiary_Company
		End Get
		Set(value As Boolean)
			___ProductAllow_Subsisiary_Company = value
			MyBase.TriggerPropertyChanged("ProductAllow_Subsisiary_Company")
		End Set
	End Property
	
	''' <summary>
	''' CoverIsSubscribe does not gate the other Cover values. They are stored and streamed whether
	''' it is True or False.
	''' </summary>
	Public Overridable Property CoverIsSubscribe As Boolean
		Get
			Return ___CoverIsSubscribe
		End Get
		Set(value As Boolean)
			___CoverIsSubscribe = value
			MyBase.TriggerPropertyChanged("CoverIsSubscribe")
		End Set
	End Property
	
	<StreamAs(StreamingFormat.WideString)>
	Public Overridable Property CoverSerialKey As String
		Get
			Return ___CoverSerialKey
		End Get
		Set(value As String)
			___CoverSerialKey = value
			MyBase.TriggerPropertyChanged("CoverSerialKey")
		End Set
	End Property
	
	''' <summary>
	''' CoverActivateDate is written before CoverExpiryDate in both orders, but nothing checks that
	''' it is the earlier date.
	''' </summary>
	Public Overridable Property CoverActivateDate As DateTime
		Get
			Return ___CoverActivateDate
		End Get
		Set(value As DateTime)
			___CoverActivateDate = value
			MyBase.TriggerPropertyChanged("CoverActivateDate")
		End Set
	End Property
	
	Public Overridable Property CoverExpiryDate As DateTime
		Get
			Return ___CoverExpiryDate
		End Get
		Set(value As DateTime)
			___CoverExpiryDate = value
			MyBase.TriggerPropertyChanged("CoverExpiryDate")
		End Set
	End Property
	
	''' <summary>
	''' This is a plain stored integer. Its setter does not recompute it when CoverExpiryDate
	''' changes, and the CoverExpiryDate setter does not touch it either.
	''' </summary>
	Public Overridable Property CoverDaysToExpire As Integer
		Get
			Return ___CoverDaysToExpire
		End Get
		Set(value As Integer)
			___CoverDaysToExpire = value
			MyBase.TriggerPropertyChanged("CoverDaysToExpire")
		End Set
	End Property
	
	Public Overridable Property CoverYearVersion As Integer
		Get
			Return ___CoverYearVersion
		End Get
		Set(value As Integer)
			' CoverYearVersion is a plain integer with no link to any Cover date in this class.
			___CoverYearVersion = value
			MyBase.TriggerPropertyChanged("CoverYearVersion")
		End Set
	End Property
	
	Public Overridable Property CoverDateIsValid As Boolean
		Get
			Return ___CoverDateIsValid
		End Get
		Set(value As Boolean)
			___CoverDateIsValid = value
			MyBase.TriggerPropertyChanged("CoverDateIsValid")
		End Set
	End Property
	
	''' <summary>
	''' ServiceProviderName is the first provider string in the strict order. Like the other six, it
	''' may be Nothing, which the streaming methods pass through unchanged.
	''' </summary>
	<StreamAs(StreamingFormat.WideString)>
	Public Overridable Property ServiceProviderName As String
		Get
			Return ___ServiceProviderName
		End Get
		Set(value As String)
			___ServiceProviderName = value
			MyBase.TriggerPropertyChanged("ServiceProviderName")
		End Set
	End Property
	
	<StreamAs(StreamingFormat.WideString)>
	Public Overridable Property ServiceProviderContactPerson As String
		Get
			Return ___ServiceProviderContactPerson
		End Get
		Set(value As String)
			___ServiceProviderContactPerson = value
			MyBase.TriggerPropertyChanged("ServiceProviderContactPerson")
		End Set
	End Property
	
	<StreamAs(StreamingFormat.WideString)>
	Public Overridable Property ServiceProviderTelephone As String
		Get
			Return ___ServiceProviderTelephone
		End Get
		Set(value As String)
			___ServiceProviderTelephone = value
			MyBase.TriggerPropertyChanged("ServiceProviderTelephone")
		End Set
	End Property
	
	<StreamAs(StreamingFormat.WideString)>
	Public Overridable Property ServiceProviderFax As String
		Get
			Return ___ServiceProviderFax
		End Get
		Set(value As String)
			___ServiceProviderFax = value
			MyBase.TriggerPropertyChanged("ServiceProviderFax")
		End Set
	End Property
	
	<StreamAs(StreamingFormat.WideString)>
	Public Overridable Property ServiceProviderEmail As String
		Get
			Return ___ServiceProviderEmail
		End Get
		Set(value As String)
			___ServiceProviderEmail = value
			MyBase.TriggerPropertyChanged("ServiceProviderEmail")
		End Set
	End Property
	
	<StreamAs(StreamingFormat.WideString)>
	Public Overridable Property ServiceProviderWebsite As String
		Get
			Return ___ServiceProviderWebsite
		End Get
		Set(value As String)
			___ServiceProviderWebsite = value
			MyBase.TriggerPropertyChanged("ServiceProviderWebsite")
		End Set
	End Property
	
	<StreamAs(StreamingFormat.WideString)>
	Public Overridable Property ServiceProviderEldeNixWebsite As String
		Get
			Return ___ServiceProviderEldeNixWebsite
		End Get
		Set(value As String)
			___ServiceProviderEldeNixWebsite = value
			MyBase.TriggerPropertyChanged("ServiceProviderEldeNixWebsite")
		End Set
	End Property
	
	Public Overridable Property ProductTwoInOneKey As Boolean
		Get
			Return ___ProductTwoInOneKey
		End Get
		Set(value As Boolean)
			___ProductTwoInOneKey = value
			' This is the last setter in the class. Like the others, it notifies under the same
			' literal name that ReadComplex and WriteComplex use as the record key.
			MyBase.TriggerPropertyChanged("ProductTwoInOneKey")
		End Set
	End Property
	
	''' <summary>
	''' Fills the object by assigning each value through its property setter, so one read raises one
	''' change notification per value, 41 in all. Because the properties are Overridable, a subclass
	''' setter also runs for every value read.
	''' </summary>
	Public Overrides Sub ReadComplex(serializer As Serializer)
		' RecordStrictOrder picks the sequence. When it is True, values come in declaration order;
		' otherwise they come in alphabetical order of their names. For example, ProductIsActive
		' is read 1st in the first sequence and 26th in the second.
		Dim __strictOrder as Boolean = serializer.RecordStrictOrder
		If (__strictOrder) Then
			' This sequence must stay identical to the strict branch of WriteComplex. A new value
			' has to be added at the same position in both strict branches, and at its
			' alphabetical place in both sorted branches.
			ProductIsActive = serializer.ReadBoolean("ProductIsActive")
			ProductRegisteredToCompanyName = serializer.ReadWideString("ProductRegisteredToCompanyName")
			ProductRegisteredToCompanyROC = serializer.ReadWideString("ProductRegisteredToCompanyROC")
			ProductSerialKey = serializer.ReadWideString("ProductSerialKey")
			' There is no exception handling here. If any read throws, the object is left partly
			' filled, with every earlier value already assigned and notified.
			ProductActivationDate = serializer.ReadDateTime("ProductActivationDate")
			ProductExpiryDate = serializer.ReadDateTime("ProductExpiryDate")
			ProductIsExpired = serializer.ReadBoolean("ProductIsExpired")
			ProductLicenseType = serializer.ReadWideString("ProductLicenseType")
			ProductCountryName = serializer.ReadWideString("ProductCountryName")
			' Counts are read as 32-bit integers, so the writer must use WriteInt32 for the same
			' names.
			ProductLicenseUserCount = serializer.ReadInt32("ProductLicenseUserCount")
			LicenseSTDAccountingUserCount = serializer.ReadInt32("LicenseSTDAccountingUserCount")
			LicenseSTDInventoryUserCount = serializer.ReadInt32("LicenseSTDInventoryUserCount")
			LicenseSTDFullUserCount = serializer.ReadInt32("LicenseSTDFullUserCount")
			LicensePROAccountingUserCount = serializer.ReadInt32("LicensePROAccountingUserCount")
			LicensePROInventoryUserCount = serializer.ReadInt32("LicensePROInventoryUserCount")
			LicensePROFullUserCount = serializer.ReadInt32("LicensePROFullUserCount")
			LicenseENTAccountingUserCount = serializer.ReadInt32("LicenseENTAccountingUserCount")
			LicenseENTInventoryUserCount = serializer.ReadInt32("LicenseENTInventoryUserCount")
			LicenseENTFullUserCount = serializer.ReadInt32("LicenseENTFullUserCount")
			ProductIsBlock = serializer.ReadBoolean("ProductIsBlock")
			ProductBlockFromDate = serializer.ReadDateTime("ProductBlockFromDate")
			ProductBlockMessage = serializer.ReadWideString("ProductBlockMessage")
			' The four feature switches are read next to one another in both branches, but in a
			' different inner order. Here the order is Business_Intelligence, Stock_Matrix,
			' Serial_Number, Subsisiary_Company.
			ProductAllow_Business_Intelligence = serializer.ReadBoolean("ProductAllow_Business_Intelligence")
			ProductAllow_Stock_Matrix = serializer.ReadBoolean("ProductAllow_Stock_Matrix")
			ProductAllow_Serial_Number = serializer.ReadBoolean("ProductAllow_Serial_Number")
			ProductAllow_Subsisiary_Company = serializer.ReadBoolean("ProductAllow_Subsisiary_Company")
			CoverIsSubscribe = serializer.ReadBoolean("CoverIsSubscribe")
			CoverSerialKey = serializer.ReadWideString("CoverSerialKey")
			CoverActivateDate = serializer.ReadDateTime("CoverActivateDate")
			CoverExpiryDate = serializer.ReadDateTime("CoverExpiryDate")
			CoverDaysToExpire = serializer.ReadInt32("CoverDaysToExpire")
			CoverYearVersion = serializer.ReadInt32("CoverYearVersion")
			CoverDateIsValid = serializer.ReadBoolean("CoverDateIsValid")
			ServiceProviderName = serializer.ReadWideString("ServiceProviderName")
			ServiceProviderContactPerson = serializer.ReadWideString("ServiceProviderContactPerson")
			ServiceProviderTelephone = serializer.ReadWideString("ServiceProviderTelephone")
			ServiceProviderFax = serializer.ReadWideString("ServiceProviderFax")
			ServiceProviderEmail = serializer.ReadWideString("ServiceProviderEmail")
			ServiceProviderWebsite = serializer.ReadWideString("ServiceProviderWebsite")
			ServiceProviderEldeNixWebsite = serializer.ReadWideString("ServiceProviderEldeNixWebsite")
			' This is the last of the 41 strict-order reads, and it matches the last write in the
			' strict branch of WriteComplex.
			ProductTwoInOneKey = serializer.ReadBoolean("ProductTwoInOneKey")
		Else 
			' In the sorted sequence, Cover values come first, then License, Product and
			' ServiceProvider, each group in name order. CoverDateIsValid precedes
			' CoverDaysToExpire because "t" sorts before "y".
			CoverActivateDate = serializer.ReadDateTime("CoverActivateDate")
			CoverDateIsValid = serializer.ReadBoolean("CoverDateIsValid")
			CoverDaysToExpire = serializer.ReadInt32("CoverDaysToExpire")
			CoverExpiryDate = serializer.ReadDateTime("CoverExpiryDate")
			CoverIsSubscribe = serializer.ReadBoolean("CoverIsSubscribe")
			CoverSerialKey = serializer.ReadWideString("CoverSerialKey")
			CoverYearVersion = serializer.ReadInt32("CoverYearVersion")
			' Within each License group, Full comes before Inventory here. In the strict order,
			' Inventory is second and Full is third.
			LicenseENTAccountingUserCount = serializer.ReadInt32("LicenseENTAccountingUserCount")
			LicenseENTFullUserCount = serializer.ReadInt32("LicenseENTFullUserCount")
			LicenseENTInventoryUserCount = serializer.ReadInt32("LicenseENTInventoryUserCount")
			LicensePROAccountingUserCount = serializer.ReadInt32("LicensePROAccountingUserCount")
			LicensePROFullUserCount = serializer.ReadInt32("LicensePROFullUserCount")
			LicensePROInventoryUserCount = serializer.ReadInt32("LicensePROInventoryUserCount")
			LicenseSTDAccountingUserCount = serializer.ReadInt32("LicenseSTDAccountingUserCount")
			LicenseSTDFullUserCount = serializer.ReadInt32("LicenseSTDFullUserCount")
			LicenseSTDInventoryUserCount = serializer.ReadInt32("LicenseSTDInventoryUserCount")
			ProductActivationDate = serializer.ReadDateTime("ProductActivationDate")
			ProductAllow_Business_Intelligence = serializer.ReadBoolean("ProductAllow_Business_Intelligence")
			' Serial_Number sorts before Stock_Matrix ("e" before "t"), which is the reverse of
			' their declared order.
			ProductAllow_Serial_Number = serializer.ReadBoolean("ProductAllow_Serial_Number")
			ProductAllow_Stock_Matrix = serializer.ReadBoolean("ProductAllow_Stock_Matrix")
			ProductAllow_Subsisiary_Company = serializer.ReadBoolean("ProductAllow_Subsisiary_Company")
			ProductBlockFromDate = serializer.ReadDateTime("ProductBlockFromDate")
			ProductBlockMessage = serializer.ReadWideString("ProductBlockMessage")
			ProductCountryName = serializer.ReadWideString("ProductCountryName")
			ProductExpiryDate = serializer.ReadDateTime("ProductExpiryDate")
			ProductIsActive = serializer.ReadBoolean("ProductIsActive")
			ProductIsBlock = serializer.ReadBoolean("ProductIsBlock")
			ProductIsExpired = serializer.ReadBoolean("ProductIsExpired")
			ProductLicenseType = serializer.ReadWideString("ProductLicenseType")
			ProductLicenseUserCount = serializer.ReadInt32("ProductLicenseUserCount")
			ProductRegisteredToCompanyName = serializer.ReadWideString("ProductRegisteredToCompanyName")
			ProductRegisteredToCompanyROC = serializer.ReadWideString("ProductRegisteredToCompanyROC")
			ProductSerialKey = serializer.ReadWideString("ProductSerialKey")
			' In this order, ProductTwoInOneKey lands between ProductSerialKey and the
			' ServiceProvider values, not at the end.
			ProductTwoInOneKey = serializer.ReadBoolean("ProductTwoInOneKey")
			' ServiceProviderName is read 5th of the seven provider values here, but 1st of them
			' in the strict order.
			ServiceProviderContactPerson = serializer.ReadWideString("ServiceProviderContactPerson")
			ServiceProviderEldeNixWebsite = serializer.ReadWideString("ServiceProviderEldeNixWebsite")
			ServiceProviderEmail = serializer.ReadWideString("ServiceProviderEmail")
			ServiceProviderFax = serializer.ReadWideString("ServiceProviderFax")
			ServiceProviderName = serializer.ReadWideString("ServiceProviderName")
			ServiceProviderTelephone = serializer.ReadWideString("ServiceProviderTelephone")
			ServiceProviderWebsite = serializer.ReadWideString("ServiceProviderWebsite")
		End If
		
	End Sub
	
	''' <summary>
	''' Writes every value through its property getter, so a subclass that overrides a property
	''' changes what is sent. The same 41 values are written in whichever branch the serializer
	''' selects.
	''' </summary>
	Public Overrides Sub WriteComplex(serializer As Serializer)
		' This is the same test as in ReadComplex, so a given serializer setting makes both
		' methods use the same sequence.
		Dim __strictOrder as Boolean = serializer.RecordStrictOrder
		If (__strictOrder) Then
			' This is declaration order, mirroring the strict branch of ReadComplex line for line.
			serializer.WriteBoolean("ProductIsActive", ProductIsActive)
			serializer.WriteWideString("ProductRegisteredToCompanyName", ProductRegisteredToCompanyName)
			serializer.WriteWideString("ProductRegisteredToCompanyROC", ProductRegisteredToCompanyROC)
			serializer.WriteWideString("ProductSerialKey", ProductSerialKey)
			serializer.WriteDateTime("ProductActivationDate", ProductActivationDate)
			serializer.WriteDateTime("ProductExpiryDate", ProductExpiryDate)
			serializer.WriteBoolean("ProductIsExpired", ProductIsExpired)
			serializer.WriteWideString("ProductLicenseType", ProductLicenseType)
			serializer.WriteWideString("ProductCountryName", ProductCountryName)
			serializer.WriteInt32("ProductLicenseUserCount", ProductLicenseUserCount)
			serializer.WriteInt32("LicenseSTDAccountingUserCount", LicenseSTDAccountingUserCount)
			serializer.WriteInt32("LicenseSTDInventoryUserCount", LicenseSTDInventoryUserCount)
			serializer.WriteInt32("LicenseSTDFullUserCount", LicenseSTDFullUserCount)
			serializer.WriteInt32("LicensePROAccountingUserCount", LicensePROAccountingUserCount)
			serializer.WriteInt32("LicensePROInventoryUserCount", LicensePROInventoryUserCount)
			serializer.WriteInt32("LicensePROFullUserCount", LicensePROFullUserCount)
			serializer.WriteInt32("LicenseENTAccountingUserCount", LicenseENTAccountingUserCount)
			serializer.WriteInt32("LicenseENTInventoryUserCount", LicenseENTInventoryUserCount)
			serializer.WriteInt32("LicenseENTFullUserCount", LicenseENTFullUserCount)
			serializer.WriteBoolean("ProductIsBlock", ProductIsBlock)
			serializer.WriteDateTime("ProductBlockFromDate", ProductBlockFromDate)
			serializer.WriteWideString("ProductBlockMessage", ProductBlockMessage)
			serializer.WriteBoolean("ProductAllow_Business_Intelligence", ProductAllow_Business_Intelligence)
			serializer.WriteBoolean("ProductAllow_Stock_Matrix", ProductAllow_Stock_Matrix)
			serializer.WriteBoolean("ProductAllow_Serial_Number", ProductAllow_Serial_Number)
			serializer.WriteBoolean("ProductAllow_Subsisiary_Company", ProductAllow_Subsisiary_Company)
			serializer.WriteBoolean("CoverIsSubscribe", CoverIsSubscribe)
			serializer.WriteWideString("CoverSerialKey", CoverSerialKey)
			serializer.WriteDateTime("CoverActivateDate", CoverActivateDate)
			serializer.WriteDateTime("CoverExpiryDate", CoverExpiryDate)
			serializer.WriteInt32("CoverDaysToExpire", CoverDaysToExpire)
			serializer.WriteInt32("CoverYearVersion", CoverYearVersion)
			serializer.WriteBoolean("CoverDateIsValid", CoverDateIsValid)
			' Provider strings are the last group in both orders, apart from ProductTwoInOneKey,
			' which ends the strict sequence after them.
			serializer.WriteWideString("ServiceProviderName", ServiceProviderName)
			serializer.WriteWideString("ServiceProviderContactPerson", ServiceProviderContactPerson)
			serializer.WriteWideString("ServiceProviderTelephone", ServiceProviderTelephone)
			serializer.WriteWideString("ServiceProviderFax", ServiceProviderFax)
			serializer.WriteWideString("ServiceProviderEmail", ServiceProviderEmail)
			serializer.WriteWideString("ServiceProviderWebsite", ServiceProviderWebsite)
			serializer.WriteWideString("ServiceProviderEldeNixWebsite", ServiceProviderEldeNixWebsite)
			serializer.WriteBoolean("ProductTwoInOneKey", ProductTwoInOneKey)
		Else 
			' This is alphabetical order by name, mirroring the sorted branch of ReadComplex. A
			' rename that changes a name's sort position must move its line in both methods.
			serializer.WriteDateTime("CoverActivateDate", CoverActivateDate)
			serializer.WriteBoolean("CoverDateIsValid", CoverDateIsValid)
			serializer.WriteInt32("CoverDaysToExpire", CoverDaysToExpire)
			serializer.WriteDateTime("CoverExpiryDate", CoverExpiryDate)
			serializer.WriteBoolean("CoverIsSubscribe", CoverIsSubscribe)
			serializer.WriteWideString("CoverSerialKey", CoverSerialKey)
			serializer.WriteInt32("CoverYearVersion", CoverYearVersion)
			' In this order, the License counts follow the Cover values and come before all
			' Product values.
			serializer.WriteInt32("LicenseENTAccountingUserCount", LicenseENTAccountingUserCount)
			serializer.WriteInt32("LicenseENTFullUserCount", LicenseENTFullUserCount)
			serializer.WriteInt32("LicenseENTInventoryUserCount", LicenseENTInventoryUserCount)
			serializer.WriteInt32("LicensePROAccountingUserCount", LicensePROAccountingUserCount)
			serializer.WriteInt32("LicensePROFullUserCount", LicensePROFullUserCount)
			serializer.WriteInt32("LicensePROInventoryUserCount", LicensePROInventoryUserCount)
			serializer.WriteInt32("LicenseSTDAccountingUserCount", LicenseSTDAccountingUserCount)
			serializer.WriteInt32("LicenseSTDFullUserCount", LicenseSTDFullUserCount)
			serializer.WriteInt32("LicenseSTDInventoryUserCount", LicenseSTDInventoryUserCount)
			serializer.WriteDateTime("ProductActivationDate", ProductActivationDate)
			serializer.WriteBoolean("ProductAllow_Business_Intelligence", ProductAllow_Business_Intelligence)
			serializer.WriteBoolean("ProductAllow_Serial_Number", ProductAllow_Serial_Number)
			serializer.WriteBoolean("ProductAllow_Stock_Matrix", ProductAllow_Stock_Matrix)
			serializer.WriteBoolean("ProductAllow_Subsisiary_Company", ProductAllow_Subsisiary_Company)
			serializer.WriteDateTime("ProductBlockFromDate", ProductBlockFromDate)
			serializer.WriteWideString("ProductBlockMessage", ProductBlockMessage)
			serializer.WriteWideString("ProductCountryName", ProductCountryName)
			serializer.WriteDateTime("ProductExpiryDate", ProductExpiryDate)
			serializer.WriteBoolean("ProductIsActive", ProductIsActive)
			serializer.WriteBoolean("ProductIsBlock", ProductIsBlock)
			serializer.WriteBoolean("ProductIsExpired", ProductIsExpired)
			serializer.WriteWideString("ProductLicenseType", ProductLicenseType)
			serializer.WriteInt32("ProductLicenseUserCount", ProductLicenseUserCount)
			serializer.WriteWideString("ProductRegisteredToCompanyName", ProductRegisteredToCompanyName)
			serializer.WriteWideString("ProductRegisteredToCompanyROC", ProductRegisteredToCompanyROC)
			serializer.WriteWideString("ProductSerialKey", ProductSerialKey)
			serializer.WriteBoolean("ProductTwoInOneKey", ProductTwoInOneKey)
			serializer.WriteWideString("ServiceProviderContactPerson", ServiceProviderContactPerson)
			serializer.WriteWideString("ServiceProviderEldeNixWebsite", ServiceProviderEldeNixWebsite)
			serializer.WriteWideString("ServiceProviderEmail", ServiceProviderEmail)
			serializer.WriteWideString("ServiceProviderFax", ServiceProviderFax)
			serializer.WriteWideString("ServiceProviderName", ServiceProviderName)
			serializer.WriteWideString("ServiceProviderTelephone", ServiceProviderTelephone)
			' ServiceProviderWebsite ends the sorted sequence, while ProductTwoInOneKey ends the
			' strict one. The reading side finishes on the same value only if it picked the same
			' branch.
			serializer.WriteWideString("ServiceProviderWebsite", ServiceProviderWebsite)
		End If
		
	End Sub
	
End Class

''' <summary>
''' The Remotable attribute on TDynamodLicenseInfo names this class as its ActivatorClass, so the
''' library obtains new instances of that type through ITypeActivator.
''' </summary>
<Obfuscation(Exclude:=True, ApplyToMembers:=False)>
Public Class TDynamodLicenseInfo_Activator
	Implements ITypeActivator
	
	''' <summary>
	''' Returns a new object on every call, with all values at their field defaults. Nothing is
	''' cached or shared between calls.
	''' </summary>
	Public Function CreateInstance() As Object Implements ITypeActivator.CreateInstance
		Return New TDynamodLicenseInfo()
	End Function

	
End Class
End Namespace
