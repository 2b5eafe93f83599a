' Stand-in for the DevExpress drop-down editors: ComboBoxEdit and LookUpEdit on a ComboBox, DateEdit on a TextBox with a calendar drop-down.
Imports DevExpress.Utils
Imports DevExpress.XtraEditors.Repository

Namespace DevExpress.XtraEditors

    ''' <summary>
    ''' These arguments carry only the item and its appearance. The DevExpress ones also give the
    ''' Graphics, the bounds, the index and a Handled flag, so a handler can draw the item itself.
    ''' </summary>
    Public Class ListBoxDrawItemEventArgs
        Inherits EventArgs

        Public Sub New(ByVal item As Object, ByVal appearance As AppearanceObject)
            Me.Item = item
            Me.Appearance = appearance
        End Sub

        Public ReadOnly Property Item As Object
        Public ReadOnly Property Appearance As AppearanceObject
    End Class

    Public Delegate Sub ListBoxDrawItemEventHandler(ByVal sender As Object, ByVal e As ListBoxDrawItemEventArgs)

    ''' <summary>
    ''' A combo box over Properties.Items. EditValue is the selected item, or the typed text when no item is
    ''' selected; TextEditStyle other than Standard makes it a pick-only list.
    ''' </summary>
    Public Class ComboBoxEdit
        Inherits PopupBaseEdit

        Private _drawItem As ListBoxDrawItemEventHandler

        Public Event SelectedIndexChanged As EventHandler

        Public Sub New()
            MyBase.New()
            AddHandler Combo.SelectedIndexChanged, AddressOf ComboSelectedIndexChanged
            AddHandler Combo.DrawItem, AddressOf ComboDrawItem
        End Sub

        Protected Overrides Function CreateInnerControl() As Control
            Return New ComboBox()
        End Function

        Protected Overrides Function CreateProperties() As RepositoryItem
            Return New RepositoryItemComboBox()
        End Function

        Public Shadows ReadOnly Property Properties As RepositoryItemComboBox
            Get
                Return CType(MyBase.Properties, RepositoryItemComboBox)
            End Get
        End Property

        Private ReadOnly Property Combo As ComboBox
            Get
                Return CType(InnerControl, ComboBox)
            End Get
        End Property

        ''' <summary>Lets the handler change the font or colours an item is drawn with (Appearance), before it is drawn.</summary>
        Public Custom Event DrawItem As ListBoxDrawItemEventHandler
            AddHandler(value As ListBoxDrawItemEventHandler)
                _drawItem = CType([Delegate].Combine(_drawItem, value), ListBoxDrawItemEventHandler)
                Combo.DrawMode = DrawMode.OwnerDrawFixed
            End AddHandler
            RemoveHandler(value As ListBoxDrawItemEventHandler)
                _drawItem = CType([Delegate].Remove(_drawItem, value), ListBoxDrawItemEventHandler)
            End RemoveHandler
            RaiseEvent(sender As Object, e As ListBoxDrawItemEventArgs)
                If _drawItem IsNot Nothing Then _drawItem.Invoke(sender, e)
            End RaiseEvent
        End Event

        Public Property SelectedIndex As Integer
            Get
                Return Combo.SelectedIndex
            End Get
            Set(value As Integer)
                ' Items added inside Properties.BeginUpdate/EndUpdate can already be selected.
                If Combo.Items.Count <> Properties.Items.Count Then ApplyProperties()
                Combo.SelectedIndex = value
            End Set
        End Property

        Public Property SelectedItem As Object
            Get
                Return Combo.SelectedItem
            End Get
            Set(value As Object)
                EditValue = value
            End Set
        End Property

        Protected Overrides Sub ApplyProperties()
            MyBase.ApplyProperties()
            Dim item As RepositoryItemComboBox = Properties
            Combo.DropDownStyle = If(item.TextEditStyle = DevExpress.XtraEditors.Controls.TextEditStyles.Standard, ComboBoxStyle.DropDown, ComboBoxStyle.DropDownList)
            ' This stub shows read-only by disabling the combo, which also greys it out and stops
            ' it taking focus. A read-only DevExpress editor stays enabled and only refuses edits.
            Combo.Enabled = Not item.ReadOnly
            If item.MaxLength > 0 Then Combo.MaxLength = item.MaxLength
            If item.DropDownRows > 0 Then Combo.MaxDropDownItems = item.DropDownRows
            Dim same As Boolean = (Combo.Items.Count = item.Items.Count)
            For i As Integer = 0 To Combo.Items.Count - 1
                If Not same OrElse Not Object.Equals(Combo.Items(i), item.Items(i)) Then
                    same = False
                    Exit For
                End If
            Next
            If same Then Return
            Updating = True
            Try
                Combo.BeginUpdate()
                Combo.Items.Clear()
                For Each o As Object In item.Items
                    Combo.Items.Add(o)
                Next
                Combo.EndUpdate()
            Finally
                Updating = False
            End Try
            UpdateDisplay()
        End Sub

        Protected Overrides Sub UpdateDisplay()
            Updating = True
            Try
                Dim index As Integer = Properties.Items.IndexOf(EditValue)
                If index >= Combo.Items.Count Then index = -1
                If Combo.SelectedIndex <> index Then Combo.SelectedIndex = index
                If index < 0 AndAlso Combo.DropDownStyle = ComboBoxStyle.DropDown Then Combo.Text = Properties.GetDisplayText(EditValue)
            Finally
                Updating = False
            End Try
        End Sub

        Protected Overrides Sub InnerTextChanged(ByVal sender As Object, ByVal e As EventArgs)
            If Not Updating AndAlso Combo.SelectedIndex < 0 Then ChangeEditValue(ParseText(Combo.Text), False)
            OnTextChanged(EventArgs.Empty)
        End Sub

        Private Sub ComboSelectedIndexChanged(ByVal sender As Object, ByVal e As EventArgs)
            If Not Updating Then
                If Combo.SelectedIndex >= 0 Then
                    ChangeEditValue(Combo.SelectedItem, False)
                ElseIf Combo.Text.Length = 0 Then
                    ChangeEditValue(Nothing, False)
                End If
            End If
            If Not Properties.IsLoading Then RaiseEvent SelectedIndexChanged(Me, EventArgs.Empty)
        End Sub

        Private Sub ComboDrawItem(ByVal sender As Object, ByVal e As DrawItemEventArgs)
            e.DrawBackground()
            If e.Index < 0 OrElse e.Index >= Combo.Items.Count Then Return
            Dim item As Object = Combo.Items(e.Index)
            Dim app As New AppearanceObject()
            app.Font = e.Font
            app.ForeColor = e.ForeColor
            Dim args As New ListBoxDrawItemEventArgs(item, app)
            RaiseEvent DrawItem(Me, args)
            TextRenderer.DrawText(e.Graphics, Combo.GetItemText(item), args.Appearance.GetFont(), e.Bounds, args.Appearance.ForeColor, TextFormatFlags.Left Or TextFormatFlags.VerticalCenter)
            e.DrawFocusRectangle()
        End Sub

        Protected Overrides Sub OpenPopup()
            Combo.Focus()
            Combo.DroppedDown = True
        End Sub
    End Class

    ''' <summary>
    ''' A pick list over the rows of Properties.DataSource, showing each row's DisplayMember; EditValue is the
    ''' ValueMember of the chosen row. Setting EditValue selects the row with that value.
    ''' </summary>
    Public Class LookUpEdit
        Inherits PopupBaseEdit

        Private _rows As IList = New ArrayList()

        Public Sub New()
            MyBase.New()
            AddHandler Combo.SelectedIndexChanged, AddressOf ComboSelectedIndexChanged
        End Sub

        Protected Overrides Function CreateInnerControl() As Control
            Dim box As New ComboBox()
            box.DropDownStyle = ComboBoxStyle.DropDownList
            Return box
        End Function

        Protected Overrides Function CreateProperties() As RepositoryItem
            Return New RepositoryItemLookUpEdit()
        End Function

        Public Shadows ReadOnly Property Properties As RepositoryItemLookUpEdit
            Get
                Return CType(MyBase.Properties, RepositoryItemLookUpEdit)
            End Get
        End Property

        Private ReadOnly Property Combo As ComboBox
            Get
                Return CType(InnerControl, ComboBox)
            End Get
        End Property

        ''' <summary>Refills the list from DataSource and selects the row of the current EditValue.</summary>
        Protected Overrides Sub ApplyProperties()
            MyBase.ApplyProperties()
            Dim item As RepositoryItemLookUpEdit = Properties
            ' As in ComboBoxEdit, ReadOnly disables the list here. DevExpress keeps a read-only
            ' lookup enabled.
            Combo.Enabled = Not item.ReadOnly
            If item.DropDownRows > 0 Then Combo.MaxDropDownItems = item.DropDownRows
            _rows = item.GetRows()
            Updating = True
            Try
                Combo.BeginUpdate()
                Combo.Items.Clear()
                For Each row As Object In _rows
                    ' Only the DisplayMember text of each row goes into a single-column list.
                    ' DevExpress shows the drop-down as a grid of the lookup's columns.
                    Combo.Items.Add(Convert.ToString(item.GetFieldValue(row, item.DisplayMember)))
                Next
                Combo.EndUpdate()
            Finally
                Updating = False
            End Try
            UpdateDisplay()
        End Sub

        Protected Overrides Sub UpdateDisplay()
            If _rows Is Nothing Then Return
            Dim index As Integer = -1
            If EditValue IsNot Nothing Then
                For i As Integer = 0 To _rows.Count - 1
                    If RepositoryItemLookUpEdit.ValuesEqual(Properties.GetFieldValue(_rows(i), Properties.ValueMember), EditValue) Then
                        index = i
                        Exit For
                    End If
                Next
            End If
            If index >= Combo.Items.Count Then index = -1
            Updating = True
            Try
                If Combo.SelectedIndex <> index Then Combo.SelectedIndex = index
            Finally
                Updating = False
            End Try
        End Sub

        Protected Overrides Sub InnerTextChanged(ByVal sender As Object, ByVal e As EventArgs)
            OnTextChanged(EventArgs.Empty)
        End Sub

        Private Sub ComboSelectedIndexChanged(ByVal sender As Object, ByVal e As EventArgs)
            If Updating OrElse Combo.SelectedIndex < 0 OrElse Combo.SelectedIndex >= _rows.Count Then Return
            ChangeEditValue(Properties.GetFieldValue(_rows(Combo.SelectedIndex), Properties.ValueMember), False)
        End Sub

        Protected Overrides Sub OpenPopup()
            Combo.Focus()
            Combo.DroppedDown = True
        End Sub
    End Class

    ''' <summary>
    ''' A date box: EditValue is a Date, or Nothing when empty. Typed text becomes the value when the box is left
    ''' or Enter is pressed (text that is no date in MinValue..MaxValue is put back); the button opens a calendar.
    ''' </summary>
    Public Class DateEdit
        Inherits PopupBaseEdit

        Private ReadOnly _button As Button
        Private _dropDown As ToolStripDropDown
        Private _calendar As MonthCalendar

        Public Sub New()
            MyBase.New()
            _button = New Button()
            _button.Dock = DockStyle.Right
            _button.Width = 18
            _button.Text = "v"
            _button.TabStop = False
            _button.FlatStyle = FlatStyle.Flat
            Controls.Add(_button)
            InnerControl.BringToFront()
            AddHandler _button.Click, AddressOf ButtonClick
            AddHandler InnerControl.Leave, AddressOf InnerLeave
        End Sub

        Protected Overrides Function CreateProperties() As RepositoryItem
            Return New RepositoryItemDateEdit()
        End Function

        Public Shadows ReadOnly Property Properties As RepositoryItemDateEdit
            Get
                Return CType(MyBase.Properties, RepositoryItemDateEdit)
            End Get
        End Property

        ''' <summary>The date, or Date.MinValue when there is none.</summary>
        Public Property DateTime As Date
            Get
                If TypeOf EditValue Is Date Then Return CDate(EditValue)
                Return Date.MinValue
            End Get
            Set(value As Date)
                EditValue = value
            End Set
        End Property

        Protected Overrides Sub InnerTextChanged(ByVal sender As Object, ByVal e As EventArgs)
            OnTextChanged(EventArgs.Empty)
        End Sub

        Protected Overrides Sub ApplyProperties()
            MyBase.ApplyProperties()
            If _button IsNot Nothing Then _button.Enabled = Not Properties.ReadOnly
            UpdateDisplay()
        End Sub

        Private Function InRange(ByVal value As Date) As Boolean
            If Properties.MinValue <> Date.MinValue AndAlso value < Properties.MinValue Then Return False
            If Properties.MaxValue <> Date.MinValue AndAlso value > Properties.MaxValue Then Return False
            Return True
        End Function

        ''' <summary>Takes the typed text as the value: empty gives Nothing, a date in range gives that date, anything else is put back.</summary>
        Private Sub CommitText()
            Dim text As String = InnerControl.Text.Trim()
            If text = Properties.GetDisplayText(EditValue) Then Return
            Dim parsed As Date
            If text.Length = 0 Then
                ChangeEditValue(Nothing, True)
            ElseIf Date.TryParse(text, parsed) AndAlso InRange(parsed) Then
                ChangeEditValue(parsed, True)
            End If
            UpdateDisplay()
        End Sub

        Private Sub InnerLeave(ByVal sender As Object, ByVal e As EventArgs)
            CommitText()
        End Sub

        ''' <summary>Enter takes the typed text before the editor's KeyDown handlers run; Alt+Down opens the calendar.</summary>
        Protected Overrides Sub OnKeyDown(ByVal e As KeyEventArgs)
            If e.KeyCode = Keys.Enter Then CommitText()
            If e.KeyCode = Keys.Down AndAlso e.Alt Then ShowPopup()
            MyBase.OnKeyDown(e)
        End Sub

        Private Sub ButtonClick(ByVal sender As Object, ByVal e As EventArgs)
            If Not Properties.ReadOnly Then ShowPopup()
        End Sub

        ''' <summary>
        ''' The drop-down here is a Windows Forms MonthCalendar inside a ToolStripDropDown, created
        ''' on first open and reused after that. DevExpress shows its own calendar control.
        ''' </summary>
        Protected Overrides Sub OpenPopup()
            If _dropDown Is Nothing Then
                _calendar = New MonthCalendar()
                _calendar.MaxSelectionCount = 1
                AddHandler _calendar.DateSelected, AddressOf CalendarDateSelected
                _dropDown = New ToolStripDropDown()
                _dropDown.Padding = Padding.Empty
                _dropDown.Items.Add(New ToolStripControlHost(_calendar))
            End If
            Dim shown As Date = If(TypeOf EditValue Is Date AndAlso CDate(EditValue) > Date.MinValue, CDate(EditValue), Date.Today)
            If shown >= _calendar.MinDate AndAlso shown <= _calendar.MaxDate Then _calendar.SetDate(shown)
            _dropDown.Show(Me, New Point(0, Height))
        End Sub

        Private Sub CalendarDateSelected(ByVal sender As Object, ByVal e As DateRangeEventArgs)
            _dropDown.Close()
            ' The MonthCalendar is never given MinValue and MaxValue, so it offers dates outside
            ' that range, and a picked date out of range is simply dropped. The DevExpress
            ' calendar does not offer such dates at all.
            If InRange(e.Start.Date) Then ChangeEditValue(e.Start.Date, True)
            InnerControl.Focus()
        End Sub

        Protected Overrides Sub Dispose(ByVal disposing As Boolean)
            If disposing AndAlso _dropDown IsNot Nothing Then _dropDown.Dispose()
            MyBase.Dispose(disposing)
        End Sub
    End Class

End Namespace
