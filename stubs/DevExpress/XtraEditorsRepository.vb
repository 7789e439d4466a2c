' Stands in for DevExpress WinForms XtraEditors settings: repository items (the Properties of each
' editor, also used by grid columns and bar edit items), editor buttons and their events, and masks.
Imports System.ComponentModel
Imports System.Collections.ObjectModel
Imports DevExpress.Utils
Imports DevExpress.LookAndFeel
Imports DevExpress.XtraEditors.Controls

Namespace XtraEditors.Controls
    Public Enum ButtonPredefines
        Glyph
        Close
        Right
        Left
        Up
        Down
        OK
        Plus
        Minus
        Redo
        Undo
        Ellipsis
        Delete
        Combo
        DropDown
        SpinUp
        SpinDown
        SpinRight
        SpinLeft
        Search
        Clear
        Separator
    End Enum
    Public Enum BorderStyles
        [Default]
        NoBorder
        Simple
        Flat
        HotFlat
        UltraFlat
        Style3D
        Office2003
    End Enum
    Public Enum TextEditStyles
        Standard
        DisableTextEditor
        HideTextEditor
    End Enum
    Public Enum EditValueChangedFiringMode
        [Default]
        Buffered
    End Enum
    Public Enum ShowDropDown
        SingleClick
        DoubleClick
        Never
    End Enum
    Public Enum SpinStyles
        Vertical
        Horizontal
    End Enum
    Public Enum ResizeMode
        [Default]
        FrameResize
        LiveResize
    End Enum
    Public Enum WeekNumberRule
        [Default]
        FirstDay
        FirstFullWeek
        FirstFourDayWeek
    End Enum
    Public Enum CheckStyles
        Standard
        Radio
        UserDefined
    End Enum
    Public Enum StyleIndeterminate
        Unchecked
        Inactive
        Grayed
    End Enum
    Public Enum ProgressViewStyle
        [Default]
        Broken
        Solid
    End Enum

    Public Class EditorButtonImageOptions
        Public Property Image As Image
        Public Property Location As ImageLocation
        Public Property ImageToTextAlignment As ImageAlignToText
    End Class

    ''' <summary>A button shown in a ButtonEdit.</summary>
    Public Class EditorButton
        Public Event Changed As EventHandler
        Private FVisible As Boolean = True, FEnabled As Boolean = True, FCaption As String = ""
        Public Sub New()
            Me.New(ButtonPredefines.Ellipsis)
        End Sub
        Public Sub New(kind As ButtonPredefines)
            Me.Kind = kind
        End Sub
        Public Sub New(kind As ButtonPredefines, caption As String, width As Integer, enabled As Boolean, visible As Boolean, isLeft As Boolean,
                       imageOptions As EditorButtonImageOptions, shortcut As KeyShortcut, appearance As AppearanceObject, appearanceHovered As AppearanceObject,
                       appearancePressed As AppearanceObject, appearanceDisabled As AppearanceObject, toolTip As String, tag As Object,
                       superTip As SuperToolTip, toolTipAnchor As ToolTipAnchor)
            Me.Kind = kind : FCaption = If(caption, "") : Me.Width = width : FEnabled = enabled : FVisible = visible : Me.IsLeft = isLeft
            If imageOptions IsNot Nothing Then Me.ImageOptions = imageOptions
            Me.Shortcut = shortcut : Me.ToolTip = toolTip : Me.Tag = tag : Me.SuperTip = superTip : Me.ToolTipAnchor = toolTipAnchor
            If appearance IsNot Nothing Then Me.Appearance = appearance
        End Sub
        Public Sub New(kind As ButtonPredefines, caption As String, width As Integer, enabled As Boolean, visible As Boolean, isLeft As Boolean,
                       imageLocation As ImageLocation, image As Image, shortcut As KeyShortcut, appearance As AppearanceObject, toolTip As String, tag As Object,
                       superTip As SuperToolTip, enableImageTransparency As Boolean)
            Me.New(kind, caption, width, enabled, visible, isLeft, New EditorButtonImageOptions() With {.Image = image, .Location = imageLocation}, shortcut, appearance, Nothing, Nothing, Nothing, toolTip, tag, superTip, ToolTipAnchor.Default)
        End Sub
        ''' <summary>
        ''' In this stub, only Caption, Visible and Enabled raise Changed. Setting Kind, Width or
        ''' the other plain properties here raises nothing, while in DevExpress changing Kind or
        ''' Width also raises the button's Changed event.
        ''' </summary>
        Public Property Kind As ButtonPredefines
        Public Property Width As Integer = -1
        Public Property IsLeft As Boolean
        Public Property IsDefaultButton As Boolean
        Public Property ImageOptions As New EditorButtonImageOptions
        Public Property Shortcut As KeyShortcut
        Public Property Appearance As AppearanceObject = New AppearanceObject
        Public Property ToolTip As String
        Public Property Tag As Object
        Public Property SuperTip As SuperToolTip
        Public Property ToolTipAnchor As ToolTipAnchor
        Public Property Caption As String
            Get
                Return FCaption
            End Get
            Set(value As String)
                FCaption = value : RaiseEvent Changed(Me, EventArgs.Empty)
            End Set
        End Property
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
        Public ReadOnly Property Index As Integer
            Get
                Return If(Collection Is Nothing, -1, Collection.IndexOf(Me))
            End Get
        End Property
        Friend Collection As EditorButtonCollection
    End Class

    Public Class EditorButtonCollection
        Inherits Collection(Of EditorButton)
        Public Event CollectionChanged As EventHandler
        Public Sub AddRange(buttons As EditorButton())
            For Each b In buttons
                Add(b)
            Next
        End Sub
        Protected Overrides Sub InsertItem(index As Integer, item As EditorButton)
            MyBase.InsertItem(index, item)
            item.Collection = Me
            AddHandler item.Changed, AddressOf OnChanged
            OnChanged(Me, EventArgs.Empty)
        End Sub
        Protected Overrides Sub RemoveItem(index As Integer)
            RemoveHandler Me(index).Changed, AddressOf OnChanged
            MyBase.RemoveItem(index)
            OnChanged(Me, EventArgs.Empty)
        End Sub
        Protected Overrides Sub ClearItems()
            For Each b In Me
                RemoveHandler b.Changed, AddressOf OnChanged
            Next
            MyBase.ClearItems()
            OnChanged(Me, EventArgs.Empty)
        End Sub
        Protected Overrides Sub SetItem(index As Integer, item As EditorButton)
            MyBase.SetItem(index, item)
            OnChanged(Me, EventArgs.Empty)
        End Sub
        Private Sub OnChanged(sender As Object, e As EventArgs)
            RaiseEvent CollectionChanged(Me, e)
        End Sub
        Public Sub Assign(source As EditorButtonCollection)
            Clear()
            For Each b In source
                Add(b)
            Next
        End Sub
    End Class

    Public Class ButtonPressedEventArgs
        Inherits EventArgs
        Public Sub New(button As EditorButton)
            Me.Button = button
        End Sub
        Public ReadOnly Property Button As EditorButton
    End Class
    Public Delegate Sub ButtonPressedEventHandler(sender As Object, e As ButtonPressedEventArgs)

    Public Class ComboBoxItemCollection
        Inherits Collection(Of Object)
        Public Event CollectionChanged As EventHandler
        Public Sub AddRange(items As Object())
            For Each i In items
                Add(i)
            Next
        End Sub
        Public Sub AddRange(items As ICollection)
            For Each i In items
                Add(i)
            Next
        End Sub
        ''' <summary>
        ''' Empty in this stub, so every Add in a batch still raises CollectionChanged at once. In
        ''' DevExpress, BeginUpdate holds back change notifications until the matching EndUpdate.
        ''' </summary>
        Public Sub BeginUpdate()
        End Sub
        ''' <summary>
        ''' Empty here as well, so ending a batch raises no extra notice. Each change has already
        ''' been reported by InsertItem, RemoveItem or ClearItems.
        ''' </summary>
        Public Sub EndUpdate()
        End Sub
        Protected Overrides Sub InsertItem(index As Integer, item As Object)
            MyBase.InsertItem(index, item)
            RaiseEvent CollectionChanged(Me, EventArgs.Empty)
        End Sub
        Protected Overrides Sub RemoveItem(index As Integer)
            MyBase.RemoveItem(index)
            RaiseEvent CollectionChanged(Me, EventArgs.Empty)
        End Sub
        Protected Overrides Sub ClearItems()
            MyBase.ClearItems()
            RaiseEvent CollectionChanged(Me, EventArgs.Empty)
        End Sub
    End Class
