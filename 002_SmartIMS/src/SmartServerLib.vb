' Holds one process-wide RemObjects SDK server. The first Instance() call builds an in-memory
' session manager, a binary message format and an HTTP channel, then starts the channel listening.
' The properties expose these objects, but setting them later does not rebuild the channel.
Imports RemObjects.DataAbstract.Server
Imports RemObjects.SDK
Imports RemObjects.SDK.Server

Public Class SmartServerLib
    Private Shared FInstance As SmartServerLib

    Private FSmartServerPort As String
    Private FSmartSessionManager As SessionManager
    ''' <summary>
    ''' Not assigned anywhere in this class; it stays Nothing until it is set through
    ''' SmartConnectionManager.
    ''' </summary>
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

        ' The field is Nothing when construction starts, and Nothing equals String.Empty in Visual
        ' Basic, so the port is always 8000 here.
        If SmartServerPort = String.Empty Then
            SmartServerPort = "8000"
        End If

        FSmartSessionManager = New RemObjects.SDK.Server.MemorySessionManager()

        FSmartMessage = New BinMessage()

        FSmartServerChannel = New IpHttpServerChannel()

        'Because IpHttpServerChannel is object oriented we can set its properties directly.
        With FSmartServerChannel
            .Port = CInt(SmartServerPort)
            ' Requests dispatched under the name bin are decoded with this binary message.
            .Dispatchers.Add("bin", FSmartMessage)
            ' Activating inside the constructor means the first Instance() call opens port 8000.
            ' Changing SmartServerPort afterwards does not move the channel to another port.
            .Active = True
        End With
    End Sub

    Public Shared Function Instance() As SmartServerLib
        If FInstance Is Nothing Then
            FInstance = New SmartServerLib()
        End If
        Return FInstance
    End Function

End Class
