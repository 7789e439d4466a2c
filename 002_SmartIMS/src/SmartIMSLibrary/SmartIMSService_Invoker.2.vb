Imports RemObjects.DataAbstract
Imports RemObjects.DataAbstract.Server
Imports RemObjects.SDK
Imports RemObjects.SDK.Types
Imports RemObjects.SDK.Server
Imports System.Xml
Imports System.Xml.Schema
Imports System.Resources
Imports System.Runtime.InteropServices
Imports RemObjects.SDK.Client

Namespace SmartIMSLibrary

''' <summary>
''' Server-side dispatcher. Each Invoke_ method reads the request parameters from the message, calls
''' the matching ISmartIMSService member and writes the response under the name
''' "&lt;Method&gt;Response". Parameters are read in the order the service definition lists them, so
''' this class and the client proxy must change together.
''' </summary>
<System.Reflection.Obfuscation(Exclude:=True)> _
Public Class SmartIMSService_Invoker
    Inherits DataAbstractService_Invoker

''' <summary>
''' Methods whose result is a Binary, an array, a complex type or an XmlNode follow this shape. The
''' result is registered with an ObjectDisposer and released in Finally, after it is written, and
''' also when the call or the write throws.
''' </summary>
Public Shared Sub Invoke_CustomSQLGetData(___Instance As IROService, ___Message As IMessage, ___ServerChannelInfo As IServerChannelInfo, ByRef ___oResponseOptions As ResponseOptions)
    ' Res is never assigned, so the default ResponseOptions value is returned. Every method below
    ' works this way except those that set roNoResponse.
    Dim Res As ResponseOptions
    ' The capacity is one because only the single Result is tracked.
    Dim ___ROres As ObjectDisposer = New ObjectDisposer(1)
    ' The parameter reads sit inside the Try. If a read throws, the Finally that disposes ___ROres
    ' still runs, although nothing has been registered with it yet.
    Try
        ' aSQLText is read as UTF-8, so the statement keeps characters outside the ANSI code page.
        Dim aSQLText As String = ___Message.ReadUtf8String("aSQLText")
        ' aIncludeSchema is read second, between the SQL text and the record limit, and is passed
        ' to CustomSQLGetData as received. What the returned Binary holds with or without a schema
        ' is decided by that service method.
        Dim aIncludeSchema As Boolean = ___Message.ReadBoolean("aIncludeSchema")
        ' aMaxRecords goes to the service as received. No bound is applied here.
        Dim aMaxRecords As Int32 = ___Message.ReadInt32("aMaxRecords")
        ' The cast to ISmartIMSService happens only after all three reads, so the whole request
        ' has been consumed before the service runs. If the instance does not implement the
        ' interface, the cast throws InvalidCastException and no response is ever started.
        Dim Result As Binary = _
      CType(___Instance, ISmartIMSService).CustomSQLGetData(aSQLText, aIncludeSchema, aMaxRecords)
        ' The result is registered before it is written, so it is still disposed if writing
        ' throws.
        ___ROres.Add(Result)
        ' The response is begun only after CustomSQLGetData returns. If that call throws, control
        ' goes straight to Finally, no response field is written and ___oResponseOptions keeps the
        ' value the caller passed in.
        ___Message.InitializeResponseMessage(___ServerChannelInfo, "SmartIMSLibrary", "SmartIMSService", "CustomSQLGetDataResponse")
        ' The Binary is written under the field name Result, with the Binary type and the default
        ' streaming format. The client looks the field up by this name, so renaming it on one side
        ' alone breaks the reply.
        ___Message.Write("Result", Result, GetType(Binary), StreamingFormat.Default)
        ' FinalizeMessage closes the response, so every field for this call has to be written
        ' before this line.
        ___Message.FinalizeMessage()
        ' The ByRef output is assigned as the last step. The caller therefore receives a
        ' ResponseOptions value only on the path where the response was fully built.
        ___oResponseOptions = Res
    Finally
        ___ROres.Dispose()
    End Try
End Sub


''' <summary>
''' There is no ObjectDisposer here because a Boolean result needs no disposal.
''' </summary>
Public Shared Sub Invoke_CompressDataToFile(___Instance As IROService, ___Message As IMessage, ___ServerChannelInfo As IServerChannelInfo, ByRef ___oResponseOptions As ResponseOptions)
    Dim Res As ResponseOptions
    ' aSQLText is read as UTF-8 here as well, while the two names after it are Ansi. The client
    ' proxy has to write each field with the same encoding that this side reads it with.
    Dim aSQLText As String = ___Message.ReadUtf8String("aSQLText")
    ' aFileName and aConnectionString are read as Ansi strings, so unlike aSQLText they cannot
    ' carry characters outside the code page.
    Dim aFileName As String = ___Message.ReadAnsiString("aFileName")
    ' The connection string comes from the request and is passed on exactly as sent. This method
    ' neither looks it up nor checks it before CompressDataToFile runs.
    Dim aConnectionString As String = ___Message.ReadAnsiString("aConnectionString")
    ' There is no Try and no ObjectDisposer here. If CompressDataToFile throws, the exception
    ' leaves this method directly and no response is begun.
    Dim Result As Boolean = _
  CType(___Instance, ISmartIMSService).CompressDataToFile(aSQLText, aFileName, aConnectionString)
    ' The response name is the method name with Response appended. The client pairs the reply with
    ' its call through CompressDataToFileResponse, so the two strings must stay identical.
    ___Message.InitializeResponseMessage(___ServerChannelInfo, "SmartIMSLibrary", "SmartIMSService", "CompressDataToFileResponse")
    ' Only a Boolean goes back. The client learns whether the call succeeded, but this method
    ' returns no reason for a failure.
    ___Message.WriteBoolean("Result", Result)
    ___Message.FinalizeMessage()
    ___oResponseOptions = Res
End Sub


''' <summary>
''' This matches CompressDataToFile, plus aFileSource, which is read third, between aFileName and
''' aConnectionString.
''' </summary>
Public Shared Sub Invoke_CompressDataToRecord(___Instance As IROService, ___Message As IMessage, ___ServerChannelInfo As IServerChannelInfo, ByRef ___oResponseOptions As ResponseOptions)
    Dim Res As ResponseOptions
    Dim aSQLText As String = ___Message.ReadUtf8String("aSQLText")
    Dim aFileName As String = ___Message.ReadAnsiString("aFileName")
    Dim aFileSource As String = ___Message.ReadAnsiString("aFileSource")
    Dim aConnectionString As String = ___Message.ReadAnsiString("aConnectionString")
    ' All four arguments are Strings passed by position. Swapping any two of them here would
    ' compile without error and would silently give the service the wrong values, so keep the
    ' order the interface declares.
    Dim Result As Boolean = _
  CType(___Instance, ISmartIMSService).CompressDataToRecord(aSQLText, aFileName, aFileSource, aConnectionString)
    ' The reply carries only Result, written under the name CompressDataToRecordResponse, which
    ' keeps it separate from the CompressDataToFile reply.
    ___Message.InitializeResponseMessage(___ServerChannelInfo, "SmartIMSLibrary", "SmartIMSService", "CompressDataToRecordResponse")
    ___Message.WriteBoolean("Result", Result)
    ___Message.FinalizeMessage()
    ___oResponseOptions = Res
End Sub


''' <summary>
''' The Int32 result from the service is written back unchanged.
''' </summary>
Public Shared Sub Invoke_CustomSQLExecuteCommand(___Instance As IROService, ___Message As IMessage, ___ServerChannelInfo As IServerChannelInfo, ByRef ___oResponseOptions As ResponseOptions)
    Dim Res As ResponseOptions
    ' The SQL text is the only input, and it reaches CustomSQLExecuteCommand exactly as the client
    ' sent it. It is neither parsed nor checked here.
    Dim aSQLText As String = ___Message.ReadUtf8String("aSQLText")
    ' Unlike CompressDataToFile and CustomSQLGetXML, no connection string is read for this call.
    ' The service alone decides which database the statement runs against.
    Dim Result As Int32 = _
  CType(___Instance, ISmartIMSService).CustomSQLExecuteCommand(aSQLText)
    ___Message.InitializeResponseMessage(___ServerChannelInfo, "SmartIMSLibrary", "SmartIMSService", "CustomSQLExecuteCommandResponse")
    ' WriteInt32 carries the full signed range. A negative value returned by the service reaches
    ' the client as negative, and zero reaches it as zero.
    ___Message.WriteInt32("Result", Result)
    ___Message.FinalizeMessage()
    ___oResponseOptions = Res
End Sub


''' <summary>
''' Reads no parameters. The TFileInfo array is disposed after it is written.
''' </summary>
Public Shared Sub Invoke_GetFileList(___Instance As IROService, ___Message As IMessage, ___ServerChannelInfo As IServerChannelInfo, ByRef ___oResponseOptions As ResponseOptions)
    Dim Res As ResponseOptions
    Dim ___ROres As ObjectDisposer = New ObjectDisposer(1)
    ' The Try begins before the service call, so once the array has been registered, Finally
    ' disposes it on both the normal path and the exception path.
    Try
        ' No parameters are read, so the client cannot filter the list. Any selection of files is
        ' made inside GetFileList.
        Dim Result As TFileInfo() = _
      CType(___Instance, ISmartIMSService).GetFileList()
        ___ROres.Add(Result)
        ___Message.InitializeResponseMessage(___ServerChannelInfo, "SmartIMSLibrary", "SmartIMSService", "GetFileListResponse")
        ' The array is written with the exact type TFileInfo(). The client must expect the same
        ' array type for this field, or it cannot read the reply back.
        ___Message.Write("Result", Result, GetType(TFileInfo()), StreamingFormat.Default)
        ___Message.FinalizeMessage()
        ___oResponseOptions = Res
    Finally
        ___ROres.Dispose()
    End Try
End Sub


''' <summary>
''' FileName is read as an Ansi string. PartNo and PartSize are Int32 values and are not checked
''' here.
''' </summary>
Public Shared Sub Invoke_DownloadFilePart(___Instance As IROService, ___Message As IMessage, ___ServerChannelInfo As IServerChannelInfo, ByRef ___oResponseOptions As ResponseOptions)
    Dim Res As ResponseOptions
    Dim ___ROres As ObjectDisposer = New ObjectDisposer(1)
    Try
        ' FileName comes first, then PartNo, then PartSize. A client that wrote them in another
        ' order would deliver a part number where the size is expected.
        Dim FileName As String = ___Message.ReadAnsiString("FileName")
        ' PartNo and PartSize go to DownloadFilePart exactly as sent. For example, a request for
        ' PartNo 2 with PartSize 4096 becomes DownloadFilePart(FileName, 2, 4096), and how those
        ' numbers select bytes is worked out by the service.
        Dim PartNo As Int32 = ___Message.ReadInt32("PartNo")
        Dim PartSize As Int32 = ___Message.ReadInt32("PartSize")
        Dim Result As Binary = _
      CType(___Instance, ISmartIMSService).DownloadFilePart(FileName, PartNo, PartSize)
        ' The Binary may be large, so it is released in Finally as soon as the response has been
        ' written.
        ___ROres.Add(Result)
        ' The response name DownloadFilePartResponse differs from DownloadFileResponse, so a
        ' client can tell a part reply from a whole-file reply.
        ___Message.InitializeResponseMessage(___ServerChannelInfo, "SmartIMSLibrary", "SmartIMSService", "DownloadFilePartResponse")
        ' The Binary is written at whatever length the service returned. Nothing here checks that
        ' length against PartSize.
        ___Message.Write("Result", Result, GetType(Binary), StreamingFormat.Default)
        ___Message.FinalizeMessage()
        ___oResponseOptions = Res
    Finally
        ___ROres.Dispose()
    End Try
End Sub


''' <summary>
''' The whole-file version of DownloadFilePart. The Binary is disposed after it is written, the same
''' way.
''' </summary>
Public Shared Sub Invoke_DownloadFile(___Instance As IROService, ___Message As IMessage, ___ServerChannelInfo As IServerChannelInfo, ByRef ___oResponseOptions As ResponseOptions)
    Dim Res As ResponseOptions
    Dim ___ROres As ObjectDisposer = New ObjectDisposer(1)
    Try
        ' Only the file name is read. With no part number or size, the Binary that comes back is
        ' sent in a single response rather than in parts.
        Dim FileName As String = ___Message.ReadAnsiString("FileName")
        Dim Result As Binary = _
      CType(___Instance, ISmartIMSService).DownloadFile(FileName)
        ___ROres.Add(Result)
        ___Message.InitializeResponseMessage(___ServerChannelInfo, "SmartIMSLibrary", "SmartIMSService", "DownloadFileResponse")
        ' This uses the same Binary type and default streaming format as DownloadFilePart, so one
        ' client reader can handle both replies.
        ___Message.Write("Result", Result, GetType(Binary), StreamingFormat.Default)
        ___Message.FinalizeMessage()
        ___oResponseOptions = Res
    Finally
        ___ROres.Dispose()
    End Try
End Sub


''' <summary>
''' Set to roNoResponse because this procedure has no result. The response message is still
''' initialized and finalized below.
''' </summary>
Public Shared Sub Invoke_RemoveFile(___Instance As IROService, ___Message As IMessage, ___ServerChannelInfo As IServerChannelInfo, ByRef ___oResponseOptions As ResponseOptions)
    Dim Res As ResponseOptions = ResponseOptions.roNoResponse
    ' The file name is read as Ansi, so a name with characters outside the code page does not
    ' arrive intact.
    Dim FileName As String = ___Message.ReadAnsiString("FileName")
    ' RemoveFile returns nothing and is called as a statement. A failure can reach the caller only
    ' as an exception, which leaves this method before any response is started.
    CType(___Instance, ISmartIMSService).RemoveFile(FileName)
    ___Message.InitializeResponseMessage(___ServerChannelInfo, "SmartIMSLibrary", "SmartIMSService", "RemoveFileResponse")
    ___Message.FinalizeMessage()
    ' roNoResponse is handed back through the ByRef parameter. That value is the only way this
    ' method reports its completion differently from the methods that return a result.
    ___oResponseOptions = Res
End Sub


''' <summary>
''' The version string is written as a wide string, while most string results in this class go out
''' as Ansi.
''' </summary>
Public Shared Sub Invoke_GetSystemVersion(___Instance As IROService, ___Message As IMessage, ___ServerChannelInfo As IServerChannelInfo, ByRef ___oResponseOptions As ResponseOptions)
    Dim Res As ResponseOptions
    ' No inputs are read, so the cast and the service call are the first steps.
    Dim Result As String = _
  CType(___Instance, ISmartIMSService).GetSystemVersion()
    ___Message.InitializeResponseMessage(___ServerChannelInfo, "SmartIMSLibrary", "SmartIMSService", "GetSystemVersionResponse")
    ' Switching this writer to Ansi or UTF-8 would change the wire format that the client proxy
    ' expects for this field.
    ___Message.WriteWideString("Result", Result)
    ___Message.FinalizeMessage()
    ___oResponseOptions = Res
End Sub


''' <summary>
''' The Check methods from here on take no parameters. Only the result writer differs: WriteBoolean
''' for flags, WriteAnsiString for text, WriteDateTime for dates and WriteInt32 for counts.
''' </summary>
Public Shared Sub Invoke_CheckProductIsActivate(___Instance As IROService, ___Message As IMessage, ___ServerChannelInfo As IServerChannelInfo, ByRef ___oResponseOptions As ResponseOptions)
    Dim Res As ResponseOptions
    ' From here on, in each parameterless method the cast to ISmartIMSService is the first step. A
    ' failed cast throws InvalidCastException before any response exists.
    Dim Result As Boolean = _
  CType(___Instance, ISmartIMSService).CheckProductIsActivate()
    ___Message.InitializeResponseMessage(___ServerChannelInfo, "SmartIMSLibrary", "SmartIMSService", "CheckProductIsActivateResponse")
    ' The flag goes back exactly as the service returned it. No default is substituted here.
    ___Message.WriteBoolean("Result", Result)
    ___Message.FinalizeMessage()
    ___oResponseOptions = Res
End Sub


''' <summary>
''' The company name is written as an Ansi string, so characters outside the code page are not
''' carried.
''' </summary>
Public Shared Sub Invoke_CheckProductRegisteredToCompanyName(___Instance As IROService, ___Message As IMessage, ___ServerChannelInfo As IServerChannelInfo, ByRef ___oResponseOptions As ResponseOptions)
    Dim Res As ResponseOptions
    ' The name comes straight from the service, with no trimming or formatting in this method.
    Dim Result As String = _
  CType(___Instance, ISmartIMSService).CheckProductRegisteredToCompanyName()
    ' The response name has to match what the client proxy expects for this call, character for
    ' character.
    ___Message.InitializeResponseMessage(___ServerChannelInfo, "SmartIMSLibrary", "SmartIMSService", "CheckProductRegisteredToCompanyNameResponse")
    ___Message.WriteAnsiString("Result", Result)
    ___Message.FinalizeMessage()
    ___oResponseOptions = Res
End Sub


''' <summary>
''' The text result is written as Ansi, like the company name above.
''' </summary>
Public Shared Sub Invoke_CheckProductRegisteredToCompanyROC(___Instance As IROService, ___Message As IMessage, ___ServerChannelInfo As IServerChannelInfo, ByRef ___oResponseOptions As ResponseOptions)
    Dim Res As ResponseOptions
    ' This is a separate member from CheckProductRegisteredToCompanyName. A client that needs both
    ' values makes two requests.
    Dim Result As String = _
  CType(___Instance, ISmartIMSService).CheckProductRegisteredToCompanyROC()
    ___Message.InitializeResponseMessage(___ServerChannelInfo, "SmartIMSLibrary", "SmartIMSService", "CheckProductRegisteredToCompanyROCResponse")
    ___Message.WriteAnsiString("Result", Result)
    ___Message.FinalizeMessage()
    ___oResponseOptions = Res
End Sub


''' <summary>
''' The serial key is returned as an Ansi string.
''' </summary>
Public Shared Sub Invoke_CheckProductSerialKey(___Instance As IROService, ___Message As IMessage, ___ServerChannelInfo As IServerChannelInfo, ByRef ___oResponseOptions As ResponseOptions)
    Dim Res As ResponseOptions
    ' The key is passed through untouched. This method neither masks it nor validates it.
    Dim Result As String = _
  CType(___Instance, ISmartIMSService).CheckProductSerialKey()
    ___Message.InitializeResponseMessage(___ServerChannelInfo, "SmartIMSLibrary", "SmartIMSService", "CheckProductSerialKeyResponse")
    ___Message.WriteAnsiString("Result", Result)
    ___Message.FinalizeMessage()
    ___oResponseOptions = Res
End Sub