End Namespace

Namespace XtraEditors.Mask
    Public Enum MaskType
        None
        DateTime
        DateTimeAdvancingCaret
        Numeric
        RegEx
        Regular
        Simple
        Custom
        TimeSpan
    End Enum
    Public Enum AutoCompleteType
        [Default]
        None
        Strong
        Optimistic
    End Enum

    Public Class MaskProperties
        Public Property MaskType As MaskType
        Public Property EditMask As String = ""
        Public Property UseMaskAsDisplayFormat As Boolean
        Public Property AutoComplete As AutoCompleteType
        Public Property BeepOnError As Boolean
        Public Property IgnoreMaskBlank As Boolean = True
        Public Property SaveLiteral As Boolean = True
        Public Property ShowPlaceHolders As Boolean = True
        Public Property PlaceHolder As Char = "_"c
        Public Property Culture As Globalization.CultureInfo
        ''' <summary>True when text could still grow into a match of the regular expression (checked on whole text or a prefix of it).</summary>
        Public Shared Function IsPartialMatch(pattern As String, text As String) As Boolean
            Try
                If System.Text.RegularExpressions.Regex.IsMatch(text, "^(?:" & pattern & ")$") Then Return True
                ' A typed prefix is accepted when some completion of it is matched by a bounded probe.
                For Each probe In {"0", "00", "000", "0000", "a", "aa"}
                    If System.Text.RegularExpressions.Regex.IsMatch(text & probe, "^(?:" & pattern & ")$") Then Return True
                Next
                Return False
            Catch ex As ArgumentException
                Return True
            End Try
        End Function
    End Class

    ''' <summary>Mask settings given as key/value pairs ("mask", "MaskManagerType", ...).</summary>
    Public Class MaskSettings
        Private ReadOnly FValues As New Dictionary(Of String, Object)(StringComparer.OrdinalIgnoreCase)
        Friend Owner As MaskProperties
        Public Sub [Set](key As String, value As Object)
            FValues(key) = value
            If Owner Is Nothing Then Return
            If String.Equals(key, "mask", StringComparison.OrdinalIgnoreCase) Then Owner.EditMask = Convert.ToString(value)
            If String.Equals(key, "MaskManagerType", StringComparison.OrdinalIgnoreCase) AndAlso TypeOf value Is Type AndAlso DirectCast(value, Type).Name.StartsWith("Numeric") Then Owner.MaskType = MaskType.Numeric
        End Sub
        Public Function [Get](key As String) As Object
            Dim v As Object = Nothing
            Return If(FValues.TryGetValue(key, v), v, Nothing)
        End Function
        Public Property MaskExpression As String
            Get
                Return Convert.ToString([Get]("mask"))
            End Get
            Set(value As String)
                [Set]("mask", value)
            End Set
        End Property
    End Class
