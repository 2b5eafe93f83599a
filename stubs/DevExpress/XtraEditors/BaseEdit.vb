' Stand-in for the DevExpress BaseEdit: an editor control that hosts a WinForms control and keeps an EditValue.
Imports DevExpress.XtraEditors.Controls
Imports DevExpress.XtraEditors.Repository

Namespace DevExpress.XtraEditors

    ''' <summary>
    ''' The base of the editors. It hosts one WinForms control (InnerControl) filling it, passes that control's
    ''' keyboard, mouse and focus events on as its own, and holds EditValue: setting it raises EditValueChanging
    ''' (which can cancel) and EditValueChanged (used by "EditValue" data bindings), on the editor and on Properties.
    ''' </summary>
    Public MustInherit Class BaseEdit
        Inherits Control

        Private _properties As RepositoryItem
        Private _editValue As Object
        Private _redirectingFocus As Boolean
        Private _errorProvider As ErrorProvider
        Private _errorText As String = ""

        Public Event EditValueChanged As EventHandler
        Public Event EditValueChanging As ChangingEventHandler

        Protected Sub New()
            SetStyle(ControlStyles.Selectable, False)
            SetStyle(ControlStyles.SupportsTransparentBackColor, True)
            InnerControl = CreateInnerControl()
            InnerControl.Dock = DockStyle.Fill
            Controls.Add(InnerControl)
            AddHandler InnerControl.KeyDown, Sub(s, e) OnKeyDown(e)
            AddHandler InnerControl.KeyUp, Sub(s, e) OnKeyUp(e)
            AddHandler InnerControl.KeyPress, Sub(s, e) OnKeyPress(e)
            AddHandler InnerControl.GotFocus, Sub(s, e) OnGotFocus(e)
            AddHandler InnerControl.LostFocus, Sub(s, e) OnLostFocus(e)
            AddHandler InnerControl.Click, Sub(s, e) OnClick(e)
            AddHandler InnerControl.DoubleClick, Sub(s, e) OnDoubleClick(e)
            AddHandler InnerControl.MouseDown, Sub(s, e) OnMouseDown(e)
            AddHandler InnerControl.MouseUp, Sub(s, e) OnMouseUp(e)
            AddHandler InnerControl.MouseDoubleClick, Sub(s, e) OnMouseDoubleClick(e)
            _properties = CreateProperties()
            AddHandler _properties.PropertiesChanged, AddressOf PropertiesChanged
            AddHandler _properties.Appearance.Changed, AddressOf PropertiesChanged
        End Sub

        ''' <summary>The WinForms control that shows and edits the value.</summary>
        Protected ReadOnly Property InnerControl As Control

        ''' <summary>True while the display is being set from EditValue, so the inner control's change events are not taken as input.</summary>
        Protected Property Updating As Boolean

        Protected MustOverride Function CreateInnerControl() As Control
        Protected MustOverride Function CreateProperties() As RepositoryItem

        Public ReadOnly Property Properties As RepositoryItem
            Get
                Return _properties
            End Get
        End Property

        ''' <summary>Gives the editor other settings (a copy made by RepositoryItem.CreateEditor).</summary>
        Friend Sub SetProperties(ByVal item As RepositoryItem)
            RemoveHandler _properties.PropertiesChanged, AddressOf PropertiesChanged
            RemoveHandler _properties.Appearance.Changed, AddressOf PropertiesChanged
            _properties = item
            AddHandler _properties.PropertiesChanged, AddressOf PropertiesChanged
            AddHandler _properties.Appearance.Changed, AddressOf PropertiesChanged
            ApplyProperties()
            UpdateDisplay()
        End Sub

        Private Sub PropertiesChanged(ByVal sender As Object, ByVal e As EventArgs)
            ApplyProperties()
        End Sub

        ''' <summary>Applies Properties (appearance, read-only ...) to the inner control.</summary>
        Protected Overridable Sub ApplyProperties()
            _properties.Appearance.ApplyTo(InnerControl)
        End Sub

        ''' <summary>Shows the current EditValue in the inner control.</summary>
        Protected Overridable Sub UpdateDisplay()
        End Sub

        Protected Overrides ReadOnly Property DefaultSize As Size
            Get
                Return New Size(100, 20)
            End Get
        End Property

        Public Property MenuManager As Object

        Public Property EditValue As Object
            Get
                Return _editValue
            End Get
            Set(value As Object)
                ChangeEditValue(value, True)
            End Set
        End Property

        ''' <summary>
        ''' Sets the value through EditValueChanging/EditValueChanged; False when a handler cancelled it (the old value is shown again).
        ''' While Properties is loading (designer code) the value is set without events.
        ''' With showValue the inner control shows the new value before EditValueChanged is raised.
        ''' </summary>
        Protected Function ChangeEditValue(ByVal newValue As Object, ByVal showValue As Boolean) As Boolean
            If Object.Equals(_editValue, newValue) Then Return True
            If _properties.IsLoading Then
                _editValue = newValue
                If showValue Then UpdateDisplay()
                Return True
            End If
            Dim e As New ChangingEventArgs(_editValue, newValue)
            RaiseEvent EditValueChanging(Me, e)
            _properties.RaiseEditValueChanging(Me, e)
            If e.Cancel Then
                UpdateDisplay()
                Return False
            End If
            _editValue = e.NewValue
            If showValue Then UpdateDisplay()
            OnEditValueChanged(EventArgs.Empty)
            Return True
        End Function

        Protected Overridable Sub OnEditValueChanged(ByVal e As EventArgs)
            RaiseEvent EditValueChanged(Me, e)
            _properties.RaiseEditValueChanged(Me)
        End Sub

        ''' <summary>An error message shown by an error icon next to the editor; "" hides it.</summary>
        Public Property ErrorText As String
            Get
                Return _errorText
            End Get
            Set(value As String)
                _errorText = If(value, "")
                If _errorProvider Is Nothing AndAlso _errorText.Length = 0 Then Return
                If _errorProvider Is Nothing Then _errorProvider = New ErrorProvider()
                _errorProvider.SetError(Me, _errorText)
            End Set
        End Property

        Protected Overrides Sub OnGotFocus(ByVal e As EventArgs)
            ' Focus given to the editor itself goes on to the inner control, whose GotFocus comes back here.
            If InnerControl.Focused Then
                MyBase.OnGotFocus(e)
            Else
                _redirectingFocus = True
                InnerControl.Focus()
                _redirectingFocus = False
            End If
        End Sub

        Protected Overrides Sub OnLostFocus(ByVal e As EventArgs)
            If Not _redirectingFocus Then MyBase.OnLostFocus(e)
        End Sub

        Protected Overrides Sub [Select](ByVal directed As Boolean, ByVal forward As Boolean)
            InnerControl.Select()
        End Sub

        ''' <summary>A back colour set on the editor is also the hosted control's.</summary>
        Public Overrides Property BackColor As Color
            Get
                Return MyBase.BackColor
            End Get
            Set(value As Color)
                MyBase.BackColor = value
                If InnerControl Is Nothing Then Return
                Try
                    InnerControl.BackColor = value
                Catch ex As ArgumentException
                End Try
            End Set
        End Property

        ''' <summary>TabStop and CausesValidation of the editor apply to the controls it hosts.</summary>
        Protected Overrides Sub OnTabStopChanged(ByVal e As EventArgs)
            MyBase.OnTabStopChanged(e)
            InnerControl.TabStop = TabStop
            For Each child As Control In InnerControl.Controls
                child.TabStop = TabStop
            Next
        End Sub

        Protected Overrides Sub OnCausesValidationChanged(ByVal e As EventArgs)
            MyBase.OnCausesValidationChanged(e)
            InnerControl.CausesValidation = CausesValidation
        End Sub

        Protected Overrides Sub OnDoubleClick(ByVal e As EventArgs)
            MyBase.OnDoubleClick(e)
            _properties.RaiseDoubleClick(Me)
        End Sub

        Protected Overrides Sub Dispose(ByVal disposing As Boolean)
            If disposing Then
                RemoveHandler _properties.PropertiesChanged, AddressOf PropertiesChanged
                RemoveHandler _properties.Appearance.Changed, AddressOf PropertiesChanged
            End If
            If disposing AndAlso _errorProvider IsNot Nothing Then _errorProvider.Dispose()
            MyBase.Dispose(disposing)
        End Sub
    End Class

End Namespace
