' Stands in for DevExpress WinForms XtraLayout: LayoutControl with groups, control items and label
' items. The control places each item's control at the item's designed place (stretched with the
' control), with the item's caption to its left or above it; groups draw a captioned frame.
Imports System.ComponentModel
Imports System.Collections.ObjectModel
Imports DevExpress.Utils
Imports DevExpress.LookAndFeel
Imports DevExpress.XtraEditors
Imports DevExpress.XtraLayout.Utils

Namespace XtraLayout.Utils
    Public Enum LayoutVisibility
        Always
        Never
        OnlyInCustomization
        OnlyInRuntime
    End Enum
    Public Enum InsertType
        Left
        Right
        Top
        Bottom
    End Enum
    <TypeConverter(GetType(ExpandableObjectConverter))>
    Public Structure Padding
        Public Sub New(all As Integer)
            Me.New(all, all, all, all)
        End Sub
        Public Sub New(left As Integer, right As Integer, top As Integer, bottom As Integer)
            Me.Left = left : Me.Right = right : Me.Top = top : Me.Bottom = bottom
        End Sub
        Public Property Left As Integer
        Public Property Right As Integer
        Public Property Top As Integer
        Public Property Bottom As Integer
        Public Property All As Integer
            Get
                Return If(Left = Right AndAlso Right = Top AndAlso Top = Bottom, Left, -1)
            End Get
            Set(value As Integer)
                Left = value : Right = value : Top = value : Bottom = value
            End Set
        End Property
        Public Shared ReadOnly Property Empty As Padding
            Get
                Return New Padding(0)
            End Get
        End Property
    End Structure
End Namespace

