' Stand-in for the DevExpress text editors: TextEdit and MemoEdit on a TextBox, and the PopupBaseEdit base of the drop-down editors.
Imports DevExpress.XtraEditors.Controls
Imports DevExpress.XtraEditors.Repository

Namespace DevExpress.XtraEditors

    ''' <summary>
    ''' A text box. Typing sets EditValue to the text (after ParseEditValue, whose handler may replace it);
    ''' a cancelled EditValueChanging puts the old text back. Setting EditValue shows its display text.
    ''' </summary>
    Public Class TextEdit
        Inherits BaseEdit

        Public Event ParseEditValue As ConvertEditValueEventHandler

        Public Sub New()
            MyBase.New()
            AddHandler InnerControl.TextChanged, AddressOf InnerTextChanged
        End Sub

        Protected Overrides Function CreateInnerControl() As Control
            Return New TextBox()
        End Function

        Protected Overrides Function CreateProperties() As RepositoryItem
            Return New RepositoryItemTextEdit()
        End Function

        Public Shadows ReadOnly Property Properties As RepositoryItemTextEdit
            Get
                Return CType(MyBase.Properties, RepositoryItemTextEdit)
            End Get
        End Property

        Public Overrides Property Text As String
            Get
                If InnerControl Is Nothing Then Return MyBase.Text
                Return InnerControl.Text
            End Get
            Set(value As String)
                If InnerControl Is Nothing Then
                    MyBase.Text = value
                Else
                    InnerControl.Text = value
                End If
            End Set
        End Property

        ''' <summary>Takes typed text as the new EditValue, then raises TextChanged.</summary>
        Protected Overridable Sub InnerTextChanged(ByVal sender As Object, ByVal e As EventArgs)
            If Not Updating Then
                ChangeEditValue(ParseText(InnerControl.Text), False)
            End If
            OnTextChanged(EventArgs.Empty)
        End Sub

        ''' <summary>The value for a text: the text itself, or what a ParseEditValue handler gives.</summary>
        Protected Function ParseText(ByVal text As String) As Object
            Dim e As New ConvertEditValueEventArgs(text)
            RaiseEvent ParseEditValue(Me, e)
            If e.Handled Then Return e.Value
            Return text
        End Function

        Protected Overrides Sub UpdateDisplay()
            Dim text As String = Properties.GetDisplayText(EditValue)
            If InnerControl.Text = text Then Return
            Updating = True
            Try
                InnerControl.Text = text
            Finally
                Updating = False
            End Try
        End Sub

        Protected Overrides Sub ApplyProperties()
            MyBase.ApplyProperties()
            Dim box As TextBox = TryCast(InnerControl, TextBox)
            If box Is Nothing Then Return
            box.ReadOnly = Properties.ReadOnly
            ' With MaxLength 0 this stub caps the box at 32767 characters, whereas in DevExpress a
            ' MaxLength of 0 means no length limit.
            box.MaxLength = If(Properties.MaxLength > 0, Properties.MaxLength, 32767)
            box.PasswordChar = Properties.PasswordChar
            box.CharacterCasing = Properties.CharacterCasing
        End Sub

        Public Property SelectionStart As Integer
            Get
                If TypeOf InnerControl Is TextBoxBase Then Return CType(InnerControl, TextBoxBase).SelectionStart
                If TypeOf InnerControl Is ComboBox Then Return CType(InnerControl, ComboBox).SelectionStart
                Return 0
            End Get
            Set(value As Integer)
                If TypeOf InnerControl Is TextBoxBase Then CType(InnerControl, TextBoxBase).SelectionStart = value
                If TypeOf InnerControl Is ComboBox Then CType(InnerControl, ComboBox).SelectionStart = value
            End Set
        End Property

        Public Overloads Sub [Select](ByVal start As Integer, ByVal length As Integer)
            If TypeOf InnerControl Is TextBoxBase Then CType(InnerControl, TextBoxBase).Select(start, length)
            If TypeOf InnerControl Is ComboBox Then CType(InnerControl, ComboBox).Select(start, length)
        End Sub

        Public Sub SelectAll()
            If TypeOf InnerControl Is TextBoxBase Then CType(InnerControl, TextBoxBase).SelectAll()
            If TypeOf InnerControl Is ComboBox Then CType(InnerControl, ComboBox).SelectAll()
        End Sub
    End Class

    ''' <summary>A multi-line text box.</summary>
    Public Class MemoEdit
        Inherits TextEdit

        Protected Overrides Function CreateInnerControl() As Control
            Dim box As New TextBox()
            box.Multiline = True
            box.AcceptsReturn = True
            Return box
        End Function

        Protected Overrides Function CreateProperties() As RepositoryItem
            Return New RepositoryItemMemoEdit()
        End Function

        Public Shadows ReadOnly Property Properties As RepositoryItemMemoEdit
            Get
                Return CType(MyBase.Properties, RepositoryItemMemoEdit)
            End Get
        End Property

        Protected Overrides Sub ApplyProperties()
            MyBase.ApplyProperties()
            Dim box As TextBox = CType(InnerControl, TextBox)
            box.ScrollBars = Properties.ScrollBars
            box.WordWrap = Properties.WordWrap
        End Sub
    End Class

    ''' <summary>The base of editors with a drop-down: ShowPopup raises QueryPopUp (which can cancel) and opens it.</summary>
    Public MustInherit Class PopupBaseEdit
        Inherits TextEdit

        Public Event QueryPopUp As CancelEventHandler

        Public Sub ShowPopup()
            Dim e As New CancelEventArgs()
            RaiseEvent QueryPopUp(Me, e)
            If e.Cancel Then Return
            OpenPopup()
        End Sub

        Protected MustOverride Sub OpenPopup()
    End Class

End Namespace
