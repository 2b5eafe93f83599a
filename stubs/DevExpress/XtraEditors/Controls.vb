' Stand-in for the DevExpress plain controls: SimpleButton, DropDownButton, LabelControl, PanelControl, GroupControl, XtraScrollableControl and CheckedListBoxControl, each on its WinForms counterpart.
Imports DevExpress.Utils
Imports DevExpress.XtraEditors.Controls

Namespace DevExpress.XtraEditors

    ''' <summary>The image of a button and where it sits relative to the text.</summary>
    Public Class SimpleButtonImageOptions
        Private ReadOnly _button As SimpleButton
        Private _location As ImageLocation = ImageLocation.Default

        Friend Sub New(ByVal button As SimpleButton)
            _button = button
        End Sub

        Public Property Image As Image
            Get
                Return _button.Image
            End Get
            Set(value As Image)
                _button.Image = value
            End Set
        End Property

        Public Property Location As ImageLocation
            Get
                Return _location
            End Get
            Set(value As ImageLocation)
                _location = value
                ' Only MiddleCenter, MiddleRight and TopCenter are mapped in this stub, and every
                ' other position puts the image to the left of the text, while DevExpress places
                ' the image at the position each ImageLocation value names.
                Select Case value
                    Case ImageLocation.MiddleCenter
                        _button.ImageAlign = ContentAlignment.MiddleCenter
                        _button.TextImageRelation = TextImageRelation.Overlay
                    Case ImageLocation.MiddleRight
                        _button.ImageAlign = ContentAlignment.MiddleRight
                        _button.TextImageRelation = TextImageRelation.TextBeforeImage
                    Case ImageLocation.TopCenter
                        _button.ImageAlign = ContentAlignment.TopCenter
                        _button.TextImageRelation = TextImageRelation.ImageAboveText
                    Case Else
                        _button.ImageAlign = ContentAlignment.MiddleLeft
                        _button.TextImageRelation = TextImageRelation.ImageBeforeText
                End Select
            End Set
        End Property
    End Class

    ''' <summary>A button with an appearance, image options and a tool tip.</summary>
    Public Class SimpleButton
        Inherits Button

        Private ReadOnly _appearance As New AppearanceObject()
        Private _toolTip As String = ""
        Private _toolTipControl As ToolTip

        Public Sub New()
            ImageOptions = New SimpleButtonImageOptions(Me)
            AddHandler _appearance.Changed, AddressOf AppearanceChanged
        End Sub

        Public ReadOnly Property ImageOptions As SimpleButtonImageOptions

        Public ReadOnly Property Appearance As AppearanceObject
            Get
                Return _appearance
            End Get
        End Property

        Public Property ImageLocation As ImageLocation
            Get
                Return ImageOptions.Location
            End Get
            Set(value As ImageLocation)
                ImageOptions.Location = value
            End Set
        End Property

        Public Property ToolTip As String
            Get
                Return _toolTip
            End Get
            Set(value As String)
                _toolTip = If(value, "")
                If _toolTipControl Is Nothing AndAlso _toolTip.Length = 0 Then Return
                If _toolTipControl Is Nothing Then _toolTipControl = New ToolTip()
                _toolTipControl.SetToolTip(Me, _toolTip)
            End Set
        End Property

        Private Sub AppearanceChanged(ByVal sender As Object, ByVal e As EventArgs)
            _appearance.ApplyTo(Me)
        End Sub

        Protected Overrides Sub Dispose(ByVal disposing As Boolean)
            If disposing AndAlso _toolTipControl IsNot Nothing Then _toolTipControl.Dispose()
            MyBase.Dispose(disposing)
        End Sub
    End Class

    ''' <summary>A button with an arrow part on its right: a click there (or ShowDropDown) opens DropDownControl below the button.</summary>
    Public Class DropDownButton
        Inherits SimpleButton

        Private Const ArrowWidth As Integer = 16
        Private _arrowClicked As Boolean

        Public Property DropDownControl As Object

        ''' <summary>Opens DropDownControl (a PopupMenu or a ContextMenuStrip) under the button.</summary>
        Public Sub ShowDropDown()
            Dim where As New Point(0, Height)
            If TypeOf DropDownControl Is DevExpress.XtraBars.PopupMenu Then
                CType(DropDownControl, DevExpress.XtraBars.PopupMenu).ShowPopup(Me, where)
            ElseIf TypeOf DropDownControl Is ContextMenuStrip Then
                CType(DropDownControl, ContextMenuStrip).Show(Me, where)
            End If
        End Sub

        Protected Overrides Sub OnMouseDown(ByVal e As MouseEventArgs)
            _arrowClicked = DropDownControl IsNot Nothing AndAlso e.X >= Width - ArrowWidth
            MyBase.OnMouseDown(e)
        End Sub

        Protected Overrides Sub OnClick(ByVal e As EventArgs)
            If _arrowClicked Then
                _arrowClicked = False
                ShowDropDown()
            Else
                MyBase.OnClick(e)
            End If
        End Sub

        Protected Overrides Sub OnPaint(ByVal e As PaintEventArgs)
            MyBase.OnPaint(e)
            If DropDownControl Is Nothing Then Return
            Dim x As Integer = Width - ArrowWidth
            Dim y As Integer = Height \ 2 - 1
            Using pen As New Pen(If(Enabled, ForeColor, SystemColors.GrayText))
                e.Graphics.DrawLine(pen, x, 4, x, Height - 5)
            End Using
            Using brush As New SolidBrush(If(Enabled, ForeColor, SystemColors.GrayText))
                e.Graphics.FillPolygon(brush, New Point() {New Point(x + 4, y), New Point(x + 11, y), New Point(x + 7, y + 4)})
            End Using
        End Sub
    End Class

    ''' <summary>A label with an appearance (font, colours, alignment, image), a border style and the auto-size modes.</summary>
    Public Class LabelControl
        Inherits Label

        Private ReadOnly _appearance As New AppearanceObject()
        Private _autoSizeMode As LabelAutoSizeMode = LabelAutoSizeMode.Default
        Private _borderStyle As BorderStyles = BorderStyles.Default

        Public Sub New()
            AutoSize = True
            AddHandler _appearance.Changed, AddressOf AppearanceChanged
        End Sub

        ''' <summary>
        ''' AllowHtmlString is only stored in this stub, and the text is always drawn as plain text,
        ''' whereas DevExpress reads HTML-like formatting tags in Text when it is True.
        ''' </summary>
        Public Property AllowHtmlString As Boolean
        ''' <summary>
        ''' ImageAlignToText is only stored in this stub, and the image is placed by
        ''' Appearance.ImageAlign alone, whereas in DevExpress this property places the image
        ''' relative to the text.
        ''' </summary>
        Public Property ImageAlignToText As ImageAlignToText = ImageAlignToText.None

        Public ReadOnly Property Appearance As AppearanceObject
            Get
                Return _appearance
            End Get
        End Property

        ''' <summary>Horizontal/Default: the label fits its text; Vertical: the width stays and the height fits the wrapped text; None: fixed size.</summary>
        Public Shadows Property AutoSizeMode As LabelAutoSizeMode
            Get
                Return _autoSizeMode
            End Get
            Set(value As LabelAutoSizeMode)
                _autoSizeMode = value
                AutoSize = (value = LabelAutoSizeMode.Default OrElse value = LabelAutoSizeMode.Horizontal)
                FitHeight()
            End Set
        End Property

        Public Shadows Property BorderStyle As BorderStyles
            Get
                Return _borderStyle
            End Get
            Set(value As BorderStyles)
                _borderStyle = value
                ' Every value but Simple leaves the label with no border in this stub, whereas
                ' DevExpress also draws borders for its other bordered styles.
                MyBase.BorderStyle = If(value = BorderStyles.Simple, System.Windows.Forms.BorderStyle.FixedSingle, System.Windows.Forms.BorderStyle.None)
            End Set
        End Property

        Private Sub AppearanceChanged(ByVal sender As Object, ByVal e As EventArgs)
            ApplyAppearance()
        End Sub

        ''' <summary>Font, colours, text alignment and image of the appearance.</summary>
        Private Sub ApplyAppearance()
            _appearance.ApplyTo(Me)
            If _appearance.Image IsNot Nothing Then
                Image = _appearance.Image
                ImageAlign = _appearance.ImageAlign
            End If
            Dim v As Integer = 0
            Select Case _appearance.TextOptions.VAlignment
                Case VertAlignment.Center
                    v = 1
                Case VertAlignment.Bottom
                    v = 2
            End Select
            Dim h As Integer = 0
            Select Case _appearance.TextOptions.HAlignment
                Case HorzAlignment.Center
                    h = 1
                Case HorzAlignment.Far
                    h = 2
            End Select
            Dim alignments As ContentAlignment() = {ContentAlignment.TopLeft, ContentAlignment.TopCenter, ContentAlignment.TopRight,
                ContentAlignment.MiddleLeft, ContentAlignment.MiddleCenter, ContentAlignment.MiddleRight,
                ContentAlignment.BottomLeft, ContentAlignment.BottomCenter, ContentAlignment.BottomRight}
            TextAlign = alignments(v * 3 + h)
            FitHeight()
        End Sub

        Private Sub FitHeight()
            If _autoSizeMode <> LabelAutoSizeMode.Vertical OrElse Width <= 0 Then Return
            Dim flags As TextFormatFlags = TextFormatFlags.WordBreak
            Dim needed As Size = TextRenderer.MeasureText(Text, Font, New Size(Width - Padding.Horizontal, 0), flags)
            Height = needed.Height + Padding.Vertical + (Height - ClientSize.Height)
        End Sub

        Protected Overrides Sub OnHandleCreated(ByVal e As EventArgs)
            MyBase.OnHandleCreated(e)
            ApplyAppearance()
        End Sub

        Protected Overrides Sub OnTextChanged(ByVal e As EventArgs)
            MyBase.OnTextChanged(e)
            FitHeight()
        End Sub

        Protected Overrides Sub OnSizeChanged(ByVal e As EventArgs)
            MyBase.OnSizeChanged(e)
            If _appearance IsNot Nothing Then FitHeight()
        End Sub
    End Class

    ''' <summary>A panel with the editor border styles (Simple or NoBorder).</summary>
    Public Class PanelControl
        Inherits Panel
        Implements ISupportInitialize

        Private _borderStyle As BorderStyles = BorderStyles.Default

        Public Sub New()
            MyBase.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        End Sub

        Public Shadows Property BorderStyle As BorderStyles
            Get
                Return _borderStyle
            End Get
            Set(value As BorderStyles)
                _borderStyle = value
                MyBase.BorderStyle = If(value = BorderStyles.NoBorder, System.Windows.Forms.BorderStyle.None, System.Windows.Forms.BorderStyle.FixedSingle)
            End Set
        End Property

        Public Sub BeginInit() Implements ISupportInitialize.BeginInit
        End Sub

        Public Sub EndInit() Implements ISupportInitialize.EndInit
        End Sub
    End Class

    ''' <summary>A panel with a caption bar (Text) across its top; docked children fill the area below it.</summary>
    Public Class GroupControl
        Inherits PanelControl

        Private ReadOnly _appearance As New AppearanceObject()
        Private _showCaption As Boolean = True

        Public Sub New()
            MyBase.BorderStyle = BorderStyles.NoBorder
            SetStyle(ControlStyles.ResizeRedraw Or ControlStyles.OptimizedDoubleBuffer, True)
            AddHandler _appearance.Changed, AddressOf AppearanceChanged
        End Sub

        Public ReadOnly Property Appearance As AppearanceObject
            Get
                Return _appearance
            End Get
        End Property

        Public ReadOnly Property AppearanceCaption As New AppearanceObject()

        Public Property ShowCaption As Boolean
            Get
                Return _showCaption
            End Get
            Set(value As Boolean)
                _showCaption = value
                PerformLayout()
                Invalidate()
            End Set
        End Property

        Private ReadOnly Property CaptionHeight As Integer
            Get
                If Not _showCaption Then Return 0
                Return AppearanceCaption.GetFont().Height + 6
            End Get
        End Property

        Public Overrides ReadOnly Property DisplayRectangle As Rectangle
            Get
                Dim r As Rectangle = MyBase.DisplayRectangle
                Dim top As Integer = CaptionHeight
                Return New Rectangle(r.Left + 1, r.Top + top, Math.Max(0, r.Width - 2), Math.Max(0, r.Height - top - 1))
            End Get
        End Property

        Private Sub AppearanceChanged(ByVal sender As Object, ByVal e As EventArgs)
            _appearance.ApplyTo(Me)
        End Sub

        Protected Overrides Sub OnTextChanged(ByVal e As EventArgs)
            MyBase.OnTextChanged(e)
            Invalidate()
        End Sub

        Protected Overrides Sub OnPaint(ByVal e As PaintEventArgs)
            MyBase.OnPaint(e)
            Dim border As Color = If(_appearance.BorderColor.IsEmpty, SystemColors.ControlDark, _appearance.BorderColor)
            ControlPaint.DrawBorder(e.Graphics, ClientRectangle, border, ButtonBorderStyle.Solid)
            If Not _showCaption Then Return
            Dim bar As New Rectangle(0, 0, Width, CaptionHeight)
            Using b As New SolidBrush(If(AppearanceCaption.BackColor.IsEmpty, SystemColors.ControlLight, AppearanceCaption.BackColor))
                e.Graphics.FillRectangle(b, bar)
            End Using
            ControlPaint.DrawBorder(e.Graphics, bar, border, ButtonBorderStyle.Solid)
            Dim fore As Color = If(AppearanceCaption.ForeColor.IsEmpty, ForeColor, AppearanceCaption.ForeColor)
            bar.Inflate(-4, 0)
            TextRenderer.DrawText(e.Graphics, Text, AppearanceCaption.GetFont(), bar, If(Enabled, fore, SystemColors.GrayText), TextFormatFlags.Left Or TextFormatFlags.VerticalCenter Or TextFormatFlags.EndEllipsis)
        End Sub
    End Class

    ''' <summary>A scrolling panel.</summary>
    Public Class XtraScrollableControl
        Inherits Panel

        Private ReadOnly _appearance As New AppearanceObject()

        Public Sub New()
            AutoScroll = True
            AddHandler _appearance.Changed, AddressOf AppearanceChanged
        End Sub

        Public ReadOnly Property Appearance As AppearanceObject
            Get
                Return _appearance
            End Get
        End Property

        Private Sub AppearanceChanged(ByVal sender As Object, ByVal e As EventArgs)
            _appearance.ApplyTo(Me)
        End Sub
    End Class

    ''' <summary>
    ''' A checked list of CheckedListBoxItem. ItemChecking is raised before a user's click changes an item
    ''' (changes made by setting CheckState do not raise it).
    ''' </summary>
    Public Class CheckedListBoxControl
        Inherits CheckedListBox
        Implements ISupportInitialize

        Private ReadOnly _appearance As New AppearanceObject()
        Private ReadOnly _items As CheckedListBoxItemCollection
        Private _settingState As Boolean

        Public Event ItemChecking As ItemCheckingEventHandler

        Public Sub New()
            _items = New CheckedListBoxItemCollection(Me)
            AddHandler _appearance.Changed, AddressOf AppearanceChanged
        End Sub

        ''' <summary>
        ''' HighlightedItemStyle is only stored in this stub, and items highlight as in the WinForms
        ''' CheckedListBox, whereas in DevExpress it chooses how the item under the mouse is
        ''' highlighted.
        ''' </summary>
        Public Property HighlightedItemStyle As HighlightStyle = HighlightStyle.Default

        Public ReadOnly Property Appearance As AppearanceObject
            Get
                Return _appearance
            End Get
        End Property

        Public Shadows ReadOnly Property Items As CheckedListBoxItemCollection
            Get
                Return _items
            End Get
        End Property

        Friend ReadOnly Property BaseItems As CheckedListBox.ObjectCollection
            Get
                Return MyBase.Items
            End Get
        End Property

        Friend Sub SetStateOfItem(ByVal item As CheckedListBoxItem, ByVal state As CheckState)
            Dim index As Integer = MyBase.Items.IndexOf(item)
            If index < 0 Then Return
            _settingState = True
            Try
                SetItemCheckState(index, state)
            Finally
                _settingState = False
            End Try
        End Sub

        Protected Overrides Sub OnItemCheck(ByVal ice As ItemCheckEventArgs)
            If Not _settingState Then
                Dim e As New ItemCheckingEventArgs(ice.Index, ice.NewValue, ice.CurrentValue)
                RaiseEvent ItemChecking(Me, e)
                ice.NewValue = If(e.Cancel, ice.CurrentValue, e.NewValue)
            End If
            MyBase.OnItemCheck(ice)
            Dim item As CheckedListBoxItem = TryCast(MyBase.Items(ice.Index), CheckedListBoxItem)
            If item IsNot Nothing Then item.SetStateQuietly(ice.NewValue)
        End Sub

        Private Sub AppearanceChanged(ByVal sender As Object, ByVal e As EventArgs)
            _appearance.ApplyTo(Me)
        End Sub

        Public Sub BeginInit() Implements ISupportInitialize.BeginInit
        End Sub

        Public Sub EndInit() Implements ISupportInitialize.EndInit
        End Sub
    End Class

End Namespace
