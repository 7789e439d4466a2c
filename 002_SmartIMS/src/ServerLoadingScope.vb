' Shows a semi-transparent overlay with a message over an owner form and removes it on Dispose,
' when a thread-modal loop starts, or when a new visible modal form appears during idle. If the
' owner has no live handle, the constructor only stores it. Otherwise it records the open forms,
' shows the overlay, increments the shared counter behind IsLoading and subscribes to
' Application.Idle and EnterThreadModal. Dispose runs once, unsubscribes both handlers and
' decrements the counter only if an overlay was shown.
Imports DevExpress.XtraSplashScreen

Friend NotInheritable Class ServerLoadingScope
    Implements IDisposable

    ''' <summary>
    ''' Shared by every scope; IsLoading stays true while any scope still holds an overlay.
    ''' </summary>
    Private Shared activeScopes As Integer
    ''' <summary>
    ''' Forms already open at construction; any visible modal form not in this set is treated as a
    ''' newly shown dialog.
    ''' </summary>
    Private ReadOnly existingForms As New HashSet(Of Form)()
    Private ReadOnly owner As Form
    Private overlay As IOverlaySplashScreenHandle
    Private disposed As Boolean

    Friend Shared ReadOnly Property IsLoading As Boolean
        Get
            Return activeScopes > 0
        End Get
    End Property

    Public Sub New(owner As Form)
        Me.New(owner, "Loading...")
    End Sub

    Public Sub New(owner As Form, message As String)
        Me.owner = owner

        ' Returning early leaves overlay as Nothing, so Dispose will not decrement the counter,
        ' and no handlers are attached.
        If owner Is Nothing OrElse owner.IsDisposed OrElse Not owner.IsHandleCreated Then Return

        For Each form As Form In Application.OpenForms
            existingForms.Add(form)
        Next

        Dim options = New OverlayWindowOptions() With {
            .StartupDelay = 100,
            .FadeIn = False,
            .FadeOut = False,
            .DisableInput = False,
            .BackColor = ServerUiStyle.WindowColor,
            .ForeColor = Color.FromArgb(0, 139, 148),
            .Opacity = 0.75R
        }
        options.CustomPainter = New OverlayTextPainter(message) With {.Font = SystemFonts.MessageBoxFont, .Color = ServerUiStyle.TextColor}

        overlay = SplashScreenManager.ShowOverlayForm(owner, options)
        activeScopes += 1

        AddHandler Application.Idle, AddressOf DismissForReadyDialog
        AddHandler Application.EnterThreadModal, AddressOf DismissWhenModalStarts
    End Sub

    Private Sub DismissWhenModalStarts(sender As Object, e As EventArgs)
        If Not disposed AndAlso owner IsNot Nothing AndAlso Not owner.IsDisposed AndAlso owner.IsHandleCreated Then
            ' BeginInvoke defers Dispose until after the modal-entry notification has returned,
            ' instead of closing the overlay inside it.
            owner.BeginInvoke(New MethodInvoker(AddressOf Dispose))
        End If
    End Sub

    Private Sub DismissForReadyDialog(sender As Object, e As EventArgs)
        For Each form As Form In Application.OpenForms
            If Not existingForms.Contains(form) AndAlso form.Visible AndAlso form.Modal Then
                Dispose()
                Exit For
            End If
        Next
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        If disposed Then Return

        disposed = True
        RemoveHandler Application.Idle, AddressOf DismissForReadyDialog
        RemoveHandler Application.EnterThreadModal, AddressOf DismissWhenModalStarts

        If overlay IsNot Nothing Then
            Dim current As IOverlaySplashScreenHandle = overlay
            overlay = Nothing
            activeScopes -= 1
            SplashScreenManager.CloseOverlayForm(current)
        End If
        existingForms.Clear()
    End Sub
End Class
