' Stand-in for the DevExpress editor helper classes (DevExpress.XtraEditors.Controls): editor buttons, lookup columns, list items and their collections, event arguments.
Imports DevExpress.Utils

Namespace DevExpress.XtraEditors.Controls

    Public Class EditorButtonImageOptions
        Public Property Image As Image
        Public Property Location As ImageLocation = ImageLocation.Default
    End Class

    ''' <summary>A button shown on a popup or text editor (the drop-down arrow of a combo or lookup).</summary>
    Public Class EditorButton
        Public Sub New()
        End Sub

        Public Sub New(ByVal kind As ButtonPredefines)
            Me.Kind = kind
        End Sub

        ''' <summary>
        ''' The superTip and enableImageTransparency arguments are ignored in this stub. DevExpress
        ''' keeps the super tip and shows it over the button.
        ''' </summary>
        Public Sub New(ByVal kind As ButtonPredefines, ByVal caption As String, ByVal width As Integer, ByVal enabled As Boolean, ByVal visible As Boolean, ByVal isLeft As Boolean, ByVal imageLocation As ImageLocation, ByVal image As Image, ByVal shortcut As KeyShortcut, ByVal appearance As AppearanceObject, ByVal toolTip As String, ByVal tag As Object, ByVal superTip As Object, ByVal enableImageTransparency As Boolean)
            Me.New(kind, caption, width, enabled, visible, isLeft, shortcut, toolTip, tag)
            ImageOptions.Image = image
            ImageOptions.Location = imageLocation
            If appearance IsNot Nothing Then Me.Appearance = appearance
        End Sub

        ''' <summary>
        ''' Only Appearance is kept here. The appearanceHovered, appearancePressed,
        ''' appearanceDisabled, superTip and toolTipAnchor arguments are dropped. A DevExpress
        ''' EditorButton stores the three extra appearances in its AppearanceHovered,
        ''' AppearancePressed and AppearanceDisabled properties.
        ''' </summary>
        Public Sub New(ByVal kind As ButtonPredefines, ByVal caption As String, ByVal width As Integer, ByVal enabled As Boolean, ByVal visible As Boolean, ByVal isLeft As Boolean, ByVal imageOptions As EditorButtonImageOptions, ByVal shortcut As KeyShortcut, ByVal appearance As AppearanceObject, ByVal appearanceHovered As AppearanceObject, ByVal appearancePressed As AppearanceObject, ByVal appearanceDisabled As AppearanceObject, ByVal toolTip As String, ByVal tag As Object, ByVal superTip As Object, ByVal toolTipAnchor As ToolTipAnchor)
            Me.New(kind, caption, width, enabled, visible, isLeft, shortcut, toolTip, tag)
            If imageOptions IsNot Nothing Then Me.ImageOptions = imageOptions
            If appearance IsNot Nothing Then Me.Appearance = appearance
        End Sub

        Private Sub New(ByVal kind As ButtonPredefines, ByVal caption As String, ByVal width As Integer, ByVal enabled As Boolean, ByVal visible As Boolean, ByVal isLeft As Boolean, ByVal shortcut As KeyShortcut, ByVal toolTip As String, ByVal tag As Object)
            Me.Kind = kind
            Me.Caption = caption
            Me.Width = width
            Me.Enabled = enabled
            Me.Visible = visible
            Me.IsLeft = isLeft
            Me.Shortcut = shortcut
            Me.ToolTip = toolTip
            Me.Tag = tag
        End Sub

        Public Property Kind As ButtonPredefines = ButtonPredefines.Combo
        Public Property Caption As String = ""
        Public Property Width As Integer = -1
        Public Property Enabled As Boolean = True
        Public Property Visible As Boolean = True
        Public Property IsLeft As Boolean
        Public Property Shortcut As KeyShortcut
        Public Property ToolTip As String = ""
        Public Property Tag As Object
        Public Property ImageOptions As New EditorButtonImageOptions()
        Public Property Appearance As New AppearanceObject()
    End Class

    Public Class EditorButtonCollection
        Inherits System.Collections.ObjectModel.Collection(Of EditorButton)

        Public Sub AddRange(ByVal buttons As EditorButton())
            For Each b As EditorButton In buttons
                Add(b)
            Next
        End Sub
    End Class

    ''' <summary>A column of a lookup's drop-down list: the data field shown and its caption.</summary>
    Public Class LookUpColumnInfo
        Public Sub New(ByVal fieldName As String, ByVal caption As String)
            Me.FieldName = fieldName
            Me.Caption = caption
        End Sub

        Public Sub New(ByVal fieldName As String, ByVal caption As String, ByVal width As Integer)
            Me.New(fieldName, caption)
            Me.Width = width
        End Sub

        Public Sub New(ByVal fieldName As String, ByVal caption As String, ByVal width As Integer, ByVal formatType As FormatType, ByVal formatString As String, ByVal visible As Boolean, ByVal alignment As HorzAlignment)
            Me.New(fieldName, caption, width)
            Me.FormatType = formatType
            Me.FormatString = formatString
            Me.Visible = visible
            Me.Alignment = alignment
        End Sub

        ''' <summary>
        ''' allowSort is ignored in this stub, and the column has no AllowSort property. In
        ''' DevExpress this argument decides whether the user may sort the drop-down by this column.
        ''' </summary>
        Public Sub New(ByVal fieldName As String, ByVal caption As String, ByVal width As Integer, ByVal formatType As FormatType, ByVal formatString As String, ByVal visible As Boolean, ByVal alignment As HorzAlignment, ByVal sortOrder As DevExpress.Data.ColumnSortOrder, ByVal allowSort As DefaultBoolean)
            Me.New(fieldName, caption, width, formatType, formatString, visible, alignment)
            Me.SortOrder = sortOrder
        End Sub

        Public Property FieldName As String
        Public Property Caption As String
        Public Property Width As Integer = 20
        Public Property FormatType As FormatType = FormatType.None
        Public Property FormatString As String = ""
        Public Property Visible As Boolean = True
        Public Property Alignment As HorzAlignment = HorzAlignment.Default
        Public Property SortOrder As DevExpress.Data.ColumnSortOrder
    End Class

    Public Class LookUpColumnInfoCollection
        Inherits System.Collections.ObjectModel.Collection(Of LookUpColumnInfo)

        Public Shadows Function Add(ByVal column As LookUpColumnInfo) As Integer
            MyBase.Add(column)
            Return Count - 1
        End Function

        Public Sub AddRange(ByVal columns As LookUpColumnInfo())
            For Each c As LookUpColumnInfo In columns
                MyBase.Add(c)
            Next
        End Sub

        ''' <summary>The column with the given field name (case-insensitive), or Nothing.</summary>
        Default Public Overloads ReadOnly Property Item(ByVal fieldName As String) As LookUpColumnInfo
            Get
                For Each c As LookUpColumnInfo In Me
                    If String.Compare(c.FieldName, fieldName, True) = 0 Then Return c
                Next
                Return Nothing
            End Get
        End Property
    End Class

    ''' <summary>Items of a combo box editor; Changed tells the editors showing them to refill their lists.</summary>
    Public Class ComboBoxItemCollection
        Inherits System.Collections.ObjectModel.Collection(Of Object)

        Private _updateCount As Integer

        Public Event Changed As EventHandler

        Public Shadows Function Add(ByVal item As Object) As Integer
            MyBase.Add(item)
            Return Count - 1
        End Function

        Public Sub AddRange(ByVal items As Object())
            BeginUpdate()
            For Each o As Object In items
                MyBase.Add(o)
            Next
            EndUpdate()
        End Sub

        Public Sub BeginUpdate()
            _updateCount += 1
        End Sub

        Public Sub EndUpdate()
            If _updateCount > 0 Then _updateCount -= 1
            OnChanged()
        End Sub

        Private Sub OnChanged()
            If _updateCount = 0 Then RaiseEvent Changed(Me, EventArgs.Empty)
        End Sub

        Protected Overrides Sub InsertItem(ByVal index As Integer, ByVal item As Object)
            MyBase.InsertItem(index, item)
            OnChanged()
        End Sub

        Protected Overrides Sub RemoveItem(ByVal index As Integer)
            MyBase.RemoveItem(index)
            OnChanged()
        End Sub

        Protected Overrides Sub SetItem(ByVal index As Integer, ByVal item As Object)
            MyBase.SetItem(index, item)
            OnChanged()
        End Sub

        Protected Overrides Sub ClearItems()
            MyBase.ClearItems()
            OnChanged()
        End Sub
    End Class

    ''' <summary>One choice of a radio group: the value it stands for and its caption.</summary>
    Public Class RadioGroupItem
        Private _enabled As Boolean = True

        Public Sub New()
        End Sub

        Public Sub New(ByVal value As Object, ByVal description As String)
            Me.Value = value
            Me.Description = description
        End Sub

        Public Event Changed As EventHandler

        Public Property Value As Object
        Public Property Description As String = ""

        Public Property Enabled As Boolean
            Get
                Return _enabled
            End Get
            Set(value As Boolean)
                _enabled = value
                RaiseEvent Changed(Me, EventArgs.Empty)
            End Set
        End Property
    End Class

    Public Class RadioGroupItemCollection
        Inherits System.Collections.ObjectModel.Collection(Of RadioGroupItem)

        Public Event Changed As EventHandler

        Public Sub AddRange(ByVal items As RadioGroupItem())
            For Each i As RadioGroupItem In items
                MyBase.Add(i)
            Next
        End Sub

        Protected Overrides Sub InsertItem(ByVal index As Integer, ByVal item As RadioGroupItem)
            MyBase.InsertItem(index, item)
            AddHandler item.Changed, AddressOf ItemChanged
            RaiseEvent Changed(Me, EventArgs.Empty)
        End Sub

        Protected Overrides Sub RemoveItem(ByVal index As Integer)
            RemoveHandler Me(index).Changed, AddressOf ItemChanged
            MyBase.RemoveItem(index)
            RaiseEvent Changed(Me, EventArgs.Empty)
        End Sub

        Protected Overrides Sub ClearItems()
            For Each i As RadioGroupItem In Me
                RemoveHandler i.Changed, AddressOf ItemChanged
            Next
            MyBase.ClearItems()
            RaiseEvent Changed(Me, EventArgs.Empty)
        End Sub

        Private Sub ItemChanged(ByVal sender As Object, ByVal e As EventArgs)
            RaiseEvent Changed(Me, EventArgs.Empty)
        End Sub
    End Class

    ''' <summary>An entry of a CheckedListBoxControl: a value shown by its text, and a check state kept in step with the list.</summary>
    Public Class CheckedListBoxItem
        Private _checkState As CheckState = CheckState.Unchecked

        Public Sub New()
        End Sub

        Public Sub New(ByVal value As Object)
            Me.Value = value
        End Sub

        Public Sub New(ByVal value As Object, ByVal isChecked As Boolean)
            Me.Value = value
            _checkState = If(isChecked, CheckState.Checked, CheckState.Unchecked)
        End Sub

        Public Property Value As Object

        Friend Property Owner As CheckedListBoxControl

        Public Property CheckState As CheckState
            Get
                Return _checkState
            End Get
            Set(value As CheckState)
                _checkState = value
                If Owner IsNot Nothing Then Owner.SetStateOfItem(Me, value)
            End Set
        End Property

        Friend Sub SetStateQuietly(ByVal value As CheckState)
            _checkState = value
        End Sub

        Public Overrides Function ToString() As String
            Return If(Value Is Nothing, "", Value.ToString())
        End Function
    End Class

    ''' <summary>The items of a CheckedListBoxControl, stored in the list box's own item list.</summary>
    Public Class CheckedListBoxItemCollection
        Implements IEnumerable

        Private ReadOnly _owner As CheckedListBoxControl

        Friend Sub New(ByVal owner As CheckedListBoxControl)
            _owner = owner
        End Sub

        Public Function Add(ByVal value As Object) As Integer
            Return Add(value, False)
        End Function

        ''' <summary>Adds a CheckedListBoxItem as is, or wraps any other value in a new item.</summary>
        Public Function Add(ByVal value As Object, ByVal isChecked As Boolean) As Integer
            Dim item As CheckedListBoxItem = TryCast(value, CheckedListBoxItem)
            If item Is Nothing Then item = New CheckedListBoxItem(value, isChecked)
            item.Owner = _owner
            Return _owner.BaseItems.Add(item, item.CheckState)
        End Function

        Default Public ReadOnly Property Item(ByVal index As Integer) As CheckedListBoxItem
            Get
                Return CType(_owner.BaseItems(index), CheckedListBoxItem)
            End Get
        End Property

        Public ReadOnly Property Count As Integer
            Get
                Return _owner.BaseItems.Count
            End Get
        End Property

        Public Sub Clear()
            _owner.BaseItems.Clear()
        End Sub

        Public Function GetEnumerator() As IEnumerator Implements IEnumerable.GetEnumerator
            Dim list As New List(Of CheckedListBoxItem)
            For Each o As Object In _owner.BaseItems
                list.Add(CType(o, CheckedListBoxItem))
            Next
            Return list.GetEnumerator()
        End Function
    End Class

    Public Class ChangingEventArgs
        Inherits CancelEventArgs

        Public Sub New(ByVal oldValue As Object, ByVal newValue As Object)
            Me.OldValue = oldValue
            Me.NewValue = newValue
        End Sub

        Public ReadOnly Property OldValue As Object
        Public Property NewValue As Object
    End Class

    Public Delegate Sub ChangingEventHandler(ByVal sender As Object, ByVal e As ChangingEventArgs)

    Public Class ConvertEditValueEventArgs
        Inherits EventArgs

        Public Sub New(ByVal value As Object)
            Me.Value = value
        End Sub

        Public Property Value As Object
        Public Property Handled As Boolean
    End Class

    Public Delegate Sub ConvertEditValueEventHandler(ByVal sender As Object, ByVal e As ConvertEditValueEventArgs)

    Public Class ItemCheckingEventArgs
        Inherits CancelEventArgs

        Public Sub New(ByVal index As Integer, ByVal newValue As CheckState, ByVal oldValue As CheckState)
            Me.Index = index
            Me.NewValue = newValue
            Me.OldValue = oldValue
        End Sub

        Public ReadOnly Property Index As Integer
        Public Property NewValue As CheckState
        Public ReadOnly Property OldValue As CheckState
    End Class

    Public Delegate Sub ItemCheckingEventHandler(ByVal sender As Object, ByVal e As ItemCheckingEventArgs)

End Namespace
