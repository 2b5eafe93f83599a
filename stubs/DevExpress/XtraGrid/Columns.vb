' Stand-in for the DevExpress grid columns (DevExpress.XtraGrid.Columns): what a view shows per field and how.
Imports System.Collections.ObjectModel
Imports DevExpress.Data
Imports DevExpress.Utils
Imports DevExpress.XtraEditors.Repository
Imports DevExpress.XtraGrid.Views.Base
Imports DevExpress.XtraGrid.Views.Grid

Namespace DevExpress.XtraGrid.Columns

    ''' <summary>One column of a view: the field it shows (FieldName), or an unbound value (UnboundType), its editor and layout.</summary>
    Public Class GridColumn
        Inherits Component

        Private _caption As String = ""
        Private _fieldName As String = ""
        Private _visible As Boolean
        Private _visibleIndex As Integer = -1
        Private _width As Integer = 75
        Private _columnEdit As RepositoryItem
        Private _view As ColumnView

        ''' <summary>The header starts with the default font, so code can derive a bold one from it.</summary>
        Public Sub New()
            AppearanceHeader.Font = Control.DefaultFont
        End Sub

        Public Property Name As String = ""
        Public ReadOnly Property AppearanceCell As New AppearanceObject()
        Public ReadOnly Property AppearanceHeader As New AppearanceObject()
        Public ReadOnly Property DisplayFormat As New FormatInfo()
        Public Property FilterMode As ColumnFilterMode = ColumnFilterMode.Value
        Public Property MinWidth As Integer = 20
        Public ReadOnly Property OptionsColumn As New OptionsColumn()
        Public ReadOnly Property OptionsFilter As New OptionsColumnFilter()
        Public Property SortMode As ColumnSortMode = ColumnSortMode.Default
        Public ReadOnly Property Summary As New GridColumnSummaryItemCollection()
        Public Property ToolTip As String = ""
        Public Property UnboundType As UnboundColumnType = UnboundColumnType.Bound

        ''' <summary>The view whose Columns hold this column.</summary>
        Public ReadOnly Property View As ColumnView
            Get
                Return _view
            End Get
        End Property

        Public Property Caption As String
            Get
                Return _caption
            End Get
            Set(value As String)
                _caption = If(value, "")
                Changed()
            End Set
        End Property

        Public Property FieldName As String
            Get
                Return _fieldName
            End Get
            Set(value As String)
                _fieldName = If(value, "")
                Changed()
            End Set
        End Property

        Public Property ColumnEdit As RepositoryItem
            Get
                Return _columnEdit
            End Get
            Set(value As RepositoryItem)
                _columnEdit = value
                Changed()
            End Set
        End Property

        Public Property Width As Integer
            Get
                Return _width
            End Get
            Set(value As Integer)
                _width = value
                Changed()
            End Set
        End Property

        ''' <summary>Showing a column puts it after the visible ones; hiding it sets VisibleIndex to -1.</summary>
        Public Property Visible As Boolean
            Get
                Return _visible
            End Get
            Set(value As Boolean)
                If value = _visible Then Return
                _visible = value
                If value Then
                    _visibleIndex = NextVisibleIndex()
                Else
                    _visibleIndex = -1
                End If
                Changed()
            End Set
        End Property

        ''' <summary>Position among the visible columns; a negative value hides the column.</summary>
        Public Property VisibleIndex As Integer
            Get
                Return _visibleIndex
            End Get
            Set(value As Integer)
                ' Setting VisibleIndex changes only this column, so two visible columns can end up
                ' with the same index. DevExpress shifts the other visible columns to make room.
                _visibleIndex = Math.Max(-1, value)
                _visible = value >= 0
                Changed()
            End Set
        End Property

        Friend Sub SetView(ByVal view As ColumnView)
            _view = view
        End Sub

        Private Function NextVisibleIndex() As Integer
            Dim result As Integer = 0
            If _view IsNot Nothing Then
                For Each c As GridColumn In _view.Columns
                    If c IsNot Me AndAlso c.Visible Then result = Math.Max(result, c.VisibleIndex + 1)
                Next
            End If
            Return result
        End Function

        Private Sub Changed()
            Dim gv As GridView = TryCast(_view, GridView)
            If gv IsNot Nothing Then gv.LayoutChanged()
        End Sub
    End Class

    ''' <summary>The columns of a view; Item(String) finds a column by FieldName, then by Name.</summary>
    Public Class GridColumnCollection
        Inherits Collection(Of GridColumn)

        Private ReadOnly _view As ColumnView

        Friend Sub New(ByVal view As ColumnView)
            _view = view
        End Sub

        Default Public Overloads ReadOnly Property Item(ByVal fieldName As String) As GridColumn
            Get
                For Each c As GridColumn In Me
                    If String.Equals(c.FieldName, fieldName, StringComparison.OrdinalIgnoreCase) Then Return c
                Next
                For Each c As GridColumn In Me
                    If String.Equals(c.Name, fieldName, StringComparison.OrdinalIgnoreCase) Then Return c
                Next
                Return Nothing
            End Get
        End Property

        Public Sub AddRange(ByVal columns As GridColumn())
            For Each c As GridColumn In columns
                Add(c)
            Next
        End Sub

        Protected Overrides Sub InsertItem(ByVal index As Integer, ByVal item As GridColumn)
            MyBase.InsertItem(index, item)
            item.SetView(_view)
            Dim gv As GridView = TryCast(_view, GridView)
            If gv IsNot Nothing Then gv.LayoutChanged()
        End Sub

        Protected Overrides Sub RemoveItem(ByVal index As Integer)
            Me(index).SetView(Nothing)
            MyBase.RemoveItem(index)
            Dim gv As GridView = TryCast(_view, GridView)
            If gv IsNot Nothing Then gv.LayoutChanged()
        End Sub
    End Class

    Public Class GridColumnSortInfo
        Public Sub New(ByVal column As GridColumn, ByVal sortOrder As ColumnSortOrder)
            Me.Column = column
            Me.SortOrder = sortOrder
        End Sub

        ''' <summary>
        ''' Column and SortOrder are Friend in this stub, so code outside this assembly cannot read
        ''' them back. In DevExpress both are public.
        ''' </summary>
        Friend ReadOnly Property Column As GridColumn
        Friend ReadOnly Property SortOrder As ColumnSortOrder
    End Class

    ''' <summary>The sort columns of a view, first to last; changing them re-sorts the view.</summary>
    Public Class GridColumnSortInfoCollection
        Inherits Collection(Of GridColumnSortInfo)

        Private ReadOnly _view As GridView

        Friend Sub New(ByVal view As GridView)
            _view = view
        End Sub

        Public Sub AddRange(ByVal items As GridColumnSortInfo())
            For Each i As GridColumnSortInfo In items
                MyBase.InsertItem(Count, i)
            Next
            _view.RefreshData()
        End Sub

        ''' <summary>
        ''' Only inserting, AddRange and Clear refresh the view here. Removing or replacing a single
        ''' entry leaves the rows in their old order until something else refreshes, whereas
        ''' DevExpress re-sorts on any change to the sort list.
        ''' </summary>
        Protected Overrides Sub InsertItem(ByVal index As Integer, ByVal item As GridColumnSortInfo)
            MyBase.InsertItem(index, item)
            _view.RefreshData()
        End Sub

        Protected Overrides Sub ClearItems()
            MyBase.ClearItems()
            _view.RefreshData()
        End Sub
    End Class

    Public Class GridColumnSummaryItemCollection
        Inherits Collection(Of GridSummaryItem)

        Public Sub AddRange(ByVal items As GridSummaryItem())
            For Each i As GridSummaryItem In items
                Add(i)
            Next
        End Sub
    End Class

    Public Class OptionsColumn
        Public Property AllowEdit As Boolean = True
        Public Property AllowFocus As Boolean = True
        Public Property AllowGroup As DefaultBoolean = DefaultBoolean.Default
        Public Property AllowIncrementalSearch As Boolean = True
        Public Property AllowMerge As DefaultBoolean = DefaultBoolean.Default
        Public Property AllowMove As Boolean = True
        Public Property AllowShowHide As Boolean = True
        Public Property AllowSize As Boolean = True
        Public Property AllowSort As DefaultBoolean = DefaultBoolean.Default
        Public Property FixedWidth As Boolean
        Public Property [ReadOnly] As Boolean
        Public Property ShowCaption As Boolean = True
        Public Property TabStop As Boolean = True
    End Class

    Public Class OptionsColumnFilter
        Public Property AllowAutoFilter As Boolean = True
        Public Property AllowFilter As Boolean = True
    End Class

End Namespace
