' Dialog for adding telephone numbers to a person or editing one existing number. The add
' constructor starts from a blank PersonPhoneNumber and the school area code. The edit constructor
' fills the editors from the given phone and records its type id so Load can preselect that type.
' Typing or changing the type enables Save. Save validates, then either appends a new phone with
' the next sort order or writes the editors back into the existing phone. Either way it clears the
' number and comment and continues in add mode with a fresh object, so further numbers can be
' entered. Closing while Save is enabled asks before discarding.
Imports DevExpress.XtraEditors
Imports DevExpress.XtraEditors.Repository
Imports TelmeTia.Support.Collections
Imports TelmeTia.Support.UI

Namespace Support.Forms
Friend NotInheritable Class FrmPersonTelephone

    Private _person As Person
    Private _phone As PersonPhoneNumber
    ''' <summary>
    ''' Type id to preselect in the combo; -1 in add mode matches no type, so the first listed type
    ''' is chosen.
    ''' </summary>
    Private _startTID As Integer
    ''' <summary>
    ''' Cleared after the first successful update, so every later Save adds a new number.
    ''' </summary>
    Private _inEditMode As Boolean
    Private _schoolAreaCode As String

    Public Sub New(ByRef person As Person, ByVal schoolAreaCode As String)

        If person Is Nothing Then Throw New System.ArgumentException("Person is required")

        _inEditMode = False
        _person = person
        _schoolAreaCode = schoolAreaCode
        _phone = New PersonPhoneNumber
        InitializeComponent()
        Me.LblHeaderInfo.Text = person.FullNameFirstLast
        Me._startTID = -1
        ' update area code now
        TE_AreaCode.Text = _schoolAreaCode
        Me.BtnSave.Visible = True
        ' Setting the area code text raises TextChanged, which enables Save, so it is disabled
        ' again here to start clean.
        Me.BtnSave.Enabled = False
    End Sub
    Public Sub New(ByRef person As Person, ByRef phone As PersonPhoneNumber, ByVal schoolAreaCode As String)
        Me._inEditMode = True
        Me._person = person
        Me._phone = phone
        Me._schoolAreaCode = schoolAreaCode
        InitializeComponent()
        Me.TE_AreaCode.Text = phone.AreaCode
        Me.TE_PhoneNumber.Text = phone.Phone
        Me.TE_Comment.Text = phone.Comment
        Me._startTID = phone.PhoneNumberTId

        Me.BtnSave.Visible = True
        Me.BtnSave.Enabled = False
    End Sub
    Private Sub FrmPersonTelephone_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing

        ' Save being enabled is the only marker of unsaved edits; the default button is No, which
        ' cancels the close.
        If Me.BtnSave.Enabled = True Then
            Select Case XtraMessageBox.Show(Me, "Do you want to discard the current information?", "Unsaved Information",
                                            MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2)
                Case Is = Windows.Forms.DialogResult.Yes
                    e.Cancel = False
                Case Is = Windows.Forms.DialogResult.No
                    e.Cancel = True
            End Select
        Else
            e.Cancel = False
        End If

    End Sub

    Private Sub FrmPersonTelephone_HelpButtonClicked(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles Me.HelpButtonClicked

        FormHelper.LaunchHelpLink("FrmPerson")
        ' Cancelling stops the form entering its built-in context help mode after the help link is
        ' launched.
        e.Cancel = True

    End Sub

    Private Sub FrmPersonTelephone_HelpRequested(sender As Object, hlpevent As HelpEventArgs) Handles Me.HelpRequested

        FormHelper.LaunchHelpLink("FrmPerson")
        hlpevent.Handled = True

    End Sub

    Private Sub FrmPersonTelephone_Load(sender As Object, e As EventArgs) Handles Me.Load
        MinimizeBox = False
        MaximizeBox = False
        Me.HelpButton = True

        Me.CBE_PhoneTypes.Properties.BeginUpdate()

        Me.LblHeaderInfo.Text = Me._person.FullNameFirstLast

        '  setup color theme
        Me.LblHeaderInfo.BackColor = SkinsHelper.ToolTipBackColor
        Me.LblHeaderInfo.Appearance.BorderColor = SkinsHelper.GridBorder

        Dim phoneTypes As TypesTableCollection
        phoneTypes = TypesTableCollection.Load("PhoneNumber")

        Dim i, selIdx As Integer
        i = 0 : selIdx = 0
        Dim Item As ComboBoxItem
        For Each c As TypesTable In phoneTypes
            ' add only active items - noting the current value may be inactive, and if so add
            If (c.Active = True) Or _startTID = c.TypeId Then
                Item = New ComboBoxItem(c.TypeDescription, c.TypeId.ToString)
                Me.CBE_PhoneTypes.Properties.Items.Add(Item)
                If c.TypeId = _startTID Then
                    selIdx = i
                End If
                i = i + 1
            End If
        Next
        ' Reached when no type is active and none matches the edited phone's type.
        If Me.CBE_PhoneTypes.Properties.Items.Count <= 0 Then
            XtraMessageBox.Show(Me, "Missing Telephone Types. You must have at least one active telephone type to continue.",
                           "Validation Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Throw New Exception("Missing Telephone Types. You must have at least one active telephone type to continue.")
        End If

        Me.CBE_PhoneTypes.SelectedIndex = selIdx
        Me.CBE_PhoneTypes.Properties.EndUpdate()
        Me.BtnSave.Visible = True
        Me.BtnSave.Enabled = False
    End Sub

    Private Sub BtnExit_Click(sender As Object, e As EventArgs) Handles BtnExit.Click
        Me.Close()
    End Sub
    Private Sub BtnSave_Click(sender As Object, e As EventArgs) Handles BtnSave.Click
        If ValidateOnExit() = False Then Exit Sub
        If _inEditMode Then UpdateCurrentPhoneNumber() Else AddNewPhoneNumber()
    End Sub

    Private Sub AddNewPhoneNumber()
        Try
            GetNewPhone()
            ' The area code and type selection are left as they are, so several numbers of the
            ' same kind can be entered in a row.
            Me._person.PhoneNumbers.Add(_phone)
            Me.TE_PhoneNumber.Text = ""
            Me.TE_PhoneNumber.Focus()
            Me.TE_Comment.Text = ""
            Me._phone = New PersonPhoneNumber
            ' Must follow the text clearing, because clearing raises TextChanged and re-enables
            ' Save.
            Me.BtnSave.Enabled = False
        Catch ex As Exception
            ExceptionForm.ShowDialog(Me, ex, "FrmPersonTelephone.AddNewPhoneNumber", "Error  ", "Unexpected error:  " & ex.Message)
        End Try
    End Sub

    Private Sub UpdateCurrentPhoneNumber()
        Try
            ' Writes into the phone object passed to the edit constructor and keeps its existing
            ' SortOrder.
            UpdatePhone()
            _inEditMode = False
            Me.TE_PhoneNumber.Text = ""
            Me.TE_PhoneNumber.Focus()
            Me.TE_Comment.Text = ""
            Me._phone = New PersonPhoneNumber
            Me.BtnSave.Enabled = False
        Catch ex As Exception
            ExceptionForm.ShowDialog(Me, ex, "FrmPersonTelephone.UpdateCurrentPhoneNumber( ", "Error  ", "Unexpected error:  " & ex.Message)
        End Try
    End Sub
    Private Sub GetNewPhone()
        _phone.BeginEdit()
        _phone.PhoneNumberTId = Integer.Parse(CType(Me.CBE_PhoneTypes.SelectedItem, ComboBoxItem).TargetValue)
        _phone.AreaCode = Me.TE_AreaCode.Text.Trim
        _phone.Phone = Me.TE_PhoneNumber.Text.Trim
        _phone.Comment = Me.TE_Comment.Text.Trim
        ' Computed before the phone is added, so the new phone is not counted in its own maximum.
        _phone.SortOrder = GetNextSortOrderForPhoneItem(_person.PhoneNumbers)
        _phone.EndEdit()
    End Sub
    Private Sub UpdatePhone()
        _phone.BeginEdit()
        _phone.PhoneNumberTId = Integer.Parse(CType(Me.CBE_PhoneTypes.SelectedItem, ComboBoxItem).TargetValue)
        _phone.AreaCode = Me.TE_AreaCode.Text.Trim
        _phone.Phone = Me.TE_PhoneNumber.Text.Trim
        _phone.Comment = Me.TE_Comment.Text.Trim
        _phone.EndEdit()
    End Sub

    Private Sub CBE_PhoneTypes_SelectedIndexChanged(sender As Object, e As EventArgs) Handles CBE_PhoneTypes.SelectedIndexChanged
        Me.BtnSave.Enabled = True
    End Sub

    Private Sub TE_AreaCode_GotFocus(sender As Object, e As EventArgs) Handles TE_AreaCode.GotFocus, TE_Comment.GotFocus, TE_PhoneNumber.GotFocus
        Dim TE As DevExpress.XtraEditors.TextEdit = DirectCast(sender, DevExpress.XtraEditors.TextEdit)
        ' Clears any selection and puts the caret after the existing text on entry.
        TE.Select(0, 0)
        TE.SelectionStart = TE.Text.Length
    End Sub

    Private Sub TE_TextChanged(sender As Object, e As EventArgs) Handles TE_AreaCode.TextChanged, TE_Comment.TextChanged, TE_PhoneNumber.TextChanged
        Me.BtnSave.Enabled = True
    End Sub

    Public Function ValidateOnExit() As Boolean

        ' The type is checked before the number, so at most one error message is shown per call.
        If CBE_PhoneTypes.SelectedIndex < 0 OrElse TE_PhoneNumber.Text.Trim.Length <= 0 Then

            If CBE_PhoneTypes.SelectedIndex < 0 Then
                CBE_PhoneTypes.ErrorText = "Phone Type is required! Please correct."
                DevExpress.XtraEditors.XtraMessageBox.Show(Me, CBE_PhoneTypes.ErrorText, "Validation Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
                CBE_PhoneTypes.Focus()

            ElseIf TE_PhoneNumber.Text.Trim.Length <= 0 Then

                TE_PhoneNumber.ErrorText = "Telephone Number is required! Please correct."
                DevExpress.XtraEditors.XtraMessageBox.Show(Me, TE_PhoneNumber.ErrorText, "Validation Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
                TE_PhoneNumber.Focus()

            End If
            Return False
        End If
        Return True

    End Function

    ''' <summary>
    ''' Returns the largest SortOrder plus one, with the search starting from 0. For example, orders
    ''' 0, 2, 1 give 3, and an empty collection or Nothing gives 0. Negative orders never raise the
    ''' maximum, so a collection holding only -5 gives 1.
    ''' </summary>
    Private Function GetNextSortOrderForPhoneItem(ByVal items As PersonPhoneNumberCollection) As Integer

        Dim i, SortOrder As Integer
        SortOrder = 0

        If items IsNot Nothing Then
            If items.Count > 0 Then
                For i = 0 To items.Count - 1
                    If SortOrder < items(i).SortOrder Then
                        SortOrder = items(i).SortOrder
                    End If
                Next
                Return SortOrder + 1
            End If
        End If
        Return 0

    End Function
End Class
End Namespace
