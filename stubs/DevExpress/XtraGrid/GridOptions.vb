' Stand-in for the DevExpress grid view options, appearances and event arguments (DevExpress.XtraGrid.Views.Grid, .ViewInfo).
Imports System.Collections.ObjectModel
Imports DevExpress.Data
Imports DevExpress.Utils
Imports DevExpress.XtraEditors.Repository
Imports DevExpress.XtraGrid.Columns
Imports DevExpress.XtraGrid.Views.Base

Namespace DevExpress.XtraGrid.Views.Grid

    Public Enum DrawFocusRectStyle
        [Default]
        CellFocus
        RowFocus
        None
    End Enum

    Public Enum GroupFooterShowMode
        Hidden
        VisibleIfExpanded
        VisibleAlways
    End Enum

    Public Enum NewItemRowPosition
        None
        Top
        Bottom
    End Enum

    Public Enum RowVisibleState
        Hidden
        Visible
        Partially
    End Enum

    Public Class GridOptionsBehavior
        Public Property AllowAddRows As DefaultBoolean = DefaultBoolean.Default
        Public Property AllowDeleteRows As DefaultBoolean = DefaultBoolean.Default
        Public Property AutoSelectAllInEditor As Boolean = True
        Public Property CacheValuesOnRowUpdating As CacheRowValuesMode = CacheRowValuesMode.CacheAll
        Public Property Editable As Boolean = True
        Public Property EditorShowMode As EditorShowMode = EditorShowMode.Default
        Public Property ImmediateUpdateRowPosition As Boolean = True
        Public Property KeepGroupExpandedOnSorting As Boolean = True
        Public Property [ReadOnly] As Boolean
        Public Property SmartVertScrollBar As Boolean = True
    End Class

    Public Class GridOptionsCustomization
        Private ReadOnly _view As GridView
        Private _allowColumnResizing As Boolean = True

        Friend Sub New(ByVal view As GridView)
            _view = view
        End Sub

        Public Property AllowColumnMoving As Boolean = True
        Public Property AllowFilter As Boolean = True
        Public Property AllowGroup As Boolean = True
        Public Property AllowSort As Boolean = True

        Public Property AllowColumnResizing As Boolean
            Get
                Return _allowColumnResizing
            End Get
            Set(value As Boolean)
                _allowColumnResizing = value
                _view.LayoutChanged()
            End Set
        End Property
    End Class

    Public Class GridOptionsDetail
        Public Property AllowExpandEmptyDetails As Boolean
        ''' <summary>
        ''' Not read by the view of this stub. Its GridControl hides the shown details before it
        ''' shows new ones, so only one master row is expanded at a time whatever this is set to. In
        ''' DevExpress, several rows stay expanded unless this is True.
        ''' </summary>
        Public Property AllowOnlyOneMasterRowExpanded As Boolean
        Public Property ShowDetailTabs As Boolean = True
    End Class

    Public Class GridOptionsFilter
        Public Property AllowColumnMRUFilterList As Boolean = True
        Public Property AllowFilterEditor As Boolean = True
        Public Property AllowMRUFilterList As Boolean = True
    End Class

    Public Class GridOptionsHint
        Public Property ShowColumnHeaderHints As Boolean = True
    End Class

    Public Class GridOptionsMenu
        Public Property EnableColumnMenu As Boolean = True
        Public Property EnableFooterMenu As Boolean = True
        Public Property EnableGroupPanelMenu As Boolean = True
    End Class

    Public Class GridOptionsNavigation
        Public Property AutoFocusNewRow As Boolean
        ''' <summary>
        ''' Neither option is read by the view of this stub. Tab moves between cells unless an event
        ''' handles it, and Enter opens or closes the editor. In DevExpress, UseTabKey False lets
        ''' Tab leave the grid, and EnterMoveNextColumn True makes Enter go to the next column.
        ''' </summary>
        Public Property EnterMoveNextColumn As Boolean
        Public Property UseTabKey As Boolean = True
    End Class

    Public Class GridOptionsPrint
        Public Property ExpandAllDetails As Boolean
        Public Property PrintDetails As Boolean
    End Class

    ''' <summary>What the view shows: row indicator, column headers, footer (column summaries), row heights by content.</summary>
    Public Class GridOptionsView
        Private ReadOnly _view As GridView
        Private _rowAutoHeight As Boolean
        Private _showColumnHeaders As Boolean = True
        Private _showFooter As Boolean
        Private _showIndicator As Boolean = True

        Friend Sub New(ByVal view As GridView)
            _view = view
        End Sub

        Public Property EnableAppearanceEvenRow As Boolean
        Public Property EnableAppearanceOddRow As Boolean
        Public Property NewItemRowPosition As NewItemRowPosition = NewItemRowPosition.None
        Public Property ShowFilterPanelMode As ShowFilterPanelMode = ShowFilterPanelMode.Default
        Public Property ShowGroupPanel As Boolean = True

        Public Property RowAutoHeight As Boolean
            Get
                Return _rowAutoHeight
            End Get
            Set(value As Boolean)
                _rowAutoHeight = value
                _view.LayoutChanged()
            End Set
        End Property

        Public Property ShowColumnHeaders As Boolean
            Get
                Return _showColumnHeaders
            End Get
            Set(value As Boolean)
                _showColumnHeaders = value
                _view.LayoutChanged()
            End Set
        End Property

        Public Property ShowFooter As Boolean
            Get
                Return _showFooter
            End Get
            Set(value As Boolean)
                _showFooter = value
                _view.LayoutChanged()
            End Set
        End Property

        Public Property ShowIndicator As Boolean
            Get
                Return _showIndicator
            End Get
            Set(value As Boolean)
                _showIndicator = value
                _view.LayoutChanged()
            End Set
        End Property
    End Class

    ''' <summary>The appearances of a view's parts; EndUpdate repaints the view.</summary>
    Public Class GridViewAppearances
        Private ReadOnly _view As GridView

        Friend Sub New(ByVal view As GridView)
            _view = view
        End Sub

        Public ReadOnly Property Empty As New AppearanceObject()
        Public ReadOnly Property EvenRow As New AppearanceObject()
        Public ReadOnly Property FocusedCell As New AppearanceObject()
        Public ReadOnly Property FocusedRow As New AppearanceObject()
        Public ReadOnly Property GroupRow As New AppearanceObject()
        Public ReadOnly Property HeaderPanel As New AppearanceObject()
        Public ReadOnly Property HideSelectionRow As New AppearanceObject()
        Public ReadOnly Property OddRow As New AppearanceObject()
        Public ReadOnly Property Row As New AppearanceObject()
        Public ReadOnly Property SelectedRow As New AppearanceObject()
        Public ReadOnly Property TopNewRow As New AppearanceObject()

        ''' <summary>
        ''' Empty in this stub, so appearance changes made before EndUpdate are not held back.
        ''' DevExpress locks change notifications until EndUpdate.
        ''' </summary>
        Public Sub BeginUpdate()
        End Sub

        Public Sub EndUpdate()
            _view.Grid.Invalidate()
        End Sub
    End Class

    ''' <summary>The visible columns of a view, in VisibleIndex order.</summary>
    Public Class GridColumnReadOnlyCollection
        Inherits ReadOnlyCollection(Of GridColumn)

        Friend Sub New(ByVal columns As IList(Of GridColumn))
            MyBase.New(columns)
        End Sub
    End Class

    Public Class ColumnHeaderCustomDrawEventArgs
        Inherits EventArgs

        Friend Sub New(ByVal column As GridColumn, ByVal graphics As Graphics, ByVal bounds As Rectangle, ByVal info As ObjectInfoArgs)
            Me.Column = column
            Me.Graphics = graphics
            Me.Bounds = bounds
            Me.Info = info
        End Sub

        Public ReadOnly Property Column As GridColumn
        Public ReadOnly Property Graphics As Graphics
        Public ReadOnly Property Bounds As Rectangle
        Public ReadOnly Property Info As ObjectInfoArgs
        Public ReadOnly Property Painter As New ObjectPainter()
        Public Property Handled As Boolean
    End Class

    Public Class CustomMasterRowEventArgs
        Inherits EventArgs

        Friend Sub New(ByVal rowHandle As Integer)
            Me.RowHandle = rowHandle
        End Sub

        Public ReadOnly Property RowHandle As Integer
    End Class

    ''' <summary>Lets the program give one cell its own repository item for editing.</summary>
    Public Class CustomRowCellEditEventArgs
        Inherits EventArgs

        Friend Sub New(ByVal column As GridColumn, ByVal cellValue As Object, ByVal item As RepositoryItem)
            Me.Column = column
            Me.CellValue = cellValue
            RepositoryItem = item
        End Sub

        Public ReadOnly Property Column As GridColumn
        Public ReadOnly Property CellValue As Object
        Public Property RepositoryItem As RepositoryItem
    End Class

    ''' <summary>
    ''' Has no Column or CellValue in this stub; DevExpress's RowCellStyleEventArgs carries both
    ''' besides RowHandle and Appearance.
    ''' </summary>
    Public Class RowCellStyleEventArgs
        Inherits EventArgs

        Friend Sub New(ByVal rowHandle As Integer, ByVal appearance As AppearanceObject)
            Me.RowHandle = rowHandle
            Me.Appearance = appearance
        End Sub

        Public ReadOnly Property RowHandle As Integer
        Public ReadOnly Property Appearance As AppearanceObject
    End Class

    ''' <summary>
    ''' Has no RowHandle in this stub, unlike DevExpress, whose RowStyleEventArgs tells which row is
    ''' being styled.
    ''' </summary>
    Public Class RowStyleEventArgs
        Inherits EventArgs

        Friend Sub New(ByVal appearance As AppearanceObject)
            Me.Appearance = appearance
        End Sub

        Public ReadOnly Property Appearance As AppearanceObject
    End Class

