''' <summary>
''' Holds one session's values as plain settable properties; the class itself never compares times
''' against the timeout and never sets the expired flag.
''' </summary>
Public Class SmartRemObjectSession
    Property SessionID As String
    Property SessionUserID As String
    Property SessionCreated As DateTime
    Property SessionCount As Integer

    Private _SessionExpired As Boolean
    Property SessionExpired As Boolean
        Get
            Return _SessionExpired
        End Get
        Set(value As Boolean)
            _SessionExpired = value
        End Set
    End Property

    Private _SessionLastAccessed As DateTime
    Property SessionLastAccessed As DateTime
        Get
            Return _SessionLastAccessed
        End Get
        Set(value As DateTime)
            _SessionLastAccessed = value
        End Set
    End Property


    Private _SessionTimeout As Integer
    ''' <summary>
    ''' Starts at 0, and the setter enforces no unit or range.
    ''' </summary>
    Property SessionTimeout As Integer
        Get
            Return _SessionTimeout
        End Get
        Set(value As Integer)
            _SessionTimeout = value
        End Set
    End Property


    ''' <summary>
    ''' Only SessionUserID is initialised, to an empty string; SessionID stays Nothing and both
    ''' dates stay DateTime.MinValue until assigned.
    ''' </summary>
    Public Sub New()
        Me.SessionUserID = String.Empty
    End Sub
End Class
