' Starts a RemObjects SDK server on first use of the shared Instance: its constructor creates an
' in-memory session manager and a binary message format. It also opens an HTTP server channel that
' sends requests on the bin path to that format. The channel is active as soon as the object
' exists, so calling Instance is what begins listening.
Imports RemObjects.SDK
Imports RemObjects.SDK.Server
Imports RemObjects.DataAbstract
Imports RemObjects.DataAbstract.Server

Public Class SmartServerLib
    ''' <summary>
    ''' Singleton 
    ''' </summary>
    Private Shared FInstance As SmartServerLib

    Private FSmartServerPort As String
    Private FSmartSessionManager As SessionManager
    Private FSmartConnectionManager As ConnectionManager
    Private FSmartServerChannel As IpHttpServerChannel
    Private FSmartMessage As BinMessage

    Public Property SmartServerPort() As String
        Get
            Return FSmartServerPort
        End Get
        Set(ByVal Value As String)
            FSmartServerPort = Value
        End Set
    End Property
    Public Property SmartSessionManager() As SessionManager
        Get
            Return FSmartSessionManager
        End Get
        Set(ByVal Value As SessionManager)
            FSmartSessionManager = Value
        End Set
    End Property
    Public Property SmartConnectionManager() As ConnectionManager
        Get
            Return FSmartConnectionManager
        End Get
        Set(ByVal Value As ConnectionManager)
            FSmartConnectionManager = Value
        End Set
    End Property
    Public Property SmartServerChannel() As IpHttpServerChannel
        Get
            Return FSmartServerChannel
        End Get
        Set(ByVal Value As IpHttpServerChannel)
            FSmartServerChannel = Value
        End Set
    End Property
    Public Property SmartMessage() As BinMessage
        Get
            Return FSmartMessage
        End Get
        Set(ByVal Value As BinMessage)
            FSmartMessage = Value
        End Set
    End Property

    Protected Sub New()
        ' The field is still Nothing here, and in Visual Basic Nothing equals an empty string, so
        ' the port always starts as 8000 on construction.
        If SmartServerPort = String.Empty Then SmartServerPort = "8000"

        FSmartSessionManager = New MemorySessionManager()
        FSmartMessage = New BinMessage()

        FSmartServerChannel = New IpHttpServerChannel()
        With FSmartServerChannel
            ' CInt converts the port text, so it must be numeric; the channel is set up and
            ' activated with the port held at this point.
            .Port = CInt(SmartServerPort)
            ' Requests sent to the bin dispatcher name are decoded with the binary message created
            ' above.
            .Dispatchers.Add("bin", FSmartMessage)
            .Active = True
        End With
    End Sub
    Public Shared Function Instance() As SmartServerLib
        If FInstance Is Nothing Then
            FInstance = New SmartServerLib
        End If
        Return FInstance
    End Function
End Class