''' <summary>
''' The date is written through WriteDateTime with no time-zone conversion here.
''' </summary>
Public Shared Sub Invoke_CheckProductActivationDate(___Instance As IROService, ___Message As IMessage, ___ServerChannelInfo As IServerChannelInfo, ByRef ___oResponseOptions As ResponseOptions)
    Dim Res As ResponseOptions
    ' Date is the Visual Basic alias of DateTime, so Result matches the parameter of WriteDateTime
    ' without any conversion.
    Dim Result As Date = _
  CType(___Instance, ISmartIMSService).CheckProductActivationDate()
    ___Message.InitializeResponseMessage(___ServerChannelInfo, "SmartIMSLibrary", "SmartIMSService", "CheckProductActivationDateResponse")
    ' Nothing checks for an unset date. If the service returns the default Date value, that value
    ' is written as it stands.
    ___Message.WriteDateTime("Result", Result)
    ___Message.FinalizeMessage()
    ___oResponseOptions = Res
End Sub


''' <summary>
''' The expiry date is written the same way as the activation date.
''' </summary>
Public Shared Sub Invoke_CheckProductExpiryDate(___Instance As IROService, ___Message As IMessage, ___ServerChannelInfo As IServerChannelInfo, ByRef ___oResponseOptions As ResponseOptions)
    Dim Res As ResponseOptions
    ' As with the activation date, no replacement value is put in if the service returns an unset
    ' date.
    Dim Result As Date = _
  CType(___Instance, ISmartIMSService).CheckProductExpiryDate()
    ___Message.InitializeResponseMessage(___ServerChannelInfo, "SmartIMSLibrary", "SmartIMSService", "CheckProductExpiryDateResponse")
    ___Message.WriteDateTime("Result", Result)
    ___Message.FinalizeMessage()
    ___oResponseOptions = Res
End Sub


''' <summary>
''' A Boolean result with no parameters.
''' </summary>
Public Shared Sub Invoke_CheckProductIsExpired(___Instance As IROService, ___Message As IMessage, ___ServerChannelInfo As IServerChannelInfo, ByRef ___oResponseOptions As ResponseOptions)
    Dim Res As ResponseOptions
    ' This flag is fetched on its own. Nothing here compares it with CheckProductExpiryDate, so
    ' the two answers come from two separate service calls.
    Dim Result As Boolean = _
  CType(___Instance, ISmartIMSService).CheckProductIsExpired()
    ___Message.InitializeResponseMessage(___ServerChannelInfo, "SmartIMSLibrary", "SmartIMSService", "CheckProductIsExpiredResponse")
    ___Message.WriteBoolean("Result", Result)
    ___Message.FinalizeMessage()
    ___oResponseOptions = Res
End Sub


''' <summary>
''' The licence type is returned as text, not as a number.
''' </summary>
Public Shared Sub Invoke_CheckProductLicenseType(___Instance As IROService, ___Message As IMessage, ___ServerChannelInfo As IServerChannelInfo, ByRef ___oResponseOptions As ResponseOptions)
    Dim Res As ResponseOptions
    ' The licence type text is forwarded as it stands. No mapping from the text to features takes
    ' place in this method.
    Dim Result As String = _
  CType(___Instance, ISmartIMSService).CheckProductLicenseType()
    ___Message.InitializeResponseMessage(___ServerChannelInfo, "SmartIMSLibrary", "SmartIMSService", "CheckProductLicenseTypeResponse")
    ___Message.WriteAnsiString("Result", Result)
    ___Message.FinalizeMessage()
    ___oResponseOptions = Res
End Sub


''' <summary>
''' This is a parameterless text call written as Ansi, with the same shape as
''' CheckProductLicenseType.
''' </summary>
Public Shared Sub Invoke_CheckProductCountryName(___Instance As IROService, ___Message As IMessage, ___ServerChannelInfo As IServerChannelInfo, ByRef ___oResponseOptions As ResponseOptions)
    Dim Res As ResponseOptions
    ' The country name is passed through without change.
    Dim Result As String = _
  CType(___Instance, ISmartIMSService).CheckProductCountryName()
    ___Message.InitializeResponseMessage(___ServerChannelInfo, "SmartIMSLibrary", "SmartIMSService", "CheckProductCountryNameResponse")
    ___Message.WriteAnsiString("Result", Result)
    ___Message.FinalizeMessage()
    ___oResponseOptions = Res
End Sub


''' <summary>
''' This count comes from CheckProductLicenseUserCount. CheckLicenseUserCount further down is a
''' separate member with its own Int32 result.
''' </summary>
Public Shared Sub Invoke_CheckProductLicenseUserCount(___Instance As IROService, ___Message As IMessage, ___ServerChannelInfo As IServerChannelInfo, ByRef ___oResponseOptions As ResponseOptions)
    Dim Res As ResponseOptions
    ' The count comes back unchanged, zero included. No minimum or maximum is imposed here.
    Dim Result As Int32 = _
  CType(___Instance, ISmartIMSService).CheckProductLicenseUserCount()
    ___Message.InitializeResponseMessage(___ServerChannelInfo, "SmartIMSLibrary", "SmartIMSService", "CheckProductLicenseUserCountResponse")
    ___Message.WriteInt32("Result", Result)
    ___Message.FinalizeMessage()
    ___oResponseOptions = Res
End Sub


''' <summary>
''' Module flag, written as a Boolean.
''' </summary>
Public Shared Sub Invoke_CheckProductAllow_Business_Intelligence(___Instance As IROService, ___Message As IMessage, ___ServerChannelInfo As IServerChannelInfo, ByRef ___oResponseOptions As ResponseOptions)
    Dim Res As ResponseOptions
    ' This flag is fetched on its own. The Business_Intelligence_Plus, Standard and Enterprise
    ' flags further down are separate calls and are not combined with it here.
    Dim Result As Boolean = _
  CType(___Instance, ISmartIMSService).CheckProductAllow_Business_Intelligence()
    ___Message.InitializeResponseMessage(___ServerChannelInfo, "SmartIMSLibrary", "SmartIMSService", "CheckProductAllow_Business_IntelligenceResponse")
    ___Message.WriteBoolean("Result", Result)
    ___Message.FinalizeMessage()
    ___oResponseOptions = Res
End Sub


''' <summary>
''' This is a parameterless Boolean flag with the same shape as the Business_Intelligence flag
''' above.
''' </summary>
Public Shared Sub Invoke_CheckProductAllow_Promotion(___Instance As IROService, ___Message As IMessage, ___ServerChannelInfo As IServerChannelInfo, ByRef ___oResponseOptions As ResponseOptions)
    Dim Res As ResponseOptions
    ' The flag is returned as the service gives it, with nothing derived from the other Allow
    ' flags.
    Dim Result As Boolean = _
  CType(___Instance, ISmartIMSService).CheckProductAllow_Promotion()
    ___Message.InitializeResponseMessage(___ServerChannelInfo, "SmartIMSLibrary", "SmartIMSService", "CheckProductAllow_PromotionResponse")
    ___Message.WriteBoolean("Result", Result)
    ___Message.FinalizeMessage()
    ___oResponseOptions = Res
End Sub


''' <summary>
''' The block flag, the block start date and the block message are three separate calls. A client
''' that wants all of them makes three round trips.
''' </summary>
Public Shared Sub Invoke_CheckProductIsBlock(___Instance As IROService, ___Message As IMessage, ___ServerChannelInfo As IServerChannelInfo, ByRef ___oResponseOptions As ResponseOptions)
    Dim Res As ResponseOptions
    ' This call is separate from CheckProductBlockFromDate and CheckProductBlockMessage, so a
    ' client reading all three takes each value at a different moment.
    Dim Result As Boolean = _
  CType(___Instance, ISmartIMSService).CheckProductIsBlock()
    ___Message.InitializeResponseMessage(___ServerChannelInfo, "SmartIMSLibrary", "SmartIMSService", "CheckProductIsBlockResponse")
    ___Message.WriteBoolean("Result", Result)
    ___Message.FinalizeMessage()
    ___oResponseOptions = Res
End Sub


''' <summary>
''' This returns the block start date through WriteDateTime, the same way as the other date results.
''' </summary>
Public Shared Sub Invoke_CheckProductBlockFromDate(___Instance As IROService, ___Message As IMessage, ___ServerChannelInfo As IServerChannelInfo, ByRef ___oResponseOptions As ResponseOptions)
    Dim Res As ResponseOptions
    ' The date is not checked against CheckProductIsBlock, so a date is returned whatever the
    ' block flag says.
    Dim Result As Date = _
  CType(___Instance, ISmartIMSService).CheckProductBlockFromDate()
    ___Message.InitializeResponseMessage(___ServerChannelInfo, "SmartIMSLibrary", "SmartIMSService", "CheckProductBlockFromDateResponse")
    ___Message.WriteDateTime("Result", Result)
    ___Message.FinalizeMessage()
    ___oResponseOptions = Res
End Sub


''' <summary>
''' The block message is written as Ansi, so characters outside the code page do not reach the
''' client.
''' </summary>
Public Shared Sub Invoke_CheckProductBlockMessage(___Instance As IROService, ___Message As IMessage, ___ServerChannelInfo As IServerChannelInfo, ByRef ___oResponseOptions As ResponseOptions)
    Dim Res As ResponseOptions
    ' The message is forwarded untouched. No default text is supplied here when the service
    ' returns none.
    Dim Result As String = _
  CType(___Instance, ISmartIMSService).CheckProductBlockMessage()
    ___Message.InitializeResponseMessage(___ServerChannelInfo, "SmartIMSLibrary", "SmartIMSService", "CheckProductBlockMessageResponse")
    ___Message.WriteAnsiString("Result", Result)
    ___Message.FinalizeMessage()
    ___oResponseOptions = Res
End Sub


''' <summary>
''' The Cover calls that follow each return one field: subscription flag, serial key, dates, days to
''' expire and year version.
''' </summary>
Public Shared Sub Invoke_CheckCoverIsSubscribe(___Instance As IROService, ___Message As IMessage, ___ServerChannelInfo As IServerChannelInfo, ByRef ___oResponseOptions As ResponseOptions)
    Dim Res As ResponseOptions
    ' Only the subscription flag is returned. The serial key and the dates for the same
    ' subscription come from the calls that follow.
    Dim Result As Boolean = _
  CType(___Instance, ISmartIMSService).CheckCoverIsSubscribe()
    ___Message.InitializeResponseMessage(___ServerChannelInfo, "SmartIMSLibrary", "SmartIMSService", "CheckCoverIsSubscribeResponse")
    ___Message.WriteBoolean("Result", Result)
    ___Message.FinalizeMessage()
    ___oResponseOptions = Res
End Sub


''' <summary>
''' The Cover serial key is a separate member from CheckProductSerialKey and is written as Ansi in
''' the same way.
''' </summary>
Public Shared Sub Invoke_CheckCoverSerialKey(___Instance As IROService, ___Message As IMessage, ___ServerChannelInfo As IServerChannelInfo, ByRef ___oResponseOptions As ResponseOptions)
    Dim Res As ResponseOptions
    Dim Result As String = _
  CType(___Instance, ISmartIMSService).CheckCoverSerialKey()
    ___Message.InitializeResponseMessage(___ServerChannelInfo, "SmartIMSLibrary", "SmartIMSService", "CheckCoverSerialKeyResponse")
    ___Message.WriteAnsiString("Result", Result)
    ___Message.FinalizeMessage()
    ___oResponseOptions = Res
End Sub


''' <summary>
''' The Cover activation date goes out through WriteDateTime, like the product activation date.
''' </summary>
Public Shared Sub Invoke_CheckCoverActivateDate(___Instance As IROService, ___Message As IMessage, ___ServerChannelInfo As IServerChannelInfo, ByRef ___oResponseOptions As ResponseOptions)
    Dim Res As ResponseOptions
    ' No comparison with CheckCoverExpiryDate happens here. Each date is fetched on its own.
    Dim Result As Date = _
  CType(___Instance, ISmartIMSService).CheckCoverActivateDate()
    ___Message.InitializeResponseMessage(___ServerChannelInfo, "SmartIMSLibrary", "SmartIMSService", "CheckCoverActivateDateResponse")
    ___Message.WriteDateTime("Result", Result)
    ___Message.FinalizeMessage()
    ___oResponseOptions = Res
End Sub


''' <summary>
''' The Cover expiry date is fetched independently of CheckCoverDaysToExpire, so the two answers are
''' not tied together in this method.
''' </summary>
Public Shared Sub Invoke_CheckCoverExpiryDate(___Instance As IROService, ___Message As IMessage, ___ServerChannelInfo As IServerChannelInfo, ByRef ___oResponseOptions As ResponseOptions)
    Dim Res As ResponseOptions
    Dim Result As Date = _
  CType(___Instance, ISmartIMSService).CheckCoverExpiryDate()
    ___Message.InitializeResponseMessage(___ServerChannelInfo, "SmartIMSLibrary", "SmartIMSService", "CheckCoverExpiryDateResponse")
    ___Message.WriteDateTime("Result", Result)
    ___Message.FinalizeMessage()
    ___oResponseOptions = Res
End Sub


''' <summary>
''' The days-to-expire value is an Int32 result from the service and is not derived here.
''' </summary>
Public Shared Sub Invoke_CheckCoverDaysToExpire(___Instance As IROService, ___Message As IMessage, ___ServerChannelInfo As IServerChannelInfo, ByRef ___oResponseOptions As ResponseOptions)
    Dim Res As ResponseOptions
    ' WriteInt32 carries the full signed range. A zero or negative count from the service reaches
    ' the client unchanged.
    Dim Result As Int32 = _
  CType(___Instance, ISmartIMSService).CheckCoverDaysToExpire()
    ___Message.InitializeResponseMessage(___ServerChannelInfo, "SmartIMSLibrary", "SmartIMSService", "CheckCoverDaysToExpireResponse")
    ___Message.WriteInt32("Result", Result)
    ___Message.FinalizeMessage()
    ___oResponseOptions = Res
End Sub


''' <summary>
''' The year version is an Int32.
''' </summary>
Public Shared Sub Invoke_CheckCoverYearVersion(___Instance As IROService, ___Message As IMessage, ___ServerChannelInfo As IServerChannelInfo, ByRef ___oResponseOptions As ResponseOptions)
    Dim Res As ResponseOptions
    ' The year version is passed through, and no range is applied to it in this method.
    Dim Result As Int32 = _
  CType(___Instance, ISmartIMSService).CheckCoverYearVersion()
    ___Message.InitializeResponseMessage(___ServerChannelInfo, "SmartIMSLibrary", "SmartIMSService", "CheckCoverYearVersionResponse")
    ___Message.WriteInt32("Result", Result)
    ___Message.FinalizeMessage()
    ___oResponseOptions = Res
End Sub


''' <summary>
''' The service-provider details that follow are six separate text calls, each written as Ansi.
''' </summary>
Public Shared Sub Invoke_CheckServiceProviderName(___Instance As IROService, ___Message As IMessage, ___ServerChannelInfo As IServerChannelInfo, ByRef ___oResponseOptions As ResponseOptions)
    Dim Res As ResponseOptions
    ' Each provider field is its own round trip. Changing the encoding or the response name of one
    ' field does not affect the other five.
    Dim Result As String = _
  CType(___Instance, ISmartIMSService).CheckServiceProviderName()
    ___Message.InitializeResponseMessage(___ServerChannelInfo, "SmartIMSLibrary", "SmartIMSService", "CheckServiceProviderNameResponse")
    ___Message.WriteAnsiString("Result", Result)
    ___Message.FinalizeMessage()
    ___oResponseOptions = Res
End Sub


''' <summary>
''' This has the same shape as CheckServiceProviderName: no inputs and one Ansi text result.
''' </summary>
Public Shared Sub Invoke_CheckServiceProviderContactPerson(___Instance As IROService, ___Message As IMessage, ___ServerChannelInfo As IServerChannelInfo, ByRef ___oResponseOptions As ResponseOptions)
    Dim Res As ResponseOptions
    Dim Result As String = _
  CType(___Instance, ISmartIMSService).CheckServiceProviderContactPerson()
    ___Message.InitializeResponseMessage(___ServerChannelInfo, "SmartIMSLibrary", "SmartIMSService", "CheckServiceProviderContactPersonResponse")
    ___Message.WriteAnsiString("Result", Result)
    ___Message.FinalizeMessage()
    ___oResponseOptions = Res
End Sub


''' <summary>
''' The telephone text goes back as Ansi, and the number is not formatted here.
''' </summary>
Public Shared Sub Invoke_CheckServiceProviderTelephone(___Instance As IROService, ___Message As IMessage, ___ServerChannelInfo As IServerChannelInfo, ByRef ___oResponseOptions As ResponseOptions)
    Dim Res As ResponseOptions
    Dim Result As String = _
  CType(___Instance, ISmartIMSService).CheckServiceProviderTelephone()
    ___Message.InitializeResponseMessage(___ServerChannelInfo, "SmartIMSLibrary", "SmartIMSService", "CheckServiceProviderTelephoneResponse")
    ___Message.WriteAnsiString("Result", Result)
    ___Message.FinalizeMessage()
    ___oResponseOptions = Res
End Sub


''' <summary>
''' The fax text follows the same path as the telephone field, with a separate response name.
''' </summary>
Public Shared Sub Invoke_CheckServiceProviderFax(___Instance As IROService, ___Message As IMessage, ___ServerChannelInfo As IServerChannelInfo, ByRef ___oResponseOptions As ResponseOptions)
    Dim Res As ResponseOptions
    Dim Result As String = _
  CType(___Instance, ISmartIMSService).CheckServiceProviderFax()
    ___Message.InitializeResponseMessage(___ServerChannelInfo, "SmartIMSLibrary", "SmartIMSService", "CheckServiceProviderFaxResponse")
    ___Message.WriteAnsiString("Result", Result)
    ___Message.FinalizeMessage()
    ___oResponseOptions = Res
End Sub


''' <summary>
''' The address is forwarded as plain text, and its format is not checked in this method.
''' </summary>
Public Shared Sub Invoke_CheckServiceProviderEmail(___Instance As IROService, ___Message As IMessage, ___ServerChannelInfo As IServerChannelInfo, ByRef ___oResponseOptions As ResponseOptions)
    Dim Res As ResponseOptions
    Dim Result As String = _
  CType(___Instance, ISmartIMSService).CheckServiceProviderEmail()
    ___Message.InitializeResponseMessage(___ServerChannelInfo, "SmartIMSLibrary", "SmartIMSService", "CheckServiceProviderEmailResponse")
    ___Message.WriteAnsiString("Result", Result)
    ___Message.FinalizeMessage()
    ___oResponseOptions = Res
End Sub


''' <summary>
''' The site text is forwarded as Ansi, with no URL checking in this method.
''' </summary>
Public Shared Sub Invoke_CheckServiceProviderWebSite(___Instance As IROService, ___Message As IMessage, ___ServerChannelInfo As IServerChannelInfo, ByRef ___oResponseOptions As ResponseOptions)
    Dim Res As ResponseOptions
    Dim Result As String = _
  CType(___Instance, ISmartIMSService).CheckServiceProviderWebSite()
    ___Message.InitializeResponseMessage(___ServerChannelInfo, "SmartIMSLibrary", "SmartIMSService", "CheckServiceProviderWebSiteResponse")
    ___Message.WriteAnsiString("Result", Result)
    ___Message.FinalizeMessage()
    ___oResponseOptions = Res
End Sub


''' <summary>
''' Another text result written as Ansi.
''' </summary>
Public Shared Sub Invoke_CheckEldeNixWebSite(___Instance As IROService, ___Message As IMessage, ___ServerChannelInfo As IServerChannelInfo, ByRef ___oResponseOptions As ResponseOptions)
    ' This call is distinct from CheckServiceProviderWebSite and has its own response name.
    Dim Res As ResponseOptions
    Dim Result As String = _
  CType(___Instance, ISmartIMSService).CheckEldeNixWebSite()
    ___Message.InitializeResponseMessage(___ServerChannelInfo, "SmartIMSLibrary", "SmartIMSService", "CheckEldeNixWebSiteResponse")
    ___Message.WriteAnsiString("Result", Result)
    ___Message.FinalizeMessage()
    ___oResponseOptions = Res
