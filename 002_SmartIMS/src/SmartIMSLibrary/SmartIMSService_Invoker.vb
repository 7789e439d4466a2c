Imports SmartIMS
Imports RemObjects.SDK.Types
Imports RemObjects.SDK
Imports RemObjects.DataAbstract.Server

Namespace SmartIMSLibrary
''' <summary>
''' Server-side dispatcher for the SmartIMSService contract. Each Shared Invoke_ method receives the
''' service instance, the incoming message, the channel info and a ByRef response-options slot. It
''' reads any request parameters by name and casts the instance to ISmartIMSService to call the
''' matching operation. It then starts a response named after the operation plus Response, writes
''' Result and any ByRef outputs, finalizes the message and sets the response options. The class
''' inherits DataAbstractService_Invoker, so the base invoker's members sit alongside the
''' SmartIMS-specific operations listed here.
''' </summary>
<System.Reflection.Obfuscation(Exclude := True)> _
Public Class SmartIMSService_Invoker
  Inherits DataAbstractService_Invoker
  ''' <summary>
  ''' Runs client-supplied SQL through the service and returns the packed result as a RemObjects
  ''' Binary stream. aSQLText is read as UTF-8, so any Unicode text in the query survives the trip.
  ''' aIncludeSchema and aMaxRecords are passed through with no checks. A zero, negative or very
  ''' large record limit reaches the service exactly as the client sent it, and the service decides
  ''' what it means.
  ''' </summary>
  Public Shared Sub Invoke_CustomSQLGetData(ByVal ___Instance As IROService, ByVal ___Message As IMessage, ByVal ___ServerChannelInfo As RemObjects.SDK.Server.IServerChannelInfo, ByRef ___oResponseOptions As RemObjects.SDK.Server.ResponseOptions)
    ' The disposer holds the result for the life of this call. It is created before the Try so the
    ' Finally block can always reach it, even if reading a parameter throws.
    Dim lObjectManager As New ObjectDisposer(1)
    Try
      ' The parameter names and the order of these reads must stay in step with what the client
      ' proxy writes for this operation. Reordering or renaming them on one side only hands the
      ' service the wrong values or fails the read.
      Dim aSQLText As String = ___Message.ReadUtf8String("aSQLText")
      Dim aIncludeSchema As Boolean = ___Message.ReadBoolean("aIncludeSchema")
      Dim aMaxRecords As Integer = ___Message.ReadInt32("aMaxRecords")

      ' DirectCast throws InvalidCastException if the dispatched instance does not implement
      ' ISmartIMSService. That exception, or any exception from the service, skips every
      ' response-building line below, and only the Finally block still runs.
      Dim lResult As [Binary] = DirectCast(___Instance, ISmartIMSService).CustomSQLGetData(aSQLText, aIncludeSchema, aMaxRecords)
      ' The stream is registered immediately after it is produced, so it is released even if
      ' writing the response fails.
      lObjectManager.Add((lResult))
      ' The response must be initialized only after the service call returns and before any Write.
      ' The operation name here has to match the request's operation with Response appended, or
      ' the client cannot pair the reply with its call.
      ___Message.InitializeResponseMessage(___ServerChannelInfo, "SmartIMSLibrary", "SmartIMSService", "CustomSQLGetDataResponse")
      ' Binary is a stream object, not a scalar. It therefore goes through the general Write with
      ' its declared type and the default streaming format instead of a typed writer such as
      ' WriteInt32.
      ___Message.Write("Result", lResult, GetType(RemObjects.SDK.Types.[Binary]), StreamingFormat.[Default])
      ' FinalizeMessage closes the response body, so every field must be written before this call.
      ___Message.FinalizeMessage()
      ___oResponseOptions = RemObjects.SDK.Server.ResponseOptions.roDefault
    Finally
      ' Disposal happens here, after FinalizeMessage, because the stream had to stay alive until
      ' it was written into the response. Disposing before the Write would serialize a closed
      ' stream.
      lObjectManager.Dispose()
    End Try
  End Sub
  ''' <summary>
  ''' Passes a SQL statement, a target file name and a connection string to the service and returns
  ''' its Boolean outcome. The SQL is UTF-8 while the file name and connection string are Ansi
  ''' strings. The string kind of each field is part of the wire contract, so changing it on one
  ''' side alone garbles that value. No Try block or disposer is needed because the only result is a
  ''' Boolean.
  ''' </summary>
  Public Shared Sub Invoke_CompressDataToFile(ByVal ___Instance As IROService, ByVal ___Message As IMessage, ByVal ___ServerChannelInfo As RemObjects.SDK.Server.IServerChannelInfo, ByRef ___oResponseOptions As RemObjects.SDK.Server.ResponseOptions)
    Dim aSQLText As String = ___Message.ReadUtf8String("aSQLText")
    Dim aFileName As String = ___Message.ReadAnsiString("aFileName")
    Dim aConnectionString As String = ___Message.ReadAnsiString("aConnectionString")

    ' An exception from the service leaves this method at this point, before any response is
    ' initialized. No cleanup is pending because nothing here owns a resource.
    Dim lResult As Boolean = DirectCast(___Instance, ISmartIMSService).CompressDataToFile(aSQLText, aFileName, aConnectionString)
    ___Message.InitializeResponseMessage(___ServerChannelInfo, "SmartIMSLibrary", "SmartIMSService", "CompressDataToFileResponse")
    ' The Boolean is written as-is, and the invoker draws no conclusion from False. Whatever
    ' failure detail exists stays inside the service.
    ___Message.WriteBoolean("Result", lResult)
    ___Message.FinalizeMessage()
    ___oResponseOptions = RemObjects.SDK.Server.ResponseOptions.roDefault
  End Sub
  ''' <summary>
  ''' Same shape as Invoke_CompressDataToFile, with an extra Ansi aFileSource read between the file
  ''' name and the connection string. The service receives the four values positionally as SQL, file
  ''' name, source and connection string, so the local reads and the call's argument list must keep
  ''' that order.
  ''' </summary>
  Public Shared Sub Invoke_CompressDataToRecord(ByVal ___Instance As IROService, ByVal ___Message As IMessage, ByVal ___ServerChannelInfo As RemObjects.SDK.Server.IServerChannelInfo, ByRef ___oResponseOptions As RemObjects.SDK.Server.ResponseOptions)
    Dim aSQLText As String = ___Message.ReadUtf8String("aSQLText")
    Dim aFileName As String = ___Message.ReadAnsiString("aFileName")
    Dim aFileSource As String = ___Message.ReadAnsiString("aFileSource")
    Dim aConnectionString As String = ___Message.ReadAnsiString("aConnectionString")

    ' The Boolean result follows the same path as in Invoke_CompressDataToFile. The only
    ' difference is the extra source argument.
    Dim lResult As Boolean = DirectCast(___Instance, ISmartIMSService).CompressDataToRecord(aSQLText, aFileName, aFileSource, aConnectionString)
    ___Message.InitializeResponseMessage(___ServerChannelInfo, "SmartIMSLibrary", "SmartIMSService", "CompressDataToRecordResponse")
    ___Message.WriteBoolean("Result", lResult)
    ___Message.FinalizeMessage()
    ___oResponseOptions = RemObjects.SDK.Server.ResponseOptions.roDefault
  End Sub
  ''' <summary>
  ''' Forwards one SQL command string and returns the Int32 the service computes, written with
  ''' WriteInt32. The invoker gives no meaning to the number, so zero or a negative value reaches
  ''' the client unchanged.
  ''' </summary>
  Public Shared Sub Invoke_CustomSQLExecuteCommand(ByVal ___Instance As IROService, ByVal ___Message As IMessage, ByVal ___ServerChannelInfo As RemObjects.SDK.Server.IServerChannelInfo, ByRef ___oResponseOptions As RemObjects.SDK.Server.ResponseOptions)
    Dim aSQLText As String = ___Message.ReadUtf8String("aSQLText")

    ' The command text is passed through untouched. Any quoting or validation is left to the
    ' service implementation.
    Dim lResult As Integer = DirectCast(___Instance, ISmartIMSService).CustomSQLExecuteCommand(aSQLText)
    ___Message.InitializeResponseMessage(___ServerChannelInfo, "SmartIMSLibrary", "SmartIMSService", "CustomSQLExecuteCommandResponse")
    ___Message.WriteInt32("Result", lResult)
    ___Message.FinalizeMessage()
    ___oResponseOptions = RemObjects.SDK.Server.ResponseOptions.roDefault
  End Sub
  ''' <summary>
  ''' Forwards script text and returns a String. Both directions use UTF-8 (ReadUtf8String in,
  ''' WriteUtf8String out). The XML-string and client-command operations further down reply with
  ''' Wide strings instead, so the writer is not interchangeable between these handlers.
  ''' </summary>
  Public Shared Sub Invoke_CustomSQLExecuteScript(ByVal ___Instance As IROService, ByVal ___Message As IMessage, ByVal ___ServerChannelInfo As RemObjects.SDK.Server.IServerChannelInfo, ByRef ___oResponseOptions As RemObjects.SDK.Server.ResponseOptions)
    Dim aScriptText As String = ___Message.ReadUtf8String("aScriptText")

    Dim lResult As String = DirectCast(___Instance, ISmartIMSService).CustomSQLExecuteScript(aScriptText)
    ___Message.InitializeResponseMessage(___ServerChannelInfo, "SmartIMSLibrary", "SmartIMSService", "CustomSQLExecuteScriptResponse")
    ' The reply writer must be the UTF-8 writer to match the client's reader for this Result
    ' field.
    ___Message.WriteUtf8String("Result", lResult)
    ___Message.FinalizeMessage()
    ___oResponseOptions = RemObjects.SDK.Server.ResponseOptions.roDefault
  End Sub
  ''' <summary>
  ''' Takes no parameters and returns an array of TFileInfo records. The array is registered with
  ''' the disposer like the Binary results, so any cleanup the disposer applies happens only after
  ''' the array has been streamed.
  ''' </summary>
  Public Shared Sub Invoke_GetFileList(ByVal ___Instance As IROService, ByVal ___Message As IMessage, ByVal ___ServerChannelInfo As RemObjects.SDK.Server.IServerChannelInfo, ByRef ___oResponseOptions As RemObjects.SDK.Server.ResponseOptions)
    Dim lObjectManager As New ObjectDisposer(1)
    Try

      ' The list comes entirely from the service. An empty array or Nothing is passed on to the
      ' writer without a check here.
      Dim lResult As TFileInfo() = DirectCast(___Instance, ISmartIMSService).GetFileList()
      lObjectManager.Add((lResult))
      ___Message.InitializeResponseMessage(___ServerChannelInfo, "SmartIMSLibrary", "SmartIMSService", "GetFileListResponse")
      ' The declared type is the array type TFileInfo(), not the element type, so the serializer
      ' handles the value as an array. Declaring the element type here would misdescribe the value
      ' to the serializer.
      ___Message.Write("Result", lResult, GetType(TFileInfo()), StreamingFormat.[Default])
      ___Message.FinalizeMessage()
      ___oResponseOptions = RemObjects.SDK.Server.ResponseOptions.roDefault
    Finally
      ' Released in Finally so the array is freed whether or not the response was built.
      lObjectManager.Dispose()
    End Try
  End Sub
  ''' <summary>
  ''' Returns one slice of a named file as a Binary. FileName is Ansi, and PartNo and PartSize are
  ''' Int32 values passed straight through with no range checks. A part number past the end of the
  ''' file, or a part size of zero or less, reaches the service as sent. How a part maps to a byte
  ''' range is decided there, not here.
  ''' </summary>
  Public Shared Sub Invoke_DownloadFilePart(ByVal ___Instance As IROService, ByVal ___Message As IMessage, ByVal ___ServerChannelInfo As RemObjects.SDK.Server.IServerChannelInfo, ByRef ___oResponseOptions As RemObjects.SDK.Server.ResponseOptions)
    Dim lObjectManager As New ObjectDisposer(1)
    Try
      ' The three reads happen in the order FileName, PartNo, PartSize, matching the service
      ' signature that receives them positionally.
      Dim FileName As String = ___Message.ReadAnsiString("FileName")
      Dim PartNo As Integer = ___Message.ReadInt32("PartNo")
      Dim PartSize As Integer = ___Message.ReadInt32("PartSize")

      ' The returned slice is owned by this call from here on and is disposed in the Finally block
      ' once written.
      Dim lResult As [Binary] = DirectCast(___Instance, ISmartIMSService).DownloadFilePart(FileName, PartNo, PartSize)
      lObjectManager.Add((lResult))
      ___Message.InitializeResponseMessage(___ServerChannelInfo, "SmartIMSLibrary", "SmartIMSService", "DownloadFilePartResponse")
      ___Message.Write("Result", lResult, GetType(RemObjects.SDK.Types.[Binary]), StreamingFormat.[Default])
      ___Message.FinalizeMessage()
      ___oResponseOptions = RemObjects.SDK.Server.ResponseOptions.roDefault
    Finally
      lObjectManager.Dispose()
    End Try
  End Sub
  ''' <summary>
  ''' Whole-file counterpart of Invoke_DownloadFilePart: one Ansi FileName in, the entire content
  ''' back as a single Binary. That stream is held by the disposer until it has been written into
  ''' the response. Clients that need smaller replies use the part-based operation instead.
  ''' </summary>
  Public Shared Sub Invoke_DownloadFile(ByVal ___Instance As IROService, ByVal ___Message As IMessage, ByVal ___ServerChannelInfo As RemObjects.SDK.Server.IServerChannelInfo, ByRef ___oResponseOptions As RemObjects.SDK.Server.ResponseOptions)
    Dim lObjectManager As New ObjectDisposer(1)
    Try
      Dim FileName As String = ___Message.ReadAnsiString("FileName")

      ' Whatever the service returns for a missing file, whether an exception, an empty stream or
      ' Nothing, passes through this line without special handling.
      Dim lResult As [Binary] = DirectCast(___Instance, ISmartIMSService).DownloadFile(FileName)
      lObjectManager.Add((lResult))
      ___Message.InitializeResponseMessage(___ServerChannelInfo, "SmartIMSLibrary", "SmartIMSService", "DownloadFileResponse")
      ___Message.Write("Result", lResult, GetType(RemObjects.SDK.Types.[Binary]), StreamingFormat.[Default])
      ___Message.FinalizeMessage()
      ___oResponseOptions = RemObjects.SDK.Server.ResponseOptions.roDefault
    Finally
      ' Disposing the whole-file stream after the response is finalized releases its memory as
      ' soon as the reply content exists.
      lObjectManager.Dispose()
    End Try
  End Sub
  ''' <summary>
  ''' Calls the service's RemoveFile, which returns nothing, so the response carries no fields
  ''' beyond its name. The options are set to roNoResponse rather than roDefault, telling the
  ''' channel this call has no reply to deliver. An exception from RemoveFile still escapes before
  ''' that assignment.
  ''' </summary>
  Public Shared Sub Invoke_RemoveFile(ByVal ___Instance As IROService, ByVal ___Message As IMessage, ByVal ___ServerChannelInfo As RemObjects.SDK.Server.IServerChannelInfo, ByRef ___oResponseOptions As RemObjects.SDK.Server.ResponseOptions)
    Dim FileName As String = ___Message.ReadAnsiString("FileName")

    ' The call is made as a statement because the service method has no return value, so there is
    ' no Result to write.
    DirectCast(___Instance, ISmartIMSService).RemoveFile(FileName)
    ___Message.InitializeResponseMessage(___ServerChannelInfo, "SmartIMSLibrary", "SmartIMSService", "RemoveFileResponse")
    ___Message.FinalizeMessage()
    ' roNoResponse is set only after the response is initialized and finalized. The response
    ' message is still built the standard way, and only its delivery differs.
    ___oResponseOptions = RemObjects.SDK.Server.ResponseOptions.roNoResponse
  End Sub
  ''' <summary>
  ''' Parameterless getter whose string result is written with WriteWideString. The wide kind must
  ''' match the client's reader for this field, whereas most other parameterless string probes below
  ''' reply with Ansi strings.
  ''' </summary>
  Public Shared Sub Invoke_GetSystemVersion(ByVal ___Instance As IROService, ByVal ___Message As IMessage, ByVal ___ServerChannelInfo As RemObjects.SDK.Server.IServerChannelInfo, ByRef ___oResponseOptions As RemObjects.SDK.Server.ResponseOptions)
    Dim lResult As String = DirectCast(___Instance, ISmartIMSService).GetSystemVersion()
    ___Message.InitializeResponseMessage(___ServerChannelInfo, "SmartIMSLibrary", "SmartIMSService", "GetSystemVersionResponse")
    ___Message.WriteWideString("Result", lResult)
    ___Message.FinalizeMessage()
    ___oResponseOptions = RemObjects.SDK.Server.ResponseOptions.roDefault
  End Sub
  ''' <summary>
  ''' First of a long run of parameterless license probes. Each one calls a single ISmartIMSService
  ''' getter and writes the value as Result with the writer matching its return type, here Boolean.
  ''' These handlers differ only in the method called, the Response name and that writer choice.
  ''' </summary>
  Public Shared Sub Invoke_CheckProductIsActivate(ByVal ___Instance As IROService, ByVal ___Message As IMessage, ByVal ___ServerChannelInfo As RemObjects.SDK.Server.IServerChannelInfo, ByRef ___oResponseOptions As RemObjects.SDK.Server.ResponseOptions)
    Dim lResult As Boolean = DirectCast(___Instance, ISmartIMSService).CheckProductIsActivate()
    ' The Response name carries the service method's own spelling, so a rename of the interface
    ' method must be mirrored in this string.
    ___Message.InitializeResponseMessage(___ServerChannelInfo, "SmartIMSLibrary", "SmartIMSService", "CheckProductIsActivateResponse")
    ___Message.WriteBoolean("Result", lResult)
    ___Message.FinalizeMessage()
    ___oResponseOptions = RemObjects.SDK.Server.ResponseOptions.roDefault
  End Sub
  ''' <summary>
  ''' Returns the registered company name as an Ansi string. Because the reply is Ansi, characters
  ''' outside the sender's Ansi range may not round-trip. Changing to a Wide writer would also
  ''' require the client to read it as Wide.
  ''' </summary>
  Public Shared Sub Invoke_CheckProductRegisteredToCompanyName(ByVal ___Instance As IROService, ByVal ___Message As IMessage, ByVal ___ServerChannelInfo As RemObjects.SDK.Server.IServerChannelInfo, ByRef ___oResponseOptions As RemObjects.SDK.Server.ResponseOptions)
    Dim lResult As String = DirectCast(___Instance, ISmartIMSService).CheckProductRegisteredToCompanyName()
    ___Message.InitializeResponseMessage(___ServerChannelInfo, "SmartIMSLibrary", "SmartIMSService", "CheckProductRegisteredToCompanyNameResponse")
    ___Message.WriteAnsiString("Result", lResult)
    ___Message.FinalizeMessage()
    ___oResponseOptions = RemObjects.SDK.Server.ResponseOptions.roDefault
  End Sub
  ''' <summary>
  ''' Same Ansi-string probe as the company name, returning the ROC value exactly as the service
  ''' supplies it. No formatting is applied here.
  ''' </summary>
  Public Shared Sub Invoke_CheckProductRegisteredToCompanyROC(ByVal ___Instance As IROService, ByVal ___Message As IMessage, ByVal ___ServerChannelInfo As RemObjects.SDK.Server.IServerChannelInfo, ByRef ___oResponseOptions As RemObjects.SDK.Server.ResponseOptions)
    Dim lResult As String = DirectCast(___Instance, ISmartIMSService).CheckProductRegisteredToCompanyROC()
    ___Message.InitializeResponseMessage(___ServerChannelInfo, "SmartIMSLibrary", "SmartIMSService", "CheckProductRegisteredToCompanyROCResponse")
    ___Message.WriteAnsiString("Result", lResult)
    ___Message.FinalizeMessage()
    ___oResponseOptions = RemObjects.SDK.Server.ResponseOptions.roDefault
  End Sub
  ''' <summary>
  ''' Returns the product serial key as an Ansi string. The invoker neither masks nor validates it.
  ''' </summary>
  Public Shared Sub Invoke_CheckProductSerialKey(ByVal ___Instance As IROService, ByVal ___Message As IMessage, ByVal ___ServerChannelInfo As RemObjects.SDK.Server.IServerChannelInfo, ByRef ___oResponseOptions As RemObjects.SDK.Server.ResponseOptions)
    Dim lResult As String = DirectCast(___Instance, ISmartIMSService).CheckProductSerialKey()
    ___Message.InitializeResponseMessage(___ServerChannelInfo, "SmartIMSLibrary", "SmartIMSService", "CheckProductSerialKeyResponse")
    ___Message.WriteAnsiString("Result", lResult)
    ___Message.FinalizeMessage()
    ___oResponseOptions = RemObjects.SDK.Server.ResponseOptions.roDefault
  End Sub
  ''' <summary>
  ''' DateTime probes like this one use WriteDateTime. The invoker performs no time-zone or calendar
  ''' conversion of its own, so the client sees the value the service produced.
  ''' </summary>
  Public Shared Sub Invoke_CheckProductActivationDate(ByVal ___Instance As IROService, ByVal ___Message As IMessage, ByVal ___ServerChannelInfo As RemObjects.SDK.Server.IServerChannelInfo, ByRef ___oResponseOptions As RemObjects.SDK.Server.ResponseOptions)
    Dim lResult As DateTime = DirectCast(___Instance, ISmartIMSService).CheckProductActivationDate()
    ___Message.InitializeResponseMessage(___ServerChannelInfo, "SmartIMSLibrary", "SmartIMSService", "CheckProductActivationDateResponse")
    ' The date goes out as a DateTime field, not as text, so clients do not parse a formatted
    ' string.
    ___Message.WriteDateTime("Result", lResult)
    ___Message.FinalizeMessage()
    ___oResponseOptions = RemObjects.SDK.Server.ResponseOptions.roDefault
  End Sub
  ''' <summary>
  ''' Expiry date counterpart of the activation date probe. Both are separate round trips, so a
  ''' client comparing them gets values from two different moments.
  ''' </summary>
  Public Shared Sub Invoke_CheckProductExpiryDate(ByVal ___Instance As IROService, ByVal ___Message As IMessage, ByVal ___ServerChannelInfo As RemObjects.SDK.Server.IServerChannelInfo, ByRef ___oResponseOptions As RemObjects.SDK.Server.ResponseOptions)
    Dim lResult As DateTime = DirectCast(___Instance, ISmartIMSService).CheckProductExpiryDate()
    ___Message.InitializeResponseMessage(___ServerChannelInfo, "SmartIMSLibrary", "SmartIMSService", "CheckProductExpiryDateResponse")
    ___Message.WriteDateTime("Result", lResult)
    ___Message.FinalizeMessage()
    ___oResponseOptions = RemObjects.SDK.Server.ResponseOptions.roDefault
  End Sub
  ''' <summary>
  ''' Boolean form of the expiry check. It is computed by the service, not derived here from the
  ''' expiry date probe, so the two can only disagree if the service's logic makes them.
  ''' </summary>
  Public Shared Sub Invoke_CheckProductIsExpired(ByVal ___Instance As IROService, ByVal ___Message As IMessage, ByVal ___ServerChannelInfo As RemObjects.SDK.Server.IServerChannelInfo, ByRef ___oResponseOptions As RemObjects.SDK.Server.ResponseOptions)
    Dim lResult As Boolean = DirectCast(___Instance, ISmartIMSService).CheckProductIsExpired()
    ___Message.InitializeResponseMessage(___ServerChannelInfo, "SmartIMSLibrary", "SmartIMSService", "CheckProductIsExpiredResponse")
    ___Message.WriteBoolean("Result", lResult)
    ___Message.FinalizeMessage()
    ___oResponseOptions = RemObjects.SDK.Server.ResponseOptions.roDefault
  End Sub
  ''' <summary>
  ''' Returns the license type as an Ansi string. The invoker attaches no meaning to particular
  ''' values.
  ''' </summary>
  Public Shared Sub Invoke_CheckProductLicenseType(ByVal ___Instance As IROService, ByVal ___Message As IMessage, ByVal ___ServerChannelInfo As RemObjects.SDK.Server.IServerChannelInfo, ByRef ___oResponseOptions As RemObjects.SDK.Server.ResponseOptions)
    Dim lResult As String = DirectCast(___Instance, ISmartIMSService).CheckProductLicenseType()
    ___Message.InitializeResponseMessage(___ServerChannelInfo, "SmartIMSLibrary", "SmartIMSService", "CheckProductLicenseTypeResponse")
    ___Message.WriteAnsiString("Result", lResult)
    ___Message.FinalizeMessage()
    ___oResponseOptions = RemObjects.SDK.Server.ResponseOptions.roDefault
  End Sub
  ''' <summary>
  ''' Ansi-string probe for the licensed country name, passed through unchanged.
  ''' </summary>
  Public Shared Sub Invoke_CheckProductCountryName(ByVal ___Instance As IROService, ByVal ___Message As IMessage, ByVal ___ServerChannelInfo As RemObjects.SDK.Server.IServerChannelInfo, ByRef ___oResponseOptions As RemObjects.SDK.Server.ResponseOptions)
    Dim lResult As String = DirectCast(___Instance, ISmartIMSService).CheckProductCountryName()
    ___Message.InitializeResponseMessage(___ServerChannelInfo, "SmartIMSLibrary", "SmartIMSService", "CheckProductCountryNameResponse")
    ___Message.WriteAnsiString("Result", lResult)
    ___Message.FinalizeMessage()
    ___oResponseOptions = RemObjects.SDK.Server.ResponseOptions.roDefault
  End Sub
  ''' <summary>
  ''' Int32 probe for the licensed user count, written with WriteInt32. Zero or negative values are
  ''' not treated specially here.
  ''' </summary>
  Public Shared Sub Invoke_CheckProductLicenseUserCount(ByVal ___Instance As IROService, ByVal ___Message As IMessage, ByVal ___ServerChannelInfo As RemObjects.SDK.Server.IServerChannelInfo, ByRef ___oResponseOptions As RemObjects.SDK.Server.ResponseOptions)
    Dim lResult As Integer = DirectCast(___Instance, ISmartIMSService).CheckProductLicenseUserCount()
    ___Message.InitializeResponseMessage(___ServerChannelInfo, "SmartIMSLibrary", "SmartIMSService", "CheckProductLicenseUserCountResponse")
    ___Message.WriteInt32("Result", lResult)
    ___Message.FinalizeMessage()
    ___oResponseOptions = RemObjects.SDK.Server.ResponseOptions.roDefault
  End Sub
  ''' <summary>
  ''' First of the feature-permission probes named CheckProductAllow_. Each returns one Boolean flag
  ''' from the service and writes it as Result.
  ''' </summary>
  Public Shared Sub Invoke_CheckProductAllow_Business_Intelligence(ByVal ___Instance As IROService, ByVal ___Message As IMessage, ByVal ___ServerChannelInfo As RemObjects.SDK.Server.IServerChannelInfo, ByRef ___oResponseOptions As RemObjects.SDK.Server.ResponseOptions)
    Dim lResult As Boolean = DirectCast(___Instance, ISmartIMSService).CheckProductAllow_Business_Intelligence()
    ___Message.InitializeResponseMessage(___ServerChannelInfo, "SmartIMSLibrary", "SmartIMSService", "CheckProductAllow_Business_IntelligenceResponse")
    ' True or False goes out untouched. Any default for an unlicensed feature is chosen by the
    ' service, not here.
    ___Message.WriteBoolean("Result", lResult)
    ___Message.FinalizeMessage()
    ___oResponseOptions = RemObjects.SDK.Server.ResponseOptions.roDefault
  End Sub
  ''' <summary>
  ''' Boolean feature probe for promotions. It follows the same pattern as the other
  ''' CheckProductAllow_ handlers.
  ''' </summary>
  Public Shared Sub Invoke_CheckProductAllow_Promotion(ByVal ___Instance As IROService, ByVal ___Message As IMessage, ByVal ___ServerChannelInfo As RemObjects.SDK.Server.IServerChannelInfo, ByRef ___oResponseOptions As RemObjects.SDK.Server.ResponseOptions)
    Dim lResult As Boolean = DirectCast(___Instance, ISmartIMSService).CheckProductAllow_Promotion()
    ___Message.InitializeResponseMessage(___ServerChannelInfo, "SmartIMSLibrary", "SmartIMSService", "CheckProductAllow_PromotionResponse")
    ___Message.WriteBoolean("Result", lResult)
    ___Message.FinalizeMessage()
    ___oResponseOptions = RemObjects.SDK.Server.ResponseOptions.roDefault
  End Sub
  ''' <summary>
  ''' First of three block probes, returning the flag. The start date and the message come from the
  ''' two handlers that follow. Each is its own round trip, so a client reading all three may mix
  ''' values if the license data changes between calls.
  ''' </summary>
  Public Shared Sub Invoke_CheckProductIsBlock(ByVal ___Instance As IROService, ByVal ___Message As IMessage, ByVal ___ServerChannelInfo As RemObjects.SDK.Server.IServerChannelInfo, ByRef ___oResponseOptions As RemObjects.SDK.Server.ResponseOptions)
    Dim lResult As Boolean = DirectCast(___Instance, ISmartIMSService).CheckProductIsBlock()
    ___Message.InitializeResponseMessage(___ServerChannelInfo, "SmartIMSLibrary", "SmartIMSService", "CheckProductIsBlockResponse")
    ___Message.WriteBoolean("Result", lResult)
    ___Message.FinalizeMessage()
    ___oResponseOptions = RemObjects.SDK.Server.ResponseOptions.roDefault
  End Sub
  ''' <summary>
  ''' Block start date, written with WriteDateTime. It is meaningful to the client only together
  ''' with the flag from the previous probe.
  ''' </summary>
  Public Shared Sub Invoke_CheckProductBlockFromDate(ByVal ___Instance As IROService, ByVal ___Message As IMessage, ByVal ___ServerChannelInfo As RemObjects.SDK.Server.IServerChannelInfo, ByRef ___oResponseOptions As RemObjects.SDK.Server.ResponseOptions)
    Dim lResult As DateTime = DirectCast(___Instance, ISmartIMSService).CheckProductBlockFromDate()
    ___Message.InitializeResponseMessage(___ServerChannelInfo, "SmartIMSLibrary", "SmartIMSService", "CheckProductBlockFromDateResponse")
    ___Message.WriteDateTime("Result", lResult)
    ___Message.FinalizeMessage()
    ___oResponseOptions = RemObjects.SDK.Server.ResponseOptions.roDefault
  End Sub
  ''' <summary>
  ''' Block message text, returned as an Ansi string. The invoker does not localize or format it.
  ''' </summary>
  Public Shared Sub Invoke_CheckProductBlockMessage(ByVal ___Instance As IROService, ByVal ___Message As IMessage, ByVal ___ServerChannelInfo As RemObjects.SDK.Server.IServerChannelInfo, ByRef ___oResponseOptions As RemObjects.SDK.Server.ResponseOptions)
    Dim lResult As String = DirectCast(___Instance, ISmartIMSService).CheckProductBlockMessage()
    ___Message.InitializeResponseMessage(___ServerChannelInfo, "SmartIMSLibrary", "SmartIMSService", "CheckProductBlockMessageResponse")
    ___Message.WriteAnsiString("Result", lResult)
    ___Message.FinalizeMessage()
    ___oResponseOptions = RemObjects.SDK.Server.ResponseOptions.roDefault
  End Sub
  ''' <summary>
  ''' First of the Cover probes: subscription flag, serial key, activation date, expiry date, days
  ''' to expire and year version. Each is fetched independently from the service.
  ''' </summary>
  Public Shared Sub Invoke_CheckCoverIsSubscribe(ByVal ___Instance As IROService, ByVal ___Message As IMessage, ByVal ___ServerChannelInfo As RemObjects.SDK.Server.IServerChannelInfo, ByRef ___oResponseOptions As RemObjects.SDK.Server.ResponseOptions)
    Dim lResult As Boolean = DirectCast(___Instance, ISmartIMSService).CheckCoverIsSubscribe()
    ___Message.InitializeResponseMessage(___ServerChannelInfo, "SmartIMSLibrary", "SmartIMSService", "CheckCoverIsSubscribeResponse")
    ___Message.WriteBoolean("Result", lResult)
    ___Message.FinalizeMessage()
    ___oResponseOptions = RemObjects.SDK.Server.ResponseOptions.roDefault
  End Sub
  ''' <summary>
  ''' Cover serial key as an Ansi string, separate from the product serial key returned by the
  ''' product-level probe.
  ''' </summary>
  Public Shared Sub Invoke_CheckCoverSerialKey(ByVal ___Instance As IROService, ByVal ___Message As IMessage, ByVal ___ServerChannelInfo As RemObjects.SDK.Server.IServerChannelInfo, ByRef ___oResponseOptions As RemObjects.SDK.Server.ResponseOptions)
    Dim lResult As String = DirectCast(___Instance, ISmartIMSService).CheckCoverSerialKey()
    ___Message.InitializeResponseMessage(___ServerChannelInfo, "SmartIMSLibrary", "SmartIMSService", "CheckCoverSerialKeyResponse")
    ___Message.WriteAnsiString("Result", lResult)
    ___Message.FinalizeMessage()
    ___oResponseOptions = RemObjects.SDK.Server.ResponseOptions.roDefault
  End Sub
  ''' <summary>
  ''' Cover activation date, written with WriteDateTime.
  ''' </summary>
  Public Shared Sub Invoke_CheckCoverActivateDate(ByVal ___Instance As IROService, ByVal ___Message As IMessage, ByVal ___ServerChannelInfo As RemObjects.SDK.Server.IServerChannelInfo, ByRef ___oResponseOptions As RemObjects.SDK.Server.ResponseOptions)
    Dim lResult As DateTime = DirectCast(___Instance, ISmartIMSService).CheckCoverActivateDate()
    ___Message.InitializeResponseMessage(___ServerChannelInfo, "SmartIMSLibrary", "SmartIMSService", "CheckCoverActivateDateResponse")
    ___Message.WriteDateTime("Result", lResult)
    ___Message.FinalizeMessage()
    ___oResponseOptions = RemObjects.SDK.Server.ResponseOptions.roDefault
  End Sub
  ''' <summary>
  ''' Cover expiry date, written with WriteDateTime. It pairs with the days-to-expire probe, but
  ''' that count is computed by the service, not here.
  ''' </summary>
  Public Shared Sub Invoke_CheckCoverExpiryDate(ByVal ___Instance As IROService, ByVal ___Message As IMessage, ByVal ___ServerChannelInfo As RemObjects.SDK.Server.IServerChannelInfo, ByRef ___oResponseOptions As RemObjects.SDK.Server.ResponseOptions)
    Dim lResult As DateTime = DirectCast(___Instance, ISmartIMSService).CheckCoverExpiryDate()
    ___Message.InitializeResponseMessage(___ServerChannelInfo, "SmartIMSLibrary", "SmartIMSService", "CheckCoverExpiryDateResponse")
    ___Message.WriteDateTime("Result", lResult)
    ___Message.FinalizeMessage()
    ___oResponseOptions = RemObjects.SDK.Server.ResponseOptions.roDefault
  End Sub
  ''' <summary>
  ''' Int32 count of days remaining for the cover. A negative number, if the service returns one, is
  ''' passed through as-is.
  ''' </summary>
  Public Shared Sub Invoke_CheckCoverDaysToExpire(ByVal ___Instance As IROService, ByVal ___Message As IMessage, ByVal ___ServerChannelInfo As RemObjects.SDK.Server.IServerChannelInfo, ByRef ___oResponseOptions As RemObjects.SDK.Server.ResponseOptions)
    Dim lResult As Integer = DirectCast(___Instance, ISmartIMSService).CheckCoverDaysToExpire()
    ___Message.InitializeResponseMessage(___ServerChannelInfo, "SmartIMSLibrary", "SmartIMSService", "CheckCoverDaysToExpireResponse")
    ___Message.WriteInt32("Result", lResult)
    ___Message.FinalizeMessage()
    ___oResponseOptions = RemObjects.SDK.Server.ResponseOptions.roDefault
  End Sub
  ''' <summary>
  ''' Int32 year version of the cover, written with WriteInt32.
  ''' </summary>
  Public Shared Sub Invoke_CheckCoverYearVersion(ByVal ___Instance As IROService, ByVal ___Message As IMessage, ByVal ___ServerChannelInfo As RemObjects.SDK.Server.IServerChannelInfo, ByRef ___oResponseOptions As RemObjects.SDK.Server.ResponseOptions)
    Dim lResult As Integer = DirectCast(___Instance, ISmartIMSService).CheckCoverYearVersion()
    ___Message.InitializeResponseMessage(___ServerChannelInfo, "SmartIMSLibrary", "SmartIMSService", "CheckCoverYearVersionResponse")
    ___Message.WriteInt32("Result", lResult)
    ___Message.FinalizeMessage()
    ___oResponseOptions = RemObjects.SDK.Server.ResponseOptions.roDefault
  End Sub
  ''' <summary>
  ''' First of the service-provider contact probes (name, contact person, telephone, fax, email,
  ''' website). Each returns one Ansi string from the service.
  ''' </summary>
  Public Shared Sub Invoke_CheckServiceProviderName(ByVal ___Instance As IROService, ByVal ___Message As IMessage, ByVal ___ServerChannelInfo As RemObjects.SDK.Server.IServerChannelInfo, ByRef ___oResponseOptions As RemObjects.SDK.Server.ResponseOptions)
    Dim lResult As String = DirectCast(___Instance, ISmartIMSService).CheckServiceProviderName()
    ___Message.InitializeResponseMessage(___ServerChannelInfo, "SmartIMSLibrary", "SmartIMSService", "CheckServiceProviderNameResponse")
    ___Message.WriteAnsiString("Result", lResult)
    ___Message.FinalizeMessage()
    ___oResponseOptions = RemObjects.SDK.Server.ResponseOptions.roDefault
  End Sub
  ''' <summary>
  ''' Contact person field of the service-provider block, returned as an Ansi string.
  ''' </summary>
  Public Shared Sub Invoke_CheckServiceProviderContactPerson(ByVal ___Instance As IROService, ByVal ___Message As IMessage, ByVal ___ServerChannelInfo As RemObjects.SDK.Server.IServerChannelInfo, ByRef ___oResponseOptions As RemObjects.SDK.Server.ResponseOptions)
    Dim lResult As String = DirectCast(___Instance, ISmartIMSService).CheckServiceProviderContactPerson()
    ___Message.InitializeResponseMessage(___ServerChannelInfo, "SmartIMSLibrary", "SmartIMSService", "CheckServiceProviderContactPersonResponse")
    ___Message.WriteAnsiString("Result", lResult)
    ___Message.FinalizeMessage()
    ___oResponseOptions = RemObjects.SDK.Server.ResponseOptions.roDefault
  End Sub
  ''' <summary>
  ''' Telephone field, returned as an Ansi string with no formatting applied here.
  ''' </summary>
  Public Shared Sub Invoke_CheckServiceProviderTelephone(ByVal ___Instance As IROService, ByVal ___Message As IMessage, ByVal ___ServerChannelInfo As RemObjects.SDK.Server.IServerChannelInfo, ByRef ___oResponseOptions As RemObjects.SDK.Server.ResponseOptions)
    Dim lResult As String = DirectCast(___Instance, ISmartIMSService).CheckServiceProviderTelephone()
    ___Message.InitializeResponseMessage(___ServerChannelInfo, "SmartIMSLibrary", "SmartIMSService", "CheckServiceProviderTelephoneResponse")
    ___Message.WriteAnsiString("Result", lResult)
    ___Message.FinalizeMessage()
    ___oResponseOptions = RemObjects.SDK.Server.ResponseOptions.roDefault
  End Sub
  ''' <summary>
  ''' Fax field, returned as an Ansi string.
  ''' </summary>
  Public Shared Sub Invoke_CheckServiceProviderFax(ByVal ___Instance As IROService, ByVal ___Message As IMessage, ByVal ___ServerChannelInfo As RemObjects.SDK.Server.IServerChannelInfo, ByRef ___oResponseOptions As RemObjects.SDK.Server.ResponseOptions)
    Dim lResult As String = DirectCast(___Instance, ISmartIMSService).CheckServiceProviderFax()
    ___Message.InitializeResponseMessage(___ServerChannelInfo, "SmartIMSLibrary", "SmartIMSService", "CheckServiceProviderFaxResponse")
    ___Message.WriteAnsiString("Result", lResult)
    ___Message.FinalizeMessage()
    ___oResponseOptions = RemObjects.SDK.Server.ResponseOptions.roDefault
  End Sub
  ''' <summary>
  ''' Email field, returned as an Ansi string and not validated by the invoker.
  ''' </summary>
  Public Shared Sub Invoke_CheckServiceProviderEmail(ByVal ___Instance As IROService, ByVal ___Message As IMessage, ByVal ___ServerChannelInfo As RemObjects.SDK.Server.IServerChannelInfo, ByRef ___oResponseOptions As RemObjects.SDK.Server.ResponseOptions)
    Dim lResult As String = DirectCast(___Instance, ISmartIMSService).CheckServiceProviderEmail()
    ___Message.InitializeResponseMessage(___ServerChannelInfo, "SmartIMSLibrary", "SmartIMSService", "CheckServiceProviderEmailResponse")
    ___Message.WriteAnsiString("Result", lResult)
    ___Message.FinalizeMessage()
    ___oResponseOptions = RemObjects.SDK.Server.ResponseOptions.roDefault
  End Sub
  ''' <summary>
  ''' Website field of the service-provider block, returned as an Ansi string.
  ''' </summary>
  Public Shared Sub Invoke_CheckServiceProviderWebSite(ByVal ___Instance As IROService, ByVal ___Message As IMessage, ByVal ___ServerChannelInfo As RemObjects.SDK.Server.IServerChannelInfo, ByRef ___oResponseOptions As RemObjects.SDK.Server.ResponseOptions)
    Dim lResult As String = DirectCast(___Instance, ISmartIMSService).CheckServiceProviderWebSite()
    ___Message.InitializeResponseMessage(___ServerChannelInfo, "SmartIMSLibrary", "SmartIMSService", "CheckServiceProviderWebSiteResponse")
    ___Message.WriteAnsiString("Result", lResult)
    ___Message.FinalizeMessage()
    ___oResponseOptions = RemObjects.SDK.Server.ResponseOptions.roDefault
  End Sub
  ''' <summary>
  ''' Returns another website string from the service in Ansi form, separate from the
  ''' service-provider website above.
  ''' </summary>
  Public Shared Sub Invoke_CheckEldeNixWebSite(ByVal ___Instance As IROService, ByVal ___Message As IMessage, ByVal ___ServerChannelInfo As RemObjects.SDK.Server.IServerChannelInfo, ByRef ___oResponseOptions As RemObjects.SDK.Server.ResponseOptions)
    Dim lResult As String = DirectCast(___Instance, ISmartIMSService).CheckEldeNixWebSite()
    ___Message.InitializeResponseMessage(___ServerChannelInfo, "SmartIMSLibrary", "SmartIMSService", "CheckEldeNixWebSiteResponse")
    ___Message.WriteAnsiString("Result", lResult)
    ___Message.FinalizeMessage()
    ___oResponseOptions = RemObjects.SDK.Server.ResponseOptions.roDefault
  End Sub
  ''' <summary>
  ''' Boolean probe for whether the cover date is valid. The test itself runs in the service.
  ''' </summary>
  Public Shared Sub Invoke_CheckCoverDateIsValid(ByVal ___Instance As IROService, ByVal ___Message As IMessage, ByVal ___ServerChannelInfo As RemObjects.SDK.Server.IServerChannelInfo, ByRef ___oResponseOptions As RemObjects.SDK.Server.ResponseOptions)
    Dim lResult As Boolean = DirectCast(___Instance, ISmartIMSService).CheckCoverDateIsValid()
    ___Message.InitializeResponseMessage(___ServerChannelInfo, "SmartIMSLibrary", "SmartIMSService", "CheckCoverDateIsValidResponse")
    ___Message.WriteBoolean("Result", lResult)
    ___Message.FinalizeMessage()
    ___oResponseOptions = RemObjects.SDK.Server.ResponseOptions.roDefault
  End Sub
  ''' <summary>
  ''' Returns an Int32 license code from the service. This invoker gives no meaning to particular
  ''' values, so callers must rely on the service's definition.
  ''' </summary>
  Public Shared Sub Invoke_CheckLicense(ByVal ___Instance As IROService, ByVal ___Message As IMessage, ByVal ___ServerChannelInfo As RemObjects.SDK.Server.IServerChannelInfo, ByRef ___oResponseOptions As RemObjects.SDK.Server.ResponseOptions)
    Dim lResult As Integer = DirectCast(___Instance, ISmartIMSService).CheckLicense()
    ___Message.InitializeResponseMessage(___ServerChannelInfo, "SmartIMSLibrary", "SmartIMSService", "CheckLicenseResponse")
    ___Message.WriteInt32("Result", lResult)
    ___Message.FinalizeMessage()
    ___oResponseOptions = RemObjects.SDK.Server.ResponseOptions.roDefault
  End Sub
  ''' <summary>
  ''' Int32 user count under the general license check. The edition-specific counts come from the
  ''' STD, PRO, ENT and LITE probes further down.
  ''' </summary>
  Public Shared Sub Invoke_CheckLicenseUserCount(ByVal ___Instance As IROService, ByVal ___Message As IMessage, ByVal ___ServerChannelInfo As RemObjects.SDK.Server.IServerChannelInfo, ByRef ___oResponseOptions As RemObjects.SDK.Server.ResponseOptions)
    Dim lResult As Integer = DirectCast(___Instance, ISmartIMSService).CheckLicenseUserCount()
    ___Message.InitializeResponseMessage(___ServerChannelInfo, "SmartIMSLibrary", "SmartIMSService", "CheckLicenseUserCountResponse")
    ___Message.WriteInt32("Result", lResult)
    ___Message.FinalizeMessage()
    ___oResponseOptions = RemObjects.SDK.Server.ResponseOptions.roDefault
  End Sub
  ''' <summary>
  ''' License expiry date, written with WriteDateTime.
  ''' </summary>
  Public Shared Sub Invoke_CheckLicenseExpiryDate(ByVal ___Instance As IROService, ByVal ___Message As IMessage, ByVal ___ServerChannelInfo As RemObjects.SDK.Server.IServerChannelInfo, ByRef ___oResponseOptions As RemObjects.SDK.Server.ResponseOptions)
    Dim lResult As DateTime = DirectCast(___Instance, ISmartIMSService).CheckLicenseExpiryDate()
    ___Message.InitializeResponseMessage(___ServerChannelInfo, "SmartIMSLibrary", "SmartIMSService", "CheckLicenseExpiryDateResponse")
    ___Message.WriteDateTime("Result", lResult)
    ___Message.FinalizeMessage()
    ___oResponseOptions = RemObjects.SDK.Server.ResponseOptions.roDefault
  End Sub
  ''' <summary>
  ''' Returns the current session users as an array of TUserInfo. Like the file list, the array is
  ''' registered with the disposer and released after being streamed.
  ''' </summary>
  Public Shared Sub Invoke_GetSessionUserList(ByVal ___Instance As IROService, ByVal ___Message As IMessage, ByVal ___ServerChannelInfo As RemObjects.SDK.Server.IServerChannelInfo, ByRef ___oResponseOptions As RemObjects.SDK.Server.ResponseOptions)
    Dim lObjectManager As New ObjectDisposer(1)
    Try

      ' The service builds the list on each call, and the invoker does not cache it.
      Dim lResult As TUserInfo() = DirectCast(___Instance, ISmartIMSService).GetSessionUserList()
      lObjectManager.Add((lResult))
      ___Message.InitializeResponseMessage(___ServerChannelInfo, "SmartIMSLibrary", "SmartIMSService", "GetSessionUserListResponse")
      ' The declared type is the array type TUserInfo(), so the serializer treats Result as an
      ' array.
      ___Message.Write("Result", lResult, GetType(TUserInfo()), StreamingFormat.[Default])
      ___Message.FinalizeMessage()
      ___oResponseOptions = RemObjects.SDK.Server.ResponseOptions.roDefault
    Finally
      lObjectManager.Dispose()
    End Try
  End Sub
  ''' <summary>
  ''' Text form of the session user list, returned as a single UTF-8 string. How entries are
  ''' separated inside that string is set by the service.
  ''' </summary>
  Public Shared Sub Invoke_GetSessionUserStringList(ByVal ___Instance As IROService, ByVal ___Message As IMessage, ByVal ___ServerChannelInfo As RemObjects.SDK.Server.IServerChannelInfo, ByRef ___oResponseOptions As RemObjects.SDK.Server.ResponseOptions)
    Dim lResult As String = DirectCast(___Instance, ISmartIMSService).GetSessionUserStringList()
    ___Message.InitializeResponseMessage(___ServerChannelInfo, "SmartIMSLibrary", "SmartIMSService", "GetSessionUserStringListResponse")
    ___Message.WriteUtf8String("Result", lResult)
    ___Message.FinalizeMessage()
    ___oResponseOptions = RemObjects.SDK.Server.ResponseOptions.roDefault
  End Sub
  ''' <summary>
  ''' Forwards a transaction ID, read as a Wide string, to the service's approval-request routine.
  ''' Nothing comes back, so the response is finalized empty and marked roNoResponse.
  ''' </summary>
  Public Shared Sub Invoke_SendRequestForApproval(ByVal ___Instance As IROService, ByVal ___Message As IMessage, ByVal ___ServerChannelInfo As RemObjects.SDK.Server.IServerChannelInfo, ByRef ___oResponseOptions As RemObjects.SDK.Server.ResponseOptions)
    Dim aTransactionID As String = ___Message.ReadWideString("aTransactionID")

    ' The call has no return value. Any failure has to surface as an exception, which leaves this
    ' method before the response is built.
    DirectCast(___Instance, ISmartIMSService).SendRequestForApproval(aTransactionID)
    ___Message.InitializeResponseMessage(___ServerChannelInfo, "SmartIMSLibrary", "SmartIMSService", "SendRequestForApprovalResponse")
    ___Message.FinalizeMessage()
    ' roNoResponse is set the same way as in Invoke_RemoveFile.
    ___oResponseOptions = RemObjects.SDK.Server.ResponseOptions.roNoResponse
  End Sub
  ''' <summary>
  ''' Same one-way shape as Invoke_SendRequestForApproval, routed to the supplier-credit-limit
  ''' variant. The Wide transaction ID is the only input.
  ''' </summary>
  Public Shared Sub Invoke_SendRequestForApprovalForSupplierCreditLimit(ByVal ___Instance As IROService, ByVal ___Message As IMessage, ByVal ___ServerChannelInfo As RemObjects.SDK.Server.IServerChannelInfo, ByRef ___oResponseOptions As RemObjects.SDK.Server.ResponseOptions)
    Dim aTransactionID As String = ___Message.ReadWideString("aTransactionID")

    DirectCast(___Instance, ISmartIMSService).SendRequestForApprovalForSupplierCreditLimit(aTransactionID)
    ___Message.InitializeResponseMessage(___ServerChannelInfo, "SmartIMSLibrary", "SmartIMSService", "SendRequestForApprovalForSupplierCreditLimitResponse")
    ___Message.FinalizeMessage()
    ___oResponseOptions = RemObjects.SDK.Server.ResponseOptions.roNoResponse
  End Sub
  ''' <summary>
  ''' One-way handler for the approval response. It reads one Wide transaction ID, calls the
  ''' service, and finalizes an empty response marked roNoResponse.
  ''' </summary>
  Public Shared Sub Invoke_SendRespondForApproval(ByVal ___Instance As IROService, ByVal ___Message As IMessage, ByVal ___ServerChannelInfo As RemObjects.SDK.Server.IServerChannelInfo, ByRef ___oResponseOptions As RemObjects.SDK.Server.ResponseOptions)
    Dim aTransactionID As String = ___Message.ReadWideString("aTransactionID")

    DirectCast(___Instance, ISmartIMSService).SendRespondForApproval(aTransactionID)
    ___Message.InitializeResponseMessage(___ServerChannelInfo, "SmartIMSLibrary", "SmartIMSService", "SendRespondForApprovalResponse")
    ___Message.FinalizeMessage()
    ___oResponseOptions = RemObjects.SDK.Server.ResponseOptions.roNoResponse
  End Sub
  ''' <summary>
  ''' Supplier-credit-limit variant of the approval response handler. It is one-way with the same
  ''' single Wide input.
  ''' </summary>
  Public Shared Sub Invoke_SendRespondForApprovalForSupplierCreditLimit(ByVal ___Instance As IROService, ByVal ___Message As IMessage, ByVal ___ServerChannelInfo As RemObjects.SDK.Server.IServerChannelInfo, ByRef ___oResponseOptions As RemObjects.SDK.Server.ResponseOptions)
    Dim aTransactionID As String = ___Message.ReadWideString("aTransactionID")

    DirectCast(___Instance, ISmartIMSService).SendRespondForApprovalForSupplierCreditLimit(aTransactionID)
    ___Message.InitializeResponseMessage(___ServerChannelInfo, "SmartIMSLibrary", "SmartIMSService", "SendRespondForApprovalForSupplierCreditLimitResponse")
    ___Message.FinalizeMessage()
    ___oResponseOptions = RemObjects.SDK.Server.ResponseOptions.roNoResponse
  End Sub
  ''' <summary>
  ''' Runs SQL against the given Ansi connection string and returns an XmlNode. The node is held by
  ''' the disposer and written with WriteXml, the message's dedicated XML writer, instead of the
  ''' general Write.
  ''' </summary>
  Public Shared Sub Invoke_CustomSQLGetXML(ByVal ___Instance As IROService, ByVal ___Message As IMessage, ByVal ___ServerChannelInfo As RemObjects.SDK.Server.IServerChannelInfo, ByRef ___oResponseOptions As RemObjects.SDK.Server.ResponseOptions)
    Dim lObjectManager As New ObjectDisposer(1)
    Try
      Dim aSQLText As String = ___Message.ReadUtf8String("aSQLText")
      Dim aConnectionString As String = ___Message.ReadAnsiString("aConnectionString")

      ' The connection string is read after the SQL text and passed second, matching the service
      ' signature.
      Dim lResult As System.Xml.XmlNode = DirectCast(___Instance, ISmartIMSService).CustomSQLGetXML(aSQLText, aConnectionString)
      lObjectManager.Add((lResult))
      ___Message.InitializeResponseMessage(___ServerChannelInfo, "SmartIMSLibrary", "SmartIMSService", "CustomSQLGetXMLResponse")
      ' WriteXml serializes the node itself, so the service must return a node, not a string. The
      ' string form is served by Invoke_CustomSQLGetXMLString.
      ___Message.WriteXml("Result", lResult)
      ___Message.FinalizeMessage()
      ___oResponseOptions = RemObjects.SDK.Server.ResponseOptions.roDefault
    Finally
      lObjectManager.Dispose()
    End Try
  End Sub
  ''' <summary>
  ''' String counterpart of Invoke_CustomSQLGetXML. The same UTF-8 SQL and Ansi connection string go
  ''' in, and the XML comes back as a Wide string, so no disposer is involved.
  ''' </summary>
  Public Shared Sub Invoke_CustomSQLGetXMLString(ByVal ___Instance As IROService, ByVal ___Message As IMessage, ByVal ___ServerChannelInfo As RemObjects.SDK.Server.IServerChannelInfo, ByRef ___oResponseOptions As RemObjects.SDK.Server.ResponseOptions)
    Dim aSQLText As String = ___Message.ReadUtf8String("aSQLText")
    Dim aConnectionString As String = ___Message.ReadAnsiString("aConnectionString")

    Dim lResult As String = DirectCast(___Instance, ISmartIMSService).CustomSQLGetXMLString(aSQLText, aConnectionString)
    ___Message.InitializeResponseMessage(___ServerChannelInfo, "SmartIMSLibrary", "SmartIMSService", "CustomSQLGetXMLStringResponse")
    ' The Wide writer lets the XML text carry characters outside the Ansi range.
    ___Message.WriteWideString("Result", lResult)
    ___Message.FinalizeMessage()
    ___oResponseOptions = RemObjects.SDK.Server.ResponseOptions.roDefault
  End Sub
  ''' <summary>
  ''' Passes SQL and a connection string to the service's client-command routine and returns its
  ''' String result with WriteWideString. The inputs are read in the same order as in the XML
  ''' handlers above.
  ''' </summary>
  Public Shared Sub Invoke_CustomSQLClientCommand(ByVal ___Instance As IROService, ByVal ___Message As IMessage, ByVal ___ServerChannelInfo As RemObjects.SDK.Server.IServerChannelInfo, ByRef ___oResponseOptions As RemObjects.SDK.Server.ResponseOptions)
    Dim aSQLText As String = ___Message.ReadUtf8String("aSQLText")
    Dim aConnectionString As String = ___Message.ReadAnsiString("aConnectionString")

    Dim lResult As String = DirectCast(___Instance, ISmartIMSService).CustomSQLClientCommand(aSQLText, aConnectionString)
    ___Message.InitializeResponseMessage(___ServerChannelInfo, "SmartIMSLibrary", "SmartIMSService", "CustomSQLClientCommandResponse")
    ___Message.WriteWideString("Result", lResult)
    ___Message.FinalizeMessage()
    ___oResponseOptions = RemObjects.SDK.Server.ResponseOptions.roDefault
  End Sub
  ''' <summary>
  ''' First of twelve edition user-count probes (STD, PRO, ENT and LITE, each for Accounting,
  ''' Inventory and Full). Every one returns a single Int32 from the service and writes it with
  ''' WriteInt32.
  ''' </summary>
  Public Shared Sub Invoke_CheckLicenseSTDAccountingUserCount(ByVal ___Instance As IROService, ByVal ___Message As IMessage, ByVal ___ServerChannelInfo As RemObjects.SDK.Server.IServerChannelInfo, ByRef ___oResponseOptions As RemObjects.SDK.Server.ResponseOptions)
    Dim lResult As Integer = DirectCast(___Instance, ISmartIMSService).CheckLicenseSTDAccountingUserCount()
    ___Message.InitializeResponseMessage(___ServerChannelInfo, "SmartIMSLibrary", "SmartIMSService", "CheckLicenseSTDAccountingUserCountResponse")
    ___Message.WriteInt32("Result", lResult)
    ___Message.FinalizeMessage()
    ___oResponseOptions = RemObjects.SDK.Server.ResponseOptions.roDefault
  End Sub
  ''' <summary>
  ''' STD Inventory user count, returned as an Int32.
  ''' </summary>
  Public Shared Sub Invoke_CheckLicenseSTDInventoryUserCount(ByVal ___Instance As IROService, ByVal ___Message As IMessage, ByVal ___ServerChannelInfo As RemObjects.SDK.Server.IServerChannelInfo, ByRef ___oResponseOptions As RemObjects.SDK.Server.ResponseOptions)
    Dim lResult As Integer = DirectCast(___Instance, ISmartIMSService).CheckLicenseSTDInventoryUserCount()
    ___Message.InitializeResponseMessage(___ServerChannelInfo, "SmartIMSLibrary", "SmartIMSService", "CheckLicenseSTDInventoryUserCountResponse")
    ___Message.WriteInt32("Result", lResult)
    ___Message.FinalizeMessage()
    ___oResponseOptions = RemObjects.SDK.Server.ResponseOptions.roDefault
  End Sub
  ''' <summary>
  ''' STD Full user count, returned as an Int32.
  ''' </summary>
  Public Shared Sub Invoke_CheckLicenseSTDFullUserCount(ByVal ___Instance As IROService, ByVal ___Message As IMessage, ByVal ___ServerChannelInfo As RemObjects.SDK.Server.IServerChannelInfo, ByRef ___oResponseOptions As RemObjects.SDK.Server.ResponseOptions)
    Dim lResult As Integer = DirectCast(___Instance, ISmartIMSService).CheckLicenseSTDFullUserCount()
    ___Message.InitializeResponseMessage(___ServerChannelInfo, "SmartIMSLibrary", "SmartIMSService", "CheckLicenseSTDFullUserCountResponse")
    ___Message.WriteInt32("Result", lResult)
    ___Message.FinalizeMessage()
    ___oResponseOptions = RemObjects.SDK.Server.ResponseOptions.roDefault
  End Sub
  ''' <summary>
  ''' PRO Accounting user count, returned as an Int32.
  ''' </summary>
  Public Shared Sub Invoke_CheckLicensePROAccountingUserCount(ByVal ___Instance As IROService, ByVal ___Message As IMessage, ByVal ___ServerChannelInfo As RemObjects.SDK.Server.IServerChannelInfo, ByRef ___oResponseOptions As RemObjects.SDK.Server.ResponseOptions)
    Dim lResult As Integer = DirectCast(___Instance, ISmartIMSService).CheckLicensePROAccountingUserCount()
    ___Message.InitializeResponseMessage(___ServerChannelInfo, "SmartIMSLibrary", "SmartIMSService", "CheckLicensePROAccountingUserCountResponse")
    ___Message.WriteInt32("Result", lResult)
    ___Message.FinalizeMessage()
    ___oResponseOptions = RemObjects.SDK.Server.ResponseOptions.roDefault
  End Sub
  ''' <summary>
  ''' PRO Inventory user count, returned as an Int32.
  ''' </summary>
  Public Shared Sub Invoke_CheckLicensePROInventoryUserCount(ByVal ___Instance As IROService, ByVal ___Message As IMessage, ByVal ___ServerChannelInfo As RemObjects.SDK.Server.IServerChannelInfo, ByRef ___oResponseOptions As RemObjects.SDK.Server.ResponseOptions)
    Dim lResult As Integer = DirectCast(___Instance, ISmartIMSService).CheckLicensePROInventoryUserCount()
    ___Message.InitializeResponseMessage(___ServerChannelInfo, "SmartIMSLibrary", "SmartIMSService", "CheckLicensePROInventoryUserCountResponse")
    ___Message.WriteInt32("Result", lResult)
    ___Message.FinalizeMessage()
    ___oResponseOptions = RemObjects.SDK.Server.ResponseOptions.roDefault
  End Sub
  ''' <summary>
  ''' PRO Full user count, returned as an Int32.
  ''' </summary>
  Public Shared Sub Invoke_CheckLicensePROFullUserCount(ByVal ___Instance As IROService, ByVal ___Message As IMessage, ByVal ___ServerChannelInfo As RemObjects.SDK.Server.IServerChannelInfo, ByRef ___oResponseOptions As RemObjects.SDK.Server.ResponseOptions)
    Dim lResult As Integer = DirectCast(___Instance, ISmartIMSService).CheckLicensePROFullUserCount()
    ___Message.InitializeResponseMessage(___ServerChannelInfo, "SmartIMSLibrary", "SmartIMSService", "CheckLicensePROFullUserCountResponse")
    ___Message.WriteInt32("Result", lResult)
    ___Message.FinalizeMessage()
    ___oResponseOptions = RemObjects.SDK.Server.ResponseOptions.roDefault
  End Sub
  ''' <summary>
  ''' ENT Accounting user count, returned as an Int32.
  ''' </summary>
  Public Shared Sub Invoke_CheckLicenseENTAccountingUserCount(ByVal ___Instance As IROService, ByVal ___Message As IMessage, ByVal ___ServerChannelInfo As RemObjects.SDK.Server.IServerChannelInfo, ByRef ___oResponseOptions As RemObjects.SDK.Server.ResponseOptions)
    Dim lResult As Integer = DirectCast(___Instance, ISmartIMSService).CheckLicenseENTAccountingUserCount()
    ___Message.InitializeResponseMessage(___ServerChannelInfo, "SmartIMSLibrary", "SmartIMSService", "CheckLicenseENTAccountingUserCountResponse")
    ___Message.WriteInt32("Result", lResult)
    ___Message.FinalizeMessage()
    ___oResponseOptions = RemObjects.SDK.Server.ResponseOptions.roDefault
  End Sub
  ''' <summary>
  ''' ENT Inventory user count, returned as an Int32.
  ''' </summary>
  Public Shared Sub Invoke_CheckLicenseENTInventoryUserCount(ByVal ___Instance As IROService, ByVal ___Message As IMessage, ByVal ___ServerChannelInfo As RemObjects.SDK.Server.IServerChannelInfo, ByRef ___oResponseOptions As RemObjects.SDK.Server.ResponseOptions)
    Dim lResult As Integer = DirectCast(___Instance, ISmartIMSService).CheckLicenseENTInventoryUserCount()
    ___Message.InitializeResponseMessage(___ServerChannelInfo, "SmartIMSLibrary", "SmartIMSService", "CheckLicenseENTInventoryUserCountResponse")
    ___Message.WriteInt32("Result", lResult)
    ___Message.FinalizeMessage()
    ___oResponseOptions = RemObjects.SDK.Server.ResponseOptions.roDefault
  End Sub
  ''' <summary>
  ''' ENT Full user count, returned as an Int32.
  ''' </summary>
  Public Shared Sub Invoke_CheckLicenseENTFullUserCount(ByVal ___Instance As IROService, ByVal ___Message As IMessage, ByVal ___ServerChannelInfo As RemObjects.SDK.Server.IServerChannelInfo, ByRef ___oResponseOptions As RemObjects.SDK.Server.ResponseOptions)
    Dim lResult As Integer = DirectCast(___Instance, ISmartIMSService).CheckLicenseENTFullUserCount()
    ___Message.InitializeResponseMessage(___ServerChannelInfo, "SmartIMSLibrary", "SmartIMSService", "CheckLicenseENTFullUserCountResponse")
    ___Message.WriteInt32("Result", lResult)
    ___Message.FinalizeMessage()
    ___oResponseOptions = RemObjects.SDK.Server.ResponseOptions.roDefault
  End Sub
  ''' <summary>
  ''' LITE Accounting user count. It comes from a different service method than the CheckProductLite
  ''' user counts at the end of this class.
  ''' </summary>
  Public Shared Sub Invoke_CheckLicenseLITEAccountingUserCount(ByVal ___Instance As IROService, ByVal ___Message As IMessage, ByVal ___ServerChannelInfo As RemObjects.SDK.Server.IServerChannelInfo, ByRef ___oResponseOptions As RemObjects.SDK.Server.ResponseOptions)
    Dim lResult As Integer = DirectCast(___Instance, ISmartIMSService).CheckLicenseLITEAccountingUserCount()
    ___Message.InitializeResponseMessage(___ServerChannelInfo, "SmartIMSLibrary", "SmartIMSService", "CheckLicenseLITEAccountingUserCountResponse")
    ___Message.WriteInt32("Result", lResult)
    ___Message.FinalizeMessage()
    ___oResponseOptions = RemObjects.SDK.Server.ResponseOptions.roDefault
  End Sub
  ''' <summary>
  ''' LITE Inventory user count, returned as an Int32.
  ''' </summary>
  Public Shared Sub Invoke_CheckLicenseLITEInventoryUserCount(ByVal ___Instance As IROService, ByVal ___Message As IMessage, ByVal ___ServerChannelInfo As RemObjects.SDK.Server.IServerChannelInfo, ByRef ___oResponseOptions As RemObjects.SDK.Server.ResponseOptions)
    Dim lResult As Integer = DirectCast(___Instance, ISmartIMSService).CheckLicenseLITEInventoryUserCount()
    ___Message.InitializeResponseMessage(___ServerChannelInfo, "SmartIMSLibrary", "SmartIMSService", "CheckLicenseLITEInventoryUserCountResponse")
    ___Message.WriteInt32("Result", lResult)
    ___Message.FinalizeMessage()
    ___oResponseOptions = RemObjects.SDK.Server.ResponseOptions.roDefault
  End Sub
  ''' <summary>
  ''' LITE Full user count, last of the twelve edition probes.
  ''' </summary>
  Public Shared Sub Invoke_CheckLicenseLITEFullUserCount(ByVal ___Instance As IROService, ByVal ___Message As IMessage, ByVal ___ServerChannelInfo As RemObjects.SDK.Server.IServerChannelInfo, ByRef ___oResponseOptions As RemObjects.SDK.Server.ResponseOptions)
    Dim lResult As Integer = DirectCast(___Instance, ISmartIMSService).CheckLicenseLITEFullUserCount()
    ___Message.InitializeResponseMessage(___ServerChannelInfo, "SmartIMSLibrary", "SmartIMSService", "CheckLicenseLITEFullUserCountResponse")
    ___Message.WriteInt32("Result", lResult)
    ___Message.FinalizeMessage()
    ___oResponseOptions = RemObjects.SDK.Server.ResponseOptions.roDefault
  End Sub
  ''' <summary>
  ''' Boolean feature flag for stock matrix support.
  ''' </summary>
  Public Shared Sub Invoke_CheckProductAllow_Stock_Matrix(ByVal ___Instance As IROService, ByVal ___Message As IMessage, ByVal ___ServerChannelInfo As RemObjects.SDK.Server.IServerChannelInfo, ByRef ___oResponseOptions As RemObjects.SDK.Server.ResponseOptions)
    Dim lResult As Boolean = DirectCast(___Instance, ISmartIMSService).CheckProductAllow_Stock_Matrix()
    ___Message.InitializeResponseMessage(___ServerChannelInfo, "SmartIMSLibrary", "SmartIMSService", "CheckProductAllow_Stock_MatrixResponse")
    ___Message.WriteBoolean("Result", lResult)
    ___Message.FinalizeMessage()
    ___oResponseOptions = RemObjects.SDK.Server.ResponseOptions.roDefault
  End Sub
  ''' <summary>
  ''' Boolean feature flag for serial-number support.
  ''' </summary>
  Public Shared Sub Invoke_CheckProductAllow_Serial_Number(ByVal ___Instance As IROService, ByVal ___Message As IMessage, ByVal ___ServerChannelInfo As RemObjects.SDK.Server.IServerChannelInfo, ByRef ___oResponseOptions As RemObjects.SDK.Server.ResponseOptions)
    Dim lResult As Boolean = DirectCast(___Instance, ISmartIMSService).CheckProductAllow_Serial_Number()
    ___Message.InitializeResponseMessage(___ServerChannelInfo, "SmartIMSLibrary", "SmartIMSService", "CheckProductAllow_Serial_NumberResponse")
    ___Message.WriteBoolean("Result", lResult)
    ___Message.FinalizeMessage()
    ___oResponseOptions = RemObjects.SDK.Server.ResponseOptions.roDefault
  End Sub
  ''' <summary>
  ''' Boolean feature flag for subsidiary companies.
  ''' </summary>
  Public Shared Sub Invoke_CheckProductAllow_Subsidiary_Company(ByVal ___Instance As IROService, ByVal ___Message As IMessage, ByVal ___ServerChannelInfo As RemObjects.SDK.Server.IServerChannelInfo, ByRef ___oResponseOptions As RemObjects.SDK.Server.ResponseOptions)
    Dim lResult As Boolean = DirectCast(___Instance, ISmartIMSService).CheckProductAllow_Subsidiary_Company()
    ___Message.InitializeResponseMessage(___ServerChannelInfo, "SmartIMSLibrary", "SmartIMSService", "CheckProductAllow_Subsidiary_CompanyResponse")
    ___Message.WriteBoolean("Result", lResult)
    ___Message.FinalizeMessage()
    ___oResponseOptions = RemObjects.SDK.Server.ResponseOptions.roDefault
  End Sub
  ''' <summary>
  ''' Boolean feature flag for purchase group control.
  ''' </summary>
  Public Shared Sub Invoke_CheckProductAllow_PurchaseGroupControl(ByVal ___Instance As IROService, ByVal ___Message As IMessage, ByVal ___ServerChannelInfo As RemObjects.SDK.Server.IServerChannelInfo, ByRef ___oResponseOptions As RemObjects.SDK.Server.ResponseOptions)
    Dim lResult As Boolean = DirectCast(___Instance, ISmartIMSService).CheckProductAllow_PurchaseGroupControl()
    ___Message.InitializeResponseMessage(___ServerChannelInfo, "SmartIMSLibrary", "SmartIMSService", "CheckProductAllow_PurchaseGroupControlResponse")
    ___Message.WriteBoolean("Result", lResult)
    ___Message.FinalizeMessage()
    ___oResponseOptions = RemObjects.SDK.Server.ResponseOptions.roDefault
  End Sub
  ''' <summary>
  ''' Boolean feature flag for purchase request control.
  ''' </summary>
  Public Shared Sub Invoke_CheckProductAllow_PurchaseRequestControl(ByVal ___Instance As IROService, ByVal ___Message As IMessage, ByVal ___ServerChannelInfo As RemObjects.SDK.Server.IServerChannelInfo, ByRef ___oResponseOptions As RemObjects.SDK.Server.ResponseOptions)
    Dim lResult As Boolean = DirectCast(___Instance, ISmartIMSService).CheckProductAllow_PurchaseRequestControl()
    ___Message.InitializeResponseMessage(___ServerChannelInfo, "SmartIMSLibrary", "SmartIMSService", "CheckProductAllow_PurchaseRequestControlResponse")
    ___Message.WriteBoolean("Result", lResult)
    ___Message.FinalizeMessage()
    ___oResponseOptions = RemObjects.SDK.Server.ResponseOptions.roDefault
  End Sub
  ''' <summary>
  ''' Boolean feature flag for location control.
  ''' </summary>
  Public Shared Sub Invoke_CheckProductAllow_LocationControl(ByVal ___Instance As IROService, ByVal ___Message As IMessage, ByVal ___ServerChannelInfo As RemObjects.SDK.Server.IServerChannelInfo, ByRef ___oResponseOptions As RemObjects.SDK.Server.ResponseOptions)
    Dim lResult As Boolean = DirectCast(___Instance, ISmartIMSService).CheckProductAllow_LocationControl()
    ___Message.InitializeResponseMessage(___ServerChannelInfo, "SmartIMSLibrary", "SmartIMSService", "CheckProductAllow_LocationControlResponse")
    ___Message.WriteBoolean("Result", lResult)
    ___Message.FinalizeMessage()
    ___oResponseOptions = RemObjects.SDK.Server.ResponseOptions.roDefault
  End Sub
  ''' <summary>
  ''' Boolean feature flag for advanced multi-currency.
  ''' </summary>
  Public Shared Sub Invoke_CheckProductAllow_AdvanceMultiCurrency(ByVal ___Instance As IROService, ByVal ___Message As IMessage, ByVal ___ServerChannelInfo As RemObjects.SDK.Server.IServerChannelInfo, ByRef ___oResponseOptions As RemObjects.SDK.Server.ResponseOptions)
    Dim lResult As Boolean = DirectCast(___Instance, ISmartIMSService).CheckProductAllow_AdvanceMultiCurrency()
    ___Message.InitializeResponseMessage(___ServerChannelInfo, "SmartIMSLibrary", "SmartIMSService", "CheckProductAllow_AdvanceMultiCurrencyResponse")
    ___Message.WriteBoolean("Result", lResult)
    ___Message.FinalizeMessage()
    ___oResponseOptions = RemObjects.SDK.Server.ResponseOptions.roDefault
  End Sub
  ''' <summary>
  ''' First of the marketplace flags. Each returns one Boolean saying whether the service reports
  ''' that marketplace as allowed.
  ''' </summary>
  Public Shared Sub Invoke_CheckProductAllow_MarketplaceShopify(ByVal ___Instance As IROService, ByVal ___Message As IMessage, ByVal ___ServerChannelInfo As RemObjects.SDK.Server.IServerChannelInfo, ByRef ___oResponseOptions As RemObjects.SDK.Server.ResponseOptions)
    Dim lResult As Boolean = DirectCast(___Instance, ISmartIMSService).CheckProductAllow_MarketplaceShopify()
    ___Message.InitializeResponseMessage(___ServerChannelInfo, "SmartIMSLibrary", "SmartIMSService", "CheckProductAllow_MarketplaceShopifyResponse")
    ___Message.WriteBoolean("Result", lResult)
    ___Message.FinalizeMessage()
    ___oResponseOptions = RemObjects.SDK.Server.ResponseOptions.roDefault
  End Sub
  ''' <summary>
  ''' Marketplace flag, returned as a Boolean the same way as its neighbours.
  ''' </summary>
  Public Shared Sub Invoke_CheckProductAllow_MarketplaceSmartShoppe(ByVal ___Instance As IROService, ByVal ___Message As IMessage, ByVal ___ServerChannelInfo As RemObjects.SDK.Server.IServerChannelInfo, ByRef ___oResponseOptions As RemObjects.SDK.Server.ResponseOptions)
    Dim lResult As Boolean = DirectCast(___Instance, ISmartIMSService).CheckProductAllow_MarketplaceSmartShoppe()
    ___Message.InitializeResponseMessage(___ServerChannelInfo, "SmartIMSLibrary", "SmartIMSService", "CheckProductAllow_MarketplaceSmartShoppeResponse")
    ___Message.WriteBoolean("Result", lResult)
    ___Message.FinalizeMessage()
    ___oResponseOptions = RemObjects.SDK.Server.ResponseOptions.roDefault
  End Sub
  ''' <summary>
  ''' Marketplace flag, returned as a Boolean.
  ''' </summary>
  Public Shared Sub Invoke_CheckProductAllow_MarketplaceLazada(ByVal ___Instance As IROService, ByVal ___Message As IMessage, ByVal ___ServerChannelInfo As RemObjects.SDK.Server.IServerChannelInfo, ByRef ___oResponseOptions As RemObjects.SDK.Server.ResponseOptions)
    Dim lResult As Boolean = DirectCast(___Instance, ISmartIMSService).CheckProductAllow_MarketplaceLazada()
    ___Message.InitializeResponseMessage(___ServerChannelInfo, "SmartIMSLibrary", "SmartIMSService", "CheckProductAllow_MarketplaceLazadaResponse")
    ___Message.WriteBoolean("Result", lResult)
    ___Message.FinalizeMessage()
    ___oResponseOptions = RemObjects.SDK.Server.ResponseOptions.roDefault
  End Sub
  ''' <summary>
  ''' Marketplace flag, returned as a Boolean.
  ''' </summary>
  Public Shared Sub Invoke_CheckProductAllow_MarketplaceShopee(ByVal ___Instance As IROService, ByVal ___Message As IMessage, ByVal ___ServerChannelInfo As RemObjects.SDK.Server.IServerChannelInfo, ByRef ___oResponseOptions As RemObjects.SDK.Server.ResponseOptions)
    Dim lResult As Boolean = DirectCast(___Instance, ISmartIMSService).CheckProductAllow_MarketplaceShopee()
    ___Message.InitializeResponseMessage(___ServerChannelInfo, "SmartIMSLibrary", "SmartIMSService", "CheckProductAllow_MarketplaceShopeeResponse")
    ___Message.WriteBoolean("Result", lResult)
    ___Message.FinalizeMessage()
    ___oResponseOptions = RemObjects.SDK.Server.ResponseOptions.roDefault
  End Sub
  ''' <summary>
  ''' Marketplace flag, returned as a Boolean.
  ''' </summary>
  Public Shared Sub Invoke_CheckProductAllow_Marketplace11Street(ByVal ___Instance As IROService, ByVal ___Message As IMessage, ByVal ___ServerChannelInfo As RemObjects.SDK.Server.IServerChannelInfo, ByRef ___oResponseOptions As RemObjects.SDK.Server.ResponseOptions)
    Dim lResult As Boolean = DirectCast(___Instance, ISmartIMSService).CheckProductAllow_Marketplace11Street()
    ___Message.InitializeResponseMessage(___ServerChannelInfo, "SmartIMSLibrary", "SmartIMSService", "CheckProductAllow_Marketplace11StreetResponse")
    ___Message.WriteBoolean("Result", lResult)
    ___Message.FinalizeMessage()
    ___oResponseOptions = RemObjects.SDK.Server.ResponseOptions.roDefault
  End Sub
  ''' <summary>
  ''' Marketplace flag, returned as a Boolean.
  ''' </summary>
  Public Shared Sub Invoke_CheckProductAllow_MarketplaceSiteGiant(ByVal ___Instance As IROService, ByVal ___Message As IMessage, ByVal ___ServerChannelInfo As RemObjects.SDK.Server.IServerChannelInfo, ByRef ___oResponseOptions As RemObjects.SDK.Server.ResponseOptions)
    Dim lResult As Boolean = DirectCast(___Instance, ISmartIMSService).CheckProductAllow_MarketplaceSiteGiant()
    ___Message.InitializeResponseMessage(___ServerChannelInfo, "SmartIMSLibrary", "SmartIMSService", "CheckProductAllow_MarketplaceSiteGiantResponse")
    ___Message.WriteBoolean("Result", lResult)
    ___Message.FinalizeMessage()
    ___oResponseOptions = RemObjects.SDK.Server.ResponseOptions.roDefault
  End Sub
  ''' <summary>
  ''' Marketplace flag for the online store, returned as a Boolean. It is separate from the
  ''' online-store count and expiry probes further down.
  ''' </summary>
  Public Shared Sub Invoke_CheckProductAllow_MarketplaceOnlineStore(ByVal ___Instance As IROService, ByVal ___Message As IMessage, ByVal ___ServerChannelInfo As RemObjects.SDK.Server.IServerChannelInfo, ByRef ___oResponseOptions As RemObjects.SDK.Server.ResponseOptions)
    Dim lResult As Boolean = DirectCast(___Instance, ISmartIMSService).CheckProductAllow_MarketplaceOnlineStore()
    ___Message.InitializeResponseMessage(___ServerChannelInfo, "SmartIMSLibrary", "SmartIMSService", "CheckProductAllow_MarketplaceOnlineStoreResponse")
    ___Message.WriteBoolean("Result", lResult)
    ___Message.FinalizeMessage()
    ___oResponseOptions = RemObjects.SDK.Server.ResponseOptions.roDefault
  End Sub
  ''' <summary>
  ''' First of three tiered marketplace flags (Basic, Plus, Premium). Each tier is a separate
  ''' Boolean, so a client must query each tier it cares about.
  ''' </summary>
  Public Shared Sub Invoke_CheckProductAllow_MarketplaceShoppe2GoBasic(ByVal ___Instance As IROService, ByVal ___Message As IMessage, ByVal ___ServerChannelInfo As RemObjects.SDK.Server.IServerChannelInfo, ByRef ___oResponseOptions As RemObjects.SDK.Server.ResponseOptions)
    Dim lResult As Boolean = DirectCast(___Instance, ISmartIMSService).CheckProductAllow_MarketplaceShoppe2GoBasic()
    ___Message.InitializeResponseMessage(___ServerChannelInfo, "SmartIMSLibrary", "SmartIMSService", "CheckProductAllow_MarketplaceShoppe2GoBasicResponse")
    ___Message.WriteBoolean("Result", lResult)
    ___Message.FinalizeMessage()
    ___oResponseOptions = RemObjects.SDK.Server.ResponseOptions.roDefault
  End Sub
  ''' <summary>
  ''' Plus tier of the tiered marketplace flags, returned as a Boolean.
  ''' </summary>
  Public Shared Sub Invoke_CheckProductAllow_MarketplaceShoppe2GoPlus(ByVal ___Instance As IROService, ByVal ___Message As IMessage, ByVal ___ServerChannelInfo As RemObjects.SDK.Server.IServerChannelInfo, ByRef ___oResponseOptions As RemObjects.SDK.Server.ResponseOptions)
    Dim lResult As Boolean = DirectCast(___Instance, ISmartIMSService).CheckProductAllow_MarketplaceShoppe2GoPlus()
    ___Message.InitializeResponseMessage(___ServerChannelInfo, "SmartIMSLibrary", "SmartIMSService", "CheckProductAllow_MarketplaceShoppe2GoPlusResponse")
    ___Message.WriteBoolean("Result", lResult)
    ___Message.FinalizeMessage()
    ___oResponseOptions = RemObjects.SDK.Server.ResponseOptions.roDefault
  End Sub
  ''' <summary>
  ''' Premium tier of the tiered marketplace flags, returned as a Boolean.
  ''' </summary>
  Public Shared Sub Invoke_CheckProductAllow_MarketplaceShoppe2GoPremium(ByVal ___Instance As IROService, ByVal ___Message As IMessage, ByVal ___ServerChannelInfo As RemObjects.SDK.Server.IServerChannelInfo, ByRef ___oResponseOptions As RemObjects.SDK.Server.ResponseOptions)
    Dim lResult As Boolean = DirectCast(___Instance, ISmartIMSService).CheckProductAllow_MarketplaceShoppe2GoPremium()
    ___Message.InitializeResponseMessage(___ServerChannelInfo, "SmartIMSLibrary", "SmartIMSService", "CheckProductAllow_MarketplaceShoppe2GoPremiumResponse")
    ___Message.WriteBoolean("Result", lResult)
    ___Message.FinalizeMessage()
    ___oResponseOptions = RemObjects.SDK.Server.ResponseOptions.roDefault
  End Sub
  ''' <summary>
  ''' Asks the service to back up the database named by an Ansi connection name. It returns a
  ''' Boolean plus two ByRef outputs: the backup file name and an error message. Both are written
  ''' back even when the call fails, so the client can read the error text alongside a False result.
  ''' </summary>
  Public Shared Sub Invoke_BackupDatabase(ByVal ___Instance As IROService, ByVal ___Message As IMessage, ByVal ___ServerChannelInfo As RemObjects.SDK.Server.IServerChannelInfo, ByRef ___oResponseOptions As RemObjects.SDK.Server.ResponseOptions)
    Dim ConnectionName As String = ___Message.ReadAnsiString("ConnectionName")

    ' The outputs start as Nothing and are filled by the service through ByRef. If the service
    ' leaves one unset, Nothing is what gets written.
    Dim DatabaseFileName As String = Nothing
    Dim ErrorMessage As String = Nothing

    ' The two locals are passed ByRef, so the service's assignments land here before the response
    ' is built.
    Dim lResult As Boolean = DirectCast(___Instance, ISmartIMSService).BackupDatabase(ConnectionName, DatabaseFileName, ErrorMessage)

    ___Message.InitializeResponseMessage(___ServerChannelInfo, "SmartIMSLibrary", "SmartIMSService", "BackupDatabaseResponse")
    ' Result is written first, then the outputs in declaration order. The client reads them by
    ' these names, so the names must match the interface's parameter names.
    ___Message.WriteBoolean("Result", lResult)
    ___Message.WriteAnsiString("DatabaseFileName", DatabaseFileName)
    ___Message.WriteAnsiString("ErrorMessage", ErrorMessage)
    ___Message.FinalizeMessage()
    ___oResponseOptions = RemObjects.SDK.Server.ResponseOptions.roDefault
  End Sub
  ''' <summary>
  ''' Returns the backup directory path as an Ansi string.
  ''' </summary>
  Public Shared Sub Invoke_DatabaseBackupDirectory(ByVal ___Instance As IROService, ByVal ___Message As IMessage, ByVal ___ServerChannelInfo As RemObjects.SDK.Server.IServerChannelInfo, ByRef ___oResponseOptions As RemObjects.SDK.Server.ResponseOptions)
    Dim lResult As String = DirectCast(___Instance, ISmartIMSService).DatabaseBackupDirectory()
    ___Message.InitializeResponseMessage(___ServerChannelInfo, "SmartIMSLibrary", "SmartIMSService", "DatabaseBackupDirectoryResponse")
    ___Message.WriteAnsiString("Result", lResult)
    ___Message.FinalizeMessage()
    ___oResponseOptions = RemObjects.SDK.Server.ResponseOptions.roDefault
  End Sub
  ''' <summary>
  ''' Returns an Int32 backup progress value from the service. Its scale is set by the service, and
  ''' this handler adds no interpretation.
  ''' </summary>
  Public Shared Sub Invoke_DatabaseBackupProgress(ByVal ___Instance As IROService, ByVal ___Message As IMessage, ByVal ___ServerChannelInfo As RemObjects.SDK.Server.IServerChannelInfo, ByRef ___oResponseOptions As RemObjects.SDK.Server.ResponseOptions)
    Dim lResult As Integer = DirectCast(___Instance, ISmartIMSService).DatabaseBackupProgress()
    ___Message.InitializeResponseMessage(___ServerChannelInfo, "SmartIMSLibrary", "SmartIMSService", "DatabaseBackupProgressResponse")
    ___Message.WriteInt32("Result", lResult)
    ___Message.FinalizeMessage()
    ___oResponseOptions = RemObjects.SDK.Server.ResponseOptions.roDefault
  End Sub
  ''' <summary>
  ''' Returns a TDynamodLicenseInfo structure that is streamed with the general Write and held by
  ''' the disposer until the response is finalized, as with the other structured results.
  ''' </summary>
  Public Shared Sub Invoke_GetDynamodLicenseInfo(ByVal ___Instance As IROService, ByVal ___Message As IMessage, ByVal ___ServerChannelInfo As RemObjects.SDK.Server.IServerChannelInfo, ByRef ___oResponseOptions As RemObjects.SDK.Server.ResponseOptions)
    Dim lObjectManager As New ObjectDisposer(1)
    Try

      Dim lResult As TDynamodLicenseInfo = DirectCast(___Instance, ISmartIMSService).GetDynamodLicenseInfo()
      lObjectManager.Add((lResult))
      ___Message.InitializeResponseMessage(___ServerChannelInfo, "SmartIMSLibrary", "SmartIMSService", "GetDynamodLicenseInfoResponse")
      ' The declared type is the structure type itself, not an array, because the service returns
      ' a single record.
      ___Message.Write("Result", lResult, GetType(TDynamodLicenseInfo), StreamingFormat.[Default])
      ___Message.FinalizeMessage()
      ___oResponseOptions = RemObjects.SDK.Server.ResponseOptions.roDefault
    Finally
      lObjectManager.Dispose()
    End Try
  End Sub
  ''' <summary>
  ''' Full DynaMod license information as one UTF-8 string, an alternative to the structured probe
  ''' above.
  ''' </summary>
  Public Shared Sub Invoke_GetDynamodLicenseInfoFull(ByVal ___Instance As IROService, ByVal ___Message As IMessage, ByVal ___ServerChannelInfo As RemObjects.SDK.Server.IServerChannelInfo, ByRef ___oResponseOptions As RemObjects.SDK.Server.ResponseOptions)
    Dim lResult As String = DirectCast(___Instance, ISmartIMSService).GetDynamodLicenseInfoFull()
    ___Message.InitializeResponseMessage(___ServerChannelInfo, "SmartIMSLibrary", "SmartIMSService", "GetDynamodLicenseInfoFullResponse")
    ___Message.WriteUtf8String("Result", lResult)
    ___Message.FinalizeMessage()
    ___oResponseOptions = RemObjects.SDK.Server.ResponseOptions.roDefault
  End Sub
  ''' <summary>
  ''' DynaMod marketplace expiry date, written with WriteDateTime.
  ''' </summary>
  Public Shared Sub Invoke_CheckDynaMod_MarketPlace_ExpiryDate(ByVal ___Instance As IROService, ByVal ___Message As IMessage, ByVal ___ServerChannelInfo As RemObjects.SDK.Server.IServerChannelInfo, ByRef ___oResponseOptions As RemObjects.SDK.Server.ResponseOptions)
    Dim lResult As DateTime = DirectCast(___Instance, ISmartIMSService).CheckDynaMod_MarketPlace_ExpiryDate()
    ___Message.InitializeResponseMessage(___ServerChannelInfo, "SmartIMSLibrary", "SmartIMSService", "CheckDynaMod_MarketPlace_ExpiryDateResponse")
    ___Message.WriteDateTime("Result", lResult)
    ___Message.FinalizeMessage()
    ___oResponseOptions = RemObjects.SDK.Server.ResponseOptions.roDefault
  End Sub
  ''' <summary>
  ''' DynaMod marketplace store count, written with WriteInt32. It pairs with the expiry probe above
  ''' as two separate calls.
  ''' </summary>
  Public Shared Sub Invoke_CheckDynaMod_MarketPlace_StoreCount(ByVal ___Instance As IROService, ByVal ___Message As IMessage, ByVal ___ServerChannelInfo As RemObjects.SDK.Server.IServerChannelInfo, ByRef ___oResponseOptions As RemObjects.SDK.Server.ResponseOptions)
    Dim lResult As Integer = DirectCast(___Instance, ISmartIMSService).CheckDynaMod_MarketPlace_StoreCount()
    ___Message.InitializeResponseMessage(___ServerChannelInfo, "SmartIMSLibrary", "SmartIMSService", "CheckDynaMod_MarketPlace_StoreCountResponse")
    ___Message.WriteInt32("Result", lResult)
    ___Message.FinalizeMessage()
    ___oResponseOptions = RemObjects.SDK.Server.ResponseOptions.roDefault
  End Sub
  ''' <summary>
  ''' DynaMod online-store expiry date, written with WriteDateTime.
  ''' </summary>
  Public Shared Sub Invoke_CheckDynaMod_Online_Store_ExpiryDate(ByVal ___Instance As IROService, ByVal ___Message As IMessage, ByVal ___ServerChannelInfo As RemObjects.SDK.Server.IServerChannelInfo, ByRef ___oResponseOptions As RemObjects.SDK.Server.ResponseOptions)
    Dim lResult As DateTime = DirectCast(___Instance, ISmartIMSService).CheckDynaMod_Online_Store_ExpiryDate()
    ___Message.InitializeResponseMessage(___ServerChannelInfo, "SmartIMSLibrary", "SmartIMSService", "CheckDynaMod_Online_Store_ExpiryDateResponse")
    ___Message.WriteDateTime("Result", lResult)
    ___Message.FinalizeMessage()
    ___oResponseOptions = RemObjects.SDK.Server.ResponseOptions.roDefault
  End Sub
  ''' <summary>
  ''' DynaMod online-store store count, written with WriteInt32.
  ''' </summary>
  Public Shared Sub Invoke_CheckDynaMod_Online_Store_StoreCount(ByVal ___Instance As IROService, ByVal ___Message As IMessage, ByVal ___ServerChannelInfo As RemObjects.SDK.Server.IServerChannelInfo, ByRef ___oResponseOptions As RemObjects.SDK.Server.ResponseOptions)
    Dim lResult As Integer = DirectCast(___Instance, ISmartIMSService).CheckDynaMod_Online_Store_StoreCount()
    ___Message.InitializeResponseMessage(___ServerChannelInfo, "SmartIMSLibrary", "SmartIMSService", "CheckDynaMod_Online_Store_StoreCountResponse")
    ___Message.WriteInt32("Result", lResult)
    ___Message.FinalizeMessage()
    ___oResponseOptions = RemObjects.SDK.Server.ResponseOptions.roDefault
  End Sub
  ''' <summary>
  ''' Boolean probe telling the client whether to show license information. The decision is made by
  ''' the service.
  ''' </summary>
  Public Shared Sub Invoke_CheckShowLicenseInfo(ByVal ___Instance As IROService, ByVal ___Message As IMessage, ByVal ___ServerChannelInfo As RemObjects.SDK.Server.IServerChannelInfo, ByRef ___oResponseOptions As RemObjects.SDK.Server.ResponseOptions)
    Dim lResult As Boolean = DirectCast(___Instance, ISmartIMSService).CheckShowLicenseInfo()
    ___Message.InitializeResponseMessage(___ServerChannelInfo, "SmartIMSLibrary", "SmartIMSService", "CheckShowLicenseInfoResponse")
    ___Message.WriteBoolean("Result", lResult)
    ___Message.FinalizeMessage()
    ___oResponseOptions = RemObjects.SDK.Server.ResponseOptions.roDefault
  End Sub
  ''' <summary>
  ''' First of several integration flag and expiry-date pairs. This handler returns the Boolean, and
  ''' the next one returns the matching date.
  ''' </summary>
  Public Shared Sub Invoke_CheckProductAllow_Adidas_Integration(ByVal ___Instance As IROService, ByVal ___Message As IMessage, ByVal ___ServerChannelInfo As RemObjects.SDK.Server.IServerChannelInfo, ByRef ___oResponseOptions As RemObjects.SDK.Server.ResponseOptions)
    Dim lResult As Boolean = DirectCast(___Instance, ISmartIMSService).CheckProductAllow_Adidas_Integration()
    ___Message.InitializeResponseMessage(___ServerChannelInfo, "SmartIMSLibrary", "SmartIMSService", "CheckProductAllow_Adidas_IntegrationResponse")
    ___Message.WriteBoolean("Result", lResult)
    ___Message.FinalizeMessage()
    ___oResponseOptions = RemObjects.SDK.Server.ResponseOptions.roDefault
  End Sub
  ''' <summary>
  ''' Expiry-date half of the preceding integration pair, written with WriteDateTime. It comes from
  ''' its own service method, not from the flag.
  ''' </summary>
  Public Shared Sub Invoke_CheckProductAllow_Adidas_Integration_Expiry_Date(ByVal ___Instance As IROService, ByVal ___Message As IMessage, ByVal ___ServerChannelInfo As RemObjects.SDK.Server.IServerChannelInfo, ByRef ___oResponseOptions As RemObjects.SDK.Server.ResponseOptions)
    Dim lResult As DateTime = DirectCast(___Instance, ISmartIMSService).CheckProductAllow_Adidas_Integration_Expiry_Date()
    ___Message.InitializeResponseMessage(___ServerChannelInfo, "SmartIMSLibrary", "SmartIMSService", "CheckProductAllow_Adidas_Integration_Expiry_DateResponse")
    ___Message.WriteDateTime("Result", lResult)
    ___Message.FinalizeMessage()
    ___oResponseOptions = RemObjects.SDK.Server.ResponseOptions.roDefault
  End Sub
  ''' <summary>
  ''' Integration flag, returned as a Boolean. Its expiry date comes from the next handler.
  ''' </summary>
  Public Shared Sub Invoke_CheckProductAllow_Karl_Lagerfeld_Integration(ByVal ___Instance As IROService, ByVal ___Message As IMessage, ByVal ___ServerChannelInfo As RemObjects.SDK.Server.IServerChannelInfo, ByRef ___oResponseOptions As RemObjects.SDK.Server.ResponseOptions)
    Dim lResult As Boolean = DirectCast(___Instance, ISmartIMSService).CheckProductAllow_Karl_Lagerfeld_Integration()
    ___Message.InitializeResponseMessage(___ServerChannelInfo, "SmartIMSLibrary", "SmartIMSService", "CheckProductAllow_Karl_Lagerfeld_IntegrationResponse")
    ___Message.WriteBoolean("Result", lResult)
    ___Message.FinalizeMessage()
    ___oResponseOptions = RemObjects.SDK.Server.ResponseOptions.roDefault
  End Sub
  ''' <summary>
  ''' Expiry date for the preceding integration flag, written with WriteDateTime.
  ''' </summary>
  Public Shared Sub Invoke_CheckProductAllow_Karl_Lagerfeld_Integration_Expiry_Date(ByVal ___Instance As IROService, ByVal ___Message As IMessage, ByVal ___ServerChannelInfo As RemObjects.SDK.Server.IServerChannelInfo, ByRef ___oResponseOptions As RemObjects.SDK.Server.ResponseOptions)
    Dim lResult As DateTime = DirectCast(___Instance, ISmartIMSService).CheckProductAllow_Karl_Lagerfeld_Integration_Expiry_Date()
    ___Message.InitializeResponseMessage(___ServerChannelInfo, "SmartIMSLibrary", "SmartIMSService", "CheckProductAllow_Karl_Lagerfeld_Integration_Expiry_DateResponse")
    ___Message.WriteDateTime("Result", lResult)
    ___Message.FinalizeMessage()
    ___oResponseOptions = RemObjects.SDK.Server.ResponseOptions.roDefault
  End Sub
  ''' <summary>
  ''' Integration flag, returned as a Boolean and paired with the expiry probe that follows.
  ''' </summary>
  Public Shared Sub Invoke_CheckProductAllow_i_Bank_Integration(ByVal ___Instance As IROService, ByVal ___Message As IMessage, ByVal ___ServerChannelInfo As RemObjects.SDK.Server.IServerChannelInfo, ByRef ___oResponseOptions As RemObjects.SDK.Server.ResponseOptions)
    Dim lResult As Boolean = DirectCast(___Instance, ISmartIMSService).CheckProductAllow_i_Bank_Integration()
    ___Message.InitializeResponseMessage(___ServerChannelInfo, "SmartIMSLibrary", "SmartIMSService", "CheckProductAllow_i_Bank_IntegrationResponse")
    ___Message.WriteBoolean("Result", lResult)
    ___Message.FinalizeMessage()
    ___oResponseOptions = RemObjects.SDK.Server.ResponseOptions.roDefault
  End Sub
  ''' <summary>
  ''' Expiry date for the preceding integration flag.
  ''' </summary>
  Public Shared Sub Invoke_CheckProductAllow_i_Bank_Integration_Expiry_Date(ByVal ___Instance As IROService, ByVal ___Message As IMessage, ByVal ___ServerChannelInfo As RemObjects.SDK.Server.IServerChannelInfo, ByRef ___oResponseOptions As RemObjects.SDK.Server.ResponseOptions)
    Dim lResult As DateTime = DirectCast(___Instance, ISmartIMSService).CheckProductAllow_i_Bank_Integration_Expiry_Date()
    ___Message.InitializeResponseMessage(___ServerChannelInfo, "SmartIMSLibrary", "SmartIMSService", "CheckProductAllow_i_Bank_Integration_Expiry_DateResponse")
    ___Message.WriteDateTime("Result", lResult)
    ___Message.FinalizeMessage()
    ___oResponseOptions = RemObjects.SDK.Server.ResponseOptions.roDefault
  End Sub
  ''' <summary>
  ''' Accounting integration flag, returned as a Boolean.
  ''' </summary>
  Public Shared Sub Invoke_CheckProductAllow_SQL_Accounting_Integration(ByVal ___Instance As IROService, ByVal ___Message As IMessage, ByVal ___ServerChannelInfo As RemObjects.SDK.Server.IServerChannelInfo, ByRef ___oResponseOptions As RemObjects.SDK.Server.ResponseOptions)
    Dim lResult As Boolean = DirectCast(___Instance, ISmartIMSService).CheckProductAllow_SQL_Accounting_Integration()
    ___Message.InitializeResponseMessage(___ServerChannelInfo, "SmartIMSLibrary", "SmartIMSService", "CheckProductAllow_SQL_Accounting_IntegrationResponse")
    ___Message.WriteBoolean("Result", lResult)
    ___Message.FinalizeMessage()
    ___oResponseOptions = RemObjects.SDK.Server.ResponseOptions.roDefault
  End Sub
  ''' <summary>
  ''' Expiry date for the accounting integration flag.
  ''' </summary>
  Public Shared Sub Invoke_CheckProductAllow_SQL_Accounting_Integration_Expiry_Date(ByVal ___Instance As IROService, ByVal ___Message As IMessage, ByVal ___ServerChannelInfo As RemObjects.SDK.Server.IServerChannelInfo, ByRef ___oResponseOptions As RemObjects.SDK.Server.ResponseOptions)
    Dim lResult As DateTime = DirectCast(___Instance, ISmartIMSService).CheckProductAllow_SQL_Accounting_Integration_Expiry_Date()
    ___Message.InitializeResponseMessage(___ServerChannelInfo, "SmartIMSLibrary", "SmartIMSService", "CheckProductAllow_SQL_Accounting_Integration_Expiry_DateResponse")
    ___Message.WriteDateTime("Result", lResult)
    ___Message.FinalizeMessage()
    ___oResponseOptions = RemObjects.SDK.Server.ResponseOptions.roDefault
  End Sub
  ''' <summary>
  ''' WMS_BCS integration flag, returned as a Boolean.
  ''' </summary>
  Public Shared Sub Invoke_CheckProductAllow_WMS_BCS_Integration(ByVal ___Instance As IROService, ByVal ___Message As IMessage, ByVal ___ServerChannelInfo As RemObjects.SDK.Server.IServerChannelInfo, ByRef ___oResponseOptions As RemObjects.SDK.Server.ResponseOptions)
    Dim lResult As Boolean = DirectCast(___Instance, ISmartIMSService).CheckProductAllow_WMS_BCS_Integration()
    ___Message.InitializeResponseMessage(___ServerChannelInfo, "SmartIMSLibrary", "SmartIMSService", "CheckProductAllow_WMS_BCS_IntegrationResponse")
    ___Message.WriteBoolean("Result", lResult)
    ___Message.FinalizeMessage()
    ___oResponseOptions = RemObjects.SDK.Server.ResponseOptions.roDefault
  End Sub
  ''' <summary>
  ''' Expiry date for the WMS_BCS integration flag.
  ''' </summary>
  Public Shared Sub Invoke_CheckProductAllow_WMS_BCS_Integration_Expiry_Date(ByVal ___Instance As IROService, ByVal ___Message As IMessage, ByVal ___ServerChannelInfo As RemObjects.SDK.Server.IServerChannelInfo, ByRef ___oResponseOptions As RemObjects.SDK.Server.ResponseOptions)
    Dim lResult As DateTime = DirectCast(___Instance, ISmartIMSService).CheckProductAllow_WMS_BCS_Integration_Expiry_Date()
    ___Message.InitializeResponseMessage(___ServerChannelInfo, "SmartIMSLibrary", "SmartIMSService", "CheckProductAllow_WMS_BCS_Integration_Expiry_DateResponse")
    ___Message.WriteDateTime("Result", lResult)
    ___Message.FinalizeMessage()
    ___oResponseOptions = RemObjects.SDK.Server.ResponseOptions.roDefault
  End Sub
  ''' <summary>
  ''' Web API permission flag, returned as a Boolean.
  ''' </summary>
  Public Shared Sub Invoke_CheckProductAllow_Web_API(ByVal ___Instance As IROService, ByVal ___Message As IMessage, ByVal ___ServerChannelInfo As RemObjects.SDK.Server.IServerChannelInfo, ByRef ___oResponseOptions As RemObjects.SDK.Server.ResponseOptions)
    Dim lResult As Boolean = DirectCast(___Instance, ISmartIMSService).CheckProductAllow_Web_API()
    ___Message.InitializeResponseMessage(___ServerChannelInfo, "SmartIMSLibrary", "SmartIMSService", "CheckProductAllow_Web_APIResponse")
    ___Message.WriteBoolean("Result", lResult)
    ___Message.FinalizeMessage()
    ___oResponseOptions = RemObjects.SDK.Server.ResponseOptions.roDefault
  End Sub
  ''' <summary>
  ''' Expiry date for the Web API permission.
  ''' </summary>
  Public Shared Sub Invoke_CheckProductAllow_Web_API_Expiry_Date(ByVal ___Instance As IROService, ByVal ___Message As IMessage, ByVal ___ServerChannelInfo As RemObjects.SDK.Server.IServerChannelInfo, ByRef ___oResponseOptions As RemObjects.SDK.Server.ResponseOptions)
    Dim lResult As DateTime = DirectCast(___Instance, ISmartIMSService).CheckProductAllow_Web_API_Expiry_Date()
    ___Message.InitializeResponseMessage(___ServerChannelInfo, "SmartIMSLibrary", "SmartIMSService", "CheckProductAllow_Web_API_Expiry_DateResponse")
    ___Message.WriteDateTime("Result", lResult)
    ___Message.FinalizeMessage()
    ___oResponseOptions = RemObjects.SDK.Server.ResponseOptions.roDefault
  End Sub
  ''' <summary>
  ''' Accounting integration flag, returned as a Boolean and paired with the expiry probe below.
  ''' </summary>
  Public Shared Sub Invoke_CheckProductAllow_AutoCount_Integration(ByVal ___Instance As IROService, ByVal ___Message As IMessage, ByVal ___ServerChannelInfo As RemObjects.SDK.Server.IServerChannelInfo, ByRef ___oResponseOptions As RemObjects.SDK.Server.ResponseOptions)
    Dim lResult As Boolean = DirectCast(___Instance, ISmartIMSService).CheckProductAllow_AutoCount_Integration()
    ___Message.InitializeResponseMessage(___ServerChannelInfo, "SmartIMSLibrary", "SmartIMSService", "CheckProductAllow_AutoCount_IntegrationResponse")
    ___Message.WriteBoolean("Result", lResult)
    ___Message.FinalizeMessage()
    ___oResponseOptions = RemObjects.SDK.Server.ResponseOptions.roDefault
  End Sub
  ''' <summary>
  ''' Expiry date for the preceding integration. Its Response name drops the word Integration,
  ''' following the service method's own name.
  ''' </summary>
  Public Shared Sub Invoke_CheckProductAllow_AutoCount_Expiry_Date(ByVal ___Instance As IROService, ByVal ___Message As IMessage, ByVal ___ServerChannelInfo As RemObjects.SDK.Server.IServerChannelInfo, ByRef ___oResponseOptions As RemObjects.SDK.Server.ResponseOptions)
    Dim lResult As DateTime = DirectCast(___Instance, ISmartIMSService).CheckProductAllow_AutoCount_Expiry_Date()
    ___Message.InitializeResponseMessage(___ServerChannelInfo, "SmartIMSLibrary", "SmartIMSService", "CheckProductAllow_AutoCount_Expiry_DateResponse")
    ___Message.WriteDateTime("Result", lResult)
    ___Message.FinalizeMessage()
    ___oResponseOptions = RemObjects.SDK.Server.ResponseOptions.roDefault
  End Sub
  ''' <summary>
  ''' Batch email feature flag, returned as a Boolean. It has no expiry-date partner in this class.
  ''' </summary>
  Public Shared Sub Invoke_CheckProductAllow_BatchEmail(ByVal ___Instance As IROService, ByVal ___Message As IMessage, ByVal ___ServerChannelInfo As RemObjects.SDK.Server.IServerChannelInfo, ByRef ___oResponseOptions As RemObjects.SDK.Server.ResponseOptions)
    Dim lResult As Boolean = DirectCast(___Instance, ISmartIMSService).CheckProductAllow_BatchEmail()
    ___Message.InitializeResponseMessage(___ServerChannelInfo, "SmartIMSLibrary", "SmartIMSService", "CheckProductAllow_BatchEmailResponse")
    ___Message.WriteBoolean("Result", lResult)
    ___Message.FinalizeMessage()
    ___oResponseOptions = RemObjects.SDK.Server.ResponseOptions.roDefault
  End Sub
  ''' <summary>
  ''' Business Intelligence Plus flag. It is separate from the plain Business Intelligence flag and
  ''' from its Standard and Enterprise variants below.
  ''' </summary>
  Public Shared Sub Invoke_CheckProductAllow_Business_Intelligence_Plus(ByVal ___Instance As IROService, ByVal ___Message As IMessage, ByVal ___ServerChannelInfo As RemObjects.SDK.Server.IServerChannelInfo, ByRef ___oResponseOptions As RemObjects.SDK.Server.ResponseOptions)
    Dim lResult As Boolean = DirectCast(___Instance, ISmartIMSService).CheckProductAllow_Business_Intelligence_Plus()
    ___Message.InitializeResponseMessage(___ServerChannelInfo, "SmartIMSLibrary", "SmartIMSService", "CheckProductAllow_Business_Intelligence_PlusResponse")
    ___Message.WriteBoolean("Result", lResult)
    ___Message.FinalizeMessage()
    ___oResponseOptions = RemObjects.SDK.Server.ResponseOptions.roDefault
  End Sub
  ''' <summary>
  ''' Expiry date for Business Intelligence Plus.
  ''' </summary>
  Public Shared Sub Invoke_CheckProductAllow_Business_Intelligence_Plus_Expiry_Date(ByVal ___Instance As IROService, ByVal ___Message As IMessage, ByVal ___ServerChannelInfo As RemObjects.SDK.Server.IServerChannelInfo, ByRef ___oResponseOptions As RemObjects.SDK.Server.ResponseOptions)
    Dim lResult As DateTime = DirectCast(___Instance, ISmartIMSService).CheckProductAllow_Business_Intelligence_Plus_Expiry_Date()
    ___Message.InitializeResponseMessage(___ServerChannelInfo, "SmartIMSLibrary", "SmartIMSService", "CheckProductAllow_Business_Intelligence_Plus_Expiry_DateResponse")
    ___Message.WriteDateTime("Result", lResult)
    ___Message.FinalizeMessage()
    ___oResponseOptions = RemObjects.SDK.Server.ResponseOptions.roDefault
  End Sub
  ''' <summary>
  ''' Price book feature flag, returned as a Boolean.
  ''' </summary>
  Public Shared Sub Invoke_CheckProductAllow_PriceBook(ByVal ___Instance As IROService, ByVal ___Message As IMessage, ByVal ___ServerChannelInfo As RemObjects.SDK.Server.IServerChannelInfo, ByRef ___oResponseOptions As RemObjects.SDK.Server.ResponseOptions)
    Dim lResult As Boolean = DirectCast(___Instance, ISmartIMSService).CheckProductAllow_PriceBook()
    ___Message.InitializeResponseMessage(___ServerChannelInfo, "SmartIMSLibrary", "SmartIMSService", "CheckProductAllow_PriceBookResponse")
    ___Message.WriteBoolean("Result", lResult)
    ___Message.FinalizeMessage()
    ___oResponseOptions = RemObjects.SDK.Server.ResponseOptions.roDefault
  End Sub
  ''' <summary>
  ''' Standard variant of Business Intelligence Plus, returned as a Boolean.
  ''' </summary>
  Public Shared Sub Invoke_CheckProductAllow_Business_Intelligence_Plus_Standard(ByVal ___Instance As IROService, ByVal ___Message As IMessage, ByVal ___ServerChannelInfo As RemObjects.SDK.Server.IServerChannelInfo, ByRef ___oResponseOptions As RemObjects.SDK.Server.ResponseOptions)
    Dim lResult As Boolean = DirectCast(___Instance, ISmartIMSService).CheckProductAllow_Business_Intelligence_Plus_Standard()
    ___Message.InitializeResponseMessage(___ServerChannelInfo, "SmartIMSLibrary", "SmartIMSService", "CheckProductAllow_Business_Intelligence_Plus_StandardResponse")
    ___Message.WriteBoolean("Result", lResult)
    ___Message.FinalizeMessage()
    ___oResponseOptions = RemObjects.SDK.Server.ResponseOptions.roDefault
  End Sub
  ''' <summary>
  ''' Expiry date for the Standard variant.
  ''' </summary>
  Public Shared Sub Invoke_CheckProductAllow_Business_Intelligence_Plus_Standard_Expiry_Date(ByVal ___Instance As IROService, ByVal ___Message As IMessage, ByVal ___ServerChannelInfo As RemObjects.SDK.Server.IServerChannelInfo, ByRef ___oResponseOptions As RemObjects.SDK.Server.ResponseOptions)
    Dim lResult As DateTime = DirectCast(___Instance, ISmartIMSService).CheckProductAllow_Business_Intelligence_Plus_Standard_Expiry_Date()
    ___Message.InitializeResponseMessage(___ServerChannelInfo, "SmartIMSLibrary", "SmartIMSService", "CheckProductAllow_Business_Intelligence_Plus_Standard_Expiry_DateResponse")
    ___Message.WriteDateTime("Result", lResult)
    ___Message.FinalizeMessage()
    ___oResponseOptions = RemObjects.SDK.Server.ResponseOptions.roDefault
  End Sub
  ''' <summary>
  ''' Enterprise variant of Business Intelligence Plus, returned as a Boolean.
  ''' </summary>
  Public Shared Sub Invoke_CheckProductAllow_Business_Intelligence_Plus_Enterprise(ByVal ___Instance As IROService, ByVal ___Message As IMessage, ByVal ___ServerChannelInfo As RemObjects.SDK.Server.IServerChannelInfo, ByRef ___oResponseOptions As RemObjects.SDK.Server.ResponseOptions)
    Dim lResult As Boolean = DirectCast(___Instance, ISmartIMSService).CheckProductAllow_Business_Intelligence_Plus_Enterprise()
    ___Message.InitializeResponseMessage(___ServerChannelInfo, "SmartIMSLibrary", "SmartIMSService", "CheckProductAllow_Business_Intelligence_Plus_EnterpriseResponse")
    ___Message.WriteBoolean("Result", lResult)
    ___Message.FinalizeMessage()
    ___oResponseOptions = RemObjects.SDK.Server.ResponseOptions.roDefault
  End Sub
  ''' <summary>
  ''' Expiry date for the Enterprise variant. Each variant has its own date, so a client cannot
  ''' infer one from another.
  ''' </summary>
  Public Shared Sub Invoke_CheckProductAllow_Business_Intelligence_Plus_Enterprise_Expiry_Date(ByVal ___Instance As IROService, ByVal ___Message As IMessage, ByVal ___ServerChannelInfo As RemObjects.SDK.Server.IServerChannelInfo, ByRef ___oResponseOptions As RemObjects.SDK.Server.ResponseOptions)
    Dim lResult As DateTime = DirectCast(___Instance, ISmartIMSService).CheckProductAllow_Business_Intelligence_Plus_Enterprise_Expiry_Date()
    ___Message.InitializeResponseMessage(___ServerChannelInfo, "SmartIMSLibrary", "SmartIMSService", "CheckProductAllow_Business_Intelligence_Plus_Enterprise_Expiry_DateResponse")
    ___Message.WriteDateTime("Result", lResult)
    ___Message.FinalizeMessage()
    ___oResponseOptions = RemObjects.SDK.Server.ResponseOptions.roDefault
  End Sub
  ''' <summary>
  ''' Extended field feature flag, returned as a Boolean.
  ''' </summary>
  Public Shared Sub Invoke_CheckProductAllow_Extended_Field(ByVal ___Instance As IROService, ByVal ___Message As IMessage, ByVal ___ServerChannelInfo As RemObjects.SDK.Server.IServerChannelInfo, ByRef ___oResponseOptions As RemObjects.SDK.Server.ResponseOptions)
    Dim lResult As Boolean = DirectCast(___Instance, ISmartIMSService).CheckProductAllow_Extended_Field()
    ___Message.InitializeResponseMessage(___ServerChannelInfo, "SmartIMSLibrary", "SmartIMSService", "CheckProductAllow_Extended_FieldResponse")
    ___Message.WriteBoolean("Result", lResult)
    ___Message.FinalizeMessage()
    ___oResponseOptions = RemObjects.SDK.Server.ResponseOptions.roDefault
  End Sub
  ''' <summary>
  ''' OEM feature flag, returned as a Boolean.
  ''' </summary>
  Public Shared Sub Invoke_CheckProductAllow_OEM(ByVal ___Instance As IROService, ByVal ___Message As IMessage, ByVal ___ServerChannelInfo As RemObjects.SDK.Server.IServerChannelInfo, ByRef ___oResponseOptions As RemObjects.SDK.Server.ResponseOptions)
    Dim lResult As Boolean = DirectCast(___Instance, ISmartIMSService).CheckProductAllow_OEM()
    ___Message.InitializeResponseMessage(___ServerChannelInfo, "SmartIMSLibrary", "SmartIMSService", "CheckProductAllow_OEMResponse")
    ___Message.WriteBoolean("Result", lResult)
    ___Message.FinalizeMessage()
    ___oResponseOptions = RemObjects.SDK.Server.ResponseOptions.roDefault
  End Sub
  ''' <summary>
  ''' Serial-number feature flag for an external ERP, returned as a Boolean.
  ''' </summary>
  Public Shared Sub Invoke_CheckProductAllow_SiteGiantERPSerialNumber(ByVal ___Instance As IROService, ByVal ___Message As IMessage, ByVal ___ServerChannelInfo As RemObjects.SDK.Server.IServerChannelInfo, ByRef ___oResponseOptions As RemObjects.SDK.Server.ResponseOptions)
    Dim lResult As Boolean = DirectCast(___Instance, ISmartIMSService).CheckProductAllow_SiteGiantERPSerialNumber()
    ___Message.InitializeResponseMessage(___ServerChannelInfo, "SmartIMSLibrary", "SmartIMSService", "CheckProductAllow_SiteGiantERPSerialNumberResponse")
    ___Message.WriteBoolean("Result", lResult)
    ___Message.FinalizeMessage()
    ___oResponseOptions = RemObjects.SDK.Server.ResponseOptions.roDefault
  End Sub
  ''' <summary>
  ''' Meter reading feature flag, returned as a Boolean.
  ''' </summary>
  Public Shared Sub Invoke_CheckProductAllow_Meter_Reading(ByVal ___Instance As IROService, ByVal ___Message As IMessage, ByVal ___ServerChannelInfo As RemObjects.SDK.Server.IServerChannelInfo, ByRef ___oResponseOptions As RemObjects.SDK.Server.ResponseOptions)
    Dim lResult As Boolean = DirectCast(___Instance, ISmartIMSService).CheckProductAllow_Meter_Reading()
    ___Message.InitializeResponseMessage(___ServerChannelInfo, "SmartIMSLibrary", "SmartIMSService", "CheckProductAllow_Meter_ReadingResponse")
    ___Message.WriteBoolean("Result", lResult)
    ___Message.FinalizeMessage()
    ___oResponseOptions = RemObjects.SDK.Server.ResponseOptions.roDefault
  End Sub
  ''' <summary>
  ''' Batch number feature flag, returned as a Boolean.
  ''' </summary>
  Public Shared Sub Invoke_CheckProductAllow_Batch_Number(ByVal ___Instance As IROService, ByVal ___Message As IMessage, ByVal ___ServerChannelInfo As RemObjects.SDK.Server.IServerChannelInfo, ByRef ___oResponseOptions As RemObjects.SDK.Server.ResponseOptions)
    Dim lResult As Boolean = DirectCast(___Instance, ISmartIMSService).CheckProductAllow_Batch_Number()
    ___Message.InitializeResponseMessage(___ServerChannelInfo, "SmartIMSLibrary", "SmartIMSService", "CheckProductAllow_Batch_NumberResponse")
    ___Message.WriteBoolean("Result", lResult)
    ___Message.FinalizeMessage()
    ___oResponseOptions = RemObjects.SDK.Server.ResponseOptions.roDefault
  End Sub
  ''' <summary>
  ''' Workshop feature flag, returned as a Boolean.
  ''' </summary>
  Public Shared Sub Invoke_CheckProductAllow_Workshop(ByVal ___Instance As IROService, ByVal ___Message As IMessage, ByVal ___ServerChannelInfo As RemObjects.SDK.Server.IServerChannelInfo, ByRef ___oResponseOptions As RemObjects.SDK.Server.ResponseOptions)
    Dim lResult As Boolean = DirectCast(___Instance, ISmartIMSService).CheckProductAllow_Workshop()
    ___Message.InitializeResponseMessage(___ServerChannelInfo, "SmartIMSLibrary", "SmartIMSService", "CheckProductAllow_WorkshopResponse")
    ___Message.WriteBoolean("Result", lResult)
    ___Message.FinalizeMessage()
    ___oResponseOptions = RemObjects.SDK.Server.ResponseOptions.roDefault
  End Sub
  ''' <summary>
  ''' Warranty feature flag, returned as a Boolean.
  ''' </summary>
  Public Shared Sub Invoke_CheckProductAllow_Warranty(ByVal ___Instance As IROService, ByVal ___Message As IMessage, ByVal ___ServerChannelInfo As RemObjects.SDK.Server.IServerChannelInfo, ByRef ___oResponseOptions As RemObjects.SDK.Server.ResponseOptions)
    Dim lResult As Boolean = DirectCast(___Instance, ISmartIMSService).CheckProductAllow_Warranty()
    ___Message.InitializeResponseMessage(___ServerChannelInfo, "SmartIMSLibrary", "SmartIMSService", "CheckProductAllow_WarrantyResponse")
    ___Message.WriteBoolean("Result", lResult)
    ___Message.FinalizeMessage()
    ___oResponseOptions = RemObjects.SDK.Server.ResponseOptions.roDefault
  End Sub
  ''' <summary>
  ''' Advance cost feature flag, returned as a Boolean.
  ''' </summary>
  Public Shared Sub Invoke_CheckProductAllow_Advance_Cost(ByVal ___Instance As IROService, ByVal ___Message As IMessage, ByVal ___ServerChannelInfo As RemObjects.SDK.Server.IServerChannelInfo, ByRef ___oResponseOptions As RemObjects.SDK.Server.ResponseOptions)
    Dim lResult As Boolean = DirectCast(___Instance, ISmartIMSService).CheckProductAllow_Advance_Cost()
    ___Message.InitializeResponseMessage(___ServerChannelInfo, "SmartIMSLibrary", "SmartIMSService", "CheckProductAllow_Advance_CostResponse")
    ___Message.WriteBoolean("Result", lResult)
    ___Message.FinalizeMessage()
    ___oResponseOptions = RemObjects.SDK.Server.ResponseOptions.roDefault
  End Sub
  ''' <summary>
  ''' Supply chain feature flag, returned as a Boolean.
  ''' </summary>
  Public Shared Sub Invoke_CheckProductAllow_SupplyChain(ByVal ___Instance As IROService, ByVal ___Message As IMessage, ByVal ___ServerChannelInfo As RemObjects.SDK.Server.IServerChannelInfo, ByRef ___oResponseOptions As RemObjects.SDK.Server.ResponseOptions)
    Dim lResult As Boolean = DirectCast(___Instance, ISmartIMSService).CheckProductAllow_SupplyChain()
    ___Message.InitializeResponseMessage(___ServerChannelInfo, "SmartIMSLibrary", "SmartIMSService", "CheckProductAllow_SupplyChainResponse")
    ___Message.WriteBoolean("Result", lResult)
    ___Message.FinalizeMessage()
    ___oResponseOptions = RemObjects.SDK.Server.ResponseOptions.roDefault
  End Sub
  ''' <summary>
  ''' Optical feature flag, last of the standalone CheckProductAllow_ probes.
  ''' </summary>
  Public Shared Sub Invoke_CheckProductAllow_Optical(ByVal ___Instance As IROService, ByVal ___Message As IMessage, ByVal ___ServerChannelInfo As RemObjects.SDK.Server.IServerChannelInfo, ByRef ___oResponseOptions As RemObjects.SDK.Server.ResponseOptions)
    Dim lResult As Boolean = DirectCast(___Instance, ISmartIMSService).CheckProductAllow_Optical()
    ___Message.InitializeResponseMessage(___ServerChannelInfo, "SmartIMSLibrary", "SmartIMSService", "CheckProductAllow_OpticalResponse")
    ___Message.WriteBoolean("Result", lResult)
    ___Message.FinalizeMessage()
    ___oResponseOptions = RemObjects.SDK.Server.ResponseOptions.roDefault
  End Sub
  ''' <summary>
  ''' DynaMod online-store store count for an external ERP channel, written with WriteInt32.
  ''' </summary>
  Public Shared Sub Invoke_CheckDynaMod_Online_Store_SiteGiantERP_StoreCount(ByVal ___Instance As IROService, ByVal ___Message As IMessage, ByVal ___ServerChannelInfo As RemObjects.SDK.Server.IServerChannelInfo, ByRef ___oResponseOptions As RemObjects.SDK.Server.ResponseOptions)
    Dim lResult As Integer = DirectCast(___Instance, ISmartIMSService).CheckDynaMod_Online_Store_SiteGiantERP_StoreCount()
    ___Message.InitializeResponseMessage(___ServerChannelInfo, "SmartIMSLibrary", "SmartIMSService", "CheckDynaMod_Online_Store_SiteGiantERP_StoreCountResponse")
    ___Message.WriteInt32("Result", lResult)
    ___Message.FinalizeMessage()
    ___oResponseOptions = RemObjects.SDK.Server.ResponseOptions.roDefault
  End Sub
  ''' <summary>
  ''' Expiry date for that ERP online-store channel.
  ''' </summary>
  Public Shared Sub Invoke_CheckDynaMod_Online_Store_SiteGiantERP_ExpiryDate(ByVal ___Instance As IROService, ByVal ___Message As IMessage, ByVal ___ServerChannelInfo As RemObjects.SDK.Server.IServerChannelInfo, ByRef ___oResponseOptions As RemObjects.SDK.Server.ResponseOptions)
    Dim lResult As DateTime = DirectCast(___Instance, ISmartIMSService).CheckDynaMod_Online_Store_SiteGiantERP_ExpiryDate()
    ___Message.InitializeResponseMessage(___ServerChannelInfo, "SmartIMSLibrary", "SmartIMSService", "CheckDynaMod_Online_Store_SiteGiantERP_ExpiryDateResponse")
    ___Message.WriteDateTime("Result", lResult)
    ___Message.FinalizeMessage()
    ___oResponseOptions = RemObjects.SDK.Server.ResponseOptions.roDefault
  End Sub
  ''' <summary>
  ''' DynaMod online-store count for the O2OECommerce channel, written with WriteInt32.
  ''' </summary>
  Public Shared Sub Invoke_CheckDynaMod_Online_Store_O2OECommerce_StoreCount(ByVal ___Instance As IROService, ByVal ___Message As IMessage, ByVal ___ServerChannelInfo As RemObjects.SDK.Server.IServerChannelInfo, ByRef ___oResponseOptions As RemObjects.SDK.Server.ResponseOptions)
    Dim lResult As Integer = DirectCast(___Instance, ISmartIMSService).CheckDynaMod_Online_Store_O2OECommerce_StoreCount()
    ___Message.InitializeResponseMessage(___ServerChannelInfo, "SmartIMSLibrary", "SmartIMSService", "CheckDynaMod_Online_Store_O2OECommerce_StoreCountResponse")
    ___Message.WriteInt32("Result", lResult)
    ___Message.FinalizeMessage()
    ___oResponseOptions = RemObjects.SDK.Server.ResponseOptions.roDefault
  End Sub
  ''' <summary>
  ''' Expiry date for the O2OECommerce channel.
  ''' </summary>
  Public Shared Sub Invoke_CheckDynaMod_Online_Store_O2OECommerce_ExpiryDate(ByVal ___Instance As IROService, ByVal ___Message As IMessage, ByVal ___ServerChannelInfo As RemObjects.SDK.Server.IServerChannelInfo, ByRef ___oResponseOptions As RemObjects.SDK.Server.ResponseOptions)
    Dim lResult As DateTime = DirectCast(___Instance, ISmartIMSService).CheckDynaMod_Online_Store_O2OECommerce_ExpiryDate()
    ___Message.InitializeResponseMessage(___ServerChannelInfo, "SmartIMSLibrary", "SmartIMSService", "CheckDynaMod_Online_Store_O2OECommerce_ExpiryDateResponse")
    ___Message.WriteDateTime("Result", lResult)
    ___Message.FinalizeMessage()
    ___oResponseOptions = RemObjects.SDK.Server.ResponseOptions.roDefault
  End Sub
  ''' <summary>
  ''' DynaMod price-checker store count, written with WriteInt32.
  ''' </summary>
  Public Shared Sub Invoke_CheckDynaMod_Price_Checker_StoreCount(ByVal ___Instance As IROService, ByVal ___Message As IMessage, ByVal ___ServerChannelInfo As RemObjects.SDK.Server.IServerChannelInfo, ByRef ___oResponseOptions As RemObjects.SDK.Server.ResponseOptions)
    Dim lResult As Integer = DirectCast(___Instance, ISmartIMSService).CheckDynaMod_Price_Checker_StoreCount()
    ___Message.InitializeResponseMessage(___ServerChannelInfo, "SmartIMSLibrary", "SmartIMSService", "CheckDynaMod_Price_Checker_StoreCountResponse")
    ___Message.WriteInt32("Result", lResult)
    ___Message.FinalizeMessage()
    ___oResponseOptions = RemObjects.SDK.Server.ResponseOptions.roDefault
  End Sub
  ''' <summary>
  ''' DynaMod price-checker expiry date.
  ''' </summary>
  Public Shared Sub Invoke_CheckDynaMod_Price_Checker_ExpiryDate(ByVal ___Instance As IROService, ByVal ___Message As IMessage, ByVal ___ServerChannelInfo As RemObjects.SDK.Server.IServerChannelInfo, ByRef ___oResponseOptions As RemObjects.SDK.Server.ResponseOptions)
    Dim lResult As DateTime = DirectCast(___Instance, ISmartIMSService).CheckDynaMod_Price_Checker_ExpiryDate()
    ___Message.InitializeResponseMessage(___ServerChannelInfo, "SmartIMSLibrary", "SmartIMSService", "CheckDynaMod_Price_Checker_ExpiryDateResponse")
    ___Message.WriteDateTime("Result", lResult)
    ___Message.FinalizeMessage()
    ___oResponseOptions = RemObjects.SDK.Server.ResponseOptions.roDefault
  End Sub
  ''' <summary>
  ''' Returns the server's date as a DateTime, so clients can compare against the server clock
  ''' instead of their own. No adjustment is made here.
  ''' </summary>
  Public Shared Sub Invoke_GetServerDate(ByVal ___Instance As IROService, ByVal ___Message As IMessage, ByVal ___ServerChannelInfo As RemObjects.SDK.Server.IServerChannelInfo, ByRef ___oResponseOptions As RemObjects.SDK.Server.ResponseOptions)
    Dim lResult As DateTime = DirectCast(___Instance, ISmartIMSService).GetServerDate()
    ___Message.InitializeResponseMessage(___ServerChannelInfo, "SmartIMSLibrary", "SmartIMSService", "GetServerDateResponse")
    ___Message.WriteDateTime("Result", lResult)
    ___Message.FinalizeMessage()
    ___oResponseOptions = RemObjects.SDK.Server.ResponseOptions.roDefault
  End Sub
  ''' <summary>
  ''' Runs UTF-8 SQL and returns a dataset packed into a Binary. Unlike Invoke_CustomSQLGetData,
  ''' there are no schema or record-limit parameters, so those choices are left entirely to the
  ''' service.
  ''' </summary>
  Public Shared Sub Invoke_CustomSQLGetDataset(ByVal ___Instance As IROService, ByVal ___Message As IMessage, ByVal ___ServerChannelInfo As RemObjects.SDK.Server.IServerChannelInfo, ByRef ___oResponseOptions As RemObjects.SDK.Server.ResponseOptions)
    Dim lObjectManager As New ObjectDisposer(1)
    Try
      Dim aSQLText As String = ___Message.ReadUtf8String("aSQLText")

      ' The stream is owned from this point and disposed in the Finally block after being written.
      Dim lResult As [Binary] = DirectCast(___Instance, ISmartIMSService).CustomSQLGetDataset(aSQLText)
      lObjectManager.Add((lResult))
      ___Message.InitializeResponseMessage(___ServerChannelInfo, "SmartIMSLibrary", "SmartIMSService", "CustomSQLGetDatasetResponse")
      ___Message.Write("Result", lResult, GetType(RemObjects.SDK.Types.[Binary]), StreamingFormat.[Default])
      ___Message.FinalizeMessage()
      ___oResponseOptions = RemObjects.SDK.Server.ResponseOptions.roDefault
    Finally
      lObjectManager.Dispose()
    End Try
  End Sub
  ''' <summary>
  ''' Returns company information as an XmlNode written with WriteXml. The node is registered with
  ''' the disposer like the SQL XML result.
  ''' </summary>
  Public Shared Sub Invoke_CheckCompanyInfo(ByVal ___Instance As IROService, ByVal ___Message As IMessage, ByVal ___ServerChannelInfo As RemObjects.SDK.Server.IServerChannelInfo, ByRef ___oResponseOptions As RemObjects.SDK.Server.ResponseOptions)
    Dim lObjectManager As New ObjectDisposer(1)
    Try

      Dim lResult As System.Xml.XmlNode = DirectCast(___Instance, ISmartIMSService).CheckCompanyInfo()
      lObjectManager.Add((lResult))
      ___Message.InitializeResponseMessage(___ServerChannelInfo, "SmartIMSLibrary", "SmartIMSService", "CheckCompanyInfoResponse")
      ___Message.WriteXml("Result", lResult)
      ___Message.FinalizeMessage()
      ___oResponseOptions = RemObjects.SDK.Server.ResponseOptions.roDefault
    Finally
      lObjectManager.Dispose()
    End Try
  End Sub
  ''' <summary>
  ''' Updates the e-invoice buyer details on one document. It reads 21 Ansi strings: DocumentType
  ''' and DocumentNumber to locate the document, then 19 buyer fields. These include the
  ''' registration identifiers, contact data, address lines and state and country IDs. Flag-like
  ''' values such as EInvoiceIsMalaysian travel as strings, not Booleans, so the client and service
  ''' must agree on their spelling.
  ''' </summary>
  Public Shared Sub Invoke_DoEInvoiceUpdateBuyerInfo(ByVal ___Instance As IROService, ByVal ___Message As IMessage, ByVal ___ServerChannelInfo As RemObjects.SDK.Server.IServerChannelInfo, ByRef ___oResponseOptions As RemObjects.SDK.Server.ResponseOptions)
    ' The document keys come first, and the buyer fields follow in the exact order the service
    ' signature lists them.
    Dim DocumentType As String = ___Message.ReadAnsiString("DocumentType")
    Dim DocumentNumber As String = ___Message.ReadAnsiString("DocumentNumber")
    Dim EInvoiceRegName As String = ___Message.ReadAnsiString("EInvoiceRegName")
    Dim EInvoiceRegTIN As String = ___Message.ReadAnsiString("EInvoiceRegTIN")
    Dim EInvoiceRegNumber As String = ___Message.ReadAnsiString("EInvoiceRegNumber")
    Dim EInvoiceIsMalaysian As String = ___Message.ReadAnsiString("EInvoiceIsMalaysian")
    Dim EInvoiceRegType As String = ___Message.ReadAnsiString("EInvoiceRegType")
    Dim EInvoiceRegNumber_NRIC As String = ___Message.ReadAnsiString("EInvoiceRegNumber_NRIC")
    Dim EInvoiceRegNumber_PASSPORT As String = ___Message.ReadAnsiString("EInvoiceRegNumber_PASSPORT")
    Dim EInvoiceRegNumber_BRN As String = ___Message.ReadAnsiString("EInvoiceRegNumber_BRN")
    Dim EInvoiceRegNumber_ARMY As String = ___Message.ReadAnsiString("EInvoiceRegNumber_ARMY")
    Dim EInvoiceRegSSTNumber As String = ___Message.ReadAnsiString("EInvoiceRegSSTNumber")
    Dim EInvoiceRegEmail As String = ___Message.ReadAnsiString("EInvoiceRegEmail")
    Dim EInvoiceRegContactNumber As String = ___Message.ReadAnsiString("EInvoiceRegContactNumber")
    Dim EInvoiceAddressLine0 As String = ___Message.ReadAnsiString("EInvoiceAddressLine0")
    Dim EInvoiceAddressLine1 As String = ___Message.ReadAnsiString("EInvoiceAddressLine1")
    Dim EInvoiceAddressLine2 As String = ___Message.ReadAnsiString("EInvoiceAddressLine2")
    Dim EInvoiceAddressPostalZone As String = ___Message.ReadAnsiString("EInvoiceAddressPostalZone")
    Dim EInvoiceAddressCityName As String = ___Message.ReadAnsiString("EInvoiceAddressCityName")
    Dim AcEInvoiceAddressStateID As String = ___Message.ReadAnsiString("AcEInvoiceAddressStateID")
    Dim AcEInvoiceAddressCountryID As String = ___Message.ReadAnsiString("AcEInvoiceAddressCountryID")

    ' All 21 values are passed positionally. Inserting a new field means updating the read list,
    ' this argument list and the client proxy together.
    Dim lResult As Boolean = DirectCast(___Instance, ISmartIMSService).DoEInvoiceUpdateBuyerInfo(DocumentType, DocumentNumber, EInvoiceRegName, EInvoiceRegTIN, EInvoiceRegNumber, EInvoiceIsMalaysian, EInvoiceRegType, EInvoiceRegNumber_NRIC, EInvoiceRegNumber_PASSPORT, EInvoiceRegNumber_BRN, EInvoiceRegNumber_ARMY, EInvoiceRegSSTNumber, EInvoiceRegEmail, EInvoiceRegContactNumber, EInvoiceAddressLine0, EInvoiceAddressLine1, EInvoiceAddressLine2, EInvoiceAddressPostalZone, EInvoiceAddressCityName, AcEInvoiceAddressStateID, AcEInvoiceAddressCountryID)
    ___Message.InitializeResponseMessage(___ServerChannelInfo, "SmartIMSLibrary", "SmartIMSService", "DoEInvoiceUpdateBuyerInfoResponse")
    ' A Boolean outcome is the only reply, with no detail on which field the service rejected.
    ___Message.WriteBoolean("Result", lResult)
    ___Message.FinalizeMessage()
    ___oResponseOptions = RemObjects.SDK.Server.ResponseOptions.roDefault
  End Sub
  ''' <summary>
  ''' Returns e-invoice report data for one document as a Binary, keyed by Ansi DocumentType and
  ''' DocumentNumber.
  ''' </summary>
  Public Shared Sub Invoke_DoEInvoiceGetEInvoiceReportData(ByVal ___Instance As IROService, ByVal ___Message As IMessage, ByVal ___ServerChannelInfo As RemObjects.SDK.Server.IServerChannelInfo, ByRef ___oResponseOptions As RemObjects.SDK.Server.ResponseOptions)
    Dim lObjectManager As New ObjectDisposer(1)
    Try
      Dim DocumentType As String = ___Message.ReadAnsiString("DocumentType")
      Dim DocumentNumber As String = ___Message.ReadAnsiString("DocumentNumber")

      ' The report stream is owned by this call once returned and is released in the Finally
      ' block.
      Dim lResult As [Binary] = DirectCast(___Instance, ISmartIMSService).DoEInvoiceGetEInvoiceReportData(DocumentType, DocumentNumber)
      lObjectManager.Add((lResult))
      ___Message.InitializeResponseMessage(___ServerChannelInfo, "SmartIMSLibrary", "SmartIMSService", "DoEInvoiceGetEInvoiceReportDataResponse")
      ___Message.Write("Result", lResult, GetType(RemObjects.SDK.Types.[Binary]), StreamingFormat.[Default])
      ___Message.FinalizeMessage()
      ___oResponseOptions = RemObjects.SDK.Server.ResponseOptions.roDefault
    Finally
      lObjectManager.Dispose()
    End Try
  End Sub
  ''' <summary>
  ''' Looks up the e-invoice state of one document. It returns a Boolean plus four ByRef outputs:
  ''' flow ID, status ID, overall status ID and validation link. All four are written back whatever
  ''' the Boolean says.
  ''' </summary>
  Public Shared Sub Invoke_DoEInvoiceGetDocumentStatus(ByVal ___Instance As IROService, ByVal ___Message As IMessage, ByVal ___ServerChannelInfo As RemObjects.SDK.Server.IServerChannelInfo, ByRef ___oResponseOptions As RemObjects.SDK.Server.ResponseOptions)
    Dim DocumentType As String = ___Message.ReadAnsiString("DocumentType")
    Dim DocumentNumber As String = ___Message.ReadAnsiString("DocumentNumber")

    ' The four outputs start as Nothing. Any output the service does not assign is written back as
    ' Nothing.
    Dim AcEInvoiceDocumentFlowID As String = Nothing
    Dim AcEInvoiceDocumentStatusID As String = Nothing
    Dim AcEInvoiceDocumentOverallStatusID As String = Nothing
    Dim EInvoiceValidationLink As String = Nothing

    ' The outputs are passed ByRef in the same order they are later written.
    Dim lResult As Boolean = DirectCast(___Instance, ISmartIMSService).DoEInvoiceGetDocumentStatus(DocumentType, DocumentNumber, AcEInvoiceDocumentFlowID, AcEInvoiceDocumentStatusID, AcEInvoiceDocumentOverallStatusID, EInvoiceValidationLink)

    ___Message.InitializeResponseMessage(___ServerChannelInfo, "SmartIMSLibrary", "SmartIMSService", "DoEInvoiceGetDocumentStatusResponse")
    ___Message.WriteBoolean("Result", lResult)
    ' The output names must match the interface's parameter names, since the client reads them
    ' back by name after Result.
    ___Message.WriteAnsiString("AcEInvoiceDocumentFlowID", AcEInvoiceDocumentFlowID)
    ___Message.WriteAnsiString("AcEInvoiceDocumentStatusID", AcEInvoiceDocumentStatusID)
    ___Message.WriteAnsiString("AcEInvoiceDocumentOverallStatusID", AcEInvoiceDocumentOverallStatusID)
    ___Message.WriteAnsiString("EInvoiceValidationLink", EInvoiceValidationLink)
    ___Message.FinalizeMessage()
    ___oResponseOptions = RemObjects.SDK.Server.ResponseOptions.roDefault
  End Sub
  ''' <summary>
  ''' Sets the document flow ID of one document directly, from three Ansi inputs, and returns a
  ''' Boolean.
  ''' </summary>
  Public Shared Sub Invoke_DoEInvoiceTestSetDocumentFlow(ByVal ___Instance As IROService, ByVal ___Message As IMessage, ByVal ___ServerChannelInfo As RemObjects.SDK.Server.IServerChannelInfo, ByRef ___oResponseOptions As RemObjects.SDK.Server.ResponseOptions)
    Dim DocumentType As String = ___Message.ReadAnsiString("DocumentType")
    Dim DocumentNumber As String = ___Message.ReadAnsiString("DocumentNumber")
    Dim AcEInvoiceDocumentFlowID As String = ___Message.ReadAnsiString("AcEInvoiceDocumentFlowID")

    Dim lResult As Boolean = DirectCast(___Instance, ISmartIMSService).DoEInvoiceTestSetDocumentFlow(DocumentType, DocumentNumber, AcEInvoiceDocumentFlowID)
    ___Message.InitializeResponseMessage(___ServerChannelInfo, "SmartIMSLibrary", "SmartIMSService", "DoEInvoiceTestSetDocumentFlowResponse")
    ___Message.WriteBoolean("Result", lResult)
    ___Message.FinalizeMessage()
    ___oResponseOptions = RemObjects.SDK.Server.ResponseOptions.roDefault
  End Sub
  ''' <summary>
  ''' Records the outcome of an e-invoice submission for one transaction. It reads 30 values in the
  ''' service's positional order: status IDs, the submission, validation and document UUIDs,
  ''' rejection details, request and response timestamps, bodies and error details, and the process
  ''' log with its start and end dates.
  ''' </summary>
  Public Shared Sub Invoke_DoEInvoiceActions_SubmitDocument_UpdateData(ByVal ___Instance As IROService, ByVal ___Message As IMessage, ByVal ___ServerChannelInfo As RemObjects.SDK.Server.IServerChannelInfo, ByRef ___oResponseOptions As RemObjects.SDK.Server.ResponseOptions)
    ' Identifiers, codes and status strings are Ansi. Free text such as error messages, targets,
    ' details, request and response bodies and the process log is read as Wide so non-Ansi content
    ' survives.
    Dim AcEInvoiceTransactionMID As String = ___Message.ReadAnsiString("AcEInvoiceTransactionMID")
    Dim AcEInvoiceDocumentFlowID As String = ___Message.ReadAnsiString("AcEInvoiceDocumentFlowID")
    Dim AcEInvoiceDocumentStatusID As String = ___Message.ReadAnsiString("AcEInvoiceDocumentStatusID")
    Dim AcEInvoiceDocumentOverallStatusID As String = ___Message.ReadAnsiString("AcEInvoiceDocumentOverallStatusID")
    Dim EInvoiceSubmissionUUID As String = ___Message.ReadAnsiString("EInvoiceSubmissionUUID")
    Dim EInvoiceValidationUUID As String = ___Message.ReadAnsiString("EInvoiceValidationUUID")
    Dim EInvoiceSubmissionDocumentUUID As String = ___Message.ReadAnsiString("EInvoiceSubmissionDocumentUUID")
    Dim EInvoiceSubmissionDocumentInvoiceCodeNumber As String = ___Message.ReadAnsiString("EInvoiceSubmissionDocumentInvoiceCodeNumber")
    ' Rejection and error indicators are strings here, not Booleans, so the service compares
    ' whatever text the client sends.
    Dim EInvoiceSubmissionDocumentIsRejected As String = ___Message.ReadAnsiString("EInvoiceSubmissionDocumentIsRejected")
    Dim EInvoiceSubmissionDocumentRejectedErrorCode As String = ___Message.ReadAnsiString("EInvoiceSubmissionDocumentRejectedErrorCode")
    Dim EInvoiceSubmissionDocumentRejectedErrorMessage As String = ___Message.ReadWideString("EInvoiceSubmissionDocumentRejectedErrorMessage")
    Dim EInvoiceSubmissionDocumentRejectedErrorTarget As String = ___Message.ReadWideString("EInvoiceSubmissionDocumentRejectedErrorTarget")
    Dim EInvoiceSubmissionDocumentRejectedErrorDetails As String = ___Message.ReadWideString("EInvoiceSubmissionDocumentRejectedErrorDetails")
    ' Dates are read as DateTime values. The invoker has no notion of an unset date, so the client
    ' must send whatever the service treats as empty.
    Dim EInvoiceSubmissionRequestDate As DateTime = ___Message.ReadDateTime("EInvoiceSubmissionRequestDate")
    Dim EInvoiceSubmissionRequestBy As String = ___Message.ReadAnsiString("EInvoiceSubmissionRequestBy")
    Dim EInvoiceSubmissionRequestBody As String = ___Message.ReadWideString("EInvoiceSubmissionRequestBody")
    Dim EInvoiceSubmissionResponseDate As DateTime = ___Message.ReadDateTime("EInvoiceSubmissionResponseDate")
    Dim EInvoiceSubmissionResponseBy As String = ___Message.ReadAnsiString("EInvoiceSubmissionResponseBy")
    Dim EInvoiceSubmissionResponseBody As String = ___Message.ReadWideString("EInvoiceSubmissionResponseBody")
    Dim EInvoiceSubmissionResponseIsError As String = ___Message.ReadAnsiString("EInvoiceSubmissionResponseIsError")
    Dim EInvoiceSubmissionResponseErrorHttpStatusCode As String = ___Message.ReadAnsiString("EInvoiceSubmissionResponseErrorHttpStatusCode")
    Dim EInvoiceSubmissionResponseErrorCode As String = ___Message.ReadAnsiString("EInvoiceSubmissionResponseErrorCode")
    Dim EInvoiceSubmissionResponseErrorMessage As String = ___Message.ReadWideString("EInvoiceSubmissionResponseErrorMessage")
    Dim EInvoiceSubmissionResponseErrorTarget As String = ___Message.ReadWideString("EInvoiceSubmissionResponseErrorTarget")
    Dim EInvoiceSubmissionResponseErrorDetails As String = ___Message.ReadWideString("EInvoiceSubmissionResponseErrorDetails")
    Dim EInvoiceProcessLog As String = ___Message.ReadWideString("EInvoiceProcessLog")
    Dim EInvoiceProcessBy As String = ___Message.ReadAnsiString("EInvoiceProcessBy")
    Dim EInvoiceProcessName As String = ___Message.ReadAnsiString("EInvoiceProcessName")
    Dim EInvoiceProcessStartDate As DateTime = ___Message.ReadDateTime("EInvoiceProcessStartDate")
    Dim EInvoiceProcessEndDate As DateTime = ___Message.ReadDateTime("EInvoiceProcessEndDate")

    ' All 30 values are passed positionally. A mismatch in order silently swaps same-typed fields,
    ' for example two Ansi UUIDs.
    Dim lResult As Boolean = DirectCast(___Instance, ISmartIMSService).DoEInvoiceActions_SubmitDocument_UpdateData(AcEInvoiceTransactionMID, AcEInvoiceDocumentFlowID, AcEInvoiceDocumentStatusID, AcEInvoiceDocumentOverallStatusID, EInvoiceSubmissionUUID, EInvoiceValidationUUID, EInvoiceSubmissionDocumentUUID, EInvoiceSubmissionDocumentInvoiceCodeNumber, EInvoiceSubmissionDocumentIsRejected, EInvoiceSubmissionDocumentRejectedErrorCode, EInvoiceSubmissionDocumentRejectedErrorMessage, EInvoiceSubmissionDocumentRejectedErrorTarget, EInvoiceSubmissionDocumentRejectedErrorDetails, EInvoiceSubmissionRequestDate, EInvoiceSubmissionRequestBy, EInvoiceSubmissionRequestBody, EInvoiceSubmissionResponseDate, EInvoiceSubmissionResponseBy, EInvoiceSubmissionResponseBody, EInvoiceSubmissionResponseIsError, EInvoiceSubmissionResponseErrorHttpStatusCode, EInvoiceSubmissionResponseErrorCode, EInvoiceSubmissionResponseErrorMessage, EInvoiceSubmissionResponseErrorTarget, EInvoiceSubmissionResponseErrorDetails, EInvoiceProcessLog, EInvoiceProcessBy, EInvoiceProcessName, EInvoiceProcessStartDate, EInvoiceProcessEndDate)
    ___Message.InitializeResponseMessage(___ServerChannelInfo, "SmartIMSLibrary", "SmartIMSService", "DoEInvoiceActions_SubmitDocument_UpdateDataResponse")
    ___Message.WriteBoolean("Result", lResult)
    ___Message.FinalizeMessage()
    ___oResponseOptions = RemObjects.SDK.Server.ResponseOptions.roDefault
  End Sub
  ''' <summary>
  ''' Extended form of Invoke_DoEInvoiceActions_SubmitDocument_UpdateData. It reads the same 30
  ''' values in the same order, then one more Ansi SubmissionPlatform, for 31 in total. Clients of
  ''' the original operation are unaffected because it is a separate handler with its own Response
  ''' name.
  ''' </summary>
  Public Shared Sub Invoke_DoEInvoiceActions_SubmitDocument_UpdateData_V2(ByVal ___Instance As IROService, ByVal ___Message As IMessage, ByVal ___ServerChannelInfo As RemObjects.SDK.Server.IServerChannelInfo, ByRef ___oResponseOptions As RemObjects.SDK.Server.ResponseOptions)
    Dim AcEInvoiceTransactionMID As String = ___Message.ReadAnsiString("AcEInvoiceTransactionMID")
    Dim AcEInvoiceDocumentFlowID As String = ___Message.ReadAnsiString("AcEInvoiceDocumentFlowID")
    Dim AcEInvoiceDocumentStatusID As String = ___Message.ReadAnsiString("AcEInvoiceDocumentStatusID")
    Dim AcEInvoiceDocumentOverallStatusID As String = ___Message.ReadAnsiString("AcEInvoiceDocumentOverallStatusID")
    Dim EInvoiceSubmissionUUID As String = ___Message.ReadAnsiString("EInvoiceSubmissionUUID")
    Dim EInvoiceValidationUUID As String = ___Message.ReadAnsiString("EInvoiceValidationUUID")
    Dim EInvoiceSubmissionDocumentUUID As String = ___Message.ReadAnsiString("EInvoiceSubmissionDocumentUUID")
    Dim EInvoiceSubmissionDocumentInvoiceCodeNumber As String = ___Message.ReadAnsiString("EInvoiceSubmissionDocumentInvoiceCodeNumber")
    Dim EInvoiceSubmissionDocumentIsRejected As String = ___Message.ReadAnsiString("EInvoiceSubmissionDocumentIsRejected")
    Dim EInvoiceSubmissionDocumentRejectedErrorCode As String = ___Message.ReadAnsiString("EInvoiceSubmissionDocumentRejectedErrorCode")
    Dim EInvoiceSubmissionDocumentRejectedErrorMessage As String = ___Message.ReadWideString("EInvoiceSubmissionDocumentRejectedErrorMessage")
    Dim EInvoiceSubmissionDocumentRejectedErrorTarget As String = ___Message.ReadWideString("EInvoiceSubmissionDocumentRejectedErrorTarget")
    Dim EInvoiceSubmissionDocumentRejectedErrorDetails As String = ___Message.ReadWideString("EInvoiceSubmissionDocumentRejectedErrorDetails")
    Dim EInvoiceSubmissionRequestDate As DateTime = ___Message.ReadDateTime("EInvoiceSubmissionRequestDate")
    Dim EInvoiceSubmissionRequestBy As String = ___Message.ReadAnsiString("EInvoiceSubmissionRequestBy")
    Dim EInvoiceSubmissionRequestBody As String = ___Message.ReadWideString("EInvoiceSubmissionRequestBody")
    Dim EInvoiceSubmissionResponseDate As DateTime = ___Message.ReadDateTime("EInvoiceSubmissionResponseDate")
    Dim EInvoiceSubmissionResponseBy As String = ___Message.ReadAnsiString("EInvoiceSubmissionResponseBy")
    Dim EInvoiceSubmissionResponseBody As String = ___Message.ReadWideString("EInvoiceSubmissionResponseBody")
    Dim EInvoiceSubmissionResponseIsError As String = ___Message.ReadAnsiString("EInvoiceSubmissionResponseIsError")
    Dim EInvoiceSubmissionResponseErrorHttpStatusCode As String = ___Message.ReadAnsiString("EInvoiceSubmissionResponseErrorHttpStatusCode")
    Dim EInvoiceSubmissionResponseErrorCode As String = ___Message.ReadAnsiString("EInvoiceSubmissionResponseErrorCode")
    Dim EInvoiceSubmissionResponseErrorMessage As String = ___Message.ReadWideString("EInvoiceSubmissionResponseErrorMessage")
    Dim EInvoiceSubmissionResponseErrorTarget As String = ___Message.ReadWideString("EInvoiceSubmissionResponseErrorTarget")
    Dim EInvoiceSubmissionResponseErrorDetails As String = ___Message.ReadWideString("EInvoiceSubmissionResponseErrorDetails")
    Dim EInvoiceProcessLog As String = ___Message.ReadWideString("EInvoiceProcessLog")
    Dim EInvoiceProcessBy As String = ___Message.ReadAnsiString("EInvoiceProcessBy")
    Dim EInvoiceProcessName As String = ___Message.ReadAnsiString("EInvoiceProcessName")
    Dim EInvoiceProcessStartDate As DateTime = ___Message.ReadDateTime("EInvoiceProcessStartDate")
    Dim EInvoiceProcessEndDate As DateTime = ___Message.ReadDateTime("EInvoiceProcessEndDate")
    ' The extra field is read last and passed last, so the first 30 arguments line up exactly with
    ' the original operation.
    Dim SubmissionPlatform As String = ___Message.ReadAnsiString("SubmissionPlatform")

    Dim lResult As Boolean = DirectCast(___Instance, ISmartIMSService).DoEInvoiceActions_SubmitDocument_UpdateData_V2(AcEInvoiceTransactionMID, AcEInvoiceDocumentFlowID, AcEInvoiceDocumentStatusID, AcEInvoiceDocumentOverallStatusID, EInvoiceSubmissionUUID, EInvoiceValidationUUID, EInvoiceSubmissionDocumentUUID, EInvoiceSubmissionDocumentInvoiceCodeNumber, EInvoiceSubmissionDocumentIsRejected, EInvoiceSubmissionDocumentRejectedErrorCode, EInvoiceSubmissionDocumentRejectedErrorMessage, EInvoiceSubmissionDocumentRejectedErrorTarget, EInvoiceSubmissionDocumentRejectedErrorDetails, EInvoiceSubmissionRequestDate, EInvoiceSubmissionRequestBy, EInvoiceSubmissionRequestBody, EInvoiceSubmissionResponseDate, EInvoiceSubmissionResponseBy, EInvoiceSubmissionResponseBody, EInvoiceSubmissionResponseIsError, EInvoiceSubmissionResponseErrorHttpStatusCode, EInvoiceSubmissionResponseErrorCode, EInvoiceSubmissionResponseErrorMessage, EInvoiceSubmissionResponseErrorTarget, EInvoiceSubmissionResponseErrorDetails, EInvoiceProcessLog, EInvoiceProcessBy, EInvoiceProcessName, EInvoiceProcessStartDate, EInvoiceProcessEndDate, SubmissionPlatform)
    ___Message.InitializeResponseMessage(___ServerChannelInfo, "SmartIMSLibrary", "SmartIMSService", "DoEInvoiceActions_SubmitDocument_UpdateData_V2Response")
    ___Message.WriteBoolean("Result", lResult)
    ___Message.FinalizeMessage()
    ___oResponseOptions = RemObjects.SDK.Server.ResponseOptions.roDefault
  End Sub
  ''' <summary>
  ''' Records the result of a get-submission query for one transaction. It reads 52 values: status
  ''' IDs, UUIDs, validation dates and link, request and response data with error details, and the
  ''' per-document output. The output covers issuer and receiver, issue, receive and validate times,
  ''' amounts, status and cancel or reject times, and the process log.
  ''' </summary>
  Public Shared Sub Invoke_DoEInvoiceActions_GetSubmission_UpdateData(ByVal ___Instance As IROService, ByVal ___Message As IMessage, ByVal ___ServerChannelInfo As RemObjects.SDK.Server.IServerChannelInfo, ByRef ___oResponseOptions As RemObjects.SDK.Server.ResponseOptions)
    Dim AcEInvoiceTransactionMID As String = ___Message.ReadAnsiString("AcEInvoiceTransactionMID")
    Dim AcEInvoiceDocumentFlowID As String = ___Message.ReadAnsiString("AcEInvoiceDocumentFlowID")
    Dim AcEInvoiceDocumentStatusID As String = ___Message.ReadAnsiString("AcEInvoiceDocumentStatusID")
    Dim AcEInvoiceDocumentOverallStatusID As String = ___Message.ReadAnsiString("AcEInvoiceDocumentOverallStatusID")
    Dim EInvoiceSubmissionUUID As String = ___Message.ReadAnsiString("EInvoiceSubmissionUUID")
    Dim EInvoiceValidationUUID As String = ___Message.ReadAnsiString("EInvoiceValidationUUID")
    ' The validation moment is read twice, once as a full DateTime and once as a date. The service
    ' decides how each is stored.
    Dim EInvoiceValidationDateTime As DateTime = ___Message.ReadDateTime("EInvoiceValidationDateTime")
    Dim EInvoiceValidationDate As DateTime = ___Message.ReadDateTime("EInvoiceValidationDate")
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
    ' The document count is the only Int32 among the 52 values, read with ReadInt32.
    Dim EInvoiceGetSubmissionOutputDocumentCount As Integer = ___Message.ReadInt32("EInvoiceGetSubmissionOutputDocumentCount")
    Dim EInvoiceGetSubmissionOutputDateTimeReceived As DateTime = ___Message.ReadDateTime("EInvoiceGetSubmissionOutputDateTimeReceived")
    Dim EInvoiceGetSubmissionOutputOverallStatus As String = ___Message.ReadAnsiString("EInvoiceGetSubmissionOutputOverallStatus")
    Dim EInvoiceGetSubmissionOutputDocumentUUID As String = ___Message.ReadAnsiString("EInvoiceGetSubmissionOutputDocumentUUID")
    Dim EInvoiceGetSubmissionOutputDocumentSubmissionUUID As String = ___Message.ReadAnsiString("EInvoiceGetSubmissionOutputDocumentSubmissionUUID")
    Dim EInvoiceGetSubmissionOutputDocumentLongID As String = ___Message.ReadWideString("EInvoiceGetSubmissionOutputDocumentLongID")
    Dim EInvoiceGetSubmissionOutputDocumentInternalID As String = ___Message.ReadAnsiString("EInvoiceGetSubmissionOutputDocumentInternalID")
    Dim EInvoiceGetSubmissionOutputDocumentTypeName As String = ___Message.ReadAnsiString("EInvoiceGetSubmissionOutputDocumentTypeName")
    Dim EInvoiceGetSubmissionOutputDocumentTypeVersionName As String = ___Message.ReadAnsiString("EInvoiceGetSubmissionOutputDocumentTypeVersionName")
    Dim EInvoiceGetSubmissionOutputDocumentIssuerTIN As String = ___Message.ReadAnsiString("EInvoiceGetSubmissionOutputDocumentIssuerTIN")
    Dim EInvoiceGetSubmissionOutputDocumentIssuerName As String = ___Message.ReadAnsiString("EInvoiceGetSubmissionOutputDocumentIssuerName")
    Dim EInvoiceGetSubmissionOutputDocumentReceiverID As String = ___Message.ReadAnsiString("EInvoiceGetSubmissionOutputDocumentReceiverID")
    Dim EInvoiceGetSubmissionOutputDocumentReceiverName As String = ___Message.ReadAnsiString("EInvoiceGetSubmissionOutputDocumentReceiverName")
    Dim EInvoiceGetSubmissionOutputDocumentDateTimeIssued As DateTime = ___Message.ReadDateTime("EInvoiceGetSubmissionOutputDocumentDateTimeIssued")
    Dim EInvoiceGetSubmissionOutputDocumentDateTimeReceived As DateTime = ___Message.ReadDateTime("EInvoiceGetSubmissionOutputDocumentDateTimeReceived")
    Dim EInvoiceGetSubmissionOutputDocumentDateTimeValidated As DateTime = ___Message.ReadDateTime("EInvoiceGetSubmissionOutputDocumentDateTimeValidated")
    ' The four monetary amounts (total sales, discount, net amount, total) are read with
    ' ReadDecimal so they keep exact decimal values rather than binary floating point.
    Dim EInvoiceGetSubmissionOutputDocumentTotalSales As Decimal = ___Message.ReadDecimal("EInvoiceGetSubmissionOutputDocumentTotalSales")
    Dim EInvoiceGetSubmissionOutputDocumentTotalDiscount As Decimal = ___Message.ReadDecimal("EInvoiceGetSubmissionOutputDocumentTotalDiscount")
    Dim EInvoiceGetSubmissionOutputDocumentNetAmount As Decimal = ___Message.ReadDecimal("EInvoiceGetSubmissionOutputDocumentNetAmount")
    Dim EInvoiceGetSubmissionOutputDocumentTotal As Decimal = ___Message.ReadDecimal("EInvoiceGetSubmissionOutputDocumentTotal")
    Dim EInvoiceGetSubmissionOutputDocumentStatus As String = ___Message.ReadAnsiString("EInvoiceGetSubmissionOutputDocumentStatus")
    Dim EInvoiceGetSubmissionOutputCancelDateTime As DateTime = ___Message.ReadDateTime("EInvoiceGetSubmissionOutputCancelDateTime")
    Dim EInvoiceGetSubmissionOutputRejectRequestDateTime As DateTime = ___Message.ReadDateTime("EInvoiceGetSubmissionOutputRejectRequestDateTime")
    Dim EInvoiceGetSubmissionOutputDocumentStatusReason As String = ___Message.ReadAnsiString("EInvoiceGetSubmissionOutputDocumentStatusReason")
    Dim EInvoiceGetSubmissionOutputDocumentCreatedByUserID As String = ___Message.ReadAnsiString("EInvoiceGetSubmissionOutputDocumentCreatedByUserID")
    Dim EInvoiceProcessLog As String = ___Message.ReadWideString("EInvoiceProcessLog")
    Dim EInvoiceProcessBy As String = ___Message.ReadAnsiString("EInvoiceProcessBy")
    Dim EInvoiceProcessName As String = ___Message.ReadAnsiString("EInvoiceProcessName")
    Dim EInvoiceProcessStartDate As DateTime = ___Message.ReadDateTime("EInvoiceProcessStartDate")
    Dim EInvoiceProcessEndDate As DateTime = ___Message.ReadDateTime("EInvoiceProcessEndDate")

    ' The 52 arguments are passed positionally in read order. Any change needs the read list, this
    ' call and the client proxy updated together.
    Dim lResult As Boolean = DirectCast(___Instance, ISmartIMSService).DoEInvoiceActions_GetSubmission_UpdateData(AcEInvoiceTransactionMID, AcEInvoiceDocumentFlowID, AcEInvoiceDocumentStatusID, AcEInvoiceDocumentOverallStatusID, EInvoiceSubmissionUUID, EInvoiceValidationUUID, EInvoiceValidationDateTime, EInvoiceValidationDate, EInvoiceValidationLink, EInvoiceGetSubmissionRequestDate, EInvoiceGetSubmissionRequestBy, EInvoiceGetSubmissionRequestBody, EInvoiceGetSubmissionResponseDate, EInvoiceGetSubmissionResponseBy, EInvoiceGetSubmissionResponseBody, EInvoiceGetSubmissionResponseIsError, EInvoiceGetSubmissionResponseErrorHttpStatusCode, EInvoiceGetSubmissionResponseErrorCode, EInvoiceGetSubmissionResponseErrorMessage, EInvoiceGetSubmissionResponseErrorTarget, EInvoiceGetSubmissionResponseErrorDetails, EInvoiceGetSubmissionOutputSubmissionUUID, EInvoiceGetSubmissionOutputDocumentCount, EInvoiceGetSubmissionOutputDateTimeReceived, EInvoiceGetSubmissionOutputOverallStatus, EInvoiceGetSubmissionOutputDocumentUUID, EInvoiceGetSubmissionOutputDocumentSubmissionUUID, EInvoiceGetSubmissionOutputDocumentLongID, EInvoiceGetSubmissionOutputDocumentInternalID, EInvoiceGetSubmissionOutputDocumentTypeName, EInvoiceGetSubmissionOutputDocumentTypeVersionName, EInvoiceGetSubmissionOutputDocumentIssuerTIN, EInvoiceGetSubmissionOutputDocumentIssuerName, EInvoiceGetSubmissionOutputDocumentReceiverID, EInvoiceGetSubmissionOutputDocumentReceiverName, EInvoiceGetSubmissionOutputDocumentDateTimeIssued, EInvoiceGetSubmissionOutputDocumentDateTimeReceived, EInvoiceGetSubmissionOutputDocumentDateTimeValidated, EInvoiceGetSubmissionOutputDocumentTotalSales, EInvoiceGetSubmissionOutputDocumentTotalDiscount, EInvoiceGetSubmissionOutputDocumentNetAmount, EInvoiceGetSubmissionOutputDocumentTotal, EInvoiceGetSubmissionOutputDocumentStatus, EInvoiceGetSubmissionOutputCancelDateTime, EInvoiceGetSubmissionOutputRejectRequestDateTime, EInvoiceGetSubmissionOutputDocumentStatusReason, EInvoiceGetSubmissionOutputDocumentCreatedByUserID, EInvoiceProcessLog, EInvoiceProcessBy, EInvoiceProcessName, EInvoiceProcessStartDate, EInvoiceProcessEndDate)
    ___Message.InitializeResponseMessage(___ServerChannelInfo, "SmartIMSLibrary", "SmartIMSService", "DoEInvoiceActions_GetSubmission_UpdateDataResponse")
    ___Message.WriteBoolean("Result", lResult)
    ___Message.FinalizeMessage()
    ___oResponseOptions = RemObjects.SDK.Server.ResponseOptions.roDefault
  End Sub
  ''' <summary>
  ''' Logs a document-details step for one transaction. It takes only the transaction ID and the
  ''' five process-log fields (log text, by, name, start and end dates) and returns a Boolean.
  ''' </summary>
  Public Shared Sub Invoke_DoEInvoiceActions_GetDocumentDetails_UpdateData(ByVal ___Instance As IROService, ByVal ___Message As IMessage, ByVal ___ServerChannelInfo As RemObjects.SDK.Server.IServerChannelInfo, ByRef ___oResponseOptions As RemObjects.SDK.Server.ResponseOptions)
    Dim AcEInvoiceTransactionMID As String = ___Message.ReadAnsiString("AcEInvoiceTransactionMID")
    Dim EInvoiceProcessLog As String = ___Message.ReadWideString("EInvoiceProcessLog")
    Dim EInvoiceProcessBy As String = ___Message.ReadAnsiString("EInvoiceProcessBy")
    Dim EInvoiceProcessName As String = ___Message.ReadAnsiString("EInvoiceProcessName")
    Dim EInvoiceProcessStartDate As DateTime = ___Message.ReadDateTime("EInvoiceProcessStartDate")
    Dim EInvoiceProcessEndDate As DateTime = ___Message.ReadDateTime("EInvoiceProcessEndDate")

    Dim lResult As Boolean = DirectCast(___Instance, ISmartIMSService).DoEInvoiceActions_GetDocumentDetails_UpdateData(AcEInvoiceTransactionMID, EInvoiceProcessLog, EInvoiceProcessBy, EInvoiceProcessName, EInvoiceProcessStartDate, EInvoiceProcessEndDate)
    ___Message.InitializeResponseMessage(___ServerChannelInfo, "SmartIMSLibrary", "SmartIMSService", "DoEInvoiceActions_GetDocumentDetails_UpdateDataResponse")
    ___Message.WriteBoolean("Result", lResult)
    ___Message.FinalizeMessage()
    ___oResponseOptions = RemObjects.SDK.Server.ResponseOptions.roDefault
  End Sub
  ''' <summary>
  ''' Returns whether an e-invoice record exists for the given Ansi DocumentType and DocumentNumber.
  ''' </summary>
  Public Shared Sub Invoke_DoEInvoiceGet_IsRecordExists(ByVal ___Instance As IROService, ByVal ___Message As IMessage, ByVal ___ServerChannelInfo As RemObjects.SDK.Server.IServerChannelInfo, ByRef ___oResponseOptions As RemObjects.SDK.Server.ResponseOptions)
    Dim DocumentType As String = ___Message.ReadAnsiString("DocumentType")
    Dim DocumentNumber As String = ___Message.ReadAnsiString("DocumentNumber")

    Dim lResult As Boolean = DirectCast(___Instance, ISmartIMSService).DoEInvoiceGet_IsRecordExists(DocumentType, DocumentNumber)
    ___Message.InitializeResponseMessage(___ServerChannelInfo, "SmartIMSLibrary", "SmartIMSService", "DoEInvoiceGet_IsRecordExistsResponse")
    ___Message.WriteBoolean("Result", lResult)
    ___Message.FinalizeMessage()
    ___oResponseOptions = RemObjects.SDK.Server.ResponseOptions.roDefault
  End Sub
  ''' <summary>
  ''' Returns the e-invoice store data for one company as a Binary, keyed by an Ansi AcCompanyID and
  ''' held by the disposer until written.
  ''' </summary>
  Public Shared Sub Invoke_DoEInvoiceGet_EInvoiceStoreForEInvoiceProcess(ByVal ___Instance As IROService, ByVal ___Message As IMessage, ByVal ___ServerChannelInfo As RemObjects.SDK.Server.IServerChannelInfo, ByRef ___oResponseOptions As RemObjects.SDK.Server.ResponseOptions)
    Dim lObjectManager As New ObjectDisposer(1)
    Try
      Dim AcCompanyID As String = ___Message.ReadAnsiString("AcCompanyID")

      ' The company key is forwarded unchanged. An unknown ID is handled, if at all, by the
      ' service.
      Dim lResult As [Binary] = DirectCast(___Instance, ISmartIMSService).DoEInvoiceGet_EInvoiceStoreForEInvoiceProcess(AcCompanyID)
      lObjectManager.Add((lResult))
      ___Message.InitializeResponseMessage(___ServerChannelInfo, "SmartIMSLibrary", "SmartIMSService", "DoEInvoiceGet_EInvoiceStoreForEInvoiceProcessResponse")
      ___Message.Write("Result", lResult, GetType(RemObjects.SDK.Types.[Binary]), StreamingFormat.[Default])
      ___Message.FinalizeMessage()
      ___oResponseOptions = RemObjects.SDK.Server.ResponseOptions.roDefault
    Finally
      lObjectManager.Dispose()
    End Try
  End Sub
  ''' <summary>
  ''' Returns the e-invoice transaction data for one document as a Binary, keyed by DocumentType and
  ''' DocumentNumber. It follows the same ownership pattern as the store data handler.
  ''' </summary>
  Public Shared Sub Invoke_DoEInvoiceGet_EInvoiceTransactionForEInvoiceProcess(ByVal ___Instance As IROService, ByVal ___Message As IMessage, ByVal ___ServerChannelInfo As RemObjects.SDK.Server.IServerChannelInfo, ByRef ___oResponseOptions As RemObjects.SDK.Server.ResponseOptions)
    Dim lObjectManager As New ObjectDisposer(1)
    Try
      Dim DocumentType As String = ___Message.ReadAnsiString("DocumentType")
      Dim DocumentNumber As String = ___Message.ReadAnsiString("DocumentNumber")

      ' The stream is disposed in the Finally block after the response is finalized.
      Dim lResult As [Binary] = DirectCast(___Instance, ISmartIMSService).DoEInvoiceGet_EInvoiceTransactionForEInvoiceProcess(DocumentType, DocumentNumber)
      lObjectManager.Add((lResult))
      ___Message.InitializeResponseMessage(___ServerChannelInfo, "SmartIMSLibrary", "SmartIMSService", "DoEInvoiceGet_EInvoiceTransactionForEInvoiceProcessResponse")
      ___Message.Write("Result", lResult, GetType(RemObjects.SDK.Types.[Binary]), StreamingFormat.[Default])
      ___Message.FinalizeMessage()
      ___oResponseOptions = RemObjects.SDK.Server.ResponseOptions.roDefault
    Finally
      lObjectManager.Dispose()
    End Try
  End Sub
  ''' <summary>
  ''' Boolean probe for the Lite key.
  ''' </summary>
  Public Shared Sub Invoke_CheckProductLiteKey(ByVal ___Instance As IROService, ByVal ___Message As IMessage, ByVal ___ServerChannelInfo As RemObjects.SDK.Server.IServerChannelInfo, ByRef ___oResponseOptions As RemObjects.SDK.Server.ResponseOptions)
    Dim lResult As Boolean = DirectCast(___Instance, ISmartIMSService).CheckProductLiteKey()
    ___Message.InitializeResponseMessage(___ServerChannelInfo, "SmartIMSLibrary", "SmartIMSService", "CheckProductLiteKeyResponse")
    ___Message.WriteBoolean("Result", lResult)
    ___Message.FinalizeMessage()
    ___oResponseOptions = RemObjects.SDK.Server.ResponseOptions.roDefault
  End Sub
  ''' <summary>
  ''' Boolean probe for the middleware key.
  ''' </summary>
  Public Shared Sub Invoke_CheckProductMiddlewareKey(ByVal ___Instance As IROService, ByVal ___Message As IMessage, ByVal ___ServerChannelInfo As RemObjects.SDK.Server.IServerChannelInfo, ByRef ___oResponseOptions As RemObjects.SDK.Server.ResponseOptions)
    Dim lResult As Boolean = DirectCast(___Instance, ISmartIMSService).CheckProductMiddlewareKey()
    ___Message.InitializeResponseMessage(___ServerChannelInfo, "SmartIMSLibrary", "SmartIMSService", "CheckProductMiddlewareKeyResponse")
    ___Message.WriteBoolean("Result", lResult)
    ___Message.FinalizeMessage()
    ___oResponseOptions = RemObjects.SDK.Server.ResponseOptions.roDefault
  End Sub
  ''' <summary>
  ''' Lite Accounting user count, written with WriteInt32. It comes from a different service method
  ''' than the LITE edition counts above.
  ''' </summary>
  Public Shared Sub Invoke_CheckProductLiteAccountingUserCount(ByVal ___Instance As IROService, ByVal ___Message As IMessage, ByVal ___ServerChannelInfo As RemObjects.SDK.Server.IServerChannelInfo, ByRef ___oResponseOptions As RemObjects.SDK.Server.ResponseOptions)
    Dim lResult As Integer = DirectCast(___Instance, ISmartIMSService).CheckProductLiteAccountingUserCount()
    ___Message.InitializeResponseMessage(___ServerChannelInfo, "SmartIMSLibrary", "SmartIMSService", "CheckProductLiteAccountingUserCountResponse")
    ___Message.WriteInt32("Result", lResult)
    ___Message.FinalizeMessage()
    ___oResponseOptions = RemObjects.SDK.Server.ResponseOptions.roDefault
  End Sub
  ''' <summary>
  ''' Lite Inventory user count, written with WriteInt32.
  ''' </summary>
  Public Shared Sub Invoke_CheckProductLiteInventoryUserCount(ByVal ___Instance As IROService, ByVal ___Message As IMessage, ByVal ___ServerChannelInfo As RemObjects.SDK.Server.IServerChannelInfo, ByRef ___oResponseOptions As RemObjects.SDK.Server.ResponseOptions)
    Dim lResult As Integer = DirectCast(___Instance, ISmartIMSService).CheckProductLiteInventoryUserCount()
    ___Message.InitializeResponseMessage(___ServerChannelInfo, "SmartIMSLibrary", "SmartIMSService", "CheckProductLiteInventoryUserCountResponse")
    ___Message.WriteInt32("Result", lResult)
    ___Message.FinalizeMessage()
    ___oResponseOptions = RemObjects.SDK.Server.ResponseOptions.roDefault
  End Sub
  ''' <summary>
  ''' Lite Full user count, written with WriteInt32, the last of the parameterless probes in this
  ''' dispatcher.
  ''' </summary>
  Public Shared Sub Invoke_CheckProductLiteFullUserCount(ByVal ___Instance As IROService, ByVal ___Message As IMessage, ByVal ___ServerChannelInfo As RemObjects.SDK.Server.IServerChannelInfo, ByRef ___oResponseOptions As RemObjects.SDK.Server.ResponseOptions)
    Dim lResult As Integer = DirectCast(___Instance, ISmartIMSService).CheckProductLiteFullUserCount()
    ___Message.InitializeResponseMessage(___ServerChannelInfo, "SmartIMSLibrary", "SmartIMSService", "CheckProductLiteFullUserCountResponse")
    ___Message.WriteInt32("Result", lResult)
    ___Message.FinalizeMessage()
    ___oResponseOptions = RemObjects.SDK.Server.ResponseOptions.roDefault
  End Sub
End Class
End Namespace
