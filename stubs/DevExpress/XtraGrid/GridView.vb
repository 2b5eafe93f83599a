' Stand-in for the DevExpress grid view (DevExpress.XtraGrid.Views.Grid.GridView): rows of a data source shown and edited in a DataGridView.
Imports System.Data
Imports DevExpress.Data
Imports DevExpress.Utils
Imports DevExpress.XtraEditors
Imports DevExpress.XtraEditors.Repository
Imports DevExpress.XtraGrid.Columns
Imports DevExpress.XtraGrid.Views.Base
Imports DevExpress.XtraGrid.Views.Grid.ViewInfo

Namespace DevExpress.XtraGrid.Views.Grid

    ''' <summary>
    ''' Shows the rows of its data source (a list, a table's default view, or the list property DataMember of a
    ''' BindingSource's current item) in its visible columns. A row handle is the index of a row as shown (sorted);
    ''' _rows maps it to the data source index. Cells are drawn from the data at paint time; a cell is edited by an
    ''' in-place editor that the column's repository item creates, placed over the cell on the GridControl.
    ''' </summary>
    Public Class GridView
        Inherits ColumnView

        Private ReadOnly _sortInfo As GridColumnSortInfoCollection
        Private _list As IList
        Private _props As PropertyDescriptorCollection
        Private _rows As New List(Of Integer)
        Private _focusedRow As Integer = GridControl.InvalidRowHandle
        Private _focusedColumn As GridColumn
        Private _focusedObject As Object
        Private _editor As BaseEdit
        Private _editorColumn As GridColumn
        Private _editRow As IEditableObject
        Private ReadOnly _errors As New Dictionary(Of GridColumn, String)
        Private _notifier As IBindingList
        Private _parentSource As BindingSource
        Private _dataMember As String = ""
        Private _rawSource As Object
        Private _updateCount As Integer
        Private _dataUpdateCount As Integer
        Private _initializing As Boolean
        Private _syncing As Boolean
        Private _layoutPending As Boolean
        Private _refreshPending As Boolean
        Private _expandedRow As Integer = GridControl.InvalidRowHandle
        Private _master As GridView
        Private _sourceRow As Integer = GridControl.InvalidRowHandle
        Private _focusRectStyle As DrawFocusRectStyle = DrawFocusRectStyle.CellFocus
        Private _rowHeight As Integer = -1
        Private _vertScroll As ScrollVisibility = ScrollVisibility.Auto
        Private _shownColumns As New List(Of GridColumn)
        Friend ReadOnly Host As New Panel()
        Friend ReadOnly Grid As ViewGrid
        Private ReadOnly _footer As New Panel()

        Public Event CellValueChanged(ByVal sender As Object, ByVal e As CellValueChangedEventArgs)
        Public Event CellValueChanging(ByVal sender As Object, ByVal e As CellValueChangedEventArgs)
        Public Event CustomColumnDisplayText(ByVal sender As Object, ByVal e As CustomColumnDisplayTextEventArgs)
        Public Event CustomColumnSort(ByVal sender As Object, ByVal e As CustomColumnSortEventArgs)
        Public Event CustomDrawColumnHeader(ByVal sender As Object, ByVal e As ColumnHeaderCustomDrawEventArgs)
        Public Event CustomRowCellEditForEditing(ByVal sender As Object, ByVal e As CustomRowCellEditEventArgs)
        Public Event CustomUnboundColumnData(ByVal sender As Object, ByVal e As CustomColumnDataEventArgs)
        Public Event EndSorting As EventHandler
        Public Event FocusedRowChanged(ByVal sender As Object, ByVal e As FocusedRowChangedEventArgs)
        Public Event GotFocus As EventHandler
        Public Event KeyDown As KeyEventHandler
        Public Event MasterRowExpanded(ByVal sender As Object, ByVal e As CustomMasterRowEventArgs)
        Public Event RowCellStyle(ByVal sender As Object, ByVal e As RowCellStyleEventArgs)
        Public Event RowCountChanged As EventHandler
        Public Event RowStyle(ByVal sender As Object, ByVal e As RowStyleEventArgs)
        Public Event ShowingEditor As CancelEventHandler
        Public Event ShownEditor As EventHandler

        Public Sub New()
            _sortInfo = New GridColumnSortInfoCollection(Me)
            Appearance = New GridViewAppearances(Me)
            OptionsCustomization = New GridOptionsCustomization(Me)
            OptionsView = New GridOptionsView(Me)
            Grid = New ViewGrid(Me)
            Grid.Dock = DockStyle.Fill
            _footer.Dock = DockStyle.Bottom
            _footer.Height = 20
            _footer.Visible = False
            AddHandler _footer.Paint, AddressOf PaintFooter
            Host.Controls.Add(Grid)
            Host.Controls.Add(_footer)
        End Sub

#Region " Plain settings "

        Public ReadOnly Property Appearance As GridViewAppearances
        Public ReadOnly Property OptionsBehavior As New GridOptionsBehavior()
        Public ReadOnly Property OptionsCustomization As GridOptionsCustomization
        Public ReadOnly Property OptionsDetail As New GridOptionsDetail()
        Public ReadOnly Property OptionsFilter As New GridOptionsFilter()
        Public ReadOnly Property OptionsHint As New GridOptionsHint()
        Public ReadOnly Property OptionsMenu As New GridOptionsMenu()
        Public ReadOnly Property OptionsNavigation As New GridOptionsNavigation()
        Public ReadOnly Property OptionsPrint As New GridOptionsPrint()
        Public ReadOnly Property OptionsView As GridOptionsView
        Public Property CustomizationFormBounds As Rectangle
        ''' <summary>
        ''' Rows are not grouped by this stub's view, so this setting,
        ''' OptionsCustomization.AllowGroup and OptionsView.ShowGroupPanel change nothing it draws.
        ''' DevExpress groups rows by columns that have a group index and shows a group panel.
        ''' </summary>
        Public Property GroupFooterShowMode As GroupFooterShowMode = GroupFooterShowMode.VisibleIfExpanded
        Public Property NewItemRowText As String = ""
        Public Property ScrollStyle As ScrollStyleFlags = ScrollStyleFlags.LiveVertScroll
        Public Property ShowButtonMode As ShowButtonModeEnum = ShowButtonModeEnum.Default
        Public Property ViewCaption As String = ""

        Public ReadOnly Property SortInfo As GridColumnSortInfoCollection
            Get
                Return _sortInfo
            End Get
        End Property

        Public Property FocusRectStyle As DrawFocusRectStyle
            Get
                Return _focusRectStyle
            End Get
            Set(value As DrawFocusRectStyle)
                _focusRectStyle = value
                Grid.Invalidate()
            End Set
        End Property

        ''' <summary>Row height in pixels (-1: the default).</summary>
        Public Property RowHeight As Integer
            Get
                Return _rowHeight
            End Get
            Set(value As Integer)
                _rowHeight = value
                LayoutChanged()
            End Set
        End Property

        Public Property VertScrollVisibility As ScrollVisibility
            Get
                Return _vertScroll
            End Get
            Set(value As ScrollVisibility)
                _vertScroll = value
                LayoutChanged()
            End Set
        End Property

#End Region

#Region " Rows and data "

        ''' <summary>The list the rows come from (a DataView for a DataTable).</summary>
        Public ReadOnly Property DataSource As Object
            Get
                Return _list
            End Get
        End Property

        Public ReadOnly Property RowCount As Integer
            Get
                Return _rows.Count
            End Get
        End Property

        Public ReadOnly Property DataRowCount As Integer
            Get
                ' Equal to RowCount in this stub, which has no group rows or new item row. In
                ' DevExpress, RowCount also counts visible group rows while DataRowCount counts
                ' only data rows.
                Return _rows.Count
            End Get
        End Property

        ''' <summary>True while this view shows the details of a master row.</summary>
        Public ReadOnly Property IsDetailView As Boolean
            Get
                Return _master IsNot Nothing
            End Get
        End Property

        ''' <summary>For a detail view, the handle of its master row.</summary>
        Public ReadOnly Property SourceRowHandle As Integer
            Get
                Return _sourceRow
            End Get
        End Property

        Friend Function IsValidRowHandle(ByVal rowHandle As Integer) As Boolean
            Return rowHandle >= 0 AndAlso rowHandle < _rows.Count
        End Function

        Public Function GetRow(ByVal rowHandle As Integer) As Object
            If Not IsValidRowHandle(rowHandle) OrElse _rows(rowHandle) >= _list.Count Then Return Nothing
            Return _list(_rows(rowHandle))
        End Function

        Public Function GetDataRow(ByVal rowHandle As Integer) As DataRow
            Dim view As DataRowView = TryCast(GetRow(rowHandle), DataRowView)
            If view Is Nothing Then Return Nothing
            Return view.Row
        End Function

        Public Function GetFocusedRow() As Object
            Return GetRow(_focusedRow)
        End Function

        ''' <summary>The handle of a data source row (InvalidRowHandle when it is not shown).</summary>
        Public Function GetRowHandle(ByVal listSourceRowIndex As Integer) As Integer
            Dim h As Integer = _rows.IndexOf(listSourceRowIndex)
            Return If(h < 0, GridControl.InvalidRowHandle, h)
        End Function

        ''' <summary>The data source index of a shown row (InvalidRowHandle when the handle shows none).</summary>
        Public Function GetDataSourceRowIndex(ByVal rowHandle As Integer) As Integer
            Return If(IsValidRowHandle(rowHandle), _rows(rowHandle), GridControl.InvalidRowHandle)
        End Function

        ''' <summary>Sets a field of a row (through the column of that field, if any) and raises CellValueChanged; an editor open on that cell takes the new value, so closing it does not post the old one back.</summary>
        Public Sub SetRowCellValue(ByVal rowHandle As Integer, ByVal fieldName As String, ByVal value As Object)
            Dim column As GridColumn = Columns(fieldName)
            If column Is Nothing Then
                column = New GridColumn()
                column.FieldName = fieldName
            End If
            If SetCellValue(rowHandle, column, value) AndAlso _editor IsNot Nothing AndAlso rowHandle = _focusedRow AndAlso column Is _editorColumn Then
                _editor.Properties.SetInitialValue(_editor, GetCellValue(rowHandle, column))
            End If
        End Sub

        Public Sub DeleteRow(ByVal rowHandle As Integer)
            If Not IsValidRowHandle(rowHandle) Then Return
            HideEditor()
            _editRow = Nothing
            _list.RemoveAt(_rows(rowHandle))
            If _notifier Is Nothing Then RefreshData()
        End Sub

        ''' <summary>Reads the rows again, re-sorts them and repaints; the focus stays on the same data row where it can.</summary>
        Public Sub RefreshData()
            If _dataUpdateCount > 0 OrElse _initializing Then
                _refreshPending = True
                Return
            End If
            _refreshPending = False
            CloseEditor()
            Dim focusedObject As Object = _focusedObject
            Dim oldCount As Integer = _rows.Count
            Dim oldFocus As Integer = _focusedRow
            Dim rows As New List(Of Integer)
            If _list IsNot Nothing Then
                For i As Integer = 0 To _list.Count - 1
                    rows.Add(i)
                Next
            End If
            _rows = rows
            If _sortInfo.Count > 0 AndAlso rows.Count > 1 Then
                Dim sorted As New List(Of Integer)(rows)
                Try
                    sorted.Sort(AddressOf CompareRows)
                    _rows = sorted
                Catch ex As Exception
                End Try
            End If
            If _expandedRow <> GridControl.InvalidRowHandle AndAlso GridControl IsNot Nothing Then
                _expandedRow = GridControl.InvalidRowHandle
                GridControl.HideDetails()
            End If
            SyncGridRows()
            Dim newFocus As Integer = GridControl.InvalidRowHandle
            If _rows.Count > 0 Then
                If focusedObject IsNot Nothing Then newFocus = IndexOfObject(focusedObject)
                If newFocus < 0 Then newFocus = Math.Max(0, Math.Min(oldFocus, _rows.Count - 1))
            End If
            _focusedRow = GridControl.InvalidRowHandle
            SetFocusedRowCore(newFocus, newFocus <> oldFocus OrElse Not Object.Equals(GetRow(newFocus), focusedObject))
            If oldCount <> _rows.Count Then RaiseEvent RowCountChanged(Me, EventArgs.Empty)
            UpdateTotalSummary()
            Grid.Invalidate()
        End Sub

        Public Sub RefreshRow(ByVal rowHandle As Integer)
            If rowHandle >= 0 AndAlso rowHandle < Grid.RowCount Then Grid.InvalidateRow(rowHandle)
        End Sub

        Public Sub BeginUpdate()
            _updateCount += 1
        End Sub

        Public Sub EndUpdate()
            If _updateCount > 0 Then _updateCount -= 1
            If _updateCount = 0 Then
                If _layoutPending Then LayoutChanged()
                Grid.Invalidate()
            End If
        End Sub

        Public Overrides Sub BeginDataUpdate()
            _dataUpdateCount += 1
        End Sub

        Public Overrides Sub EndDataUpdate()
            If _dataUpdateCount > 0 Then _dataUpdateCount -= 1
            If _dataUpdateCount = 0 Then RefreshData()
        End Sub

        Public Overrides Sub BeginInit()
            _initializing = True
        End Sub

        Public Overrides Sub EndInit()
            _initializing = False
            LayoutChanged()
            If _refreshPending Then RefreshData()
        End Sub

        ''' <summary>Takes a new data source: the list itself, a table's default view, or the DataMember list of a BindingSource's current item.</summary>
        Friend Sub Bind(ByVal source As Object, ByVal dataMember As String)
            HideEditor()
            Try
                EndRowEdit()
            Catch ex As Exception
            End Try
            If _parentSource IsNot Nothing Then
                RemoveHandler _parentSource.CurrentChanged, AddressOf ParentSourceChanged
                RemoveHandler _parentSource.DataSourceChanged, AddressOf ParentSourceChanged
            End If
            _rawSource = source
            _dataMember = If(dataMember, "")
            _parentSource = Nothing
            If TypeOf source Is BindingSource AndAlso _dataMember.Length > 0 Then
                _parentSource = CType(source, BindingSource)
                AddHandler _parentSource.CurrentChanged, AddressOf ParentSourceChanged
                AddHandler _parentSource.DataSourceChanged, AddressOf ParentSourceChanged
            End If
            ResolveList()
        End Sub

        Private Sub ParentSourceChanged(ByVal sender As Object, ByVal e As EventArgs)
            ResolveList()
        End Sub

        Private Sub ResolveList()
            Dim list As Object = Nothing
            Try
                If _parentSource IsNot Nothing Then
                    If _parentSource.Current IsNot Nothing Then list = ListBindingHelper.GetList(_parentSource.Current, _dataMember)
                ElseIf _rawSource IsNot Nothing Then
                    list = ListBindingHelper.GetList(_rawSource, _dataMember)
                End If
            Catch ex As ArgumentException
                list = Nothing
            End Try
            If list IsNot Nothing AndAlso Not TypeOf list Is IList Then list = New ArrayList() From {list}
            If _notifier IsNot Nothing Then RemoveHandler _notifier.ListChanged, AddressOf OnListChanged
            If list IsNot _list Then
                _focusedRow = GridControl.InvalidRowHandle
                _focusedObject = Nothing
            End If
            _list = CType(list, IList)
            _notifier = TryCast(_list, IBindingList)
            If _notifier IsNot Nothing Then AddHandler _notifier.ListChanged, AddressOf OnListChanged
            _props = Nothing
            RefreshData()
        End Sub

        Private Sub OnListChanged(ByVal sender As Object, ByVal e As ListChangedEventArgs)
            If e.ListChangedType = ListChangedType.ItemChanged Then
                RefreshRow(GetRowHandle(e.NewIndex))
                Return
            End If
            If e.ListChangedType = ListChangedType.PropertyDescriptorAdded OrElse e.ListChangedType = ListChangedType.PropertyDescriptorDeleted OrElse e.ListChangedType = ListChangedType.PropertyDescriptorChanged Then _props = Nothing
            RefreshData()
        End Sub

        Private Function IndexOfObject(ByVal item As Object) As Integer
            Dim rowView As DataRowView = TryCast(item, DataRowView)
            For h As Integer = 0 To _rows.Count - 1
                Dim candidate As Object = _list(_rows(h))
                If Object.Equals(candidate, item) Then Return h
                If rowView IsNot Nothing AndAlso TypeOf candidate Is DataRowView AndAlso CType(candidate, DataRowView).Row Is rowView.Row Then Return h
            Next
            Return -1
        End Function

        Private Function FindProperty(ByVal fieldName As String) As PropertyDescriptor
            If _list Is Nothing OrElse String.IsNullOrEmpty(fieldName) Then Return Nothing
            If _props Is Nothing OrElse _props.Count = 0 Then
                _props = ListBindingHelper.GetListItemProperties(_list)
                If _props.Count = 0 AndAlso _list.Count > 0 Then _props = TypeDescriptor.GetProperties(_list(0))
            End If
            Return _props.Find(fieldName, True)
        End Function

        ''' <summary>The value of a column in a data source row: its field, or for an unbound column what CustomUnboundColumnData gives.</summary>
        Private Function GetListValue(ByVal listIndex As Integer, ByVal column As GridColumn) As Object
            If _list Is Nothing OrElse listIndex < 0 OrElse listIndex >= _list.Count OrElse column Is Nothing Then Return Nothing
            If column.UnboundType <> UnboundColumnType.Bound Then
                Dim e As New CustomColumnDataEventArgs(column, listIndex)
                RaiseEvent CustomUnboundColumnData(Me, e)
                Return e.Value
            End If
            Dim prop As PropertyDescriptor = FindProperty(column.FieldName)
            If prop Is Nothing Then Return Nothing
            Return prop.GetValue(_list(listIndex))
        End Function

        Friend Function GetCellValue(ByVal rowHandle As Integer, ByVal column As GridColumn) As Object
            If Not IsValidRowHandle(rowHandle) Then Return Nothing
            Return GetListValue(_rows(rowHandle), column)
        End Function

        ''' <summary>Writes a cell to its row (beginning the row's edit), records a failure as the column's error, and raises CellValueChanged.</summary>
        Private Function SetCellValue(ByVal rowHandle As Integer, ByVal column As GridColumn, ByVal value As Object) As Boolean
            If Not IsValidRowHandle(rowHandle) Then Return False
            Dim row As Object = GetRow(rowHandle)
            Dim prop As PropertyDescriptor = FindProperty(column.FieldName)
            If prop Is Nothing OrElse prop.IsReadOnly OrElse column.UnboundType <> UnboundColumnType.Bound Then Return False
            Try
                Dim editable As IEditableObject = TryCast(row, IEditableObject)
                If editable IsNot Nothing AndAlso _editRow IsNot editable Then
                    EndRowEdit()
                    editable.BeginEdit()
                    _editRow = editable
                End If
                prop.SetValue(row, ConvertValue(value, prop.PropertyType))
                _errors.Remove(column)
            Catch ex As Exception
                _errors(column) = If(ex.InnerException, ex).Message
                Return False
            End Try
            RefreshRow(rowHandle)
            RaiseEvent CellValueChanged(Me, New CellValueChangedEventArgs(column, value))
            Return True
        End Function

        Private Shared Function ConvertValue(ByVal value As Object, ByVal type As Type) As Object
            Dim target As Type = If(Nullable.GetUnderlyingType(type), type)
            If value Is Nothing OrElse IsDBNull(value) Then
                If type.IsValueType AndAlso Nullable.GetUnderlyingType(type) Is Nothing Then Return DBNull.Value
                Return If(type Is GetType(Object), value, Nothing)
            End If
            If target.IsInstanceOfType(value) OrElse target Is GetType(Object) Then Return value
            If TypeOf value Is IConvertible Then Return Convert.ChangeType(value, target)
            Return value
        End Function

        Private Sub EndRowEdit()
            Dim editing As IEditableObject = _editRow
            _editRow = Nothing
            If editing IsNot Nothing Then editing.EndEdit()
        End Sub

#End Region

#Region " Focus "

        Public Property FocusedRowHandle As Integer
            Get
                Return _focusedRow
            End Get
            Set(value As Integer)
                ' Only handles from 0 to RowCount - 1 are taken here. DevExpress also focuses
                ' group rows (negative handles) and, when it is shown, the new item row through
                ' NewItemRowHandle.
                If value = _focusedRow OrElse Not IsValidRowHandle(value) Then Return
                SetFocusedRowCore(value, True)
            End Set
        End Property

        Public Overrides Property FocusedColumn As GridColumn
            Get
                Return _focusedColumn
            End Get
            Set(value As GridColumn)
                If value Is _focusedColumn Then Return
                CloseEditor()
                _focusedColumn = value
                SyncCurrentCell()
                Grid.Invalidate()
            End Set
        End Property

        Public Property TopRowIndex As Integer
            Get
                Return Math.Max(0, Grid.FirstDisplayedScrollingRowIndex)
            End Get
            Set(value As Integer)
                If value >= 0 AndAlso value < Grid.RowCount Then
                    Try
                        Grid.FirstDisplayedScrollingRowIndex = value
                    Catch ex As Exception
                    End Try
                End If
            End Set
        End Property

        ''' <summary>Moves the focus to a row: the open editor is closed, a row being edited is ended, FocusedRowChanged is raised.</summary>
        Private Sub SetFocusedRowCore(ByVal rowHandle As Integer, ByVal raise As Boolean)
            If rowHandle <> _focusedRow Then
                CloseEditor()
                If _editRow IsNot Nothing AndAlso Not Object.Equals(GetRow(rowHandle), _editRow) Then EndRowEdit()
                Dim old As Integer = _focusedRow
                _focusedRow = rowHandle
                If IsValidRowHandle(old) Then RefreshRow(old)
            End If
            _focusedObject = GetRow(_focusedRow)
            If _focusedColumn Is Nothing Then _focusedColumn = FirstFocusableColumn(True)
            SyncCurrentCell()
            RefreshRow(_focusedRow)
            If raise Then RaiseEvent FocusedRowChanged(Me, New FocusedRowChangedEventArgs())
        End Sub

        Public Sub MoveLast()
            If _rows.Count > 0 Then FocusedRowHandle = _rows.Count - 1
        End Sub

        Public Sub SelectCell(ByVal rowHandle As Integer, ByVal column As GridColumn)
            FocusedRowHandle = rowHandle
            If column IsNot Nothing Then FocusedColumn = column
        End Sub

        Public Sub MakeRowVisible(ByVal rowHandle As Integer, ByVal invalidate As Boolean)
            If rowHandle < 0 OrElse rowHandle >= Grid.RowCount Then Return
            If IsRowVisible(rowHandle) <> RowVisibleState.Visible Then TopRowIndex = rowHandle
            If invalidate Then RefreshRow(rowHandle)
        End Sub

        Public Function IsRowVisible(ByVal rowHandle As Integer) As RowVisibleState
            If rowHandle < 0 OrElse rowHandle >= Grid.RowCount Then Return RowVisibleState.Hidden
            Dim shown As Rectangle = Grid.GetRowDisplayRectangle(rowHandle, True)
            If shown.Height <= 0 Then Return RowVisibleState.Hidden
            If shown.Height < Grid.Rows(rowHandle).Height Then Return RowVisibleState.Partially
            Return RowVisibleState.Visible
        End Function

        Public Function Focus() As Boolean
            If Not Grid.CanFocus Then Return False
            Return Grid.Focus()
        End Function

        ''' <summary>Keeps the table's current cell on the focused row and column.</summary>
        Friend Sub SyncCurrentCell()
            If _syncing Then Return
            Dim ci As Integer = _shownColumns.IndexOf(_focusedColumn)
            If ci < 0 AndAlso _shownColumns.Count > 0 Then ci = If(Grid.CurrentCell IsNot Nothing, Grid.CurrentCell.ColumnIndex, 0)
            _syncing = True
            Try
                If IsValidRowHandle(_focusedRow) AndAlso _focusedRow < Grid.RowCount AndAlso ci >= 0 Then
                    If Grid.CurrentCell Is Nothing OrElse Grid.CurrentCell.RowIndex <> _focusedRow OrElse Grid.CurrentCell.ColumnIndex <> ci Then Grid.CurrentCell = Grid(ci, _focusedRow)
                ElseIf Grid.CurrentCell IsNot Nothing AndAlso Not IsValidRowHandle(_focusedRow) Then
                    Grid.CurrentCell = Nothing
                End If
            Catch ex As Exception
            Finally
                _syncing = False
            End Try
        End Sub

        ''' <summary>The user moved the table's current cell.</summary>
        Friend Sub GridCurrentCellChanged()
            If _syncing OrElse Grid.CurrentCell Is Nothing Then Return
            Dim column As GridColumn = ShownColumn(Grid.CurrentCell.ColumnIndex)
            If column IsNot Nothing AndAlso column.OptionsColumn.AllowFocus AndAlso column IsNot _focusedColumn Then
                CloseEditor()
                _focusedColumn = column
            End If
            If Grid.CurrentCell.RowIndex <> _focusedRow Then
                _syncing = True
                Try
                    SetFocusedRowCore(Grid.CurrentCell.RowIndex, True)
                Finally
                    _syncing = False
                End Try
            End If
            Grid.Invalidate()
        End Sub

        Private Function FirstFocusableColumn(ByVal first As Boolean) As GridColumn
            Dim result As GridColumn = Nothing
            For Each c As GridColumn In _shownColumns
                If c.OptionsColumn.AllowFocus Then
                    result = c
                    If first Then Exit For
                End If
            Next
            Return result
        End Function

        Friend Sub RaiseGotFocus()
            If GridControl IsNot Nothing Then GridControl.ViewGotFocus(Me)
            RaiseEvent GotFocus(Me, EventArgs.Empty)
            Grid.Invalidate()
        End Sub

#End Region

#Region " Columns and layout "

        Public ReadOnly Property VisibleColumns As GridColumnReadOnlyCollection
            Get
                Return New GridColumnReadOnlyCollection(GetVisibleColumns())
            End Get
        End Property

        Private Function GetVisibleColumns() As List(Of GridColumn)
            Dim result As New List(Of GridColumn)
            For Each c As GridColumn In Columns
                If c.Visible Then result.Add(c)
            Next
            Dim order As New List(Of GridColumn)(result)
            result.Sort(Function(a, b) If(a.VisibleIndex <> b.VisibleIndex, a.VisibleIndex.CompareTo(b.VisibleIndex), order.IndexOf(a).CompareTo(order.IndexOf(b))))
            Return result
        End Function

        Friend Function ShownColumn(ByVal index As Integer) As GridColumn
            If index < 0 OrElse index >= _shownColumns.Count Then Return Nothing
            Return _shownColumns(index)
        End Function

        ''' <summary>Rebuilds the table's columns from the visible columns and applies the view options.</summary>
        Friend Sub LayoutChanged()
            If _initializing OrElse _updateCount > 0 Then
                _layoutPending = True
                Return
            End If
            _layoutPending = False
            HideEditor()
            _syncing = True
            Try
                _shownColumns = GetVisibleColumns()
                Grid.Rows.Clear()
                Grid.Columns.Clear()
                For Each c As GridColumn In _shownColumns
                    Dim dc As New DataGridViewTextBoxColumn()
                    dc.ToolTipText = c.ToolTip
                    dc.SortMode = DataGridViewColumnSortMode.Programmatic
                    dc.MinimumWidth = Math.Max(2, c.MinWidth)
                    dc.Width = Math.Max(dc.MinimumWidth, c.Width)
                    dc.FillWeight = Math.Max(1, c.Width)
                    dc.Resizable = If(c.OptionsColumn.AllowSize AndAlso Not c.OptionsColumn.FixedWidth AndAlso OptionsCustomization.AllowColumnResizing, DataGridViewTriState.True, DataGridViewTriState.False)
                    dc.AutoSizeMode = If(c.OptionsColumn.FixedWidth, DataGridViewAutoSizeColumnMode.None, DataGridViewAutoSizeColumnMode.Fill)
                    If TypeOf c.ColumnEdit Is RepositoryItemMemoEdit Then dc.DefaultCellStyle.WrapMode = DataGridViewTriState.True
                    Grid.Columns.Add(dc)
                Next
                Grid.RowHeadersVisible = OptionsView.ShowIndicator
                Grid.ColumnHeadersVisible = OptionsView.ShowColumnHeaders
                Grid.ScrollBars = If(_vertScroll = ScrollVisibility.Never, ScrollBars.Horizontal, ScrollBars.Both)
                If _rowHeight > 0 Then
                    Grid.RowTemplate.Height = _rowHeight
                    Grid.RowTemplate.MinimumHeight = _rowHeight
                End If
                Grid.AutoSizeRowsMode = If(OptionsView.RowAutoHeight, DataGridViewAutoSizeRowsMode.AllCells, DataGridViewAutoSizeRowsMode.None)
                _footer.Visible = OptionsView.ShowFooter
            Finally
                _syncing = False
            End Try
            SyncGridRows()
            SyncCurrentCell()
            UpdateSortGlyphs()
            SyncHeaders()
        End Sub

        ''' <summary>Header captions and fonts as the columns have them now (called before each paint).</summary>
        Friend Sub SyncHeaders()
            For i As Integer = 0 To Math.Min(_shownColumns.Count, Grid.Columns.Count) - 1
                Dim c As GridColumn = _shownColumns(i)
                Dim caption As String = If(c.OptionsColumn.ShowCaption, c.Caption, "")
                If Grid.Columns(i).HeaderText <> caption Then Grid.Columns(i).HeaderText = caption
                Dim font As Font = If(c.AppearanceHeader.Font, Appearance.HeaderPanel.Font)
                If font IsNot Nothing AndAlso Grid.Columns(i).HeaderCell.Style.Font IsNot font Then Grid.Columns(i).HeaderCell.Style.Font = font
            Next
        End Sub

        ''' <summary>Gives the table one row per shown row (it can have rows only when it has columns).</summary>
        Private Sub SyncGridRows()
            Dim wanted As Integer = If(Grid.Columns.Count > 0, _rows.Count, 0)
            If Grid.RowCount = wanted Then Return
            _syncing = True
            Try
                Grid.CurrentCell = Nothing
                If wanted = 0 Then
                    Grid.Rows.Clear()
                Else
                    Grid.RowCount = wanted
                End If
            Catch ex As Exception
            Finally
                _syncing = False
            End Try
        End Sub

#End Region

#Region " Sorting "

        Private Function CompareRows(ByVal a As Integer, ByVal b As Integer) As Integer
            For Each info As GridColumnSortInfo In _sortInfo
                If info.Column Is Nothing OrElse info.SortOrder = ColumnSortOrder.None Then Continue For
                Dim result As Integer
                Dim handled As Boolean = False
                If info.Column.SortMode = ColumnSortMode.Custom Then
                    Dim e As New CustomColumnSortEventArgs(info.Column, a, b)
                    RaiseEvent CustomColumnSort(Me, e)
                    handled = e.Handled
                    result = e.Result
                End If
                If Not handled Then
                    Dim v1 As Object = GetListValue(a, info.Column)
                    Dim v2 As Object = GetListValue(b, info.Column)
                    If info.Column.SortMode = ColumnSortMode.DisplayText Then
                        result = String.Compare(GetDisplayText(a, info.Column, v1), GetDisplayText(b, info.Column, v2), StringComparison.CurrentCultureIgnoreCase)
                    Else
                        result = CompareValues(v1, v2)
                    End If
                End If
                If info.SortOrder = ColumnSortOrder.Descending Then result = -result
                If result <> 0 Then Return result
            Next
            Return a.CompareTo(b)
        End Function

        Private Shared Function CompareValues(ByVal v1 As Object, ByVal v2 As Object) As Integer
            Dim null1 As Boolean = v1 Is Nothing OrElse IsDBNull(v1)
            Dim null2 As Boolean = v2 Is Nothing OrElse IsDBNull(v2)
            If null1 OrElse null2 Then Return If(null1, 0, 1) - If(null2, 0, 1)
            If TypeOf v1 Is String OrElse TypeOf v2 Is String Then Return String.Compare(v1.ToString(), v2.ToString(), StringComparison.CurrentCultureIgnoreCase)
            If v1.GetType() Is v2.GetType() AndAlso TypeOf v1 Is IComparable Then Return CType(v1, IComparable).CompareTo(v2)
            Try
                Return Convert.ToDecimal(v1).CompareTo(Convert.ToDecimal(v2))
            Catch ex As Exception
                Return String.Compare(v1.ToString(), v2.ToString(), StringComparison.CurrentCulture)
            End Try
        End Function

        ''' <summary>A click on a sortable column header: sorts by that column (ascending, then descending), Ctrl adds it to the sort.</summary>
        Friend Sub HeaderClicked(ByVal column As GridColumn)
            If column Is Nothing OrElse Not OptionsCustomization.AllowSort OrElse column.OptionsColumn.AllowSort = DefaultBoolean.False Then Return
            Dim order As ColumnSortOrder = ColumnSortOrder.Ascending
            Dim keep As New List(Of GridColumnSortInfo)
            For Each info As GridColumnSortInfo In _sortInfo
                If info.Column Is column Then
                    If info.SortOrder = ColumnSortOrder.Ascending Then order = ColumnSortOrder.Descending
                ElseIf (Control.ModifierKeys And Keys.Control) = Keys.Control Then
                    keep.Add(info)
                End If
            Next
            keep.Add(New GridColumnSortInfo(column, order))
            CloseEditor()
            BeginDataUpdate()
            _sortInfo.Clear()
            _sortInfo.AddRange(keep.ToArray())
            EndDataUpdate()
            UpdateSortGlyphs()
            RaiseEvent EndSorting(Me, EventArgs.Empty)
        End Sub

        Private Sub UpdateSortGlyphs()
            For i As Integer = 0 To _shownColumns.Count - 1
                Dim glyph As SortOrder = SortOrder.None
                For Each info As GridColumnSortInfo In _sortInfo
                    If info.Column Is _shownColumns(i) Then glyph = If(info.SortOrder = ColumnSortOrder.Descending, SortOrder.Descending, If(info.SortOrder = ColumnSortOrder.Ascending, SortOrder.Ascending, SortOrder.None))
                Next
                Grid.Columns(i).HeaderCell.SortGlyphDirection = glyph
            Next
        End Sub

#End Region

#Region " Display "

        ''' <summary>The text of a cell: the column's DisplayFormat, else its repository item's text, then CustomColumnDisplayText.</summary>
        Private Function GetDisplayText(ByVal listIndex As Integer, ByVal column As GridColumn, ByVal value As Object) As String
            Dim text As String
            If column.DisplayFormat.FormatType <> FormatType.None AndAlso Not String.IsNullOrEmpty(column.DisplayFormat.FormatString) AndAlso Not TypeOf column.ColumnEdit Is RepositoryItemLookUpEdit Then
                text = column.DisplayFormat.GetDisplayText(value)
            ElseIf column.ColumnEdit IsNot Nothing Then
                text = column.ColumnEdit.GetDisplayText(value)
            ElseIf value Is Nothing OrElse IsDBNull(value) Then
                text = ""
            ElseIf TypeOf value Is Date Then
                text = CDate(value).ToShortDateString()
            Else
                text = Convert.ToString(value)
            End If
            Dim e As New CustomColumnDisplayTextEventArgs(column, listIndex, value, text)
            RaiseEvent CustomColumnDisplayText(Me, e)
            Return If(e.DisplayText, "")
        End Function

        ''' <summary>How a cell is drawn: row (even/odd), column, RowStyle, focused row and cell, then RowCellStyle.</summary>
        Friend Function GetCellAppearance(ByVal rowHandle As Integer, ByVal column As GridColumn) As AppearanceObject
            Dim a As New AppearanceObject()
            Merge(a, Appearance.Row)
            If OptionsView.EnableAppearanceEvenRow AndAlso rowHandle Mod 2 = 0 Then Merge(a, Appearance.EvenRow)
            If OptionsView.EnableAppearanceOddRow AndAlso rowHandle Mod 2 = 1 Then Merge(a, Appearance.OddRow)
            If column IsNot Nothing Then Merge(a, column.AppearanceCell)
            ' RowStyle is raised here for every cell an appearance is built for, not once per row
            ' as in DevExpress, and its arguments carry no row handle.
            RaiseEvent RowStyle(Me, New RowStyleEventArgs(a))
            If rowHandle = _focusedRow AndAlso _focusRectStyle <> DrawFocusRectStyle.None Then
                Dim focused As Boolean = Grid.ContainsFocus OrElse (_editor IsNot Nothing AndAlso _editor.ContainsFocus)
                If focused Then
                    Merge(a, Appearance.FocusedRow)
                    If _focusRectStyle = DrawFocusRectStyle.CellFocus AndAlso column IsNot Nothing AndAlso column Is _focusedColumn Then Merge(a, Appearance.FocusedCell)
                Else
                    Merge(a, Appearance.HideSelectionRow)
                End If
            End If
            RaiseEvent RowCellStyle(Me, New RowCellStyleEventArgs(rowHandle, a))
            Return a
        End Function

        Private Shared Sub Merge(ByVal target As AppearanceObject, ByVal source As AppearanceObject)
            If source.Options.UseBackColor AndAlso Not source.BackColor.IsEmpty Then target.BackColor = source.BackColor
            If source.Options.UseForeColor AndAlso Not source.ForeColor.IsEmpty Then target.ForeColor = source.ForeColor
            If source.Options.UseFont AndAlso source.Font IsNot Nothing Then target.Font = source.Font
            If source.Options.UseTextOptions Then target.TextOptions.HAlignment = source.TextOptions.HAlignment
        End Sub

        ''' <summary>Gives a table cell its text and colours when it is painted.</summary>
        Friend Sub FormatCell(ByVal e As DataGridViewCellFormattingEventArgs)
            Dim column As GridColumn = ShownColumn(e.ColumnIndex)
            If column Is Nothing OrElse Not IsValidRowHandle(e.RowIndex) Then Return
            Dim listIndex As Integer = _rows(e.RowIndex)
            ' Only a column whose ColumnEdit is a RepositoryItemCheckEdit is drawn as a check box.
            ' A Boolean column without one shows its value as text here, while DevExpress gives
            ' Boolean columns a check editor by default.
            If TypeOf column.ColumnEdit Is RepositoryItemCheckEdit Then
                e.Value = ""
            Else
                e.Value = GetDisplayText(listIndex, column, GetListValue(listIndex, column))
            End If
            e.FormattingApplied = True
            Dim a As AppearanceObject = GetCellAppearance(e.RowIndex, column)
            Dim back As Color = If(a.BackColor.IsEmpty OrElse a.BackColor.A < 255, SystemColors.Window, a.BackColor)
            Dim fore As Color = If(a.ForeColor.IsEmpty, SystemColors.WindowText, a.ForeColor)
            If e.RowIndex = _focusedRow AndAlso Grid.ContainsFocus AndAlso Not Appearance.FocusedRow.Options.UseBackColor AndAlso _focusRectStyle <> DrawFocusRectStyle.None Then
                back = SystemColors.Highlight
                fore = SystemColors.HighlightText
            End If
            e.CellStyle.BackColor = back
            e.CellStyle.SelectionBackColor = back
            e.CellStyle.ForeColor = fore
            e.CellStyle.SelectionForeColor = fore
            If a.Font IsNot Nothing Then e.CellStyle.Font = a.Font
            Select Case a.TextOptions.HAlignment
                Case HorzAlignment.Center
                    e.CellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
                Case HorzAlignment.Far
                    e.CellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
            End Select
        End Sub

        ''' <summary>Paints check cells (a box, or the item's picture for the state) and headers that CustomDrawColumnHeader handles.</summary>
        Friend Sub PaintCell(ByVal e As DataGridViewCellPaintingEventArgs)
            Dim column As GridColumn = ShownColumn(e.ColumnIndex)
            If column Is Nothing Then Return
            If e.RowIndex < 0 Then
                Dim info As New ObjectInfoArgs()
                info.Graphics = e.Graphics
                info.Bounds = e.CellBounds
                info.Caption = Convert.ToString(e.FormattedValue)
                If column.AppearanceHeader.Font IsNot Nothing Then info.Appearance.Font = column.AppearanceHeader.Font
                Dim args As New ColumnHeaderCustomDrawEventArgs(column, e.Graphics, e.CellBounds, info)
                RaiseEvent CustomDrawColumnHeader(Me, args)
                e.Handled = args.Handled
                Return
            End If
            Dim check As RepositoryItemCheckEdit = TryCast(column.ColumnEdit, RepositoryItemCheckEdit)
            If check Is Nothing OrElse Not IsValidRowHandle(e.RowIndex) Then Return
            e.PaintBackground(e.CellBounds, True)
            Dim state As CheckState = check.GetCheckState(GetCellValue(e.RowIndex, column))
            Dim picture As Image
            Select Case state
                Case CheckState.Checked
                    picture = If(check.PictureChecked, check.ImageOptions.ImageChecked)
                Case CheckState.Indeterminate
                    picture = If(check.PictureGrayed, check.ImageOptions.ImageGrayed)
                Case Else
                    picture = If(check.PictureUnchecked, check.ImageOptions.ImageUnchecked)
            End Select
            Dim r As Rectangle = e.CellBounds
            If picture IsNot Nothing Then
                e.Graphics.DrawImage(picture, r.X + (r.Width - picture.Width) \ 2, r.Y + (r.Height - picture.Height) \ 2, picture.Width, picture.Height)
            Else
                Dim box As New Rectangle(r.X + (r.Width - 13) \ 2, r.Y + (r.Height - 13) \ 2, 13, 13)
                Dim bs As ButtonState = If(state = CheckState.Checked, ButtonState.Checked, If(state = CheckState.Indeterminate, ButtonState.Checked Or ButtonState.Inactive, ButtonState.Normal))
                If check.CheckStyle = DevExpress.XtraEditors.Controls.CheckStyles.Radio Then
                    ControlPaint.DrawRadioButton(e.Graphics, box, bs Or ButtonState.Flat)
                Else
                    ControlPaint.DrawCheckBox(e.Graphics, box, bs Or ButtonState.Flat)
                End If
            End If
            e.Handled = True
        End Sub

        Public Sub InvalidateColumnHeader(ByVal column As GridColumn)
            Dim i As Integer = _shownColumns.IndexOf(column)
            If i >= 0 Then Grid.InvalidateCell(i, -1)
        End Sub

        ''' <summary>Recounts the column summaries shown in the footer.</summary>
        Public Sub UpdateTotalSummary()
            If _footer.Visible Then _footer.Invalidate()
        End Sub

        Private Sub PaintFooter(ByVal sender As Object, ByVal e As PaintEventArgs)
            For i As Integer = 0 To _shownColumns.Count - 1
                Dim column As GridColumn = _shownColumns(i)
                If column.Summary.Count = 0 Then Continue For
                Dim r As Rectangle = Grid.GetColumnDisplayRectangle(i, False)
                If r.Width <= 0 Then Continue For
                Dim text As String = Convert.ToString(GetSummaryValue(column, column.Summary(0).SummaryType))
                TextRenderer.DrawText(e.Graphics, text, Grid.Font, New Rectangle(r.X, 0, r.Width, _footer.Height), SystemColors.ControlText, TextFormatFlags.HorizontalCenter Or TextFormatFlags.VerticalCenter)
            Next
        End Sub

        Private Function GetSummaryValue(ByVal column As GridColumn, ByVal kind As SummaryItemType) As Object
            Dim values As New List(Of Decimal)
            For Each listIndex As Integer In _rows
                Dim v As Object = GetListValue(listIndex, column)
                If v Is Nothing OrElse IsDBNull(v) Then Continue For
                Try
                    values.Add(Convert.ToDecimal(If(TypeOf v Is Boolean, If(CBool(v), 1, 0), v)))
                Catch ex As Exception
                End Try
            Next
            ' Only values that convert to Decimal count for Sum, Min, Max and Average, with
            ' Booleans taken as 1 and 0. So Min and Max of a date or text column come out empty
            ' here, while DevExpress finds Min and Max of any comparable values, dates included.
            Select Case kind
                Case SummaryItemType.Count
                    Return _rows.Count
                Case SummaryItemType.Sum
                    Return values.Sum()
                Case SummaryItemType.Min
                    Return If(values.Count = 0, CObj(""), values.Min())
                Case SummaryItemType.Max
                    Return If(values.Count = 0, CObj(""), values.Max())
                Case SummaryItemType.Average
                    Return If(values.Count = 0, CObj(""), values.Average())
            End Select
            Return ""
        End Function

        Public Function GetViewInfo() As GridViewInfo
            Return New GridViewInfo(Me)
        End Function

        ''' <summary>What is at a point given in GridControl coordinates.</summary>
        Public Function CalcHitInfo(ByVal pt As Point) As GridHitInfo
            Dim result As New GridHitInfo()
            result.HitPoint = pt
            If GridControl Is Nothing OrElse Not Grid.IsHandleCreated Then Return result
            Dim p As Point = Grid.PointToClient(GridControl.PointToScreen(pt))
            If Not Grid.ClientRectangle.Contains(p) Then Return result
            Dim hit As DataGridView.HitTestInfo = Grid.HitTest(p.X, p.Y)
            Select Case hit.Type
                Case DataGridViewHitTestType.Cell
                    result.RowHandle = hit.RowIndex
                    result.Column = ShownColumn(hit.ColumnIndex)
                    result.InRow = True
                    result.InRowCell = True
                Case DataGridViewHitTestType.RowHeader
                    result.RowHandle = hit.RowIndex
                    result.InRow = True
                Case DataGridViewHitTestType.ColumnHeader
                    result.Column = ShownColumn(hit.ColumnIndex)
            End Select
            result.IsValid = hit.Type <> DataGridViewHitTestType.None
            Return result
        End Function

#End Region

#Region " Master-detail "

        Public Function GetMasterRowExpanded(ByVal rowHandle As Integer) As Boolean
            Return rowHandle = _expandedRow AndAlso IsValidRowHandle(rowHandle)
        End Function

        ''' <summary>Shows (or hides) the detail views of a master row below the main view; one master row is expanded at a time.</summary>
        Public Sub SetMasterRowExpanded(ByVal rowHandle As Integer, ByVal expand As Boolean)
            ' Only the main view can expand a master row in this stub, and its details go to a
            ' tabbed panel below it. DevExpress nests detail levels and shows them under the
            ' master row itself.
            If GridControl Is Nothing OrElse GridControl.MainView IsNot Me OrElse Not IsValidRowHandle(rowHandle) Then Return
            If Not expand Then
                If rowHandle = _expandedRow Then
                    _expandedRow = GridControl.InvalidRowHandle
                    GridControl.HideDetails()
                End If
                Return
            End If
            If GridControl.ShowDetails(Me, rowHandle) Then
                _expandedRow = rowHandle
                RaiseEvent MasterRowExpanded(Me, New CustomMasterRowEventArgs(rowHandle))
            Else
                _expandedRow = GridControl.InvalidRowHandle
            End If
        End Sub

        Public Sub ExpandMasterRow(ByVal rowHandle As Integer)
            SetMasterRowExpanded(rowHandle, True)
        End Sub

        Friend Sub SetMaster(ByVal master As GridView, ByVal rowHandle As Integer)
            _master = master
            _sourceRow = rowHandle
            If master Is Nothing Then Bind(Nothing, "")
        End Sub

#End Region

#Region " Editing "

        Public Overrides ReadOnly Property ActiveEditor As BaseEdit
            Get
                Return _editor
            End Get
        End Property

        Public ReadOnly Property IsEditing As Boolean
            Get
                Return _editor IsNot Nothing
            End Get
        End Property

        Friend Function CanEdit(ByVal column As GridColumn) As Boolean
            If column Is Nothing OrElse Not OptionsBehavior.Editable OrElse OptionsBehavior.ReadOnly Then Return False
            If Not column.OptionsColumn.AllowEdit OrElse column.OptionsColumn.ReadOnly OrElse Not column.OptionsColumn.AllowFocus Then Return False
            Return column.ColumnEdit Is Nothing OrElse Not column.ColumnEdit.ReadOnly
        End Function

        ''' <summary>Opens the in-place editor on the focused cell (ShowingEditor may cancel; CustomRowCellEditForEditing may swap the item).</summary>
        Public Sub ShowEditor()
            If _editor IsNot Nothing OrElse GridControl Is Nothing OrElse Not IsValidRowHandle(_focusedRow) OrElse Not CanEdit(_focusedColumn) Then Return
            Dim ci As Integer = _shownColumns.IndexOf(_focusedColumn)
            If ci < 0 OrElse _focusedRow >= Grid.RowCount Then Return
            Dim cancel As New CancelEventArgs()
            RaiseEvent ShowingEditor(Me, cancel)
            If cancel.Cancel OrElse _editor IsNot Nothing OrElse Not IsValidRowHandle(_focusedRow) Then Return
            Dim value As Object = GetCellValue(_focusedRow, _focusedColumn)
            Dim args As New CustomRowCellEditEventArgs(_focusedColumn, value, _focusedColumn.ColumnEdit)
            RaiseEvent CustomRowCellEditForEditing(Me, args)
            ' A column without ColumnEdit gets a text editor here whatever its field type.
            ' DevExpress picks a default editor by type, such as a check editor for Boolean and a
            ' date editor for DateTime fields.
            Dim item As RepositoryItem = If(args.RepositoryItem, New RepositoryItemTextEdit())
            MakeRowVisible(_focusedRow, False)
            Dim cell As Rectangle = Grid.GetCellDisplayRectangle(ci, _focusedRow, False)
            Dim editor As BaseEdit = item.CreateEditor()
            If TypeOf editor Is CheckEdit Then CType(editor, CheckEdit).Properties.Caption = ""
            editor.Properties.SetInitialValue(editor, value)
            Dim topLeft As Point = GridControl.PointToClient(Grid.PointToScreen(cell.Location))
            editor.Bounds = New Rectangle(topLeft, cell.Size)
            _editor = editor
            _editorColumn = _focusedColumn
            AddHandler editor.EditValueChanged, AddressOf EditorValueChanged
            AddHandler editor.KeyDown, AddressOf EditorKeyDown
            For Each inner As Control In editor.Controls
                AddHandler inner.PreviewKeyDown, AddressOf EditorPreviewKeyDown
            Next
            GridControl.Controls.Add(editor)
            editor.BringToFront()
            editor.Focus()
            RaiseEvent ShownEditor(Me, EventArgs.Empty)
        End Sub

        ''' <summary>Writes the editor's value to the focused cell, leaving the editor open.</summary>
        Public Sub PostEditor()
            ' No ValidatingEditor event is raised before the value is written in this stub. In
            ' DevExpress a handler of that event can refuse the value and keep the editor open.
            If _editor Is Nothing Then Return
            Dim value As Object = _editor.EditValue
            If Not Object.Equals(value, GetCellValue(_focusedRow, _editorColumn)) Then SetCellValue(_focusedRow, _editorColumn, value)
        End Sub

        ''' <summary>Posts the editor's value and closes the editor.</summary>
        Public Sub CloseEditor()
            If _editor Is Nothing Then Return
            PostEditor()
            HideEditor()
        End Sub

        Private Sub HideEditor()
            Dim editor As BaseEdit = _editor
            If editor Is Nothing Then Return
            _editor = Nothing
            _editorColumn = Nothing
            RemoveHandler editor.EditValueChanged, AddressOf EditorValueChanged
            RemoveHandler editor.KeyDown, AddressOf EditorKeyDown
            Dim hadFocus As Boolean = editor.ContainsFocus
            editor.Visible = False
            If hadFocus AndAlso Grid.CanFocus Then Grid.Focus()
            RefreshRow(_focusedRow)
            ' The editor may be inside one of its own events; it is removed once they are over.
            If Grid.IsHandleCreated Then
                Grid.BeginInvoke(New Action(Of BaseEdit)(AddressOf DisposeEditor), editor)
            Else
                DisposeEditor(editor)
            End If
        End Sub

        Private Shared Sub DisposeEditor(ByVal editor As BaseEdit)
            If editor.Parent IsNot Nothing Then editor.Parent.Controls.Remove(editor)
            editor.Dispose()
        End Sub

        ''' <summary>Ends the focused row's edit (posting the editor first); False when the row's values were refused.</summary>
        Public Function UpdateCurrentRow() As Boolean
            ' No ValidateRow event is raised here; in DevExpress, UpdateCurrentRow raises it and a
            ' handler can refuse the row.
            PostEditor()
            Try
                EndRowEdit()
            Catch ex As Exception
                If _focusedColumn IsNot Nothing Then _errors(_focusedColumn) = ex.Message
                Return False
            End Try
            RefreshRow(_focusedRow)
            Return _errors.Count = 0
        End Function

        ''' <summary>Drops the open editor and the focused row's pending changes.</summary>
        Public Sub CancelUpdateCurrentRow()
            HideEditor()
            Dim editing As IEditableObject = _editRow
            _editRow = Nothing
            If editing IsNot Nothing Then editing.CancelEdit()
            _errors.Clear()
            Grid.Invalidate()
        End Sub

        ''' <summary>The error of a column in the focused row: a refused value, else the row's IDataErrorInfo.</summary>
        Public Function GetColumnError(ByVal column As GridColumn) As String
            If column Is Nothing Then Return ""
            If _errors.ContainsKey(column) Then Return _errors(column)
            Dim info As IDataErrorInfo = TryCast(GetFocusedRow(), IDataErrorInfo)
            If info IsNot Nothing Then Return If(info(column.FieldName), "")
            Return ""
        End Function

        Public Sub ClearColumnErrors()
            _errors.Clear()
        End Sub

        Private Sub EditorValueChanged(ByVal sender As Object, ByVal e As EventArgs)
            If sender IsNot _editor Then Return
            RaiseEvent CellValueChanging(Me, New CellValueChangedEventArgs(_editorColumn, _editor.EditValue))
        End Sub

        Private Sub EditorPreviewKeyDown(ByVal sender As Object, ByVal e As PreviewKeyDownEventArgs)
            If e.KeyCode = Keys.Tab OrElse e.KeyCode = Keys.Enter OrElse e.KeyCode = Keys.Escape Then e.IsInputKey = True
        End Sub

        Private Sub EditorKeyDown(ByVal sender As Object, ByVal e As KeyEventArgs)
            Select Case e.KeyCode
                Case Keys.Tab, Keys.Enter, Keys.Escape
                    If GridControl IsNot Nothing Then GridControl.RaiseProcessGridKey(e)
                    If e.Handled Then Return
                    If e.KeyCode = Keys.Escape Then
                        HideEditor()
                    ElseIf e.KeyCode = Keys.Enter Then
                        CloseEditor()
                    Else
                        MoveToNextCell(Not e.Shift)
                    End If
                    e.Handled = True
                    e.SuppressKeyPress = True
            End Select
        End Sub

        ''' <summary>A click on a cell: an editable cell opens its editor; a check cell toggles at once.</summary>
        Friend Sub CellClicked(ByVal rowIndex As Integer, ByVal columnIndex As Integer)
            Dim column As GridColumn = ShownColumn(columnIndex)
            If column Is Nothing OrElse rowIndex <> _focusedRow OrElse column IsNot _focusedColumn OrElse Not CanEdit(column) Then Return
            ShowEditor()
            Dim check As CheckEdit = TryCast(_editor, CheckEdit)
            If check IsNot Nothing Then check.CheckState = If(check.CheckState = CheckState.Checked, CheckState.Unchecked, CheckState.Checked)
        End Sub

        Friend Sub CellDoubleClicked(ByVal rowIndex As Integer, ByVal columnIndex As Integer)
            Dim column As GridColumn = ShownColumn(columnIndex)
            If column IsNot Nothing AndAlso column.ColumnEdit IsNot Nothing AndAlso IsValidRowHandle(rowIndex) Then column.ColumnEdit.RaiseDoubleClick(Grid)
        End Sub

        ''' <summary>True when the cell's editor handles DoubleClick: it then takes the double-click, and the GridControl does not see it.</summary>
        Friend Function EditorTakesDoubleClick(ByVal rowIndex As Integer, ByVal columnIndex As Integer) As Boolean
            Dim column As GridColumn = ShownColumn(columnIndex)
            Return column IsNot Nothing AndAlso column.ColumnEdit IsNot Nothing AndAlso IsValidRowHandle(rowIndex) AndAlso column.ColumnEdit.HandlesDoubleClick
        End Function

        ''' <summary>Moves to the next (or previous) focusable column, wrapping to the next row; past the last cell the focus leaves the grid.</summary>
        Private Sub MoveToNextCell(ByVal forward As Boolean)
            CloseEditor()
            Dim focusable As New List(Of GridColumn)
            For Each c As GridColumn In _shownColumns
                If c.OptionsColumn.AllowFocus Then focusable.Add(c)
            Next
            If focusable.Count = 0 OrElse Not IsValidRowHandle(_focusedRow) Then
                If GridControl IsNot Nothing AndAlso GridControl.TopLevelControl IsNot Nothing Then GridControl.TopLevelControl.SelectNextControl(GridControl, forward, True, True, True)
                Return
            End If
            Dim i As Integer = focusable.IndexOf(_focusedColumn) + If(forward, 1, -1)
            Dim row As Integer = _focusedRow
            If i >= focusable.Count Then
                i = 0
                row += 1
            ElseIf i < 0 Then
                i = focusable.Count - 1
                row -= 1
            End If
            If Not IsValidRowHandle(row) Then
                If GridControl IsNot Nothing AndAlso GridControl.TopLevelControl IsNot Nothing Then GridControl.TopLevelControl.SelectNextControl(GridControl, forward, True, True, True)
                Return
            End If
            FocusedRowHandle = row
            FocusedColumn = focusable(i)
        End Sub

        ''' <summary>A key in the table: the GridControl's KeyDown, the view's KeyDown, ProcessGridKey, then the view's own keys. True when handled.</summary>
        Friend Function ProcessKey(ByVal e As KeyEventArgs) As Boolean
            If GridControl IsNot Nothing Then GridControl.RaiseKeyDown(e)
            If Not e.Handled Then RaiseEvent KeyDown(Me, e)
            If Not e.Handled AndAlso GridControl IsNot Nothing Then GridControl.RaiseProcessGridKey(e)
            If e.Handled Then Return True
            Select Case e.KeyCode
                Case Keys.Tab
                    MoveToNextCell(Not e.Shift)
                    Return True
                Case Keys.F2, Keys.Enter
                    If CanEdit(_focusedColumn) Then
                        ShowEditor()
                        Return True
                    End If
                Case Keys.Space
                    If TypeOf _focusedColumn?.ColumnEdit Is RepositoryItemCheckEdit AndAlso CanEdit(_focusedColumn) Then
                        CellClicked(_focusedRow, _shownColumns.IndexOf(_focusedColumn))
                        Return True
                    End If
            End Select
            Return False
        End Function

#End Region

    End Class

End Namespace