End Sub


''' <summary>
''' Boolean validity result with no input. The date being checked is chosen by the service.
''' </summary>
Public Shared Sub Invoke_CheckCoverDateIsValid(___Instance As IROService, ___Message As IMessage, ___ServerChannelInfo As IServerChannelInfo, ByRef ___oResponseOptions As ResponseOptions)
    Dim Res As ResponseOptions
    ' Validity is not derived here from CheckCoverExpiryDate or CheckCoverDaysToExpire. The
    ' Boolean comes straight from the service.
    Dim Result As Boolean = _
  CType(___Instance, ISmartIMSService).CheckCoverDateIsValid()
    ___Message.InitializeResponseMessage(___ServerChannelInfo, "SmartIMSLibrary", "SmartIMSService", "CheckCoverDateIsValidResponse")
    ___Message.WriteBoolean("Result", Result)
    ___Message.FinalizeMessage()
    ___oResponseOptions = Res
End Sub


''' <summary>
''' CheckLicense returns an Int32, not a Boolean, so callers get a numeric code.
''' </summary>
Public Shared Sub Invoke_CheckLicense(___Instance As IROService, ___Message As IMessage, ___ServerChannelInfo As IServerChannelInfo, ByRef ___oResponseOptions As ResponseOptions)
    Dim Res As ResponseOptions
    ' The numeric code passes through untouched. The meaning of each value is settled between the
    ' service and its callers, not in this method.
    Dim Result As Int32 = _
  CType(___Instance, ISmartIMSService).CheckLicense()
    ___Message.InitializeResponseMessage(___ServerChannelInfo, "SmartIMSLibrary", "SmartIMSService", "CheckLicenseResponse")
    ___Message.WriteInt32("Result", Result)
    ___Message.FinalizeMessage()
    ___oResponseOptions = Res
End Sub


''' <summary>
''' A separate member from CheckProductLicenseUserCount, though both write an Int32.
''' </summary>
Public Shared Sub Invoke_CheckLicenseUserCount(___Instance As IROService, ___Message As IMessage, ___ServerChannelInfo As IServerChannelInfo, ByRef ___oResponseOptions As ResponseOptions)
    Dim Res As ResponseOptions
    ' The count is written unchanged with WriteInt32, just like the product-level user count.
    Dim Result As Int32 = _
  CType(___Instance, ISmartIMSService).CheckLicenseUserCount()
    ___Message.InitializeResponseMessage(___ServerChannelInfo, "SmartIMSLibrary", "SmartIMSService", "CheckLicenseUserCountResponse")
    ___Message.WriteInt32("Result", Result)
    ___Message.FinalizeMessage()
    ___oResponseOptions = Res
End Sub


''' <summary>
''' A licence expiry date with no time-zone conversion here.
''' </summary>
Public Shared Sub Invoke_CheckLicenseExpiryDate(___Instance As IROService, ___Message As IMessage, ___ServerChannelInfo As IServerChannelInfo, ByRef ___oResponseOptions As ResponseOptions)
    Dim Res As ResponseOptions
    ' This licence expiry date is a member distinct from CheckProductExpiryDate and
    ' CheckCoverExpiryDate, each of which has its own call.
    Dim Result As Date = _
  CType(___Instance, ISmartIMSService).CheckLicenseExpiryDate()
    ___Message.InitializeResponseMessage(___ServerChannelInfo, "SmartIMSLibrary", "SmartIMSService", "CheckLicenseExpiryDateResponse")
    ___Message.WriteDateTime("Result", Result)
    ___Message.FinalizeMessage()
    ___oResponseOptions = Res
End Sub


''' <summary>
''' The TUserInfo array is disposed after it is written.
''' </summary>
Public Shared Sub Invoke_GetSessionUserList(___Instance As IROService, ___Message As IMessage, ___ServerChannelInfo As IServerChannelInfo, ByRef ___oResponseOptions As ResponseOptions)
    Dim Res As ResponseOptions
    ' The capacity is one because only the returned array is tracked for disposal.
    Dim ___ROres As ObjectDisposer = New ObjectDisposer(1)
    Try
        ' No parameters are read, so the caller cannot narrow the list. Any selection of users is
        ' made by the service.
        Dim Result As TUserInfo() = _
      CType(___Instance, ISmartIMSService).GetSessionUserList()
        ___ROres.Add(Result)
        ___Message.InitializeResponseMessage(___ServerChannelInfo, "SmartIMSLibrary", "SmartIMSService", "GetSessionUserListResponse")
        ' The array is written with the exact type TUserInfo(), which the client must expect for
        ' this field.
        ___Message.Write("Result", Result, GetType(TUserInfo()), StreamingFormat.Default)
        ___Message.FinalizeMessage()
        ___oResponseOptions = Res
    Finally
        ___ROres.Dispose()
    End Try
End Sub


''' <summary>
''' The same session users as one string, written as UTF-8 rather than Ansi.
''' </summary>
Public Shared Sub Invoke_GetSessionUserStringList(___Instance As IROService, ___Message As IMessage, ___ServerChannelInfo As IServerChannelInfo, ByRef ___oResponseOptions As ResponseOptions)
    Dim Res As ResponseOptions
    ' A String needs no disposal. For that reason, unlike GetSessionUserList, this method has no
    ' ObjectDisposer and no Try.
    Dim Result As String = _
  CType(___Instance, ISmartIMSService).GetSessionUserStringList()
    ___Message.InitializeResponseMessage(___ServerChannelInfo, "SmartIMSLibrary", "SmartIMSService", "GetSessionUserStringListResponse")
    ' The result is written with WriteUtf8String, so the client has to read this field as UTF-8 as
    ' well.
    ___Message.WriteUtf8String("Result", Result)
    ___Message.FinalizeMessage()
    ___oResponseOptions = Res
End Sub


''' <summary>
''' This approval call and the three after it read one aTransactionID as a wide string and set
''' roNoResponse. No result goes back.
''' </summary>
Public Shared Sub Invoke_SendRequestForApproval(___Instance As IROService, ___Message As IMessage, ___ServerChannelInfo As IServerChannelInfo, ByRef ___oResponseOptions As ResponseOptions)
    Dim Res As ResponseOptions = ResponseOptions.roNoResponse
    ' Unlike most identifiers in this class, which travel as Ansi, the transaction ID is read as a
    ' wide string.
    Dim aTransactionID As String = ___Message.ReadWideString("aTransactionID")
    ' The call is a statement with no result. Its only way to report a failure is by throwing,
    ' which happens before the response is initialized.
    CType(___Instance, ISmartIMSService).SendRequestForApproval(aTransactionID)
    ___Message.InitializeResponseMessage(___ServerChannelInfo, "SmartIMSLibrary", "SmartIMSService", "SendRequestForApprovalResponse")
    ___Message.FinalizeMessage()
    ___oResponseOptions = Res
End Sub


''' <summary>
''' Same shape as SendRequestForApproval, for the supplier credit limit.
''' </summary>
Public Shared Sub Invoke_SendRequestForApprovalForSupplierCreditLimit(___Instance As IROService, ___Message As IMessage, ___ServerChannelInfo As IServerChannelInfo, ByRef ___oResponseOptions As ResponseOptions)
    Dim Res As ResponseOptions = ResponseOptions.roNoResponse
    Dim aTransactionID As String = ___Message.ReadWideString("aTransactionID")
    ' The supplier credit limit variant receives the same single ID. The only difference is which
    ' service member runs.
    CType(___Instance, ISmartIMSService).SendRequestForApprovalForSupplierCreditLimit(aTransactionID)
    ___Message.InitializeResponseMessage(___ServerChannelInfo, "SmartIMSLibrary", "SmartIMSService", "SendRequestForApprovalForSupplierCreditLimitResponse")
    ___Message.FinalizeMessage()
    ___oResponseOptions = Res
End Sub


''' <summary>
''' Same shape, for sending the response to an approval.
''' </summary>
Public Shared Sub Invoke_SendRespondForApproval(___Instance As IROService, ___Message As IMessage, ___ServerChannelInfo As IServerChannelInfo, ByRef ___oResponseOptions As ResponseOptions)
    Dim Res As ResponseOptions = ResponseOptions.roNoResponse
    Dim aTransactionID As String = ___Message.ReadWideString("aTransactionID")
    ' The request and respond calls differ only in their service member and their response name.
    ' Sending an ID through the wrong one runs the other member.
    CType(___Instance, ISmartIMSService).SendRespondForApproval(aTransactionID)
    ___Message.InitializeResponseMessage(___ServerChannelInfo, "SmartIMSLibrary", "SmartIMSService", "SendRespondForApprovalResponse")
    ___Message.FinalizeMessage()
    ___oResponseOptions = Res
End Sub


''' <summary>
''' Same shape, for the response on a supplier credit limit.
''' </summary>
Public Shared Sub Invoke_SendRespondForApprovalForSupplierCreditLimit(___Instance As IROService, ___Message As IMessage, ___ServerChannelInfo As IServerChannelInfo, ByRef ___oResponseOptions As ResponseOptions)
    Dim Res As ResponseOptions = ResponseOptions.roNoResponse
    Dim aTransactionID As String = ___Message.ReadWideString("aTransactionID")
    ' This is the last of the four approval calls. Like the others, it writes no fields between
    ' initializing and finalizing the response.
    CType(___Instance, ISmartIMSService).SendRespondForApprovalForSupplierCreditLimit(aTransactionID)
    ___Message.InitializeResponseMessage(___ServerChannelInfo, "SmartIMSLibrary", "SmartIMSService", "SendRespondForApprovalForSupplierCreditLimitResponse")
    ___Message.FinalizeMessage()
    ___oResponseOptions = Res
End Sub


''' <summary>
''' The client supplies the connection string along with the SQL text. The XmlNode result is written
''' with WriteXml and then disposed.
''' </summary>
Public Shared Sub Invoke_CustomSQLGetXML(___Instance As IROService, ___Message As IMessage, ___ServerChannelInfo As IServerChannelInfo, ByRef ___oResponseOptions As ResponseOptions)
    Dim Res As ResponseOptions
    Dim ___ROres As ObjectDisposer = New ObjectDisposer(1)
    Try
        ' The SQL text is read first and the connection string second. CustomSQLGetXMLString and
        ' CustomSQLClientCommand read the same two fields in the same order.
        Dim aSQLText As String = ___Message.ReadUtf8String("aSQLText")
        ' The connection string is read as Ansi, while the SQL text is read as UTF-8.
        Dim aConnectionString As String = ___Message.ReadAnsiString("aConnectionString")
        ' The XmlNode is registered with the disposer right after the call, before any writing
        ' starts.
        Dim Result As XmlNode = _
      CType(___Instance, ISmartIMSService).CustomSQLGetXML(aSQLText, aConnectionString)
        ___ROres.Add(Result)
        ___Message.InitializeResponseMessage(___ServerChannelInfo, "SmartIMSLibrary", "SmartIMSService", "CustomSQLGetXMLResponse")
        ' Both XmlNode results in this class, from CustomSQLGetXML and CheckCompanyInfo, are
        ' written with WriteXml rather than with the generic Write.
        ___Message.WriteXml("Result", Result)
        ___Message.FinalizeMessage()
        ___oResponseOptions = Res
    Finally
        ___ROres.Dispose()
    End Try
End Sub


''' <summary>
''' Same inputs as CustomSQLGetXML, but the XML comes back as a wide string, so nothing needs
''' disposing.
''' </summary>
Public Shared Sub Invoke_CustomSQLGetXMLString(___Instance As IROService, ___Message As IMessage, ___ServerChannelInfo As IServerChannelInfo, ByRef ___oResponseOptions As ResponseOptions)
    Dim Res As ResponseOptions
    Dim aSQLText As String = ___Message.ReadUtf8String("aSQLText")
    Dim aConnectionString As String = ___Message.ReadAnsiString("aConnectionString")
    ' The XML arrives as a String, so it goes out without being parsed or validated in this
    ' method.
    Dim Result As String = _
  CType(___Instance, ISmartIMSService).CustomSQLGetXMLString(aSQLText, aConnectionString)
    ___Message.InitializeResponseMessage(___ServerChannelInfo, "SmartIMSLibrary", "SmartIMSService", "CustomSQLGetXMLStringResponse")
    ' The XML text is written wide, so characters outside the Ansi code page survive on the way
    ' back.
    ___Message.WriteWideString("Result", Result)
    ___Message.FinalizeMessage()
    ___oResponseOptions = Res
End Sub


''' <summary>
''' Takes the same two inputs. The string result is written wide.
''' </summary>
Public Shared Sub Invoke_CustomSQLClientCommand(___Instance As IROService, ___Message As IMessage, ___ServerChannelInfo As IServerChannelInfo, ByRef ___oResponseOptions As ResponseOptions)
    Dim Res As ResponseOptions
    Dim aSQLText As String = ___Message.ReadUtf8String("aSQLText")
    Dim aConnectionString As String = ___Message.ReadAnsiString("aConnectionString")
    ' The result here is a String, whereas CustomSQLExecuteCommand returns an Int32. Both go back
    ' unchanged.
    Dim Result As String = _
  CType(___Instance, ISmartIMSService).CustomSQLClientCommand(aSQLText, aConnectionString)
    ___Message.InitializeResponseMessage(___ServerChannelInfo, "SmartIMSLibrary", "SmartIMSService", "CustomSQLClientCommandResponse")
    ' This uses the same wide writer as CustomSQLGetXMLString, so the client reads both string
    ' replies the same way.
    ___Message.WriteWideString("Result", Result)
    ___Message.FinalizeMessage()
    ___oResponseOptions = Res
End Sub


''' <summary>
''' The nine counts that follow cover each STD, PRO and ENT tier crossed with Accounting, Inventory
''' and Full. Each is a separate Int32 call.
''' </summary>
Public Shared Sub Invoke_CheckLicenseSTDAccountingUserCount(___Instance As IROService, ___Message As IMessage, ___ServerChannelInfo As IServerChannelInfo, ByRef ___oResponseOptions As ResponseOptions)
    Dim Res As ResponseOptions
    ' This is the STD tier Accounting count, the first of the nine. No total across the tiers is
    ' computed here, so a client that wants one makes all nine calls.
    Dim Result As Int32 = _
  CType(___Instance, ISmartIMSService).CheckLicenseSTDAccountingUserCount()
    ___Message.InitializeResponseMessage(___ServerChannelInfo, "SmartIMSLibrary", "SmartIMSService", "CheckLicenseSTDAccountingUserCountResponse")
    ___Message.WriteInt32("Result", Result)
    ___Message.FinalizeMessage()
    ___oResponseOptions = Res
End Sub


''' <summary>
''' This is the STD tier Inventory count, written as an Int32 like the rest of the set.
''' </summary>
Public Shared Sub Invoke_CheckLicenseSTDInventoryUserCount(___Instance As IROService, ___Message As IMessage, ___ServerChannelInfo As IServerChannelInfo, ByRef ___oResponseOptions As ResponseOptions)
    Dim Res As ResponseOptions
    Dim Result As Int32 = _
  CType(___Instance, ISmartIMSService).CheckLicenseSTDInventoryUserCount()
    ___Message.InitializeResponseMessage(___ServerChannelInfo, "SmartIMSLibrary", "SmartIMSService", "CheckLicenseSTDInventoryUserCountResponse")
    ___Message.WriteInt32("Result", Result)
    ___Message.FinalizeMessage()
    ___oResponseOptions = Res
End Sub


''' <summary>
''' This is the STD tier Full count, the last of the STD group.
''' </summary>
Public Shared Sub Invoke_CheckLicenseSTDFullUserCount(___Instance As IROService, ___Message As IMessage, ___ServerChannelInfo As IServerChannelInfo, ByRef ___oResponseOptions As ResponseOptions)
    Dim Res As ResponseOptions
    Dim Result As Int32 = _
  CType(___Instance, ISmartIMSService).CheckLicenseSTDFullUserCount()
    ___Message.InitializeResponseMessage(___ServerChannelInfo, "SmartIMSLibrary", "SmartIMSService", "CheckLicenseSTDFullUserCountResponse")
    ___Message.WriteInt32("Result", Result)
    ___Message.FinalizeMessage()
    ___oResponseOptions = Res
End Sub


''' <summary>
''' This is the PRO tier Accounting count, with its own member and response name.
''' </summary>
Public Shared Sub Invoke_CheckLicensePROAccountingUserCount(___Instance As IROService, ___Message As IMessage, ___ServerChannelInfo As IServerChannelInfo, ByRef ___oResponseOptions As ResponseOptions)
    Dim Res As ResponseOptions
    Dim Result As Int32 = _
  CType(___Instance, ISmartIMSService).CheckLicensePROAccountingUserCount()
    ___Message.InitializeResponseMessage(___ServerChannelInfo, "SmartIMSLibrary", "SmartIMSService", "CheckLicensePROAccountingUserCountResponse")
    ___Message.WriteInt32("Result", Result)
    ___Message.FinalizeMessage()
    ___oResponseOptions = Res
End Sub


''' <summary>
''' This is the PRO tier Inventory count.
''' </summary>
Public Shared Sub Invoke_CheckLicensePROInventoryUserCount(___Instance As IROService, ___Message As IMessage, ___ServerChannelInfo As IServerChannelInfo, ByRef ___oResponseOptions As ResponseOptions)
    Dim Res As ResponseOptions
    Dim Result As Int32 = _
  CType(___Instance, ISmartIMSService).CheckLicensePROInventoryUserCount()
    ___Message.InitializeResponseMessage(___ServerChannelInfo, "SmartIMSLibrary", "SmartIMSService", "CheckLicensePROInventoryUserCountResponse")
    ___Message.WriteInt32("Result", Result)
    ___Message.FinalizeMessage()
    ___oResponseOptions = Res
End Sub


''' <summary>
''' This is the PRO tier Full count, the last of the PRO group.
''' </summary>
Public Shared Sub Invoke_CheckLicensePROFullUserCount(___Instance As IROService, ___Message As IMessage, ___ServerChannelInfo As IServerChannelInfo, ByRef ___oResponseOptions As ResponseOptions)
    Dim Res As ResponseOptions
    Dim Result As Int32 = _
  CType(___Instance, ISmartIMSService).CheckLicensePROFullUserCount()
    ___Message.InitializeResponseMessage(___ServerChannelInfo, "SmartIMSLibrary", "SmartIMSService", "CheckLicensePROFullUserCountResponse")
    ___Message.WriteInt32("Result", Result)
    ___Message.FinalizeMessage()
    ___oResponseOptions = Res
End Sub


''' <summary>
''' This is the ENT tier Accounting count.
''' </summary>
Public Shared Sub Invoke_CheckLicenseENTAccountingUserCount(___Instance As IROService, ___Message As IMessage, ___ServerChannelInfo As IServerChannelInfo, ByRef ___oResponseOptions As ResponseOptions)
    Dim Res As ResponseOptions
    Dim Result As Int32 = _
  CType(___Instance, ISmartIMSService).CheckLicenseENTAccountingUserCount()
    ___Message.InitializeResponseMessage(___ServerChannelInfo, "SmartIMSLibrary", "SmartIMSService", "CheckLicenseENTAccountingUserCountResponse")
    ___Message.WriteInt32("Result", Result)
    ___Message.FinalizeMessage()
    ___oResponseOptions = Res
