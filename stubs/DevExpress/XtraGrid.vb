' Stands in for DevExpress WinForms XtraGrid: GridControl with grid, card and layout views, grid
' columns and the row/cell API the screens call. The control shows its DataSource in a
' DataGridView whose columns come from the main view's columns; row handles are list indexes.
Imports System.ComponentModel
Imports System.Collections.ObjectModel
Imports System.IO
Imports System.Xml
Imports DevExpress.Utils
Imports DevExpress.LookAndFeel
Imports DevExpress.XtraEditors
Imports DevExpress.XtraEditors.Controls
Imports DevExpress.XtraEditors.Repository
Imports DevExpress.XtraGrid.Columns
Imports DevExpress.XtraGrid.Views.Base
Imports DevExpress.XtraGrid.Views.Grid

Namespace XtraEditors.Controls
    Public Enum ExceptionMode
        DisplayError
        ThrowException
        NoAction
        Ignore
    End Enum
End Namespace

Namespace XtraGrid
    ''' <summary>Shows the rows of DataSource (through DataMember) in the columns of MainView.</summary>
    Public Class GridControl
        Inherits Control
        Implements ISupportInitialize, INavigatableControl
        Public Const InvalidRowHandle As Integer = Integer.MinValue
        Public Const NewItemRowHandle As Integer = Integer.MinValue + 1
        Public Const AutoFilterRowHandle As Integer = Integer.MinValue + 2

        Friend ReadOnly Grid As New DataGridView()
        Private FDataSource As Object, FDataMember As String = ""
        Private FMainView As BaseView
        Private FInit As Integer
        Private FUseNavigator As Boolean
        Public Event PositionChanged As EventHandler Implements INavigatableControl.PositionChanged

        Public Sub New()
            Grid.Dock = DockStyle.Fill
            Grid.AutoGenerateColumns = False
            Grid.AllowUserToAddRows = False
            Grid.AllowUserToDeleteRows = False
            Grid.AllowUserToResizeRows = False
            Grid.SelectionMode = DataGridViewSelectionMode.CellSelect
            Grid.MultiSelect = False
            Grid.BackgroundColor = SystemColors.Window
            Grid.BorderStyle = BorderStyle.FixedSingle
            Grid.EditMode = DataGridViewEditMode.EditOnKeystrokeOrF2
            EmbeddedNavigator = New ControlNavigator() With {.Dock = DockStyle.Bottom, .Visible = False, .Height = 26}
            Controls.Add(Grid)
            Controls.Add(EmbeddedNavigator)
            EmbeddedNavigator.NavigatableControl = Me
            AddHandler Grid.CurrentCellChanged, Sub()
                                                    RaiseEvent PositionChanged(Me, EventArgs.Empty)
                                                    TryCast(FMainView, ColumnView)?.OnCurrentCellChanged()
                                                End Sub
            AddHandler Grid.DataBindingComplete, Sub() EmbeddedNavigator.UpdateText(Me, EventArgs.Empty)
            Size = New Size(400, 200)
        End Sub

        Public ReadOnly Property EmbeddedNavigator As ControlNavigator
        Public ReadOnly Property RepositoryItems As New RepositoryItemCollection
        Public ReadOnly Property ViewCollection As New ViewCollection(Me)
        Public ReadOnly Property LookAndFeel As New UserLookAndFeel(UserLookAndFeel.Default)
        ''' <summary>
        ''' ShowOnlyPredefinedDetails is only stored here, and this stub never shows any detail
        ''' view, while DevExpress can show master-detail views under a row; hints set through
        ''' ToolTipController are not shown either, unlike DevExpress.
        ''' </summary>
        Public Property ShowOnlyPredefinedDetails As Boolean
        Public Property ToolTipController As ToolTipController
        ''' <summary>The DataGridView that shows the rows (for tests and styling).</summary>
        Public ReadOnly Property InnerGrid As DataGridView
            Get
                Return Grid
            End Get
        End Property

        Public Property UseEmbeddedNavigator As Boolean
            Get
                Return FUseNavigator
            End Get
            Set(value As Boolean)
                FUseNavigator = value : EmbeddedNavigator.Visible = value
            End Set
        End Property
        <AttributeProvider(GetType(IListSource))>
        Public Property DataSource As Object
            Get
                Return FDataSource
            End Get
            Set(value As Object)
                FDataSource = value : DesignerBindings.Watch(value) : Rebind()
            End Set
        End Property
        Public Property DataMember As String
            Get
                Return FDataMember
            End Get
            Set(value As String)
                FDataMember = If(value, "") : Rebind()
            End Set
        End Property
        Public Property MainView As BaseView
            Get
                Return FMainView
            End Get
            Set(value As BaseView)
                FMainView = value
                If value IsNot Nothing Then
                    If Not ViewCollection.Contains(value) Then ViewCollection.Add(value)
                    If value.GridControl IsNot Me Then value.GridControl = Me
                End If
                Rebind()
            End Set
        End Property
        ''' <summary>
        ''' This stub always gives MainView, while DevExpress gives the view that has focus, which
        ''' can be a detail view rather than the main one.
        ''' </summary>
        Public ReadOnly Property FocusedView As BaseView
            Get
                Return FMainView
            End Get
        End Property
        Public ReadOnly Property DefaultView As BaseView
            Get
                Return FMainView
            End Get
        End Property

        ''' <summary>The list the rows come from (the one the grid's CurrencyManager uses).</summary>
        Friend Function DataList() As IList
            If FDataSource Is Nothing Then Return Nothing
            Dim cm = Manager()
            If cm IsNot Nothing Then Return cm.List
            Return TryCast(ListBindingHelper.GetList(FDataSource, FDataMember), IList)
        End Function
        Friend Function Manager() As CurrencyManager
            If FDataSource Is Nothing Then Return Nothing
            Dim context = If(Grid.BindingContext, BindingContext)
            If context Is Nothing Then Return Nothing
            Return TryCast(context(FDataSource, FDataMember), CurrencyManager)
        End Function

        Friend Sub Rebind()
            If FInit > 0 Then Return
            TryCast(FMainView, ColumnView)?.BuildGridColumns()
            If Not ReferenceEquals(Grid.DataSource, FDataSource) OrElse Grid.DataMember <> FDataMember Then
                Grid.DataSource = Nothing
                Grid.DataMember = FDataMember
                Grid.DataSource = FDataSource
            End If
            EmbeddedNavigator.UpdateText(Me, EventArgs.Empty)
        End Sub
        Public Sub RefreshDataSource()
            Manager()?.Refresh()
            Grid.Refresh()
            EmbeddedNavigator.UpdateText(Me, EventArgs.Empty)
        End Sub
        Public Sub ForceInitialize()
            Rebind()
        End Sub
        Public Sub BeginUpdate()
            FInit += 1
        End Sub
        Public Sub EndUpdate()
            FInit -= 1
            If FInit = 0 Then Rebind()
        End Sub
        Public Sub BeginInit() Implements ISupportInitialize.BeginInit
            BeginUpdate()
        End Sub
        Public Sub EndInit() Implements ISupportInitialize.EndInit
            EndUpdate()
        End Sub
        Protected Overrides Sub OnBindingContextChanged(e As EventArgs)
            MyBase.OnBindingContextChanged(e)
            EmbeddedNavigator.UpdateText(Me, EventArgs.Empty)
        End Sub
        Protected Overrides Sub OnFontChanged(e As EventArgs)
            MyBase.OnFontChanged(e)
            Grid.Font = Font
        End Sub

        Private ReadOnly Property RecordCount As Integer Implements INavigatableControl.RecordCount
            Get
                Return If(TryCast(FMainView, ColumnView)?.DataRowCount, 0)
            End Get
        End Property
        Private ReadOnly Property Position As Integer Implements INavigatableControl.Position
            Get
                Dim view = TryCast(FMainView, ColumnView)
                If view Is Nothing Then Return -1
                Return If(view.FocusedRowHandle >= 0, view.FocusedRowHandle, view.DataRowCount - 1)
            End Get
        End Property
        Private Sub DoAction(kind As String) Implements INavigatableControl.DoAction
            Dim view = TryCast(FMainView, ColumnView)
            If view Is Nothing Then Return
            Select Case kind
                Case "|<" : view.MoveFirst()
                Case "<" : view.MovePrev()
                Case ">" : view.MoveNext()
                Case ">|" : view.MoveLast()
                Case "<<" : view.FocusedRowHandle = Math.Max(0, view.FocusedRowHandle - 10)
                Case ">>" : view.FocusedRowHandle = Math.Min(view.DataRowCount - 1, view.FocusedRowHandle + 10)
                Case "+" : view.AddNewRow()
                Case "-" : If view.IsDataRow(view.FocusedRowHandle) Then view.DeleteRow(view.FocusedRowHandle)
                Case "Edit" : view.ShowEditor()
                Case "OK" : view.UpdateCurrentRow()
                Case "Cancel" : view.CancelUpdateCurrentRow()
            End Select
            EmbeddedNavigator.UpdateText(Me, EventArgs.Empty)
        End Sub
    End Class

    ''' <summary>A check box cell that shows and stores its column editor's ValueChecked/ValueUnchecked.</summary>
    Friend Class CheckEditCell
        Inherits DataGridViewCheckBoxCell
        Private ReadOnly Property Item As RepositoryItemCheckEdit
            Get
                Return TryCast(TryCast(OwningColumn?.Tag, Columns.GridColumn)?.ColumnEdit, RepositoryItemCheckEdit)
            End Get
        End Property
        Protected Overrides Function GetFormattedValue(value As Object, rowIndex As Integer, ByRef cellStyle As DataGridViewCellStyle, valueTypeConverter As TypeConverter, formattedValueTypeConverter As TypeConverter, context As DataGridViewDataErrorContexts) As Object
            Dim i = Item
            If i Is Nothing Then Return MyBase.GetFormattedValue(value, rowIndex, cellStyle, valueTypeConverter, formattedValueTypeConverter, context)
            Dim state = i.StateOf(value)
            Return If(ThreeState, CObj(state), CObj(state = CheckState.Checked))
        End Function
        Protected Overrides Sub Paint(graphics As Graphics, clipBounds As Rectangle, cellBounds As Rectangle, rowIndex As Integer, elementState As DataGridViewElementStates, value As Object, formattedValue As Object, errorText As String, cellStyle As DataGridViewCellStyle, advancedBorderStyle As DataGridViewAdvancedBorderStyle, paintParts As DataGridViewPaintParts)
            Dim i = Item
            If i Is Nothing Then
                MyBase.Paint(graphics, clipBounds, cellBounds, rowIndex, elementState, value, formattedValue, errorText, cellStyle, advancedBorderStyle, paintParts)
                Return
            End If
            MyBase.Paint(graphics, clipBounds, cellBounds, rowIndex, elementState, value, formattedValue, errorText, cellStyle, advancedBorderStyle, paintParts And Not DataGridViewPaintParts.ContentForeground)
            Dim state = i.StateOf(value)
            Dim glyph = CheckBoxRenderer.GetGlyphSize(graphics, VisualStyles.CheckBoxState.UncheckedNormal)
            Dim at As New Point(cellBounds.X + (cellBounds.Width - glyph.Width) \ 2, cellBounds.Y + (cellBounds.Height - glyph.Height) \ 2)
            CheckBoxRenderer.DrawCheckBox(graphics, at, If(state = CheckState.Checked, VisualStyles.CheckBoxState.CheckedNormal, If(state = CheckState.Indeterminate, VisualStyles.CheckBoxState.MixedNormal, VisualStyles.CheckBoxState.UncheckedNormal)))
        End Sub
        Public Overrides Function ParseFormattedValue(formattedValue As Object, cellStyle As DataGridViewCellStyle, formattedValueTypeConverter As TypeConverter, valueTypeConverter As TypeConverter) As Object
            Dim i = Item
            If i Is Nothing Then Return MyBase.ParseFormattedValue(formattedValue, cellStyle, formattedValueTypeConverter, valueTypeConverter)
            Dim state = If(TypeOf formattedValue Is CheckState, DirectCast(formattedValue, CheckState), If(Convert.ToBoolean(formattedValue), CheckState.Checked, CheckState.Unchecked))
            Return i.ValueOf(state)
        End Function
        ''' <summary>
        ''' Mono toggles a check cell from its Value read as a Boolean (a value such as "True" reads as
        ''' unticked) and keeps the toggle uncommitted, so the cell is handed the shown state first and
        ''' the toggle is committed at once.
        ''' </summary>
        Protected Overrides Sub OnContentClick(e As DataGridViewCellEventArgs)
            If Item IsNot Nothing AndAlso Not [ReadOnly] AndAlso Not EditingCellValueChanged Then
                EditingCellFormattedValue = GetFormattedValue(GetValue(e.RowIndex), e.RowIndex, Nothing, Nothing, Nothing, DataGridViewDataErrorContexts.Formatting)
                EditingCellValueChanged = True
            End If
            MyBase.OnContentClick(e)
            If Item IsNot Nothing AndAlso IsInEditMode Then DataGridView.CommitEdit(DataGridViewDataErrorContexts.Commit)
        End Sub
    End Class

    Public Class ViewCollection
        Inherits Collection(Of BaseView)
        Private ReadOnly FOwner As GridControl
        Friend Sub New(owner As GridControl)
            FOwner = owner
        End Sub
        Public Sub AddRange(views As BaseView())
            For Each v In views
                If Not Contains(v) Then Add(v)
            Next
        End Sub
    End Class
