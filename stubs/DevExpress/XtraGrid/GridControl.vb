' Stand-in for the DevExpress grid control (DevExpress.XtraGrid): a UserControl that shows its MainView and, for an expanded master row, the detail views of its LevelTree.
Imports System.Collections.ObjectModel
Imports DevExpress.Data
Imports DevExpress.XtraEditors.Repository
Imports DevExpress.XtraGrid.Views.Base
Imports DevExpress.XtraGrid.Views.Grid

Namespace DevExpress.XtraGrid

    Public Enum ColumnFilterMode
        Value
        DisplayText
    End Enum

    Public Enum ColumnSortMode
        [Default]
        Value
        DisplayText
        Custom
    End Enum

    ''' <summary>
    ''' Hosts the main view's table and, below it, the detail views of the expanded master row (one tab per level).
    ''' Row handles are Integers: 0 to RowCount - 1 in shown order; NewItemRowHandle and InvalidRowHandle are the special ones.
    ''' </summary>
    Public Class GridControl
        Inherits UserControl
        Implements ISupportInitialize

        Public Const NewItemRowHandle As Integer = -2147483647
        Public Const InvalidRowHandle As Integer = -2147483648

        Private _dataSource As Object
        Private _dataMember As String = ""
        Private _mainView As BaseView
        Private _initializing As Boolean
        Private ReadOnly _detailTabs As New TabControl()
        Private ReadOnly _detailPanel As New Panel()
        Private _focusedView As BaseView

        Public Event ProcessGridKey As KeyEventHandler

        Public Sub New()
            RepositoryItems = New RepositoryItemCollection()
            ViewCollection = New ViewRepositoryCollection(Me)
            _detailPanel.Dock = DockStyle.Bottom
            _detailPanel.Visible = False
            _detailTabs.Dock = DockStyle.Fill
            _detailPanel.Controls.Add(_detailTabs)
            Controls.Add(_detailPanel)
        End Sub

        Public ReadOnly Property EmbeddedNavigator As New ControlNavigator()
        Public ReadOnly Property LevelTree As New GridLevelTree()
        Public Property MenuManager As Object
        Public ReadOnly Property RepositoryItems As RepositoryItemCollection
        Public ReadOnly Property ViewCollection As ViewRepositoryCollection

        Public Property DataSource As Object
            Get
                Return _dataSource
            End Get
            Set(value As Object)
                _dataSource = value
                BindMainView()
            End Set
        End Property

        Public Property DataMember As String
            Get
                Return _dataMember
            End Get
            Set(value As String)
                _dataMember = If(value, "")
                BindMainView()
            End Set
        End Property

        ''' <summary>The top-level view; it fills the control.</summary>
        Public Property MainView As BaseView
            Get
                Return _mainView
            End Get
            Set(value As BaseView)
                Dim old As GridView = TryCast(_mainView, GridView)
                If old IsNot Nothing Then Controls.Remove(old.Host)
                _mainView = value
                Dim gv As GridView = TryCast(value, GridView)
                If gv IsNot Nothing Then
                    gv.GridControl = Me
                    gv.Host.Dock = DockStyle.Fill
                    Controls.Add(gv.Host)
                    gv.Host.BringToFront()
                End If
                BindMainView()
            End Set
        End Property

        ''' <summary>The view that last had the focus, else the main view.</summary>
        Public ReadOnly Property FocusedView As BaseView
            Get
                If _focusedView IsNot Nothing Then Return _focusedView
                Return _mainView
            End Get
        End Property

        ''' <summary>Reads the data source again (for lists that do not tell of their changes).</summary>
        Public Sub RefreshDataSource()
            BindMainView()
        End Sub

        Public Sub BeginInit() Implements ISupportInitialize.BeginInit
            _initializing = True
        End Sub

        Public Sub EndInit() Implements ISupportInitialize.EndInit
            _initializing = False
            BindMainView()
        End Sub

        Private Sub BindMainView()
            Dim gv As GridView = TryCast(_mainView, GridView)
            If gv Is Nothing OrElse _initializing Then Return
            HideDetails()
            gv.Bind(_dataSource, _dataMember)
        End Sub

        Protected Overrides Sub OnGotFocus(ByVal e As EventArgs)
            Dim gv As GridView = TryCast(FocusedView, GridView)
            If gv IsNot Nothing AndAlso gv.Grid.CanFocus Then
                gv.Grid.Focus()
            Else
                MyBase.OnGotFocus(e)
            End If
        End Sub

        ''' <summary>The focus left the grid: the open in-place editor posts its value and closes.</summary>
        Protected Overrides Sub OnLeave(ByVal e As EventArgs)
            Dim gv As GridView = TryCast(FocusedView, GridView)
            If gv IsNot Nothing Then gv.CloseEditor()
            MyBase.OnLeave(e)
        End Sub

        Protected Overrides Sub OnResize(ByVal e As EventArgs)
            MyBase.OnResize(e)
            _detailPanel.Height = Math.Max(60, ClientSize.Height \ 2)
        End Sub

        ''' <summary>A view's table got the focus: it becomes the focused view and the control tells of the focus.</summary>
        Friend Sub ViewGotFocus(ByVal view As GridView)
            _focusedView = view
            MyBase.OnGotFocus(EventArgs.Empty)
        End Sub

        ''' <summary>Keys pressed in a view: the control's KeyDown, then the view's KeyDown, then ProcessGridKey.</summary>
        Friend Sub RaiseKeyDown(ByVal e As KeyEventArgs)
            OnKeyDown(e)
        End Sub

        Friend Sub RaiseProcessGridKey(ByVal e As KeyEventArgs)
            RaiseEvent ProcessGridKey(Me, e)
        End Sub

        ''' <summary>Mouse events of a view's table, in this control's coordinates.</summary>
        Friend Sub RaiseMouse(ByVal kind As Integer, ByVal source As Control, ByVal e As MouseEventArgs)
            Dim p As Point = PointToClient(source.PointToScreen(e.Location))
            Dim args As New MouseEventArgs(e.Button, e.Clicks, p.X, p.Y, e.Delta)
            Select Case kind
                Case 0
                    OnMouseDown(args)
                Case 1
                    OnMouseUp(args)
                Case 2
                    OnMouseClick(args)
                Case Else
                    OnMouseDoubleClick(args)
            End Select
        End Sub

        ''' <summary>Shows the detail views of a master row (one tab each, only the first when the master hides tabs); False when there is none to show.</summary>
        Friend Function ShowDetails(ByVal master As GridView, ByVal rowHandle As Integer) As Boolean
            HideDetails()
            Dim row As Object = master.GetRow(rowHandle)
            If row Is Nothing Then Return False
            For Each node As GridLevelNode In LevelTree.Nodes
                Dim detail As GridView = TryCast(node.LevelTemplate, GridView)
                If detail Is Nothing OrElse String.IsNullOrEmpty(node.RelationName) Then Continue For
                Dim list As Object = Nothing
                Try
                    list = ListBindingHelper.GetList(row, node.RelationName)
                Catch ex As ArgumentException
                End Try
                If Not TypeOf list Is IList OrElse list Is row Then Continue For
                If CType(list, IList).Count = 0 AndAlso Not master.OptionsDetail.AllowExpandEmptyDetails Then Continue For
                detail.GridControl = Me
                detail.SetMaster(master, rowHandle)
                detail.Bind(list, "")
                Dim page As New TabPage(If(String.IsNullOrEmpty(detail.ViewCaption), node.RelationName, detail.ViewCaption))
                detail.Host.Dock = DockStyle.Fill
                page.Controls.Add(detail.Host)
                _detailTabs.TabPages.Add(page)
                If Not master.OptionsDetail.ShowDetailTabs Then Exit For
            Next
            _detailPanel.Visible = _detailTabs.TabPages.Count > 0
            Return _detailPanel.Visible
        End Function

        Friend Sub HideDetails()
            If _detailTabs.TabPages.Count = 0 Then Return
            For Each page As TabPage In _detailTabs.TabPages
                For Each node As GridLevelNode In LevelTree.Nodes
                    Dim detail As GridView = TryCast(node.LevelTemplate, GridView)
                    If detail IsNot Nothing AndAlso page.Contains(detail.Host) Then
                        page.Controls.Remove(detail.Host)
                        detail.SetMaster(Nothing, InvalidRowHandle)
                        If _focusedView Is detail Then _focusedView = Nothing
                    End If
                Next
            Next
            _detailTabs.TabPages.Clear()
            _detailPanel.Visible = False
        End Sub
    End Class

    Public Class ControlNavigator
        Public Property Padding As Padding
    End Class

    ''' <summary>A detail level: the rows of the master row's RelationName property, shown by LevelTemplate.</summary>
    Public Class GridLevelNode
        Public Property LevelTemplate As BaseView
        Public Property RelationName As String = ""
    End Class

    Public Class GridLevelNodeCollection
        Inherits Collection(Of GridLevelNode)

        Public Sub AddRange(ByVal nodes As GridLevelNode())
            For Each n As GridLevelNode In nodes
                Add(n)
            Next
        End Sub
    End Class

    Public Class GridLevelTree
        Public ReadOnly Property Nodes As New GridLevelNodeCollection()
    End Class

    Public Class GridSummaryItem
        Friend Property SummaryType As SummaryItemType
    End Class

    Public Class GridColumnSummaryItem
        Inherits GridSummaryItem

        Public Sub New(ByVal summaryType As SummaryItemType)
            Me.SummaryType = summaryType
        End Sub
    End Class

    ''' <summary>The repository items of a grid; Add makes one by editor name ("CheckEdit", "TextEdit", ...).</summary>
    Public Class RepositoryItemCollection
        Inherits Collection(Of RepositoryItem)

        Public Overloads Function Add(ByVal editorName As String) As RepositoryItem
            Dim item As RepositoryItem
            Select Case editorName
                Case "CheckEdit"
                    item = New RepositoryItemCheckEdit()
                Case "LookUpEdit"
                    item = New RepositoryItemLookUpEdit()
                Case "DateEdit"
                    item = New RepositoryItemDateEdit()
                Case "MemoEdit"
                    item = New RepositoryItemMemoEdit()
                Case "ComboBoxEdit"
                    item = New RepositoryItemComboBox()
                Case "TextEdit"
                    item = New RepositoryItemTextEdit()
                Case Else
                    Throw New ArgumentException("Unknown editor: " & editorName, "editorName")
            End Select
            Add(item)
            Return item
        End Function

        Public Sub AddRange(ByVal items As RepositoryItem())
            For Each i As RepositoryItem In items
                Add(i)
            Next
        End Sub
    End Class

    ''' <summary>The views of a grid (main and level templates); each is told its GridControl.</summary>
    Public Class ViewRepositoryCollection
        Inherits Collection(Of BaseView)

        Private ReadOnly _owner As GridControl

        Friend Sub New(ByVal owner As GridControl)
            _owner = owner
        End Sub

        Public Sub AddRange(ByVal views As BaseView())
            For Each v As BaseView In views
                Add(v)
            Next
        End Sub

        Protected Overrides Sub InsertItem(ByVal index As Integer, ByVal item As BaseView)
            MyBase.InsertItem(index, item)
            If item.GridControl Is Nothing Then item.GridControl = _owner
        End Sub
    End Class

End Namespace