Namespace XtraLayout
    Public Enum TextAlignModeItem
        UseParentOptions
        AutoSize
        CustomSize
        AutoSizeInLayoutControl
    End Enum
    Public Enum TextAlignModeGroup
        UseParentOptions
        AlignLocal
        AlignWithChildren
        AutoSize
        CustomSize
    End Enum
    Public Enum SizeConstraintsType
        [Default]
        SupportHorzAlignment
        Custom
    End Enum

    Public Class BaseLayoutItemOptionsToolTip
        Public Property ToolTip As String
        Public Property ToolTipTitle As String
        Public Property ToolTipIconType As ToolTipIconType
        Public Property IconToolTip As String
        Public Property AllowHtmlString As DefaultBoolean
    End Class

    Public Class OptionsItemText
        Public Property TextToControlDistance As Integer = 5
        Public Property TextAlignMode As TextAlignModeGroup
    End Class

    ''' <summary>An element of a layout: its place and size in its group, caption and visibility.</summary>
    Public MustInherit Class BaseLayoutItem
        Inherits Component
        Implements ISupportInitialize
        Private FText As String = "", FVisibility As LayoutVisibility, FTextVisible As Boolean = True
        Private FOwner As LayoutControl
        Private FLocation As Point, FSize As Size
        Public Sub New()
            AddHandler AppearanceItemCaption.Changed, Sub() Changed()
        End Sub
        Public Property Name As String = ""
        Public Property CustomizationFormText As String = ""
        Public Property Parent As LayoutGroup
        Public Property Tag As Object
        Public Property AllowHotTrack As Boolean = True
        Public Property MinSize As Size
        Public Property MaxSize As Size
        Public Property SizeConstraintsType As SizeConstraintsType
        Public Property TextSize As Size
        Public Property TextLocation As Locations
        Public Property TextAlignMode As TextAlignModeItem
        Public Property TextToControlDistance As Integer = 5
        Public Property Padding As XtraLayout.Utils.Padding = New XtraLayout.Utils.Padding(2)
        Public Property Spacing As XtraLayout.Utils.Padding
        Public Property ShowInCustomizationForm As Boolean = True
        Public ReadOnly Property AppearanceItemCaption As New AppearanceObject
        Public ReadOnly Property OptionsToolTip As New BaseLayoutItemOptionsToolTip
        Public Property Location As Point
            Get
                Return FLocation
            End Get
            Set(value As Point)
                FLocation = value : Changed()
            End Set
        End Property
        Public Property Size As Size
            Get
                Return FSize
            End Get
            Set(value As Size)
                FSize = value : Changed()
            End Set
        End Property
        Public Property Width As Integer
            Get
                Return FSize.Width
            End Get
            Set(value As Integer)
                Size = New Size(value, FSize.Height)
            End Set
        End Property
        Public Property Height As Integer
            Get
                Return FSize.Height
            End Get
            Set(value As Integer)
                Size = New Size(FSize.Width, value)
            End Set
        End Property
        Public ReadOnly Property Bounds As Rectangle
            Get
                Return New Rectangle(FLocation, FSize)
            End Get
        End Property
        Public Property Text As String
            Get
                Return FText
            End Get
            Set(value As String)
                FText = If(value, "") : Changed()
            End Set
        End Property
        Public Property TextVisible As Boolean
            Get
                Return FTextVisible
            End Get
            Set(value As Boolean)
                FTextVisible = value : Changed()
            End Set
        End Property
        Public Property Visibility As LayoutVisibility
            Get
                Return FVisibility
            End Get
            Set(value As LayoutVisibility)
                FVisibility = value : Changed()
            End Set
        End Property
        ''' <summary>True when this item and every group above it are shown.</summary>
        Public ReadOnly Property Visible As Boolean
            Get
                Dim shown = FVisibility = LayoutVisibility.Always OrElse FVisibility = LayoutVisibility.OnlyInRuntime
                Return shown AndAlso (Parent Is Nothing OrElse Parent.Visible)
            End Get
        End Property
        Public Property Owner As LayoutControl
            Get
                If FOwner IsNot Nothing Then Return FOwner
                Return Parent?.Owner
            End Get
            Set(value As LayoutControl)
                FOwner = value
            End Set
        End Property
        Protected Sub Changed()
            Owner?.RequestLayout()
        End Sub
        Public Sub BeginInit() Implements ISupportInitialize.BeginInit
        End Sub
        Public Sub EndInit() Implements ISupportInitialize.EndInit
        End Sub
        Public Sub HideToCustomization()
            ' Only the visibility changes here. The item stays in its parent's Items and is not
            ' added to HiddenItems. DevExpress takes the item out of the layout and moves it to
            ' the hidden-items list of the customization form.
            Visibility = LayoutVisibility.Never
        End Sub
        Public Sub RestoreFromCustomization()
            Visibility = LayoutVisibility.Always
        End Sub
    End Class

    ''' <summary>An item that holds one control.</summary>
    Public Class LayoutControlItem
        Inherits BaseLayoutItem
        Private FControl As Control
        Public Sub New()
        End Sub
        Public Sub New(layout As LayoutControl, control As Control)
            Owner = layout
            Me.Control = control
        End Sub
        Public Property Control As Control
            Get
                Return FControl
            End Get
            Set(value As Control)
                FControl = value
                Dim lc = Owner
                If value IsNot Nothing AndAlso lc IsNot Nothing AndAlso value.Parent Is Nothing Then lc.Controls.Add(value)
                Changed()
            End Set
        End Property
        Public Property ControlAlignment As ContentAlignment
        Public Property ImageOptions As Object
        ''' <summary>
        ''' ContentVisible is stored but never read, so a False value does not hide the control
        ''' here. In DevExpress, setting it to False hides the item's control.
        ''' </summary>
        Public Property ContentVisible As Boolean = True
    End Class

    ''' <summary>An item that shows only its text.</summary>
    Public Class SimpleLabelItem
        Inherits BaseLayoutItem
    End Class

    Public Class LayoutGroupItemCollection
        Inherits Collection(Of BaseLayoutItem)
        Private ReadOnly FGroup As LayoutGroup
        Friend Sub New(group As LayoutGroup)
            FGroup = group
        End Sub
        Public Sub AddRange(items As BaseLayoutItem())
            For Each i In items
                Add(i)
            Next
        End Sub
        Protected Overrides Sub InsertItem(index As Integer, item As BaseLayoutItem)
            MyBase.InsertItem(index, item)
            item.Parent = FGroup
            FGroup.Owner?.RequestLayout()
        End Sub
        Protected Overrides Sub RemoveItem(index As Integer)
            Me(index).Parent = Nothing
            MyBase.RemoveItem(index)
            FGroup.Owner?.RequestLayout()
        End Sub
        Protected Overrides Sub ClearItems()
            For Each i In Me
                i.Parent = Nothing
            Next
            MyBase.ClearItems()
            FGroup.Owner?.RequestLayout()
        End Sub
    End Class

    ''' <summary>A group of items placed inside it; with a visible text it is framed and captioned.</summary>
    Public Class LayoutGroup
        Inherits BaseLayoutItem
        Public Sub New()
            Items = New LayoutGroupItemCollection(Me)
            Padding = New XtraLayout.Utils.Padding(9, 9, 9, 9)
        End Sub
        Public ReadOnly Property Items As LayoutGroupItemCollection
        Public ReadOnly Property OptionsItemText As New OptionsItemText
        Public ReadOnly Property AppearanceGroup As New AppearanceObject
        Public Property GroupBordersVisible As Boolean = True
        Public Property EnableIndentsWithoutBorders As DefaultBoolean
        Public Property ExpandButtonVisible As Boolean
        Public Property ExpandOnDoubleClick As Boolean
        Public Property HeaderButtonsLocation As GroupElementLocation
        Public ReadOnly Property CaptionImageOptions As New XtraEditors.LabelImageOptions
        ''' <summary>
        ''' Setting Expanded to False changes nothing in this stub: Arrange still places the group's
        ''' items and draws its frame. In DevExpress, a collapsed group shows only its caption.
        ''' </summary>
        Public Property Expanded As Boolean = True
        Public Property DefaultLayoutType As Integer
        Public Function AddItem() As LayoutControlItem
            Dim item As New LayoutControlItem()
            Items.Add(item)
            Return item
        End Function
        Public Function AddItem(text As String, control As Control) As LayoutControlItem
            Dim item As New LayoutControlItem() With {.Text = text}
            Items.Add(item)
            item.Control = control
            Dim bottom = Items.Where(Function(i) i IsNot item).Select(Function(i) i.Location.Y + i.Size.Height).DefaultIfEmpty(0).Max()
            item.Location = New Point(0, bottom)
            item.Size = New Size(Math.Max(Size.Width - Padding.Left - Padding.Right, 100), Math.Max(control.Height + 4, 24))
            Return item
        End Function
        ''' <summary>Adds a group beside an item of this group: the item gives up half its room on that side.</summary>
        Public Function AddGroup(text As String, baseItem As BaseLayoutItem, insertType As InsertType) As LayoutControlGroup
            Dim g As New LayoutControlGroup() With {.Text = text}
            Dim r = baseItem.Bounds
            Select Case insertType
                Case InsertType.Right
                    baseItem.Size = New Size(r.Width \ 2, r.Height) : g.Location = New Point(r.X + r.Width \ 2, r.Y) : g.Size = New Size(r.Width - r.Width \ 2, r.Height)
                Case InsertType.Left
                    baseItem.Location = New Point(r.X + r.Width \ 2, r.Y) : baseItem.Size = New Size(r.Width - r.Width \ 2, r.Height) : g.Location = r.Location : g.Size = New Size(r.Width \ 2, r.Height)
                Case InsertType.Bottom
                    baseItem.Size = New Size(r.Width, r.Height \ 2) : g.Location = New Point(r.X, r.Y + r.Height \ 2) : g.Size = New Size(r.Width, r.Height - r.Height \ 2)
                Case Else
                    baseItem.Location = New Point(r.X, r.Y + r.Height \ 2) : baseItem.Size = New Size(r.Width, r.Height - r.Height \ 2) : g.Location = r.Location : g.Size = New Size(r.Width, r.Height \ 2)
            End Select
            Items.Add(g)
            Return g
        End Function
        Public Function AddGroup(text As String) As LayoutControlGroup
            Dim g As New LayoutControlGroup() With {.Text = text}
            Items.Add(g)
            Return g
        End Function
        ''' <summary>Inner offset of the items: padding plus the caption when the frame is drawn.</summary>
        Friend Function ContentOffset(isRoot As Boolean, captionHeight As Integer) As Point
            If isRoot OrElse Not GroupBordersVisible Then Return New Point(If(isRoot, Padding.Left, 0), If(isRoot, Padding.Top, 0))
            Return New Point(Padding.Left, Padding.Top + If(TextVisible, captionHeight, 0))
        End Function
    End Class

    Public Class LayoutControlGroup
        Inherits LayoutGroup
    End Class

    Public Class LayoutAppearanceCollection
        Inherits AppearanceObject
        Public ReadOnly Property DisabledLayoutItem As New AppearanceObject
        Public ReadOnly Property DisabledLayoutGroupCaption As New AppearanceObject
        Public ReadOnly Property Control As New AppearanceObject
        Public ReadOnly Property ControlFocused As New AppearanceObject
        Public ReadOnly Property ControlReadOnly As New AppearanceObject
    End Class

    Public Class OptionsViewLayout
        Public Property UseDefaultDragAndDropRendering As Boolean
        Public Property AlwaysScrollActiveControlIntoView As Boolean
        Public Property DrawItemBorders As Boolean
        Public Property IsReadOnly As DevExpress.Utils.DefaultBoolean
    End Class

    ''' <summary>Places the controls of its items (Root and the groups under it) and draws group frames.</summary>
    Public Class LayoutControl
        Inherits ContainerControl
        Implements ISupportInitialize, IStyleController
        Private FRoot As LayoutControlGroup
        Private FInit As Integer
        Private ReadOnly FCaptions As New Dictionary(Of BaseLayoutItem, Label)
        Private ReadOnly FFrames As New List(Of KeyValuePair(Of Rectangle, LayoutGroup))
        Private FArranging As Boolean

        Public Sub New()
            SetStyle(ControlStyles.ResizeRedraw, True)
            AutoScroll = True
            Root = New LayoutControlGroup() With {.Name = "Root", .TextVisible = False}
        End Sub
        Public ReadOnly Property Appearance As New LayoutAppearanceCollection
        Private ReadOnly Property StyleAppearance As AppearanceObject Implements IStyleController.Appearance
            Get
                Return Appearance
            End Get
        End Property
        Public ReadOnly Property LookAndFeel As New UserLookAndFeel(UserLookAndFeel.Default) Implements IStyleController.LookAndFeel
        Public ReadOnly Property OptionsItemText As New OptionsItemText
        Public ReadOnly Property OptionsView As New OptionsViewLayout
        ''' <summary>
        ''' AllowCustomization is stored but has no effect in this stub: no customization menu or
        ''' form exists. In DevExpress it lets the user open the layout customization.
        ''' </summary>
        Public Property AllowCustomization As Boolean
        Public Property HiddenItems As New List(Of BaseLayoutItem)
        Public Property Root As LayoutControlGroup
            Get
                Return FRoot
            End Get
            Set(value As LayoutControlGroup)
                If FRoot IsNot Nothing Then FRoot.Owner = Nothing
                FRoot = value
                If value IsNot Nothing Then value.Owner = Me
                RequestLayout()
            End Set
        End Property
        ''' <summary>Takes an item (and, for a group, its items) out of the layout; its control stays in Controls.</summary>
        Public Sub Remove(item As BaseLayoutItem, Optional disposeItemAndControls As Boolean = False)
            If item Is Nothing Then Return
            item.Parent?.Items.Remove(item)
            RemoveCaption(item)
            If disposeItemAndControls Then
                TryCast(item, LayoutControlItem)?.Control?.Dispose()
                item.Dispose()
            End If
            RequestLayout()
        End Sub
        Public Sub Remove(item As BaseLayoutItem)
            Remove(item, False)
        End Sub
        Public Function GetItemByControl(control As Control) As LayoutControlItem
            Return AllItems(FRoot).OfType(Of LayoutControlItem)().FirstOrDefault(Function(i) i.Control Is control)
        End Function
        Public Function AddItem(text As String, control As Control) As LayoutControlItem
            Return FRoot.AddItem(text, control)
        End Function
        Private Iterator Function AllItems(group As LayoutGroup) As IEnumerable(Of BaseLayoutItem)
            If group Is Nothing Then Return
            For Each i In group.Items
                Yield i
                Dim g = TryCast(i, LayoutGroup)
                If g IsNot Nothing Then
                    For Each c In AllItems(g)
                        Yield c
                    Next
                End If
            Next
        End Function
        Private Sub RemoveCaption(item As BaseLayoutItem)
            Dim l As Label = Nothing
            If FCaptions.TryGetValue(item, l) Then
                FCaptions.Remove(item)
                Controls.Remove(l)
                l.Dispose()
            End If
            Dim g = TryCast(item, LayoutGroup)
            If g IsNot Nothing Then
                For Each i In g.Items
                    RemoveCaption(i)
                Next
            End If
        End Sub

        Public Sub BeginInit() Implements ISupportInitialize.BeginInit
            FInit += 1
        End Sub
        Public Sub EndInit() Implements ISupportInitialize.EndInit
            FInit -= 1
            RequestLayout()
        End Sub
        Public Sub BeginUpdate()
            BeginInit()
        End Sub
        Public Sub EndUpdate()
            EndInit()
        End Sub
        Friend Sub RequestLayout()
            If FInit > 0 OrElse FArranging Then Return
            PerformLayout()
            Invalidate()
        End Sub
        Protected Overrides Sub OnLayout(e As LayoutEventArgs)
            MyBase.OnLayout(e)
            ' A control on its way out (its parent already cleared) is not taken back in by its item.
            Dim affected = TryCast(e.AffectedComponent, Control)
            Dim leaving = e.AffectedProperty = "Parent" AndAlso affected IsNot Nothing AndAlso affected.Parent Is Nothing
            If FInit = 0 AndAlso Not leaving Then Arrange()
        End Sub

        Private ReadOnly Property CaptionHeight As Integer
            Get
                Return Font.Height + 6
            End Get
        End Property

        ''' <summary>Places every item: the root's designed size is stretched to the client area (never shrunk; scrolls instead).</summary>
        Public Sub Arrange()
            If FRoot Is Nothing OrElse FArranging Then Return
            FArranging = True
            Try
                FFrames.Clear()
                Dim design = FRoot.Size
                If design.Width <= 0 OrElse design.Height <= 0 Then design = ClientSize
                AutoScrollMinSize = design
                Dim area = ClientSize
                Dim sx = Math.Max(1.0, area.Width / Math.Max(1, design.Width))
                Dim sy = Math.Max(1.0, area.Height / Math.Max(1, design.Height))
                Dim origin = AutoScrollPosition
                ArrangeGroup(FRoot, New Rectangle(origin.X, origin.Y, CInt(design.Width * sx), CInt(design.Height * sy)), sx, sy, True, FRoot.Visible)
            Finally
                FArranging = False
            End Try
        End Sub
        Private Sub ArrangeGroup(group As LayoutGroup, bounds As Rectangle, sx As Double, sy As Double, isRoot As Boolean, shown As Boolean)
            If Not isRoot AndAlso group.GroupBordersVisible AndAlso shown Then FFrames.Add(New KeyValuePair(Of Rectangle, LayoutGroup)(bounds, group))
            Dim offset = group.ContentOffset(isRoot, CaptionHeight)
            For Each item In group.Items
                Dim r As New Rectangle(bounds.X + offset.X + CInt(item.Location.X * sx), bounds.Y + offset.Y + CInt(item.Location.Y * sy), CInt(item.Size.Width * sx), CInt(item.Size.Height * sy))
                ' Under Custom constraints only MaxSize clips the scaled rectangle, and MinSize is
                ' never applied. DevExpress keeps such an item at least MinSize as well.
                If item.SizeConstraintsType = SizeConstraintsType.Custom AndAlso item.MaxSize.Width > 0 Then r.Width = Math.Min(r.Width, item.MaxSize.Width)
                If item.SizeConstraintsType = SizeConstraintsType.Custom AndAlso item.MaxSize.Height > 0 Then r.Height = Math.Min(r.Height, item.MaxSize.Height)
                Dim itemShown = shown AndAlso (item.Visibility = Utils.LayoutVisibility.Always OrElse item.Visibility = Utils.LayoutVisibility.OnlyInRuntime)
                Dim sub_group = TryCast(item, LayoutGroup)
                If sub_group IsNot Nothing Then
                    ArrangeGroup(sub_group, r, sx, sy, False, itemShown)
                Else
                    ArrangeItem(item, r, itemShown)
                End If
            Next
        End Sub
        Private Sub ArrangeItem(item As BaseLayoutItem, r As Rectangle, shown As Boolean)
            r.Inflate(-2, -2)
            Dim ctl = TryCast(item, LayoutControlItem)?.Control
            Dim hasCaption = item.TextVisible AndAlso item.Text <> ""
            Dim caption = CaptionFor(item, hasCaption AndAlso shown)
            Dim ctlRect = r
            If caption IsNot Nothing AndAlso ctl IsNot Nothing Then
                If item.TextLocation = Locations.Top Then
                    Dim h = If(item.TextSize.Height > 0 AndAlso item.TextAlignMode = TextAlignModeItem.CustomSize, item.TextSize.Height, caption.PreferredHeight)
                    caption.Bounds = New Rectangle(r.X, r.Y, r.Width, h)
                    ctlRect = New Rectangle(r.X, r.Y + h + 2, r.Width, Math.Max(0, r.Height - h - 2))
                Else
                    Dim w = If(item.TextSize.Width > 0 AndAlso item.TextAlignMode = TextAlignModeItem.CustomSize, item.TextSize.Width, Math.Max(item.TextSize.Width, caption.PreferredWidth))
                    Dim gap = Math.Max(item.TextToControlDistance, 2)
                    caption.Bounds = New Rectangle(r.X, r.Y, w, r.Height)
                    ctlRect = New Rectangle(r.X + w + gap, r.Y, Math.Max(0, r.Width - w - gap), r.Height)
                End If
            ElseIf caption IsNot Nothing Then
                caption.Bounds = r
            End If
            If ctl IsNot Nothing AndAlso Not ctl.IsDisposed Then
                If ctl.Parent Is Nothing Then Controls.Add(ctl)
                If ctl.Parent Is Me Then
                    Dim edit = TryCast(ctl, TextEdit)
                    If edit IsNot Nothing AndAlso edit.Properties.AutoHeight AndAlso Not TypeOf ctl Is MemoExEdit Then
                        Dim h = Math.Min(ctlRect.Height, Math.Max(edit.Height, Font.Height + 8))
                        ctlRect = New Rectangle(ctlRect.X, ctlRect.Y + (ctlRect.Height - h) \ 2, ctlRect.Width, h)
                    End If
                    ctl.Bounds = ctlRect
                    ctl.Visible = shown
                End If
            End If
        End Sub
        Private Function CaptionFor(item As BaseLayoutItem, wanted As Boolean) As Label
            Dim l As Label = Nothing
            FCaptions.TryGetValue(item, l)
            If Not wanted Then
                If l IsNot Nothing Then l.Visible = False
                Return Nothing
            End If
            If l Is Nothing Then
                l = New Label() With {.AutoSize = False, .BackColor = Color.Transparent}
                FCaptions(item) = l
                Controls.Add(l)
            End If
            l.Text = item.Text
            l.TextAlign = If(item.TextLocation = Locations.Top, ContentAlignment.BottomLeft, ContentAlignment.MiddleLeft)
            If item.AppearanceItemCaption.Options.UseFont Then l.Font = item.AppearanceItemCaption.Font
            If Not item.AppearanceItemCaption.ForeColor.IsEmpty Then l.ForeColor = item.AppearanceItemCaption.ForeColor
            l.Visible = True
            Return l
        End Function

        Protected Overrides Sub OnPaint(e As PaintEventArgs)
            MyBase.OnPaint(e)
            Using pen As New Pen(Color.FromArgb(190, 198, 210))
                For Each frame In FFrames
                    Dim r = frame.Key
                    r.Inflate(-2, -2)
                    e.Graphics.DrawRectangle(pen, r.X, r.Y, r.Width - 1, r.Height - 1)
                    If frame.Value.TextVisible AndAlso frame.Value.Text <> "" Then
                        Dim f = If(frame.Value.AppearanceGroup.Options.UseFont, frame.Value.AppearanceGroup.Font, New Font(Font, FontStyle.Bold))
                        TextRenderer.DrawText(e.Graphics, frame.Value.Text, f, New Rectangle(r.X + 6, r.Y + 2, r.Width - 12, CaptionHeight - 2), ForeColor, TextFormatFlags.Left Or TextFormatFlags.VerticalCenter Or TextFormatFlags.EndEllipsis)
                        e.Graphics.DrawLine(pen, r.X, r.Y + CaptionHeight, r.Right - 1, r.Y + CaptionHeight)
                    End If
                Next
            End Using
        End Sub
        Protected Overrides Sub OnScroll(se As ScrollEventArgs)
            MyBase.OnScroll(se)
            Arrange()
            Invalidate()
        End Sub
    End Class
End Namespace