End Namespace

Namespace XtraGrid.Columns
    Public Class OptionsColumn
        Friend Owner As GridColumn
        Private FAllowEdit As Boolean = True, FReadOnly As Boolean
        Public Property AllowEdit As Boolean
            Get
                Return FAllowEdit
            End Get
            Set(value As Boolean)
                FAllowEdit = value : Owner?.OnChanged()
            End Set
        End Property
        Public Property [ReadOnly] As Boolean
            Get
                Return FReadOnly
            End Get
            Set(value As Boolean)
                FReadOnly = value : Owner?.OnChanged()
            End Set
        End Property
        ''' <summary>
        ''' AllowFocus, AllowSort, AllowSize, AllowMove, FixedWidth, ShowCaption and TabStop are
        ''' only stored here and nothing reads them, while DevExpress applies each of them to the
        ''' column's focus, sorting, resizing, dragging, header text and tab order.
        ''' </summary>
        Public Property AllowFocus As Boolean = True
        Public Property AllowSort As DefaultBoolean
        Public Property AllowSize As Boolean = True
        Public Property AllowMove As Boolean = True
        Public Property FixedWidth As Boolean
        Public Property ShowCaption As Boolean = True
        Public Property TabStop As Boolean = True
    End Class

    ''' <summary>A grid column: the field it shows, its caption, place, width and editor.</summary>
    Public Class GridColumn
        Inherits Component
        Private FFieldName As String = "", FCaption As String = "", FVisible As Boolean = True, FVisibleIndex As Integer = -1, FWidth As Integer
        Private FColumnEdit As RepositoryItem
        Friend View As ColumnView
        Public Sub New()
            OptionsColumn.Owner = Me
        End Sub
        Public Property Name As String = ""
        Public ReadOnly Property OptionsColumn As New OptionsColumn
        ''' <summary>
        ''' AppearanceCell and AppearanceHeader are only stored in this stub, so the cells and
        ''' headers keep the DataGridView's look, unlike DevExpress, where they set the colors and
        ''' fonts of the column's cells and header.
        ''' </summary>
        Public ReadOnly Property AppearanceCell As New AppearanceObject
        Public ReadOnly Property AppearanceHeader As New AppearanceObject
        Public ReadOnly Property DisplayFormat As New FormatInfo
        Public Property Tag As Object
        ''' <summary>
        ''' MinWidth is only stored and never copied to the DataGridViewColumn, so a column can be
        ''' made narrower than it, unlike DevExpress, which keeps the column at least that wide.
        ''' </summary>
        Public Property MinWidth As Integer
        Public Property ToolTip As String
        ''' <summary>
        ''' SortOrder is only stored and never applied to the rows, unlike DevExpress, which sorts
        ''' the view by it; here rows are sorted only by clicking a header of the DataGridView.
        ''' </summary>
        Public Property SortOrder As SortOrder
        ''' <summary>
        ''' UnboundType is only stored in this stub, and no values are ever asked for, while
        ''' DevExpress makes such a column unbound and raises CustomUnboundColumnData to fill it.
        ''' </summary>
        Public Property UnboundType As Integer
        Public Property FieldName As String
            Get
                Return FFieldName
            End Get
            Set(value As String)
                FFieldName = If(value, "") : OnChanged()
            End Set
        End Property
        Public Property Caption As String
            Get
                Return FCaption
            End Get
            Set(value As String)
                FCaption = If(value, "") : OnChanged()
            End Set
        End Property
        Public ReadOnly Property GetCaption As String
            Get
                Return If(FCaption <> "", FCaption, FFieldName)
            End Get
        End Property
        Public Property Visible As Boolean
            Get
                Return FVisible
            End Get
            Set(value As Boolean)
                FVisible = value
                If Not value Then FVisibleIndex = -1
                OnChanged()
            End Set
        End Property
        Public Property VisibleIndex As Integer
            Get
                Return FVisibleIndex
            End Get
            Set(value As Integer)
                FVisibleIndex = value : FVisible = value >= 0 : OnChanged()
            End Set
        End Property
        Public Property Width As Integer
            Get
                Return FWidth
            End Get
            Set(value As Integer)
                FWidth = value : OnChanged()
            End Set
        End Property
        Public Property ColumnEdit As RepositoryItem
            Get
                Return FColumnEdit
            End Get
            Set(value As RepositoryItem)
                FColumnEdit = value : OnChanged()
            End Set
        End Property
        Public ReadOnly Property AbsoluteIndex As Integer
            Get
                Return If(View Is Nothing, -1, View.Columns.IndexOf(Me))
            End Get
        End Property
        ''' <summary>
        ''' This stub resizes every column of the DataGridView to its cells, while DevExpress's
        ''' BestFit sizes only this column.
        ''' </summary>
        Public Sub BestFit()
            View?.BestFitColumns()
        End Sub
        Friend Sub OnChanged()
            View?.LayoutChanged()
        End Sub
        Public Overrides Function ToString() As String
            Return GetCaption
        End Function
    End Class

    Public Class GridColumnCollection
        Inherits Collection(Of GridColumn)
        Private ReadOnly FView As ColumnView
        Friend Sub New(view As ColumnView)
            FView = view
        End Sub
        ''' <summary>The column with this field name (or, failing that, this name); Nothing if none.</summary>
        Default Public Overloads ReadOnly Property Item(fieldName As String) As GridColumn
            Get
                Return If(ColumnByFieldName(fieldName), ColumnByName(fieldName))
            End Get
        End Property
        Public Function ColumnByFieldName(fieldName As String) As GridColumn
            Return Me.FirstOrDefault(Function(c) String.Equals(c.FieldName, fieldName, StringComparison.OrdinalIgnoreCase))
        End Function
        Public Function ColumnByName(name As String) As GridColumn
            Return Me.FirstOrDefault(Function(c) String.Equals(c.Name, name, StringComparison.OrdinalIgnoreCase))
        End Function
        Public Sub AddRange(columns As GridColumn())
            For Each c In columns
                Add(c)
            Next
        End Sub
        Public Function AddField(fieldName As String) As GridColumn
            Dim c As New GridColumn() With {.FieldName = fieldName, .Name = "col" & fieldName}
            Add(c)
            Return c
        End Function
        Protected Overrides Sub InsertItem(index As Integer, item As GridColumn)
            MyBase.InsertItem(index, item)
            item.View = FView
            FView?.LayoutChanged()
        End Sub
        Protected Overrides Sub RemoveItem(index As Integer)
            Me(index).View = Nothing
            MyBase.RemoveItem(index)
            FView?.LayoutChanged()
        End Sub
        Protected Overrides Sub ClearItems()
            For Each c In Me
                c.View = Nothing
            Next
            MyBase.ClearItems()
            FView?.LayoutChanged()
        End Sub
    End Class
