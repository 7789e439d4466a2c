' Stands in for DevExpress WinForms XtraTab (XtraTabControl, XtraTabPage) and XtraTabbedMdi
' (XtraTabbedMdiManager): tab pages on a Windows Forms TabControl, and MDI children shown as tabs.
Imports System.ComponentModel
Imports DevExpress.Utils
Imports DevExpress.LookAndFeel

Namespace XtraTab
    Public Class TabPageChangedEventArgs
        Inherits EventArgs
        Public Sub New(prevPage As XtraTabPage, page As XtraTabPage)
            Me.PrevPage = prevPage : Me.Page = page
        End Sub
        Public ReadOnly Property PrevPage As XtraTabPage
        Public ReadOnly Property Page As XtraTabPage
    End Class
    Public Delegate Sub TabPageChangedEventHandler(sender As Object, e As TabPageChangedEventArgs)

    ''' <summary>A tab page; PageVisible takes it out of (or back into) its tab control.</summary>
    Public Class XtraTabPage
        Inherits TabPage
        Private FVisible As Boolean = True
        Friend Host As XtraTabControl
        Public Sub New()
            UseVisualStyleBackColor = True
        End Sub
        Public ReadOnly Property Appearance As New AppearanceObject
        Public Property Tooltip As String
        Public Property ShowCloseButton As DefaultBoolean
        Public Property PageEnabled As Boolean
            Get
                Return Enabled
            End Get
            Set(value As Boolean)
                Enabled = value
            End Set
        End Property
        Public Property PageVisible As Boolean
            Get
                Return FVisible
            End Get
            Set(value As Boolean)
                If FVisible = value Then Return
                FVisible = value
                Host?.SyncPageVisibility(Me)
            End Set
        End Property
    End Class

    ''' <summary>Switches between its XtraTabPages.</summary>
    Public Class XtraTabControl
        Inherits TabControl
        Private ReadOnly FAllPages As New List(Of XtraTabPage)
        Private FPrevious As XtraTabPage
        Public Event SelectedPageChanged As TabPageChangedEventHandler
        ''' <summary>
        ''' SelectedPageChanging is declared but never raised here, so its handlers never run and
        ''' cannot stop a page switch, unlike DevExpress, which raises it before the selected page
        ''' changes.
        ''' </summary>
        Public Event SelectedPageChanging As EventHandler
        Public ReadOnly Property LookAndFeel As New UserLookAndFeel(UserLookAndFeel.Default)
        Public ReadOnly Property AppearancePage As New AppearanceObject
        ''' <summary>
        ''' ShowTabHeader, HeaderLocation and ClosePageButtonShowMode are stored and never read, so
        ''' headers always show at the top with no close buttons, unlike DevExpress, where these
        ''' settings hide or move the headers and add close buttons.
        ''' </summary>
        Public Property ShowTabHeader As DefaultBoolean
        Public Property HeaderLocation As Integer
        Public Property ClosePageButtonShowMode As Integer
        Public Property SelectedTabPage As XtraTabPage
            Get
                Return TryCast(SelectedTab, XtraTabPage)
            End Get
            Set(value As XtraTabPage)
                If value IsNot Nothing AndAlso TabPages.Contains(value) Then SelectedTab = value
            End Set
        End Property
        Public Property SelectedTabPageIndex As Integer
            Get
                Return SelectedIndex
            End Get
            Set(value As Integer)
                SelectedIndex = value
            End Set
        End Property
        Protected Overrides Sub OnControlAdded(e As ControlEventArgs)
            MyBase.OnControlAdded(e)
            Dim page = TryCast(e.Control, XtraTabPage)
            If page IsNot Nothing Then
                page.Host = Me
                If Not FAllPages.Contains(page) Then FAllPages.Add(page)
                If FPrevious Is Nothing Then FPrevious = SelectedTabPage
            End If
        End Sub
        Friend Sub SyncPageVisibility(page As XtraTabPage)
            If page.PageVisible Then
                If TabPages.Contains(page) Then Return
                Dim index = 0
                For Each p In FAllPages
                    If p Is page Then Exit For
                    If TabPages.Contains(p) Then index += 1
                Next
                TabPages.Insert(index, page)
            Else
                TabPages.Remove(page)
            End If
        End Sub
        Protected Overrides Sub OnSelectedIndexChanged(e As EventArgs)
            MyBase.OnSelectedIndexChanged(e)
            Dim prev = FPrevious
            FPrevious = SelectedTabPage
            RaiseEvent SelectedPageChanged(Me, New TabPageChangedEventArgs(prev, FPrevious))
        End Sub
    End Class