End Sub


''' <summary>
''' This is the ENT tier Inventory count.
''' </summary>
Public Shared Sub Invoke_CheckLicenseENTInventoryUserCount(___Instance As IROService, ___Message As IMessage, ___ServerChannelInfo As IServerChannelInfo, ByRef ___oResponseOptions As ResponseOptions)
    Dim Res As ResponseOptions
    Dim Result As Int32 = _
  CType(___Instance, ISmartIMSService).CheckLicenseENTInventoryUserCount()
    ___Message.InitializeResponseMessage(___ServerChannelInfo, "SmartIMSLibrary", "SmartIMSService", "CheckLicenseENTInventoryUserCountResponse")
    ___Message.WriteInt32("Result", Result)
    ___Message.FinalizeMessage()
    ___oResponseOptions = Res
End Sub


''' <summary>
''' This is the ENT tier Full count, the ninth and last of the set. Like the others, it is passed
''' through unchanged.
''' </summary>
Public Shared Sub Invoke_CheckLicenseENTFullUserCount(___Instance As IROService, ___Message As IMessage, ___ServerChannelInfo As IServerChannelInfo, ByRef ___oResponseOptions As ResponseOptions)
    Dim Res As ResponseOptions
    Dim Result As Int32 = _
  CType(___Instance, ISmartIMSService).CheckLicenseENTFullUserCount()
    ___Message.InitializeResponseMessage(___ServerChannelInfo, "SmartIMSLibrary", "SmartIMSService", "CheckLicenseENTFullUserCountResponse")
    ___Message.WriteInt32("Result", Result)
    ___Message.FinalizeMessage()
    ___oResponseOptions = Res
End Sub


''' <summary>
''' The Allow calls from here on return one Boolean flag each and read no input.
''' </summary>
Public Shared Sub Invoke_CheckProductAllow_Stock_Matrix(___Instance As IROService, ___Message As IMessage, ___ServerChannelInfo As IServerChannelInfo, ByRef ___oResponseOptions As ResponseOptions)
    Dim Res As ResponseOptions
    ' The stock matrix flag is returned on its own, with nothing derived from any other flag.
    Dim Result As Boolean = _
  CType(___Instance, ISmartIMSService).CheckProductAllow_Stock_Matrix()
    ___Message.InitializeResponseMessage(___ServerChannelInfo, "SmartIMSLibrary", "SmartIMSService", "CheckProductAllow_Stock_MatrixResponse")
    ___Message.WriteBoolean("Result", Result)
    ___Message.FinalizeMessage()
    ___oResponseOptions = Res
End Sub


''' <summary>
''' This parameterless flag has the same shape as the stock matrix flag above.
''' </summary>
Public Shared Sub Invoke_CheckProductAllow_Serial_Number(___Instance As IROService, ___Message As IMessage, ___ServerChannelInfo As IServerChannelInfo, ByRef ___oResponseOptions As ResponseOptions)
    Dim Res As ResponseOptions
    Dim Result As Boolean = _
  CType(___Instance, ISmartIMSService).CheckProductAllow_Serial_Number()
    ___Message.InitializeResponseMessage(___ServerChannelInfo, "SmartIMSLibrary", "SmartIMSService", "CheckProductAllow_Serial_NumberResponse")
    ___Message.WriteBoolean("Result", Result)
    ___Message.FinalizeMessage()
    ___oResponseOptions = Res
End Sub


''' <summary>
''' This flag is also fetched independently, with its own response name.
''' </summary>
Public Shared Sub Invoke_CheckProductAllow_Subsidiary_Company(___Instance As IROService, ___Message As IMessage, ___ServerChannelInfo As IServerChannelInfo, ByRef ___oResponseOptions As ResponseOptions)
    Dim Res As ResponseOptions
    Dim Result As Boolean = _
  CType(___Instance, ISmartIMSService).CheckProductAllow_Subsidiary_Company()
    ___Message.InitializeResponseMessage(___ServerChannelInfo, "SmartIMSLibrary", "SmartIMSService", "CheckProductAllow_Subsidiary_CompanyResponse")
    ___Message.WriteBoolean("Result", Result)
    ___Message.FinalizeMessage()
    ___oResponseOptions = Res
End Sub


''' <summary>
''' The purchase group control flag is separate from the purchase request control flag below. A
''' client that needs both makes two calls.
''' </summary>
Public Shared Sub Invoke_CheckProductAllow_PurchaseGroupControl(___Instance As IROService, ___Message As IMessage, ___ServerChannelInfo As IServerChannelInfo, ByRef ___oResponseOptions As ResponseOptions)
    Dim Res As ResponseOptions
    Dim Result As Boolean = _
  CType(___Instance, ISmartIMSService).CheckProductAllow_PurchaseGroupControl()
    ___Message.InitializeResponseMessage(___ServerChannelInfo, "SmartIMSLibrary", "SmartIMSService", "CheckProductAllow_PurchaseGroupControlResponse")
    ___Message.WriteBoolean("Result", Result)
    ___Message.FinalizeMessage()
    ___oResponseOptions = Res
End Sub


''' <summary>
''' This is the purchase request control flag, which is not combined with the purchase group flag in
''' this method.
''' </summary>
Public Shared Sub Invoke_CheckProductAllow_PurchaseRequestControl(___Instance As IROService, ___Message As IMessage, ___ServerChannelInfo As IServerChannelInfo, ByRef ___oResponseOptions As ResponseOptions)
    Dim Res As ResponseOptions
    Dim Result As Boolean = _
  CType(___Instance, ISmartIMSService).CheckProductAllow_PurchaseRequestControl()
    ___Message.InitializeResponseMessage(___ServerChannelInfo, "SmartIMSLibrary", "SmartIMSService", "CheckProductAllow_PurchaseRequestControlResponse")
    ___Message.WriteBoolean("Result", Result)
    ___Message.FinalizeMessage()
    ___oResponseOptions = Res
End Sub


''' <summary>
''' The location control flag is returned as the service gives it.
''' </summary>
Public Shared Sub Invoke_CheckProductAllow_LocationControl(___Instance As IROService, ___Message As IMessage, ___ServerChannelInfo As IServerChannelInfo, ByRef ___oResponseOptions As ResponseOptions)
    Dim Res As ResponseOptions
    Dim Result As Boolean = _
  CType(___Instance, ISmartIMSService).CheckProductAllow_LocationControl()
    ___Message.InitializeResponseMessage(___ServerChannelInfo, "SmartIMSLibrary", "SmartIMSService", "CheckProductAllow_LocationControlResponse")
    ___Message.WriteBoolean("Result", Result)
    ___Message.FinalizeMessage()
    ___oResponseOptions = Res
End Sub


''' <summary>
''' This is the advanced multi-currency flag, with the same parameterless Boolean shape as the flags
''' above.
''' </summary>
Public Shared Sub Invoke_CheckProductAllow_AdvanceMultiCurrency(___Instance As IROService, ___Message As IMessage, ___ServerChannelInfo As IServerChannelInfo, ByRef ___oResponseOptions As ResponseOptions)
    Dim Res As ResponseOptions
    Dim Result As Boolean = _
  CType(___Instance, ISmartIMSService).CheckProductAllow_AdvanceMultiCurrency()
    ___Message.InitializeResponseMessage(___ServerChannelInfo, "SmartIMSLibrary", "SmartIMSService", "CheckProductAllow_AdvanceMultiCurrencyResponse")
    ___Message.WriteBoolean("Result", Result)
    ___Message.FinalizeMessage()
    ___oResponseOptions = Res
End Sub


''' <summary>
''' Marketplace flags. Each channel has its own call and its own response name.
''' </summary>
Public Shared Sub Invoke_CheckProductAllow_MarketplaceShopify(___Instance As IROService, ___Message As IMessage, ___ServerChannelInfo As IServerChannelInfo, ByRef ___oResponseOptions As ResponseOptions)
    Dim Res As ResponseOptions
    ' This marketplace flag is returned on its own. No Allow flag here depends on another.
    Dim Result As Boolean = _
  CType(___Instance, ISmartIMSService).CheckProductAllow_MarketplaceShopify()
    ___Message.InitializeResponseMessage(___ServerChannelInfo, "SmartIMSLibrary", "SmartIMSService", "CheckProductAllow_MarketplaceShopifyResponse")
    ___Message.WriteBoolean("Result", Result)
    ___Message.FinalizeMessage()
    ___oResponseOptions = Res
End Sub


''' <summary>
''' This is another marketplace channel flag, with its own member and response name.
''' </summary>
Public Shared Sub Invoke_CheckProductAllow_MarketplaceSmartShoppe(___Instance As IROService, ___Message As IMessage, ___ServerChannelInfo As IServerChannelInfo, ByRef ___oResponseOptions As ResponseOptions)
    Dim Res As ResponseOptions
    Dim Result As Boolean = _
  CType(___Instance, ISmartIMSService).CheckProductAllow_MarketplaceSmartShoppe()
    ___Message.InitializeResponseMessage(___ServerChannelInfo, "SmartIMSLibrary", "SmartIMSService", "CheckProductAllow_MarketplaceSmartShoppeResponse")
    ___Message.WriteBoolean("Result", Result)
    ___Message.FinalizeMessage()
    ___oResponseOptions = Res
End Sub


''' <summary>
''' This marketplace flag follows the same parameterless Boolean shape.
''' </summary>
Public Shared Sub Invoke_CheckProductAllow_MarketplaceLazada(___Instance As IROService, ___Message As IMessage, ___ServerChannelInfo As IServerChannelInfo, ByRef ___oResponseOptions As ResponseOptions)
    Dim Res As ResponseOptions
    Dim Result As Boolean = _
  CType(___Instance, ISmartIMSService).CheckProductAllow_MarketplaceLazada()
    ___Message.InitializeResponseMessage(___ServerChannelInfo, "SmartIMSLibrary", "SmartIMSService", "CheckProductAllow_MarketplaceLazadaResponse")
    ___Message.WriteBoolean("Result", Result)
    ___Message.FinalizeMessage()
    ___oResponseOptions = Res
End Sub


''' <summary>
''' This marketplace flag is fetched independently of the other channels.
''' </summary>
Public Shared Sub Invoke_CheckProductAllow_MarketplaceShopee(___Instance As IROService, ___Message As IMessage, ___ServerChannelInfo As IServerChannelInfo, ByRef ___oResponseOptions As ResponseOptions)
    Dim Res As ResponseOptions
    Dim Result As Boolean = _
  CType(___Instance, ISmartIMSService).CheckProductAllow_MarketplaceShopee()
    ___Message.InitializeResponseMessage(___ServerChannelInfo, "SmartIMSLibrary", "SmartIMSService", "CheckProductAllow_MarketplaceShopeeResponse")
    ___Message.WriteBoolean("Result", Result)
    ___Message.FinalizeMessage()
    ___oResponseOptions = Res
End Sub


''' <summary>
''' This marketplace flag is written with WriteBoolean like the rest.
''' </summary>
Public Shared Sub Invoke_CheckProductAllow_Marketplace11Street(___Instance As IROService, ___Message As IMessage, ___ServerChannelInfo As IServerChannelInfo, ByRef ___oResponseOptions As ResponseOptions)
    Dim Res As ResponseOptions
    Dim Result As Boolean = _
  CType(___Instance, ISmartIMSService).CheckProductAllow_Marketplace11Street()
    ___Message.InitializeResponseMessage(___ServerChannelInfo, "SmartIMSLibrary", "SmartIMSService", "CheckProductAllow_Marketplace11StreetResponse")
    ___Message.WriteBoolean("Result", Result)
    ___Message.FinalizeMessage()
    ___oResponseOptions = Res
End Sub


''' <summary>
''' This marketplace flag has the same shape, and its response name is built from the member name.
''' </summary>
Public Shared Sub Invoke_CheckProductAllow_MarketplaceSiteGiant(___Instance As IROService, ___Message As IMessage, ___ServerChannelInfo As IServerChannelInfo, ByRef ___oResponseOptions As ResponseOptions)
    Dim Res As ResponseOptions
    Dim Result As Boolean = _
  CType(___Instance, ISmartIMSService).CheckProductAllow_MarketplaceSiteGiant()
    ___Message.InitializeResponseMessage(___ServerChannelInfo, "SmartIMSLibrary", "SmartIMSService", "CheckProductAllow_MarketplaceSiteGiantResponse")
    ___Message.WriteBoolean("Result", Result)
    ___Message.FinalizeMessage()
    ___oResponseOptions = Res
End Sub


''' <summary>
''' The online store marketplace flag is separate from the DynaMod Online_Store expiry and store
''' count calls further down.
''' </summary>
Public Shared Sub Invoke_CheckProductAllow_MarketplaceOnlineStore(___Instance As IROService, ___Message As IMessage, ___ServerChannelInfo As IServerChannelInfo, ByRef ___oResponseOptions As ResponseOptions)
    Dim Res As ResponseOptions
    Dim Result As Boolean = _
  CType(___Instance, ISmartIMSService).CheckProductAllow_MarketplaceOnlineStore()
    ___Message.InitializeResponseMessage(___ServerChannelInfo, "SmartIMSLibrary", "SmartIMSService", "CheckProductAllow_MarketplaceOnlineStoreResponse")
    ___Message.WriteBoolean("Result", Result)
    ___Message.FinalizeMessage()
    ___oResponseOptions = Res
End Sub


''' <summary>
''' The Shoppe2Go Basic, Plus and Premium flags are three separate calls, and none of them is
''' derived from another here.
''' </summary>
Public Shared Sub Invoke_CheckProductAllow_MarketplaceShoppe2GoBasic(___Instance As IROService, ___Message As IMessage, ___ServerChannelInfo As IServerChannelInfo, ByRef ___oResponseOptions As ResponseOptions)
    Dim Res As ResponseOptions
    ' This is the Basic tier flag. A client that needs all three tiers makes three calls.
    Dim Result As Boolean = _
  CType(___Instance, ISmartIMSService).CheckProductAllow_MarketplaceShoppe2GoBasic()
    ___Message.InitializeResponseMessage(___ServerChannelInfo, "SmartIMSLibrary", "SmartIMSService", "CheckProductAllow_MarketplaceShoppe2GoBasicResponse")
    ___Message.WriteBoolean("Result", Result)
    ___Message.FinalizeMessage()
    ___oResponseOptions = Res
End Sub


''' <summary>
''' This is the Plus tier flag, fetched on its own.
''' </summary>
Public Shared Sub Invoke_CheckProductAllow_MarketplaceShoppe2GoPlus(___Instance As IROService, ___Message As IMessage, ___ServerChannelInfo As IServerChannelInfo, ByRef ___oResponseOptions As ResponseOptions)
    Dim Res As ResponseOptions
    Dim Result As Boolean = _
  CType(___Instance, ISmartIMSService).CheckProductAllow_MarketplaceShoppe2GoPlus()
    ___Message.InitializeResponseMessage(___ServerChannelInfo, "SmartIMSLibrary", "SmartIMSService", "CheckProductAllow_MarketplaceShoppe2GoPlusResponse")
    ___Message.WriteBoolean("Result", Result)
    ___Message.FinalizeMessage()
    ___oResponseOptions = Res
End Sub


''' <summary>
''' This is the Premium tier flag, the last of the three.
''' </summary>
Public Shared Sub Invoke_CheckProductAllow_MarketplaceShoppe2GoPremium(___Instance As IROService, ___Message As IMessage, ___ServerChannelInfo As IServerChannelInfo, ByRef ___oResponseOptions As ResponseOptions)
    Dim Res As ResponseOptions
    Dim Result As Boolean = _
  CType(___Instance, ISmartIMSService).CheckProductAllow_MarketplaceShoppe2GoPremium()
    ___Message.InitializeResponseMessage(___ServerChannelInfo, "SmartIMSLibrary", "SmartIMSService", "CheckProductAllow_MarketplaceShoppe2GoPremiumResponse")
    ___Message.WriteBoolean("Result", Result)
    ___Message.FinalizeMessage()
    ___oResponseOptions = Res
End Sub


''' <summary>
''' DatabaseFileName and ErrorMessage are ByRef outputs that start as Nothing and are written after
''' Result, in this order. BackupDatabase traps its own errors, so a failure reaches the client as
''' Result False plus ErrorMessage, not as an exception.
''' </summary>
Public Shared Sub Invoke_BackupDatabase(___Instance As IROService, ___Message As IMessage, ___ServerChannelInfo As IServerChannelInfo, ByRef ___oResponseOptions As ResponseOptions)
    Dim Res As ResponseOptions
    ' ConnectionName is read as Ansi.
    Dim ConnectionName As String = ___Message.ReadAnsiString("ConnectionName")
    ' Result is assigned by the call below, which also fills DatabaseFileName and ErrorMessage.
    Dim Result As Boolean
    ' Because this output starts as Nothing, Nothing is the value written if BackupDatabase leaves
    ' it unset.
    Dim DatabaseFileName As String = Nothing
    Dim ErrorMessage As String = Nothing
    ' The call runs before the response begins, so both outputs are final by the time they are
    ' written.
    Result = _
  CType(___Instance, ISmartIMSService).BackupDatabase(ConnectionName, DatabaseFileName, ErrorMessage)
    ___Message.InitializeResponseMessage(___ServerChannelInfo, "SmartIMSLibrary", "SmartIMSService", "BackupDatabaseResponse")
    ' The fields are written in the order Result, DatabaseFileName, ErrorMessage, and the client
    ' proxy reads them back in that order.
    ___Message.WriteBoolean("Result", Result)
    ' The backup file name is returned so the client can find the file in DatabaseBackupDirectory.
    ___Message.WriteAnsiString("DatabaseFileName", DatabaseFileName)
    ' ErrorMessage is written on success as well as on failure. Its value is whatever
    ' BackupDatabase left in it.
    ___Message.WriteAnsiString("ErrorMessage", ErrorMessage)
    ___Message.FinalizeMessage()
    ___oResponseOptions = Res
End Sub


''' <summary>
''' DatabaseBackupDirectory is called as a method. The folder path is returned as Ansi, so
''' characters outside the code page do not arrive intact.
''' </summary>
Public Shared Sub Invoke_DatabaseBackupDirectory(___Instance As IROService, ___Message As IMessage, ___ServerChannelInfo As IServerChannelInfo, ByRef ___oResponseOptions As ResponseOptions)
    Dim Res As ResponseOptions
    ' No inputs are read. The folder path comes straight from the service.
    Dim Result As String = _
  CType(___Instance, ISmartIMSService).DatabaseBackupDirectory()
    ___Message.InitializeResponseMessage(___ServerChannelInfo, "SmartIMSLibrary", "SmartIMSService", "DatabaseBackupDirectoryResponse")
    ___Message.WriteAnsiString("Result", Result)
    ___Message.FinalizeMessage()
    ___oResponseOptions = Res
End Sub


