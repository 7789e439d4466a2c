' Stands in for DevExpress WinForms XtraBars: bar items (button, edit, gallery), item links, the
' Ribbon (pages, groups, status bar) and the dock manager. The ribbon is a TabControl with one tab
' per page; each group is a ToolStrip with its caption below; the status bar is a ToolStrip.
Imports System.ComponentModel
Imports System.Collections.ObjectModel
Imports DevExpress.Utils
Imports DevExpress.XtraBars.Ribbon
Imports DevExpress.XtraEditors
Imports DevExpress.XtraEditors.Repository

Namespace XtraBars
    Public Enum BarItemVisibility
        Always
        Never
        OnlyInCustomizing
        OnlyInRuntime
    End Enum

    Public Class ItemClickEventArgs
        Inherits EventArgs
        Public Sub New(item As BarItem, link As BarItemLink)
            Me.Item = item : Me.Link = link
        End Sub
        Public ReadOnly Property Item As BarItem
        Public ReadOnly Property Link As BarItemLink
    End Class
    Public Delegate Sub ItemClickEventHandler(sender As Object, e As ItemClickEventArgs)

    Public Class BarItemAppearance
        Public ReadOnly Property Normal As New AppearanceObject
        Public ReadOnly Property Hovered As New AppearanceObject
        Public ReadOnly Property Pressed As New AppearanceObject
        Public ReadOnly Property Disabled As New AppearanceObject
    End Class

    Public Class BarItemImageOptions
        Friend Owner As BarItem
        Private FImage As Image, FLarge As Image
        Public Property Image As Image
            Get
                Return FImage
            End Get
            Set(value As Image)
                FImage = value : Owner?.NotifyChanged()
            End Set
        End Property
        Public Property LargeImage As Image
            Get
                Return FLarge
            End Get
            Set(value As Image)
                FLarge = value : Owner?.NotifyChanged()
            End Set
        End Property
        ''' <summary>
        ''' ImageIndex and LargeImageIndex are never read, and only Image and LargeImage reach the
        ''' tool strip item; DevExpress takes the glyph from the image list at these indexes.
        ''' </summary>
        Public Property ImageIndex As Integer = -1
        Public Property LargeImageIndex As Integer = -1
    End Class

    ''' <summary>A command of a bar or ribbon; each place it is shown is one of its Links.</summary>
    Public Class BarItem
        Inherits Component
        Private FCaption As String = "", FHint As String = "", FEnabled As Boolean = True, FVisibility As BarItemVisibility = BarItemVisibility.Always
        Private FLargeWidth As Integer, FStyle As RibbonItemStyles
        Friend ReadOnly FLinks As New List(Of BarItemLink)
        Public Event ItemClick As ItemClickEventHandler
        Public Event ItemPress As ItemClickEventHandler
        Public Sub New()
            ImageOptions = New BarItemImageOptions() With {.Owner = Me}
            AddHandler ItemAppearance.Normal.Changed, Sub() NotifyChanged()
        End Sub
        Public Property Id As Integer
        Public Property Name As String = ""
        Public Property Tag As Object
        ''' <summary>
        ''' SuperTip is only stored and no tooltip shows it; DevExpress shows a super tooltip when
        ''' the pointer rests on the item's link.
        ''' </summary>
        Public Property SuperTip As SuperToolTip
        ''' <summary>
        ''' ItemShortcut is never read, so pressing the key does not click the item; in DevExpress,
        ''' a BarShortcut set here raises ItemClick.
        ''' </summary>
        Public Property ItemShortcut As Object
        Public Property PaintStyle As Integer
        Public ReadOnly Property ImageOptions As BarItemImageOptions
        Public ReadOnly Property ItemAppearance As New BarItemAppearance
        Public ReadOnly Property ItemInMenuAppearance As New BarItemAppearance
        Public Property Ribbon As RibbonControl
        Public ReadOnly Property Links As IList(Of BarItemLink)
            Get
                Return FLinks.AsReadOnly()
            End Get
        End Property
        Public Property Caption As String
            Get
                Return FCaption
            End Get
            Set(value As String)
                FCaption = If(value, "") : NotifyChanged()
            End Set
        End Property
        Public Property Hint As String
            Get
                Return FHint
            End Get
            Set(value As String)
                FHint = If(value, "") : NotifyChanged()
            End Set
        End Property
        Public Property Enabled As Boolean
            Get
                Return FEnabled
            End Get
            Set(value As Boolean)
                FEnabled = value : NotifyChanged()
            End Set
        End Property
        Public Property Visibility As BarItemVisibility
            Get
                Return FVisibility
            End Get
            Set(value As BarItemVisibility)
                FVisibility = value : NotifyChanged()
            End Set
        End Property
        Public Property RibbonStyle As RibbonItemStyles
            Get
                Return FStyle
            End Get
            Set(value As RibbonItemStyles)
                FStyle = value : NotifyChanged()
            End Set
        End Property
        Public Property LargeWidth As Integer
            Get
                Return FLargeWidth
            End Get
            Set(value As Integer)
                FLargeWidth = value : NotifyChanged()
            End Set
        End Property
        Public ReadOnly Property IsShown As Boolean
            Get
                Return FVisibility = BarItemVisibility.Always OrElse FVisibility = BarItemVisibility.OnlyInRuntime
            End Get
        End Property
        Friend Sub NotifyChanged()
            For Each l In FLinks.ToArray()
                l.Refresh()
            Next
        End Sub
        ''' <summary>Raises ItemClick as a click on the item does (only when it is enabled).</summary>
        Public Sub PerformClick()
            PerformClick(If(FLinks.Count > 0, FLinks(0), Nothing))
        End Sub
        Public Sub PerformClick(link As BarItemLink)
            If Not FEnabled Then Return
            Dim e As New ItemClickEventArgs(Me, link)
            RaiseEvent ItemPress(Me, e)
            RaiseEvent ItemClick(Me, e)
            Ribbon?.RaiseItemClick(Me, e)
        End Sub
        ''' <summary>Makes the tool strip item that shows a link of this item.</summary>
        Friend Overridable Function CreateUi(link As BarItemLink, large As Boolean) As ToolStripItem
            Dim b As New ToolStripButton() With {.Tag = link}
            AddHandler b.Click, Sub() PerformClick(link)
            Return b
        End Function
        Friend Overridable Sub RefreshUi(ui As ToolStripItem, large As Boolean)
            ui.Text = FCaption
            ui.ToolTipText = If(FHint <> "", FHint, FCaption)
            ui.Enabled = FEnabled
            Dim img = If(large AndAlso ImageOptions.LargeImage IsNot Nothing, ImageOptions.LargeImage, If(ImageOptions.Image, ImageOptions.LargeImage))
            ui.Image = img
            ui.DisplayStyle = If(img Is Nothing, ToolStripItemDisplayStyle.Text, ToolStripItemDisplayStyle.ImageAndText)
            ui.ImageScaling = ToolStripItemImageScaling.None
            If ItemAppearance.Normal.Options.UseFont Then ui.Font = ItemAppearance.Normal.Font
            If large Then
                ui.TextImageRelation = TextImageRelation.ImageAboveText
                ui.AutoSize = FLargeWidth <= 0
                If FLargeWidth > 0 Then ui.Size = New Size(FLargeWidth, Math.Max(56, If(img?.Height, 16) + ui.Font.Height * 2 + 8))
            Else
                ui.TextImageRelation = TextImageRelation.ImageBeforeText
            End If
        End Sub
    End Class

    Public Class BarButtonItem
        Inherits BarItem
        Public Sub New()
        End Sub
        Public Sub New(manager As Object, caption As String)
            Me.Caption = caption
        End Sub
        ''' <summary>
        ''' ButtonStyle and Down are only stored. A click never toggles Down and the button is never
        ''' drawn pressed, while in DevExpress a check-style button flips Down on each click.
        ''' </summary>
        Public Property ButtonStyle As Integer
        Public Property Down As Boolean
        Public Property AllowAllUp As Boolean
        Public Property ActAsDropDown As Boolean
    End Class

    Public Class RibbonGalleryBarItem
        Inherits BarItem
        ''' <summary>
        ''' Gallery is a plain list that nothing shows, so the item appears as an ordinary button.
        ''' The DevExpress item holds a gallery object whose groups of images are drawn in the
        ''' ribbon.
        ''' </summary>
        Public ReadOnly Property Gallery As New List(Of Object)
    End Class

    ''' <summary>A bar item that shows an editor made from Edit; EditValue is shared by all its links.</summary>
    Public Class BarEditItem
        Inherits BarItem
        Private FEditValue As Object, FEdit As RepositoryItem
        Private FEditWidth As Integer = 120
        Public Event EditValueChanged As EventHandler
        Public Event ShownEditor As ItemClickEventHandler
        Public Property Edit As RepositoryItem
            Get
                Return FEdit
            End Get
            Set(value As RepositoryItem)
                FEdit = value
                For Each l In FLinks.ToArray()
                    l.Owner?.RebuildUi()
                Next
            End Set
        End Property
        Public Property EditWidth As Integer
            Get
                Return FEditWidth
            End Get
            Set(value As Integer)
                FEditWidth = value : NotifyChanged()
            End Set
        End Property
        ''' <summary>
        ''' EditHeight is never read, and the host's height comes from the editor's font alone;
        ''' DevExpress sizes the editor from this value when it is set.
        ''' </summary>
        Public Property EditHeight As Integer
        Public Property EditValue As Object
            Get
                Return FEditValue
            End Get
            Set(value As Object)
                If Object.Equals(FEditValue, value) Then Return
                FEditValue = value
                NotifyChanged()
                RaiseEvent EditValueChanged(Me, EventArgs.Empty)
            End Set
        End Property
        Friend Overrides Function CreateUi(link As BarItemLink, large As Boolean) As ToolStripItem
            Dim editor = If(FEdit?.CreateEditor(), New TextEdit())
            editor.EditValue = FEditValue
            AddHandler editor.EditValueChanged, Sub() EditValue = editor.EditValue
            Return New ToolStripControlHost(editor) With {.Tag = link, .AutoSize = False}
        End Function
        Friend Overrides Sub RefreshUi(ui As ToolStripItem, large As Boolean)
            Dim host = DirectCast(ui, ToolStripControlHost)
            Dim editor = DirectCast(host.Control, BaseEdit)
            If Not Object.Equals(editor.EditValue, FEditValue) Then editor.EditValue = FEditValue
            host.Enabled = Enabled
            host.ToolTipText = If(Hint <> "", Hint, Caption)
            host.Size = New Size(FEditWidth, Math.Max(22, editor.Font.Height + 8))
        End Sub
    End Class

    ''' <summary>One place where an item is shown; it can be hidden on its own.</summary>
    Public Class BarItemLink
        Private FVisible As Boolean = True
        Friend Ui As ToolStripItem
        Friend CaptionUi As ToolStripLabel
        Friend Owner As BarItemLinkCollection
        Friend Sub New(item As BarItem, beginGroup As Boolean)
            Me.Item = item : Me.BeginGroup = beginGroup
        End Sub
        Public ReadOnly Property Item As BarItem
        Public Property BeginGroup As Boolean
        Public Property Caption As String
            Get
                Return Item.Caption
            End Get
            Set(value As String)
                Item.Caption = value
            End Set
        End Property
        Public Property Visible As Boolean
            Get
                Return FVisible
            End Get
            Set(value As Boolean)
                FVisible = value : Refresh()
            End Set
        End Property
        ''' <summary>True if the link is shown (link visible and item visibility allows it).</summary>
        Public ReadOnly Property CanVisible As Boolean
            Get
                Return FVisible AndAlso Item.IsShown
            End Get
        End Property
        Friend Sub Refresh()
            If Ui Is Nothing Then Return
            Dim large = Owner IsNot Nothing AndAlso Owner.Large AndAlso (Item.RibbonStyle And RibbonItemStyles.Large) <> 0
            Item.RefreshUi(Ui, large)
            Ui.Visible = CanVisible
            ' Mono lays the strip out as the item shows, before its group widens for it: a second layout places it.
            Ui.Owner?.PerformLayout()
            If CaptionUi IsNot Nothing Then
                CaptionUi.Text = Item.Caption
                CaptionUi.Visible = CanVisible
            End If
        End Sub
        Public Sub Focus()
            Ui?.Select()
        End Sub
    End Class

    ''' <summary>The links of a ribbon group or status bar; changing it rebuilds the owner's strip.</summary>
    Public Class BarItemLinkCollection
        Implements IEnumerable(Of BarItemLink)
        Private ReadOnly FLinks As New List(Of BarItemLink)
        Private FStrip As ToolStrip
        Friend Large As Boolean
        Friend Sub New(large As Boolean)
            Me.Large = large
        End Sub
        Public Function Add(item As BarItem) As BarItemLink
            Return Add(item, False)
        End Function
        Public Function Add(item As BarItem, beginGroup As Boolean) As BarItemLink
            Dim link As New BarItemLink(item, beginGroup) With {.Owner = Me}
            FLinks.Add(link)
            item.FLinks.Add(link)
            RebuildUi()
            Return link
        End Function
        Public Sub Remove(link As BarItemLink)
            If FLinks.Remove(link) Then
                link.Item.FLinks.Remove(link)
                link.Owner = Nothing
                RebuildUi()
            End If
        End Sub
        Public Sub Clear()
            For Each l In FLinks
                l.Item.FLinks.Remove(l)
                l.Owner = Nothing
            Next
            FLinks.Clear()
            RebuildUi()
        End Sub
        Public ReadOnly Property Count As Integer
            Get
                Return FLinks.Count
            End Get
        End Property
        Default Public ReadOnly Property Item(index As Integer) As BarItemLink
            Get
                Return FLinks(index)
            End Get
        End Property
        Public Function GetEnumerator() As IEnumerator(Of BarItemLink) Implements IEnumerable(Of BarItemLink).GetEnumerator
            Return FLinks.GetEnumerator()
        End Function
        Private Function GetEnumerator1() As IEnumerator Implements IEnumerable.GetEnumerator
            Return FLinks.GetEnumerator()
        End Function
        ''' <summary>Shows the links in a tool strip (kept up to date as links change).</summary>
        Friend Sub BindTo(strip As ToolStrip)
            FStrip = strip
            RebuildUi()
        End Sub
        Friend Sub RebuildUi()
            If FStrip Is Nothing OrElse FStrip.IsDisposed Then Return
            FStrip.SuspendLayout()
            Dim old = FStrip.Items.Cast(Of ToolStripItem)().ToArray()
            FStrip.Items.Clear()
            For Each i In old
                i.Dispose()
            Next
            For Each l In FLinks
                If l.BeginGroup AndAlso FStrip.Items.Count > 0 Then FStrip.Items.Add(New ToolStripSeparator())
                Dim isLarge = Large AndAlso (l.Item.RibbonStyle And RibbonItemStyles.Large) <> 0
                If TypeOf l.Item Is BarEditItem Then
                    l.CaptionUi = New ToolStripLabel(l.Item.Caption)
                    FStrip.Items.Add(l.CaptionUi)
                Else
                    l.CaptionUi = Nothing
                End If
                l.Ui = l.Item.CreateUi(l, isLarge)
                FStrip.Items.Add(l.Ui)
                l.Refresh()
            Next
            FStrip.ResumeLayout(False)
            FStrip.PerformLayout()
        End Sub
    End Class
End Namespace

Namespace XtraBars.Docking
    ''' <summary>Holds the form that dock panels belong to and the control types kept on top.</summary>
    Public Class DockManager
        Inherits Component
        Implements ISupportInitialize
        Public Sub New()
        End Sub
        Public Sub New(container As IContainer)
            container?.Add(Me)
        End Sub
        ''' <summary>
        ''' Form and TopZIndexControls are only stored and both init methods do nothing, so no dock
        ''' panels exist here; the DevExpress manager docks its panels to this form.
        ''' </summary>
        Public Property Form As ContainerControl
        Public ReadOnly Property TopZIndexControls As New Specialized.StringCollection
        Public Sub BeginInit() Implements ISupportInitialize.BeginInit
        End Sub
        Public Sub EndInit() Implements ISupportInitialize.EndInit
        End Sub
    End Class