End Namespace

Namespace DevExpress.XtraGrid.Views.Grid.ViewInfo

    Public Class GridCellInfo
        Friend Sub New(ByVal appearance As AppearanceObject)
            Me.Appearance = appearance
        End Sub

        Public ReadOnly Property Appearance As AppearanceObject
    End Class

    ''' <summary>What is at a point of the grid: a row (RowHandle), a cell (Column and InRowCell) or a column header (Column).</summary>
    Public Class GridHitInfo
        Public Property HitPoint As Point
        Public Property RowHandle As Integer = GridControl.InvalidRowHandle
        Public Property Column As GridColumn
        Public Property InRow As Boolean
        Public Property InRowCell As Boolean
        Public Property IsValid As Boolean
    End Class

    ''' <summary>The drawn state of a view: hit tests, the appearance of a cell, the mouse position (in GridControl coordinates).</summary>
    Public Class GridViewInfo
        Private ReadOnly _view As GridView

        Friend Sub New(ByVal view As GridView)
            _view = view
        End Sub

        Public ReadOnly Property MousePosition As Point
            Get
                If _view.GridControl Is Nothing Then Return Point.Empty
                Return _view.GridControl.PointToClient(Control.MousePosition)
            End Get
        End Property

        ''' <summary>
        ''' includeScrollBars is ignored in this stub; DevExpress uses it to decide whether scroll
        ''' bars take part in the hit test.
        ''' </summary>
        Public Function CalcHitInfo(ByVal pt As Point, ByVal includeScrollBars As Boolean) As GridHitInfo
            Return _view.CalcHitInfo(pt)
        End Function

        ''' <summary>The cell under a hit, with the appearance it is drawn with; Nothing when the hit is not on a cell.</summary>
        Public Function GetGridCellInfo(ByVal hit As GridHitInfo) As GridCellInfo
            If hit Is Nothing OrElse Not hit.InRowCell OrElse Not _view.IsValidRowHandle(hit.RowHandle) Then Return Nothing
            Return New GridCellInfo(_view.GetCellAppearance(hit.RowHandle, hit.Column))
        End Function
    End Class

End Namespace