''' <summary>
''' Progress is a plain Int32. Its scale is set by the service.
''' </summary>
Public Shared Sub Invoke_DatabaseBackupProgress(___Instance As IROService, ___Message As IMessage, ___ServerChannelInfo As IServerChannelInfo, ByRef ___oResponseOptions As ResponseOptions)
    Dim Res As ResponseOptions
    ' Each request fetches a new value from DatabaseBackupProgress, and nothing is cached in this
    ' method, so a client that polls sees the service's value at the time of each call.
    Dim Result As Int32 = _
  CType(___Instance, ISmartIMSService).DatabaseBackupProgress()
    ___Message.InitializeResponseMessage(___ServerChannelInfo, "SmartIMSLibrary", "SmartIMSService", "DatabaseBackupProgressResponse")
    ___Message.WriteInt32("Result", Result)
    ___Message.FinalizeMessage()
    ___oResponseOptions = Res
End Sub


''' <summary>
''' The TDynamodLicenseInfo built by GetDynamodLicenseInfo is written as one complex value and then
''' disposed.
''' </summary>
Public Shared Sub Invoke_GetDynamodLicenseInfo(___Instance As IROService, ___Message As IMessage, ___ServerChannelInfo As IServerChannelInfo, ByRef ___oResponseOptions As ResponseOptions)
    Dim Res As ResponseOptions
    Dim ___ROres As ObjectDisposer = New ObjectDisposer(1)
    Try
        ' One complex value holds what many separate Check calls would otherwise return, which
        ' saves a client several round trips.
        Dim Result As TDynamodLicenseInfo = _
      CType(___Instance, ISmartIMSService).GetDynamodLicenseInfo()
        ___ROres.Add(Result)
        ___Message.InitializeResponseMessage(___ServerChannelInfo, "SmartIMSLibrary", "SmartIMSService", "GetDynamodLicenseInfoResponse")
        ' The value is written with its exact type TDynamodLicenseInfo, which the client must
        ' expect for this field.
        ___Message.Write("Result", Result, GetType(TDynamodLicenseInfo), StreamingFormat.Default)
        ___Message.FinalizeMessage()
        ___oResponseOptions = Res
    Finally
        ___ROres.Dispose()
    End Try
End Sub


''' <summary>
''' The DynaMod calls come in pairs: an expiry date and a store count per module, each its own call.
''' </summary>
Public Shared Sub Invoke_CheckDynaMod_MarketPlace_ExpiryDate(___Instance As IROService, ___Message As IMessage, ___ServerChannelInfo As IServerChannelInfo, ByRef ___oResponseOptions As ResponseOptions)
    Dim Res As ResponseOptions
    ' This is the expiry date for the MarketPlace module. Its store count is a separate call.
    Dim Result As Date = _
  CType(___Instance, ISmartIMSService).CheckDynaMod_MarketPlace_ExpiryDate()
    ___Message.InitializeResponseMessage(___ServerChannelInfo, "SmartIMSLibrary", "SmartIMSService", "CheckDynaMod_MarketPlace_ExpiryDateResponse")
    ___Message.WriteDateTime("Result", Result)
    ___Message.FinalizeMessage()
    ___oResponseOptions = Res
End Sub


''' <summary>
''' This is the store count for the MarketPlace module, written unchanged as an Int32.
''' </summary>
Public Shared Sub Invoke_CheckDynaMod_MarketPlace_StoreCount(___Instance As IROService, ___Message As IMessage, ___ServerChannelInfo As IServerChannelInfo, ByRef ___oResponseOptions As ResponseOptions)
    Dim Res As ResponseOptions
    Dim Result As Int32 = _
  CType(___Instance, ISmartIMSService).CheckDynaMod_MarketPlace_StoreCount()
    ___Message.InitializeResponseMessage(___ServerChannelInfo, "SmartIMSLibrary", "SmartIMSService", "CheckDynaMod_MarketPlace_StoreCountResponse")
    ___Message.WriteInt32("Result", Result)
    ___Message.FinalizeMessage()
    ___oResponseOptions = Res
End Sub


''' <summary>
''' This is the expiry date for the Online_Store module, written through WriteDateTime.
''' </summary>
Public Shared Sub Invoke_CheckDynaMod_Online_Store_ExpiryDate(___Instance As IROService, ___Message As IMessage, ___ServerChannelInfo As IServerChannelInfo, ByRef ___oResponseOptions As ResponseOptions)
    Dim Res As ResponseOptions
    Dim Result As Date = _
  CType(___Instance, ISmartIMSService).CheckDynaMod_Online_Store_ExpiryDate()
    ___Message.InitializeResponseMessage(___ServerChannelInfo, "SmartIMSLibrary", "SmartIMSService", "CheckDynaMod_Online_Store_ExpiryDateResponse")
    ___Message.WriteDateTime("Result", Result)
    ___Message.FinalizeMessage()
    ___oResponseOptions = Res
End Sub


''' <summary>
''' This is the store count for the Online_Store module, separate from its expiry date.
''' </summary>
Public Shared Sub Invoke_CheckDynaMod_Online_Store_StoreCount(___Instance As IROService, ___Message As IMessage, ___ServerChannelInfo As IServerChannelInfo, ByRef ___oResponseOptions As ResponseOptions)
    Dim Res As ResponseOptions
    Dim Result As Int32 = _
  CType(___Instance, ISmartIMSService).CheckDynaMod_Online_Store_StoreCount()
    ___Message.InitializeResponseMessage(___ServerChannelInfo, "SmartIMSLibrary", "SmartIMSService", "CheckDynaMod_Online_Store_StoreCountResponse")
    ___Message.WriteInt32("Result", Result)
    ___Message.FinalizeMessage()
    ___oResponseOptions = Res
End Sub


''' <summary>
''' A Boolean flag with no input.
''' </summary>
Public Shared Sub Invoke_CheckShowLicenseInfo(___Instance As IROService, ___Message As IMessage, ___ServerChannelInfo As IServerChannelInfo, ByRef ___oResponseOptions As ResponseOptions)
    Dim Res As ResponseOptions
    ' The display flag is returned as the service gives it, with nothing derived here.
    Dim Result As Boolean = _
  CType(___Instance, ISmartIMSService).CheckShowLicenseInfo()
    ___Message.InitializeResponseMessage(___ServerChannelInfo, "SmartIMSLibrary", "SmartIMSService", "CheckShowLicenseInfoResponse")
    ___Message.WriteBoolean("Result", Result)
    ___Message.FinalizeMessage()
    ___oResponseOptions = Res
End Sub


''' <summary>
''' The integration calls come in pairs: an Allow flag, then an expiry date written through
''' WriteDateTime.
''' </summary>
Public Shared Sub Invoke_CheckProductAllow_Adidas_Integration(___Instance As IROService, ___Message As IMessage, ___ServerChannelInfo As IServerChannelInfo, ByRef ___oResponseOptions As ResponseOptions)
    Dim Res As ResponseOptions
    ' This integration's Allow flag is returned alone. Its expiry date is the next call.
    Dim Result As Boolean = _
  CType(___Instance, ISmartIMSService).CheckProductAllow_Adidas_Integration()
    ___Message.InitializeResponseMessage(___ServerChannelInfo, "SmartIMSLibrary", "SmartIMSService", "CheckProductAllow_Adidas_IntegrationResponse")
    ___Message.WriteBoolean("Result", Result)
    ___Message.FinalizeMessage()
    ___oResponseOptions = Res
End Sub


''' <summary>
''' This is the expiry date paired with the integration flag above. It is not checked against that
''' flag.
''' </summary>
Public Shared Sub Invoke_CheckProductAllow_Adidas_Integration_Expiry_Date(___Instance As IROService, ___Message As IMessage, ___ServerChannelInfo As IServerChannelInfo, ByRef ___oResponseOptions As ResponseOptions)
    Dim Res As ResponseOptions
    Dim Result As Date = _
  CType(___Instance, ISmartIMSService).CheckProductAllow_Adidas_Integration_Expiry_Date()
    ___Message.InitializeResponseMessage(___ServerChannelInfo, "SmartIMSLibrary", "SmartIMSService", "CheckProductAllow_Adidas_Integration_Expiry_DateResponse")
    ___Message.WriteDateTime("Result", Result)
    ___Message.FinalizeMessage()
    ___oResponseOptions = Res
End Sub


''' <summary>
''' This integration flag has the same shape as the previous pair.
''' </summary>
Public Shared Sub Invoke_CheckProductAllow_Karl_Lagerfeld_Integration(___Instance As IROService, ___Message As IMessage, ___ServerChannelInfo As IServerChannelInfo, ByRef ___oResponseOptions As ResponseOptions)
    Dim Res As ResponseOptions
    Dim Result As Boolean = _
  CType(___Instance, ISmartIMSService).CheckProductAllow_Karl_Lagerfeld_Integration()
    ___Message.InitializeResponseMessage(___ServerChannelInfo, "SmartIMSLibrary", "SmartIMSService", "CheckProductAllow_Karl_Lagerfeld_IntegrationResponse")
    ___Message.WriteBoolean("Result", Result)
    ___Message.FinalizeMessage()
    ___oResponseOptions = Res
End Sub


''' <summary>
''' This is the expiry date for the integration above, written without conversion.
''' </summary>
Public Shared Sub Invoke_CheckProductAllow_Karl_Lagerfeld_Integration_Expiry_Date(___Instance As IROService, ___Message As IMessage, ___ServerChannelInfo As IServerChannelInfo, ByRef ___oResponseOptions As ResponseOptions)
    Dim Res As ResponseOptions
    Dim Result As Date = _
  CType(___Instance, ISmartIMSService).CheckProductAllow_Karl_Lagerfeld_Integration_Expiry_Date()
    ___Message.InitializeResponseMessage(___ServerChannelInfo, "SmartIMSLibrary", "SmartIMSService", "CheckProductAllow_Karl_Lagerfeld_Integration_Expiry_DateResponse")
    ___Message.WriteDateTime("Result", Result)
    ___Message.FinalizeMessage()
    ___oResponseOptions = Res
End Sub


''' <summary>
''' This integration flag is fetched on its own.
''' </summary>
Public Shared Sub Invoke_CheckProductAllow_i_Bank_Integration(___Instance As IROService, ___Message As IMessage, ___ServerChannelInfo As IServerChannelInfo, ByRef ___oResponseOptions As ResponseOptions)
    Dim Res As ResponseOptions
    Dim Result As Boolean = _
  CType(___Instance, ISmartIMSService).CheckProductAllow_i_Bank_Integration()
    ___Message.InitializeResponseMessage(___ServerChannelInfo, "SmartIMSLibrary", "SmartIMSService", "CheckProductAllow_i_Bank_IntegrationResponse")
    ___Message.WriteBoolean("Result", Result)
    ___Message.FinalizeMessage()
    ___oResponseOptions = Res
End Sub


''' <summary>
''' This is the expiry date paired with the integration flag above.
''' </summary>
Public Shared Sub Invoke_CheckProductAllow_i_Bank_Integration_Expiry_Date(___Instance As IROService, ___Message As IMessage, ___ServerChannelInfo As IServerChannelInfo, ByRef ___oResponseOptions As ResponseOptions)
    Dim Res As ResponseOptions
    Dim Result As Date = _
  CType(___Instance, ISmartIMSService).CheckProductAllow_i_Bank_Integration_Expiry_Date()
    ___Message.InitializeResponseMessage(___ServerChannelInfo, "SmartIMSLibrary", "SmartIMSService", "CheckProductAllow_i_Bank_Integration_Expiry_DateResponse")
    ___Message.WriteDateTime("Result", Result)
    ___Message.FinalizeMessage()
    ___oResponseOptions = Res
End Sub


''' <summary>
''' This integration flag opens another flag-and-expiry pair.
''' </summary>
Public Shared Sub Invoke_CheckProductAllow_SQL_Accounting_Integration(___Instance As IROService, ___Message As IMessage, ___ServerChannelInfo As IServerChannelInfo, ByRef ___oResponseOptions As ResponseOptions)
    Dim Res As ResponseOptions
    Dim Result As Boolean = _
  CType(___Instance, ISmartIMSService).CheckProductAllow_SQL_Accounting_Integration()
    ___Message.InitializeResponseMessage(___ServerChannelInfo, "SmartIMSLibrary", "SmartIMSService", "CheckProductAllow_SQL_Accounting_IntegrationResponse")
    ___Message.WriteBoolean("Result", Result)
    ___Message.FinalizeMessage()
    ___oResponseOptions = Res
End Sub


''' <summary>
''' This is the expiry date for the integration above. The flag and the date are never combined
''' here.
''' </summary>
Public Shared Sub Invoke_CheckProductAllow_SQL_Accounting_Integration_Expiry_Date(___Instance As IROService, ___Message As IMessage, ___ServerChannelInfo As IServerChannelInfo, ByRef ___oResponseOptions As ResponseOptions)
    Dim Res As ResponseOptions
    Dim Result As Date = _
  CType(___Instance, ISmartIMSService).CheckProductAllow_SQL_Accounting_Integration_Expiry_Date()
    ___Message.InitializeResponseMessage(___ServerChannelInfo, "SmartIMSLibrary", "SmartIMSService", "CheckProductAllow_SQL_Accounting_Integration_Expiry_DateResponse")
    ___Message.WriteDateTime("Result", Result)
    ___Message.FinalizeMessage()
    ___oResponseOptions = Res
End Sub


''' <summary>
''' This integration flag is returned as a plain Boolean.
''' </summary>
Public Shared Sub Invoke_CheckProductAllow_WMS_BCS_Integration(___Instance As IROService, ___Message As IMessage, ___ServerChannelInfo As IServerChannelInfo, ByRef ___oResponseOptions As ResponseOptions)
    Dim Res As ResponseOptions
    Dim Result As Boolean = _
  CType(___Instance, ISmartIMSService).CheckProductAllow_WMS_BCS_Integration()
    ___Message.InitializeResponseMessage(___ServerChannelInfo, "SmartIMSLibrary", "SmartIMSService", "CheckProductAllow_WMS_BCS_IntegrationResponse")
    ___Message.WriteBoolean("Result", Result)
    ___Message.FinalizeMessage()
    ___oResponseOptions = Res
End Sub


''' <summary>
''' This is the expiry date for the integration above.
''' </summary>
Public Shared Sub Invoke_CheckProductAllow_WMS_BCS_Integration_Expiry_Date(___Instance As IROService, ___Message As IMessage, ___ServerChannelInfo As IServerChannelInfo, ByRef ___oResponseOptions As ResponseOptions)
    Dim Res As ResponseOptions
    Dim Result As Date = _
  CType(___Instance, ISmartIMSService).CheckProductAllow_WMS_BCS_Integration_Expiry_Date()
    ___Message.InitializeResponseMessage(___ServerChannelInfo, "SmartIMSLibrary", "SmartIMSService", "CheckProductAllow_WMS_BCS_Integration_Expiry_DateResponse")
    ___Message.WriteDateTime("Result", Result)
    ___Message.FinalizeMessage()
    ___oResponseOptions = Res
End Sub


''' <summary>
''' The Web API flag is fetched on its own.
''' </summary>
Public Shared Sub Invoke_CheckProductAllow_Web_API(___Instance As IROService, ___Message As IMessage, ___ServerChannelInfo As IServerChannelInfo, ByRef ___oResponseOptions As ResponseOptions)
    Dim Res As ResponseOptions
    Dim Result As Boolean = _
  CType(___Instance, ISmartIMSService).CheckProductAllow_Web_API()
    ___Message.InitializeResponseMessage(___ServerChannelInfo, "SmartIMSLibrary", "SmartIMSService", "CheckProductAllow_Web_APIResponse")
    ___Message.WriteBoolean("Result", Result)
    ___Message.FinalizeMessage()
    ___oResponseOptions = Res
End Sub


''' <summary>
''' This is the expiry date paired with the Web API flag.
''' </summary>
Public Shared Sub Invoke_CheckProductAllow_Web_API_Expiry_Date(___Instance As IROService, ___Message As IMessage, ___ServerChannelInfo As IServerChannelInfo, ByRef ___oResponseOptions As ResponseOptions)
    Dim Res As ResponseOptions
    Dim Result As Date = _
  CType(___Instance, ISmartIMSService).CheckProductAllow_Web_API_Expiry_Date()
    ___Message.InitializeResponseMessage(___ServerChannelInfo, "SmartIMSLibrary", "SmartIMSService", "CheckProductAllow_Web_API_Expiry_DateResponse")
    ___Message.WriteDateTime("Result", Result)
    ___Message.FinalizeMessage()
    ___oResponseOptions = Res
End Sub


''' <summary>
''' This integration flag is returned as a plain Boolean.
''' </summary>
Public Shared Sub Invoke_CheckProductAllow_AutoCount_Integration(___Instance As IROService, ___Message As IMessage, ___ServerChannelInfo As IServerChannelInfo, ByRef ___oResponseOptions As ResponseOptions)
    Dim Res As ResponseOptions
    Dim Result As Boolean = _
  CType(___Instance, ISmartIMSService).CheckProductAllow_AutoCount_Integration()
    ___Message.InitializeResponseMessage(___ServerChannelInfo, "SmartIMSLibrary", "SmartIMSService", "CheckProductAllow_AutoCount_IntegrationResponse")
    ___Message.WriteBoolean("Result", Result)
    ___Message.FinalizeMessage()
    ___oResponseOptions = Res
End Sub


''' <summary>
''' This expiry date belongs to the integration above, although its member name leaves out the word
''' Integration.
''' </summary>
Public Shared Sub Invoke_CheckProductAllow_AutoCount_Expiry_Date(___Instance As IROService, ___Message As IMessage, ___ServerChannelInfo As IServerChannelInfo, ByRef ___oResponseOptions As ResponseOptions)
    Dim Res As ResponseOptions
    Dim Result As Date = _
  CType(___Instance, ISmartIMSService).CheckProductAllow_AutoCount_Expiry_Date()
    ___Message.InitializeResponseMessage(___ServerChannelInfo, "SmartIMSLibrary", "SmartIMSService", "CheckProductAllow_AutoCount_Expiry_DateResponse")
    ___Message.WriteDateTime("Result", Result)
    ___Message.FinalizeMessage()
    ___oResponseOptions = Res
End Sub