End Namespace

Namespace XtraGrid.Views.Base
    Public Enum ShowButtonModeEnum
        [Default]
        ShowAlways
        ShowForFocusedCell
        ShowForFocusedRow
        ShowOnlyInEditor
    End Enum

    Public Class ValidateRowEventArgs
        Inherits EventArgs
        Public Sub New(rowHandle As Integer, row As Object)
            Me.RowHandle = rowHandle : Me.Row = row
        End Sub
        Public ReadOnly Property RowHandle As Integer
        Public ReadOnly Property Row As Object
        Public Property Valid As Boolean = True
        Public Property ErrorText As String = ""
    End Class
    Public Delegate Sub ValidateRowEventHandler(sender As Object, e As ValidateRowEventArgs)

    Public Class InvalidRowExceptionEventArgs
        Inherits EventArgs
        Public Sub New(errorText As String, exception As Exception, rowHandle As Integer, row As Object)
            Me.ErrorText = errorText : Me.Exception = exception : Me.RowHandle = rowHandle : Me.Row = row
        End Sub
        Public Property ErrorText As String
        Public Property WindowCaption As String = "Error"
        Public Property ExceptionMode As ExceptionMode = ExceptionMode.DisplayError
        Public ReadOnly Property Exception As Exception
        Public ReadOnly Property RowHandle As Integer
        Public ReadOnly Property Row As Object
    End Class
    Public Delegate Sub InvalidRowExceptionEventHandler(sender As Object, e As InvalidRowExceptionEventArgs)

    Public Class FocusedRowChangedEventArgs
        Inherits EventArgs
        Public Sub New(prevFocusedRowHandle As Integer, focusedRowHandle As Integer)
            Me.PrevFocusedRowHandle = prevFocusedRowHandle : Me.FocusedRowHandle = focusedRowHandle
        End Sub
        Public ReadOnly Property PrevFocusedRowHandle As Integer
        Public ReadOnly Property FocusedRowHandle As Integer
    End Class
    Public Delegate Sub FocusedRowChangedEventHandler(sender As Object, e As FocusedRowChangedEventArgs)

    Public Class CellValueChangedEventArgs
        Inherits EventArgs
        Public Sub New(rowHandle As Integer, column As GridColumn, value As Object)
            Me.RowHandle = rowHandle : Me.Column = column : Me.Value = value
        End Sub
        Public ReadOnly Property RowHandle As Integer
        Public ReadOnly Property Column As GridColumn
        Public ReadOnly Property Value As Object
    End Class
    Public Delegate Sub CellValueChangedEventHandler(sender As Object, e As CellValueChangedEventArgs)

    Public Class OptionsLayoutColumns
        Public Property StoreAllOptions As Boolean
        Public Property StoreAppearance As Boolean
        Public Property StoreLayout As Boolean = True
        Public Property AddNewColumns As Boolean = True
        Public Property RemoveOldColumns As Boolean = True
    End Class
    Public Class OptionsLayoutGrid
        Public ReadOnly Property Columns As New OptionsLayoutColumns
        Public Property StoreAllOptions As Boolean
        Public Property StoreAppearance As Boolean
        Public Property StoreDataSettings As Boolean = True
        Public Property StoreVisualOptions As Boolean = True
    End Class

    Public Class ColumnViewOptionsBehavior
        Friend Owner As ColumnView
        Private FEditable As Boolean = True, FReadOnly As Boolean, FAdd As DefaultBoolean = DefaultBoolean.Default, FDelete As DefaultBoolean = DefaultBoolean.Default
        Public Property Editable As Boolean
            Get
                Return FEditable
            End Get
            Set(value As Boolean)
                FEditable = value : Owner?.LayoutChanged()
            End Set
        End Property
        Public Property [ReadOnly] As Boolean
            Get
                Return FReadOnly
            End Get
            Set(value As Boolean)
                FReadOnly = value : Owner?.LayoutChanged()
            End Set
        End Property
        Public Property AllowAddRows As DefaultBoolean
            Get
                Return FAdd
            End Get
            Set(value As DefaultBoolean)
                FAdd = value : Owner?.LayoutChanged()
            End Set
        End Property
        Public Property AllowDeleteRows As DefaultBoolean
            Get
                Return FDelete
            End Get
            Set(value As DefaultBoolean)
                FDelete = value : Owner?.LayoutChanged()
            End Set
        End Property
        ''' <summary>
        ''' AllowIncrementalSearch and EditorShowMode are only stored; typing never searches, and
        ''' the editor opens on a keystroke or F2 whatever the mode, unlike DevExpress, which
        ''' searches as you type when asked and opens the editor as EditorShowMode says.
        ''' </summary>
        Public Property AllowIncrementalSearch As Boolean
        Public Property EditorShowMode As Integer
        Public Property ImmediateUpdateRowPosition As Boolean = True
    End Class

    Public Class ColumnViewOptionsView
        Friend Owner As ColumnView
        Public Property ShowButtonMode As ShowButtonModeEnum
        ''' <summary>
        ''' ShowViewCaption is only stored, and no caption panel is drawn, unlike DevExpress, which
        ''' shows ViewCaption above the view when it is True.
        ''' </summary>
        Public Property ShowViewCaption As Boolean
    End Class

    ''' <summary>
    ''' These settings are only stored, and no find panel is ever shown, unlike DevExpress, where
    ''' AlwaysVisible keeps the find panel open with FindNullPrompt in its box.
    ''' </summary>
    Public Class ColumnViewOptionsFind
        Public Property AlwaysVisible As Boolean
        Public Property FindNullPrompt As String
    End Class

    Public Class ColumnViewOptionsSelection
        ''' <summary>
        ''' MultiSelect is only stored; the DataGridView's MultiSelect stays False, so one cell at a
        ''' time can be selected, unlike DevExpress, where True lets several rows be selected.
        ''' </summary>
        Public Property MultiSelect As Boolean
        Public Property EnableAppearanceFocusedCell As Boolean = True
        Public Property EnableAppearanceFocusedRow As Boolean = True
    End Class

    ''' <summary>A view of a GridControl.</summary>
    Public MustInherit Class BaseView
        Inherits Component
        Implements ISupportInitialize
        Private FGrid As GridControl
        Public Property Name As String = ""
        Public Property ViewCaption As String = ""
        Public ReadOnly Property OptionsLayout As New OptionsLayoutGrid
        Public ReadOnly Property Appearance As New AppearanceObject
        Public Property GridControl As GridControl
            Get
                Return FGrid
            End Get
            Set(value As GridControl)
                FGrid = value
                If value IsNot Nothing AndAlso Not value.ViewCollection.Contains(Me) Then value.ViewCollection.Add(Me)
                If value IsNot Nothing AndAlso value.MainView Is Nothing Then value.MainView = Me
                LayoutChanged()
            End Set
        End Property
        Protected ReadOnly Property IsMainView As Boolean
            Get
                Return FGrid IsNot Nothing AndAlso FGrid.MainView Is Me
            End Get
        End Property
        Public Overridable Sub LayoutChanged()
        End Sub
        Public Overridable Sub RefreshData()
            FGrid?.RefreshDataSource()
        End Sub
        Public Sub BeginUpdate()
            FGrid?.BeginUpdate()
        End Sub
        Public Sub EndUpdate()
            FGrid?.EndUpdate()
        End Sub
        Public Sub BeginInit() Implements ISupportInitialize.BeginInit
        End Sub
        Public Sub EndInit() Implements ISupportInitialize.EndInit
            LayoutChanged()
        End Sub
        Public MustOverride Sub SaveLayoutToStream(stream As Stream)
        Public MustOverride Sub RestoreLayoutFromStream(stream As Stream)
        Public Sub SaveLayoutToXml(fileName As String)
            Using fs = File.Create(fileName)
                SaveLayoutToStream(fs)
            End Using
        End Sub
        Public Sub RestoreLayoutFromXml(fileName As String)
            Using fs = File.OpenRead(fileName)
                RestoreLayoutFromStream(fs)
            End Using
        End Sub
    End Class

    ''' <summary>A view with columns and rows: the row/cell API over the grid's list.</summary>
    Public Class ColumnView
        Inherits BaseView
        Private FFocusOverride As Integer? = Nothing
        Private FLastFocused As Integer = XtraGrid.GridControl.InvalidRowHandle
        Private FActiveEditor As TextEdit
        Private FInitNewPending As Boolean
        Private FWatchedList As IBindingList

        Public Event FocusedRowChanged As FocusedRowChangedEventHandler
        Public Event FocusedColumnChanged As EventHandler
        Public Event CellValueChanged As CellValueChangedEventHandler
        Public Event CellValueChanging As CellValueChangedEventHandler
        Public Event InitNewRow As InitNewRowEventHandler
        Public Event ValidateRow As ValidateRowEventHandler
        Public Event InvalidRowException As InvalidRowExceptionEventHandler
        Public Event ShowingEditor As CancelEventHandler
        Public Event ShownEditor As EventHandler
        Public Event HiddenEditor As EventHandler
        Public Event RowUpdated As EventHandler
        Public Event DoubleClick As EventHandler
        Public Event Click As EventHandler

        Public Sub New()
            Columns = New GridColumnCollection(Me)
            OptionsBehavior = New ColumnViewOptionsBehavior() With {.Owner = Me}
        End Sub
        Public ReadOnly Property Columns As GridColumnCollection
        Public ReadOnly Property OptionsBehavior As ColumnViewOptionsBehavior
        Public ReadOnly Property OptionsFind As New ColumnViewOptionsFind
        Public ReadOnly Property OptionsSelection As New ColumnViewOptionsSelection
        ''' <summary>
        ''' ActiveFilterString is only stored, so every row of the list stays shown, unlike
        ''' DevExpress, which hides the rows that do not match the filter.
        ''' </summary>
        Public Property ActiveFilterString As String = ""

        Protected ReadOnly Property Dgv As DataGridView
            Get
                Return If(GridControl Is Nothing OrElse Not IsMainView, Nothing, GridControl.Grid)
            End Get
        End Property
        Private Function List() As IList
            Return If(GridControl Is Nothing, Nothing, GridControl.DataList())
        End Function

        Public Overrides Sub LayoutChanged()
            If IsMainView Then GridControl.Rebind()
        End Sub

        ''' <summary>Makes the DataGridView's columns from Columns (or from the list's fields when there are none).</summary>
        Friend Overridable Sub BuildGridColumns()
            Dim g = Dgv
            If g Is Nothing Then Return
            WatchList()
            If Columns.Count = 0 AndAlso List() IsNot Nothing Then PopulateColumns()
            Dim editable = OptionsBehavior.Editable AndAlso Not OptionsBehavior.ReadOnly
            g.AllowUserToDeleteRows = editable AndAlso OptionsBehavior.AllowDeleteRows <> DefaultBoolean.False
            g.AllowUserToAddRows = editable AndAlso OptionsBehavior.AllowAddRows <> DefaultBoolean.False AndAlso ShowsNewItemRow
            g.EditMode = If(editable, DataGridViewEditMode.EditOnKeystrokeOrF2, DataGridViewEditMode.EditProgrammatically)
            ApplyViewOptions(g)
            Dim ordered = Columns.Where(Function(c) c.Visible).Select(Function(c, i) New With {.Column = c, .Order = If(c.VisibleIndex >= 0, c.VisibleIndex, 10000 + i)}).OrderBy(Function(x) x.Order).Select(Function(x) x.Column).ToList()
            Dim same = g.Columns.Count = ordered.Count
            If same Then
                For i = 0 To ordered.Count - 1
                    If g.Columns(i).Tag IsNot ordered(i) Then same = False
                Next
            End If
            If Not same Then
                g.Columns.Clear()
                For Each c In ordered
                    g.Columns.Add(MakeGridColumn(c))
                Next
            End If
            For Each gc As DataGridViewColumn In g.Columns
                Dim c = DirectCast(gc.Tag, GridColumn)
                gc.HeaderText = CaptionOf(c)
                gc.DataPropertyName = c.FieldName
                gc.ReadOnly = Not editable OrElse Not c.OptionsColumn.AllowEdit OrElse c.OptionsColumn.ReadOnly OrElse (c.ColumnEdit IsNot Nothing AndAlso c.ColumnEdit.ReadOnly)
                If c.Width > 0 Then gc.FillWeight = c.Width : gc.Width = c.Width
                If c.DisplayFormat.FormatString <> "" Then gc.DefaultCellStyle.Format = c.DisplayFormat.FormatString
            Next
        End Sub
        Protected Overridable ReadOnly Property ShowsNewItemRow As Boolean
            Get
                Return False
            End Get
        End Property
        Protected Overridable Sub ApplyViewOptions(g As DataGridView)
        End Sub
        Private Function CaptionOf(c As GridColumn) As String
            If c.Caption <> "" Then Return c.Caption
            Dim table = TryCast(List(), DataView)?.Table
            If table IsNot Nothing AndAlso table.Columns.Contains(c.FieldName) Then Return table.Columns(c.FieldName).Caption
            Return c.FieldName
        End Function
        Private Function MakeGridColumn(c As GridColumn) As DataGridViewColumn
            Dim check = TryCast(c.ColumnEdit, RepositoryItemCheckEdit)
            Dim gc As DataGridViewColumn
            If check IsNot Nothing Then
                gc = New DataGridViewCheckBoxColumn() With {.CellTemplate = New CheckEditCell(), .ThreeState = check.AllowGrayed}
            Else
                gc = New DataGridViewTextBoxColumn()
            End If
            gc.Name = If(c.Name <> "", c.Name, "col" & c.FieldName)
            gc.Tag = c
            gc.SortMode = DataGridViewColumnSortMode.Automatic
            Return gc
        End Function

        ''' <summary>Listens to the list so the navigator counts its rows and a newly added row gets InitNewRow.</summary>
        Private Sub WatchList()
            Dim bl = TryCast(List(), IBindingList)
            If bl Is FWatchedList Then Return
            If FWatchedList IsNot Nothing Then RemoveHandler FWatchedList.ListChanged, AddressOf OnListChanged
            FWatchedList = bl
            If bl IsNot Nothing Then AddHandler bl.ListChanged, AddressOf OnListChanged
        End Sub
        Private Sub OnListChanged(sender As Object, e As ListChangedEventArgs)
            GridControl?.EmbeddedNavigator.UpdateText(GridControl, EventArgs.Empty)
            If e.ListChangedType <> ListChangedType.ItemAdded Then Return
            Dim list = DirectCast(sender, IList)
            If e.NewIndex < 0 OrElse e.NewIndex >= list.Count Then Return
            Dim drv = TryCast(list(e.NewIndex), DataRowView)
            If drv IsNot Nothing AndAlso Not drv.IsNew Then Return
            If drv Is Nothing AndAlso Not FInitNewPending Then Return
            FInitNewPending = False
            FFocusOverride = e.NewIndex
            Try
                RaiseEvent InitNewRow(Me, New InitNewRowEventArgs(e.NewIndex))
            Finally
                FFocusOverride = Nothing
            End Try
        End Sub

        Friend Sub OnCurrentCellChanged()
            Dim now = FocusedRowHandle
            If now <> FLastFocused Then
                Dim prev = FLastFocused
                FLastFocused = now
                RaiseEvent FocusedRowChanged(Me, New FocusedRowChangedEventArgs(prev, now))
            End If
            RaiseEvent FocusedColumnChanged(Me, EventArgs.Empty)
        End Sub
        Friend Sub HookGrid(g As DataGridView)
            AddHandler g.RowValidating, AddressOf OnRowValidating
            AddHandler g.DataError, AddressOf OnDataError
            AddHandler g.CellValueChanged, Sub(s, e)
                                               If e.RowIndex >= 0 AndAlso e.ColumnIndex >= 0 Then RaiseEvent CellValueChanged(Me, New CellValueChangedEventArgs(e.RowIndex, ColumnOf(e.ColumnIndex), g(e.ColumnIndex, e.RowIndex).Value))
                                           End Sub
            AddHandler g.CurrentCellDirtyStateChanged, Sub()
                                                           If g.IsCurrentCellDirty AndAlso g.CurrentCell IsNot Nothing Then
                                                               RaiseEvent CellValueChanging(Me, New CellValueChangedEventArgs(g.CurrentCell.RowIndex, ColumnOf(g.CurrentCell.ColumnIndex), g.CurrentCell.EditedFormattedValue))
                                                               If TypeOf g.CurrentCell Is DataGridViewCheckBoxCell Then g.CommitEdit(DataGridViewDataErrorContexts.Commit)
                                                           End If
                                                       End Sub
            AddHandler g.CellBeginEdit, Sub(s, e)
                                            Dim args As New CancelEventArgs()
                                            RaiseEvent ShowingEditor(Me, args)
                                            e.Cancel = args.Cancel
                                        End Sub
            AddHandler g.CellEndEdit, Sub() RaiseEvent HiddenEditor(Me, EventArgs.Empty)
            AddHandler g.EditingControlShowing, Sub() RaiseEvent ShownEditor(Me, EventArgs.Empty)
            AddHandler g.CellDoubleClick, Sub(s, e) If e.RowIndex >= 0 Then RaiseEvent DoubleClick(Me, EventArgs.Empty)
            AddHandler g.CellClick, Sub(s, e) If e.RowIndex >= 0 Then RaiseEvent Click(Me, EventArgs.Empty)
            AddHandler g.CellPainting, AddressOf OnCellPainting
            AddHandler g.CellMouseClick, AddressOf OnCellMouseClick
            AddHandler g.RowValidated, Sub() RaiseEvent RowUpdated(Me, EventArgs.Empty)
        End Sub

        Private Function ColumnOf(index As Integer) As GridColumn
            Dim g = Dgv
            If g Is Nothing OrElse index < 0 OrElse index >= g.Columns.Count Then Return Nothing
            Return TryCast(g.Columns(index).Tag, GridColumn)
        End Function
        Private Function GridColumnIndex(column As GridColumn) As Integer
            Dim g = Dgv
            If g Is Nothing OrElse column Is Nothing Then Return -1
            For i = 0 To g.Columns.Count - 1
                If g.Columns(i).Tag Is column Then Return i
            Next
            Return -1
        End Function

        ' Button-edit columns show a small button at the cell's right; clicking it presses the editor's first button.
        Private Function ButtonItemOf(columnIndex As Integer) As RepositoryItemButtonEdit
            Dim c = ColumnOf(columnIndex)
            If c Is Nothing Then Return Nothing
            Dim item = TryCast(c.ColumnEdit, RepositoryItemButtonEdit)
            If item Is Nothing OrElse TypeOf item Is RepositoryItemComboBox OrElse TypeOf item Is RepositoryItemDateEdit Then Return Nothing
            Return item
        End Function
        Private Function ButtonShown(rowIndex As Integer, columnIndex As Integer) As Boolean
            Dim g = Dgv
            Select Case If(TryCast(Me, GridView)?.OptionsView.ShowButtonMode, ShowButtonModeEnum.Default)
                Case ShowButtonModeEnum.ShowAlways : Return True
                Case ShowButtonModeEnum.ShowForFocusedRow : Return g.CurrentCell IsNot Nothing AndAlso g.CurrentCell.RowIndex = rowIndex
                Case Else : Return g.CurrentCell IsNot Nothing AndAlso g.CurrentCell.RowIndex = rowIndex AndAlso g.CurrentCell.ColumnIndex = columnIndex
            End Select
        End Function
        Private Sub OnCellPainting(sender As Object, e As DataGridViewCellPaintingEventArgs)
            If e.RowIndex < 0 OrElse e.ColumnIndex < 0 OrElse ButtonItemOf(e.ColumnIndex) Is Nothing OrElse Not ButtonShown(e.RowIndex, e.ColumnIndex) Then Return
            e.Paint(e.CellBounds, DataGridViewPaintParts.All)
            Dim r As New Rectangle(e.CellBounds.Right - 20, e.CellBounds.Top + 2, 18, e.CellBounds.Height - 5)
            ButtonRenderer.DrawButton(e.Graphics, r, "...", Dgv.Font, False, VisualStyles.PushButtonState.Normal)
            e.Handled = True
        End Sub
        Private Sub OnCellMouseClick(sender As Object, e As DataGridViewCellMouseEventArgs)
            If e.RowIndex < 0 OrElse e.ColumnIndex < 0 Then Return
            Dim item = ButtonItemOf(e.ColumnIndex)
            If item Is Nothing OrElse item.Buttons.Count = 0 Then Return
            Dim cellWidth = Dgv.GetCellDisplayRectangle(e.ColumnIndex, e.RowIndex, False).Width
            If e.X < cellWidth - 22 Then Return
            PressColumnButton(ColumnOf(e.ColumnIndex), item.Buttons(0))
        End Sub
        ''' <summary>Presses a button of the focused cell's button editor, as a click on it does.</summary>
        Private Sub PressColumnButton(column As GridColumn, button As EditorButton)
            Dim item = TryCast(column?.ColumnEdit, RepositoryItemButtonEdit)
            If item Is Nothing Then Return
            FocusedColumn = column
            Using editor = DirectCast(item.CreateEditor(), ButtonEdit)
                editor.EditValue = GetFocusedRowCellValue(column)
                Dim before = editor.EditValue
                editor.PerformButtonClick(button)
                If Not Object.Equals(before, editor.EditValue) Then SetFocusedRowCellValue(column, editor.EditValue)
            End Using
        End Sub

        Private Sub OnRowValidating(sender As Object, e As DataGridViewCellCancelEventArgs)
            Dim g = DirectCast(sender, DataGridView)
            Dim drv = TryCast(GetRow(e.RowIndex), DataRowView)
            Dim dirty = g.IsCurrentRowDirty OrElse (drv IsNot Nothing AndAlso (drv.IsNew OrElse drv.IsEdit))
            If Not dirty Then Return
            If Not ValidateRowAt(e.RowIndex) Then e.Cancel = True
        End Sub
        ''' <summary>Raises ValidateRow and, when the row is invalid, InvalidRowException; True if the row may be left.</summary>
        Private Function ValidateRowAt(handle As Integer) As Boolean
            Dim args As New ValidateRowEventArgs(handle, GetRow(handle))
            RaiseEvent ValidateRow(Me, args)
            If args.Valid Then Return True
            Return HandleInvalidRow(New InvalidRowExceptionEventArgs(args.ErrorText, Nothing, handle, args.Row))
        End Function
        Private Function HandleInvalidRow(e As InvalidRowExceptionEventArgs) As Boolean
            RaiseEvent InvalidRowException(Me, e)
            Select Case e.ExceptionMode
                Case ExceptionMode.NoAction
                    Return False
                Case ExceptionMode.Ignore
                    CancelUpdateCurrentRow()
                    Return True
                Case ExceptionMode.ThrowException
                    Throw If(e.Exception, New Exception(e.ErrorText))
                Case Else
                    Dim answer = XtraMessageBox.Show(GridControl?.FindForm(), e.ErrorText & Environment.NewLine & Environment.NewLine & "Do you want to correct the value?", e.WindowCaption, MessageBoxButtons.YesNo, MessageBoxIcon.Error)
                    If answer = DialogResult.Yes Then Return False
                    CancelUpdateCurrentRow()
                    Return True
            End Select
        End Function
        Private Sub OnDataError(sender As Object, e As DataGridViewDataErrorEventArgs)
            e.ThrowException = False
            Dim ok = HandleInvalidRow(New InvalidRowExceptionEventArgs(e.Exception?.Message, e.Exception, e.RowIndex, GetRow(e.RowIndex)))
            e.Cancel = Not ok
        End Sub

        ' ---- rows ----
        Public Property FocusedRowHandle As Integer
            Get
                If FFocusOverride.HasValue Then Return FFocusOverride.Value
                Dim g = Dgv
                If g Is Nothing OrElse g.CurrentCell Is Nothing Then
                    Dim cm = GridControl?.Manager()
                    If cm IsNot Nothing AndAlso cm.Position >= 0 AndAlso cm.Count > 0 Then Return cm.Position
                    Return XtraGrid.GridControl.InvalidRowHandle
                End If
                Dim r = g.CurrentCell.RowIndex
                If g.Rows(r).IsNewRow Then
                    Dim l = List()
                    Return If(l IsNot Nothing AndAlso r < l.Count, r, XtraGrid.GridControl.NewItemRowHandle)
                End If
                Return r
            End Get
            Set(value As Integer)
                Dim g = Dgv
                If g Is Nothing OrElse value < 0 OrElse value >= g.Rows.Count Then
                    Dim cm = GridControl?.Manager()
                    If cm IsNot Nothing AndAlso value >= 0 AndAlso value < cm.Count Then cm.Position = value
                    Return
                End If
                Dim col = If(g.CurrentCell IsNot Nothing, g.CurrentCell.ColumnIndex, FirstVisibleColumnIndex(g))
                If col >= 0 Then g.CurrentCell = g(col, value)
            End Set
        End Property
        Private Shared Function FirstVisibleColumnIndex(g As DataGridView) As Integer
            Dim c = g.Columns.GetFirstColumn(DataGridViewElementStates.Visible)
            Return If(c Is Nothing, -1, c.Index)
        End Function
        Public Property FocusedColumn As GridColumn
            Get
                Dim g = Dgv
                If g Is Nothing OrElse g.CurrentCell Is Nothing Then Return Nothing
                Return ColumnOf(g.CurrentCell.ColumnIndex)
            End Get
            Set(value As GridColumn)
                Dim g = Dgv
                Dim i = GridColumnIndex(value)
                If g Is Nothing OrElse i < 0 Then Return
                Dim r = If(g.CurrentCell IsNot Nothing, g.CurrentCell.RowIndex, If(g.Rows.Count > 0, 0, -1))
                If r >= 0 Then g.CurrentCell = g(i, r)
            End Set
        End Property
        Public ReadOnly Property DataRowCount As Integer
            Get
                Dim l = List()
                Return If(l Is Nothing, 0, l.Count)
            End Get
        End Property
        Public ReadOnly Property RowCount As Integer
            Get
                Dim g = Dgv
                Return If(g Is Nothing, DataRowCount, g.Rows.Count)
            End Get
        End Property
        Public Function IsDataRow(rowHandle As Integer) As Boolean
            Return rowHandle >= 0 AndAlso rowHandle < DataRowCount
        End Function
        Public Function IsNewItemRow(rowHandle As Integer) As Boolean
            If rowHandle = XtraGrid.GridControl.NewItemRowHandle Then Return True
            Dim drv = TryCast(GetRow(rowHandle), DataRowView)
            Return drv IsNot Nothing AndAlso drv.IsNew
        End Function
        Public Function IsValidRowHandle(rowHandle As Integer) As Boolean
            Return IsDataRow(rowHandle) OrElse rowHandle = XtraGrid.GridControl.NewItemRowHandle
        End Function
        Public Function GetRow(rowHandle As Integer) As Object
            Dim l = List()
            If l Is Nothing OrElse rowHandle < 0 OrElse rowHandle >= l.Count Then Return Nothing
            Return l(rowHandle)
        End Function
        Public Function GetFocusedRow() As Object
            Return GetRow(FocusedRowHandle)
        End Function
        Public Function GetDataRow(rowHandle As Integer) As DataRow
            Return TryCast(GetRow(rowHandle), DataRowView)?.Row
        End Function
        Public Function GetFocusedDataRow() As DataRow
            Return GetDataRow(FocusedRowHandle)
        End Function
        ''' <summary>
        ''' GetDataSourceRowIndex and GetRowHandle return their argument unchanged here, because a
        ''' handle is an index into the CurrencyManager's list; in DevExpress, handles follow the
        ''' order shown after sorting, grouping and filtering, so the two numbers can differ.
        ''' </summary>
        Public Function GetDataSourceRowIndex(rowHandle As Integer) As Integer
            Return rowHandle
        End Function
        Public Function GetRowHandle(dataSourceIndex As Integer) As Integer
            Return dataSourceIndex
        End Function
        Public Function GetSelectedRows() As Integer()
            Dim g = Dgv
            If g Is Nothing Then Return New Integer() {}
            Dim rows = g.SelectedCells.Cast(Of DataGridViewCell)().Select(Function(c) c.RowIndex).Concat(g.SelectedRows.Cast(Of DataGridViewRow)().Select(Function(r) r.Index)).Distinct().Where(Function(r) IsDataRow(r)).OrderBy(Function(r) r).ToArray()
            If rows.Length = 0 AndAlso IsDataRow(FocusedRowHandle) Then Return {FocusedRowHandle}
            Return rows
        End Function
        Public Sub SelectRow(rowHandle As Integer)
            FocusedRowHandle = rowHandle
        End Sub

        Private Function PropertyOf(item As Object, fieldName As String) As PropertyDescriptor
            If item Is Nothing OrElse String.IsNullOrEmpty(fieldName) Then Return Nothing
            Dim props = If(TypeOf item Is ICustomTypeDescriptor, DirectCast(item, ICustomTypeDescriptor).GetProperties(), TypeDescriptor.GetProperties(item))
            Return props.Find(fieldName, True)
        End Function
        Public Function GetRowCellValue(rowHandle As Integer, fieldName As String) As Object
            Dim item = GetRow(rowHandle)
            Dim pd = PropertyOf(item, fieldName)
            Return If(pd Is Nothing, Nothing, pd.GetValue(item))
        End Function
        Public Function GetRowCellValue(rowHandle As Integer, column As GridColumn) As Object
            Return If(column Is Nothing, Nothing, GetRowCellValue(rowHandle, column.FieldName))
        End Function
        Public Function GetFocusedRowCellValue(fieldName As String) As Object
            Return GetRowCellValue(FocusedRowHandle, fieldName)
        End Function
        Public Function GetFocusedRowCellValue(column As GridColumn) As Object
            Return GetRowCellValue(FocusedRowHandle, column)
        End Function
        ''' <summary>
        ''' This stub formats the value with the column's DisplayFormat.FormatString only, while
        ''' DevExpress asks the column's editor for the text, so a lookup column there shows its
        ''' display member rather than the key.
        ''' </summary>
        Public Function GetRowCellDisplayText(rowHandle As Integer, fieldName As String) As String
            Dim v = GetRowCellValue(rowHandle, fieldName)
            Dim c = Columns(fieldName)
            If c IsNot Nothing AndAlso c.DisplayFormat.FormatString <> "" Then Return c.DisplayFormat.GetDisplayText(v)
            Return If(v Is Nothing OrElse IsDBNull(v), "", Convert.ToString(v))
        End Function
        Public Function GetRowCellDisplayText(rowHandle As Integer, column As GridColumn) As String
            Return GetRowCellDisplayText(rowHandle, column?.FieldName)
        End Function
        Public Function GetFocusedDisplayText() As String
            Return GetRowCellDisplayText(FocusedRowHandle, FocusedColumn)
        End Function
        Public Sub SetRowCellValue(rowHandle As Integer, fieldName As String, value As Object)
            Dim item = GetRow(rowHandle)
            Dim pd = PropertyOf(item, fieldName)
            If pd Is Nothing Then Return
            Dim g = Dgv
            If g IsNot Nothing AndAlso g.IsCurrentCellInEditMode AndAlso g.CurrentCell.RowIndex = rowHandle AndAlso ColumnOf(g.CurrentCell.ColumnIndex)?.FieldName = fieldName Then g.CancelEdit()
            pd.SetValue(item, If(value Is Nothing AndAlso TypeOf item Is DataRowView, DBNull.Value, value))
            If g IsNot Nothing AndAlso rowHandle < g.Rows.Count Then g.InvalidateRow(rowHandle)
            RaiseEvent CellValueChanged(Me, New CellValueChangedEventArgs(rowHandle, Columns(fieldName), value))
        End Sub
        Public Sub SetRowCellValue(rowHandle As Integer, column As GridColumn, value As Object)
            If column IsNot Nothing Then SetRowCellValue(rowHandle, column.FieldName, value)
        End Sub
        Public Sub SetFocusedRowCellValue(fieldName As String, value As Object)
            SetRowCellValue(FocusedRowHandle, fieldName, value)
        End Sub
        Public Sub SetFocusedRowCellValue(column As GridColumn, value As Object)
            SetRowCellValue(FocusedRowHandle, column, value)
        End Sub
        Public Function LocateByValue(fieldName As String, value As Object) As Integer
            For i = 0 To DataRowCount - 1
                If Object.Equals(GetRowCellValue(i, fieldName), value) Then Return i
            Next
            Return XtraGrid.GridControl.InvalidRowHandle
        End Function

        ''' <summary>Adds a row to the list, focuses it and raises InitNewRow.</summary>
        Public Sub AddNewRow()
            Dim cm = GridControl?.Manager()
            FInitNewPending = True
            Try
                If cm IsNot Nothing Then
                    If Dgv IsNot Nothing AndAlso Dgv.IsCurrentCellInEditMode Then Dgv.EndEdit()
                    cm.AddNew()
                Else
                    Dim bl = TryCast(List(), IBindingList)
                    bl?.AddNew()
                End If
            Finally
                FInitNewPending = False
            End Try
        End Sub
        Public Sub DeleteRow(rowHandle As Integer)
            Dim l = List()
            If l Is Nothing OrElse rowHandle < 0 OrElse rowHandle >= l.Count Then Return
            Dim drv = TryCast(l(rowHandle), DataRowView)
            If drv IsNot Nothing Then drv.Delete() Else l.RemoveAt(rowHandle)
        End Sub
        Public Sub DeleteSelectedRows()
            For Each r In GetSelectedRows().Reverse()
                DeleteRow(r)
            Next
        End Sub
        Public Sub MoveFirst()
            If DataRowCount > 0 Then FocusedRowHandle = 0
        End Sub
        Public Sub MoveLast()
            If DataRowCount > 0 Then FocusedRowHandle = DataRowCount - 1
        End Sub
        Public Sub MoveNext()
            If FocusedRowHandle + 1 < DataRowCount Then FocusedRowHandle += 1
        End Sub
        Public Sub MovePrev()
            If FocusedRowHandle > 0 Then FocusedRowHandle -= 1
        End Sub

        ' ---- editing ----
        Public ReadOnly Property IsEditing As Boolean
            Get
                Return Dgv IsNot Nothing AndAlso Dgv.IsCurrentCellInEditMode
            End Get
        End Property
        ''' <summary>The open cell editor (its value is the text typed so far), or Nothing.</summary>
        Public ReadOnly Property ActiveEditor As BaseEdit
            Get
                Dim g = Dgv
                If g Is Nothing OrElse Not g.IsCurrentCellInEditMode Then Return Nothing
                ' One TextEdit is reused for every column and fed the cell's formatted value,
                ' while DevExpress gives an editor of the column's own type, such as a CheckEdit
                ' for a check column.
                If FActiveEditor Is Nothing Then FActiveEditor = New TextEdit()
                FActiveEditor.EditValue = g.CurrentCell.EditedFormattedValue
                FActiveEditor.IsModified = g.IsCurrentCellDirty
                Return FActiveEditor
            End Get
        End Property
        Public Property EditingValue As Object
            Get
                Return If(IsEditing, Dgv.CurrentCell.EditedFormattedValue, Nothing)
            End Get
            Set(value As Object)
                If IsEditing AndAlso Dgv.EditingControl IsNot Nothing Then Dgv.EditingControl.Text = Convert.ToString(value)
            End Set
        End Property
        Public ReadOnly Property FocusedRowModified As Boolean
            Get
                Dim g = Dgv
                If g IsNot Nothing AndAlso (g.IsCurrentCellDirty OrElse g.IsCurrentRowDirty) Then Return True
                Dim drv = TryCast(GetFocusedRow(), DataRowView)
                Return drv IsNot Nothing AndAlso drv.IsEdit AndAlso drv.Row.HasVersion(DataRowVersion.Proposed) AndAlso RowChanged(drv.Row)
            End Get
        End Property
        Private Shared Function RowChanged(row As DataRow) As Boolean
            If Not row.HasVersion(DataRowVersion.Current) Then Return True
            For Each c As DataColumn In row.Table.Columns
                If Not Object.Equals(row(c, DataRowVersion.Proposed), row(c, DataRowVersion.Current)) Then Return True
            Next
            Return False
        End Function
        Public Sub ShowEditor()
            Dgv?.BeginEdit(True)
        End Sub
        Public Sub HideEditor()
            Dgv?.CancelEdit()
            Dgv?.EndEdit()
        End Sub
        Public Sub CloseEditor()
            PostEditor()
        End Sub
        ''' <summary>Writes the open editor's value to the cell; False if that was refused.</summary>
        Public Function PostEditor() As Boolean
            Dim g = Dgv
            If g Is Nothing OrElse Not g.IsCurrentCellInEditMode Then Return True
            Return g.EndEdit()
        End Function
        ''' <summary>Validates the focused row (ValidateRow) and ends its edit; False if the row is invalid.</summary>
        Public Function UpdateCurrentRow() As Boolean
            If Not PostEditor() Then Return False
            Dim handle = FocusedRowHandle
            If Not IsDataRow(handle) Then Return True
            Dim drv = TryCast(GetRow(handle), DataRowView)
            Dim dirty = FocusedRowModified OrElse (drv IsNot Nothing AndAlso (drv.IsNew OrElse drv.IsEdit))
            If dirty AndAlso Not ValidateRowAt(handle) Then Return False
            Try
                Dim cm = GridControl?.Manager()
                If cm IsNot Nothing Then cm.EndCurrentEdit() Else drv?.EndEdit()
                Dim g = Dgv
                If g IsNot Nothing AndAlso g.Rows.Count <> DataRowCount + If(g.AllowUserToAddRows, 1, 0) Then
                    cm?.Refresh()
                    FocusedRowHandle = handle
                End If
            Catch ex As Exception When TypeOf ex Is DataException
                Return HandleInvalidRow(New InvalidRowExceptionEventArgs(ex.Message, ex, handle, drv))
            End Try
            RaiseEvent RowUpdated(Me, EventArgs.Empty)
            Return True
        End Function
        Public Sub CancelUpdateCurrentRow()
            Dim g = Dgv
            If g IsNot Nothing AndAlso g.IsCurrentCellInEditMode Then g.CancelEdit() : g.EndEdit()
            Dim cm = GridControl?.Manager()
            If cm IsNot Nothing Then
                cm.CancelCurrentEdit()
            Else
                TryCast(GetFocusedRow(), DataRowView)?.CancelEdit()
            End If
            g?.Refresh()
        End Sub

        ' ---- column errors ----
        Public Sub SetColumnError(column As GridColumn, errorText As String)
            Dim g = Dgv
            If g Is Nothing OrElse g.CurrentCell Is Nothing Then Return
            Dim r = g.CurrentCell.RowIndex
            If column Is Nothing Then
                g.Rows(r).ErrorText = If(errorText, "")
            Else
                Dim i = GridColumnIndex(column)
                If i >= 0 Then g(i, r).ErrorText = If(errorText, "")
            End If
        End Sub
        Public Function GetColumnError(column As GridColumn) As String
            Dim g = Dgv
            If g Is Nothing OrElse g.CurrentCell Is Nothing Then Return ""
            Dim r = g.CurrentCell.RowIndex
            If column Is Nothing Then Return g.Rows(r).ErrorText
            Dim i = GridColumnIndex(column)
            Return If(i >= 0, g(i, r).ErrorText, "")
        End Function
        Public ReadOnly Property HasColumnErrors As Boolean
            Get
                Dim g = Dgv
                If g Is Nothing OrElse g.CurrentCell Is Nothing Then Return False
                Dim row = g.Rows(g.CurrentCell.RowIndex)
                Return row.ErrorText <> "" OrElse row.Cells.Cast(Of DataGridViewCell)().Any(Function(c) c.ErrorText <> "")
            End Get
        End Property
        Public Sub ClearColumnErrors()
            Dim g = Dgv
            If g Is Nothing Then Return
            For Each row As DataGridViewRow In g.Rows
                row.ErrorText = ""
                For Each c As DataGridViewCell In row.Cells
                    c.ErrorText = ""
                Next
            Next
        End Sub

        ' ---- columns ----
        Public Sub PopulateColumns()
            Dim l = List()
            If l Is Nothing Then Return
            For Each pd As PropertyDescriptor In ListBindingHelper.GetListItemProperties(l)
                If Columns.ColumnByFieldName(pd.Name) Is Nothing Then
                    Dim c As New GridColumn() With {.FieldName = pd.Name, .Name = "col" & pd.Name}
                    c.VisibleIndex = Columns.Count
                    Columns.Add(c)
                End If
            Next
        End Sub
        Public Sub BestFitColumns()
            Dgv?.AutoResizeColumns(DataGridViewAutoSizeColumnsMode.AllCells)
        End Sub

        ' ---- layout ----
        ''' <summary>Writes the columns' field, caption, visibility, order and width as XML.</summary>
        Public Overrides Sub SaveLayoutToStream(stream As Stream)
            ' Every column is written whatever OptionsLayout says, unlike DevExpress, which stores
            ' only what its OptionsLayout settings select.
            Dim settings As New XmlWriterSettings() With {.Indent = True, .CloseOutput = False}
            Using w = XmlWriter.Create(stream, settings)
                w.WriteStartElement("XtraSerializer")
                w.WriteAttributeString("view", [GetType]().Name)
                w.WriteAttributeString("name", Name)
                WriteViewSettings(w)
                For Each c In Columns
                    w.WriteStartElement("Column")
                    w.WriteAttributeString("Name", c.Name)
                    w.WriteAttributeString("FieldName", c.FieldName)
                    w.WriteAttributeString("Caption", c.Caption)
                    w.WriteAttributeString("Visible", XmlConvert.ToString(c.Visible))
                    w.WriteAttributeString("VisibleIndex", XmlConvert.ToString(c.VisibleIndex))
                    w.WriteAttributeString("Width", XmlConvert.ToString(CurrentWidth(c)))
                    w.WriteEndElement()
                Next
                w.WriteEndElement()
            End Using
        End Sub
        Private Function CurrentWidth(c As GridColumn) As Integer
            Dim i = GridColumnIndex(c)
            Return If(i >= 0, Dgv.Columns(i).Width, c.Width)
        End Function
        ''' <summary>Reads what SaveLayoutToStream wrote and applies it to the columns with the same name or field.</summary>
        Public Overrides Sub RestoreLayoutFromStream(stream As Stream)
            Dim doc As New XmlDocument()
            doc.Load(stream)
            Dim root = doc.DocumentElement
            If root Is Nothing OrElse root.Name <> "XtraSerializer" Then Throw New XmlException("Not a grid layout.")
            ReadViewSettings(root)
            ' Only Column elements as written above are read; a layout saved by DevExpress has the
            ' same XtraSerializer root but nests its settings in property elements, so it loads
            ' here without changing any column.
            For Each node As XmlElement In root.SelectNodes("Column")
                Dim c = If(Columns.ColumnByName(node.GetAttribute("Name")), Columns.ColumnByFieldName(node.GetAttribute("FieldName")))
                If c Is Nothing Then Continue For
                c.Caption = node.GetAttribute("Caption")
                c.Width = XmlConvert.ToInt32(node.GetAttribute("Width"))
                c.VisibleIndex = XmlConvert.ToInt32(node.GetAttribute("VisibleIndex"))
                c.Visible = XmlConvert.ToBoolean(node.GetAttribute("Visible"))
                If c.Visible AndAlso c.VisibleIndex < 0 Then c.VisibleIndex = 0
            Next
            LayoutChanged()
        End Sub
        Protected Overridable Sub WriteViewSettings(w As XmlWriter)
        End Sub
        Protected Overridable Sub ReadViewSettings(root As XmlElement)
        End Sub
    End Class
End Namespace

Namespace XtraGrid.Views.Grid
    Public Enum NewItemRowPosition
        None
        Top
        Bottom
    End Enum

    Public Class InitNewRowEventArgs
        Inherits EventArgs
        Public Sub New(rowHandle As Integer)
            Me.RowHandle = rowHandle
        End Sub
        Public ReadOnly Property RowHandle As Integer
    End Class
    Public Delegate Sub InitNewRowEventHandler(sender As Object, e As InitNewRowEventArgs)

    Public Class GridOptionsView
        Inherits ColumnViewOptionsView
        Private FAutoWidth As Boolean = True, FIndicator As Boolean = True, FNewRow As NewItemRowPosition, FHeaders As Boolean = True
        ''' <summary>
        ''' ShowGroupPanel, ShowFooter, ShowAutoFilterRow, EnableAppearanceEvenRow,
        ''' EnableAppearanceOddRow, ShowHorizontalLines and ShowVerticalLines are only stored, while
        ''' DevExpress draws the group panel, footer, auto filter row, alternating row colors and
        ''' grid lines from them.
        ''' </summary>
        Public Property ShowGroupPanel As Boolean = True
        Public Property ShowFooter As Boolean
        Public Property ShowAutoFilterRow As Boolean
        Public Property EnableAppearanceEvenRow As Boolean
        Public Property EnableAppearanceOddRow As Boolean
        Public Property ShowHorizontalLines As DefaultBoolean
        Public Property ShowVerticalLines As DefaultBoolean
        Public Property ColumnAutoWidth As Boolean
            Get
                Return FAutoWidth
            End Get
            Set(value As Boolean)
                FAutoWidth = value : Owner?.LayoutChanged()
            End Set
        End Property
        Public Property ShowIndicator As Boolean
            Get
                Return FIndicator
            End Get
            Set(value As Boolean)
                FIndicator = value : Owner?.LayoutChanged()
            End Set
        End Property
        Public Property ShowColumnHeaders As Boolean
            Get
                Return FHeaders
            End Get
            Set(value As Boolean)
                FHeaders = value : Owner?.LayoutChanged()
            End Set
        End Property
        Public Property NewItemRowPosition As NewItemRowPosition
            Get
                Return FNewRow
            End Get
            Set(value As NewItemRowPosition)
                FNewRow = value : Owner?.LayoutChanged()
            End Set
        End Property
    End Class

    ''' <summary>The table view: rows and column headers in the grid control.</summary>
    Public Class GridView
        Inherits ColumnView
        Private FRowHeight As Integer = -1, FHeaderHeight As Integer = -1
        Private FHooked As DataGridView
        Public Sub New()
            OptionsView = New GridOptionsView() With {.Owner = Me}
        End Sub
        Public Sub New(grid As GridControl)
            Me.New()
            GridControl = grid
        End Sub
        Public ReadOnly Property OptionsView As GridOptionsView
        Public Property RowHeight As Integer
            Get
                Return FRowHeight
            End Get
            Set(value As Integer)
                FRowHeight = value : LayoutChanged()
            End Set
        End Property
        Public Property ColumnPanelRowHeight As Integer
            Get
                Return FHeaderHeight
            End Get
            Set(value As Integer)
                FHeaderHeight = value : LayoutChanged()
            End Set
        End Property
        ''' <summary>
        ''' GroupPanelText is only stored; this stub has no group panel and never groups rows,
        ''' unlike DevExpress.
        ''' </summary>
        Public Property GroupPanelText As String
        Protected Overrides ReadOnly Property ShowsNewItemRow As Boolean
            Get
                ' Top and Bottom both turn on the DataGridView's new row, which always sits below
                ' the last row, while DevExpress shows the new item row at the top of the view for
                ' Top.
                Return OptionsView.NewItemRowPosition <> NewItemRowPosition.None
            End Get
        End Property
        Protected Overrides Sub ApplyViewOptions(g As DataGridView)
            If FHooked IsNot g Then
                FHooked = g
                HookGrid(g)
            End If
            g.AutoSizeColumnsMode = If(OptionsView.ColumnAutoWidth, DataGridViewAutoSizeColumnsMode.Fill, DataGridViewAutoSizeColumnsMode.None)
            g.RowHeadersVisible = OptionsView.ShowIndicator
            g.RowHeadersWidth = 24
            g.ColumnHeadersVisible = OptionsView.ShowColumnHeaders
            If FRowHeight > 0 Then
                g.RowTemplate.Height = FRowHeight
                For Each r As DataGridViewRow In g.Rows
                    r.Height = FRowHeight
                Next
            End If
            If FHeaderHeight > 0 Then
                g.ColumnHeadersHeightSizeMode = DataGridViewColumnHeadersHeightSizeMode.DisableResizing
                g.ColumnHeadersHeight = FHeaderHeight
            End If
        End Sub
    End Class
