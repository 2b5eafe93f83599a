' Stand-in for the DevExpress value editors: CheckEdit (CheckBox), PictureEdit (PictureBox), RadioGroup (radio buttons) and ZoomTrackBarControl (TrackBar).
Imports DevExpress.XtraEditors.Controls
Imports DevExpress.XtraEditors.Repository

Namespace DevExpress.XtraEditors

    ''' <summary>A check box whose EditValue is ValueChecked/ValueUnchecked/ValueGrayed of Properties.</summary>
    Public Class CheckEdit
        Inherits BaseEdit

        Private _shownState As CheckState = CheckState.Unchecked

        Public Event CheckedChanged As EventHandler

        Public Sub New()
            MyBase.New()
            AddHandler Box.CheckStateChanged, AddressOf BoxCheckStateChanged
            AddHandler Box.CheckedChanged, AddressOf BoxCheckStateChanged
            EditValue = Properties.ValueUnchecked
        End Sub

        Protected Overrides Function CreateInnerControl() As Control
            Return New CheckBox()
        End Function

        Protected Overrides Function CreateProperties() As RepositoryItem
            Return New RepositoryItemCheckEdit()
        End Function

        Public Shadows ReadOnly Property Properties As RepositoryItemCheckEdit
            Get
                Return CType(MyBase.Properties, RepositoryItemCheckEdit)
            End Get
        End Property

        Private ReadOnly Property Box As CheckBox
            Get
                Return CType(InnerControl, CheckBox)
            End Get
        End Property

        Public Property Checked As Boolean
            Get
                Return Box.Checked
            End Get
            Set(value As Boolean)
                Box.CheckState = If(value, CheckState.Checked, CheckState.Unchecked)
            End Set
        End Property

        Public Property CheckState As CheckState
            Get
                Return Box.CheckState
            End Get
            Set(value As CheckState)
                Box.CheckState = value
            End Set
        End Property

        ''' <summary>The caption (Properties.Caption).</summary>
        Public Overrides Property Text As String
            Get
                If InnerControl Is Nothing Then Return MyBase.Text
                Return Properties.Caption
            End Get
            Set(value As String)
                If InnerControl Is Nothing Then
                    MyBase.Text = value
                Else
                    Properties.Caption = value
                End If
            End Set
        End Property

        Protected Overrides Sub ApplyProperties()
            MyBase.ApplyProperties()
            Box.Text = Properties.Caption
            Box.ThreeState = Properties.AllowGrayed
            Box.AutoCheck = Not Properties.ReadOnly
            UpdateDisplay()
        End Sub

        Protected Overrides Sub UpdateDisplay()
            Updating = True
            Try
                Box.CheckState = Properties.GetCheckState(EditValue)
            Finally
                Updating = False
            End Try
        End Sub

        ''' <summary>Follows the check box (Mono raises CheckedChanged or CheckStateChanged or both; each state change counts once).</summary>
        Private Sub BoxCheckStateChanged(ByVal sender As Object, ByVal e As EventArgs)
            If Box.CheckState = _shownState Then Return
            _shownState = Box.CheckState
            If Not Updating Then ChangeEditValue(Properties.GetValueByState(Box.CheckState), False)
            If Properties.IsLoading Then Return
            RaiseEvent CheckedChanged(Me, EventArgs.Empty)
            Properties.RaiseCheckedChanged(Me)
        End Sub
    End Class

    ''' <summary>A picture box whose EditValue is an Image (or image bytes); ImageChanged follows each new picture.</summary>
    Public Class PictureEdit
        Inherits BaseEdit

        Public Event ImageChanged As EventHandler

        Protected Overrides Function CreateInnerControl() As Control
            Return New PictureBox()
        End Function

        Protected Overrides Function CreateProperties() As RepositoryItem
            Return New RepositoryItemPictureEdit()
        End Function

        Public Shadows ReadOnly Property Properties As RepositoryItemPictureEdit
            Get
                Return CType(MyBase.Properties, RepositoryItemPictureEdit)
            End Get
        End Property

        Private ReadOnly Property Picture As PictureBox
            Get
                Return CType(InnerControl, PictureBox)
            End Get
        End Property

        Public Property Image As Image
            Get
                Return Picture.Image
            End Get
            Set(value As Image)
                EditValue = value
            End Set
        End Property

        Protected Overrides Sub ApplyProperties()
            MyBase.ApplyProperties()
            Select Case Properties.SizeMode
                Case PictureSizeMode.Stretch
                    Picture.SizeMode = PictureBoxSizeMode.StretchImage
                Case PictureSizeMode.Zoom
                    Picture.SizeMode = PictureBoxSizeMode.Zoom
                ' Squeeze, StretchHorizontal, StretchVertical and Clip all fall here and show the
                ' picture unscaled in this stub, whereas DevExpress shrinks or stretches the
                ' picture for every mode except Clip.
                Case Else
                    Picture.SizeMode = PictureBoxSizeMode.Normal
            End Select
            Picture.BorderStyle = If(Properties.BorderStyle = BorderStyles.NoBorder, BorderStyle.None, BorderStyle.FixedSingle)
        End Sub

        Protected Overrides Sub UpdateDisplay()
            Dim img As Image = Nothing
            If TypeOf EditValue Is Image Then
                img = CType(EditValue, Image)
            ElseIf TypeOf EditValue Is Byte() AndAlso CType(EditValue, Byte()).Length > 0 Then
                Try
                    img = Image.FromStream(New IO.MemoryStream(CType(EditValue, Byte())))
                Catch ex As ArgumentException
                    img = Nothing
                End Try
            End If
            If Picture.Image Is img Then Return
            Picture.Image = img
            If Not Properties.IsLoading Then RaiseEvent ImageChanged(Me, EventArgs.Empty)
        End Sub
    End Class

    ''' <summary>Radio buttons for Properties.Items laid out in Properties.Columns columns (0: all in one row); EditValue is the chosen item's Value.</summary>
    Public Class RadioGroup
        Inherits BaseEdit

        Private ReadOnly _buttons As New List(Of RadioButton)
        Private _lastIndex As Integer = -1

        Public Event SelectedIndexChanged As EventHandler

        Protected Overrides Function CreateInnerControl() As Control
            Return New Panel()
        End Function

        Protected Overrides Function CreateProperties() As RepositoryItem
            Return New RepositoryItemRadioGroup()
        End Function

        Public Shadows ReadOnly Property Properties As RepositoryItemRadioGroup
            Get
                Return CType(MyBase.Properties, RepositoryItemRadioGroup)
            End Get
        End Property

        Public Property SelectedIndex As Integer
            Get
                For i As Integer = 0 To Properties.Items.Count - 1
                    If RepositoryItemLookUpEdit.ValuesEqual(Properties.Items(i).Value, EditValue) Then Return i
                Next
                Return -1
            End Get
            Set(value As Integer)
                If value >= 0 AndAlso value < Properties.Items.Count Then
                    EditValue = Properties.Items(value).Value
                Else
                    EditValue = Nothing
                End If
            End Set
        End Property

        Protected Overrides Sub ApplyProperties()
            MyBase.ApplyProperties()
            Dim items As RadioGroupItemCollection = Properties.Items
            Do While _buttons.Count > items.Count
                InnerControl.Controls.Remove(_buttons(_buttons.Count - 1))
                _buttons(_buttons.Count - 1).Dispose()
                _buttons.RemoveAt(_buttons.Count - 1)
            Loop
            Do While _buttons.Count < items.Count
                Dim rb As New RadioButton()
                AddHandler rb.CheckedChanged, AddressOf ButtonCheckedChanged
                _buttons.Add(rb)
                InnerControl.Controls.Add(rb)
            Loop
            For i As Integer = 0 To items.Count - 1
                _buttons(i).Text = items(i).Description
                _buttons(i).Enabled = items(i).Enabled
                _buttons(i).AutoCheck = Not Properties.ReadOnly
            Next
            InnerControl.Padding = Properties.Padding
            LayoutButtons()
            UpdateDisplay()
        End Sub

        Private Sub LayoutButtons()
            If _buttons.Count = 0 Then Return
            Dim columns As Integer = If(Properties.Columns > 0, Properties.Columns, _buttons.Count)
            Dim rows As Integer = (_buttons.Count + columns - 1) \ columns
            Dim area As Rectangle = InnerControl.DisplayRectangle
            Dim w As Integer = Math.Max(1, area.Width \ columns)
            Dim h As Integer = Math.Max(1, area.Height \ rows)
            For i As Integer = 0 To _buttons.Count - 1
                _buttons(i).SetBounds(area.Left + (i Mod columns) * w, area.Top + (i \ columns) * h, w, h)
            Next
        End Sub

        Protected Overrides Sub OnResize(ByVal e As EventArgs)
            MyBase.OnResize(e)
            If _buttons IsNot Nothing Then LayoutButtons()
        End Sub

        Protected Overrides Sub UpdateDisplay()
            If _buttons Is Nothing Then Return
            Dim index As Integer = SelectedIndex
            Updating = True
            Try
                For i As Integer = 0 To _buttons.Count - 1
                    _buttons(i).Checked = (i = index)
                Next
            Finally
                Updating = False
            End Try
            If index <> _lastIndex Then
                _lastIndex = index
                If Not Properties.IsLoading Then RaiseEvent SelectedIndexChanged(Me, EventArgs.Empty)
            End If
        End Sub

        Private Sub ButtonCheckedChanged(ByVal sender As Object, ByVal e As EventArgs)
            Dim rb As RadioButton = CType(sender, RadioButton)
            If Updating OrElse Not rb.Checked Then Return
            Dim index As Integer = _buttons.IndexOf(rb)
            If index >= 0 AndAlso index < Properties.Items.Count Then ChangeEditValue(Properties.Items(index).Value, True)
        End Sub
    End Class

    ''' <summary>A track bar from 0 to Properties.Maximum; EditValue and Value are its position.</summary>
    Public Class ZoomTrackBarControl
        Inherits BaseEdit
        Implements ISupportInitialize

        Public Sub New()
            MyBase.New()
            AddHandler Bar.ValueChanged, AddressOf BarValueChanged
        End Sub

        Protected Overrides Function CreateInnerControl() As Control
            Dim tb As New TrackBar()
            tb.AutoSize = False
            tb.TickStyle = TickStyle.None
            Return tb
        End Function

        Protected Overrides Function CreateProperties() As RepositoryItem
            Return New RepositoryItemZoomTrackBar()
        End Function

        Public Shadows ReadOnly Property Properties As RepositoryItemZoomTrackBar
            Get
                Return CType(MyBase.Properties, RepositoryItemZoomTrackBar)
            End Get
        End Property

        Private ReadOnly Property Bar As TrackBar
            Get
                Return CType(InnerControl, TrackBar)
            End Get
        End Property

        Public Property Value As Integer
            Get
                Return Bar.Value
            End Get
            Set(value As Integer)
                EditValue = value
            End Set
        End Property

        Protected Overrides Sub ApplyProperties()
            MyBase.ApplyProperties()
            ' Only Maximum comes from Properties. The lower end stays at the TrackBar default of
            ' 0, whereas DevExpress also applies Properties.Minimum.
            Bar.Maximum = Math.Max(Bar.Minimum, Properties.Maximum)
        End Sub

        Protected Overrides Sub UpdateDisplay()
            If EditValue Is Nothing OrElse IsDBNull(EditValue) Then Return
            Updating = True
            Try
                Bar.Value = Math.Min(Bar.Maximum, Math.Max(Bar.Minimum, Convert.ToInt32(EditValue)))
            Finally
                Updating = False
            End Try
        End Sub

        Private Sub BarValueChanged(ByVal sender As Object, ByVal e As EventArgs)
            If Not Updating Then ChangeEditValue(Bar.Value, False)
        End Sub

        ''' <summary>
        ''' BeginInit and EndInit do nothing in this stub, so each property set between them takes
        ''' effect at once. The DevExpress control holds such changes back until EndInit.
        ''' </summary>
        Public Sub BeginInit() Implements ISupportInitialize.BeginInit
        End Sub

        Public Sub EndInit() Implements ISupportInitialize.EndInit
        End Sub
    End Class

End Namespace
