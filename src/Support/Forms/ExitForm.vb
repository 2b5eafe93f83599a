' Shows a modal save-changes prompt and reports the user's choice as a DialogResult. The shared
' ShowDialog overloads build the form, show it, optionally over an owner window, and dispose it
' once it closes. The constructor fills in the caption, the message and the buttons, and each
' button handler sets the result and closes the form.
Namespace Support.Forms
Partial Public NotInheritable Class ExitForm

  Private Const Default_Form_Text As String = "Unsaved Changes"
  Private Const Default_Caption As String = "Do you want to save your changes?"

  Public Enum ButtonOptions As Integer
    YesNoCancel = 1
    YesCancel = 2
  End Enum

  Public Overloads Shared Function ShowDialog(ByVal buttonOption As ButtonOptions, Optional ByVal formCaption As String = "", Optional ByVal labelText As String = "") As DialogResult
    Using dlg As New ExitForm(buttonOption, formCaption, labelText)
      ' Using disposes the form after ShowDialog returns, because a form shown modally is not
      ' disposed when it closes.
      Return dlg.ShowDialog()
    End Using
  End Function

  Public Overloads Shared Function ShowDialog(ByVal ownerForm As IWin32Window, ByVal buttonOption As ButtonOptions, Optional ByVal formCaption As String = "", Optional ByVal labelText As String = "") As DialogResult
    Using dlg As New ExitForm(buttonOption, formCaption, labelText)
      Return dlg.ShowDialog(ownerForm)
    End Using
  End Function

  Private Sub New()
    InitializeComponent()
  End Sub

  Public Sub New(ByVal buttonOption As ButtonOptions, Optional ByVal formCaption As String = "", Optional ByVal labelText As String = "")
    ' Chaining to the private constructor runs InitializeComponent first, so the label and buttons
    ' exist before SetButtons changes them.
    Me.New()
    SetButtons(buttonOption, formCaption, labelText)
  End Sub

  Private Sub SetButtons(ByVal buttonOption As ButtonOptions, ByVal formCaption As String, ByVal labelText As String)
    ' Empty text, and Nothing, which VB compares as equal to an empty string, both fall back to
    ' the default.
    If formCaption = String.Empty Then
      Me.Text = Default_Form_Text
    Else
      Me.Text = formCaption
    End If

    If labelText = String.Empty Then
      lblMessage.Text = Default_Caption
    Else
      lblMessage.Text = labelText
    End If

    ' YesNoCancel keeps the designer layout. YesCancel hides No and moves Yes into its place so no
    ' gap is left.
    Select Case buttonOption
      Case ButtonOptions.YesNoCancel
      Case ButtonOptions.YesCancel
        BtnNo.Visible = False
        BtnYes.Location = BtnNo.Location
    End Select
  End Sub

  Private Sub BtnYes_Click(ByVal sender As Object, ByVal e As EventArgs) Handles BtnYes.Click
    ' The value set here is what ShowDialog returns; Close then ends the modal loop.
    Me.DialogResult = DialogResult.Yes
    Me.Close()
  End Sub

  Private Sub BtnNo_Click(ByVal sender As Object, ByVal e As EventArgs) Handles BtnNo.Click
    Me.DialogResult = DialogResult.No
    Me.Close()
  End Sub

  Private Sub BtnCancel_Click(ByVal sender As Object, ByVal e As EventArgs) Handles BtnCancel.Click
    Me.DialogResult = DialogResult.Cancel
    Me.Close()
  End Sub

End Class
End Namespace