End Namespace

Namespace XtraTabbedMdi
    ''' <summary>While MdiParent is set, shows that form's MDI children as tabs above its client area.</summary>
    Public Class XtraTabbedMdiManager
        Inherits Component
        Implements ISupportInitialize

        Public Sub BeginInit() Implements ISupportInitialize.BeginInit
        End Sub

        Public Sub EndInit() Implements ISupportInitialize.EndInit
        End Sub
        Private FParent As Form
        Private FStrip As TabControl
        Public Sub New()
        End Sub
        Public Sub New(container As IContainer)
            container?.Add(Me)
        End Sub
        Public Property ToolTipController As ToolTipController
        Public ReadOnly Property LookAndFeel As New UserLookAndFeel(UserLookAndFeel.Default)
        Public Property MdiParent As Form
            Get
                Return FParent
            End Get
            Set(value As Form)
                If FParent Is value Then Return
                Detach()
                FParent = value
                Attach()
            End Set
        End Property
        ''' <summary>The tab strip, one tab per MDI child (Nothing while detached).</summary>
        Public ReadOnly Property TabStrip As TabControl
            Get
                Return FStrip
            End Get
        End Property
        Private Sub Attach()
            If FParent Is Nothing Then Return
            FStrip = New TabControl() With {.Dock = DockStyle.Top, .Height = 24}
            FParent.Controls.Add(FStrip)
            AddHandler FParent.MdiChildActivate, AddressOf Sync
            AddHandler FStrip.SelectedIndexChanged, AddressOf OnTabSelected
            Sync(Me, EventArgs.Empty)
        End Sub
        Private Sub Detach()
            If FParent Is Nothing Then Return
            RemoveHandler FParent.MdiChildActivate, AddressOf Sync
            FParent.Controls.Remove(FStrip)
            FStrip.Dispose()
            FStrip = Nothing
            For Each child In FParent.MdiChildren
                If child.WindowState = FormWindowState.Maximized Then child.WindowState = FormWindowState.Normal
            Next
        End Sub
        Private FSyncing As Boolean
        Private Sub Sync(sender As Object, e As EventArgs)
            If FStrip Is Nothing OrElse FSyncing Then Return
            FSyncing = True
            Try
                FStrip.TabPages.Clear()
                For Each child In FParent.MdiChildren
                    If child.IsDisposed Then Continue For
                    FStrip.TabPages.Add(New TabPage(child.Text) With {.Tag = child})
                    child.WindowState = FormWindowState.Maximized
                Next
                Dim active = FParent.ActiveMdiChild
                For Each p As TabPage In FStrip.TabPages
                    If p.Tag Is active Then FStrip.SelectedTab = p
                Next
                FStrip.Visible = FStrip.TabPages.Count > 0
            Finally
                FSyncing = False
            End Try
        End Sub
        Private Sub OnTabSelected(sender As Object, e As EventArgs)
            If FSyncing OrElse FStrip.SelectedTab Is Nothing Then Return
            DirectCast(FStrip.SelectedTab.Tag, Form).Activate()
        End Sub
        Protected Overrides Sub Dispose(disposing As Boolean)
            If disposing Then MdiParent = Nothing
            MyBase.Dispose(disposing)
        End Sub
    End Class
End Namespace