End Namespace

Namespace XtraBars.Ribbon
    <Flags>
    Public Enum RibbonItemStyles
        [Default] = 0
        Large = 1
        SmallWithText = 2
        SmallWithoutText = 4
        All = 7
    End Enum

    Public Class RibbonOptionsAnimation
        Public Property PageCategoryShowAnimation As DefaultBoolean
    End Class

    ''' <summary>A group of links on a ribbon page, shown as a tool strip with its caption below.</summary>
    Public Class RibbonPageGroup
        Inherits Component
        Private FText As String = "", FVisible As Boolean = True
        Friend Panel As Panel, CaptionLabel As Label
        Public Sub New()
        End Sub
        Public Sub New(text As String)
            FText = text
        End Sub
        Public ReadOnly Property ItemLinks As New BarItemLinkCollection(True)
        Public Property Name As String = ""
        Public Property Page As RibbonPage
        ''' <summary>
        ''' AllowMinimize and ShowCaptionButton are never read. The group never collapses on a
        ''' narrow ribbon and no caption button is drawn, unlike DevExpress.
        ''' </summary>
        Public Property AllowMinimize As Boolean = True
        Public Property AllowTextClipping As Boolean = True
        Public Property ShowCaptionButton As Boolean = True
        Public Property Tag As Object
        Public Property Text As String
            Get
                Return FText
            End Get
            Set(value As String)
                FText = If(value, "")
                If CaptionLabel IsNot Nothing Then CaptionLabel.Text = FText
            End Set
        End Property
        Public Property Visible As Boolean
            Get
                Return FVisible
            End Get
            Set(value As Boolean)
                FVisible = value
                If Panel IsNot Nothing Then Panel.Visible = value
            End Set
        End Property
        Friend Function CreatePanel() As Panel
            Dim strip As New ToolStrip() With {.GripStyle = ToolStripGripStyle.Hidden, .Dock = DockStyle.Fill, .LayoutStyle = ToolStripLayoutStyle.Flow,
                .RenderMode = ToolStripRenderMode.System, .AutoSize = False, .CanOverflow = False}
            CaptionLabel = New Label() With {.Text = FText, .Dock = DockStyle.Bottom, .Height = 18, .TextAlign = ContentAlignment.MiddleCenter, .ForeColor = SystemColors.GrayText}
            Panel = New Panel() With {.Height = 96, .Visible = FVisible, .Margin = New Padding(2, 2, 6, 2), .Tag = Me}
            Panel.Controls.Add(strip)
            Panel.Controls.Add(CaptionLabel)
            ItemLinks.BindTo(strip)
            Panel.Width = Math.Max(TextRenderer.MeasureText(FText, CaptionLabel.Font).Width + 12, strip.PreferredSize.Width + 8)
            AddHandler strip.LayoutCompleted, Sub() Panel.Width = Math.Max(TextRenderer.MeasureText(FText, CaptionLabel.Font).Width + 12, strip.PreferredSize.Width + 8)
            Return Panel
        End Function
    End Class

    Public Class RibbonPageGroupCollection
        Inherits Collection(Of RibbonPageGroup)
        Private ReadOnly FPage As RibbonPage
        Friend Sub New(page As RibbonPage)
            FPage = page
        End Sub
        Public Sub AddRange(groups As RibbonPageGroup())
            For Each g In groups
                Add(g)
            Next
        End Sub
        Protected Overrides Sub InsertItem(index As Integer, item As RibbonPageGroup)
            MyBase.InsertItem(index, item)
            item.Page = FPage
            FPage.Ribbon?.RebuildPages()
        End Sub
        Protected Overrides Sub RemoveItem(index As Integer)
            MyBase.RemoveItem(index)
            FPage.Ribbon?.RebuildPages()
        End Sub
    End Class

    ''' <summary>A ribbon tab holding groups.</summary>
    Public Class RibbonPage
        Inherits Component
        Private FText As String = "", FVisible As Boolean = True
        Friend Tab As TabPage
        Public Sub New()
            Groups = New RibbonPageGroupCollection(Me)
        End Sub
        Public Sub New(text As String)
            Me.New()
            FText = text
        End Sub
        Public ReadOnly Property Groups As RibbonPageGroupCollection
        Public Property Ribbon As RibbonControl
        Public Property Name As String = ""
        Public Property Tag As Object
        Public Property Text As String
            Get
                Return FText
            End Get
            Set(value As String)
                FText = If(value, "")
                If Tab IsNot Nothing Then Tab.Text = FText
            End Set
        End Property
        Public Property Visible As Boolean
            Get
                Return FVisible
            End Get
            Set(value As Boolean)
                FVisible = value : Ribbon?.RebuildPages()
            End Set
        End Property
    End Class

    Public Class RibbonPageCollection
        Inherits Collection(Of RibbonPage)
        Private ReadOnly FRibbon As RibbonControl
        Friend Sub New(ribbon As RibbonControl)
            FRibbon = ribbon
        End Sub
        Public Sub AddRange(pages As RibbonPage())
            For Each p In pages
                Add(p)
            Next
        End Sub
        Protected Overrides Sub InsertItem(index As Integer, item As RibbonPage)
            MyBase.InsertItem(index, item)
            item.Ribbon = FRibbon
            FRibbon.RebuildPages()
        End Sub
        Protected Overrides Sub RemoveItem(index As Integer)
            MyBase.RemoveItem(index)
            FRibbon.RebuildPages()
        End Sub
    End Class

    Public Class RibbonBarItems
        Inherits Collection(Of BarItem)
        Private ReadOnly FRibbon As RibbonControl
        Friend Sub New(ribbon As RibbonControl)
            FRibbon = ribbon
        End Sub
        Public Sub AddRange(items As BarItem())
            For Each i In items
                If Not Contains(i) Then Add(i)
            Next
        End Sub
        Protected Overrides Sub InsertItem(index As Integer, item As BarItem)
            MyBase.InsertItem(index, item)
            item.Ribbon = FRibbon
        End Sub
        Default Public Overloads ReadOnly Property Item(name As String) As BarItem
            Get
                Return Me.FirstOrDefault(Function(i) i.Name = name)
            End Get
        End Property
    End Class

    ''' <summary>The ribbon: a tab per visible page; each tab shows the page's groups side by side.</summary>
    Public Class RibbonControl
        Inherits Control
        Implements ISupportInitialize
        Private ReadOnly FTabs As New TabControl() With {.Dock = DockStyle.Fill}
        Private FInit As Integer
        Private FStatusBar As RibbonStatusBar
        Public Event ItemClick As ItemClickEventHandler
        Public Event SelectedPageChanged As EventHandler
        Public Sub New()
            Items = New RibbonBarItems(Me)
            Pages = New RibbonPageCollection(Me)
            ExpandCollapseItem = New BarButtonItem() With {.Name = "ExpandCollapseItem", .Visibility = BarItemVisibility.Never}
            Dock = DockStyle.Top
            Height = 140
            Controls.Add(FTabs)
            AddHandler FTabs.SelectedIndexChanged, Sub() RaiseEvent SelectedPageChanged(Me, EventArgs.Empty)
        End Sub
        Public ReadOnly Property Items As RibbonBarItems
        Public ReadOnly Property Pages As RibbonPageCollection
        Public ReadOnly Property RepositoryItems As New RepositoryItemCollection
        Public ReadOnly Property ExpandCollapseItem As BarButtonItem
        Public ReadOnly Property OptionsAnimation As New RibbonOptionsAnimation
        Public Property MaxItemId As Integer
        Public Property AllowMdiChildButtons As Boolean = True
        ''' <summary>
        ''' ShowApplicationButton is only stored and no application button is drawn, while
        ''' DevExpress shows the application button at the left of the page headers.
        ''' </summary>
        Public Property ShowApplicationButton As DefaultBoolean
        ''' <summary>
        ''' ShowPageHeadersMode, ToolbarLocation, RibbonStyle and Minimized are only stored, and the
        ''' tabs always show the full groups; in DevExpress, Minimized collapses the ribbon to its
        ''' page headers.
        ''' </summary>
        Public Property ShowPageHeadersMode As Integer
        Public Property ShowToolbarCustomizeItem As Boolean
        Public Property ToolbarLocation As Integer
        Public Property RibbonStyle As Integer
        Public Property Minimized As Boolean
        Public Property ToolTipController As ToolTipController
        Public Property StatusBar As RibbonStatusBar
            Get
                Return FStatusBar
            End Get
            Set(value As RibbonStatusBar)
                FStatusBar = value
                If value IsNot Nothing AndAlso value.Ribbon IsNot Me Then value.Ribbon = Me
            End Set
        End Property
        Public Property SelectedPage As RibbonPage
            Get
                Return TryCast(FTabs.SelectedTab?.Tag, RibbonPage)
            End Get
            Set(value As RibbonPage)
                If value?.Tab IsNot Nothing AndAlso FTabs.TabPages.Contains(value.Tab) Then FTabs.SelectedTab = value.Tab
            End Set
        End Property
        Friend Sub RaiseItemClick(item As BarItem, e As ItemClickEventArgs)
            RaiseEvent ItemClick(item, e)
        End Sub
        ''' <summary>Makes the tabs again from Pages and their groups.</summary>
        Friend Sub RebuildPages()
            If FInit > 0 Then Return
            Dim selected = SelectedPage
            FTabs.SuspendLayout()
            Dim old = FTabs.TabPages.Cast(Of TabPage)().ToArray()
            FTabs.TabPages.Clear()
            For Each oldPage In old
                oldPage.Dispose()
            Next
            For Each p In Pages
                If Not p.Visible Then Continue For
                p.Tab = New TabPage(p.Text) With {.Tag = p, .UseVisualStyleBackColor = True}
                Dim flow As New FlowLayoutPanel() With {.Dock = DockStyle.Fill, .WrapContents = False, .AutoScroll = True}
                For Each g In p.Groups
                    flow.Controls.Add(g.CreatePanel())
                Next
                p.Tab.Controls.Add(flow)
                FTabs.TabPages.Add(p.Tab)
            Next
            If selected IsNot Nothing Then SelectedPage = selected
            FTabs.ResumeLayout(True)
        End Sub
        Public Sub BeginInit() Implements ISupportInitialize.BeginInit
            FInit += 1
        End Sub
        Public Sub EndInit() Implements ISupportInitialize.EndInit
            FInit -= 1
            RebuildPages()
        End Sub
        Public Sub BeginUpdate()
            BeginInit()
        End Sub
        Public Sub EndUpdate()
            EndInit()
        End Sub
    End Class

    ''' <summary>The status bar under a ribbon form: a tool strip with its links.</summary>
    Public Class RibbonStatusBar
        Inherits Control
        Private ReadOnly FStrip As New ToolStrip() With {.Dock = DockStyle.Fill, .GripStyle = ToolStripGripStyle.Hidden, .RenderMode = ToolStripRenderMode.System}
        Private FRibbon As RibbonControl
        Public Sub New()
            Dock = DockStyle.Bottom
            Height = 30
            Controls.Add(FStrip)
            ItemLinks.BindTo(FStrip)
        End Sub
        Public ReadOnly Property ItemLinks As New BarItemLinkCollection(False)
        Public Property Ribbon As RibbonControl
            Get
                Return FRibbon
            End Get
            Set(value As RibbonControl)
                FRibbon = value
                If value IsNot Nothing AndAlso value.StatusBar IsNot Me Then value.StatusBar = Me
            End Set
        End Property
        Public ReadOnly Property Strip As ToolStrip
            Get
                Return FStrip
            End Get
        End Property
    End Class
End Namespace
