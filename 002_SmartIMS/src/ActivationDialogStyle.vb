' Rebuilds two activation dialog types into a card-and-grid layout by moving their existing
' controls into new TableLayoutPanels instead of creating new inputs. Three triggers lead to
' StyleActivationForm: a native hook on this UI thread that reacts to show-type window messages, a
' posted sweep when the thread enters a modal state, and a sweep on every application idle. A
' shared set of handled forms keeps a dialog from being rebuilt twice, and every path checks the
' disposed flag first so nothing runs after Dispose. The two Apply methods find controls by name,
' place them through MoveControl, then hide what is left of the old layout.
Imports System.Drawing
Imports System.Linq
Imports System.Runtime.InteropServices
Imports System.Windows.Forms

''' <summary>
''' Owns a native hook and two subscriptions to static Application events, so it must be disposed to
''' release them; the owner form is used only to marshal the modal-entry sweep onto its thread.
''' </summary>
Friend NotInheritable Class ActivationDialogStyle
    Implements IDisposable

    ''' <summary>
    ''' Hook kind passed to SetWindowsHookEx together with the current thread id, so only this UI
    ''' thread's windows are watched.
    ''' </summary>
    Private Const SetHookVisibility As Integer = 4
    ''' <summary>
    ''' With a nonzero first parameter this message counts as the window becoming visible in
    ''' BeforeWindowProcedure.
    ''' </summary>
    Private Const NativeMessageMinimize As UInteger = 24UI
    ''' <summary>
    ''' For this message the data parameter points to a NativeWindowPosition record whose Flags
    ''' decide visibility.
    ''' </summary>
    Private Const NativeMessageWindowPosition As UInteger = 70UI
    ''' <summary>
    ''' Bit tested in NativeWindowPosition.Flags; any result other than zero counts as visible.
    ''' </summary>
    Private Const NativeVisibleChange As UInteger = 64UI
    ''' <summary>
    ''' Forms already rebuilt; an entry leaves when its form is disposed, when styling throws, or
    ''' when Dispose clears the set.
    ''' </summary>
    Private ReadOnly styledForms As New HashSet(Of Form)()
    Private ReadOnly owner As Form
    Private ReadOnly nativePrompts As New NativeLicensePromptStyle()
    ''' <summary>
    ''' Kept in a field so the delegate handed to native code stays reachable while the hook is
    ''' installed; native code holds only a function pointer to it.
    ''' </summary>
    Private ReadOnly visibilityCallback As WindowProcedureHook
    ''' <summary>
    ''' Stays zero when the hook could not be installed, and Dispose checks it before unhooking.
    ''' </summary>
    Private visibilityHook As IntPtr
    Private disposed As Boolean

    Public Sub New(owner As Form)
        Me.owner = owner
        visibilityCallback = AddressOf BeforeWindowProcedure
        Try
            ' A zero return just leaves the hook off; the two event subscriptions below still run
            ' the sweeps.
            visibilityHook = SetWindowsHookEx(SetHookVisibility, visibilityCallback, IntPtr.Zero, GetCurrentThreadId())
        Catch ex As Exception When TypeOf ex Is DllNotFoundException OrElse TypeOf ex Is EntryPointNotFoundException
            ' No native hook where user32 is missing: the modal-entry and idle sweeps still style the dialogs.
        End Try
        ' Static events keep a reference to this instance until Dispose removes both handlers.
        AddHandler Application.EnterThreadModal, AddressOf PrepareActivationDialog
        AddHandler Application.Idle, AddressOf StyleActivationForms
    End Sub

    ''' <summary>
    ''' Hook callback: decides from the intercepted message whether a window is being shown and, if
    ''' so, styles it before the message moves on along the hook chain.
    ''' </summary>
    Private Function BeforeWindowProcedure(code As Integer, first As IntPtr, data As IntPtr) As IntPtr
        ' Negative codes must be passed on without processing, so only non-negative codes that
        ' carry a message record are examined.
        If Not disposed AndAlso code >= 0 AndAlso data <> IntPtr.Zero Then
            Try
                ' The record is read in declared field order (Data, First, Message, Window), so
                ' that order must match the native record the hook receives.
                Dim message = CType(Marshal.PtrToStructure(data, GetType(NativeWindowMessage)), NativeWindowMessage)
                Dim visible = message.Message = NativeMessageMinimize AndAlso message.First <> IntPtr.Zero
                If message.Message = NativeMessageWindowPosition AndAlso message.Data <> IntPtr.Zero Then
                    Dim position = CType(Marshal.PtrToStructure(message.Data, GetType(NativeWindowPosition)), NativeWindowPosition)
                    ' Overrides the first test: Flags 65 gives 65 And 64 = 64, so visible; Flags 1
                    ' gives 0, so not visible.
                    visible = CUInt(position.Flags And NativeVisibleChange) <> 0UI
                End If
                ' FromHandle yields Nothing for windows that are not WinForms controls and TryCast
                ' yields Nothing for non-forms; StyleActivationForm ignores both.
                If visible Then StyleActivationForm(TryCast(Control.FromHandle(message.Window), Form))
            Catch ex As Exception
            End Try
        End If

        ' Reached on every path, including after a swallowed error, so later hooks in the chain
        ' still see the message.
        Return CallNextHookEx(visibilityHook, code, first, data)
    End Function

    Private Sub PrepareActivationDialog(sender As Object, e As EventArgs)
        ' BeginInvoke needs a live window handle on the owner, which is why the handle and
        ' disposal checks come first.
        If disposed OrElse owner Is Nothing OrElse owner.IsDisposed OrElse Not owner.IsHandleCreated Then Return

        ' Posts the sweep to run later from the message loop instead of running it inline while
        ' the modal state is only starting.
        owner.BeginInvoke(CType(AddressOf ApplyPendingStyles, MethodInvoker))
    End Sub

    Private Sub ApplyPendingStyles()
        StyleActivationForms(Nothing, EventArgs.Empty)
    End Sub

    Private Sub StyleActivationForms(sender As Object, e As EventArgs)
        If disposed Then Return

        ' ToArray takes a snapshot so the loop is not disturbed if forms open or close while
        ' styling runs.
        For Each form In Application.OpenForms.Cast(Of Form)().ToArray()
            StyleActivationForm(form)
        Next
    End Sub

    Private Sub StyleActivationForm(form As Form)
        If disposed OrElse form Is Nothing OrElse form.IsDisposed OrElse form.Disposing Then Return
        ' Only the two activation dialog types are styled; every other form passes through
        ' unchanged.
        If Not TypeOf form Is SLR.FormActivation AndAlso Not TypeOf form Is SLR.FormCoverActivation Then Return
        ' Add returns False for a form already in the set, so the hook, modal and idle paths style
        ' each dialog only once.
        If Not styledForms.Add(form) Then Return

        Try
            If TypeOf form Is SLR.FormCoverActivation Then
                ApplyCoverTo(form)
            Else
                ApplyTo(form)
            End If
        Catch
            ' Removing the entry before rethrowing lets a later sweep try the same form again.
            styledForms.Remove(form)
            Throw
        End Try
        ' The record goes when the form is disposed, so closed dialogs can be collected.
        AddHandler form.Disposed, Sub(sender, args) styledForms.Remove(form)
    End Sub

    ''' <summary>
    ''' Rebuilds the cover activation dialog as four rows: a header with icon and title, a summary
    ''' card, the existing tab control with grids for online and offline activation, and a footer
    ''' holding the close button.
    ''' </summary>
    Friend Shared Sub ApplyCoverTo(form As Form)
        Dim names = New String() {"lblProductActivation", "lblProductSerialKey", "lblCoverSerialKey",
                                  "lblCoverExpiry", "PictureBox1", "TabControl1", "TabPage1",
                                  "TabPage2", "txtCoverSerialKey", "txtCoverSecurityCode",
                                  "btnOnlineActivation", "txtLicenseFile", "btnBrowse",
                                  "btnOfflineActivation", "buttonClose"}
        Dim controls = New Dictionary(Of String, Control)(StringComparer.OrdinalIgnoreCase)
        For Each name In names
            Dim control = form.Controls.Find(name, True).FirstOrDefault()
            ' Any missing control ends the method before SuspendLayout, so the form keeps its old
            ' layout, although StyleActivationForm still records it as styled.
            If control Is Nothing Then Return
            controls.Add(name, control)
        Next

        form.SuspendLayout()
        ' Outer rows: 48 px header, 112 px summary card, the tabs filling the rest, and a 38 px
        ' footer.
        Dim outer = ServerPresentation.Table(1)
        outer.Name = "CoverActivationLayout"
        outer.Tag = String.Empty
        outer.Padding = New Padding(12, 6, 12, 10)
        outer.RowCount = 4
        outer.RowStyles.Add(New RowStyle(SizeType.Absolute, 48))
        outer.RowStyles.Add(New RowStyle(SizeType.Absolute, 112))
        outer.RowStyles.Add(New RowStyle(SizeType.Percent, 100))
        outer.RowStyles.Add(New RowStyle(SizeType.Absolute, 38))

        Dim header = ServerPresentation.Table(2)
        header.RowStyles.Add(New RowStyle(SizeType.Percent, 100))
        header.ColumnStyles.Clear()
        header.ColumnStyles.Add(New ColumnStyle(SizeType.Absolute, 52))
        header.ColumnStyles.Add(New ColumnStyle(SizeType.Percent, 100))
        Dim icon = CType(controls("PictureBox1"), PictureBox)
        Dim brand = ServerPresentation.SmartIcon()
        If brand IsNot Nothing Then
            icon.Image = brand
            icon.BackgroundImage = Nothing
            ' The icon image is owned by this picture box and is released when the box is
            ' disposed.
            AddHandler icon.Disposed,
                Sub(sender, args)
                    brand.Dispose()
                End Sub
        End If
        icon.SizeMode = PictureBoxSizeMode.Zoom
        MoveControl(icon, header, 0, 0)
        Dim title = CType(controls("lblProductActivation"), Label)
        title.Font = New Font("Segoe UI Semibold", 15, FontStyle.Bold)
        title.ForeColor = ServerUiStyle.TextColor
        MoveControl(title, header, 1, 0)
        outer.Controls.Add(header, 0, 0)

        Dim summaryCard = New ServerCard() With {.Dock = DockStyle.Fill, .Margin = New Padding(0, 0, 0, 8)}
        Dim summary = ServerPresentation.Table(2)
        summary.ColumnStyles.Clear()
        summary.ColumnStyles.Add(New ColumnStyle(SizeType.Absolute, 136))
        summary.ColumnStyles.Add(New ColumnStyle(SizeType.Percent, 100))
        summary.RowCount = 3
        Dim labels = New String() {"Product Serial Key", "Cover Serial Key", "Cover Expiry Date"}
        Dim captions = New String() {"lblProductSerialKey", "lblCoverSerialKey", "lblCoverExpiry"}
        For i = 0 To 2
            ' Three rows at a third each fill the 112 px card evenly.
            summary.RowStyles.Add(New RowStyle(SizeType.Percent, 33.333332F))
            summary.Controls.Add(ServerPresentation.Label(labels(i), False), 0, i)
            Dim date1 = CType(controls(captions(i)), Label)
            date1.Font = New Font("Segoe UI Semibold", 10, FontStyle.Bold)
            ' The third row (i = 2, the expiry value) gets the teal accent that primary buttons
            ' also use; the other two use the normal text color.
            date1.ForeColor = If(i = 2, Color.FromArgb(0, 139, 148), ServerUiStyle.TextColor)
            MoveControl(date1, summary, 1, i)
        Next
        summaryCard.Controls.Add(summary)
        outer.Controls.Add(summaryCard, 0, 1)

        Dim tabs = CType(controls("TabControl1"), TabControl)
        ' Detached from its old parent before Dock and Margin are set; the control is then added
        ' to row 2 of the outer table.
        tabs.Parent = Nothing
        tabs.Dock = DockStyle.Fill
        tabs.Margin = New Padding(0, 0, 0, 8)
        tabs.Font = New Font("Segoe UI", 9)
        Dim tab1 = CType(controls("TabPage1"), TabPage)
        Dim tab2 = CType(controls("TabPage2"), TabPage)
        For Each tab As TabPage In New TabPage() {tab1, tab2}
            tab.UseVisualStyleBackColor = False
            tab.BackColor = ServerUiStyle.SurfaceColor
            tab.Padding = New Padding(10, 8, 2, 8)
            For Each child In tab.Controls.Cast(Of Control)().ToArray()
                ' The old page labels are hidden because the new grids add their own captions;
                ' this runs before those grids are added, so their labels stay visible.
                If TypeOf child Is Label Then child.Visible = False
            Next
        Next

        Dim onlinePage = ServerPresentation.Table(3)
        onlinePage.ColumnStyles.Clear()
        onlinePage.ColumnStyles.Add(New ColumnStyle(SizeType.Absolute, 112))
        onlinePage.ColumnStyles.Add(New ColumnStyle(SizeType.Percent, 100))
        onlinePage.ColumnStyles.Add(New ColumnStyle(SizeType.Absolute, 136))
        onlinePage.RowCount = 2
        onlinePage.RowStyles.Add(New RowStyle(SizeType.Percent, 50))
        onlinePage.RowStyles.Add(New RowStyle(SizeType.Percent, 50))
        onlinePage.Controls.Add(ServerPresentation.Label("Cover Serial Key", False), 0, 0)
        onlinePage.Controls.Add(ServerPresentation.Label("Security Code", False), 0, 1)
        MoveControl(controls("txtCoverSerialKey"), onlinePage, 1, 0)
        ' The serial key box spans columns 1 and 2 in row 0, while row 1 splits those columns
        ' between the security code and the activate button.
        onlinePage.SetColumnSpan(controls("txtCoverSerialKey"), 2)
        MoveControl(controls("txtCoverSecurityCode"), onlinePage, 1, 1)
        MoveControl(controls("btnOnlineActivation"), onlinePage, 2, 1)
        ' Must follow MoveControl, which gives every button the secondary style and would
        ' otherwise override the primary look.
        StyleButton(CType(controls("btnOnlineActivation"), Button), True)
        tab1.Controls.Add(onlinePage)

        Dim offlinePage = ServerPresentation.Table(4)
        offlinePage.ColumnStyles.Clear()
        offlinePage.ColumnStyles.Add(New ColumnStyle(SizeType.Absolute, 76))
        offlinePage.ColumnStyles.Add(New ColumnStyle(SizeType.Percent, 100))
        offlinePage.ColumnStyles.Add(New ColumnStyle(SizeType.Absolute, 80))
        offlinePage.ColumnStyles.Add(New ColumnStyle(SizeType.Absolute, 136))
        offlinePage.RowCount = 2
        offlinePage.RowStyles.Add(New RowStyle(SizeType.Percent, 50))
        offlinePage.RowStyles.Add(New RowStyle(SizeType.Percent, 50))
        offlinePage.Controls.Add(ServerPresentation.Label("License File", False), 0, 0)
        MoveControl(controls("txtLicenseFile"), offlinePage, 1, 0)
        ' The file box spans columns 1 to 3 in row 0; row 1 puts Browse in column 2 and the
        ' activate button in column 3, leaving column 1 empty.
        offlinePage.SetColumnSpan(controls("txtLicenseFile"), 3)
        MoveControl(controls("btnBrowse"), offlinePage, 2, 1)
        MoveControl(controls("btnOfflineActivation"), offlinePage, 3, 1)
        StyleButton(CType(controls("btnOfflineActivation"), Button), True)
        tab2.Controls.Add(offlinePage)

        For Each name In New String() {"txtCoverSerialKey", "txtCoverSecurityCode", "txtLicenseFile"}
            Dim box = CType(controls(name), TextBox)
            box.Font = New Font("Segoe UI", 10)
            box.BackColor = ServerUiStyle.SurfaceColor
            box.ForeColor = ServerUiStyle.TextColor
        Next
        outer.Controls.Add(tabs, 0, 2)

        Dim footer = ServerPresentation.Table(2)
        footer.RowStyles.Add(New RowStyle(SizeType.Percent, 100))
        footer.ColumnStyles.Clear()
        footer.ColumnStyles.Add(New ColumnStyle(SizeType.Percent, 100))
        footer.ColumnStyles.Add(New ColumnStyle(SizeType.Absolute, 100))
        MoveControl(controls("buttonClose"), footer, 1, 0)
        outer.Controls.Add(footer, 0, 3)

        ' Runs after all moves, so only the leftovers of the old layout are hidden; outer is not
        ' yet on the form and stays visible.
        For Each child In form.Controls.Cast(Of Control)().ToArray()
            child.Visible = False
        Next
        form.BackColor = ServerUiStyle.WindowColor
        form.Controls.Add(outer)
        ' Brought to the front so its z-order places it above the hidden leftovers.
        outer.BringToFront()
        form.ResumeLayout(True)
    End Sub

    ''' <summary>
    ''' Rebuilds the product activation dialog as four rows: a header, a summary card with a cover
    ''' activation button, a license file row, and an action row that may also hold a deactivation
    ''' button.
    ''' </summary>
    Friend Shared Sub ApplyTo(form As Form)
        Dim names = New String() {"lblProductActivation", "lblProductSerialKey", "lblCoverSerialKey",
                                  "lblCoverExpiry", "PictureBox1", "btnActivateCover",
                                  "txtLicenseFile", "btnBrowse", "buttonManualAct",
                                  "btnOnlineActivation", "btnRequest", "buttonClose"}
        Dim controls = New Dictionary(Of String, Control)(StringComparer.OrdinalIgnoreCase)
        For Each name In names
            Dim control = form.Controls.Find(name, True).FirstOrDefault()
            If control Is Nothing Then Return
            controls.Add(name, control)
        Next
        ' Optional: unlike the required names, a missing deactivate button does not stop the
        ' rebuild.
        Dim deactivate = form.Controls.Find("btnDeactivateProduct", True).FirstOrDefault()

        form.SuspendLayout()
        Dim outer = ServerPresentation.Table(1)
        outer.Tag = String.Empty
        outer.Padding = New Padding(12, 6, 12, 10)
        outer.RowCount = 4
        ' Outer rows: 48 px header, summary filling the rest, a 48 px license row and a 38 px
        ' action row.
        outer.RowStyles.Add(New RowStyle(SizeType.Absolute, 48))
        outer.RowStyles.Add(New RowStyle(SizeType.Percent, 100))
        outer.RowStyles.Add(New RowStyle(SizeType.Absolute, 48))
        outer.RowStyles.Add(New RowStyle(SizeType.Absolute, 38))

        Dim header = ServerPresentation.Table(2)
        header.RowStyles.Add(New RowStyle(SizeType.Percent, 100))
        header.ColumnStyles.Clear()
        header.ColumnStyles.Add(New ColumnStyle(SizeType.Absolute, 52))
        header.ColumnStyles.Add(New ColumnStyle(SizeType.Percent, 100))
        Dim icon = CType(controls("PictureBox1"), PictureBox)
        Dim brand = ServerPresentation.SmartIcon()
        If brand IsNot Nothing Then
            icon.Image = brand
            icon.BackgroundImage = Nothing
            AddHandler icon.Disposed,
                Sub(sender, args)
                    brand.Dispose()
                End Sub
        End If
        icon.SizeMode = PictureBoxSizeMode.Zoom
        MoveControl(icon, header, 0, 0)
        Dim title = CType(controls("lblProductActivation"), Label)
        title.Font = New Font("Segoe UI Semibold", 15, FontStyle.Bold)
        title.ForeColor = ServerUiStyle.TextColor
        MoveControl(title, header, 1, 0)
        outer.Controls.Add(header, 0, 0)

        Dim summaryCard = New ServerCard() With {.Dock = DockStyle.Fill}
        Dim summary = ServerPresentation.Table(3)
        summary.ColumnStyles.Clear()
        summary.ColumnStyles.Add(New ColumnStyle(SizeType.Absolute, 136))
        summary.ColumnStyles.Add(New ColumnStyle(SizeType.Percent, 100))
        summary.ColumnStyles.Add(New ColumnStyle(SizeType.Absolute, 112))
        summary.RowCount = 3
        Dim labels = New String() {"Product Serial Key", "Cover Serial Key", "Cover Expiry Date"}
        Dim captions = New String() {"lblProductSerialKey", "lblCoverSerialKey", "lblCoverExpiry"}
        For i = 0 To 2
            summary.RowStyles.Add(New RowStyle(SizeType.Percent, 33.333332F))
            summary.Controls.Add(ServerPresentation.Label(labels(i), False), 0, i)
            Dim date1 = CType(controls(captions(i)), Label)
            date1.Font = New Font("Segoe UI Semibold", 10, FontStyle.Bold)
            date1.ForeColor = If(i = 2, Color.FromArgb(0, 139, 148), ServerUiStyle.TextColor)
            MoveControl(date1, summary, 1, i)
        Next
        ' The cover activation button sits beside the cover serial key value in the summary's
        ' third column.
        MoveControl(controls("btnActivateCover"), summary, 2, 1)
        summaryCard.Controls.Add(summary)
        outer.Controls.Add(summaryCard, 0, 1)

        Dim licence = ServerPresentation.Table(4)
        licence.RowStyles.Add(New RowStyle(SizeType.Percent, 100))
        ' Vertical padding of 10 and 8 leaves 30 px of the 48 px row for the file box and its
        ' buttons.
        licence.Padding = New Padding(0, 10, 0, 8)
        licence.ColumnStyles.Clear()
        licence.ColumnStyles.Add(New ColumnStyle(SizeType.Absolute, 72))
        licence.ColumnStyles.Add(New ColumnStyle(SizeType.Percent, 100))
        licence.ColumnStyles.Add(New ColumnStyle(SizeType.Absolute, 70))
        licence.ColumnStyles.Add(New ColumnStyle(SizeType.Absolute, 112))
        licence.Controls.Add(ServerPresentation.Label("License File", False), 0, 0)
        MoveControl(controls("txtLicenseFile"), licence, 1, 0)
        MoveControl(controls("btnBrowse"), licence, 2, 0)
        MoveControl(controls("buttonManualAct"), licence, 3, 0)
        StyleButton(CType(controls("buttonManualAct"), Button), True)
        outer.Controls.Add(licence, 0, 2)

        Dim actions = ServerPresentation.Table(3)
        actions.RowStyles.Add(New RowStyle(SizeType.Percent, 100))
        actions.ColumnStyles.Clear()
        actions.ColumnStyles.Add(New ColumnStyle(SizeType.Absolute, 135))
        actions.ColumnStyles.Add(New ColumnStyle(SizeType.Percent, 100))
        actions.ColumnStyles.Add(New ColumnStyle(SizeType.Absolute, 90))
        ' Online activation takes the fixed 135 px column, the request button fills the middle,
        ' and close takes the fixed 90 px column.
        MoveControl(controls("btnOnlineActivation"), actions, 0, 0)
        MoveControl(controls("btnRequest"), actions, 1, 0)
        MoveControl(controls("buttonClose"), actions, 2, 0)
        If deactivate IsNot Nothing Then
            actions.RowStyles.Add(New RowStyle(SizeType.AutoSize))
            MoveControl(deactivate, actions, 0, 1)
            ' Spans all three columns on a second, auto-sized row below the main buttons.
            actions.SetColumnSpan(deactivate, 3)
            AddHandler deactivate.VisibleChanged,
                Sub(sender, args)
                    ' Row 3 grows to 70 px while the deactivate button is visible and returns to
                    ' 38 px when it is hidden; it only follows later changes, so it starts at 38
                    ' at styling time.
                    outer.RowStyles(3).Height = If(deactivate.Visible, 70, 38)
                End Sub
        End If
        outer.Controls.Add(actions, 0, 3)

        For Each child In form.Controls.Cast(Of Control)().ToArray()
            child.Visible = False
        Next
        form.BackColor = ServerUiStyle.WindowColor
        form.Controls.Add(outer)
        outer.BringToFront()
        form.ResumeLayout(True)
    End Sub

    ''' <summary>
    ''' Shared placement step: detaches the control, fills its cell, applies a common margin and
    ''' background, and gives buttons the secondary style.
    ''' </summary>
    Private Shared Sub MoveControl(control As Control, table As TableLayoutPanel, column As Integer, row As Integer)
        ' Detaching first removes the control from its old container before it joins the new
        ' table.
        control.Parent = Nothing
        control.Dock = DockStyle.Fill
        control.Margin = New Padding(0, 2, 8, 2)
        control.BackColor = Color.White
        ' Labels and picture boxes are made transparent so the card or page background shows
        ' through; other controls keep the white set above.
        If TypeOf control Is Label OrElse TypeOf control Is PictureBox Then control.BackColor = Color.Transparent
        Dim label = TryCast(control, Label)
        If label IsNot Nothing Then
            label.AutoSize = False
            label.TextAlign = ContentAlignment.MiddleLeft
        End If
        Dim button = TryCast(control, Button)
        ' Every moved button gets the secondary style; callers restyle primary buttons after this
        ' call.
        If button IsNot Nothing Then StyleButton(button, False)
        table.Controls.Add(control, column, row)
    End Sub

    ''' <summary>
    ''' Primary buttons are teal with white text; secondary buttons are white with blue text and a
    ''' light blue border. UseVisualStyleBackColor is turned off so BackColor takes effect.
    ''' </summary>
    Private Shared Sub StyleButton(button As Button, primary As Boolean)
        button.Font = New Font("Segoe UI", 9)
        button.Cursor = Cursors.Hand
        button.FlatStyle = FlatStyle.Flat
        button.FlatAppearance.BorderColor = If(primary, Color.FromArgb(0, 139, 148), Color.FromArgb(185, 204, 227))
        button.ForeColor = If(primary, Color.White, Color.FromArgb(37, 99, 235))
        button.BackColor = If(primary, Color.FromArgb(0, 139, 148), Color.White)
        button.UseVisualStyleBackColor = False
    End Sub

    ''' <summary>
    ''' Sequential layout matching the native position record; only Flags is read, but the fields
    ''' before it must stay so Flags is read at the right offset.
    ''' </summary>
    <StructLayout(LayoutKind.Sequential)>
    Private Structure NativeWindowPosition
        Public Window As IntPtr
        Public InsertAfter As IntPtr
        Public Left As Integer
        Public Top As Integer
        Public Width As Integer
        Public Height As Integer
        Public Flags As UInteger
    End Structure


    ''' <summary>
    ''' Sequential layout of the record whose pointer the hook receives as its data parameter.
    ''' </summary>
    <StructLayout(LayoutKind.Sequential)>
    Private Structure NativeWindowMessage
        Public Data As IntPtr
        Public First As IntPtr
        Public Message As UInteger
        Public Window As IntPtr
    End Structure

    ''' <summary>
    ''' Signature of BeforeWindowProcedure as native code calls it; instances must stay referenced
    ''' while registered.
    ''' </summary>
    Private Delegate Function WindowProcedureHook(code As Integer, first As IntPtr, data As IntPtr) As IntPtr

    <DllImport("user32.dll", SetLastError:=True)>
    Private Shared Function SetWindowsHookEx(kind As Integer, callback As WindowProcedureHook, moduleHandle As IntPtr, threadId As UInteger) As IntPtr
    End Function


    <DllImport("user32.dll")>
    Private Shared Function CallNextHookEx(hook As IntPtr, code As Integer, first As IntPtr, data As IntPtr) As IntPtr
    End Function

    <DllImport("user32.dll")>
    Private Shared Function UnhookWindowsHookEx(hook As IntPtr) As Boolean
    End Function

    <DllImport("kernel32.dll")>
    Private Shared Function GetCurrentThreadId() As UInteger
    End Function

    ''' <summary>
    ''' Idempotent teardown: stops all three triggers, releases the nested prompt styler and forgets
    ''' the styled forms.
    ''' </summary>
    Public Sub Dispose() Implements IDisposable.Dispose
        If disposed Then Return
        ' Set before anything else so a hook callback or a queued BeginInvoke arriving during or
        ' after teardown returns at once.
        disposed = True

        RemoveHandler Application.EnterThreadModal, AddressOf PrepareActivationDialog
        RemoveHandler Application.Idle, AddressOf StyleActivationForms

        If visibilityHook <> IntPtr.Zero Then
            UnhookWindowsHookEx(visibilityHook)
            visibilityHook = IntPtr.Zero
        End If

        nativePrompts.Dispose()
        styledForms.Clear()
        ' Keeps the callback delegate reachable until the unhook above has finished.
        GC.KeepAlive(visibilityCallback)
    End Sub
End Class
