' Stand-in for the DevExpress repository items (DevExpress.XtraEditors.Repository): the settings of an editor, shared by a standalone editor (its Properties) and by grid columns (ColumnEdit).
Imports DevExpress.Utils
Imports DevExpress.XtraEditors.Controls
Imports DevExpress.XtraEditors.ViewInfo

Namespace DevExpress.XtraEditors.Repository

    Public Class MaskProperties
        Public Property EditMask As String = ""
        Public Property UseMaskAsDisplayFormat As Boolean
    End Class

    Public Class CheckBoxOptions
        Public Property Style As CheckBoxStyle = CheckBoxStyle.Default
    End Class

    Public Class CheckEditImageOptions
        Public Property ImageChecked As Image
        Public Property ImageGrayed As Image
        Public Property ImageUnchecked As Image
    End Class

    ''' <summary>
    ''' Settings of an editor. An editor shows and edits values by these settings; CreateEditor makes a
    ''' new editor with its own copy of them (as a grid does for in-place editing), whose events are also
    ''' raised on this item with the editor as sender. PropertiesChanged tells editors to re-apply settings.
    ''' </summary>
    Public Class RepositoryItem
        Inherits Component
        Implements ISupportInitialize

        Private _readOnly As Boolean
        Private _origin As RepositoryItem
        Private _initCount As Integer

        Public Event EditValueChanged As EventHandler
        Public Event EditValueChanging As ChangingEventHandler
        Public Event DoubleClick As EventHandler
        Public Event PropertiesChanged As EventHandler

        Public Property Name As String = ""
        Public ReadOnly Property Appearance As New AppearanceObject()
        Public ReadOnly Property AppearanceFocused As New AppearanceObject()
        Public ReadOnly Property AppearanceDisabled As New AppearanceObject()
        Public ReadOnly Property AppearanceReadOnly As New AppearanceObject()
        Public ReadOnly Property DisplayFormat As New FormatInfo()
        Public ReadOnly Property EditFormat As New FormatInfo()
        Public Property AutoHeight As Boolean = True
        Public Property AllowFocused As Boolean = True
        Public Property NullText As String = ""
        Public Property BorderStyle As BorderStyles = BorderStyles.Default

        Public Property [ReadOnly] As Boolean
            Get
                Return _readOnly
            End Get
            Set(value As Boolean)
                _readOnly = value
                OnPropertiesChanged()
            End Set
        End Property

        ''' <summary>True between BeginInit and EndInit (designer code): editors then raise no value events.</summary>
        Public ReadOnly Property IsLoading As Boolean
            Get
                Return _initCount > 0
            End Get
        End Property

        Public Sub BeginInit() Implements ISupportInitialize.BeginInit
            _initCount += 1
        End Sub

        Public Sub EndInit() Implements ISupportInitialize.EndInit
            If _initCount > 0 Then _initCount -= 1
            OnPropertiesChanged()
        End Sub

        Protected Sub OnPropertiesChanged()
            RaiseEvent PropertiesChanged(Me, EventArgs.Empty)
        End Sub

        ''' <summary>A new editor control for these settings, holding its own copy of them (each kind of item makes its own editor).</summary>
        Public Overridable Function CreateEditor() As BaseEdit
            Throw New NotSupportedException(Me.GetType().Name & " has no editor.")
        End Function

        ''' <summary>The text a value is shown with: NullText for Nothing/DBNull, else by DisplayFormat.</summary>
        Public Overridable Function GetDisplayText(ByVal editValue As Object) As String
            If editValue Is Nothing OrElse IsDBNull(editValue) Then Return NullText
            Return DisplayFormat.GetDisplayText(editValue)
        End Function

        ''' <summary>A copy of these settings for one editor. Collections and appearances are shared; plain values are the copy's own.</summary>
        Protected Function CopyForEditor() As RepositoryItem
            Dim copy As RepositoryItem = CType(MemberwiseClone(), RepositoryItem)
            copy.Site = Nothing
            copy.ClearHandlers()
            copy._origin = Me
            Return copy
        End Function

        ''' <summary>Drops the event handlers a copy took over from its original (they are reached through the original).</summary>
        Protected Overridable Sub ClearHandlers()
            EditValueChangedEvent = Nothing
            EditValueChangingEvent = Nothing
            DoubleClickEvent = Nothing
            PropertiesChangedEvent = Nothing
        End Sub

        ''' <summary>The item this one was copied from by CreateEditor, or Nothing.</summary>
        Protected ReadOnly Property Origin As RepositoryItem
            Get
                Return _origin
            End Get
        End Property

        Friend Sub RaiseEditValueChanged(ByVal sender As Object)
            RaiseEvent EditValueChanged(sender, EventArgs.Empty)
            If _origin IsNot Nothing Then _origin.RaiseEditValueChanged(sender)
        End Sub

        Friend Sub RaiseEditValueChanging(ByVal sender As Object, ByVal e As ChangingEventArgs)
            RaiseEvent EditValueChanging(sender, e)
            If _origin IsNot Nothing Then _origin.RaiseEditValueChanging(sender, e)
        End Sub

        ''' <summary>True when DoubleClick has handlers on this item or on the item it was copied from.</summary>
        Friend ReadOnly Property HandlesDoubleClick As Boolean
            Get
                Return DoubleClickEvent IsNot Nothing OrElse (_origin IsNot Nothing AndAlso _origin.HandlesDoubleClick)
            End Get
        End Property

        Friend Sub RaiseDoubleClick(ByVal sender As Object)
            RaiseEvent DoubleClick(sender, EventArgs.Empty)
            If _origin IsNot Nothing Then _origin.RaiseDoubleClick(sender)
        End Sub
    End Class

    Public Class RepositoryItemTextEdit
        Inherits RepositoryItem

        Private _maxLength As Integer
        Private _passwordChar As Char = ChrW(0)
        Private _characterCasing As CharacterCasing = CharacterCasing.Normal

        Public Property AllowNullInput As DefaultBoolean = DefaultBoolean.Default
        Public ReadOnly Property Mask As New MaskProperties()
        Public Property UseParentBackground As Boolean

        Public Property MaxLength As Integer
            Get
                Return _maxLength
            End Get
            Set(value As Integer)
                _maxLength = value
                OnPropertiesChanged()
            End Set
        End Property

        Public Property PasswordChar As Char
            Get
                Return _passwordChar
            End Get
            Set(value As Char)
                _passwordChar = value
                OnPropertiesChanged()
            End Set
        End Property

        Public Property CharacterCasing As CharacterCasing
            Get
                Return _characterCasing
            End Get
            Set(value As CharacterCasing)
                _characterCasing = value
                OnPropertiesChanged()
            End Set
        End Property

        Public Overrides Function CreateEditor() As BaseEdit
            Dim edit As New TextEdit()
            edit.SetProperties(CopyForEditor())
            Return edit
        End Function
    End Class

    ''' <summary>
    ''' In this stub the spin item adds nothing to the text item, and its inherited CreateEditor
    ''' makes a plain TextEdit, while the DevExpress spin items build on the button-edit item and
    ''' bring their own spin editor.
    ''' </summary>
    Public Class RepositoryItemBaseSpinEdit
        Inherits RepositoryItemTextEdit
    End Class

    Public Class RepositoryItemMemoEdit
        Inherits RepositoryItemTextEdit

        Private _scrollBars As ScrollBars = ScrollBars.None
        Private _wordWrap As Boolean = True

        Public Property LinesCount As Integer

        Public Property ScrollBars As ScrollBars
            Get
                Return _scrollBars
            End Get
            Set(value As ScrollBars)
                _scrollBars = value
                OnPropertiesChanged()
            End Set
        End Property

        Public Property WordWrap As Boolean
            Get
                Return _wordWrap
            End Get
            Set(value As Boolean)
                _wordWrap = value
                OnPropertiesChanged()
            End Set
        End Property

        Public Overrides Function CreateEditor() As BaseEdit
            Dim edit As New MemoEdit()
            edit.SetProperties(CopyForEditor())
            Return edit
        End Function
    End Class

    ''' <summary>Common settings of the editors with a drop-down (combo, lookup, date, time).</summary>
    Public Class RepositoryItemPopupBase
        Inherits RepositoryItemTextEdit

        Private _textEditStyle As TextEditStyles = TextEditStyles.Standard

        Public ReadOnly Property Buttons As New EditorButtonCollection()
        Public Property HighlightedItemStyle As HighlightStyle = HighlightStyle.Default
        Public Property DropDownRows As Integer = 7

        Public Property TextEditStyle As TextEditStyles
            Get
                Return _textEditStyle
            End Get
            Set(value As TextEditStyles)
                _textEditStyle = value
                OnPropertiesChanged()
            End Set
        End Property
    End Class

    ''' <summary>
    ''' Here CreateEditor is inherited from the text item and so gives a plain TextEdit, while
    ''' DevExpress pairs this item with a TimeEdit editor.
    ''' </summary>
    Public Class RepositoryItemTimeEdit
        Inherits RepositoryItemPopupBase
    End Class

    Public Class RepositoryItemComboBox
        Inherits RepositoryItemPopupBase

        Private ReadOnly _items As New ComboBoxItemCollection()

        Public Sub New()
            AddHandler _items.Changed, AddressOf ItemsChanged
        End Sub

        Public Property AutoComplete As Boolean = True

        Public ReadOnly Property Items As ComboBoxItemCollection
            Get
                Return _items
            End Get
        End Property

        Public Sub BeginUpdate()
            _items.BeginUpdate()
        End Sub

        Public Sub EndUpdate()
            _items.EndUpdate()
        End Sub

        Private Sub ItemsChanged(ByVal sender As Object, ByVal e As EventArgs)
            OnPropertiesChanged()
        End Sub

        Public Overrides Function CreateEditor() As BaseEdit
            Dim edit As New ComboBoxEdit()
            edit.SetProperties(CopyForEditor())
            Return edit
        End Function
    End Class

    Public Class RepositoryItemDateEdit
        Inherits RepositoryItemPopupBase

        Public ReadOnly Property CalendarTimeProperties As New RepositoryItemTimeEdit()
        Public ReadOnly Property VistaTimeProperties As New RepositoryItemTimeEdit()
        Public Property MinValue As Date = Date.MinValue
        Public Property MaxValue As Date = Date.MinValue
        Public Property NullDate As Object

        ''' <summary>True when the value counts as no date: Nothing, DBNull, NullDate or Date.MinValue.</summary>
        Public Function IsNullDate(ByVal value As Object) As Boolean
            If value Is Nothing OrElse IsDBNull(value) Then Return True
            If NullDate IsNot Nothing AndAlso value.Equals(NullDate) Then Return True
            Return TypeOf value Is Date AndAlso CDate(value) = Date.MinValue
        End Function

        ''' <summary>A date as text: DisplayFormat's FormatString, else the edit mask, else the short date.</summary>
        Public Overrides Function GetDisplayText(ByVal editValue As Object) As String
            If IsNullDate(editValue) Then Return NullText
            If Not TypeOf editValue Is Date Then Return Convert.ToString(editValue)
            Dim fmt As String = DisplayFormat.FormatString
            If String.IsNullOrEmpty(fmt) AndAlso Mask.UseMaskAsDisplayFormat Then fmt = Mask.EditMask
            If String.IsNullOrEmpty(fmt) Then fmt = "d"
            Try
                If fmt.Contains("{") Then Return String.Format(fmt, editValue)
                Return CDate(editValue).ToString(fmt)
            Catch ex As FormatException
                Return CDate(editValue).ToShortDateString()
            End Try
        End Function

        Public Overrides Function CreateEditor() As BaseEdit
            Dim edit As New DateEdit()
            edit.SetProperties(CopyForEditor())
            Return edit
        End Function
    End Class

    ''' <summary>A lookup: values are ValueMember of the rows of DataSource, shown as their DisplayMember.</summary>
    Public Class RepositoryItemLookUpEdit
        Inherits RepositoryItemPopupBase

        Private _dataSource As Object
        Private _displayMember As String = ""
        Private _valueMember As String = ""

        Public ReadOnly Property Columns As New LookUpColumnInfoCollection()
        Public Property ShowDropDown As ShowDropDown = ShowDropDown.SingleClick
        Public Property ShowFooter As Boolean = True
        Public Property ShowHeader As Boolean = True
        Public Property ShowLines As Boolean = True
        Public Property SortColumnIndex As Integer
        Public Property ThrowExceptionOnInvalidLookUpEditValueType As Boolean

        Public Property DataSource As Object
            Get
                Return _dataSource
            End Get
            Set(value As Object)
                _dataSource = value
                OnPropertiesChanged()
            End Set
        End Property

        Public Property DisplayMember As String
            Get
                Return _displayMember
            End Get
            Set(value As String)
                _displayMember = If(value, "")
                OnPropertiesChanged()
            End Set
        End Property

        Public Property ValueMember As String
            Get
                Return _valueMember
            End Get
            Set(value As String)
                _valueMember = If(value, "")
                OnPropertiesChanged()
            End Set
        End Property

        ''' <summary>The rows of DataSource (a list, a table through its default view, or any enumerable).</summary>
        Public Function GetRows() As IList
            Dim source As Object = If(_dataSource Is Nothing, Nothing, ListBindingHelper.GetList(_dataSource))
            If TypeOf source Is IList Then Return CType(source, IList)
            Dim rows As New ArrayList()
            If TypeOf source Is IEnumerable Then
                For Each row As Object In CType(source, IEnumerable)
                    rows.Add(row)
                Next
            End If
            Return rows
        End Function

        ''' <summary>A field of a row by name; the row itself when the name is empty or not found.</summary>
        Public Function GetFieldValue(ByVal row As Object, ByVal fieldName As String) As Object
            If row Is Nothing Then Return Nothing
            If String.IsNullOrEmpty(fieldName) Then Return row
            Dim prop As PropertyDescriptor = TypeDescriptor.GetProperties(row).Find(fieldName, True)
            If prop Is Nothing Then Return row
            Return prop.GetValue(row)
        End Function

        ''' <summary>The row whose ValueMember equals the value, or Nothing.</summary>
        Public Function GetRowByKeyValue(ByVal keyValue As Object) As Object
            If keyValue Is Nothing OrElse IsDBNull(keyValue) Then Return Nothing
            For Each row As Object In GetRows()
                If ValuesEqual(GetFieldValue(row, _valueMember), keyValue) Then Return row
            Next
            Return Nothing
        End Function

        ''' <summary>The DisplayMember text of the row with this value; NullText when there is none.</summary>
        Public Overrides Function GetDisplayText(ByVal editValue As Object) As String
            Dim row As Object = GetRowByKeyValue(editValue)
            If row Is Nothing Then Return NullText
            Return Convert.ToString(GetFieldValue(row, DisplayMember))
        End Function

        Friend Shared Function ValuesEqual(ByVal a As Object, ByVal b As Object) As Boolean
            If a Is Nothing OrElse b Is Nothing Then Return a Is b
            If a.Equals(b) Then Return True
            Try
                If TypeOf a Is IConvertible AndAlso TypeOf b Is IConvertible AndAlso Not TypeOf a Is String AndAlso Not TypeOf b Is String Then
                    Return Convert.ToDecimal(a) = Convert.ToDecimal(b)
                End If
            Catch ex As Exception
            End Try
            Return String.Equals(a.ToString(), b.ToString())
        End Function

        Public Overrides Function CreateEditor() As BaseEdit
            Dim edit As New LookUpEdit()
            edit.SetProperties(CopyForEditor())
            Return edit
        End Function
    End Class

    ''' <summary>A check box: ValueChecked/ValueUnchecked/ValueGrayed are the edit values of the three states.</summary>
    Public Class RepositoryItemCheckEdit
        Inherits RepositoryItem

        Private _caption As String = "Check"

        Public Event CheckedChanged As EventHandler

        Public Property AllowGrayed As Boolean
        Public ReadOnly Property CheckBoxOptions As New CheckBoxOptions()
        Public Property CheckStyle As CheckStyles = CheckStyles.Standard
        Public Property DisplayValueChecked As String = ""
        Public Property DisplayValueGrayed As String = ""
        Public Property DisplayValueUnchecked As String = ""
        Public ReadOnly Property ImageOptions As New CheckEditImageOptions()
        Public Property NullStyle As StyleIndeterminate = StyleIndeterminate.Grayed
        Public Property PictureChecked As Image
        Public Property PictureGrayed As Image
        Public Property PictureUnchecked As Image
        Public Property ValueChecked As Object = True
        Public Property ValueGrayed As Object
        Public Property ValueUnchecked As Object = False

        Public Property Caption As String
            Get
                Return _caption
            End Get
            Set(value As String)
                _caption = value
                OnPropertiesChanged()
            End Set
        End Property

        ''' <summary>The check state an edit value stands for (Nothing/DBNull by NullStyle).</summary>
        Public Function GetCheckState(ByVal editValue As Object) As CheckState
            If RepositoryItemLookUpEdit.ValuesEqual(editValue, ValueChecked) Then Return CheckState.Checked
            If RepositoryItemLookUpEdit.ValuesEqual(editValue, ValueUnchecked) Then Return CheckState.Unchecked
            If AllowGrayed AndAlso RepositoryItemLookUpEdit.ValuesEqual(editValue, ValueGrayed) Then Return CheckState.Indeterminate
            If editValue Is Nothing OrElse IsDBNull(editValue) Then
                Return If(NullStyle = StyleIndeterminate.Unchecked, CheckState.Unchecked, CheckState.Indeterminate)
            End If
            Return CheckState.Unchecked
        End Function

        ''' <summary>The edit value of a check state.</summary>
        Public Function GetValueByState(ByVal state As CheckState) As Object
            Select Case state
                Case CheckState.Checked
                    Return ValueChecked
                Case CheckState.Indeterminate
                    Return ValueGrayed
                Case Else
                    Return ValueUnchecked
            End Select
        End Function

        Public Overrides Function GetDisplayText(ByVal editValue As Object) As String
            Select Case GetCheckState(editValue)
                Case CheckState.Checked
                    Return DisplayValueChecked
                Case CheckState.Indeterminate
                    Return DisplayValueGrayed
                Case Else
                    Return DisplayValueUnchecked
            End Select
        End Function

        Public Function CreateViewInfo() As BaseEditViewInfo
            Return New CheckEditViewInfo(Me)
        End Function

        Public Function CreatePainter() As BaseEditPainter
            Return New CheckEditPainter()
        End Function

        Friend Sub RaiseCheckedChanged(ByVal sender As Object)
            RaiseEvent CheckedChanged(sender, EventArgs.Empty)
            Dim source As RepositoryItemCheckEdit = TryCast(Origin, RepositoryItemCheckEdit)
            If source IsNot Nothing Then source.RaiseCheckedChanged(sender)
        End Sub

        Protected Overrides Sub ClearHandlers()
            MyBase.ClearHandlers()
            CheckedChangedEvent = Nothing
        End Sub

        Public Overrides Function CreateEditor() As BaseEdit
            Dim edit As New CheckEdit()
            edit.SetProperties(CopyForEditor())
            Return edit
        End Function
    End Class

    Public Class RepositoryItemPictureEdit
        Inherits RepositoryItem

        Private _sizeMode As PictureSizeMode = PictureSizeMode.Clip

        Public Property PictureStoreMode As PictureStoreMode = PictureStoreMode.Default
        Public Property ShowMenu As Boolean = True

        Public Property SizeMode As PictureSizeMode
            Get
                Return _sizeMode
            End Get
            Set(value As PictureSizeMode)
                _sizeMode = value
                OnPropertiesChanged()
            End Set
        End Property

        Public Overrides Function CreateEditor() As BaseEdit
            Dim edit As New PictureEdit()
            edit.SetProperties(CopyForEditor())
            Return edit
        End Function
    End Class

    Public Class RepositoryItemRadioGroup
        Inherits RepositoryItem

        Private ReadOnly _items As New RadioGroupItemCollection()
        Private _columns As Integer

        Public Sub New()
            AddHandler _items.Changed, AddressOf ItemsChanged
        End Sub

        Public Property Padding As Padding

        Public ReadOnly Property Items As RadioGroupItemCollection
            Get
                Return _items
            End Get
        End Property

        Public Property Columns As Integer
            Get
                Return _columns
            End Get
            Set(value As Integer)
                _columns = value
                OnPropertiesChanged()
            End Set
        End Property

        Private Sub ItemsChanged(ByVal sender As Object, ByVal e As EventArgs)
            OnPropertiesChanged()
        End Sub

        Public Overrides Function GetDisplayText(ByVal editValue As Object) As String
            For Each i As RadioGroupItem In _items
                If RepositoryItemLookUpEdit.ValuesEqual(i.Value, editValue) Then Return i.Description
            Next
            Return NullText
        End Function

        Public Overrides Function CreateEditor() As BaseEdit
            Dim edit As New RadioGroup()
            edit.SetProperties(CopyForEditor())
            Return edit
        End Function
    End Class

    Public Class RepositoryItemZoomTrackBar
        Inherits RepositoryItem

        Private _maximum As Integer = 10

        Public Property EditValueChangedFiringMode As EditValueChangedFiringMode = EditValueChangedFiringMode.Default
        Public Property ScrollThumbStyle As ScrollThumbStyle = ScrollThumbStyle.Rectangle

        Public Property Maximum As Integer
            Get
                Return _maximum
            End Get
            Set(value As Integer)
                _maximum = value
                OnPropertiesChanged()
            End Set
        End Property

        Public Overrides Function CreateEditor() As BaseEdit
            Dim edit As New ZoomTrackBarControl()
            edit.SetProperties(CopyForEditor())
            Return edit
        End Function
    End Class

End Namespace
