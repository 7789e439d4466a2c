' Stands in for DevExpress WinForms XtraEditors: XtraForm, the editors (text, button, combo, date,
' time, spin, check, memo, hyperlink, progress), labels, buttons, panels, XtraMessageBox,
' DXErrorProvider, ControlNavigator, repository items and editor buttons. Each editor is a
' Windows Forms control built on TextBox, CheckBox, ProgressBar and drop-downs.
Imports System.ComponentModel
Imports System.Globalization
Imports DevExpress.Utils
Imports DevExpress.LookAndFeel
Imports DevExpress.XtraEditors.Controls
Imports DevExpress.XtraEditors.Repository

Namespace XtraEditors
    Public Enum ImageLocation
        [Default]
        TopLeft
        TopCenter
        TopRight
        MiddleLeft
        MiddleCenter
        MiddleRight
        BottomLeft
        BottomCenter
        BottomRight
    End Enum
    Public Enum ImageAlignToText
        None
        LeftTop
        LeftCenter
        LeftBottom
        RightTop
        RightCenter
        RightBottom
        TopLeft
        TopCenter
        TopRight
        BottomLeft
        BottomCenter
        BottomRight
    End Enum
    Public Enum LabelAutoSizeMode
        [Default]
        None
        Horizontal
        Vertical
    End Enum
    Public Enum LineLocation
        [Default]
        Left
        Top
        Right
        Bottom
        Center
    End Enum
    Public Enum LabelLineOrientation
        [Default]
        Horizontal
        Vertical
    End Enum
    Public Enum NavigatorButtonsTextLocation
        None
        Begin
        [End]
        Center
    End Enum

    Public Interface IStyleController
        ReadOnly Property Appearance As AppearanceObject
        ReadOnly Property LookAndFeel As UserLookAndFeel
    End Interface

    ''' <summary>Shared appearance for editors that name it as their StyleController.</summary>
    Public Class StyleController
        Inherits Component
        Implements IStyleController, ISupportInitialize
        Public Sub New()
        End Sub
        Public Sub New(container As IContainer)
            container?.Add(Me)
        End Sub
        Public ReadOnly Property Appearance As New AppearanceObject Implements IStyleController.Appearance
        Public ReadOnly Property AppearanceFocused As New AppearanceObject
        Public ReadOnly Property AppearanceDisabled As New AppearanceObject
        Public ReadOnly Property AppearanceDropDown As New AppearanceObject
        Public ReadOnly Property LookAndFeel As New UserLookAndFeel(UserLookAndFeel.Default) Implements IStyleController.LookAndFeel
        Public Property BorderStyle As BorderStyles
        Public Sub BeginInit() Implements ISupportInitialize.BeginInit
        End Sub
        Public Sub EndInit() Implements ISupportInitialize.EndInit
        End Sub
    End Class

    Public NotInheritable Class WindowsFormsSettings
        Private Sub New()
        End Sub
        ''' <summary>
        ''' CompactUIMode, DefaultFont and AllowDefaultSvgImages are only stored here. DevExpress
        ''' applies DefaultFont to its controls.
        ''' </summary>
        Public Shared Property CompactUIMode As DefaultBoolean = DefaultBoolean.Default
        Public Shared Property DefaultFont As Font = Control.DefaultFont
        Public Shared Property AllowDefaultSvgImages As DefaultBoolean
        ''' <summary>
        ''' SetDPIAware has an empty body, so the process's DPI awareness is left as it was; in
        ''' DevExpress it makes the process DPI-aware.
        ''' </summary>
        Public Shared Sub SetDPIAware()
        End Sub
    End Class

    Public Class FormIconOptions
        Private ReadOnly FForm As Form
        Private FImage As Image
        Friend Sub New(form As Form)
            FForm = form
        End Sub
        Public Property Icon As Icon
            Get
                Return FForm.Icon
            End Get
            Set(value As Icon)
                If value IsNot Nothing Then FForm.Icon = value
            End Set
        End Property
        Public Property Image As Image
            Get
                Return FImage
            End Get
            Set(value As Image)
                FImage = value
                Dim bmp = TryCast(value, Bitmap)
                If bmp IsNot Nothing Then FForm.Icon = Drawing.Icon.FromHandle(bmp.GetHicon())
            End Set
        End Property
        Public Property ShowIcon As Boolean
            Get
                Return FForm.ShowIcon
            End Get
            Set(value As Boolean)
                FForm.ShowIcon = value
            End Set
        End Property
    End Class

    ''' <summary>The skinned form: a Form with icon options, look and feel and appearance.</summary>
    Public Class XtraForm
        Inherits Form
        Public Sub New()
            IconOptions = New FormIconOptions(Me)
            AddHandler Appearance.Changed, Sub() Appearance.ApplyTo(Me)
        End Sub
        Public ReadOnly Property IconOptions As FormIconOptions
        ''' <summary>
        ''' LookAndFeel, AllowFormSkin and FormBorderEffect are never read, so the form keeps the
        ''' system frame and colours; DevExpress draws a skinned frame from these settings.
        ''' </summary>
        Public ReadOnly Property LookAndFeel As New UserLookAndFeel(UserLookAndFeel.Default)
        Public ReadOnly Property Appearance As New AppearanceObject
        Public Property ShowMdiChildCaptionInParentTitle As Boolean = True
        Public Property AllowFormSkin As Boolean = True
        Public Property FormBorderEffect As Integer
        ''' <summary>Load is raised once: Mono calls OnLoad again when a form hidden during its Load is shown.</summary>
        Private FLoaded As Boolean
        Private FFirstShow As Boolean
        Private FHiddenDuringLoad As Boolean
        Protected Overrides Sub OnLoad(e As EventArgs)
            If FLoaded Then Return
            FLoaded = True
            MyBase.OnLoad(e)
        End Sub
        ''' <summary>A form that hides itself while its first Show runs Load stays hidden (the tray start).</summary>
        Protected Overrides Sub SetVisibleCore(value As Boolean)
            If value AndAlso Not FLoaded AndAlso Not FFirstShow Then
                FFirstShow = True
                MyBase.SetVisibleCore(True)
                FFirstShow = False
                If FHiddenDuringLoad Then MyBase.SetVisibleCore(False)
                Return
            End If
            If Not value AndAlso FFirstShow Then FHiddenDuringLoad = True
            MyBase.SetVisibleCore(value)
        End Sub
    End Class

    Public Class ChangingEventArgs
        Inherits CancelEventArgs
        Public Sub New(oldValue As Object, newValue As Object)
            Me.OldValue = oldValue : Me.NewValue = newValue
        End Sub
        Public ReadOnly Property OldValue As Object
        Public Property NewValue As Object
    End Class
    Public Delegate Sub ChangingEventHandler(sender As Object, e As ChangingEventArgs)

    ''' <summary>
    ''' Base of all editors: holds EditValue and raises EditValueChanging/EditValueChanged;
    ''' subclasses show the value in an inner control and post the user's input back.
    ''' </summary>
    <DefaultBindingProperty("EditValue")>
    Public Class BaseEdit
        Inherits Control
        Protected FProperties As RepositoryItem
        Private FEditValue As Object
        Private FStyleController As IStyleController
        Private FUpdating As Integer
        Public Event EditValueChanged As EventHandler
        Public Event EditValueChanging As ChangingEventHandler
        Public Event Modified As EventHandler

        Public Sub New()
            FProperties = CreateRepositoryItem()
            FProperties.SetOwner(Me)
            DesignerBindings.WatchBindings(Me)
            SetStyle(ControlStyles.Selectable Or ControlStyles.ContainerControl, True)
            Size = New Size(100, 20)
        End Sub
        Protected Overridable Function CreateRepositoryItem() As RepositoryItem
            Return New RepositoryItem()
        End Function
        <DesignerSerializationVisibility(DesignerSerializationVisibility.Content)>
        Public ReadOnly Property Properties As RepositoryItem
            Get
                Return FProperties
            End Get
        End Property
        Public Overridable ReadOnly Property EditorTypeName As String
            Get
                Return [GetType]().Name
            End Get
        End Property

        <Bindable(True)>
        Public Property EditValue As Object
            Get
                Return FEditValue
            End Get
            Set(value As Object)
                SetEditValue(value, False)
            End Set
        End Property
        Public Property OldEditValue As Object
        Public Property IsModified As Boolean

        ''' <summary>Sets the value; fromUser marks it modified. Returns False if a handler cancelled.</summary>
        Protected Function SetEditValue(value As Object, fromUser As Boolean) As Boolean
            value = ConvertEditValue(value)
            If Object.Equals(FEditValue, value) Then
                If Not fromUser Then RefreshDisplay()
                Return True
            End If
            Dim args As New ChangingEventArgs(FEditValue, value)
            RaiseEvent EditValueChanging(Me, args)
            If args.Cancel Then
                RefreshDisplay()
                Return False
            End If
            OldEditValue = FEditValue
            FEditValue = args.NewValue
            IsModified = fromUser
            If Not fromUser Then RefreshDisplay()
            OnEditValueChanged()
            If fromUser Then RaiseEvent Modified(Me, EventArgs.Empty)
            Return True
        End Function
        Protected Overridable Function ConvertEditValue(value As Object) As Object
            Return value
        End Function
        ''' <summary>The value this editor would hold for a given value.</summary>
        Public Function GetConvertedValue(value As Object) As Object
            Return ConvertEditValue(value)
        End Function
        Protected Overridable Sub OnEditValueChanged()
            RaiseEvent EditValueChanged(Me, EventArgs.Empty)
            FProperties.RaiseEditValueChanged(Me, EventArgs.Empty)
        End Sub
        Public Overridable Function DoValidate() As Boolean
            Return True
        End Function
        Public Sub SelectAll()
            Dim tb = InnerTextBox
            If tb IsNot Nothing Then tb.SelectAll()
        End Sub
        Protected Overridable ReadOnly Property InnerTextBox As TextBox
            Get
                Return Nothing
            End Get
        End Property

        ''' <summary>Text as shown.</summary>
        Public Overridable Function GetDisplayText(value As Object) As String
            If value Is Nothing OrElse IsDBNull(value) Then Return ""
            If FProperties.DisplayFormat.FormatString <> "" Then Return FProperties.DisplayFormat.GetDisplayText(value)
            Return Convert.ToString(value, CultureInfo.CurrentCulture)
        End Function
        Public Overridable Sub RefreshDisplay()
        End Sub
        Protected Sub BeginInternalUpdate()
            FUpdating += 1
        End Sub
        Protected Sub EndInternalUpdate()
            FUpdating -= 1
        End Sub
        Protected ReadOnly Property InternalUpdating As Boolean
            Get
                Return FUpdating > 0
            End Get
        End Property

        ''' <summary>Called when a Properties setting changed.</summary>
        Protected Friend Overridable Sub OnPropertiesChanged()
            ApplyAppearance()
            RefreshDisplay()
        End Sub
        Protected Overridable Sub ApplyAppearance()
            For Each c As Control In Controls
                FProperties.Appearance.ApplyTo(c)
            Next
        End Sub

        ''' <summary>
        ''' Only the controller's font is copied, and only once, when it is assigned and the editor
        ''' has no font of its own. Later changes to the controller, and its focused, disabled and
        ''' drop-down appearances, never reach the editor, while DevExpress keeps its bound editors
        ''' in step with the controller.
        ''' </summary>
        Public Property StyleController As IStyleController
            Get
                Return FStyleController
            End Get
            Set(value As IStyleController)
                FStyleController = value
                If value IsNot Nothing AndAlso value.Appearance.HasFont AndAlso Not FProperties.Appearance.HasFont Then Font = value.Appearance.Font
            End Set
        End Property
        Public ReadOnly Property LookAndFeel As UserLookAndFeel
            Get
                Return FProperties.LookAndFeel
            End Get
        End Property
        Public Property [ReadOnly] As Boolean
            Get
                Return FProperties.ReadOnly
            End Get
            Set(value As Boolean)
                FProperties.ReadOnly = value
            End Set
        End Property
        ''' <summary>
        ''' EnterMoveNextControl is never read, so Enter does not move focus on as it does in
        ''' DevExpress. ToolTip, ToolTipTitle and SuperTip are only stored and no tooltip shows
        ''' them.
        ''' </summary>
        Public Property EnterMoveNextControl As Boolean
        Public Property ToolTip As String
        Public Property SuperTip As SuperToolTip
        Public Property ToolTipIconType As ToolTipIconType
        Public Property ToolTipController As ToolTipController
        Public Property AllowHtmlTextInToolTip As DefaultBoolean
        Public Property ToolTipTitle As String
        ''' <summary>
        ''' ErrorText is only stored here; DevExpress draws an error icon inside the editor while it
        ''' is set.
        ''' </summary>
        Public Property ErrorText As String

        <Browsable(True), EditorBrowsable(EditorBrowsableState.Always), DesignerSerializationVisibility(DesignerSerializationVisibility.Visible)>
        Public Overrides Property Text As String
            Get
                Return GetDisplayText(FEditValue)
            End Get
            Set(value As String)
                EditValue = value
            End Set
        End Property

        Protected Overrides Sub OnGotFocus(e As EventArgs)
            MyBase.OnGotFocus(e)
            If Controls.Count > 0 Then
                Dim tb = InnerTextBox
                If tb IsNot Nothing AndAlso tb.Visible Then tb.Focus() Else Controls(0).Focus()
            End If
        End Sub
        Protected Overrides Sub OnEnabledChanged(e As EventArgs)
            MyBase.OnEnabledChanged(e)
            RefreshDisplay()
        End Sub
        Protected Overrides Sub OnValidating(e As CancelEventArgs)
            If Not DoValidate() Then e.Cancel = True
            MyBase.OnValidating(e)
        End Sub
    End Class

    ''' <summary>A single-line text editor on a TextBox.</summary>
    Public Class TextEdit
        Inherits BaseEdit
        Protected ReadOnly FText As New TextBox()
        Public Sub New()
            FText.BorderStyle = Windows.Forms.BorderStyle.FixedSingle
            FText.AutoSize = False
            FText.Dock = DockStyle.Fill
            Controls.Add(FText)
            AddHandler FText.TextChanged, AddressOf OnInnerTextChanged
            AddHandler FText.KeyDown, Sub(s, e) OnKeyDown(e)
            AddHandler FText.KeyPress, AddressOf OnInnerKeyPress
            AddHandler FText.Leave, Sub() PostText()
            AddHandler FText.Click, Sub(s, e) OnClick(e)
            AddHandler FText.DoubleClick, Sub(s, e) OnDoubleClick(e)
            AddHandler FText.MouseUp, Sub(s, e) OnMouseUp(e)
            OnPropertiesChanged()
        End Sub
        Protected Overrides Function CreateRepositoryItem() As RepositoryItem
            Return New RepositoryItemTextEdit()
        End Function
        <DesignerSerializationVisibility(DesignerSerializationVisibility.Content)>
        Public Shadows ReadOnly Property Properties As RepositoryItemTextEdit
            Get
                Return DirectCast(FProperties, RepositoryItemTextEdit)
            End Get
        End Property
        Protected Overrides ReadOnly Property InnerTextBox As TextBox
            Get
                Return FText
            End Get
        End Property
        Public Property SelectionStart As Integer
            Get
                Return FText.SelectionStart
            End Get
            Set(value As Integer)
                FText.SelectionStart = value
            End Set
        End Property
        Public Property SelectionLength As Integer
            Get
                Return FText.SelectionLength
            End Get
            Set(value As Integer)
                FText.SelectionLength = value
            End Set
        End Property
        Public Overrides Property Text As String
            Get
                Return FText.Text
            End Get
            Set(value As String)
                EditValue = value
            End Set
        End Property

        ''' <summary>True if the text typed so far differs from what EditValue shows.</summary>
        Protected Overridable ReadOnly Property TextEditable As Boolean
            Get
                Return True
            End Get
        End Property
        Private Sub OnInnerTextChanged(sender As Object, e As EventArgs)
            If InternalUpdating Then Return
            OnTextChanged(e)
            If TextEditable Then PostTextFromTyping()
        End Sub
        ''' <summary>While typing, a plain text editor's value follows the text at once.</summary>
        Protected Overridable Sub PostTextFromTyping()
            ' The firing mode is ignored and the value follows every keystroke. In Buffered mode,
            ' DevExpress posts typed text and raises EditValueChanged only after a delay.
            If Properties.EditValueChangedFiringMode <> EditValueChangedFiringMode.Buffered OrElse True Then SetEditValue(FText.Text, True)
        End Sub
        ''' <summary>Parses the text into EditValue when the editor is left (typed editors).</summary>
        Protected Overridable Sub PostText()
        End Sub
        Private Sub OnInnerKeyPress(sender As Object, e As KeyPressEventArgs)
            OnKeyPress(e)
            If e.Handled OrElse Char.IsControl(e.KeyChar) Then Return
            ' Only Numeric and RegEx masks limit typing here. A Numeric mask lets digits, dots,
            ' commas and minus signs through in any order and does no formatting, while DevExpress
            ' also enforces other mask kinds such as DateTime and Simple and formats numbers as
            ' they are typed.
            Dim mask = Properties.Mask
            If mask.MaskType = XtraEditors.Mask.MaskType.Numeric Then
                If Not (Char.IsDigit(e.KeyChar) OrElse e.KeyChar = "."c OrElse e.KeyChar = "-"c OrElse e.KeyChar = ","c) Then e.Handled = True
            ElseIf mask.MaskType = XtraEditors.Mask.MaskType.RegEx AndAlso Not String.IsNullOrEmpty(mask.EditMask) Then
                Dim candidate = FText.Text.Remove(FText.SelectionStart, FText.SelectionLength).Insert(FText.SelectionStart, e.KeyChar)
                If Not XtraEditors.Mask.MaskProperties.IsPartialMatch(mask.EditMask, candidate) Then e.Handled = True
            End If
        End Sub
        Protected Overrides Function ConvertEditValue(value As Object) As Object
            Return value
        End Function
        Public Overrides Sub RefreshDisplay()
            BeginInternalUpdate()
            Try
                Dim shown = GetDisplayText(EditValue)
                If FText.Text <> shown Then FText.Text = shown
            Finally
                EndInternalUpdate()
            End Try
        End Sub
        Protected Friend Overrides Sub OnPropertiesChanged()
            If FText Is Nothing Then Return
            Dim p = Properties
            FText.ReadOnly = p.ReadOnly OrElse Not TextEditable
            If p.UseSystemPasswordChar Then
                FText.UseSystemPasswordChar = True
            ElseIf p.PasswordChar <> ControlChars.NullChar Then
                FText.PasswordChar = p.PasswordChar
            End If
            FText.MaxLength = If(p.MaxLength > 0, p.MaxLength, 32767)
            FText.CharacterCasing = p.CharacterCasing
            FText.BorderStyle = If(p.BorderStyle = BorderStyles.NoBorder, Windows.Forms.BorderStyle.None, Windows.Forms.BorderStyle.FixedSingle)
            FText.TextAlign = If(p.Appearance.TextOptions.HAlignment = HorzAlignment.Far, HorizontalAlignment.Right, If(p.Appearance.TextOptions.HAlignment = HorzAlignment.Center, HorizontalAlignment.Center, HorizontalAlignment.Left))
            MyBase.OnPropertiesChanged()
        End Sub
        Protected Overrides Sub OnFontChanged(e As EventArgs)
            MyBase.OnFontChanged(e)
            If Properties.AutoHeight AndAlso Dock = DockStyle.None Then Height = Math.Max(Height, FText.PreferredHeight)
        End Sub
        Public Overrides Function DoValidate() As Boolean
            PostText()
            Return True
        End Function
    End Class

    ''' <summary>A text editor with buttons beside it; pressing one raises ButtonPressed and ButtonClick.</summary>
    Public Class ButtonEdit
        Inherits TextEdit
        Protected ReadOnly FButtonHost As New List(Of Button)
        Public Event ButtonClick As ButtonPressedEventHandler
        Public Event ButtonPressed As ButtonPressedEventHandler
        Public Sub New()
            AddHandler Properties.Buttons.CollectionChanged, Sub() RebuildButtons()
            RebuildButtons()
        End Sub
        Protected Overrides Function CreateRepositoryItem() As RepositoryItem
            Return New RepositoryItemButtonEdit()
        End Function
        <DesignerSerializationVisibility(DesignerSerializationVisibility.Content)>
        Public Shadows ReadOnly Property Properties As RepositoryItemButtonEdit
            Get
                Return DirectCast(FProperties, RepositoryItemButtonEdit)
            End Get
        End Property
        Protected Overrides ReadOnly Property TextEditable As Boolean
            Get
                Return Properties.TextEditStyle = TextEditStyles.Standard
            End Get
        End Property
        ''' <summary>The buttons this editor shows (the spin editor shows its own).</summary>
        Protected Overridable Function VisibleButtons() As IEnumerable(Of EditorButton)
            Return Properties.Buttons.Where(Function(b) b.Visible)
        End Function
        Protected Sub RebuildButtons()
            If FText Is Nothing Then Return
            For Each b In FButtonHost
                Controls.Remove(b) : b.Dispose()
            Next
            FButtonHost.Clear()
            For Each eb In VisibleButtons().Reverse()
                Dim captured = eb
                Dim b As New Button() With {.Text = GlyphText(eb), .Width = If(eb.Width > 0, eb.Width, 22), .Dock = If(eb.IsLeft, DockStyle.Left, DockStyle.Right),
                    .Enabled = eb.Enabled, .TabStop = False, .FlatStyle = FlatStyle.Flat, .Tag = eb, .Image = eb.ImageOptions.Image, .BackColor = Color.White}
                b.FlatAppearance.BorderSize = 1
                AddHandler b.Click, Sub() PerformButtonClick(captured)
                FButtonHost.Add(b)
                Controls.Add(b)
            Next
            FText.BringToFront()
        End Sub
        Protected Overridable Function GlyphText(b As EditorButton) As String
            If Not String.IsNullOrEmpty(b.Caption) Then Return b.Caption
            If b.ImageOptions.Image IsNot Nothing Then Return ""
            Select Case b.Kind
                Case ButtonPredefines.Ellipsis : Return "..."
                Case ButtonPredefines.Delete, ButtonPredefines.Close, ButtonPredefines.Clear : Return "x"
                Case ButtonPredefines.Plus : Return "+"
                Case ButtonPredefines.Minus : Return "-"
                Case ButtonPredefines.OK : Return "OK"
                Case ButtonPredefines.Search : Return "?"
                Case ButtonPredefines.SpinUp : Return "^"
                Case ButtonPredefines.SpinDown : Return "v"
                Case ButtonPredefines.Left, ButtonPredefines.SpinLeft : Return "<"
                Case ButtonPredefines.Right, ButtonPredefines.SpinRight : Return ">"
                Case ButtonPredefines.Glyph : Return ""
                Case ButtonPredefines.Ellipsis : Return "..."
                Case Else : Return ChrW(&H25BC)
            End Select
        End Function
        ''' <summary>Presses a button of this editor as the user would.</summary>
        Public Sub PerformButtonClick(button As EditorButton)
            Dim e As New ButtonPressedEventArgs(button)
            RaiseEvent ButtonPressed(Me, e)
            Properties.RaiseButtonPressed(Me, e)
            RaiseEvent ButtonClick(Me, e)
            Properties.RaiseButtonClick(Me, e)
            OnButtonPressedDefault(button)
        End Sub
        ''' <summary>What a button does beyond its events (open a drop-down, step a value).</summary>
        Protected Overridable Sub OnButtonPressedDefault(button As EditorButton)
        End Sub
        Protected Friend Overrides Sub OnPropertiesChanged()
            MyBase.OnPropertiesChanged()
            If FButtonHost Is Nothing Then Return
            For Each b In FButtonHost
                b.Enabled = Enabled AndAlso DirectCast(b.Tag, EditorButton).Enabled
            Next
        End Sub
        Protected Overrides Sub OnKeyDown(e As KeyEventArgs)
            MyBase.OnKeyDown(e)
            If e.Handled Then Return
            For Each eb In Properties.Buttons
                If eb.Shortcut IsNot Nothing AndAlso eb.Shortcut.Key <> Keys.None AndAlso eb.Shortcut.Key = e.KeyData Then
                    PerformButtonClick(eb) : e.Handled = True : Return
                End If
            Next
        End Sub

        ''' <summary>Shows a control in a drop-down under the editor.</summary>
        Protected Function ShowDropDown(content As Control) As ToolStripDropDown
            Dim host As New ToolStripControlHost(content) With {.AutoSize = False, .Size = content.Size, .Margin = Padding.Empty, .Padding = Padding.Empty}
            Dim dd As New EditorDropDown() With {.AutoClose = True, .Padding = Padding.Empty}
            dd.Items.Add(host)
            AddHandler dd.Closed, Sub() BeginInvokeDispose(dd)
            dd.Show(Me, New Point(0, Height))
            content.Focus()
            Return dd
        End Function
        Private Sub BeginInvokeDispose(dd As ToolStripDropDown)
            If IsHandleCreated Then BeginInvoke(New MethodInvoker(AddressOf dd.Dispose)) Else dd.Dispose()
        End Sub
        ''' <summary>
        ''' Mono keeps a drop-down closed by Close as its keyboard capture and uses it on the next click
        ''' or key; closed by Close, this one lets go of the capture as Escape does, so it can be disposed.
        ''' </summary>
        Private Class EditorDropDown
            Inherits ToolStripDropDown
            Protected Overrides Sub OnClosed(e As ToolStripDropDownClosedEventArgs)
                If e.CloseReason = ToolStripDropDownCloseReason.CloseCalled Then ProcessDialogKey(Keys.Escape)
                MyBase.OnClosed(e)
            End Sub
        End Class
    End Class

    ''' <summary>A button edit whose drop-down button lists Properties.Items.</summary>
    Public Class ComboBoxEdit
        Inherits ButtonEdit
        Public Event SelectedIndexChanged As EventHandler
        Public Event SelectedValueChanged As EventHandler
        Protected Overrides Function CreateRepositoryItem() As RepositoryItem
            Return New RepositoryItemComboBox()
        End Function
        <DesignerSerializationVisibility(DesignerSerializationVisibility.Content)>
        Public Shadows ReadOnly Property Properties As RepositoryItemComboBox
            Get
                Return DirectCast(FProperties, RepositoryItemComboBox)
            End Get
        End Property
        Public Property SelectedIndex As Integer
            Get
                Return Properties.Items.IndexOf(EditValue)
            End Get
            Set(value As Integer)
                EditValue = If(value >= 0 AndAlso value < Properties.Items.Count, Properties.Items(value), Nothing)
            End Set
        End Property
        Public Property SelectedItem As Object
            Get
                Return If(SelectedIndex >= 0, EditValue, Nothing)
            End Get
            Set(value As Object)
                EditValue = value
            End Set
        End Property
        Protected Overrides Sub OnEditValueChanged()
            RefreshDisplay()
            MyBase.OnEditValueChanged()
            RaiseEvent SelectedIndexChanged(Me, EventArgs.Empty)
            RaiseEvent SelectedValueChanged(Me, EventArgs.Empty)
        End Sub
        Protected Overrides Sub OnButtonPressedDefault(button As EditorButton)
            If button.Kind = ButtonPredefines.Combo OrElse button.Kind = ButtonPredefines.DropDown Then ShowPopup()
        End Sub
        Public Sub ShowPopup()
            If Properties.ReadOnly Then Return
            Dim list As New ListBox() With {.Width = Math.Max(Width, 120), .IntegralHeight = False, .BorderStyle = Windows.Forms.BorderStyle.None, .Font = Font}
            For Each item In Properties.Items
                list.Items.Add(item)
            Next
            list.Height = Math.Min(Math.Max(1, Properties.Items.Count), Math.Max(1, Properties.DropDownRows)) * list.ItemHeight + 4
            list.SelectedIndex = SelectedIndex
            Dim dd As ToolStripDropDown = Nothing
            Dim choose = Sub()
                             If list.SelectedIndex >= 0 Then SetEditValue(list.SelectedItem, True)
                             dd.Close()
                         End Sub
            AddHandler list.MouseClick, Sub() choose()
            AddHandler list.KeyDown, Sub(s, e)
                                         If e.KeyCode = Keys.Enter Then choose()
                                     End Sub
            dd = ShowDropDown(list)
        End Sub
        ''' <summary>
        ''' ClosePopup has an empty body, so an open list stays until it closes on its own or an
        ''' item is chosen; in DevExpress it closes the drop-down.
        ''' </summary>
        Public Sub ClosePopup()
        End Sub
        Protected Overrides Sub OnKeyDown(e As KeyEventArgs)
            MyBase.OnKeyDown(e)
            If e.Handled OrElse Properties.Items.Count = 0 OrElse Properties.ReadOnly Then Return
            If e.KeyCode = Keys.Down AndAlso e.Alt Then
                ShowPopup() : e.Handled = True
            ElseIf e.KeyCode = Keys.Down Then
                SetEditValue(Properties.Items(Math.Min(SelectedIndex + 1, Properties.Items.Count - 1)), True) : e.Handled = True
            ElseIf e.KeyCode = Keys.Up Then
                SetEditValue(Properties.Items(Math.Max(SelectedIndex - 1, 0)), True) : e.Handled = True
            End If
        End Sub
    End Class

    ''' <summary>A date editor: EditValue is a Date (or Nothing); the drop-down shows a calendar.</summary>
    Public Class DateEdit
        Inherits ButtonEdit
        Protected Overrides Function CreateRepositoryItem() As RepositoryItem
            Return New RepositoryItemDateEdit()
        End Function
        <DesignerSerializationVisibility(DesignerSerializationVisibility.Content)>
        Public Shadows ReadOnly Property Properties As RepositoryItemDateEdit
            Get
                Return DirectCast(FProperties, RepositoryItemDateEdit)
            End Get
        End Property
        Public Property DateTime As Date
            Get
                Return If(TypeOf EditValue Is Date, CDate(EditValue), Date.MinValue)
            End Get
            Set(value As Date)
                EditValue = value
            End Set
        End Property
        Protected Overridable ReadOnly Property DefaultFormat As String
            Get
                Return "d"
            End Get
        End Property
        Protected Overrides Function ConvertEditValue(value As Object) As Object
            If value Is Nothing OrElse IsDBNull(value) Then Return Nothing
            If TypeOf value Is Date Then Return value
            If TypeOf value Is TimeSpan Then Return Date.Today.Add(DirectCast(value, TimeSpan))
            Dim s = Convert.ToString(value, CultureInfo.CurrentCulture).Trim()
            If s = "" Then Return Nothing
            Dim d As Date
            If Date.TryParse(s, CultureInfo.CurrentCulture, DateTimeStyles.AllowWhiteSpaces, d) OrElse Date.TryParse(s, CultureInfo.InvariantCulture, DateTimeStyles.AllowWhiteSpaces, d) Then Return d
            Return value
        End Function
        Public Overrides Function GetDisplayText(value As Object) As String
            If TypeOf value Is Date Then
                Dim fmt = Properties.DisplayFormat.FormatString
                If fmt = "" AndAlso Properties.Mask.EditMask <> "" AndAlso Properties.Mask.UseMaskAsDisplayFormat Then fmt = Properties.Mask.EditMask
                If fmt = "" Then fmt = DefaultFormat
                Return CDate(value).ToString(fmt, CultureInfo.CurrentCulture)
            End If
            Return MyBase.GetDisplayText(value)
        End Function
        Protected Overrides Sub PostTextFromTyping()
        End Sub
        Protected Overrides Sub PostText()
            If FText.ReadOnly Then Return
            If FText.Text.Trim() = "" Then
                SetEditValue(Nothing, True)
            Else
                Dim parsed = ConvertEditValue(FText.Text)
                If TypeOf parsed Is Date Then SetEditValue(parsed, True)
            End If
            RefreshDisplay()
        End Sub
        Protected Overrides Sub OnButtonPressedDefault(button As EditorButton)
            If button.Kind = ButtonPredefines.Combo OrElse button.Kind = ButtonPredefines.DropDown Then ShowPopup()
        End Sub
        Public Overridable Sub ShowPopup()
            If Properties.ReadOnly Then Return
            Dim cal As New MonthCalendar() With {.MaxSelectionCount = 1}
            If TypeOf EditValue Is Date Then cal.SetDate(CDate(EditValue))
            Dim dd As ToolStripDropDown = Nothing
            AddHandler cal.DateSelected, Sub(s, e)
                                             Dim old = If(TypeOf EditValue Is Date, CDate(EditValue), Date.Today)
                                             SetEditValue(e.Start.Date.Add(old.TimeOfDay), True)
                                             dd.Close()
                                         End Sub
            cal.Size = cal.PreferredSize
            dd = ShowDropDown(cal)
        End Sub
    End Class

    ''' <summary>A time editor: EditValue is a Date whose time part is edited; Up/Down step the hour or minute.</summary>
    Public Class TimeEdit
        Inherits DateEdit
        Protected Overrides Function CreateRepositoryItem() As RepositoryItem
            Return New RepositoryItemTimeEdit()
        End Function
        <DesignerSerializationVisibility(DesignerSerializationVisibility.Content)>
        Public Shadows ReadOnly Property Properties As RepositoryItemTimeEdit
            Get
                Return DirectCast(FProperties, RepositoryItemTimeEdit)
            End Get
        End Property
        Public Property Time As Date
            Get
                Return If(TypeOf EditValue Is Date, CDate(EditValue), Date.MinValue)
            End Get
            Set(value As Date)
                EditValue = value
            End Set
        End Property
        Protected Overrides ReadOnly Property DefaultFormat As String
            Get
                Return "T"
            End Get
        End Property
        Public Overrides Sub ShowPopup()
            If Properties.ReadOnly Then Return
            Dim picker As New DateTimePicker() With {.Format = DateTimePickerFormat.Time, .ShowUpDown = True, .Width = 120}
            If TypeOf EditValue Is Date AndAlso CDate(EditValue) >= picker.MinDate Then picker.Value = CDate(EditValue)
            AddHandler picker.ValueChanged, Sub() SetEditValue(Date.Today.Date.Add(picker.Value.TimeOfDay), True)
            ShowDropDown(picker)
        End Sub
        Protected Overrides Sub OnKeyDown(e As KeyEventArgs)
            If (e.KeyCode = Keys.Up OrElse e.KeyCode = Keys.Down) AndAlso Not Properties.ReadOnly Then
                PostText()
                Dim t = If(TypeOf EditValue Is Date, CDate(EditValue), Date.Today)
                Dim stepBy = If(e.Shift, TimeSpan.FromHours(1), TimeSpan.FromMinutes(1))
                SetEditValue(If(e.KeyCode = Keys.Up, t.Add(stepBy), t.Subtract(stepBy)), True)
                RefreshDisplay()
                e.Handled = True
                Return
            End If
            MyBase.OnKeyDown(e)
        End Sub
    End Class

    ''' <summary>A numeric editor: EditValue is a Decimal, stepped by its two spin buttons or Up/Down.</summary>
    Public Class SpinEdit
        Inherits ButtonEdit
        Private Shared ReadOnly UpButton As New EditorButton(ButtonPredefines.SpinUp)
        Private Shared ReadOnly DownButton As New EditorButton(ButtonPredefines.SpinDown)
        Public Sub New()
            EditValue = 0D
        End Sub
        Protected Overrides Function CreateRepositoryItem() As RepositoryItem
            Return New RepositoryItemSpinEdit()
        End Function
        <DesignerSerializationVisibility(DesignerSerializationVisibility.Content)>
        Public Shadows ReadOnly Property Properties As RepositoryItemSpinEdit
            Get
                Return DirectCast(FProperties, RepositoryItemSpinEdit)
            End Get
        End Property
        Protected Overrides Function VisibleButtons() As IEnumerable(Of EditorButton)
            Return {UpButton, DownButton}
        End Function
        Public Property Value As Decimal
            Get
                Return If(EditValue Is Nothing OrElse IsDBNull(EditValue), 0D, Convert.ToDecimal(EditValue))
            End Get
            Set(value As Decimal)
                EditValue = value
            End Set
        End Property
        Protected Overrides Function ConvertEditValue(value As Object) As Object
            If value Is Nothing OrElse IsDBNull(value) Then Return If(Properties.AllowNullInput = DefaultBoolean.True, Nothing, CObj(0D))
            Dim d As Decimal
            If TypeOf value Is String Then
                If Not Decimal.TryParse(DirectCast(value, String), NumberStyles.Number, CultureInfo.CurrentCulture, d) Then Return value
            Else
                Try
                    d = Convert.ToDecimal(value, CultureInfo.InvariantCulture)
                Catch ex As Exception When TypeOf ex Is FormatException OrElse TypeOf ex Is InvalidCastException OrElse TypeOf ex Is OverflowException
                    Return value
                End Try
            End If
            If Not Properties.IsFloatValue Then d = Decimal.Round(d)
            If Properties.MaxValue > Properties.MinValue Then d = Math.Min(Math.Max(d, Properties.MinValue), Properties.MaxValue)
            Return d
        End Function
        Public Overrides Function GetDisplayText(value As Object) As String
            If TypeOf value Is Decimal AndAlso Properties.DisplayFormat.FormatString = "" Then
                Dim m = Properties.Mask.EditMask
                If m <> "" AndAlso Properties.Mask.MaskType = Mask.MaskType.Numeric Then Return CDec(value).ToString(m, CultureInfo.CurrentCulture)
                Return CDec(value).ToString(If(Properties.IsFloatValue, "G", "0"), CultureInfo.CurrentCulture)
            End If
            Return MyBase.GetDisplayText(value)
        End Function
        Protected Overrides Sub PostTextFromTyping()
        End Sub
        Protected Overrides Sub PostText()
            If FText.ReadOnly Then Return
            Dim parsed = ConvertEditValue(FText.Text)
            If TypeOf parsed Is Decimal OrElse parsed Is Nothing Then SetEditValue(parsed, True)
            RefreshDisplay()
        End Sub
        Protected Overrides Sub OnButtonPressedDefault(button As EditorButton)
            If Properties.ReadOnly Then Return
            If button Is UpButton Then Spin(1) Else If button Is DownButton Then Spin(-1)
        End Sub
        Private Sub Spin(direction As Integer)
            PostText()
            SetEditValue(Value + direction * If(Properties.Increment = 0D, 1D, Properties.Increment), True)
            RefreshDisplay()
        End Sub
        Protected Overrides Sub OnKeyDown(e As KeyEventArgs)
            If (e.KeyCode = Keys.Up OrElse e.KeyCode = Keys.Down) AndAlso Not Properties.ReadOnly Then
                Spin(If(e.KeyCode = Keys.Up, 1, -1)) : e.Handled = True : Return
            End If
            MyBase.OnKeyDown(e)
        End Sub
    End Class

    ''' <summary>A multi-line text held in one line; the button opens a larger box to edit it.</summary>
    Public Class MemoExEdit
        Inherits ButtonEdit
        Protected Overrides Function CreateRepositoryItem() As RepositoryItem
            Return New RepositoryItemMemoExEdit()
        End Function
        <DesignerSerializationVisibility(DesignerSerializationVisibility.Content)>
        Public Shadows ReadOnly Property Properties As RepositoryItemMemoExEdit
            Get
                Return DirectCast(FProperties, RepositoryItemMemoExEdit)
            End Get
        End Property
        Protected Overrides Sub OnButtonPressedDefault(button As EditorButton)
            ShowPopup()
        End Sub
        Public Sub ShowPopup()
            Dim box As New TextBox() With {.Multiline = True, .ScrollBars = ScrollBars.Vertical, .AcceptsReturn = True, .Size = New Size(Math.Max(Width, 200), 120),
                .Text = Convert.ToString(EditValue), .ReadOnly = Properties.ReadOnly, .Font = Font}
            Dim dd = ShowDropDown(box)
            AddHandler dd.Closed, Sub() If Not box.ReadOnly Then SetEditValue(box.Text, True) : RefreshDisplay()
        End Sub
    End Class

    Public Class OpenLinkEventArgs
        Inherits EventArgs
        Public Sub New(editValue As Object)
            Me.EditValue = editValue
        End Sub
        Public Property EditValue As Object
        Public Property Handled As Boolean
    End Class
    Public Delegate Sub OpenLinkEventHandler(sender As Object, e As OpenLinkEventArgs)

    ''' <summary>A text editor shown as a link; clicking it raises OpenLink and then starts the link.</summary>
    Public Class HyperLinkEdit
        Inherits ButtonEdit
        Public Event OpenLink As OpenLinkEventHandler
        Public Sub New()
            FText.ForeColor = Color.Blue
            FText.Font = New Font(FText.Font, FontStyle.Underline)
            FText.Cursor = Cursors.Hand
            AddHandler FText.Click, Sub() If Properties.SingleClick Then ShowBrowser()
            AddHandler FText.DoubleClick, Sub() If Not Properties.SingleClick Then ShowBrowser()
        End Sub
        Protected Overrides Function CreateRepositoryItem() As RepositoryItem
            Return New RepositoryItemHyperLinkEdit()
        End Function
        <DesignerSerializationVisibility(DesignerSerializationVisibility.Content)>
        Public Shadows ReadOnly Property Properties As RepositoryItemHyperLinkEdit
            Get
                Return DirectCast(FProperties, RepositoryItemHyperLinkEdit)
            End Get
        End Property
        Public Overrides Function GetDisplayText(value As Object) As String
            If Not String.IsNullOrEmpty(Properties.Caption) Then Return Properties.Caption
            Return MyBase.GetDisplayText(value)
        End Function
        Public Sub ShowBrowser()
            Dim e As New OpenLinkEventArgs(EditValue)
            RaiseEvent OpenLink(Me, e)
            If Not e.Handled AndAlso e.EditValue IsNot Nothing AndAlso Convert.ToString(e.EditValue) <> "" Then
                Try
                    Process.Start(Convert.ToString(e.EditValue))
                Catch ex As Exception When TypeOf ex Is ComponentModel.Win32Exception OrElse TypeOf ex Is IO.FileNotFoundException OrElse TypeOf ex Is InvalidOperationException
                End Try
            End If
        End Sub
    End Class

    ''' <summary>A check box editor: EditValue is ValueChecked or ValueUnchecked.</summary>
    Public Class CheckEdit
        Inherits BaseEdit
        Private ReadOnly FCheck As New CheckBox()
        Public Event CheckedChanged As EventHandler
        Public Event CheckStateChanged As EventHandler
        Public Sub New()
            ' The box and its caption show the background of the container they sit on.
            SetStyle(ControlStyles.SupportsTransparentBackColor, True)
            BackColor = Color.Transparent
            FCheck.Dock = DockStyle.Fill
            FCheck.AutoSize = False
            ' Mono draws no caption in a box lower than its font: the box keeps the font's height and the editor clips it.
            AddHandler FCheck.FontChanged, Sub() FCheck.MinimumSize = New Size(0, FCheck.Font.Height)
            Controls.Add(FCheck)
            AddHandler FCheck.CheckStateChanged, AddressOf OnInnerChanged
            AddHandler FCheck.Click, Sub(s, e) OnClick(e)
            EditValue = Properties.ValueUnchecked
            OnPropertiesChanged()
        End Sub
        Protected Overrides Function CreateRepositoryItem() As RepositoryItem
            Return New RepositoryItemCheckEdit()
        End Function
        <DesignerSerializationVisibility(DesignerSerializationVisibility.Content)>
        Public Shadows ReadOnly Property Properties As RepositoryItemCheckEdit
            Get
                Return DirectCast(FProperties, RepositoryItemCheckEdit)
            End Get
        End Property
        Public Property Checked As Boolean
            Get
                Return CheckState = CheckState.Checked
            End Get
            Set(value As Boolean)
                EditValue = If(value, Properties.ValueChecked, Properties.ValueUnchecked)
            End Set
        End Property
        Public Property CheckState As CheckState
            Get
                Return Properties.StateOf(EditValue)
            End Get
            Set(value As CheckState)
                EditValue = Properties.ValueOf(value)
            End Set
        End Property
        Private Sub OnInnerChanged(sender As Object, e As EventArgs)
            If InternalUpdating Then Return
            If Properties.ReadOnly Then
                RefreshDisplay() : Return
            End If
            SetEditValue(Properties.ValueOf(FCheck.CheckState), True)
        End Sub
        Protected Overrides Sub OnEditValueChanged()
            MyBase.OnEditValueChanged()
            RaiseEvent CheckedChanged(Me, EventArgs.Empty)
            RaiseEvent CheckStateChanged(Me, EventArgs.Empty)
        End Sub
        Public Overrides Sub RefreshDisplay()
            If FCheck Is Nothing Then Return
            BeginInternalUpdate()
            Try
                FCheck.CheckState = CheckState
            Finally
                EndInternalUpdate()
            End Try
        End Sub
        Public Overrides Property Text As String
            Get
                Return Properties.Caption
            End Get
            Set(value As String)
                Properties.Caption = value
            End Set
        End Property
        Protected Friend Overrides Sub OnPropertiesChanged()
            If FCheck Is Nothing Then Return
            FCheck.Text = Properties.Caption
            FCheck.ThreeState = Properties.AllowGrayed
            FCheck.CheckAlign = If(Properties.GlyphAlignment = HorzAlignment.Far, ContentAlignment.MiddleRight, If(Properties.GlyphAlignment = HorzAlignment.Center, ContentAlignment.MiddleCenter, ContentAlignment.MiddleLeft))
            FCheck.AutoCheck = Not Properties.ReadOnly
            MyBase.OnPropertiesChanged()
        End Sub
        Public Overrides Function GetDisplayText(value As Object) As String
            Select Case Properties.StateOf(value)
                Case CheckState.Checked : Return If(Properties.DisplayValueChecked, "Checked")
                Case CheckState.Unchecked : Return If(Properties.DisplayValueUnchecked, "Unchecked")
                Case Else : Return If(Properties.DisplayValueGrayed, "")
            End Select
        End Function
    End Class

    ''' <summary>A progress bar editor: EditValue and Position are the bar's value.</summary>
    Public Class ProgressBarBaseControl
        Inherits BaseEdit
        Protected ReadOnly FBar As New ProgressBar()
        Public Sub New()
            FBar.Dock = DockStyle.Fill
            FBar.Style = ProgressBarStyle.Continuous
            Controls.Add(FBar)
            EditValue = 0
            OnPropertiesChanged()
        End Sub
        Protected Overrides Function CreateRepositoryItem() As RepositoryItem
            Return New RepositoryItemProgressBar()
        End Function
        <DesignerSerializationVisibility(DesignerSerializationVisibility.Content)>
        Public Shadows ReadOnly Property Properties As RepositoryItemProgressBar
            Get
                Return DirectCast(FProperties, RepositoryItemProgressBar)
            End Get
        End Property
        Public Property Position As Integer
            Get
                Return Convert.ToInt32(If(EditValue, 0))
            End Get
            Set(value As Integer)
                EditValue = value
            End Set
        End Property
        Protected Overrides Function ConvertEditValue(value As Object) As Object
            If value Is Nothing OrElse IsDBNull(value) Then Return Properties.Minimum
            Dim v = CInt(Convert.ToDouble(value, CultureInfo.InvariantCulture))
            Return Math.Min(Math.Max(v, Properties.Minimum), Math.Max(Properties.Minimum, Properties.Maximum))
        End Function
        Public Sub PerformStep()
            Position += Properties.Step
        End Sub
        Public Sub Increment(value As Integer)
            Position += value
        End Sub
        Public Sub Decrement(value As Integer)
            Position -= value
        End Sub
        Public Sub ResetProgress()
            Position = Properties.Minimum
        End Sub
        Public Overrides Sub RefreshDisplay()
            If FBar Is Nothing Then Return
            FBar.Minimum = Math.Min(Properties.Minimum, Properties.Maximum)
            FBar.Maximum = Math.Max(Properties.Minimum, Properties.Maximum)
            FBar.Value = Math.Min(Math.Max(Position, FBar.Minimum), FBar.Maximum)
            FBar.Refresh()
        End Sub
        Protected Friend Overrides Sub OnPropertiesChanged()
            If FBar Is Nothing Then Return
            MyBase.OnPropertiesChanged()
        End Sub
    End Class
    Public Class ProgressBarControl
        Inherits ProgressBarBaseControl
        ''' <summary>
        ''' ShowProgressInTaskBar is never read. DevExpress mirrors the bar's progress on the form's
        ''' taskbar button when it is set.
        ''' </summary>
        Public Property ShowProgressInTaskBar As Boolean
    End Class

    ''' <summary>A caption label: applies its Appearance and can show a line beside the text.</summary>
    Public Class LabelControl
        Inherits Label
        Private FAutoSizeMode As LabelAutoSizeMode = LabelAutoSizeMode.Default
        Public Sub New()
            AutoSize = True
            DesignerBindings.WatchBindings(Me)
            AddHandler Appearance.Changed, Sub() ApplyAppearance()
        End Sub
        Public ReadOnly Property Appearance As New AppearanceObject
        Public ReadOnly Property AppearanceHovered As New AppearanceObject
        Public ReadOnly Property AppearancePressed As New AppearanceObject
        Public ReadOnly Property AppearanceDisabled As New AppearanceObject
        ''' <summary>
        ''' ImageOptions, the hovered, pressed and disabled appearances and StyleController are
        ''' never read. The label therefore shows no image and does not change its look with its
        ''' state, unlike the DevExpress label.
        ''' </summary>
        Public ReadOnly Property ImageOptions As New LabelImageOptions
        Public ReadOnly Property LookAndFeel As New UserLookAndFeel(UserLookAndFeel.Default)
        Public Property StyleController As IStyleController
        ''' <summary>
        ''' With AllowHtmlString, the tags are stripped and the text is drawn plain through
        ''' DisplayText, while DevExpress renders formatting tags such as bold, italic and colour.
        ''' </summary>
        Public Property AllowHtmlString As Boolean
        Public Property ImageAlignToText As ImageAlignToText
        ''' <summary>
        ''' When LineVisible is set, only a horizontal line to the right of the text is drawn.
        ''' LineLocation, LineOrientation, LineStyle and ShowLineShadow are ignored, while
        ''' DevExpress places and styles the line from them.
        ''' </summary>
        Public Property LineVisible As Boolean
        Public Property LineLocation As LineLocation
        Public Property LineOrientation As LabelLineOrientation
        Public Property LineStyle As Drawing2D.DashStyle
        Public Property ShowLineShadow As Boolean
        Public Property AutoEllipsisText As Boolean
        Public Property ToolTip As String
        Public Property SuperTip As SuperToolTip
        Public Property ToolTipIconType As ToolTipIconType
        Public Property ToolTipTitle As String
        Public Property AllowHtmlTextInToolTip As DefaultBoolean
        Public Shadows Property AutoSizeMode As LabelAutoSizeMode
            Get
                Return FAutoSizeMode
            End Get
            Set(value As LabelAutoSizeMode)
                FAutoSizeMode = value
                AutoSize = value = LabelAutoSizeMode.Default OrElse value = LabelAutoSizeMode.Horizontal
            End Set
        End Property
        Private Sub ApplyAppearance()
            Appearance.ApplyTo(Me)
            Dim h = Appearance.TextOptions.HAlignment, v = Appearance.TextOptions.VAlignment
            Dim col = If(h = HorzAlignment.Center, 1, If(h = HorzAlignment.Far, 2, 0))
            Dim row = If(v = VertAlignment.Center, 1, If(v = VertAlignment.Bottom, 2, 0))
            TextAlign = CType(1 << (row * 4 + col), ContentAlignment)
        End Sub
        ''' <summary>Text without the HTML-like tags when AllowHtmlString is set.</summary>
        Public ReadOnly Property DisplayText As String
            Get
                Return If(AllowHtmlString, Text.StripHtml(), Text)
            End Get
        End Property
        Protected Overrides Sub OnPaint(e As PaintEventArgs)
            If AllowHtmlString Then
                TextRenderer.DrawText(e.Graphics, DisplayText, Font, ClientRectangle, ForeColor, TextFormatFlags.WordBreak)
            Else
                MyBase.OnPaint(e)
            End If
            If LineVisible Then
                Using pen As New Pen(Color.FromArgb(200, ForeColor))
                    Dim y = ClientSize.Height \ 2
                    Dim x = TextRenderer.MeasureText(DisplayText, Font).Width + 4
                    If x < ClientSize.Width Then e.Graphics.DrawLine(pen, x, y, ClientSize.Width, y)
                End Using
            End If
        End Sub
        Public Overrides Function GetPreferredSize(proposedSize As Size) As Size
            If FAutoSizeMode = LabelAutoSizeMode.Vertical Then
                Dim s = TextRenderer.MeasureText(DisplayText, Font, New Size(Width, Integer.MaxValue), TextFormatFlags.WordBreak)
                Return New Size(Width, s.Height + Padding.Vertical)
            End If
            If MaximumSize.Width > 0 Then Return TextRenderer.MeasureText(DisplayText, Font, New Size(MaximumSize.Width - Padding.Horizontal, Integer.MaxValue), TextFormatFlags.WordBreak) + New Size(Padding.Horizontal, Padding.Vertical)
            If AllowHtmlString Then Return TextRenderer.MeasureText(DisplayText, Font) + New Size(Padding.Horizontal, Padding.Vertical)
            Return MyBase.GetPreferredSize(proposedSize)
        End Function
    End Class

    Public Class LabelImageOptions
        Public Property Image As Image
        Public Property Alignment As ContentAlignment
    End Class

    Friend Module HtmlText
        <Runtime.CompilerServices.Extension>
        Friend Function StripHtml(text As String) As String
            If text Is Nothing Then Return ""
            Dim s = System.Text.RegularExpressions.Regex.Replace(text, "<br\s*/?>", Environment.NewLine, System.Text.RegularExpressions.RegexOptions.IgnoreCase)
            Return Net.WebUtility.HtmlDecode(System.Text.RegularExpressions.Regex.Replace(s, "<[^>]+>", ""))
        End Function
    End Module

    Public Class SimpleButtonImageOptions
        Friend Owner As SimpleButton
        Private FImage As Image
        Private FLocation As ImageLocation
        Public Property Image As Image
            Get
                Return FImage
            End Get
            Set(value As Image)
                FImage = value : Owner?.ApplyImage()
            End Set
        End Property
        Public Property Location As ImageLocation
            Get
                Return FLocation
            End Get
            Set(value As ImageLocation)
                FLocation = value : Owner?.ApplyImage()
            End Set
        End Property
        Public Property ImageToTextAlignment As ImageAlignToText
        Public Property ImageToTextIndent As Integer
        Public Property ImageList As Object
        Public Property ImageIndex As Integer = -1
    End Class

    Public Enum BaseButtonPaintStyle
        [Default]
        Light
        Strong
    End Enum

    ''' <summary>A push button that applies its Appearance and image options.</summary>
    Public Class SimpleButton
        Inherits Button
        Public Sub New()
            ImageOptions = New SimpleButtonImageOptions() With {.Owner = Me}
            AddHandler Appearance.Changed, Sub() ApplyAppearance()
            UseVisualStyleBackColor = True
        End Sub
        Public ReadOnly Property Appearance As New AppearanceObject
        Public ReadOnly Property AppearanceHovered As New AppearanceObject
        Public ReadOnly Property AppearancePressed As New AppearanceObject
        Public ReadOnly Property AppearanceDisabled As New AppearanceObject
        Public ReadOnly Property ImageOptions As SimpleButtonImageOptions
        Public ReadOnly Property LookAndFeel As New UserLookAndFeel(UserLookAndFeel.Default)
        Public Property StyleController As IStyleController
        Public Property PaintStyle As BaseButtonPaintStyle
        ''' <summary>
        ''' AllowFocus is never read, so the button still takes focus when it is False, unlike
        ''' DevExpress; PaintStyle and the hovered, pressed and disabled appearances are ignored as
        ''' well.
        ''' </summary>
        Public Property AllowFocus As Boolean = True
        Public Property ShowFocusRectangle As DefaultBoolean
        Public Property AllowHtmlDraw As DefaultBoolean
        Public Property ToolTip As String
        Public Property SuperTip As SuperToolTip
        Public Property ToolTipIconType As ToolTipIconType
        Public Property AutoWidthInLayoutControl As Boolean
        Public Property ToolTipTitle As String
        Public Property AllowHtmlTextInToolTip As DefaultBoolean
        Public Property ImageLocation As ImageLocation
            Get
                Return ImageOptions.Location
            End Get
            Set(value As ImageLocation)
                ImageOptions.Location = value
            End Set
        End Property
        ''' <summary>NoBorder draws the button flat without a frame.</summary>
        Public Property ButtonStyle As BorderStyles
            Get
                Return FButtonStyle
            End Get
            Set(value As BorderStyles)
                FButtonStyle = value
                FlatStyle = If(value = BorderStyles.NoBorder OrElse value = BorderStyles.Flat OrElse value = BorderStyles.UltraFlat OrElse value = BorderStyles.HotFlat, FlatStyle.Flat, FlatStyle.Standard)
                If value = BorderStyles.NoBorder Then FlatAppearance.BorderSize = 0
            End Set
        End Property
        Private FButtonStyle As BorderStyles
        Private Sub ApplyAppearance()
            If Appearance.HasFont Then Font = Appearance.Font
            If Not Appearance.ForeColor.IsEmpty Then ForeColor = Appearance.ForeColor
            If Not Appearance.BackColor.IsEmpty AndAlso Appearance.BackColor.A = 255 Then BackColor = Appearance.BackColor : UseVisualStyleBackColor = False
        End Sub
        ''' <summary>
        ''' Only MiddleCenter, TopCenter, MiddleRight and BottomCenter get their own layout. Every
        ''' other Location, the corners included, puts the image left of the text, and ImageList and
        ''' ImageIndex are never read; DevExpress places the image at the chosen spot.
        ''' </summary>
        Friend Sub ApplyImage()
            Image = ImageOptions.Image
            If Image Is Nothing Then Return
            Select Case ImageOptions.Location
                Case ImageLocation.MiddleCenter : TextImageRelation = TextImageRelation.Overlay : ImageAlign = ContentAlignment.MiddleCenter
                Case ImageLocation.TopCenter : TextImageRelation = TextImageRelation.ImageAboveText : ImageAlign = ContentAlignment.TopCenter
                Case ImageLocation.MiddleRight : TextImageRelation = TextImageRelation.TextBeforeImage : ImageAlign = ContentAlignment.MiddleRight
                Case ImageLocation.BottomCenter : TextImageRelation = TextImageRelation.TextAboveImage : ImageAlign = ContentAlignment.BottomCenter
                Case Else : TextImageRelation = TextImageRelation.ImageBeforeText : ImageAlign = ContentAlignment.MiddleLeft
            End Select
        End Sub
    End Class

    ''' <summary>A panel with a DevExpress-style border setting.</summary>
    Public Class PanelControl
        Inherits Panel
        Implements ISupportInitialize
        Public Sub BeginInit() Implements ISupportInitialize.BeginInit
            SuspendLayout()
        End Sub
        Public Sub EndInit() Implements ISupportInitialize.EndInit
            ResumeLayout()
        End Sub
        Private FBorderStyle As BorderStyles = BorderStyles.Default
        Public Sub New()
            MyBase.BorderStyle = Windows.Forms.BorderStyle.FixedSingle
            AddHandler Appearance.Changed, Sub() Appearance.ApplyTo(Me)
        End Sub
        Public ReadOnly Property Appearance As New AppearanceObject
        Public ReadOnly Property LookAndFeel As New UserLookAndFeel(UserLookAndFeel.Default)
        ''' <summary>
        ''' ContentImage is never drawn; DevExpress paints it inside the panel.
        ''' </summary>
        Public Property ContentImage As Image
        Public Shadows Property BorderStyle As BorderStyles
            Get
                Return FBorderStyle
            End Get
            Set(value As BorderStyles)
                FBorderStyle = value
                MyBase.BorderStyle = If(value = BorderStyles.NoBorder, Windows.Forms.BorderStyle.None, Windows.Forms.BorderStyle.FixedSingle)
            End Set
        End Property
    End Class

    ''' <summary>A captioned group box.</summary>
    Public Class GroupControl
        Inherits GroupBox
        Implements ISupportInitialize
        Public Sub BeginInit() Implements ISupportInitialize.BeginInit
            SuspendLayout()
        End Sub
        Public Sub EndInit() Implements ISupportInitialize.EndInit
            ResumeLayout()
        End Sub
        Public Sub New()
            AddHandler Appearance.Changed, Sub() Appearance.ApplyTo(Me)
        End Sub
        Public ReadOnly Property Appearance As New AppearanceObject
        Public ReadOnly Property AppearanceCaption As New AppearanceObject
        Public ReadOnly Property LookAndFeel As New UserLookAndFeel(UserLookAndFeel.Default)
        ''' <summary>
        ''' ShowCaption, AppearanceCaption, CaptionLocation and GroupStyle are never read, so the
        ''' group box always shows its text at the top; DevExpress hides the caption when
        ''' ShowCaption is False.
        ''' </summary>
        Public Property ShowCaption As Boolean = True
        Public Property CaptionLocation As Locations
        Public Property GroupStyle As Integer
    End Class

    ''' <summary>A list box with DevExpress appearance settings.</summary>
    Public Class ListBoxControl
        Inherits ListBox
        Implements ISupportInitialize
        Public Sub BeginInit() Implements ISupportInitialize.BeginInit
            SuspendLayout()
        End Sub
        Public Sub EndInit() Implements ISupportInitialize.EndInit
            ResumeLayout()
        End Sub
        Public Sub New()
            IntegralHeight = False
            AddHandler Appearance.Changed, Sub() Appearance.ApplyTo(Me)
        End Sub
        Public ReadOnly Property Appearance As New AppearanceObject
        Public ReadOnly Property LookAndFeel As New UserLookAndFeel(UserLookAndFeel.Default)
        Public Property StyleController As IStyleController
        ''' <summary>
        ''' HotTrackItems is never read; DevExpress highlights the item under the pointer when it is
        ''' set.
        ''' </summary>
        Public Property HotTrackItems As Boolean
    End Class

    ''' <summary>Message box arguments: owner, text, caption, the buttons' results, icon and default button.</summary>
    Public Class XtraMessageBoxArgs
        Public Event Showing As XtraMessageShowingEventHandler
        Public Event Closed As EventHandler
        Public Sub New()
        End Sub
        Public Sub New(owner As IWin32Window, text As String, caption As String, buttons As DialogResult(), icon As Icon, defaultButtonIndex As Integer)
            Me.Owner = owner : Me.Text = text : Me.Caption = caption : Me.Buttons = buttons : Me.Icon = icon : Me.DefaultButtonIndex = defaultButtonIndex
        End Sub
        Public Sub New(text As String, caption As String, buttons As DialogResult())
            Me.New(Nothing, text, caption, buttons, Nothing, 0)
        End Sub
        Public Property Owner As IWin32Window
        Public Property Text As String = ""
        Public Property Caption As String = ""
        Public Property Buttons As DialogResult() = {DialogResult.OK}
        Public Property Icon As Icon
        Public Property DefaultButtonIndex As Integer
        Public Property AllowHtmlText As DefaultBoolean
        Public Property LookAndFeel As UserLookAndFeel
        Public Property Tag As Object
        Public Property ImageOptions As Object
        Friend Sub RaiseShowing(e As XtraMessageShowingArgs)
            RaiseEvent Showing(Me, e)
        End Sub
        Friend Sub RaiseClosed()
            RaiseEvent Closed(Me, EventArgs.Empty)
        End Sub
    End Class

    Public Class XtraMessageShowingArgs
        Inherits EventArgs
        Public Sub New(form As XtraForm, buttons As Dictionary(Of DialogResult, SimpleButton), args As XtraMessageBoxArgs)
            Me.Form = form : Me.Buttons = buttons : Me.MessageBoxArgs = args
        End Sub
        Public ReadOnly Property Form As XtraForm
        Public ReadOnly Property Buttons As Dictionary(Of DialogResult, SimpleButton)
        Public ReadOnly Property MessageBoxArgs As XtraMessageBoxArgs
    End Class
    Public Delegate Sub XtraMessageShowingEventHandler(sender As Object, e As XtraMessageShowingArgs)

    ''' <summary>The form XtraMessageBox shows.</summary>
    Public Class XtraMessageBoxForm
        Inherits XtraForm
        Friend ReadOnly ButtonMap As New Dictionary(Of DialogResult, SimpleButton)
        Public ReadOnly MessageLabel As LabelControl
        Public Sub New(args As XtraMessageBoxArgs)
            Text = If(args.Caption, "")
            FormBorderStyle = FormBorderStyle.FixedDialog
            MinimizeBox = False : MaximizeBox = False : ShowInTaskbar = False
            StartPosition = If(args.Owner Is Nothing, FormStartPosition.CenterScreen, FormStartPosition.CenterParent)
            AutoSize = True : AutoSizeMode = AutoSizeMode.GrowAndShrink
            Padding = New Padding(12)
            Dim table As New TableLayoutPanel() With {.AutoSize = True, .ColumnCount = 2, .RowCount = 2, .Dock = DockStyle.Fill}
            If args.Icon IsNot Nothing Then
                table.Controls.Add(New PictureBox() With {.Image = args.Icon.ToBitmap(), .SizeMode = PictureBoxSizeMode.AutoSize, .Margin = New Padding(0, 0, 12, 0)}, 0, 0)
            End If
            MessageLabel = New LabelControl() With {.Text = If(args.Text, ""), .AllowHtmlString = args.AllowHtmlText = DefaultBoolean.True, .MaximumSize = New Size(520, 0), .Margin = New Padding(0, 4, 0, 16)}
            table.Controls.Add(MessageLabel, 1, 0)
            Dim flow As New FlowLayoutPanel() With {.AutoSize = True, .FlowDirection = FlowDirection.RightToLeft, .Dock = DockStyle.Fill, .WrapContents = False}
            Dim buttons = If(args.Buttons, {DialogResult.OK})
            For i = buttons.Length - 1 To 0 Step -1
                Dim result = buttons(i)
                Dim b As New SimpleButton() With {.Text = ButtonText(result), .DialogResult = result, .MinimumSize = New Size(80, 26), .AutoSize = True}
                ButtonMap(result) = b
                flow.Controls.Add(b)
                If i = Math.Max(0, Math.Min(args.DefaultButtonIndex, buttons.Length - 1)) Then AcceptButton = b : FDefaultButton = b
            Next
            If ButtonMap.ContainsKey(DialogResult.Cancel) Then
                CancelButton = ButtonMap(DialogResult.Cancel)
            ElseIf buttons.Length = 1 Then
                CancelButton = ButtonMap(buttons(0))
            End If
            table.Controls.Add(flow, 0, 1)
            table.SetColumnSpan(flow, 2)
            Controls.Add(table)
            KeyPreview = True
        End Sub
        Private FDefaultButton As SimpleButton
        Protected Overrides Sub OnShown(e As EventArgs)
            MyBase.OnShown(e)
            FDefaultButton?.Focus()
        End Sub
        Friend Shared Function ButtonText(result As DialogResult) As String
            Select Case result
                Case DialogResult.OK : Return "OK"
                Case DialogResult.Cancel : Return "Cancel"
                Case DialogResult.Abort : Return "Abort"
                Case DialogResult.Retry : Return "Retry"
                Case DialogResult.Ignore : Return "Ignore"
                Case DialogResult.Yes : Return "Yes"
                Case DialogResult.No : Return "No"
                Case Else : Return result.ToString()
            End Select
        End Function
        Protected Overrides Sub OnKeyDown(e As KeyEventArgs)
            MyBase.OnKeyDown(e)
            If e.Control AndAlso e.KeyCode = Keys.C Then
                Try
                    Clipboard.SetText(Text & Environment.NewLine & MessageLabel.DisplayText)
                Catch ex As Exception When TypeOf ex Is Runtime.InteropServices.ExternalException OrElse TypeOf ex Is Threading.ThreadStateException
                End Try
            End If
        End Sub
    End Class

    ''' <summary>Shows a message box and returns the button the user pressed.</summary>
    Public NotInheritable Class XtraMessageBox
        Private Sub New()
        End Sub
        ''' <summary>
        ''' The shared AllowHtmlText is never read, and only the args' own AllowHtmlText decides
        ''' whether tags are stripped; in DevExpress the shared setting turns HTML text on for
        ''' message boxes.
        ''' </summary>
        Public Shared Property AllowHtmlText As Boolean
        Public Shared Function Show(args As XtraMessageBoxArgs) As DialogResult
            Using form As New XtraMessageBoxForm(args)
                args.RaiseShowing(New XtraMessageShowingArgs(form, form.ButtonMap, args))
                Dim owner = args.Owner
                Dim ownerControl = TryCast(owner, Control)
                If ownerControl IsNot Nothing AndAlso (ownerControl.IsDisposed OrElse Not ownerControl.Visible) Then owner = Nothing
                Dim result = If(owner Is Nothing, form.ShowDialog(), form.ShowDialog(owner))
                args.RaiseClosed()
                If result = DialogResult.None Then result = If(args.Buttons IsNot Nothing AndAlso args.Buttons.Length > 0, args.Buttons(args.Buttons.Length - 1), DialogResult.Cancel)
                Return result
            End Using
        End Function
        Public Shared Function Show(text As String) As DialogResult
            Return Show(Nothing, text, "", MessageBoxButtons.OK, MessageBoxIcon.None, MessageBoxDefaultButton.Button1)
        End Function
        Public Shared Function Show(text As String, caption As String) As DialogResult
            Return Show(Nothing, text, caption, MessageBoxButtons.OK, MessageBoxIcon.None, MessageBoxDefaultButton.Button1)
        End Function
        Public Shared Function Show(text As String, caption As String, buttons As MessageBoxButtons) As DialogResult
            Return Show(Nothing, text, caption, buttons, MessageBoxIcon.None, MessageBoxDefaultButton.Button1)
        End Function
        Public Shared Function Show(text As String, caption As String, buttons As MessageBoxButtons, icon As MessageBoxIcon) As DialogResult
            Return Show(Nothing, text, caption, buttons, icon, MessageBoxDefaultButton.Button1)
        End Function
        Public Shared Function Show(text As String, caption As String, buttons As MessageBoxButtons, icon As MessageBoxIcon, defaultButton As MessageBoxDefaultButton) As DialogResult
            Return Show(Nothing, text, caption, buttons, icon, defaultButton)
        End Function
        Public Shared Function Show(owner As IWin32Window, text As String) As DialogResult
            Return Show(owner, text, "", MessageBoxButtons.OK, MessageBoxIcon.None, MessageBoxDefaultButton.Button1)
        End Function
        Public Shared Function Show(owner As IWin32Window, text As String, caption As String) As DialogResult
            Return Show(owner, text, caption, MessageBoxButtons.OK, MessageBoxIcon.None, MessageBoxDefaultButton.Button1)
        End Function
        Public Shared Function Show(owner As IWin32Window, text As String, caption As String, buttons As MessageBoxButtons) As DialogResult
            Return Show(owner, text, caption, buttons, MessageBoxIcon.None, MessageBoxDefaultButton.Button1)
        End Function
        Public Shared Function Show(owner As IWin32Window, text As String, caption As String, buttons As MessageBoxButtons, icon As MessageBoxIcon) As DialogResult
            Return Show(owner, text, caption, buttons, icon, MessageBoxDefaultButton.Button1)
        End Function
        Public Shared Function Show(owner As IWin32Window, text As String, caption As String, buttons As MessageBoxButtons, icon As MessageBoxIcon, defaultButton As MessageBoxDefaultButton) As DialogResult
            Return Show(New XtraMessageBoxArgs(owner, text, caption, ResultsOf(buttons), IconOf(icon), DefaultIndexOf(defaultButton)))
        End Function
        Public Shared Function ResultsOf(buttons As MessageBoxButtons) As DialogResult()
            Select Case buttons
                Case MessageBoxButtons.OKCancel : Return {DialogResult.OK, DialogResult.Cancel}
                Case MessageBoxButtons.AbortRetryIgnore : Return {DialogResult.Abort, DialogResult.Retry, DialogResult.Ignore}
                Case MessageBoxButtons.YesNoCancel : Return {DialogResult.Yes, DialogResult.No, DialogResult.Cancel}
                Case MessageBoxButtons.YesNo : Return {DialogResult.Yes, DialogResult.No}
                Case MessageBoxButtons.RetryCancel : Return {DialogResult.Retry, DialogResult.Cancel}
                Case Else : Return {DialogResult.OK}
            End Select
        End Function
        Public Shared Function IconOf(icon As MessageBoxIcon) As Icon
            Select Case icon
                Case MessageBoxIcon.Error : Return SystemIcons.Error
                Case MessageBoxIcon.Question : Return SystemIcons.Question
                Case MessageBoxIcon.Warning : Return SystemIcons.Warning
                Case MessageBoxIcon.Information : Return SystemIcons.Information
                Case Else : Return Nothing
            End Select
        End Function
        Private Shared Function DefaultIndexOf(defaultButton As MessageBoxDefaultButton) As Integer
            Select Case defaultButton
                Case MessageBoxDefaultButton.Button2 : Return 1
                Case MessageBoxDefaultButton.Button3 : Return 2
                Case Else : Return 0
            End Select
        End Function
    End Class

    Public Class NavigatorButton
        Private FVisible As Boolean = True, FEnabled As Boolean = True
        Friend Event Changed As EventHandler
        Friend ReadOnly Kind As String
        Friend Sub New(kind As String)
            Me.Kind = kind
        End Sub
        Public Property Visible As Boolean
            Get
                Return FVisible
            End Get
            Set(value As Boolean)
                FVisible = value : RaiseEvent Changed(Me, EventArgs.Empty)
            End Set
        End Property
        Public Property Enabled As Boolean
            Get
                Return FEnabled
            End Get
            Set(value As Boolean)
                FEnabled = value : RaiseEvent Changed(Me, EventArgs.Empty)
            End Set
        End Property
        Public Property Hint As String
        Public Property ImageIndex As Integer = -1
    End Class

    Public Class NavigatorButtons
        Public ReadOnly Property First As New NavigatorButton("|<")
        Public ReadOnly Property PrevPage As New NavigatorButton("<<")
        Public ReadOnly Property Prev As New NavigatorButton("<")
        Public ReadOnly Property [Next] As New NavigatorButton(">")
        Public ReadOnly Property NextPage As New NavigatorButton(">>")
        Public ReadOnly Property Last As New NavigatorButton(">|")
        Public ReadOnly Property Append As New NavigatorButton("+")
        Public ReadOnly Property Remove As New NavigatorButton("-")
        Public ReadOnly Property Edit As New NavigatorButton("Edit")
        Public ReadOnly Property EndEdit As New NavigatorButton("OK")
        Public ReadOnly Property CancelEdit As New NavigatorButton("Cancel")
        Public Function All() As NavigatorButton()
            Return {First, PrevPage, Prev, [Next], NextPage, Last, Append, Remove, Edit, EndEdit, CancelEdit}
        End Function
        ''' <summary>
        ''' ImageList and each button's ImageIndex are never read, so the buttons show their text
        ''' kinds instead of glyphs.
        ''' </summary>
        Public Property ImageList As Object
    End Class

    ''' <summary>What a ControlNavigator moves through.</summary>
    Public Interface INavigatableControl
        ReadOnly Property RecordCount As Integer
        ReadOnly Property Position As Integer
        Sub DoAction(kind As String)
        Event PositionChanged As EventHandler
    End Interface

    ''' <summary>Record buttons (first, previous, next, last, append, remove, ...) and a "Record n of m" text.</summary>
    Public Class ControlNavigator
        Inherits FlowLayoutPanel
        Private FTarget As INavigatableControl
        Private ReadOnly FInfo As New Label() With {.AutoSize = True, .Margin = New Padding(6, 6, 0, 0)}
        Public Sub New()
            WrapContents = False
            Height = 26
            For Each nb In Buttons.All()
                Dim captured = nb
                Dim b As New Button() With {.Text = nb.Kind, .Width = If(nb.Kind.Length > 2, 52, 28), .Height = 22, .Margin = New Padding(1), .Tag = nb, .FlatStyle = FlatStyle.Flat, .Visible = nb.Visible}
                AddHandler b.Click, Sub() FTarget?.DoAction(captured.Kind)
                AddHandler nb.Changed, Sub()
                                           b.Visible = captured.Visible
                                           b.Enabled = captured.Enabled
                                       End Sub
                Controls.Add(b)
            Next
            Buttons.PrevPage.Visible = False : Buttons.NextPage.Visible = False
            Controls.Add(FInfo)
        End Sub
        Public ReadOnly Property Buttons As New NavigatorButtons
        ''' <summary>
        ''' TextLocation only hides the text when it is None; otherwise the "Record n of m" label
        ''' always sits after the buttons, while DevExpress places it at the beginning, centre or
        ''' end as set. ShowToolTips and the buttons' Hint are never used.
        ''' </summary>
        Public Property TextLocation As NavigatorButtonsTextLocation = NavigatorButtonsTextLocation.End
        Public Property TextStringFormat As String = "Record {0} of {1}"
        Public Property ShowToolTips As Boolean
        Public Property AllowHtmlTextInToolTip As DefaultBoolean
        Public Property ToolTipIconType As ToolTipIconType
        Public Property NavigatableControl As INavigatableControl
            Get
                Return FTarget
            End Get
            Set(value As INavigatableControl)
                If FTarget IsNot Nothing Then RemoveHandler FTarget.PositionChanged, AddressOf UpdateText
                FTarget = value
                If FTarget IsNot Nothing Then AddHandler FTarget.PositionChanged, AddressOf UpdateText
                UpdateText(Me, EventArgs.Empty)
            End Set
        End Property
        Public Sub UpdateText(sender As Object, e As EventArgs)
            FInfo.Visible = TextLocation <> NavigatorButtonsTextLocation.None
            If FTarget Is Nothing Then FInfo.Text = "" : Return
            FInfo.Text = String.Format(If(TextStringFormat, "Record {0} of {1}"), FTarget.Position + 1, FTarget.RecordCount)
        End Sub
    End Class