''' <summary>
''' The batch email flag has no expiry counterpart among these calls.
''' </summary>
Public Shared Sub Invoke_CheckProductAllow_BatchEmail(___Instance As IROService, ___Message As IMessage, ___ServerChannelInfo As IServerChannelInfo, ByRef ___oResponseOptions As ResponseOptions)
    Dim Res As ResponseOptions
    Dim Result As Boolean = _
  CType(___Instance, ISmartIMSService).CheckProductAllow_BatchEmail()
    ___Message.InitializeResponseMessage(___ServerChannelInfo, "SmartIMSLibrary", "SmartIMSService", "CheckProductAllow_BatchEmailResponse")
    ___Message.WriteBoolean("Result", Result)
    ___Message.FinalizeMessage()
    ___oResponseOptions = Res
End Sub


''' <summary>
''' The untiered Business_Intelligence_Plus flag is a separate call from the Standard and Enterprise
''' calls below.
''' </summary>
Public Shared Sub Invoke_CheckProductAllow_Business_Intelligence_Plus(___Instance As IROService, ___Message As IMessage, ___ServerChannelInfo As IServerChannelInfo, ByRef ___oResponseOptions As ResponseOptions)
    Dim Res As ResponseOptions
    ' This flag is not derived from CheckProductAllow_Business_Intelligence. Each is a separate
    ' service member.
    Dim Result As Boolean = _
  CType(___Instance, ISmartIMSService).CheckProductAllow_Business_Intelligence_Plus()
    ___Message.InitializeResponseMessage(___ServerChannelInfo, "SmartIMSLibrary", "SmartIMSService", "CheckProductAllow_Business_Intelligence_PlusResponse")
    ___Message.WriteBoolean("Result", Result)
    ___Message.FinalizeMessage()
    ___oResponseOptions = Res
End Sub


''' <summary>
''' This is the expiry date paired with the untiered Plus flag.
''' </summary>
Public Shared Sub Invoke_CheckProductAllow_Business_Intelligence_Plus_Expiry_Date(___Instance As IROService, ___Message As IMessage, ___ServerChannelInfo As IServerChannelInfo, ByRef ___oResponseOptions As ResponseOptions)
    Dim Res As ResponseOptions
    Dim Result As Date = _
  CType(___Instance, ISmartIMSService).CheckProductAllow_Business_Intelligence_Plus_Expiry_Date()
    ___Message.InitializeResponseMessage(___ServerChannelInfo, "SmartIMSLibrary", "SmartIMSService", "CheckProductAllow_Business_Intelligence_Plus_Expiry_DateResponse")
    ___Message.WriteDateTime("Result", Result)
    ___Message.FinalizeMessage()
    ___oResponseOptions = Res
End Sub


''' <summary>
''' A single flag with no expiry counterpart.
''' </summary>
Public Shared Sub Invoke_CheckProductAllow_PriceBook(___Instance As IROService, ___Message As IMessage, ___ServerChannelInfo As IServerChannelInfo, ByRef ___oResponseOptions As ResponseOptions)
    ' The price book flag sits between the Plus pairs but is unrelated to them here.
    Dim Res As ResponseOptions
    Dim Result As Boolean = _
  CType(___Instance, ISmartIMSService).CheckProductAllow_PriceBook()
    ___Message.InitializeResponseMessage(___ServerChannelInfo, "SmartIMSLibrary", "SmartIMSService", "CheckProductAllow_PriceBookResponse")
    ___Message.WriteBoolean("Result", Result)
    ___Message.FinalizeMessage()
    ___oResponseOptions = Res
End Sub


''' <summary>
''' This is the Standard tier flag for Business_Intelligence_Plus.
''' </summary>
Public Shared Sub Invoke_CheckProductAllow_Business_Intelligence_Plus_Standard(___Instance As IROService, ___Message As IMessage, ___ServerChannelInfo As IServerChannelInfo, ByRef ___oResponseOptions As ResponseOptions)
    Dim Res As ResponseOptions
    Dim Result As Boolean = _
  CType(___Instance, ISmartIMSService).CheckProductAllow_Business_Intelligence_Plus_Standard()
    ___Message.InitializeResponseMessage(___ServerChannelInfo, "SmartIMSLibrary", "SmartIMSService", "CheckProductAllow_Business_Intelligence_Plus_StandardResponse")
    ___Message.WriteBoolean("Result", Result)
    ___Message.FinalizeMessage()
    ___oResponseOptions = Res
End Sub


''' <summary>
''' This is the expiry date for the Standard tier, written through WriteDateTime.
''' </summary>
Public Shared Sub Invoke_CheckProductAllow_Business_Intelligence_Plus_Standard_Expiry_Date(___Instance As IROService, ___Message As IMessage, ___ServerChannelInfo As IServerChannelInfo, ByRef ___oResponseOptions As ResponseOptions)
    Dim Res As ResponseOptions
    Dim Result As Date = _
  CType(___Instance, ISmartIMSService).CheckProductAllow_Business_Intelligence_Plus_Standard_Expiry_Date()
    ___Message.InitializeResponseMessage(___ServerChannelInfo, "SmartIMSLibrary", "SmartIMSService", "CheckProductAllow_Business_Intelligence_Plus_Standard_Expiry_DateResponse")
    ___Message.WriteDateTime("Result", Result)
    ___Message.FinalizeMessage()
    ___oResponseOptions = Res
End Sub


''' <summary>
''' This is the Enterprise tier flag, fetched separately from the Standard tier flag.
''' </summary>
Public Shared Sub Invoke_CheckProductAllow_Business_Intelligence_Plus_Enterprise(___Instance As IROService, ___Message As IMessage, ___ServerChannelInfo As IServerChannelInfo, ByRef ___oResponseOptions As ResponseOptions)
    Dim Res As ResponseOptions
    Dim Result As Boolean = _
  CType(___Instance, ISmartIMSService).CheckProductAllow_Business_Intelligence_Plus_Enterprise()
    ___Message.InitializeResponseMessage(___ServerChannelInfo, "SmartIMSLibrary", "SmartIMSService", "CheckProductAllow_Business_Intelligence_Plus_EnterpriseResponse")
    ___Message.WriteBoolean("Result", Result)
    ___Message.FinalizeMessage()
    ___oResponseOptions = Res
End Sub


''' <summary>
''' This is the expiry date for the Enterprise tier. The last of the Plus dates is passed through
''' unchanged.
''' </summary>
Public Shared Sub Invoke_CheckProductAllow_Business_Intelligence_Plus_Enterprise_Expiry_Date(___Instance As IROService, ___Message As IMessage, ___ServerChannelInfo As IServerChannelInfo, ByRef ___oResponseOptions As ResponseOptions)
    Dim Res As ResponseOptions
    Dim Result As Date = _
  CType(___Instance, ISmartIMSService).CheckProductAllow_Business_Intelligence_Plus_Enterprise_Expiry_Date()
    ___Message.InitializeResponseMessage(___ServerChannelInfo, "SmartIMSLibrary", "SmartIMSService", "CheckProductAllow_Business_Intelligence_Plus_Enterprise_Expiry_DateResponse")
    ___Message.WriteDateTime("Result", Result)
    ___Message.FinalizeMessage()
    ___oResponseOptions = Res
End Sub


''' <summary>
''' Extended_Field has only a flag here, although GetDynamodLicenseInfo carries a type number for
''' it.
''' </summary>
Public Shared Sub Invoke_CheckProductAllow_Extended_Field(___Instance As IROService, ___Message As IMessage, ___ServerChannelInfo As IServerChannelInfo, ByRef ___oResponseOptions As ResponseOptions)
    Dim Res As ResponseOptions
    ' Only the Boolean is written for this module.
    Dim Result As Boolean = _
  CType(___Instance, ISmartIMSService).CheckProductAllow_Extended_Field()
    ___Message.InitializeResponseMessage(___ServerChannelInfo, "SmartIMSLibrary", "SmartIMSService", "CheckProductAllow_Extended_FieldResponse")
    ___Message.WriteBoolean("Result", Result)
    ___Message.FinalizeMessage()
    ___oResponseOptions = Res
End Sub


''' <summary>
''' The next calls are single flags with no matching expiry date.
''' </summary>
Public Shared Sub Invoke_CheckProductAllow_OEM(___Instance As IROService, ___Message As IMessage, ___ServerChannelInfo As IServerChannelInfo, ByRef ___oResponseOptions As ResponseOptions)
    Dim Res As ResponseOptions
    ' The OEM flag is returned as a plain Boolean.
    Dim Result As Boolean = _
  CType(___Instance, ISmartIMSService).CheckProductAllow_OEM()
    ___Message.InitializeResponseMessage(___ServerChannelInfo, "SmartIMSLibrary", "SmartIMSService", "CheckProductAllow_OEMResponse")
    ___Message.WriteBoolean("Result", Result)
    ___Message.FinalizeMessage()
    ___oResponseOptions = Res
End Sub


''' <summary>
''' This serial number flag is separate from CheckProductAllow_Serial_Number, with its own member
''' and response name.
''' </summary>
Public Shared Sub Invoke_CheckProductAllow_SiteGiantERPSerialNumber(___Instance As IROService, ___Message As IMessage, ___ServerChannelInfo As IServerChannelInfo, ByRef ___oResponseOptions As ResponseOptions)
    Dim Res As ResponseOptions
    Dim Result As Boolean = _
  CType(___Instance, ISmartIMSService).CheckProductAllow_SiteGiantERPSerialNumber()
    ___Message.InitializeResponseMessage(___ServerChannelInfo, "SmartIMSLibrary", "SmartIMSService", "CheckProductAllow_SiteGiantERPSerialNumberResponse")
    ___Message.WriteBoolean("Result", Result)
    ___Message.FinalizeMessage()
    ___oResponseOptions = Res
End Sub


''' <summary>
''' The meter reading flag is fetched on its own.
''' </summary>
Public Shared Sub Invoke_CheckProductAllow_Meter_Reading(___Instance As IROService, ___Message As IMessage, ___ServerChannelInfo As IServerChannelInfo, ByRef ___oResponseOptions As ResponseOptions)
    Dim Res As ResponseOptions
    Dim Result As Boolean = _
  CType(___Instance, ISmartIMSService).CheckProductAllow_Meter_Reading()
    ___Message.InitializeResponseMessage(___ServerChannelInfo, "SmartIMSLibrary", "SmartIMSService", "CheckProductAllow_Meter_ReadingResponse")
    ___Message.WriteBoolean("Result", Result)
    ___Message.FinalizeMessage()
    ___oResponseOptions = Res
End Sub


''' <summary>
''' The batch number flag is another plain Boolean.
''' </summary>
Public Shared Sub Invoke_CheckProductAllow_Batch_Number(___Instance As IROService, ___Message As IMessage, ___ServerChannelInfo As IServerChannelInfo, ByRef ___oResponseOptions As ResponseOptions)
    Dim Res As ResponseOptions
    Dim Result As Boolean = _
  CType(___Instance, ISmartIMSService).CheckProductAllow_Batch_Number()
    ___Message.InitializeResponseMessage(___ServerChannelInfo, "SmartIMSLibrary", "SmartIMSService", "CheckProductAllow_Batch_NumberResponse")
    ___Message.WriteBoolean("Result", Result)
    ___Message.FinalizeMessage()
    ___oResponseOptions = Res
End Sub


''' <summary>
''' The workshop flag is returned as the service gives it.
''' </summary>
Public Shared Sub Invoke_CheckProductAllow_Workshop(___Instance As IROService, ___Message As IMessage, ___ServerChannelInfo As IServerChannelInfo, ByRef ___oResponseOptions As ResponseOptions)
    Dim Res As ResponseOptions
    Dim Result As Boolean = _
  CType(___Instance, ISmartIMSService).CheckProductAllow_Workshop()
    ___Message.InitializeResponseMessage(___ServerChannelInfo, "SmartIMSLibrary", "SmartIMSService", "CheckProductAllow_WorkshopResponse")
    ___Message.WriteBoolean("Result", Result)
    ___Message.FinalizeMessage()
    ___oResponseOptions = Res
End Sub


''' <summary>
''' The warranty flag has no matching expiry call here.
''' </summary>
Public Shared Sub Invoke_CheckProductAllow_Warranty(___Instance As IROService, ___Message As IMessage, ___ServerChannelInfo As IServerChannelInfo, ByRef ___oResponseOptions As ResponseOptions)
    Dim Res As ResponseOptions
    Dim Result As Boolean = _
  CType(___Instance, ISmartIMSService).CheckProductAllow_Warranty()
    ___Message.InitializeResponseMessage(___ServerChannelInfo, "SmartIMSLibrary", "SmartIMSService", "CheckProductAllow_WarrantyResponse")
    ___Message.WriteBoolean("Result", Result)
    ___Message.FinalizeMessage()
    ___oResponseOptions = Res
End Sub


''' <summary>
''' The advance cost flag is the last of the single flags.
''' </summary>
Public Shared Sub Invoke_CheckProductAllow_Advance_Cost(___Instance As IROService, ___Message As IMessage, ___ServerChannelInfo As IServerChannelInfo, ByRef ___oResponseOptions As ResponseOptions)
    Dim Res As ResponseOptions
    Dim Result As Boolean = _
  CType(___Instance, ISmartIMSService).CheckProductAllow_Advance_Cost()
    ___Message.InitializeResponseMessage(___ServerChannelInfo, "SmartIMSLibrary", "SmartIMSService", "CheckProductAllow_Advance_CostResponse")
    ___Message.WriteBoolean("Result", Result)
    ___Message.FinalizeMessage()
    ___oResponseOptions = Res
End Sub


''' <summary>
''' The store-count and expiry calls for the SiteGiantERP and O2OECommerce online stores are
''' separate from the plain Online_Store pair above.
''' </summary>
Public Shared Sub Invoke_CheckDynaMod_Online_Store_SiteGiantERP_StoreCount(___Instance As IROService, ___Message As IMessage, ___ServerChannelInfo As IServerChannelInfo, ByRef ___oResponseOptions As ResponseOptions)
    Dim Res As ResponseOptions
    ' This store count belongs to the first of the two store variants. It is written as an Int32
    ' and passed through unchanged.
    Dim Result As Int32 = _
  CType(___Instance, ISmartIMSService).CheckDynaMod_Online_Store_SiteGiantERP_StoreCount()
    ___Message.InitializeResponseMessage(___ServerChannelInfo, "SmartIMSLibrary", "SmartIMSService", "CheckDynaMod_Online_Store_SiteGiantERP_StoreCountResponse")
    ___Message.WriteInt32("Result", Result)
    ___Message.FinalizeMessage()
    ___oResponseOptions = Res
End Sub


''' <summary>
''' This expiry date pairs with the store count above and is written through WriteDateTime.
''' </summary>
Public Shared Sub Invoke_CheckDynaMod_Online_Store_SiteGiantERP_ExpiryDate(___Instance As IROService, ___Message As IMessage, ___ServerChannelInfo As IServerChannelInfo, ByRef ___oResponseOptions As ResponseOptions)
    Dim Res As ResponseOptions
    Dim Result As Date = _
  CType(___Instance, ISmartIMSService).CheckDynaMod_Online_Store_SiteGiantERP_ExpiryDate()
    ___Message.InitializeResponseMessage(___ServerChannelInfo, "SmartIMSLibrary", "SmartIMSService", "CheckDynaMod_Online_Store_SiteGiantERP_ExpiryDateResponse")
    ___Message.WriteDateTime("Result", Result)
    ___Message.FinalizeMessage()
    ___oResponseOptions = Res
End Sub


''' <summary>
''' This store count belongs to the second store variant and is separate from the first.
''' </summary>
Public Shared Sub Invoke_CheckDynaMod_Online_Store_O2OECommerce_StoreCount(___Instance As IROService, ___Message As IMessage, ___ServerChannelInfo As IServerChannelInfo, ByRef ___oResponseOptions As ResponseOptions)
    Dim Res As ResponseOptions
    Dim Result As Int32 = _
  CType(___Instance, ISmartIMSService).CheckDynaMod_Online_Store_O2OECommerce_StoreCount()
    ___Message.InitializeResponseMessage(___ServerChannelInfo, "SmartIMSLibrary", "SmartIMSService", "CheckDynaMod_Online_Store_O2OECommerce_StoreCountResponse")
    ___Message.WriteInt32("Result", Result)
    ___Message.FinalizeMessage()
    ___oResponseOptions = Res
End Sub


''' <summary>
''' This is the expiry date for the second store variant.
''' </summary>
Public Shared Sub Invoke_CheckDynaMod_Online_Store_O2OECommerce_ExpiryDate(___Instance As IROService, ___Message As IMessage, ___ServerChannelInfo As IServerChannelInfo, ByRef ___oResponseOptions As ResponseOptions)
    Dim Res As ResponseOptions
    Dim Result As Date = _
  CType(___Instance, ISmartIMSService).CheckDynaMod_Online_Store_O2OECommerce_ExpiryDate()
    ___Message.InitializeResponseMessage(___ServerChannelInfo, "SmartIMSLibrary", "SmartIMSService", "CheckDynaMod_Online_Store_O2OECommerce_ExpiryDateResponse")
    ___Message.WriteDateTime("Result", Result)
    ___Message.FinalizeMessage()
    ___oResponseOptions = Res
End Sub


''' <summary>
''' The price-checker pair, in the same order of store count, then expiry date.
''' </summary>
Public Shared Sub Invoke_CheckDynaMod_Price_Checker_StoreCount(___Instance As IROService, ___Message As IMessage, ___ServerChannelInfo As IServerChannelInfo, ByRef ___oResponseOptions As ResponseOptions)
    Dim Res As ResponseOptions
    ' This store count is written as an Int32 without any bound.
    Dim Result As Int32 = _
  CType(___Instance, ISmartIMSService).CheckDynaMod_Price_Checker_StoreCount()
    ___Message.InitializeResponseMessage(___ServerChannelInfo, "SmartIMSLibrary", "SmartIMSService", "CheckDynaMod_Price_Checker_StoreCountResponse")
    ___Message.WriteInt32("Result", Result)
    ___Message.FinalizeMessage()
    ___oResponseOptions = Res
End Sub


''' <summary>
''' This is the expiry date for the price checker module.
''' </summary>
Public Shared Sub Invoke_CheckDynaMod_Price_Checker_ExpiryDate(___Instance As IROService, ___Message As IMessage, ___ServerChannelInfo As IServerChannelInfo, ByRef ___oResponseOptions As ResponseOptions)
    Dim Res As ResponseOptions
    Dim Result As Date = _
  CType(___Instance, ISmartIMSService).CheckDynaMod_Price_Checker_ExpiryDate()
    ___Message.InitializeResponseMessage(___ServerChannelInfo, "SmartIMSLibrary", "SmartIMSService", "CheckDynaMod_Price_Checker_ExpiryDateResponse")
    ___Message.WriteDateTime("Result", Result)
    ___Message.FinalizeMessage()
    ___oResponseOptions = Res
End Sub


''' <summary>
''' Passes on the server's local time from GetServerDate with no conversion.
''' </summary>
Public Shared Sub Invoke_GetServerDate(___Instance As IROService, ___Message As IMessage, ___ServerChannelInfo As IServerChannelInfo, ByRef ___oResponseOptions As ResponseOptions)
    Dim Res As ResponseOptions
    ' No inputs are read, so each call simply asks the service for its current value.
    Dim Result As Date = _
  CType(___Instance, ISmartIMSService).GetServerDate()
    ___Message.InitializeResponseMessage(___ServerChannelInfo, "SmartIMSLibrary", "SmartIMSService", "GetServerDateResponse")
    ___Message.WriteDateTime("Result", Result)
    ___Message.FinalizeMessage()
    ___oResponseOptions = Res
End Sub


