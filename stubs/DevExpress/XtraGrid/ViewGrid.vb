' Stand-in for the drawing surface of a DevExpress grid view: a DataGridView that shows a GridView's rows and passes its input to the view.
Namespace DevExpress.XtraGrid.Views.Grid

    ''' <summary>
    ''' The table of one GridView. It holds no data: every cell's text and colours come from the view when painted,
    ''' its keys and clicks go to the view, and its mouse events and focus are told to the GridControl.
    ''' </summary>
    Friend Class ViewGrid
        Inherits DataGridView

        Private ReadOnly _view As GridView
        Private _dialogKey As Keys = Keys.None
        Private _downHeader As Integer = -1
        Private _downPoint As Point
        Private _userInput As Integer

        Public Sub New(ByVal view As GridView)
            _view = view
            [ReadOnly] = True
            AllowUserToAddRows = False
            AllowUserToDeleteRows = False
            AllowUserToOrderColumns = False
            AllowUserToResizeRows = False
            AutoGenerateColumns = False
            MultiSelect = False
            SelectionMode = DataGridViewSelectionMode.CellSelect
            EditMode = DataGridViewEditMode.EditProgrammatically
            StandardTab = False
            BorderStyle = BorderStyle.None
            BackgroundColor = SystemColors.Window
            RowHeadersWidth = 24
            AutoSizeColumnsMode = DataGridViewAutoSizeColumnsMode.Fill
            DoubleBuffered = True
        End Sub

        Protected Overrides Sub OnScroll(ByVal e As ScrollEventArgs)
            _view.CloseEditor()
            MyBase.OnScroll(e)
        End Sub

        Protected Overrides Sub OnPaint(ByVal e As PaintEventArgs)
            _view.SyncHeaders()
            MyBase.OnPaint(e)
        End Sub

        Protected Overrides Sub OnCellFormatting(ByVal e As DataGridViewCellFormattingEventArgs)
            _view.FormatCell(e)
            MyBase.OnCellFormatting(e)
        End Sub

        Protected Overrides Sub OnCellPainting(ByVal e As DataGridViewCellPaintingEventArgs)
            _view.PaintCell(e)
            If Not e.Handled Then MyBase.OnCellPainting(e)
        End Sub

        ''' <summary>Only the user's keys and clicks move the view's focus; other moves of the current cell are put back.</summary>
        Protected Overrides Sub OnCurrentCellChanged(ByVal e As EventArgs)
            MyBase.OnCurrentCellChanged(e)
            If _userInput > 0 Then
                _view.GridCurrentCellChanged()
            ElseIf IsHandleCreated Then
                BeginInvoke(New MethodInvoker(AddressOf _view.SyncCurrentCell))
            End If
        End Sub

        ''' <summary>The table is not data-bound, so a new binding context has nothing to do (Mono would move the current cell).</summary>
        Protected Overrides Sub OnBindingContextChanged(ByVal e As EventArgs)
        End Sub

        Protected Overrides Sub OnCellMouseClick(ByVal e As DataGridViewCellMouseEventArgs)
            MyBase.OnCellMouseClick(e)
            If e.Button = MouseButtons.Left AndAlso e.RowIndex >= 0 AndAlso e.ColumnIndex >= 0 Then _view.CellClicked(e.RowIndex, e.ColumnIndex)
        End Sub

        Protected Overrides Sub OnCellMouseDoubleClick(ByVal e As DataGridViewCellMouseEventArgs)
            MyBase.OnCellMouseDoubleClick(e)
            If e.Button = MouseButtons.Left AndAlso e.RowIndex >= 0 AndAlso e.ColumnIndex >= 0 Then _view.CellDoubleClicked(e.RowIndex, e.ColumnIndex)
        End Sub

        Protected Overrides Sub OnGotFocus(ByVal e As EventArgs)
            MyBase.OnGotFocus(e)
            _view.RaiseGotFocus()
        End Sub

        Protected Overrides Sub OnLostFocus(ByVal e As EventArgs)
            MyBase.OnLostFocus(e)
            Invalidate()
        End Sub

        Protected Overrides Sub OnKeyDown(ByVal e As KeyEventArgs)
            If e.KeyData = _dialogKey Then
                _dialogKey = Keys.None
            ElseIf _view.ProcessKey(e) Then
                e.Handled = True
                Return
            End If
            _userInput += 1
            Try
                MyBase.OnKeyDown(e)
            Finally
                _userInput -= 1
            End Try
        End Sub

        ''' <summary>Tab, Enter and Escape come here rather than to OnKeyDown; the view sees each key once.</summary>
        Protected Overrides Function ProcessDialogKey(ByVal keyData As Keys) As Boolean
            Dim code As Keys = keyData And Keys.KeyCode
            If code = Keys.Tab OrElse code = Keys.Enter OrElse code = Keys.Escape Then
                If _view.ProcessKey(New KeyEventArgs(keyData)) Then Return True
                _dialogKey = keyData
            End If
            _userInput += 1
            Try
                Return MyBase.ProcessDialogKey(keyData)
            Finally
                _userInput -= 1
            End Try
        End Function

        Protected Overrides Sub OnMouseDown(ByVal e As MouseEventArgs)
            Dim hit As HitTestInfo = HitTest(e.X, e.Y)
            _downHeader = If(hit.Type = DataGridViewHitTestType.ColumnHeader, hit.ColumnIndex, -1)
            _downPoint = e.Location
            _view.CloseEditor()
            _userInput += 1
            Try
                MyBase.OnMouseDown(e)
            Finally
                _userInput -= 1
            End Try
            Tell(0, e)
        End Sub

        ''' <summary>A click on a column header (not a resize drag) sorts by that column.</summary>
        Protected Overrides Sub OnMouseUp(ByVal e As MouseEventArgs)
            MyBase.OnMouseUp(e)
            Dim hit As HitTestInfo = HitTest(e.X, e.Y)
            If e.Button = MouseButtons.Left AndAlso hit.Type = DataGridViewHitTestType.ColumnHeader AndAlso hit.ColumnIndex = _downHeader AndAlso Math.Abs(e.X - _downPoint.X) < 4 Then
                _view.HeaderClicked(_view.ShownColumn(hit.ColumnIndex))
            End If
            _downHeader = -1
            Tell(1, e)
        End Sub

        Protected Overrides Sub OnMouseClick(ByVal e As MouseEventArgs)
            MyBase.OnMouseClick(e)
            Tell(2, e)
        End Sub

        ''' <summary>A double-click on a cell whose editor handles it stays with that editor, as an in-place editor takes it.</summary>
        Protected Overrides Sub OnMouseDoubleClick(ByVal e As MouseEventArgs)
            MyBase.OnMouseDoubleClick(e)
            Dim hit As HitTestInfo = HitTest(e.X, e.Y)
            If hit.Type = DataGridViewHitTestType.Cell AndAlso _view.EditorTakesDoubleClick(hit.RowIndex, hit.ColumnIndex) Then Return
            Tell(3, e)
        End Sub

        Private Sub Tell(ByVal kind As Integer, ByVal e As MouseEventArgs)
            If _view.GridControl IsNot Nothing Then _view.GridControl.RaiseMouse(kind, Me, e)
        End Sub
    End Class

End Namespace