End Namespace

Namespace XtraEditors.DXErrorProvider
    Public Enum ErrorType
        None
        [Default]
        Information
        Warning
        Critical
        User1
        User2
        User3
        User4
        User5
        User6
        User7
        User8
        User9
    End Enum

    ''' <summary>Shows error icons next to controls through a Windows Forms ErrorProvider.</summary>
    Public Class DXErrorProvider
        Inherits Component
        Private ReadOnly FProvider As New ErrorProvider() With {.BlinkStyle = ErrorBlinkStyle.NeverBlink}
        Private ReadOnly FErrors As New Dictionary(Of Control, String)
        Public Sub New()
        End Sub
        Public Sub New(container As IContainer)
            container?.Add(Me)
        End Sub
        Public Sub New(parentControl As ContainerControl)
            ContainerControl = parentControl
        End Sub
        Public Property ContainerControl As ContainerControl
            Get
                Return FProvider.ContainerControl
            End Get
            Set(value As ContainerControl)
                FProvider.ContainerControl = value
            End Set
        End Property
        Public Sub SetError(control As Control, errorText As String)
            SetError(control, errorText, ErrorType.Default)
        End Sub
        ''' <summary>
        ''' errorType is ignored and every error gets the same Windows Forms icon, while DevExpress
        ''' shows different icons for Information, Warning and Critical.
        ''' </summary>
        Public Sub SetError(control As Control, errorText As String, errorType As ErrorType)
            If String.IsNullOrEmpty(errorText) Then FErrors.Remove(control) Else FErrors(control) = errorText
            FProvider.SetError(control, errorText)
            Dim edit = TryCast(control, BaseEdit)
            If edit IsNot Nothing Then edit.ErrorText = errorText
        End Sub
        Public Function GetError(control As Control) As String
            Dim text As String = Nothing
            Return If(FErrors.TryGetValue(control, text), text, "")
        End Function
        Public ReadOnly Property HasErrors As Boolean
            Get
                Return FErrors.Count > 0
            End Get
        End Property
        Public Function GetControlsWithError() As IList(Of Control)
            Return FErrors.Keys.ToList()
        End Function
        Public Sub ClearErrors()
            For Each c In FErrors.Keys.ToList()
                SetError(c, "")
            Next
        End Sub
        Protected Overrides Sub Dispose(disposing As Boolean)
            If disposing Then FProvider.Dispose()
            MyBase.Dispose(disposing)
        End Sub
    End Class
End Namespace