''' <summary>
''' Takes only aSQLText, as UTF-8. The Binary result is disposed after it is written.
''' </summary>
Public Shared Sub Invoke_CustomSQLGetDataset(___Instance As IROService, ___Message As IMessage, ___ServerChannelInfo As IServerChannelInfo, ByRef ___oResponseOptions As ResponseOptions)
    Dim Res As ResponseOptions
    Dim ___ROres As ObjectDisposer = New ObjectDisposer(1)
    Try
        ' Unlike CustomSQLGetData, this call reads no aIncludeSchema or aMaxRecords, so the SQL
        ' text alone reaches the service.
        Dim aSQLText As String = ___Message.ReadUtf8String("aSQLText")
        Dim Result As Binary = _
      CType(___Instance, ISmartIMSService).CustomSQLGetDataset(aSQLText)
        ___ROres.Add(Result)
        ___Message.InitializeResponseMessage(___ServerChannelInfo, "SmartIMSLibrary", "SmartIMSService", "CustomSQLGetDatasetResponse")
        ' The result uses the same Binary type and default streaming format as CustomSQLGetData.
        ___Message.Write("Result", Result, GetType(Binary), StreamingFormat.Default)
        ___Message.FinalizeMessage()
        ___oResponseOptions = Res
    Finally
        ___ROres.Dispose()
    End Try
End Sub


''' <summary>
''' The XmlNode result is registered for disposal like the other XML results.
''' </summary>
Public Shared Sub Invoke_CheckCompanyInfo(___Instance As IROService, ___Message As IMessage, ___ServerChannelInfo As IServerChannelInfo, ByRef ___oResponseOptions As ResponseOptions)
    Dim Res As ResponseOptions
    Dim ___ROres As ObjectDisposer = New ObjectDisposer(1)
    Try
        ' No inputs are read. The XmlNode comes straight from CheckCompanyInfo.
        Dim Result As XmlNode = _
      CType(___Instance, ISmartIMSService).CheckCompanyInfo()
        ___ROres.Add(Result)
        ___Message.InitializeResponseMessage(___ServerChannelInfo, "SmartIMSLibrary", "SmartIMSService", "CheckCompanyInfoResponse")
        ' The node is written with WriteXml before Finally disposes it, so the disposal never runs
        ' ahead of the write.
        ___Message.WriteXml("Result", Result)
        ___Message.FinalizeMessage()
        ___oResponseOptions = Res
    Finally
        ___ROres.Dispose()
    End Try
End Sub


''' <summary>
''' All 21 inputs are read as Ansi strings in declared order, so buyer names and addresses with
''' characters outside the code page are not carried. EInvoiceIsMalaysian is a string, not a
''' Boolean, and goes through unconverted.
''' </summary>
Public Shared Sub Invoke_DoEInvoiceUpdateBuyerInfo(___Instance As IROService, ___Message As IMessage, ___ServerChannelInfo As IServerChannelInfo, ByRef ___oResponseOptions As ResponseOptions)
    Dim Res As ResponseOptions
    ' DocumentType and DocumentNumber come first and select the document. The nineteen buyer
    ' fields follow in declared order.
    Dim DocumentType As String = ___Message.ReadAnsiString("DocumentType")
    Dim DocumentNumber As String = ___Message.ReadAnsiString("DocumentNumber")
    Dim EInvoiceRegName As String = ___Message.ReadAnsiString("EInvoiceRegName")
    Dim EInvoiceRegTIN As String = ___Message.ReadAnsiString("EInvoiceRegTIN")
    Dim EInvoiceRegNumber As String = ___Message.ReadAnsiString("EInvoiceRegNumber")
    Dim EInvoiceIsMalaysian As String = ___Message.ReadAnsiString("EInvoiceIsMalaysian")
    Dim EInvoiceRegType As String = ___Message.ReadAnsiString("EInvoiceRegType")
    ' The NRIC, PASSPORT, BRN and ARMY numbers are four separate fields, each read whether or not
    ' EInvoiceRegType uses it. This method does not choose among them.
    Dim EInvoiceRegNumber_NRIC As String = ___Message.ReadAnsiString("EInvoiceRegNumber_NRIC")
    Dim EInvoiceRegNumber_PASSPORT As String = ___Message.ReadAnsiString("EInvoiceRegNumber_PASSPORT")
    Dim EInvoiceRegNumber_BRN As String = ___Message.ReadAnsiString("EInvoiceRegNumber_BRN")
    Dim EInvoiceRegNumber_ARMY As String = ___Message.ReadAnsiString("EInvoiceRegNumber_ARMY")
    Dim EInvoiceRegSSTNumber As String = ___Message.ReadAnsiString("EInvoiceRegSSTNumber")
    Dim EInvoiceRegEmail As String = ___Message.ReadAnsiString("EInvoiceRegEmail")
    Dim EInvoiceRegContactNumber As String = ___Message.ReadAnsiString("EInvoiceRegContactNumber")
    ' The three address lines are read in the order 0, 1, 2 and passed on in that same order.
    Dim EInvoiceAddressLine0 As String = ___Message.ReadAnsiString("EInvoiceAddressLine0")
    Dim EInvoiceAddressLine1 As String = ___Message.ReadAnsiString("EInvoiceAddressLine1")
    Dim EInvoiceAddressLine2 As String = ___Message.ReadAnsiString("EInvoiceAddressLine2")
    Dim EInvoiceAddressPostalZone As String = ___Message.ReadAnsiString("EInvoiceAddressPostalZone")
    Dim EInvoiceAddressCityName As String = ___Message.ReadAnsiString("EInvoiceAddressCityName")
    ' The state and country IDs are read as plain strings. No lookup or check happens here.
    Dim AcEInvoiceAddressStateID As String = ___Message.ReadAnsiString("AcEInvoiceAddressStateID")
    Dim AcEInvoiceAddressCountryID As String = ___Message.ReadAnsiString("AcEInvoiceAddressCountryID")
    ' All 21 arguments are Strings passed by position. Swapping any two would compile without
    ' complaint, so the order must match the interface exactly.
    Dim Result As Boolean = _
  CType(___Instance, ISmartIMSService).DoEInvoiceUpdateBuyerInfo(DocumentType, DocumentNumber, EInvoiceRegName, EInvoiceRegTIN, EInvoiceRegNumber, EInvoiceIsMalaysian, EInvoiceRegType, EInvoiceRegNumber_NRIC, EInvoiceRegNumber_PASSPORT, EInvoiceRegNumber_BRN, EInvoiceRegNumber_ARMY, EInvoiceRegSSTNumber, EInvoiceRegEmail, EInvoiceRegContactNumber, EInvoiceAddressLine0, EInvoiceAddressLine1, EInvoiceAddressLine2, EInvoiceAddressPostalZone, EInvoiceAddressCityName, AcEInvoiceAddressStateID, AcEInvoiceAddressCountryID)
    ___Message.InitializeResponseMessage(___ServerChannelInfo, "SmartIMSLibrary", "SmartIMSService", "DoEInvoiceUpdateBuyerInfoResponse")
    ' Only a Boolean returns, so the client gets no detail about which field caused a failure.
    ___Message.WriteBoolean("Result", Result)
    ___Message.FinalizeMessage()
    ___oResponseOptions = Res
End Sub


''' <summary>
''' DocumentType and DocumentNumber select the document. The Binary result is disposed after it is
''' written.
''' </summary>
Public Shared Sub Invoke_DoEInvoiceGetEInvoiceReportData(___Instance As IROService, ___Message As IMessage, ___ServerChannelInfo As IServerChannelInfo, ByRef ___oResponseOptions As ResponseOptions)
    Dim Res As ResponseOptions
    Dim ___ROres As ObjectDisposer = New ObjectDisposer(1)
    Try
        ' DocumentType comes before DocumentNumber, the same order as in the other EInvoice calls
        ' that take both.
        Dim DocumentType As String = ___Message.ReadAnsiString("DocumentType")
        Dim DocumentNumber As String = ___Message.ReadAnsiString("DocumentNumber")
        ' The Binary is registered with the disposer right after the call, before any part of the
        ' response is written.
        Dim Result As Binary = _
      CType(___Instance, ISmartIMSService).DoEInvoiceGetEInvoiceReportData(DocumentType, DocumentNumber)
        ___ROres.Add(Result)
        ___Message.InitializeResponseMessage(___ServerChannelInfo, "SmartIMSLibrary", "SmartIMSService", "DoEInvoiceGetEInvoiceReportDataResponse")
        ' The report data goes out as a Binary with the default streaming format.
        ___Message.Write("Result", Result, GetType(Binary), StreamingFormat.Default)
        ___Message.FinalizeMessage()
        ___oResponseOptions = Res
    Finally
        ___ROres.Dispose()
    End Try
End Sub


''' <summary>
''' Four ByRef outputs start as Nothing, are filled by the service and are written after Result, all
''' as Ansi.
''' </summary>
Public Shared Sub Invoke_DoEInvoiceGetDocumentStatus(___Instance As IROService, ___Message As IMessage, ___ServerChannelInfo As IServerChannelInfo, ByRef ___oResponseOptions As ResponseOptions)
    Dim Res As ResponseOptions
    Dim DocumentType As String = ___Message.ReadAnsiString("DocumentType")
    Dim DocumentNumber As String = ___Message.ReadAnsiString("DocumentNumber")
    ' Result is assigned by the call below, which also fills the four outputs.
    Dim Result As Boolean
    ' Each output starts as Nothing, so any field the service leaves unset is written as Nothing.
    Dim AcEInvoiceDocumentFlowID As String = Nothing
    Dim AcEInvoiceDocumentStatusID As String = Nothing
    Dim AcEInvoiceDocumentOverallStatusID As String = Nothing
    Dim EInvoiceValidationLink As String = Nothing
    ' The call runs before the response begins, so all four outputs are final by the time they are
    ' written.
    Result = _
  CType(___Instance, ISmartIMSService).DoEInvoiceGetDocumentStatus(DocumentType, DocumentNumber, AcEInvoiceDocumentFlowID, AcEInvoiceDocumentStatusID, AcEInvoiceDocumentOverallStatusID, EInvoiceValidationLink)
    ___Message.InitializeResponseMessage(___ServerChannelInfo, "SmartIMSLibrary", "SmartIMSService", "DoEInvoiceGetDocumentStatusResponse")
    ___Message.WriteBoolean("Result", Result)
    ' The fields are written in the order Result, flow, status, overall status and then link. The
    ' client proxy reads them back in that order.
    ___Message.WriteAnsiString("AcEInvoiceDocumentFlowID", AcEInvoiceDocumentFlowID)
    ___Message.WriteAnsiString("AcEInvoiceDocumentStatusID", AcEInvoiceDocumentStatusID)
    ___Message.WriteAnsiString("AcEInvoiceDocumentOverallStatusID", AcEInvoiceDocumentOverallStatusID)
    ' EInvoiceValidationLink goes out as Ansi here, while
    ' DoEInvoiceActions_GetSubmission_UpdateData reads its input of the same name as a wide
    ' string.
    ___Message.WriteAnsiString("EInvoiceValidationLink", EInvoiceValidationLink)
    ___Message.FinalizeMessage()
    ___oResponseOptions = Res
End Sub


''' <summary>
''' Sets AcEInvoiceDocumentFlowID for one document, found by DocumentType and DocumentNumber.
''' </summary>
Public Shared Sub Invoke_DoEInvoiceTestSetDocumentFlow(___Instance As IROService, ___Message As IMessage, ___ServerChannelInfo As IServerChannelInfo, ByRef ___oResponseOptions As ResponseOptions)
    Dim Res As ResponseOptions
    Dim DocumentType As String = ___Message.ReadAnsiString("DocumentType")
    Dim DocumentNumber As String = ___Message.ReadAnsiString("DocumentNumber")
    ' The new flow ID is the third input, read after the two keys.
    Dim AcEInvoiceDocumentFlowID As String = ___Message.ReadAnsiString("AcEInvoiceDocumentFlowID")
    ' Only a Boolean comes back, so the client does not receive the flow ID that was stored.
    Dim Result As Boolean = _
  CType(___Instance, ISmartIMSService).DoEInvoiceTestSetDocumentFlow(DocumentType, DocumentNumber, AcEInvoiceDocumentFlowID)
    ___Message.InitializeResponseMessage(___ServerChannelInfo, "SmartIMSLibrary", "SmartIMSService", "DoEInvoiceTestSetDocumentFlowResponse")
    ___Message.WriteBoolean("Result", Result)
    ___Message.FinalizeMessage()
    ___oResponseOptions = Res
End Sub


''' <summary>
''' There are 30 inputs. Identifiers and codes are Ansi. Error messages, targets, details and
''' request and response bodies are wide. Dates use ReadDateTime.
''' </summary>
Public Shared Sub Invoke_DoEInvoiceActions_SubmitDocument_UpdateData(___Instance As IROService, ___Message As IMessage, ___ServerChannelInfo As IServerChannelInfo, ByRef ___oResponseOptions As ResponseOptions)
    Dim Res As ResponseOptions
    ' AcEInvoiceTransactionMID is the first of the 30 fields to be read.
    Dim AcEInvoiceTransactionMID As String = ___Message.ReadAnsiString("AcEInvoiceTransactionMID")
    Dim AcEInvoiceDocumentFlowID As String = ___Message.ReadAnsiString("AcEInvoiceDocumentFlowID")
    Dim AcEInvoiceDocumentStatusID As String = ___Message.ReadAnsiString("AcEInvoiceDocumentStatusID")
    Dim AcEInvoiceDocumentOverallStatusID As String = ___Message.ReadAnsiString("AcEInvoiceDocumentOverallStatusID")
    ' The submission and validation UUIDs are read as Ansi strings, as are the other identifiers
    ' and codes.
    Dim EInvoiceSubmissionUUID As String = ___Message.ReadAnsiString("EInvoiceSubmissionUUID")
    Dim EInvoiceValidationUUID As String = ___Message.ReadAnsiString("EInvoiceValidationUUID")
    Dim EInvoiceSubmissionDocumentUUID As String = ___Message.ReadAnsiString("EInvoiceSubmissionDocumentUUID")
    Dim EInvoiceSubmissionDocumentInvoiceCodeNumber As String = ___Message.ReadAnsiString("EInvoiceSubmissionDocumentInvoiceCodeNumber")
    ' The rejected and is-error flags, and the HTTP status code, travel as strings, not as Boolean
    ' or Int32.
    Dim EInvoiceSubmissionDocumentIsRejected As String = ___Message.ReadAnsiString("EInvoiceSubmissionDocumentIsRejected")
    Dim EInvoiceSubmissionDocumentRejectedErrorCode As String = ___Message.ReadAnsiString("EInvoiceSubmissionDocumentRejectedErrorCode")
    ' Rejection text is read wide so non-ANSI characters in the returned error survive.
    Dim EInvoiceSubmissionDocumentRejectedErrorMessage As String = ___Message.ReadWideString("EInvoiceSubmissionDocumentRejectedErrorMessage")
    Dim EInvoiceSubmissionDocumentRejectedErrorTarget As String = ___Message.ReadWideString("EInvoiceSubmissionDocumentRejectedErrorTarget")
    Dim EInvoiceSubmissionDocumentRejectedErrorDetails As String = ___Message.ReadWideString("EInvoiceSubmissionDocumentRejectedErrorDetails")
    ' The four dates come in at positions 14, 17, 29 and 30. Each one is read with ReadDateTime
    ' and passed on without conversion.
    Dim EInvoiceSubmissionRequestDate As DateTime = ___Message.ReadDateTime("EInvoiceSubmissionRequestDate")
    Dim EInvoiceSubmissionRequestBy As String = ___Message.ReadAnsiString("EInvoiceSubmissionRequestBy")
    ' Request and response bodies are read wide, so their full text reaches the service.
    Dim EInvoiceSubmissionRequestBody As String = ___Message.ReadWideString("EInvoiceSubmissionRequestBody")
    Dim EInvoiceSubmissionResponseDate As DateTime = ___Message.ReadDateTime("EInvoiceSubmissionResponseDate")
    Dim EInvoiceSubmissionResponseBy As String = ___Message.ReadAnsiString("EInvoiceSubmissionResponseBy")
    Dim EInvoiceSubmissionResponseBody As String = ___Message.ReadWideString("EInvoiceSubmissionResponseBody")
    Dim EInvoiceSubmissionResponseIsError As String = ___Message.ReadAnsiString("EInvoiceSubmissionResponseIsError")
    ' The status code arrives as text. For example, a client that sends 400 delivers the string
    ' "400", and no numeric conversion is made here.
    Dim EInvoiceSubmissionResponseErrorHttpStatusCode As String = ___Message.ReadAnsiString("EInvoiceSubmissionResponseErrorHttpStatusCode")
    Dim EInvoiceSubmissionResponseErrorCode As String = ___Message.ReadAnsiString("EInvoiceSubmissionResponseErrorCode")
    Dim EInvoiceSubmissionResponseErrorMessage As String = ___Message.ReadWideString("EInvoiceSubmissionResponseErrorMessage")
    Dim EInvoiceSubmissionResponseErrorTarget As String = ___Message.ReadWideString("EInvoiceSubmissionResponseErrorTarget")
    Dim EInvoiceSubmissionResponseErrorDetails As String = ___Message.ReadWideString("EInvoiceSubmissionResponseErrorDetails")
    ' The last five fields, from the process log to the end date, are the same group that
    ' DoEInvoiceActions_GetDocumentDetails_UpdateData takes: the log is wide and the names are
    ' Ansi.
    Dim EInvoiceProcessLog As String = ___Message.ReadWideString("EInvoiceProcessLog")
    Dim EInvoiceProcessBy As String = ___Message.ReadAnsiString("EInvoiceProcessBy")
    Dim EInvoiceProcessName As String = ___Message.ReadAnsiString("EInvoiceProcessName")
    Dim EInvoiceProcessStartDate As DateTime = ___Message.ReadDateTime("EInvoiceProcessStartDate")
    Dim EInvoiceProcessEndDate As DateTime = ___Message.ReadDateTime("EInvoiceProcessEndDate")
    ' All 30 arguments are passed by position, many of them adjacent Strings, so any reordering
    ' has to be matched in the interface.
    Dim Result As Boolean = _
  CType(___Instance, ISmartIMSService).DoEInvoiceActions_SubmitDocument_UpdateData(AcEInvoiceTransactionMID, AcEInvoiceDocumentFlowID, AcEInvoiceDocumentStatusID, AcEInvoiceDocumentOverallStatusID, EInvoiceSubmissionUUID, EInvoiceValidationUUID, EInvoiceSubmissionDocumentUUID, EInvoiceSubmissionDocumentInvoiceCodeNumber, EInvoiceSubmissionDocumentIsRejected, EInvoiceSubmissionDocumentRejectedErrorCode, EInvoiceSubmissionDocumentRejectedErrorMessage, EInvoiceSubmissionDocumentRejectedErrorTarget, EInvoiceSubmissionDocumentRejectedErrorDetails, EInvoiceSubmissionRequestDate, EInvoiceSubmissionRequestBy, EInvoiceSubmissionRequestBody, EInvoiceSubmissionResponseDate, EInvoiceSubmissionResponseBy, EInvoiceSubmissionResponseBody, EInvoiceSubmissionResponseIsError, EInvoiceSubmissionResponseErrorHttpStatusCode, EInvoiceSubmissionResponseErrorCode, EInvoiceSubmissionResponseErrorMessage, EInvoiceSubmissionResponseErrorTarget, EInvoiceSubmissionResponseErrorDetails, EInvoiceProcessLog, EInvoiceProcessBy, EInvoiceProcessName, EInvoiceProcessStartDate, EInvoiceProcessEndDate)
    ___Message.InitializeResponseMessage(___ServerChannelInfo, "SmartIMSLibrary", "SmartIMSService", "DoEInvoiceActions_SubmitDocument_UpdateDataResponse")
    ' Only the Boolean returns. None of the 30 values is echoed back.
    ___Message.WriteBoolean("Result", Result)
    ___Message.FinalizeMessage()
    ___oResponseOptions = Res
