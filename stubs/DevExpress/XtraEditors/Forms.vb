' Stand-in for the DevExpress forms: XtraForm (a Form with look-and-feel, appearance and icon options; F1 asks it for help) and XtraMessageBox (MessageBox.Show with the same arguments).
Imports DevExpress.LookAndFeel
Imports DevExpress.Utils

Namespace DevExpress.XtraEditors

    ''' <summary>Sets the icon of its form.</summary>
    Public Class FormIconOptions
        Private ReadOnly _form As Form

        Friend Sub New(ByVal form As Form)
            _form = form
        End Sub

        Public Property Icon As Icon
            Get
                Return _form.Icon
            End Get
            Set(value As Icon)
                _form.Icon = value
            End Set
        End Property

        Public Property ShowIcon As Boolean
            Get
                Return _form.ShowIcon
            End Get
            Set(value As Boolean)
                _form.ShowIcon = value
            End Set
        End Property
    End Class

    Public Class XtraForm
        Inherits Form

        Private ReadOnly _appearance As New AppearanceObject()

        Public Sub New()
            IconOptions = New FormIconOptions(Me)
            AddHandler _appearance.Changed, AddressOf AppearanceChanged
        End Sub

        Public ReadOnly Property IconOptions As FormIconOptions
        ''' <summary>
        ''' The look-and-feel object is created, but nothing here reads it, so the form keeps the
        ''' standard Windows look. A DevExpress XtraForm paints itself and its title bar with the
        ''' skin this object names.
        ''' </summary>
        Public ReadOnly Property LookAndFeel As New UserLookAndFeel()

        Public ReadOnly Property Appearance As AppearanceObject
            Get
                Return _appearance
            End Get
        End Property

        Private Sub AppearanceChanged(ByVal sender As Object, ByVal e As EventArgs)
            _appearance.ApplyTo(Me)
        End Sub

        ''' <summary>F1 asks the form for help (HelpRequested), as Windows does; Mono's forms do not.</summary>
        Protected Overrides Function ProcessCmdKey(ByRef msg As Message, ByVal keyData As Keys) As Boolean
            If keyData = Keys.F1 Then
                Dim hlpevent As New HelpEventArgs(Control.MousePosition)
                OnHelpRequested(hlpevent)
                If hlpevent.Handled Then Return True
            End If
            Return MyBase.ProcessCmdKey(msg, keyData)
        End Function
    End Class

    ''' <summary>Message boxes: each Show is MessageBox.Show with the same owner, text, caption, buttons, icon and default button.</summary>
    Public NotInheritable Class XtraMessageBox

        Private Sub New()
        End Sub

        ''' <summary>
        ''' In every overload, the standard Windows Forms MessageBox is shown with the system look,
        ''' and any lookAndFeel argument is ignored. DevExpress draws its own skinned message form
        ''' instead.
        ''' </summary>
        Public Shared Function Show(ByVal lookAndFeel As UserLookAndFeel, ByVal owner As IWin32Window, ByVal text As String, ByVal caption As String) As DialogResult
            Return MessageBox.Show(owner, text, caption)
        End Function

        Public Shared Function Show(ByVal lookAndFeel As UserLookAndFeel, ByVal text As String, ByVal caption As String, ByVal buttons As MessageBoxButtons) As DialogResult
            Return MessageBox.Show(text, caption, buttons)
        End Function

        Public Shared Function Show(ByVal lookAndFeel As UserLookAndFeel, ByVal text As String, ByVal caption As String, ByVal buttons As MessageBoxButtons, ByVal icon As MessageBoxIcon) As DialogResult
            Return MessageBox.Show(text, caption, buttons, icon)
        End Function

        Public Shared Function Show(ByVal lookAndFeel As UserLookAndFeel, ByVal text As String, ByVal caption As String, ByVal buttons As MessageBoxButtons, ByVal icon As MessageBoxIcon, ByVal defaultButton As MessageBoxDefaultButton) As DialogResult
            Return MessageBox.Show(text, caption, buttons, icon, defaultButton)
        End Function

        Public Shared Function Show(ByVal owner As IWin32Window, ByVal text As String, ByVal caption As String, ByVal buttons As MessageBoxButtons, ByVal icon As MessageBoxIcon) As DialogResult
            Return MessageBox.Show(owner, text, caption, buttons, icon)
        End Function

        Public Shared Function Show(ByVal owner As IWin32Window, ByVal text As String, ByVal caption As String, ByVal buttons As MessageBoxButtons, ByVal icon As MessageBoxIcon, ByVal defaultButton As MessageBoxDefaultButton) As DialogResult
            Return MessageBox.Show(owner, text, caption, buttons, icon, defaultButton)
        End Function

        Public Shared Function Show(ByVal text As String, ByVal caption As String, ByVal buttons As MessageBoxButtons) As DialogResult
            Return MessageBox.Show(text, caption, buttons)
        End Function

        Public Shared Function Show(ByVal text As String, ByVal caption As String, ByVal buttons As MessageBoxButtons, ByVal icon As MessageBoxIcon) As DialogResult
            Return MessageBox.Show(text, caption, buttons, icon)
        End Function

        Public Shared Function Show(ByVal text As String, ByVal caption As String, ByVal buttons As MessageBoxButtons, ByVal icon As MessageBoxIcon, ByVal defaultButton As MessageBoxDefaultButton) As DialogResult
            Return MessageBox.Show(text, caption, buttons, icon, defaultButton)
        End Function
    End Class

    ''' <summary>What an XtraMessageBoxForm shows: owner, text, caption, one button per result, an icon and the default button's index.</summary>
    Public Class XtraMessageBoxArgs
        Public Sub New(ByVal owner As IWin32Window, ByVal text As String, ByVal caption As String, ByVal buttons As DialogResult(), ByVal icon As Icon, ByVal defaultButtonIndex As Integer)
            Me.Owner = owner
            Me.Text = text
            Me.Caption = caption
            Me.Buttons = buttons
            Me.Icon = icon
            Me.DefaultButtonIndex = defaultButtonIndex
        End Sub

        Public Property Owner As IWin32Window
        Public Property Text As String
        Public Property Caption As String
        Public Property Buttons As DialogResult()
        Public Property Icon As Icon
        Public Property DefaultButtonIndex As Integer
    End Class

    ''' <summary>A message box form built from XtraMessageBoxArgs and shown modally.</summary>
    Public Class XtraMessageBoxForm
        Inherits XtraForm

        ''' <summary>Shows the icon, the text and a button for each result; returns the result of the button pressed.</summary>
        Public Function ShowMessageBoxDialog(ByVal args As XtraMessageBoxArgs) As DialogResult
            Text = args.Caption
            FormBorderStyle = FormBorderStyle.FixedDialog
            MaximizeBox = False
            MinimizeBox = False
            StartPosition = If(args.Owner Is Nothing, FormStartPosition.CenterScreen, FormStartPosition.CenterParent)
            Controls.Clear()
            Dim left As Integer = 12
            If args.Icon IsNot Nothing Then
                Dim pic As New PictureBox()
                pic.Image = args.Icon.ToBitmap()
                pic.SizeMode = PictureBoxSizeMode.AutoSize
                pic.Location = New Point(12, 12)
                Controls.Add(pic)
                left = pic.Right + 12
            End If
            Dim label As New Label()
            label.AutoSize = True
            label.MaximumSize = New Size(420, 0)
            label.Text = args.Text
            label.Location = New Point(left, 14)
            Controls.Add(label)
            Dim buttons As DialogResult() = If(args.Buttons, New DialogResult() {DialogResult.OK})
            Dim top As Integer = Math.Max(label.Bottom, If(args.Icon IsNot Nothing, 12 + args.Icon.Height, 0)) + 16
            Dim width As Integer = Math.Max(label.Right + 12, buttons.Length * 86 + 12)
            Dim x As Integer = width - buttons.Length * 86
            For i As Integer = 0 To buttons.Length - 1
                Dim b As New Button()
                b.Text = buttons(i).ToString()
                b.DialogResult = buttons(i)
                b.SetBounds(x + i * 86, top, 75, 25)
                Controls.Add(b)
                If i = args.DefaultButtonIndex Then AcceptButton = b
                If buttons(i) = DialogResult.Cancel OrElse buttons.Length = 1 Then CancelButton = b
            Next
            ClientSize = New Size(width, top + 37)
            Return ShowDialog(args.Owner)
        End Function
    End Class

End Namespace
