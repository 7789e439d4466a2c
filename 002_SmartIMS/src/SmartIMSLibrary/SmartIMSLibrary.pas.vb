' Two service contracts, one synchronous and one asynchronous, extend the Data Abstract
' multi-database login service with a connection-string lookup by connection name.
Imports RemObjects.DataAbstract.Server

Namespace SmartIMSLibrary
  Public Interface ISmartMultiDBLoginService
    Inherits IMultiDbLoginServiceV5

    Function GetConnectionString(ByVal aConnectionName As System.String) As System.String

  End Interface

  Public Interface ISmartMultiDBLoginService_Async
    Inherits IMultiDbLoginServiceV5_Async

    ''' <summary>
    ''' Begin/End pair in the IAsyncResult pattern; End takes Begin's result and returns the string.
    ''' </summary>
    Function BeginGetConnectionString(ByVal aConnectionName As System.String, ByVal ___Callback As System.AsyncCallback, ByVal ___UserData As Object) As IAsyncResult
    Function EndGetConnectionString(ByVal ___AsyncResult As IAsyncResult) As System.String
    Function GetConnectionStringAsync(ByVal aConnectionName As System.String) As System.Threading.Tasks.Task(Of String)
  End Interface

End Namespace