End Namespace

Namespace XtraEditors.Repository
    Public Enum ExportMode
        [Default]
        Value
        DisplayText
    End Enum

    ''' <summary>
    ''' Settings of an editor. An editor owns one as its Properties; a grid column or a bar edit item
    ''' names one and makes editors from it (CreateEditor).
    ''' </summary>
    Public Class RepositoryItem
        Inherits Component
        Implements ISupportInitialize
        Private FOwner As BaseEdit
        Private FReadOnly As Boolean
        Private FBorderStyle As BorderStyles
        Private FInit As Integer
        Public Event EditValueChanged As EventHandler
        Public Event PropertiesChanged As EventHandler
        Public Sub New()
            AddHandler Appearance.Changed, Sub() OnChanged()
        End Sub
        Friend Sub SetOwner(owner As BaseEdit)
            FOwner = owner
        End Sub
        Public ReadOnly Property OwnerEdit As BaseEdit
            Get
                Return FOwner
            End Get
        End Property
        Public Property Name As String = ""
        Public ReadOnly Property Appearance As New AppearanceObject
        Public ReadOnly Property AppearanceReadOnly As New AppearanceObject
        Public ReadOnly Property AppearanceFocused As New AppearanceObject
        Public ReadOnly Property AppearanceDisabled As New AppearanceObject
        Public ReadOnly Property AppearanceDropDown As New AppearanceObject
        Public ReadOnly Property LookAndFeel As New UserLookAndFeel(UserLookAndFeel.Default)
        Public ReadOnly Property DisplayFormat As New FormatInfo
        Public ReadOnly Property EditFormat As New FormatInfo
        Public Property AutoHeight As Boolean = True
        Public Property NullText As String = ""
        Public Property AllowFocused As Boolean = True
        Public Property EditValueChangedFiringMode As EditValueChangedFiringMode
        Public Property EditValueChangedDelay As Integer
        Public Property ExportMode As ExportMode
        Public Property AccessibleName As String
        Public Property AccessibleRole As AccessibleRole
        Public Property Tag As Object
        Public Property [ReadOnly] As Boolean
            Get
                Return FReadOnly
            End Get
            Set(value As Boolean)
                FReadOnly = value : OnChanged()
            End Set
        End Property
        Public Property BorderStyle As BorderStyles
            Get
                Return FBorderStyle
            End Get
            Set(value As BorderStyles)
                FBorderStyle = value : OnChanged()
            End Set
        End Property
        Public Overridable ReadOnly Property EditorTypeName As String
            Get
                Return "BaseEdit"
            End Get
        End Property
        ''' <summary>Tells the owning editor and listeners that a setting changed.</summary>
        Protected Sub OnChanged()
            If FInit > 0 Then Return
            FOwner?.OnPropertiesChanged()
            RaiseEvent PropertiesChanged(Me, EventArgs.Empty)
        End Sub
        Friend Sub RaiseEditValueChanged(sender As Object, e As EventArgs)
            RaiseEvent EditValueChanged(sender, e)
        End Sub
        ''' <summary>Makes a new editor that uses a copy of these settings and reports back through this item's events.</summary>
        Public Overridable Function CreateEditor() As BaseEdit
            Return New TextEdit()
        End Function
        Public Overridable Sub Assign(item As RepositoryItem)
            If item Is Nothing Then Return
            ' Copies only the read-only flag, border style, AutoHeight, NullText, Appearance and
            ' the display format string. The DevExpress Assign copies the item's full settings,
            ' including the other appearances, EditFormat and LookAndFeel.
            FReadOnly = item.ReadOnly : FBorderStyle = item.BorderStyle : AutoHeight = item.AutoHeight : NullText = item.NullText
            Appearance.Assign(item.Appearance)
            DisplayFormat.FormatString = item.DisplayFormat.FormatString
        End Sub
        Public Function GetDisplayText(value As Object) As String
            Using editor = CreateEditor()
                editor.Properties.Assign(Me)
                Return editor.GetDisplayText(editor.GetConvertedValue(value))
            End Using
        End Function
        Public Sub BeginInit() Implements ISupportInitialize.BeginInit
            FInit += 1
        End Sub
        Public Sub EndInit() Implements ISupportInitialize.EndInit
            FInit -= 1
            If FInit = 0 Then OnChanged()
        End Sub
        Public Sub BeginUpdate()
            BeginInit()
        End Sub
        Public Sub EndUpdate()
            EndInit()
        End Sub
    End Class

    Public Class RepositoryItemTextEdit
        Inherits RepositoryItem
        Private FPasswordChar As Char, FUseSystemPasswordChar As Boolean, FMaxLength As Integer, FCasing As CharacterCasing
        Public Sub New()
            MaskSettings.Owner = Mask
        End Sub
        Public ReadOnly Property Mask As New Mask.MaskProperties
        Public ReadOnly Property MaskSettings As New Mask.MaskSettings
        Public Property ValidateOnEnterKey As Boolean
        Public Property NullValuePrompt As String
        Public Property NullValuePromptShowForEmptyValue As Boolean
        Public Property HideSelection As Boolean = True
        Public Property AllowNullInput As DefaultBoolean
        Public Property PasswordChar As Char
            Get
                Return FPasswordChar
            End Get
            Set(value As Char)
                FPasswordChar = value : OnChanged()
            End Set
        End Property
        Public Property UseSystemPasswordChar As Boolean
            Get
                Return FUseSystemPasswordChar
            End Get
            Set(value As Boolean)
                FUseSystemPasswordChar = value : OnChanged()
            End Set
        End Property
        Public Property MaxLength As Integer
            Get
                Return FMaxLength
            End Get
            Set(value As Integer)
                FMaxLength = value : OnChanged()
            End Set
        End Property
        Public Property CharacterCasing As CharacterCasing
            Get
                Return FCasing
            End Get
            Set(value As CharacterCasing)
                FCasing = value : OnChanged()
            End Set
        End Property
        Public Overrides Function CreateEditor() As BaseEdit
            Return Link(New TextEdit())
        End Function
        ''' <summary>Copies these settings to a new editor and forwards its value changes to this item.</summary>
        Protected Function Link(editor As BaseEdit) As BaseEdit
            editor.Properties.Assign(Me)
            AddHandler editor.EditValueChanged, Sub(s, e) RaiseEditValueChanged(s, e)
            Return editor
        End Function
        Public Overrides Sub Assign(item As RepositoryItem)
            MyBase.Assign(item)
            Dim t = TryCast(item, RepositoryItemTextEdit)
            If t Is Nothing Then Return
            FPasswordChar = t.PasswordChar : FUseSystemPasswordChar = t.UseSystemPasswordChar : FMaxLength = t.MaxLength : FCasing = t.CharacterCasing
            Mask.MaskType = t.Mask.MaskType : Mask.EditMask = t.Mask.EditMask : Mask.UseMaskAsDisplayFormat = t.Mask.UseMaskAsDisplayFormat
            OnChanged()
        End Sub
    End Class

    Public Class RepositoryItemButtonEdit
        Inherits RepositoryItemTextEdit
        Private FStyle As TextEditStyles
        Public Event ButtonClick As ButtonPressedEventHandler
        Public Event ButtonPressed As ButtonPressedEventHandler
        Public ReadOnly Property Buttons As New EditorButtonCollection
        Public Property TextEditStyle As TextEditStyles
            Get
                Return FStyle
            End Get
            Set(value As TextEditStyles)
                FStyle = value : OnChanged()
            End Set
        End Property
        Public Property ButtonsStyle As BorderStyles
        Friend Sub RaiseButtonClick(sender As Object, e As ButtonPressedEventArgs)
            RaiseEvent ButtonClick(sender, e)
        End Sub
        Friend Sub RaiseButtonPressed(sender As Object, e As ButtonPressedEventArgs)
            RaiseEvent ButtonPressed(sender, e)
        End Sub
        Public Overrides Function CreateEditor() As BaseEdit
            Return LinkButtons(New ButtonEdit())
        End Function
        ''' <summary>Like Link, and the new editor's button presses are raised on this item.</summary>
        Protected Function LinkButtons(editor As ButtonEdit) As ButtonEdit
            Link(editor)
            AddHandler editor.ButtonClick, Sub(s, e) RaiseButtonClick(s, e)
            AddHandler editor.ButtonPressed, Sub(s, e) RaiseButtonPressed(s, e)
            Return editor
        End Function
        Public Overrides Sub Assign(item As RepositoryItem)
            Dim b = TryCast(item, RepositoryItemButtonEdit)
            If b IsNot Nothing Then
                FStyle = b.TextEditStyle
                If b.Buttons.Count > 0 Then Buttons.Assign(b.Buttons)
            End If
            MyBase.Assign(item)
        End Sub
    End Class

    Public Class RepositoryItemComboBox
        Inherits RepositoryItemButtonEdit
        Public Sub New()
            Buttons.Add(New EditorButton(ButtonPredefines.Combo))
        End Sub
        Public ReadOnly Property Items As New ComboBoxItemCollection
        Public Property DropDownRows As Integer = 7
        Public Property Sorted As Boolean
        Public Property ShowDropDown As ShowDropDown
        Public Property ImmediatePopup As Boolean
        Public Property CycleOnDblClick As Boolean = True
        Public Property HighlightedItemStyle As Integer
        Public Overrides Function CreateEditor() As BaseEdit
            Return LinkButtons(New ComboBoxEdit())
        End Function
        Public Overrides Sub Assign(item As RepositoryItem)
            Dim c = TryCast(item, RepositoryItemComboBox)
            If c IsNot Nothing AndAlso Not ReferenceEquals(c, Me) Then
                Items.Clear()
                For Each i In c.Items
                    Items.Add(i)
                Next
                DropDownRows = c.DropDownRows
            End If
            MyBase.Assign(item)
        End Sub
    End Class

    Public Class RepositoryItemDateEdit
        Inherits RepositoryItemButtonEdit
        Public Sub New()
            Buttons.Add(New EditorButton(ButtonPredefines.Combo))
        End Sub
        Public ReadOnly Property CalendarTimeProperties As RepositoryItemTimeEdit
            Get
                If FCalendarTime Is Nothing Then FCalendarTime = New RepositoryItemTimeEdit()
                Return FCalendarTime
            End Get
        End Property
        Private FCalendarTime As RepositoryItemTimeEdit
        Public ReadOnly Property VistaTimeProperties As RepositoryItemTimeEdit
            Get
                Return CalendarTimeProperties
            End Get
        End Property
        Public Property MinValue As Date
        Public Property MaxValue As Date
        Public Property ShowToday As Boolean = True
        Public Property ShowDropDown As ShowDropDown
        Public Property PopupResizeMode As ResizeMode
        Public Property ShowClear As Boolean = True
        Public Property WeekNumberRule As WeekNumberRule
        Public Property VistaDisplayMode As DefaultBoolean
        Public Property VistaEditTime As DefaultBoolean
        Public Property CalendarView As Integer
        Public Property ShowWeekNumbers As Boolean
        Public ReadOnly Property AppearanceWeekNumber As New AppearanceObject
        Public ReadOnly Property AppearanceDropDownHeader As New AppearanceObject
        Public ReadOnly Property AppearanceDropDownHeaderHighlight As New AppearanceObject
        Public ReadOnly Property AppearanceDropDownHighlight As New AppearanceObject
        Public Overrides Function CreateEditor() As BaseEdit
            Return LinkButtons(New DateEdit())
        End Function
    End Class

    Public Class RepositoryItemTimeEdit
        Inherits RepositoryItemDateEdit
        Public Property TimeEditStyle As Integer
        Public Property SpinStyle As SpinStyles
        Public Property TimeFormat As Integer
        Public Property HourFormat As Integer
        Public Overrides Function CreateEditor() As BaseEdit
            Return LinkButtons(New TimeEdit())
        End Function
    End Class

    Public Class RepositoryItemSpinEdit
        Inherits RepositoryItemButtonEdit
        Public Property IsFloatValue As Boolean = True
        Public Property MinValue As Decimal
        Public Property MaxValue As Decimal
        Public Property Increment As Decimal = 1D
        Public Property SpinStyle As SpinStyles
        Public Overrides Function CreateEditor() As BaseEdit
            Return LinkButtons(New SpinEdit())
        End Function
        Public Overrides Sub Assign(item As RepositoryItem)
            Dim s = TryCast(item, RepositoryItemSpinEdit)
            If s IsNot Nothing Then
                IsFloatValue = s.IsFloatValue : MinValue = s.MinValue : MaxValue = s.MaxValue : Increment = s.Increment
            End If
            MyBase.Assign(item)
        End Sub
    End Class

    Public Class RepositoryItemMemoExEdit
        Inherits RepositoryItemButtonEdit
        Public Property ShowIcon As Boolean = True
        Public Property PopupFormSize As Size
        Public Property ScrollBars As ScrollBars
        Public Overrides Function CreateEditor() As BaseEdit
            Return LinkButtons(New MemoExEdit())
        End Function
    End Class

    Public Class RepositoryItemHyperLinkEdit
        Inherits RepositoryItemButtonEdit
        Public Property Caption As String = ""
        Public Property SingleClick As Boolean
        Public Property LinkColor As Color = Color.Blue
        Public Property BrowserWindowStyle As ProcessWindowStyle
        Public Overrides Function CreateEditor() As BaseEdit
            Return LinkButtons(New HyperLinkEdit())
        End Function
    End Class

    Public Class RepositoryItemCheckEdit
        Inherits RepositoryItem
        Private FCaption As String = "", FAllowGrayed As Boolean, FGlyph As HorzAlignment
        Public Property ValueChecked As Object = True
        Public Property ValueUnchecked As Object = False
        Public Property ValueGrayed As Object
        Public Property DisplayValueChecked As String
        Public Property DisplayValueUnchecked As String
        Public Property DisplayValueGrayed As String
        Public Property CheckStyle As CheckStyles
        Public Property NullStyle As StyleIndeterminate
        Public Property Caption As String
            Get
                Return FCaption
            End Get
            Set(value As String)
                FCaption = If(value, "") : OnChanged()
            End Set
        End Property
        Public Property AllowGrayed As Boolean
            Get
                Return FAllowGrayed
            End Get
            Set(value As Boolean)
                FAllowGrayed = value : OnChanged()
            End Set
        End Property
        Public Property GlyphAlignment As HorzAlignment
            Get
                Return FGlyph
            End Get
            Set(value As HorzAlignment)
                FGlyph = value : OnChanged()
            End Set
        End Property
        ''' <summary>The check state a value stands for (compared as values, or as text).</summary>
        Public Function StateOf(value As Object) As CheckState
            If Matches(value, ValueChecked) Then Return CheckState.Checked
            If Matches(value, ValueUnchecked) Then Return CheckState.Unchecked
            Return If(AllowGrayed, CheckState.Indeterminate, CheckState.Unchecked)
        End Function
        Public Function ValueOf(state As CheckState) As Object
            Select Case state
                Case CheckState.Checked : Return ValueChecked
                Case CheckState.Unchecked : Return ValueUnchecked
                Case Else : Return ValueGrayed
            End Select
        End Function
        Private Shared Function Matches(value As Object, expected As Object) As Boolean
            If value Is Nothing OrElse IsDBNull(value) Then Return expected Is Nothing OrElse IsDBNull(expected)
            If expected Is Nothing OrElse IsDBNull(expected) Then Return False
            If Object.Equals(value, expected) Then Return True
            Return String.Equals(Convert.ToString(value, Globalization.CultureInfo.InvariantCulture), Convert.ToString(expected, Globalization.CultureInfo.InvariantCulture), StringComparison.OrdinalIgnoreCase)
        End Function
        Public Overrides Function CreateEditor() As BaseEdit
            Dim editor As New CheckEdit()
            editor.Properties.Assign(Me)
            AddHandler editor.EditValueChanged, Sub(s, e) RaiseEditValueChanged(s, e)
            Return editor
        End Function
        Public Overrides Sub Assign(item As RepositoryItem)
            MyBase.Assign(item)
            Dim c = TryCast(item, RepositoryItemCheckEdit)
            If c Is Nothing Then Return
            ValueChecked = c.ValueChecked : ValueUnchecked = c.ValueUnchecked : ValueGrayed = c.ValueGrayed
            DisplayValueChecked = c.DisplayValueChecked : DisplayValueUnchecked = c.DisplayValueUnchecked
            FCaption = c.Caption : FAllowGrayed = c.AllowGrayed : FGlyph = c.GlyphAlignment
            OnChanged()
        End Sub
    End Class

    Public Class RepositoryItemProgressBar
        Inherits RepositoryItem
        Private FMin As Integer, FMax As Integer = 100
        Public Property [Step] As Integer = 10
        Public Property ShowTitle As Boolean
        Public Property PercentView As Boolean = True
        Public Property ProgressViewStyle As ProgressViewStyle
        Public Property Minimum As Integer
            Get
                Return FMin
            End Get
            Set(value As Integer)
                FMin = value : OnChanged()
            End Set
        End Property
        Public Property Maximum As Integer
            Get
                Return FMax
            End Get
            Set(value As Integer)
                FMax = value : OnChanged()
            End Set
        End Property
        Public Overrides Function CreateEditor() As BaseEdit
            Dim editor As New ProgressBarControl()
            ' Only Minimum and Maximum reach the new editor in this stub. DevExpress CreateEditor
            ' gives the editor all of this item's settings, so Step, PercentView, ShowTitle and
            ' the appearances would also carry over there.
            editor.Properties.Minimum = Minimum : editor.Properties.Maximum = Maximum
            Return editor
        End Function
    End Class

    Public Class RepositoryItemCollection
        Inherits Collection(Of RepositoryItem)
        Public Sub AddRange(items As RepositoryItem())
            For Each i In items
                If Not Contains(i) Then Add(i)
            Next
        End Sub
    End Class
End Namespace
