Public Class smartScreenBase

    ''' <summary>
    ''' Styling runs after MyBase.OnLoad raises Load, so it also reaches controls that Load handlers
    ''' add.
    ''' </summary>
    Protected Overrides Sub OnLoad(e As EventArgs)
        MyBase.OnLoad(e)
        ServerUiStyle.ApplyTo(Me)
    End Sub

    Private FSmartObjectID As String
    Property SmartObjectID As String
        Get
            Return Me.FSmartObjectID
        End Get
        Set(value As String)
            Me.FSmartObjectID = value
        End Set
    End Property

    Public Sub New()

        ' This call is required by the designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        Me.Icon = My.Resources.Resources.iCserversocket_64
    End Sub

    Public Sub New(ByVal strObjectID As String, ByVal strCaption As String)

        ' This call is required by the designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        Me.FSmartObjectID = strObjectID
        ' A null or empty caption keeps the title set from the form's resources.
        If (Not String.IsNullOrEmpty(strCaption)) Then
            Me.Text = strCaption
        End If

        Me.Icon = My.Resources.Resources.iCserversocket_64
    End Sub

End Class
