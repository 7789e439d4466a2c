' Stands in for DevExpress WinForms XtraSplashScreen overlays: SplashScreenManager.ShowOverlayForm
' covers the owner with a tinted layer (a picture of the owner under the overlay colour) and the
' painter's text, until CloseOverlayForm is called with the handle.
Imports System.ComponentModel

Namespace XtraSplashScreen
    ''' <summary>Draws the content of an overlay.</summary>
    Public MustInherit Class OverlayWindowPainterBase
        Public MustOverride Sub Draw(g As Graphics, bounds As Rectangle)
    End Class

    ''' <summary>Draws a text in the middle of the overlay.</summary>
    Public Class OverlayTextPainter
        Inherits OverlayWindowPainterBase
        Public Sub New()
        End Sub
        Public Sub New(text As String)
            Me.Text = text
        End Sub
        Public Property Text As String = ""
        Public Property Font As Font = SystemFonts.MessageBoxFont
        Public Property Color As Color = SystemColors.ControlText
        Public Overrides Sub Draw(g As Graphics, bounds As Rectangle)
            TextRenderer.DrawText(g, Text, Font, bounds, Color, TextFormatFlags.HorizontalCenter Or TextFormatFlags.VerticalCenter Or TextFormatFlags.WordBreak)
        End Sub
    End Class

    Public Class OverlayWindowOptions
        ''' <summary>
        ''' StartupDelay, FadeIn, FadeOut and UseDirectX are stored but never read, so this stub
        ''' shows the overlay at once with no fade, unlike DevExpress, which waits out StartupDelay
        ''' and fades the overlay in and out.
        ''' </summary>
        Public Property StartupDelay As Integer
        Public Property FadeIn As Boolean = True
        Public Property FadeOut As Boolean = True
        Public Property DisableInput As Boolean = True
        Public Property BackColor As Color = Color.White
        Public Property ForeColor As Color = Color.Gray
        Public Property Opacity As Double = 0.5
        Public Property CustomPainter As OverlayWindowPainterBase
        Public Property UseDirectX As Boolean
        Public Shared ReadOnly Property [Default] As New OverlayWindowOptions()
    End Class

    Public Interface IOverlaySplashScreenHandle
        ReadOnly Property Owner As Control
        ReadOnly Property IsOpen As Boolean
        Sub Close()
    End Interface

    ''' <summary>The layer laid over the owner's client area.</summary>
    Friend Class OverlayLayer
        Inherits Control
        Implements IOverlaySplashScreenHandle
        Private ReadOnly FOwner As Control
        Private ReadOnly FOptions As OverlayWindowOptions
        Private ReadOnly FBackground As Bitmap
        Private ReadOnly FWasEnabled As Boolean
        Private FOpen As Boolean = True
        Friend Sub New(owner As Control, options As OverlayWindowOptions)
            FOwner = owner
            FOptions = If(options, New OverlayWindowOptions())
            SetStyle(ControlStyles.AllPaintingInWmPaint Or ControlStyles.UserPaint, True)
            If owner.ClientSize.Width > 0 AndAlso owner.ClientSize.Height > 0 Then
                Try
                    Dim full As New Bitmap(owner.Width, owner.Height)
                    owner.DrawToBitmap(full, New Rectangle(Point.Empty, owner.Size))
                    Dim origin = owner.PointToScreen(Point.Empty)
                    Dim offset As New Point(origin.X - owner.Bounds.X, origin.Y - owner.Bounds.Y)
                    If TypeOf owner Is Form AndAlso DirectCast(owner, Form).TopLevel Then offset = New Point(origin.X - owner.Left, origin.Y - owner.Top) Else offset = Point.Empty
                    FBackground = full.Clone(New Rectangle(offset, New Size(Math.Min(owner.ClientSize.Width, full.Width - offset.X), Math.Min(owner.ClientSize.Height, full.Height - offset.Y))), full.PixelFormat)
                    full.Dispose()
                Catch ex As Exception When TypeOf ex Is ArgumentException OrElse TypeOf ex Is OutOfMemoryException OrElse TypeOf ex Is InvalidOperationException OrElse TypeOf ex Is NotImplementedException
                    FBackground = Nothing
                End Try
            End If
            Bounds = New Rectangle(Point.Empty, owner.ClientSize)
            Anchor = AnchorStyles.Top Or AnchorStyles.Left Or AnchorStyles.Right Or AnchorStyles.Bottom
            owner.Controls.Add(Me)
            BringToFront()
            FWasEnabled = owner.Enabled
            If FOptions.DisableInput Then owner.Enabled = False
            Refresh()
        End Sub
        Public ReadOnly Property Owner As Control Implements IOverlaySplashScreenHandle.Owner
            Get
                Return FOwner
            End Get
        End Property
        Public ReadOnly Property IsOpen As Boolean Implements IOverlaySplashScreenHandle.IsOpen
            Get
                Return FOpen
            End Get
        End Property
        Protected Overrides Sub OnPaint(e As PaintEventArgs)
            If FBackground IsNot Nothing Then e.Graphics.DrawImageUnscaled(FBackground, 0, 0)
            Dim alpha = CInt(Math.Max(0, Math.Min(1, FOptions.Opacity)) * 255)
            Using b As New SolidBrush(Color.FromArgb(alpha, FOptions.BackColor))
                e.Graphics.FillRectangle(b, ClientRectangle)
            End Using
            Dim center As New Point(ClientSize.Width \ 2, ClientSize.Height \ 2 - 30)
            Using p As New Pen(FOptions.ForeColor, 4)
                e.Graphics.SmoothingMode = Drawing2D.SmoothingMode.AntiAlias
                ' A fixed 270-degree arc stands in for the wait indicator and is only redrawn on
                ' repaint, unlike DevExpress, whose overlay animates its loading indicator.
                e.Graphics.DrawArc(p, center.X - 16, center.Y - 16, 32, 32, 0, 270)
            End Using
            FOptions.CustomPainter?.Draw(e.Graphics, New Rectangle(0, center.Y + 24, ClientSize.Width, 60))
        End Sub
        Public Sub Close() Implements IOverlaySplashScreenHandle.Close
            If Not FOpen Then Return
            FOpen = False
            If Not FOwner.IsDisposed Then
                FOwner.Controls.Remove(Me)
                If FOptions.DisableInput Then FOwner.Enabled = FWasEnabled
            End If
            FBackground?.Dispose()
            Dispose()
        End Sub
    End Class

    ''' <summary>Shows and closes overlays.</summary>
    Public NotInheritable Class SplashScreenManager
        Private Sub New()
        End Sub
        Public Shared Function ShowOverlayForm(owner As Control) As IOverlaySplashScreenHandle
            Return ShowOverlayForm(owner, New OverlayWindowOptions())
        End Function
        Public Shared Function ShowOverlayForm(owner As Control, options As OverlayWindowOptions) As IOverlaySplashScreenHandle
            If owner Is Nothing OrElse owner.IsDisposed Then Throw New ArgumentException("The overlay needs a live owner.", NameOf(owner))
            Return New OverlayLayer(owner, options)
        End Function
        Public Shared Sub CloseOverlayForm(handle As IOverlaySplashScreenHandle)
            handle?.Close()
        End Sub
    End Class
End Namespace