End Sub


''' <summary>
''' There are 52 inputs. EInvoiceGetSubmissionOutputDocumentCount is an Int32, the four amounts are
''' Decimal and the rest are strings or dates. The read order follows the declaration.
''' </summary>
Public Shared Sub Invoke_DoEInvoiceActions_GetSubmission_UpdateData(___Instance As IROService, ___Message As IMessage, ___ServerChannelInfo As IServerChannelInfo, ByRef ___oResponseOptions As ResponseOptions)
    Dim Res As ResponseOptions
    Dim AcEInvoiceTransactionMID As String = ___Message.ReadAnsiString("AcEInvoiceTransactionMID")
    Dim AcEInvoiceDocumentFlowID As String = ___Message.ReadAnsiString("AcEInvoiceDocumentFlowID")
    Dim AcEInvoiceDocumentStatusID As String = ___Message.ReadAnsiString("AcEInvoiceDocumentStatusID")
    Dim AcEInvoiceDocumentOverallStatusID As String = ___Message.ReadAnsiString("AcEInvoiceDocumentOverallStatusID")
    Dim EInvoiceSubmissionUUID As String = ___Message.ReadAnsiString("EInvoiceSubmissionUUID")
    Dim EInvoiceValidationUUID As String = ___Message.ReadAnsiString("EInvoiceValidationUUID")
    ' EInvoiceValidationDateTime and EInvoiceValidationDate are two separate inputs, both read as
    ' DateTime. Neither is derived from the other here.
    Dim EInvoiceValidationDateTime As DateTime = ___Message.ReadDateTime("EInvoiceValidationDateTime")
    Dim EInvoiceValidationDate As DateTime = ___Message.ReadDateTime("EInvoiceValidationDate")
    ' The validation link is read wide in this method.
    Dim EInvoiceValidationLink As String = ___Message.ReadWideString("EInvoiceValidationLink")
    Dim EInvoiceGetSubmissionRequestDate As DateTime = ___Message.ReadDateTime("EInvoiceGetSubmissionRequestDate")
    Dim EInvoiceGetSubmissionRequestBy As String = ___Message.ReadAnsiString("EInvoiceGetSubmissionRequestBy")
    Dim EInvoiceGetSubmissionRequestBody As String = ___Message.ReadWideString("EInvoiceGetSubmissionRequestBody")
    Dim EInvoiceGetSubmissionResponseDate As DateTime = ___Message.ReadDateTime("EInvoiceGetSubmissionResponseDate")
    Dim EInvoiceGetSubmissionResponseBy As String = ___Message.ReadAnsiString("EInvoiceGetSubmissionResponseBy")
    Dim EInvoiceGetSubmissionResponseBody As String = ___Message.ReadWideString("EInvoiceGetSubmissionResponseBody")
    Dim EInvoiceGetSubmissionResponseIsError As String = ___Message.ReadAnsiString("EInvoiceGetSubmissionResponseIsError")
    Dim EInvoiceGetSubmissionResponseErrorHttpStatusCode As String = ___Message.ReadAnsiString("EInvoiceGetSubmissionResponseErrorHttpStatusCode")
    Dim EInvoiceGetSubmissionResponseErrorCode As String = ___Message.ReadAnsiString("EInvoiceGetSubmissionResponseErrorCode")
    Dim EInvoiceGetSubmissionResponseErrorMessage As String = ___Message.ReadWideString("EInvoiceGetSubmissionResponseErrorMessage")
    Dim EInvoiceGetSubmissionResponseErrorTarget As String = ___Message.ReadWideString("EInvoiceGetSubmissionResponseErrorTarget")
    Dim EInvoiceGetSubmissionResponseErrorDetails As String = ___Message.ReadWideString("EInvoiceGetSubmissionResponseErrorDetails")
    Dim EInvoiceGetSubmissionOutputSubmissionUUID As String = ___Message.ReadAnsiString("EInvoiceGetSubmissionOutputSubmissionUUID")
    ' The document count is the only Int32 among these inputs.
    Dim EInvoiceGetSubmissionOutputDocumentCount As Int32 = ___Message.ReadInt32("EInvoiceGetSubmissionOutputDocumentCount")
    Dim EInvoiceGetSubmissionOutputDateTimeReceived As DateTime = ___Message.ReadDateTime("EInvoiceGetSubmissionOutputDateTimeReceived")
    Dim EInvoiceGetSubmissionOutputOverallStatus As String = ___Message.ReadAnsiString("EInvoiceGetSubmissionOutputOverallStatus")
    Dim EInvoiceGetSubmissionOutputDocumentUUID As String = ___Message.ReadAnsiString("EInvoiceGetSubmissionOutputDocumentUUID")
    Dim EInvoiceGetSubmissionOutputDocumentSubmissionUUID As String = ___Message.ReadAnsiString("EInvoiceGetSubmissionOutputDocumentSubmissionUUID")
    ' The long ID is read wide, while the other document identifiers around it are Ansi.
    Dim EInvoiceGetSubmissionOutputDocumentLongID As String = ___Message.ReadWideString("EInvoiceGetSubmissionOutputDocumentLongID")
    Dim EInvoiceGetSubmissionOutputDocumentInternalID As String = ___Message.ReadAnsiString("EInvoiceGetSubmissionOutputDocumentInternalID")
    Dim EInvoiceGetSubmissionOutputDocumentTypeName As String = ___Message.ReadAnsiString("EInvoiceGetSubmissionOutputDocumentTypeName")
    Dim EInvoiceGetSubmissionOutputDocumentTypeVersionName As String = ___Message.ReadAnsiString("EInvoiceGetSubmissionOutputDocumentTypeVersionName")
    Dim EInvoiceGetSubmissionOutputDocumentIssuerTIN As String = ___Message.ReadAnsiString("EInvoiceGetSubmissionOutputDocumentIssuerTIN")
    Dim EInvoiceGetSubmissionOutputDocumentIssuerName As String = ___Message.ReadAnsiString("EInvoiceGetSubmissionOutputDocumentIssuerName")
    Dim EInvoiceGetSubmissionOutputDocumentReceiverID As String = ___Message.ReadAnsiString("EInvoiceGetSubmissionOutputDocumentReceiverID")
    Dim EInvoiceGetSubmissionOutputDocumentReceiverName As String = ___Message.ReadAnsiString("EInvoiceGetSubmissionOutputDocumentReceiverName")
    ' The issued, received and validated times are three separate DateTime fields, passed through
    ' in that order.
    Dim EInvoiceGetSubmissionOutputDocumentDateTimeIssued As DateTime = ___Message.ReadDateTime("EInvoiceGetSubmissionOutputDocumentDateTimeIssued")
    Dim EInvoiceGetSubmissionOutputDocumentDateTimeReceived As DateTime = ___Message.ReadDateTime("EInvoiceGetSubmissionOutputDocumentDateTimeReceived")
    Dim EInvoiceGetSubmissionOutputDocumentDateTimeValidated As DateTime = ___Message.ReadDateTime("EInvoiceGetSubmissionOutputDocumentDateTimeValidated")
    ' The amounts are read as Decimal, so no floating-point rounding is added on the way in.
    Dim EInvoiceGetSubmissionOutputDocumentTotalSales As Decimal = ___Message.ReadDecimal("EInvoiceGetSubmissionOutputDocumentTotalSales")
    Dim EInvoiceGetSubmissionOutputDocumentTotalDiscount As Decimal = ___Message.ReadDecimal("EInvoiceGetSubmissionOutputDocumentTotalDiscount")
    Dim EInvoiceGetSubmissionOutputDocumentNetAmount As Decimal = ___Message.ReadDecimal("EInvoiceGetSubmissionOutputDocumentNetAmount")
    ' The four amounts are passed as sent, and nothing checks that they agree. For example, sales
    ' of 100.00 with a discount of 10.00 and a net amount of 95.00 still go through.
    Dim EInvoiceGetSubmissionOutputDocumentTotal As Decimal = ___Message.ReadDecimal("EInvoiceGetSubmissionOutputDocumentTotal")
    Dim EInvoiceGetSubmissionOutputDocumentStatus As String = ___Message.ReadAnsiString("EInvoiceGetSubmissionOutputDocumentStatus")
    ' The cancel and reject times are read on every request. The client must send a value for
    ' each, even for a document that was neither cancelled nor rejected.
    Dim EInvoiceGetSubmissionOutputCancelDateTime As DateTime = ___Message.ReadDateTime("EInvoiceGetSubmissionOutputCancelDateTime")
    Dim EInvoiceGetSubmissionOutputRejectRequestDateTime As DateTime = ___Message.ReadDateTime("EInvoiceGetSubmissionOutputRejectRequestDateTime")
    Dim EInvoiceGetSubmissionOutputDocumentStatusReason As String = ___Message.ReadAnsiString("EInvoiceGetSubmissionOutputDocumentStatusReason")
    Dim EInvoiceGetSubmissionOutputDocumentCreatedByUserID As String = ___Message.ReadAnsiString("EInvoiceGetSubmissionOutputDocumentCreatedByUserID")
    ' The process group closes this message, in the same order as in the other two UpdateData
    ' calls.
    Dim EInvoiceProcessLog As String = ___Message.ReadWideString("EInvoiceProcessLog")
    Dim EInvoiceProcessBy As String = ___Message.ReadAnsiString("EInvoiceProcessBy")
    Dim EInvoiceProcessName As String = ___Message.ReadAnsiString("EInvoiceProcessName")
    Dim EInvoiceProcessStartDate As DateTime = ___Message.ReadDateTime("EInvoiceProcessStartDate")
    Dim EInvoiceProcessEndDate As DateTime = ___Message.ReadDateTime("EInvoiceProcessEndDate")
    ' All 52 values go to the service by position, so any change to the parameter order has to be
    ' made here, in the interface and in the client proxy together.
    Dim Result As Boolean = _
  CType(___Instance, ISmartIMSService).DoEInvoiceActions_GetSubmission_UpdateData(AcEInvoiceTransactionMID, AcEInvoiceDocumentFlowID, AcEInvoiceDocumentStatusID, AcEInvoiceDocumentOverallStatusID, EInvoiceSubmissionUUID, EInvoiceValidationUUID, EInvoiceValidationDateTime, EInvoiceValidationDate, EInvoiceValidationLink, EInvoiceGetSubmissionRequestDate, EInvoiceGetSubmissionRequestBy, EInvoiceGetSubmissionRequestBody, EInvoiceGetSubmissionResponseDate, EInvoiceGetSubmissionResponseBy, EInvoiceGetSubmissionResponseBody, EInvoiceGetSubmissionResponseIsError, EInvoiceGetSubmissionResponseErrorHttpStatusCode, EInvoiceGetSubmissionResponseErrorCode, EInvoiceGetSubmissionResponseErrorMessage, EInvoiceGetSubmissionResponseErrorTarget, EInvoiceGetSubmissionResponseErrorDetails, EInvoiceGetSubmissionOutputSubmissionUUID, EInvoiceGetSubmissionOutputDocumentCount, EInvoiceGetSubmissionOutputDateTimeReceived, EInvoiceGetSubmissionOutputOverallStatus, EInvoiceGetSubmissionOutputDocumentUUID, EInvoiceGetSubmissionOutputDocumentSubmissionUUID, EInvoiceGetSubmissionOutputDocumentLongID, EInvoiceGetSubmissionOutputDocumentInternalID, EInvoiceGetSubmissionOutputDocumentTypeName, EInvoiceGetSubmissionOutputDocumentTypeVersionName, EInvoiceGetSubmissionOutputDocumentIssuerTIN, EInvoiceGetSubmissionOutputDocumentIssuerName, EInvoiceGetSubmissionOutputDocumentReceiverID, EInvoiceGetSubmissionOutputDocumentReceiverName, EInvoiceGetSubmissionOutputDocumentDateTimeIssued, EInvoiceGetSubmissionOutputDocumentDateTimeReceived, EInvoiceGetSubmissionOutputDocumentDateTimeValidated, EInvoiceGetSubmissionOutputDocumentTotalSales, EInvoiceGetSubmissionOutputDocumentTotalDiscount, EInvoiceGetSubmissionOutputDocumentNetAmount, EInvoiceGetSubmissionOutputDocumentTotal, EInvoiceGetSubmissionOutputDocumentStatus, EInvoiceGetSubmissionOutputCancelDateTime, EInvoiceGetSubmissionOutputRejectRequestDateTime, EInvoiceGetSubmissionOutputDocumentStatusReason, EInvoiceGetSubmissionOutputDocumentCreatedByUserID, EInvoiceProcessLog, EInvoiceProcessBy, EInvoiceProcessName, EInvoiceProcessStartDate, EInvoiceProcessEndDate)
    ___Message.InitializeResponseMessage(___ServerChannelInfo, "SmartIMSLibrary", "SmartIMSService", "DoEInvoiceActions_GetSubmission_UpdateDataResponse")
    ___Message.WriteBoolean("Result", Result)
    ___Message.FinalizeMessage()
    ___oResponseOptions = Res
End Sub


''' <summary>
''' Records only the process-log fields against AcEInvoiceTransactionMID. No document data is read.
''' </summary>
Public Shared Sub Invoke_DoEInvoiceActions_GetDocumentDetails_UpdateData(___Instance As IROService, ___Message As IMessage, ___ServerChannelInfo As IServerChannelInfo, ByRef ___oResponseOptions As ResponseOptions)
    Dim Res As ResponseOptions
    ' The transaction ID is the only key read. No document type or number is taken.
    Dim AcEInvoiceTransactionMID As String = ___Message.ReadAnsiString("AcEInvoiceTransactionMID")
    Dim EInvoiceProcessLog As String = ___Message.ReadWideString("EInvoiceProcessLog")
    Dim EInvoiceProcessBy As String = ___Message.ReadAnsiString("EInvoiceProcessBy")
    Dim EInvoiceProcessName As String = ___Message.ReadAnsiString("EInvoiceProcessName")
    ' The start and end dates are passed as sent. Nothing checks that the end comes after the
    ' start.
    Dim EInvoiceProcessStartDate As DateTime = ___Message.ReadDateTime("EInvoiceProcessStartDate")
    Dim EInvoiceProcessEndDate As DateTime = ___Message.ReadDateTime("EInvoiceProcessEndDate")
    ' A Boolean is the only reply, so the client cannot see what the service wrote.
    Dim Result As Boolean = _
  CType(___Instance, ISmartIMSService).DoEInvoiceActions_GetDocumentDetails_UpdateData(AcEInvoiceTransactionMID, EInvoiceProcessLog, EInvoiceProcessBy, EInvoiceProcessName, EInvoiceProcessStartDate, EInvoiceProcessEndDate)
    ___Message.InitializeResponseMessage(___ServerChannelInfo, "SmartIMSLibrary", "SmartIMSService", "DoEInvoiceActions_GetDocumentDetails_UpdateDataResponse")
    ___Message.WriteBoolean("Result", Result)
    ___Message.FinalizeMessage()
    ___oResponseOptions = Res
End Sub


''' <summary>
''' Boolean existence check keyed on DocumentType and DocumentNumber.
''' </summary>
Public Shared Sub Invoke_DoEInvoiceGet_IsRecordExists(___Instance As IROService, ___Message As IMessage, ___ServerChannelInfo As IServerChannelInfo, ByRef ___oResponseOptions As ResponseOptions)
    Dim Res As ResponseOptions
    Dim DocumentType As String = ___Message.ReadAnsiString("DocumentType")
    Dim DocumentNumber As String = ___Message.ReadAnsiString("DocumentNumber")
    ' DocumentType and DocumentNumber are passed in that order, and the Boolean comes straight
    ' back.
    Dim Result As Boolean = _
  CType(___Instance, ISmartIMSService).DoEInvoiceGet_IsRecordExists(DocumentType, DocumentNumber)
    ___Message.InitializeResponseMessage(___ServerChannelInfo, "SmartIMSLibrary", "SmartIMSService", "DoEInvoiceGet_IsRecordExistsResponse")
    ___Message.WriteBoolean("Result", Result)
    ___Message.FinalizeMessage()
    ___oResponseOptions = Res
End Sub


''' <summary>
''' Selected by AcCompanyID. The Binary is disposed after it is written.
''' </summary>
Public Shared Sub Invoke_DoEInvoiceGet_EInvoiceStoreForEInvoiceProcess(___Instance As IROService, ___Message As IMessage, ___ServerChannelInfo As IServerChannelInfo, ByRef ___oResponseOptions As ResponseOptions)
    Dim Res As ResponseOptions
    Dim ___ROres As ObjectDisposer = New ObjectDisposer(1)
    Try
        ' AcCompanyID is the only input. It is read as Ansi and forwarded without checking.
        Dim AcCompanyID As String = ___Message.ReadAnsiString("AcCompanyID")
        ' The Binary is registered right after the call so that Finally disposes it.
        Dim Result As Binary = _
      CType(___Instance, ISmartIMSService).DoEInvoiceGet_EInvoiceStoreForEInvoiceProcess(AcCompanyID)
        ___ROres.Add(Result)
        ___Message.InitializeResponseMessage(___ServerChannelInfo, "SmartIMSLibrary", "SmartIMSService", "DoEInvoiceGet_EInvoiceStoreForEInvoiceProcessResponse")
        ' The store data goes out as a Binary with the default streaming format.
        ___Message.Write("Result", Result, GetType(Binary), StreamingFormat.Default)
        ___Message.FinalizeMessage()
        ___oResponseOptions = Res
    Finally
        ___ROres.Dispose()
    End Try
End Sub


''' <summary>
''' Keyed on DocumentType and DocumentNumber. The Binary result is disposed after it is written.
''' </summary>
Public Shared Sub Invoke_DoEInvoiceGet_EInvoiceTransactionForEInvoiceProcess(___Instance As IROService, ___Message As IMessage, ___ServerChannelInfo As IServerChannelInfo, ByRef ___oResponseOptions As ResponseOptions)
    Dim Res As ResponseOptions
    Dim ___ROres As ObjectDisposer = New ObjectDisposer(1)
    Try
        ' The two keys are read in the same order as in the other EInvoice document calls.
        Dim DocumentType As String = ___Message.ReadAnsiString("DocumentType")
        Dim DocumentNumber As String = ___Message.ReadAnsiString("DocumentNumber")
        ' The Binary is tracked by the disposer from this point until Finally.
        Dim Result As Binary = _
      CType(___Instance, ISmartIMSService).DoEInvoiceGet_EInvoiceTransactionForEInvoiceProcess(DocumentType, DocumentNumber)
        ___ROres.Add(Result)
        ___Message.InitializeResponseMessage(___ServerChannelInfo, "SmartIMSLibrary", "SmartIMSService", "DoEInvoiceGet_EInvoiceTransactionForEInvoiceProcessResponse")
        ___Message.Write("Result", Result, GetType(Binary), StreamingFormat.Default)
        ___Message.FinalizeMessage()
        ___oResponseOptions = Res
    Finally
        ___ROres.Dispose()
    End Try
End Sub


End Class
End Namespace
