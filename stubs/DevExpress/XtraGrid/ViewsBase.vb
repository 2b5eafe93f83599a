' Stand-in for the DevExpress base views and their event arguments (DevExpress.XtraGrid.Views.Base).
Imports DevExpress.XtraEditors
Imports DevExpress.XtraGrid.Columns

Namespace DevExpress.XtraGrid.Views.Base

    Public Delegate Sub MethodIntInvoker(ByVal value As Integer)

    Public Enum EditorShowMode
        [Default]
        MouseDown
        MouseUp
        Click
        MouseDownFocused
    End Enum

    <Flags>
    Public Enum ScrollStyleFlags
        None = 0
        LiveVertScroll = 1
        LiveHorzScroll = 2
    End Enum

    Public Enum ScrollVisibility
        Never
        Always
        Auto
    End Enum

    Public Enum ShowButtonModeEnum
        [Default]
        ShowAlways
        ShowForFocusedCell
        ShowForFocusedRow
        ShowOnlyInEditor
    End Enum

    Public Enum ShowFilterPanelMode
        [Default]
        ShowAlways
        Never
    End Enum

    ''' <summary>A view of a grid's data.</summary>
    Public MustInherit Class BaseView
        Inherits Component
        Implements ISupportInitialize

        Public Property Name As String = ""
        Public Property GridControl As GridControl

        ''' <summary>Begins a batch of data changes: the view re-reads and re-sorts its rows once, at EndDataUpdate.</summary>
        Public MustOverride Sub BeginDataUpdate()
        Public MustOverride Sub EndDataUpdate()
        Public MustOverride Sub BeginInit() Implements ISupportInitialize.BeginInit
        Public MustOverride Sub EndInit() Implements ISupportInitialize.EndInit
    End Class

    ''' <summary>A view of rows and columns, with one focused cell and at most one active in-place editor.</summary>
    Public MustInherit Class ColumnView
        Inherits BaseView

        Private ReadOnly _columns As GridColumnCollection

        Protected Sub New()
            _columns = New GridColumnCollection(Me)
        End Sub

        Public ReadOnly Property Columns As GridColumnCollection
            Get
                Return _columns
            End Get
        End Property

        Public MustOverride Property FocusedColumn As GridColumn
        Public MustOverride ReadOnly Property ActiveEditor As BaseEdit
    End Class

    ''' <summary>
    ''' The stub keeps only the column and the value, unlike DevExpress, whose
    ''' CellValueChangedEventArgs also gives the RowHandle of the changed row.
    ''' </summary>
    Public Class CellValueChangedEventArgs
        Inherits EventArgs

        Friend Sub New(ByVal column As GridColumn, ByVal value As Object)
            Me.Column = column
            Me.Value = value
        End Sub

        Public ReadOnly Property Column As GridColumn
        Public ReadOnly Property Value As Object
    End Class

    ''' <summary>Asks for the value of an unbound column in a data source row.</summary>
    Public Class CustomColumnDataEventArgs
        Inherits EventArgs

        Friend Sub New(ByVal column As GridColumn, ByVal listSourceRowIndex As Integer)
            Me.Column = column
            Me.ListSourceRowIndex = listSourceRowIndex
        End Sub

        Public ReadOnly Property Column As GridColumn
        Public ReadOnly Property ListSourceRowIndex As Integer
        Public Property Value As Object
    End Class

    Public Class CustomColumnDisplayTextEventArgs
        Inherits EventArgs

        Friend Sub New(ByVal column As GridColumn, ByVal listSourceRowIndex As Integer, ByVal value As Object, ByVal displayText As String)
            Me.Column = column
            Me.ListSourceRowIndex = listSourceRowIndex
            Me.Value = value
            Me.DisplayText = displayText
        End Sub

        Public ReadOnly Property Column As GridColumn
        Public ReadOnly Property ListSourceRowIndex As Integer
        Public ReadOnly Property Value As Object
        Public Property DisplayText As String
    End Class

    ''' <summary>Compares two data source rows for a column with SortMode Custom; set Result and Handled.</summary>
    Public Class CustomColumnSortEventArgs
        Inherits EventArgs

        Friend Sub New(ByVal column As GridColumn, ByVal index1 As Integer, ByVal index2 As Integer)
            Me.Column = column
            ListSourceRowIndex1 = index1
            ListSourceRowIndex2 = index2
        End Sub

        Public ReadOnly Property Column As GridColumn
        Public ReadOnly Property ListSourceRowIndex1 As Integer
        Public ReadOnly Property ListSourceRowIndex2 As Integer
        Public Property Result As Integer
        Public Property Handled As Boolean
    End Class

    ''' <summary>
    ''' The event arguments in this stub carry no row handles, unlike DevExpress, whose
    ''' FocusedRowChangedEventArgs gives PrevFocusedRowHandle and FocusedRowHandle.
    ''' </summary>
    Public Class FocusedRowChangedEventArgs
        Inherits EventArgs
    End Class

End Namespace