End Namespace

Namespace XtraGrid.Views.Card
    ''' <summary>The card view; shown as a table here, with its own card settings stored in the layout.</summary>
    Public Class CardView
        Inherits GridView
        Public Property CardWidth As Integer = 200
        Public Property CardCaptionFormat As String = ""
        ''' <summary>
        ''' MaximumCardColumns and MaximumCardRows are only stored, and the rows stay a table, while
        ''' DevExpress limits how many cards it lays out across and down.
        ''' </summary>
        Public Property MaximumCardColumns As Integer = -1
        Public Property MaximumCardRows As Integer = -1
        Protected Overrides Sub WriteViewSettings(w As XmlWriter)
            w.WriteElementString("CardWidth", XmlConvert.ToString(CardWidth))
            w.WriteElementString("CardCaptionFormat", CardCaptionFormat)
        End Sub
        Protected Overrides Sub ReadViewSettings(root As XmlElement)
            Dim n = root.SelectSingleNode("CardWidth")
            If n IsNot Nothing Then CardWidth = XmlConvert.ToInt32(n.InnerText)
            n = root.SelectSingleNode("CardCaptionFormat")
            If n IsNot Nothing Then CardCaptionFormat = n.InnerText
        End Sub
    End Class
End Namespace

Namespace XtraGrid.Views.Layout
    ''' <summary>The layout view; shown as a table here, with its card size stored in the layout.</summary>
    Public Class LayoutView
        Inherits GridView
        Public Property CardMinSize As Size = New Size(200, 100)
        Protected Overrides Sub WriteViewSettings(w As XmlWriter)
            w.WriteElementString("CardMinSize", CardMinSize.Width & "," & CardMinSize.Height)
        End Sub
        Protected Overrides Sub ReadViewSettings(root As XmlElement)
            Dim n = root.SelectSingleNode("CardMinSize")
            If n Is Nothing Then Return
            Dim parts = n.InnerText.Split(","c)
            CardMinSize = New Size(XmlConvert.ToInt32(parts(0)), XmlConvert.ToInt32(parts(1)))
        End Sub
    End Class
End Namespace
