' Each shared Create overload passes its arguments straight to a SmartIMSService_Proxy constructor
' and returns the proxy typed as ISmartIMSService, so callers work only with the interface.
Namespace SmartIMSLibrary

  Public Class CoSmartIMSService
    
    Public Shared Function Create(message as RemObjects.SDK.IMessage, clientChannel as RemObjects.SDK.IClientChannel) as ISmartIMSService
      Return new SmartIMSService_Proxy(message, clientChannel)
    End Function

    Public Shared Function Create(remoteService as RemObjects.SDK.IRemoteService) as ISmartIMSService
      Return new SmartIMSService_Proxy(remoteService)
    End Function

    Public Shared Function Create(uri as System.Uri) as ISmartIMSService
      Return new SmartIMSService_Proxy(uri)
    End Function

    ''' <summary>
    ''' The string is passed on unparsed; no Uri is built here.
    ''' </summary>
    Public Shared Function Create(url as String) as ISmartIMSService
      Return new SmartIMSService_Proxy(url)
    End Function
    
  End Class
  
End Namespace
