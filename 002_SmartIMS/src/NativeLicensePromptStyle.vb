' Restyles the standard Yes/No message box captioned "Confirmation" that warns how many days
' remain before the product cover expires, on the thread that creates this object. The constructor
' installs a computer-based training (CBT) hook for the current thread. On each window activation,
' StyleCoverConfirmation checks that the window is exactly that prompt, then wraps it in a
' CoverConfirmationWindow and records it in the windows map. The wrapper subclasses the dialog and
' its two buttons (PromptButtonWindow), resizes the layout for the monitor DPI and owner-draws the
' background and buttons. Each wrapper removes itself from the map when its window is destroyed,
' and Dispose removes the hook and releases any wrappers still alive.
Imports System.Drawing.Drawing2D
Imports System.Runtime.InteropServices
Imports System.Text
Imports System.Text.RegularExpressions

Friend NotInheritable Class NativeLicensePromptStyle
    Implements IDisposable

    Private Shared ReadOnly PromptFont As Font = New Font("Segoe UI", 9.0!)
    ''' <summary>
    ''' Created once per process and sent to every styled control with WM_SETFONT, so the controls
    ''' keep using this handle; it has to stay valid for as long as any styled dialog exists.
    ''' </summary>
    Private Shared ReadOnly PromptFontHandle As IntPtr = PromptFont.ToHfont()
    Private Shared ReadOnly HeadingFont As Font = New Font("Segoe UI", 10.0!, FontStyle.Bold)
    Private Shared ReadOnly GlyphFont As Font = New Font("Segoe UI", 18.0!, FontStyle.Bold)

    ''' <summary>
    ''' The native hook holds only a pointer to this delegate, so the field keeps it reachable until
    ''' Dispose calls GC.KeepAlive after unhooking.
    ''' </summary>
    Private ReadOnly callback As HookCallback
    ''' <summary>
    ''' Keyed by the dialog's window handle. It stops a dialog that is activated again from being
    ''' wrapped twice, and each wrapper's closed callback removes its own entry.
    ''' </summary>
    Private ReadOnly windows As Dictionary(Of IntPtr, CoverConfirmationWindow)
    Private hookHandle As IntPtr
    Private disposed As Boolean

    ''' <summary>
    ''' If hook installation fails, hookHandle stays zero, no dialog is ever restyled and Dispose
    ''' skips the unhook.
    ''' </summary>
    Public Sub New()
        windows = New Dictionary(Of IntPtr, CoverConfirmationWindow)()
        callback = New HookCallback(AddressOf OnDialogActivation)
        Try
            ' Hook type 5 is WH_CBT. The zero module handle together with the current thread id
            ' limits the hook to windows created on this thread.
            hookHandle = NativeLicensePromptStyle.SetWindowsHookEx(5, callback, IntPtr.Zero, NativeLicensePromptStyle.GetCurrentThreadId())
        Catch ex As Exception When TypeOf ex Is DllNotFoundException OrElse TypeOf ex Is EntryPointNotFoundException
            ' No native hook where user32 is missing: the prompt keeps its own look.
        End Try

    End Sub

    ''' <summary>
    ''' CBT hook procedure. It always forwards to the next hook, so other hooks and the dialog's
    ''' default activation behaviour are unaffected whatever the styling does.
    ''' </summary>
    Private Function OnDialogActivation(ByVal code As Integer, ByVal window As IntPtr, ByVal data As IntPtr) As IntPtr

        ' Code 5 is HCBT_ACTIVATE, where window is the window being activated; every other CBT
        ' notification passes straight through.
        If (Not disposed AndAlso code = 5) Then

            ' A failure while styling is swallowed so that it cannot break activation of an
            ' unrelated window; the dialog then keeps whatever state the failed step left.
            Try
                StyleCoverConfirmation(window)

            Catch e As Exception

            End Try

        End If

        Return NativeLicensePromptStyle.CallNextHookEx(hookHandle, code, window, data)
    End Function

    ''' <summary>
    ''' Runs a sequence of cheap-to-costly checks and returns at the first mismatch. The window must
    ''' be a dialog-class window captioned "Confirmation" with Yes and No buttons, no Cancel button,
    ''' and one static child holding the expiry message.
    ''' </summary>
    Private Sub StyleCoverConfirmation(ByVal window As IntPtr)

        ' High-contrast mode keeps the system look, and a dialog that is already in the map was
        ' styled on an earlier activation.
        If (SystemInformation.HighContrast OrElse windows.ContainsKey(window)) Then
            Return
        End If

        Dim builder As New StringBuilder(64)
        NativeLicensePromptStyle.GetClassName(window, builder, builder.Capacity)

        ' "#32770" is the system dialog class used by message boxes. The caption must match
        ' exactly, including case.
        If (builder.ToString() <> "#32770" OrElse NativeLicensePromptStyle.ReadText(window) <> "Confirmation") Then
            Return
        End If

        ' Control ids 6 and 7 are IDYES and IDNO, and id 2 (IDCANCEL) must be absent, so a
        ' Yes/No/Cancel box with the same caption is left alone.
        Dim yesButton As IntPtr = NativeLicensePromptStyle.GetDlgItem(window, 6)
        Dim noButton As IntPtr = NativeLicensePromptStyle.GetDlgItem(window, 7)

        ' Ampersands are removed before comparing, so an accelerator label such as "&Yes" still
        ' matches "Yes".
        If (yesButton = IntPtr.Zero OrElse noButton = IntPtr.Zero OrElse NativeLicensePromptStyle.GetDlgItem(window, 2) <> IntPtr.Zero OrElse NativeLicensePromptStyle.ReadText(yesButton).Replace("&", String.Empty) <> "Yes" OrElse NativeLicensePromptStyle.ReadText(noButton).Replace("&", String.Empty) <> "No") Then
            Return
        End If

        Dim message As IntPtr = IntPtr.Zero
        Dim messageText As String = Nothing
        ' The enumeration does not stop at the first match. If several statics matched, the last
        ' one enumerated would win. The local delegate stays reachable because EnumChildWindows
        ' calls it synchronously.
        Dim callback As EnumWindowCallback =
            Function(child As IntPtr, unused As IntPtr) As Boolean

                Dim classBuilder As New StringBuilder(64)
                NativeLicensePromptStyle.GetClassName(child, classBuilder, classBuilder.Capacity)

                If (classBuilder.ToString() = "Static") Then

                    Dim text As String = NativeLicensePromptStyle.ReadText(child)

                    ' Anchored at both ends (\A and \z), so the static text must be exactly this
                    ' message. Any day count matches, for example "remain 12 day(s)", and the line
                    ' break may be CRLF or a bare LF.
                    If (Regex.IsMatch(text, "\AThe Product Cover remain [0-9]+ day\(s\) to expire\.\r?\n Are You Sure to Continue\?\z", RegexOptions.CultureInvariant)) Then
                        message = child
                        messageText = text
                    End If
                End If

                Return True
            End Function

        NativeLicensePromptStyle.EnumChildWindows(window, callback, IntPtr.Zero)

        If (message = IntPtr.Zero) Then
            Return
        End If

        ' The callback removes the entry when the wrapper disposes itself, whether because the
        ' dialog was destroyed or because styling failed.
        Dim dialog As New CoverConfirmationWindow(window, message, yesButton, noButton, messageText,
            Sub(closedWindow As IntPtr)
                windows.Remove(closedWindow)
            End Sub)

        ' Added before ApplyLayout so that the Dispose in the catch block, through the closed
        ' callback, takes the entry back out and a later activation can try again.
        windows.Add(window, dialog)

        Try
            dialog.ApplyLayout()

        Catch
            dialog.Dispose()
            ' Rethrown to OnDialogActivation, which swallows it after the wrapper has released the
            ' dialog and its buttons.
            Throw
        End Try

    End Sub

    Private Shared Function ReadText(ByVal window As IntPtr) As String

        ' The reported length plus one leaves room for the terminating null that GetWindowText
        ' writes. A window without text gives a capacity of 1 and an empty string.
        Dim builder As New StringBuilder(NativeLicensePromptStyle.GetWindowTextLength(window) + 1)
        NativeLicensePromptStyle.GetWindowText(window, builder, builder.Capacity)
        Return builder.ToString()
    End Function

    ''' <summary>
    ''' Idempotent. The hook is removed first so that no activation arrives while wrappers are being
    ''' released.
    ''' </summary>
    Public Sub Dispose() Implements IDisposable.Dispose

        If Not disposed Then

            disposed = True

            If (hookHandle <> IntPtr.Zero) Then

                NativeLicensePromptStyle.UnhookWindowsHookEx(hookHandle)
                hookHandle = IntPtr.Zero
            End If

            ' The values are copied first because each dialog's Dispose calls back into
            ' windows.Remove, and changing the dictionary while enumerating it directly would
            ' throw.
            For Each dialog As CoverConfirmationWindow In New List(Of CoverConfirmationWindow)(windows.Values)
                dialog.Dispose()
            Next

            windows.Clear()
            GC.KeepAlive(callback)
        End If

    End Sub

    Private Delegate Function HookCallback(ByVal code As Integer, ByVal window As IntPtr, ByVal data As IntPtr) As IntPtr
    Private Delegate Function EnumWindowCallback(ByVal window As IntPtr, ByVal data As IntPtr) As Boolean

    ''' <summary>
    ''' Matches the Win32 RECT layout. GetClientRect always returns Left and Top as zero, so Right
    ''' and Bottom are the client width and height.
    ''' </summary>
    <StructLayout(LayoutKind.Sequential)> _
    Private Structure NativeRectangle
        Public Left As Integer
        Public Top As Integer
        Public Right As Integer
        Public Bottom As Integer
    End Structure

    ''' <summary>
    ''' Matches TRACKMOUSEEVENT. Size must be set to the structure's marshalled size before the
    ''' call.
    ''' </summary>
    <StructLayout(LayoutKind.Sequential)> _
    Private Structure NativeMouseTracking
        Public Size As UInteger
        Public Flags As UInteger
        Public Window As IntPtr
        Public HoverTime As UInteger
    End Structure

    ''' <summary>
    ''' Matches PAINTSTRUCT, including its 32 reserved bytes, so that BeginPaint and EndPaint
    ''' receive a buffer of the expected size.
    ''' </summary>
    <StructLayout(LayoutKind.Sequential)> _
    Private Structure NativePaint
        Public Device As IntPtr
        Public ShouldErase As Integer
        Public Bounds As NativeRectangle
        Public Restore As Integer
        Public Update As Integer
        <MarshalAs(UnmanagedType.ByValArray, SizeConst:=32)> _
        Public Reserved As Byte()
    End Structure

    ''' <summary>
    ''' Subclasses one matched dialog. It owns the two button subclasses and the native brush for
    ''' the message text, and it reports its own destruction through the closed callback.
    ''' </summary>
    Private NotInheritable Class CoverConfirmationWindow
        Inherits NativeWindow
        Implements IDisposable

        Private ReadOnly messageControl As IntPtr
        Private ReadOnly yesButton As IntPtr
        Private ReadOnly noButton As IntPtr
        Private ReadOnly messageText As String
        Private ReadOnly closed As Action(Of IntPtr)
        Private ReadOnly buttons As New List(Of PromptButtonWindow)()
        Private ReadOnly surface As Color = ServerUiStyle.SurfaceColor
        Private ReadOnly footer As Color = ServerUiStyle.WindowColor
        Private ReadOnly foreground As Color = ServerUiStyle.TextColor
        Private ReadOnly surfaceBrush As IntPtr
        ''' <summary>
        ''' Ratio of the dialog's horizontal DPI to 96. All layout and drawing offsets below are
        ''' logical pixels multiplied by it.
        ''' </summary>
        Private ReadOnly scale As Single
        ''' <summary>
        ''' Client-area y coordinate where the footer band with the buttons starts. ApplyLayout sets
        ''' it and PaintBackground reads it.
        ''' </summary>
        Private footerTop As Integer
        Private disposed As Boolean

        Public Sub New(ByVal window As IntPtr, ByVal message As IntPtr, ByVal yes As IntPtr, ByVal no As IntPtr, ByVal text As String, ByVal onClosed As Action(Of IntPtr))
            messageControl = message
            yesButton = yes
            noButton = no
            messageText = text
            closed = onClosed

            Using graphics As Graphics = Graphics.FromHwnd(window)
                scale = graphics.DpiX / 96.0!
            End Using

            ' A GDI brush is needed because WM_CTLCOLORSTATIC must return a brush handle. It lives
            ' as long as the wrapper and is deleted in Dispose.
            surfaceBrush = NativeLicensePromptStyle.CreateSolidBrush(ColorTranslator.ToWin32(surface))

            If (surfaceBrush = IntPtr.Zero) Then
                Throw New InvalidOperationException("Unable to create the confirmation surface.")
            End If

            Try
                ' If subclassing either window fails, Dispose(window) undoes whatever was already
                ' assigned and deletes the brush before the exception propagates.
                AssignHandle(window)
                buttons.Add(New PromptButtonWindow(yesButton, window, True, scale, surface, footer, foreground))
                buttons.Add(New PromptButtonWindow(noButton, window, False, scale, surface, footer, foreground))
            Catch
                Dispose(window)
                Throw
            End Try

        End Sub

        ''' <summary>
        ''' Truncates toward an integer: at 144 DPI the scale is 1.5, so Pixels(480) = 720 and
        ''' Pixels(22) = 33.
        ''' </summary>
        Private Function Pixels(ByVal value As Integer) As Integer
            Return CInt(value * scale)
        End Function

        ''' <summary>
        ''' Resizes and recentres the dialog, then places the message and buttons. It throws if the
        ''' window cannot be measured, and its caller undoes the wrapper in that case.
        ''' </summary>
        Public Sub ApplyLayout()

            Dim frame As New NativeRectangle()
            Dim client As New NativeRectangle()

            If Not (NativeLicensePromptStyle.GetWindowRect(Handle, frame) AndAlso NativeLicensePromptStyle.GetClientRect(Handle, client)) Then
                Throw New InvalidOperationException("Unable to measure the confirmation window.")
            End If

            Dim workingArea As Rectangle = Screen.FromHandle(Handle).WorkingArea
            ' The frame size minus the client size gives the total width and height of the border
            ' and caption.
            Dim borderX As Integer = (frame.Right - frame.Left) - client.Right
            Dim borderY As Integer = (frame.Bottom - frame.Top) - client.Bottom
            ' Client width is 480 logical pixels, reduced on a narrow work area so that the window
            ' plus a 24-pixel margin still fits.
            Dim width As Integer = Math.Min(Pixels(480), (workingArea.Width - borderX) - Pixels(24))
            Dim textWidth As Integer = width - Pixels(100)
            Dim messageSize As Size = TextRenderer.MeasureText(messageText, PromptFont, New Size(textWidth, Integer.MaxValue), TextFormatFlags.WordBreak Or TextFormatFlags.NoPrefix)
            ' The footer starts 22 pixels below the message, or at 112 if that is lower. At scale
            ' 1, a 30-pixel-high message gives 54 + 30 + 22 = 106, so footerTop is 112 and the
            ' client height is 112 + 62 = 174.
            footerTop = Math.Max(Pixels(112), Pixels(54) + messageSize.Height + Pixels(22))

            Dim height As Integer = footerTop + Pixels(62)
            Dim windowWidth As Integer = width + borderX
            Dim windowHeight As Integer = height + borderY
            ' Centres the new size over the old frame. Math.Min then keeps the right edge inside
            ' the work area, and the outer Math.Max, applied last, keeps the left edge inside when
            ' the window is wider than the area.
            Dim left As Integer = Math.Max(workingArea.Left, Math.Min(frame.Left + ((frame.Right - frame.Left) - windowWidth) \ 2, workingArea.Right - windowWidth))
            Dim top As Integer = Math.Max(workingArea.Top, Math.Min(frame.Top + ((frame.Bottom - frame.Top) - windowHeight) \ 2, workingArea.Bottom - windowHeight))
            ' Flags 20 combine SWP_NOZORDER and SWP_NOACTIVATE, so only position and size change.
            NativeLicensePromptStyle.SetWindowPos(Handle, IntPtr.Zero, left, top, windowWidth, windowHeight, 20UI)

            ' Message 48 is WM_SETFONT, and an lParam of 1 asks the control to redraw.
            NativeLicensePromptStyle.SendMessage(messageControl, 48UI, PromptFontHandle, New IntPtr(1))
            ' The x of 76 lines the message up with the "Cover activation" heading that
            ' PaintBackground draws, and the height gains 2 pixels of slack.
            NativeLicensePromptStyle.SetWindowPos(messageControl, IntPtr.Zero, Pixels(76), Pixels(54), textWidth, messageSize.Height + Pixels(2), 20UI)

            Dim buttonWidth As Integer = Pixels(96)
            Dim buttonHeight As Integer = Pixels(34)
            ' Both buttons are 96 wide, with an 8-pixel gap and a 24-pixel right margin. At a
            ' width of 480, Yes spans 256–352 and No spans 360–456, each 14 pixels below
            ' footerTop.
            NativeLicensePromptStyle.SetWindowPos(yesButton, IntPtr.Zero, width - Pixels(224), footerTop + Pixels(14), buttonWidth, buttonHeight, 20UI)
            NativeLicensePromptStyle.SetWindowPos(noButton, IntPtr.Zero, width - Pixels(120), footerTop + Pixels(14), buttonWidth, buttonHeight, 20UI)

            For Each button As IntPtr In New IntPtr() {yesButton, noButton}
                NativeLicensePromptStyle.SendMessage(button, 48UI, PromptFontHandle, New IntPtr(1))
                NativeLicensePromptStyle.SetWindowTheme(button, "Explorer", Nothing)
            Next

            ' Erases and repaints the whole client area so that the new footer position shows
            ' immediately.
            NativeLicensePromptStyle.InvalidateRect(Handle, IntPtr.Zero, True)

        End Sub

        ''' <summary>
        ''' Takes over painting for the dialog. Any exception is swallowed and the message then goes
        ''' to the original procedure.
        ''' </summary>
        Protected Overrides Sub WndProc(ByRef message As Message)

            ' 130 is WM_NCDESTROY, the last message the window receives. The handle is captured
            ' before the base call so that closed still receives the dictionary key.
            If (message.Msg = 130) Then
                Dim window As IntPtr = Handle
                MyBase.WndProc(message)
                Dispose(window)
                Return
            End If

            Try

                Select Case message.Msg

                    ' 15 is WM_PAINT. A non-zero wParam is a device context supplied by the
                    ' sender, which is painted directly without BeginPaint.
                    Case 15

                        If (message.WParam <> IntPtr.Zero) Then
                            PaintBackground(message.WParam)
                            message.Result = IntPtr.Zero
                            Return
                        End If

                        Dim paint As New NativePaint()
                        Dim device As IntPtr = NativeLicensePromptStyle.BeginPaint(Handle, paint)

                        Try
                            PaintBackground(device)
                        Finally
                            NativeLicensePromptStyle.EndPaint(Handle, paint)
                        End Try

                        message.Result = IntPtr.Zero
                        Return

                    ' 20 is WM_ERASEBKGND and 792 is WM_PRINTCLIENT; both carry a device context
                    ' in wParam. Returning 1 reports the background as erased.
                    Case 20, 792
                        PaintBackground(message.WParam)
                        message.Result = New IntPtr(1)
                        Return

                    ' 312 is WM_CTLCOLORSTATIC. Only the expiry message gets the custom text
                    ' colour, a transparent background (mode 1) and the surface brush; other
                    ' statics keep the default handling.
                    Case 312
                        If (message.LParam = messageControl) Then
                            NativeLicensePromptStyle.SetTextColor(message.WParam, ColorTranslator.ToWin32(foreground))
                            NativeLicensePromptStyle.SetBkMode(message.WParam, 1)
                            message.Result = surfaceBrush
                            Return
                        End If

                End Select

            Catch
            End Try

            MyBase.WndProc(message)

        End Sub

        ''' <summary>
        ''' Fills the client area with the surface colour and the footer band, then draws a
        ''' separator line, the round "?" badge and the heading. The message text itself is drawn by
        ''' its own static control.
        ''' </summary>
        Private Sub PaintBackground(ByVal device As IntPtr)

            If (device = IntPtr.Zero) Then
                Return
            End If

            Dim bounds As New NativeRectangle()
            NativeLicensePromptStyle.GetClientRect(Handle, bounds)

            Using graphics As Graphics = Graphics.FromHdc(device), paperBrush As New SolidBrush(surface), footerBrush As New SolidBrush(footer)

                ' The border colour is chosen by surface brightness, one constant for dark
                ' surfaces and one for light ones.
                Dim border As Color = If(surface.GetBrightness() < 0.5F, Color.FromArgb(65, 65, 65), Color.FromArgb(226, 232, 240))

                Using borderPen As New Pen(border), badgeBrush As New SolidBrush(Color.FromArgb(224, 242, 254))
                    graphics.FillRectangle(paperBrush, 0, 0, bounds.Right, bounds.Bottom)
                    graphics.FillRectangle(footerBrush, 0, footerTop, bounds.Right, bounds.Bottom - footerTop)
                    graphics.DrawLine(borderPen, 0, footerTop, bounds.Right, footerTop)
                    graphics.SmoothingMode = SmoothingMode.AntiAlias
                    graphics.FillEllipse(badgeBrush, Pixels(24), Pixels(26), Pixels(36), Pixels(36))
                    TextRenderer.DrawText(graphics, "?", GlyphFont, New Rectangle(Pixels(24), Pixels(25), Pixels(36), Pixels(36)), Color.FromArgb(0, 119, 158), TextFormatFlags.HorizontalCenter Or TextFormatFlags.VerticalCenter Or TextFormatFlags.NoPadding)
                    TextRenderer.DrawText(graphics, "Cover activation", HeadingFont, New Rectangle(Pixels(76), Pixels(25), bounds.Right - Pixels(100), Pixels(24)), foreground, TextFormatFlags.NoPrefix Or TextFormatFlags.SingleLine Or TextFormatFlags.NoPadding)
                End Using
            End Using

        End Sub

        Public Sub Dispose() Implements IDisposable.Dispose
            Dispose(Handle)
        End Sub

        ''' <summary>
        ''' Runs once. It releases the buttons and the dialog subclass, deletes the brush and
        ''' finally reports the window handle, which callers pass because Handle may already be
        ''' zero.
        ''' </summary>
        Private Sub Dispose(ByVal window As IntPtr)
            If Not disposed Then

                disposed = True

                For Each button As PromptButtonWindow In buttons
                    button.Dispose()
                Next

                buttons.Clear()

                If (Handle <> IntPtr.Zero) Then
                    ReleaseHandle()
                End If

                If (surfaceBrush <> IntPtr.Zero) Then
                    NativeLicensePromptStyle.DeleteObject(surfaceBrush)
                End If

                closed(window)

            End If
        End Sub
    End Class

    ''' <summary>
    ''' Subclasses one Yes or No button to owner-draw it. primary is true for Yes, and hot tracks
    ''' whether the mouse is over the button.
    ''' </summary>
    Private NotInheritable Class PromptButtonWindow
        Inherits NativeWindow
        Implements IDisposable

        Private ReadOnly dialog As IntPtr
        Private ReadOnly primary As Boolean
        Private ReadOnly scale As Single
        Private ReadOnly surface As Color
        Private ReadOnly footer As Color
        Private ReadOnly foreground As Color
        Private hot As Boolean

        Public Sub New(ByVal button As IntPtr, ByVal parent As IntPtr, ByVal isPrimary As Boolean, ByVal factor As Single, ByVal background As Color, ByVal footerColor As Color, ByVal textColor As Color)
            dialog = parent
            primary = isPrimary
            scale = factor
            surface = background
            footer = footerColor
            foreground = textColor
            AssignHandle(button)

        End Sub

        ''' <summary>
        ''' Every message still reaches the base procedure unless a case returns first. Mouse
        ''' messages therefore keep their normal click behaviour.
        ''' </summary>
        Protected Overrides Sub WndProc(ByRef message As Message)

            Try

                Select Case message.Msg

                    Case 15
                        If (message.WParam <> IntPtr.Zero) Then
                            PaintButton(message.WParam)
                            message.Result = IntPtr.Zero
                            Return
                        End If

                        Dim paint As New NativePaint()
                        Dim device As IntPtr = NativeLicensePromptStyle.BeginPaint(Handle, paint)

                        Try
                            PaintButton(device)
                        Finally
                            NativeLicensePromptStyle.EndPaint(Handle, paint)
                        End Try

                        message.Result = IntPtr.Zero
                        Return

                    Case 20, 792
                        PaintButton(message.WParam)
                        message.Result = New IntPtr(1)
                        Return

                    ' 32 is WM_SETCURSOR. Enabled buttons show the hand cursor; disabled ones fall
                    ' through to the default cursor.
                    Case 32
                        If (NativeLicensePromptStyle.IsWindowEnabled(Handle)) Then
                            NativeLicensePromptStyle.SetCursor(Cursors.Hand.Handle)
                            message.Result = New IntPtr(1)
                            Return
                        End If

                    ' 512 is WM_MOUSEMOVE. Only the first move after entering the button requests
                    ' a leave notification (flag 2, TME_LEAVE), because that request ends once it
                    ' fires.
                    Case 512
                        If (Not hot) Then
                            hot = True
                            Dim tracking As New NativeMouseTracking()
                            tracking.Size = CUInt(Marshal.SizeOf(GetType(NativeMouseTracking)))
                            tracking.Flags = 2UI
                            tracking.Window = Handle
                            NativeLicensePromptStyle.TrackMouseEvent(tracking)
                            NativeLicensePromptStyle.InvalidateRect(Handle, IntPtr.Zero, False)
                        End If

                    ' 675 is WM_MOUSELEAVE. Clearing hot lets the next mouse move register
                    ' tracking again.
                    Case 675
                        hot = False
                        NativeLicensePromptStyle.InvalidateRect(Handle, IntPtr.Zero, False)

                End Select

            Catch
            End Try

            MyBase.WndProc(message)

        End Sub

        ''' <summary>
        ''' Reads the button state, enabled flag, dialog default id and keyboard-cue state, then
        ''' paints the fill, border, label and, when needed, a focus rectangle.
        ''' </summary>
        Private Sub PaintButton(ByVal device As IntPtr)

            If (device = IntPtr.Zero) Then
                Return
            End If

            ' 242 is BM_GETSTATE. Bit 4 means the button is pushed and bit 8 means it has focus.
            Dim state As Integer = NativeLicensePromptStyle.SendMessage(Handle, 242UI, IntPtr.Zero, IntPtr.Zero).ToInt32()
            Dim pressed As Boolean = ((state And 4) <> 0)
            Dim disabled As Boolean = Not NativeLicensePromptStyle.IsWindowEnabled(Handle)
            ' Yes uses a fixed accent fill, switching to the second constant when hot or pressed.
            ' No uses the footer colour when hot or pressed and the surface colour otherwise.
            Dim base As Color = If(primary, If(pressed OrElse hot, Color.FromArgb(0, 119, 128), Color.FromArgb(0, 139, 148)), If(hot OrElse pressed, footer, surface))
            Dim text As Color = If(disabled, SystemColors.GrayText, If(primary, Color.White, foreground))
            ' A primary button's border equals its fill, so it does not show as a separate line.
            Dim border As Color = If(primary, base, If(surface.GetBrightness() < 0.5F, Color.FromArgb(92, 92, 92), Color.FromArgb(203, 213, 225)))
            Dim bounds As New NativeRectangle()
            NativeLicensePromptStyle.GetClientRect(Handle, bounds)
            Dim drawBounds As New Rectangle(0, 0, bounds.Right, bounds.Bottom)
            ' 1024 is DM_GETDEFID. The low word is the id of the dialog's default button.
            Dim defaultIdentifier As Integer = NativeLicensePromptStyle.SendMessage(dialog, 1024UI, IntPtr.Zero, IntPtr.Zero).ToInt32() And 65535
            ' 297 is WM_QUERYUISTATE. Bit 1 hides focus rectangles and bit 2 hides accelerator
            ' underlines.
            Dim buttonStyle As Integer = NativeLicensePromptStyle.SendMessage(Handle, 297UI, IntPtr.Zero, IntPtr.Zero).ToInt32()

            ' The expression holds only for the No button when No (id 7) is the default, and gives
            ' it the accent border.
            If (defaultIdentifier = If(primary, 6, 7) AndAlso Not primary) Then
                border = Color.FromArgb(0, 139, 148)
            End If

            Using graphics As Graphics = Graphics.FromHdc(device), fill As New SolidBrush(base), pen As New Pen(border)
                graphics.FillRectangle(fill, drawBounds)
                ' Width and height are reduced by one so that the right and bottom border lines
                ' fall inside the client area.
                graphics.DrawRectangle(pen, drawBounds.Left, drawBounds.Top, drawBounds.Width - 1, drawBounds.Height - 1)
                Dim flags As TextFormatFlags = TextFormatFlags.HorizontalCenter Or TextFormatFlags.SingleLine Or TextFormatFlags.VerticalCenter

                If ((buttonStyle And 2) <> 0) Then
                    flags = flags Or TextFormatFlags.HidePrefix
                End If

                TextRenderer.DrawText(graphics, NativeLicensePromptStyle.ReadText(Handle), PromptFont, drawBounds, text, flags)

                ' The focus rectangle is inset by 4 logical pixels and is drawn only while the
                ' button has focus and the focus cue is not hidden.
                If ((state And 8) <> 0 AndAlso (buttonStyle And 1) = 0) Then
                    Dim focusInset As Integer = CInt(4.0F * scale)
                    drawBounds.Inflate(-focusInset, -focusInset)
                    ControlPaint.DrawFocusRectangle(graphics, drawBounds, text, base)
                End If
            End Using

        End Sub

        ''' <summary>
        ''' Only detaches the subclass. The button window itself belongs to the dialog.
        ''' </summary>
        Public Sub Dispose() Implements IDisposable.Dispose

            If (Handle <> IntPtr.Zero) Then
                ReleaseHandle()
            End If

        End Sub
    End Class

    ''' <summary>
    ''' SetLastError lets Marshal.GetLastWin32Error report why installing the hook returned zero.
    ''' </summary>
    <DllImport("user32.dll", EntryPoint:="SetWindowsHookEx", SetLastError:=True)> _
    Private Shared Function SetWindowsHookEx(ByVal hook As Integer, ByVal procedure As HookCallback, ByVal moduleHandle As IntPtr, ByVal threadId As UInteger) As IntPtr
    End Function

    <DllImport("user32.dll", EntryPoint:="CallNextHookEx")> _
    Private Shared Function CallNextHookEx(ByVal hook As IntPtr, ByVal code As Integer, ByVal window As IntPtr, ByVal data As IntPtr) As IntPtr
    End Function

    <DllImport("user32.dll", EntryPoint:="UnhookWindowsHookEx")> _
    Private Shared Function UnhookWindowsHookEx(ByVal hook As IntPtr) As Boolean
    End Function

    <DllImport("kernel32.dll", EntryPoint:="GetCurrentThreadId")> _
    Private Shared Function GetCurrentThreadId() As UInteger
    End Function

    <DllImport("user32.dll", EntryPoint:="GetClassName", CharSet:=CharSet.Unicode)> _
    Private Shared Function GetClassName(ByVal window As IntPtr, ByVal className As StringBuilder, ByVal maximum As Integer) As Integer
    End Function

    <DllImport("user32.dll", EntryPoint:="GetWindowText", CharSet:=CharSet.Unicode)> _
    Private Shared Function GetWindowText(ByVal window As IntPtr, ByVal text As StringBuilder, ByVal maximum As Integer) As Integer
    End Function

    <DllImport("user32.dll", EntryPoint:="GetWindowTextLength", CharSet:=CharSet.Unicode)> _
    Private Shared Function GetWindowTextLength(ByVal window As IntPtr) As Integer
    End Function

    <DllImport("user32.dll", EntryPoint:="GetDlgItem")> _
    Private Shared Function GetDlgItem(ByVal window As IntPtr, ByVal identifier As Integer) As IntPtr
    End Function

    ''' <summary>
    ''' Calls the callback for each descendant window, not only direct children, until the callback
    ''' returns False.
    ''' </summary>
    <DllImport("user32.dll", EntryPoint:="EnumChildWindows")> _
    Private Shared Function EnumChildWindows(ByVal window As IntPtr, ByVal callback As EnumWindowCallback, ByVal data As IntPtr) As Boolean
    End Function

    <DllImport("user32.dll", EntryPoint:="GetClientRect")> _
    Private Shared Function GetClientRect(ByVal window As IntPtr, ByRef rectangle As NativeRectangle) As Boolean
    End Function

    <DllImport("user32.dll", EntryPoint:="BeginPaint")> _
    Private Shared Function BeginPaint(ByVal window As IntPtr, ByRef paint As NativePaint) As IntPtr
    End Function

    <DllImport("user32.dll", EntryPoint:="EndPaint")> _
    Private Shared Function EndPaint(ByVal window As IntPtr, ByRef paint As NativePaint) As Boolean
    End Function

    <DllImport("user32.dll", EntryPoint:="InvalidateRect")> _
    Private Shared Function InvalidateRect(ByVal window As IntPtr, ByVal rectangle As IntPtr, ByVal shouldErase As Boolean) As Boolean
    End Function

    <DllImport("user32.dll", EntryPoint:="TrackMouseEvent")> _
    Private Shared Function TrackMouseEvent(ByRef tracking As NativeMouseTracking) As Boolean
    End Function

    <DllImport("user32.dll", EntryPoint:="IsWindowEnabled")> _
    Private Shared Function IsWindowEnabled(ByVal window As IntPtr) As Boolean
    End Function

    <DllImport("user32.dll", EntryPoint:="SetCursor")> _
    Private Shared Function SetCursor(ByVal cursor As IntPtr) As IntPtr
    End Function

    <DllImport("gdi32.dll", EntryPoint:="CreateSolidBrush")> _
    Private Shared Function CreateSolidBrush(ByVal color As Integer) As IntPtr
    End Function

    <DllImport("gdi32.dll", EntryPoint:="DeleteObject")> _
    Private Shared Function DeleteObject(ByVal resource As IntPtr) As Boolean
    End Function

    <DllImport("gdi32.dll", EntryPoint:="SetTextColor")> _
    Private Shared Function SetTextColor(ByVal device As IntPtr, ByVal color As Integer) As Integer
    End Function

    <DllImport("gdi32.dll", EntryPoint:="SetBkMode")> _
    Private Shared Function SetBkMode(ByVal device As IntPtr, ByVal mode As Integer) As Integer
    End Function

    <DllImport("user32.dll", EntryPoint:="GetWindowRect")> _
    Private Shared Function GetWindowRect(ByVal window As IntPtr, ByRef rectangle As NativeRectangle) As Boolean
    End Function

    <DllImport("user32.dll", EntryPoint:="SetWindowPos")> _
    Private Shared Function SetWindowPos(ByVal window As IntPtr, ByVal insertAfter As IntPtr, ByVal left As Integer, ByVal top As Integer, ByVal width As Integer, ByVal height As Integer, ByVal flags As UInteger) As Boolean
    End Function

    ''' <summary>
    ''' Returns the raw message result. Callers truncate it to Int32 where they need state bits or
    ''' ids.
    ''' </summary>
    <DllImport("user32.dll", EntryPoint:="SendMessage", CharSet:=CharSet.Unicode)> _
    Private Shared Function SendMessage(ByVal window As IntPtr, ByVal message As UInteger, ByVal first As IntPtr, ByVal second As IntPtr) As IntPtr
    End Function

    ''' <summary>
    ''' Passing "Explorer" with a null id list applies the Explorer visual style to the window.
    ''' </summary>
    <DllImport("uxtheme.dll", EntryPoint:="SetWindowTheme", CharSet:=CharSet.Unicode)> _
    Private Shared Function SetWindowTheme(ByVal window As IntPtr, ByVal application As String, ByVal identifierList As String) As Integer
    End Function
End Class
