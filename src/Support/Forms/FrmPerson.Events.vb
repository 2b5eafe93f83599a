' Handles the events of the person edit form: loading a new or existing person into the bound
' editors, tracking edits, saving, and closing. Load picks BtnContinue or BtnSave as the key
' button depending on whether PersonId is 0, binds _person to PersonBindingSource, and passes the
' start-page editors and CheckIsDirty to FormHelper; the field handlers then call CheckIsDirty as
' values change. For a new person, Continue (after ValidateForm) and Save run CheckIsPersonInDB
' and open the reconcile dialog when a match is found; otherwise they call SaveAll. The buttons
' set the flags _exitFlag, _cancelNow and _firedCancel, and FormClosing reads them to decide
' whether to prompt about unsaved changes. Address and phone rows are added, edited, reordered and
' removed through dialogs and helper methods, and their grid text is built from Person.Addresses
' and Person.PhoneNumbers.
Imports System.ComponentModel
Imports TelmeTia.Support.UI
Imports TelmeTia.Support.Classes

Imports DevExpress.XtraEditors
Imports DevExpress.XtraGrid.Views.Base
Imports DevExpress.XtraGrid.Views.Grid.ViewInfo

Namespace Support.Forms
    Partial Friend NotInheritable Class FrmPerson
        Inherits XtraForm ' mainly so we can referrence it from the Base and easier to use.

        ''' <summary>
        ''' Together with _exitFlag and _firedCancel, this flag controls FormClosing: the
        ''' unsaved-changes prompt is skipped only when all three are True.
        ''' </summary>
        Private _cancelNow As Boolean = False
#Region "Declarations"

        ''' <summary>
        ''' Maps PhoneNumberTId to the label shown in the phone grid. An id that is not a key here
        ''' is shown as "Unknown".
        ''' </summary>
        Private ReadOnly _phoneTypesDict As New Dictionary(Of Integer, String)

        Private _exitFlag As Boolean = False 'use toggle if we need to end form
        Private _loadcompleted As Boolean = False 'mainly due to certain events that run before the completetion of the form due to binding. such as checkIsDirty
        ''' <summary>
        ''' Set by the Cancel button, and by FormClosing for a new person, so that a later close
        ''' does not prompt again.
        ''' </summary>
        Private _firedCancel As Boolean = False

#End Region


        ''' <summary>
        ''' School may be Nothing. Every use below checks for that and falls back to a school id of
        ''' -1 or an empty area code. The form always starts with a fresh Person(True), whose
        ''' PersonId is 0, so the load path treats it as a new person until another object is
        ''' assigned.
        ''' </summary>
        Public Sub New(ByVal school As School)
            MyBase.New()

            _school = school
            _person = New Person(True)

            'The Me.InitializeComponent call is required for Windows Form Designer support.
            Me.InitializeComponent()
            ' With the SSN label and box hidden, the identification number box is given a fixed
            ' size.
            TxtSSN.Visible = False
            LblSSN.Visible = False
            TextIdentificationNumber.Size = New Drawing.Size(314, 20)
        End Sub


#Region "Load/Shown"
        Private Sub FrmPerson_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
            Try
                ' The helper is held only for the setup steps and is disposed at End Using, before
                ' the grids get focus and the last name box is focused.
                Using New UI.HourglassHelper

                    FormHelper.SetupFormHelp(Me, False) 'magic is here

                    PE_Photo.Properties.NullText = String.Format("No photo{0}{0}Double-click to{0}manage photo", Environment.NewLine)
                    PE_Photo.Properties.AppearanceFocused.BackColor = SkinsHelper.HighlightedItem

                    ' The key button must be chosen before FormHelper.SetupForm, which receives
                    ' it. A new person gets Continue and an existing one gets Save.
                    If _person.PersonId = 0 Then
                        _btnKey = BtnContinue
                    Else
                        _btnKey = BtnSave
                    End If

                    SetupOptions()
                    ' Pending window messages are processed here, after the options are set up and
                    ' before the person's values are pushed into the controls.
                    Application.DoEvents()

                    If _person.PersonId <> 0 Then

                        CheckRibbonButtons()

                        ' Gender codes map to radio indices U=0, F=1, M=2. Any other code leaves
                        ' index -1, so the combo shows no selection. Setting CBE_Gender also
                        ' raises its SelectedIndexChanged, which copies the index back to
                        ' RG_Gender.
                        Dim index As Integer = -1
                        If _person.Gender = "U" Then
                            index = 0
                            RG_Gender.SelectedIndex = 0
                        ElseIf _person.Gender = "F" Then
                            index = 1
                            RG_Gender.SelectedIndex = 1
                        ElseIf _person.Gender = "M" Then
                            index = 2
                            RG_Gender.SelectedIndex = 2
                        End If
                        CBE_Gender.SelectedIndex = index
                    End If

                    PersonBindingSource.DataSource = _person
                    SetButtons()

                    'Set Isdirty Attribute on the List of Controls
                    Dim ctrl As List(Of Control) = New List(Of Control)
                    ' Only direct children of Grp_StartPage are scanned, not editors inside nested
                    ' containers. In DevExpress, DateEdit and MemoEdit derive from TextEdit, so
                    ' the first TypeOf test already matches them.
                    For Each ctr As Control In Grp_StartPage.Controls
                        If TypeOf ctr Is DevExpress.XtraEditors.TextEdit Or TypeOf ctr Is DevExpress.XtraEditors.DateEdit Or TypeOf ctr Is DevExpress.XtraEditors.MemoEdit Then
                            ctrl.Add(ctr)
                        End If
                    Next
                    ' FormHelper receives the binding source, the collected editors, CheckIsDirty
                    ' as the callback and the key button chosen above, which ties edits in those
                    ' editors to the dirty check.
                    FormHelper.SetupForm(Me.PersonBindingSource, ctrl, AddressOf CheckIsDirty, _btnKey)


                    SetupGrids()
                End Using
                ' Runs after the helper scope ends, so any edit opened while binding is committed
                ' before _loadcompleted is set.
                ForceEndEdit()
                If Me.Person.PhotoData Is Nothing Then BtnRemovePhoto.Enabled = False
                ' Set here, before the ribbons are colored and rows are focused, so that handlers
                ' raised from this point run CheckIsDirty normally.
                _loadcompleted = True
                ColorRibbons()
                ' Focus moves to the first row only when the grid has rows. On an empty grid, row
                ' handle 0 does not exist.
                If GV_Address.RowCount > 0 Then
                    GV_Address.FocusedRowHandle = 0
                End If
                If GV_Phone.RowCount > 0 Then
                    GV_Phone.FocusedRowHandle = 0
                End If
                TxtLastName.Focus()

            Catch ex As Exception
                ' On any load failure the error is shown and the form closes. Setting _exitFlag
                ' and _cancelNow before Close marks the close as a discard; the Finally block
                ' still sets _loadcompleted.
                ExceptionForm.ShowDialog(Me, ex, "FrmPerson.LoadPerson", "Error", "Closing screen due to unexpected error while loading")
                _exitFlag = True
                _cancelNow = True
                Close()
            Finally
                _loadcompleted = True
            End Try
        End Sub

#End Region
#Region "me.Closing"
        Private Sub FrmPerson_FormClosing(ByVal sender As Object, ByVal e As FormClosingEventArgs) Handles MyBase.FormClosing
            ' The prompt logic runs unless all three flags are True, which only the Cancel button
            ' and the new-person branch below set together.
            If (_exitFlag And _cancelNow And _firedCancel) = False Then
                ' A new person (PersonId 0) closes without any prompt, and all three flags are set
                ' so that a repeated close also skips the prompt.
                If Person.PersonId = 0 Then
                    _exitFlag = True
                    _cancelNow = True
                    _firedCancel = True
                    Return 'since we already fired the cancel button
                End If
                ' Moving focus to BtnExit and calling EndEdit commits the value still in the
                ' active editor, so BtnSave.Enabled reflects the last edit before it is tested.
                BtnExit.Focus()
                PersonBindingSource.EndEdit()
                If BtnSave.Enabled Then ' if save button disabled no dirty fields
                    'Send To Exit Screen
                    Using e_scr As New ExitForm(ExitForm.ButtonOptions.YesNoCancel, "", "")
                        ' The answer is stored in the form's own DialogResult and then compared.
                        ' Yes saves, No discards and closes, and Cancel keeps the form open.
                        Me.DialogResult = e_scr.ShowDialog()
                    End Using
                    If DialogResult = DialogResult.Yes Then
                        ' If validation or the save fails, the close is cancelled so the user can correct the
                        ' fields instead of losing them.
                        If ValidateForm() Then
                            ' SaveAll returning False keeps the form open and sets _exitFlag
                            ' False, _cancelNow True. A successful save lets the close continue
                            ' with _exitFlag True, _cancelNow False.
                            e.Cancel = Not SaveAll()
                            If e.Cancel Then
                                _exitFlag = False
                                _cancelNow = True
                            Else
                                _exitFlag = True
                                _cancelNow = False
                            End If
                        Else
                            e.Cancel = True
                        End If

                    ElseIf DialogResult = DialogResult.No Then
                        _exitFlag = True
                        _cancelNow = True
                    ElseIf DialogResult = DialogResult.Cancel Then
                        e.Cancel = True
                        _exitFlag = False
                        _cancelNow = True
                    End If
                End If
            End If
        End Sub
#End Region
#Region "Key Events"
        ''' <summary>
        ''' Alt alone (Keys.Menu) is ignored. Alt+F4 sets _exitFlag and _cancelNow and closes, but
        ''' _firedCancel is not set here, so FormClosing still runs its prompt logic. A Ctrl press
        ''' records _ctrlPressed, which KeyUp clears.
        ''' </summary>
        Private Sub FrmPerson_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles MyBase.KeyDown
            _ctrlPressed = False
            If e.Alt Then
                If e.KeyCode = Keys.Menu Then
                    'Nothing
                ElseIf e.KeyCode = Keys.F4 Then
                    _exitFlag = True
                    _cancelNow = True
                    Me.Close()
                    e.Handled = True
                End If
            ElseIf e.Control And Not _ctrlPressed Then
                _ctrlPressed = True
                Application.DoEvents()
            End If
        End Sub
        Private Sub FrmPerson_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles MyBase.KeyUp
            'need to reset on the up key.
            _ctrlPressed = False
            Application.DoEvents()
        End Sub
#End Region

#Region "Bottom Buttons"
        ''' <summary>
        ''' Passed to the address dialogs and used by the address column text to decide where the
        ''' postal code goes. It defaults to True.
        ''' </summary>
        Private _isUsaAddressFormat As Boolean = True

#Region "Cancel"
        ''' <summary>
        ''' All three flags are set before Close, so FormClosing skips the prompt and edits are not
        ''' saved.
        ''' </summary>
        Private Sub BtnCancel1_Click(sender As Object, e As System.EventArgs) Handles BtnCancel.Click
            _exitFlag = True
            _cancelNow = True
            _firedCancel = True
            Me.Close()
        End Sub
#End Region
#Region "Exit"
        ''' <summary>
        ''' Sets no flags, so FormClosing decides whether to prompt based on BtnSave.Enabled.
        ''' </summary>
        Private Sub BtnExit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnExit.Click
            Me.Close()
        End Sub
#End Region
#Region "Keys"
        Private Sub BtnEscape_Click(sender As Object, e As EventArgs) Handles BtnEscape.Click 'allow esc button to fire but dont let it set result value
            ' Clearing DialogResult stops this button's own result from closing the form. The
            ' action is passed to Exit when it is visible, otherwise to Cancel, and nothing
            ' happens when neither is visible.
            Me.DialogResult = DialogResult.None
            If BtnExit.Visible Then
                BtnExit.PerformClick()
            ElseIf BtnCancel.Visible Then
                BtnCancel.PerformClick()
            Else
                ' do nothing
            End If
        End Sub
#End Region
#End Region
#Region "Buttons"
        Private Sub BtnContinue_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnContinue.Click
            _exitFlag = False

            ' Nothing runs unless ValidateForm passes. For a new person who matches a record in
            ' the database, the reconcile dialog decides what happens next; otherwise SaveAll runs
            ' and the form closes only if it succeeds.
            If ValidateForm() Then
                'check and see if person is in the database
                Dim schoolid As Integer = -1
                If _person.PersonId = 0 AndAlso CheckIsPersonInDB() Then ' default constructor sets PersonID = 0 - saves a trip to the DB. 
                    If _school IsNot Nothing Then schoolid = _school.SchoolId
                    Using reconcile As New FrmPersonReconcile(_person, _personColl, schoolid)
                        reconcile.ShowDialog()
                        ' The dialog reports its outcome as a string. "goback" does nothing,
                        ' leaving the form open for more edits. "reconciled" and "noreconcile"
                        ' replace _person with the dialog's person before SelectionComplete runs.
                        Select Case reconcile.CloseType
                            Case "cancel"
                                ReconcileFrmCancel()
                            Case "goback"
                            Case "save"
                                ReconcileFrmSaveOrNoReconcile()
                            Case "reconciled", "noreconcile"
                                _person = reconcile.Person
                                SelectionComplete()
                        End Select
                    End Using
                Else

                    If SaveAll() = True Then
                        _exitFlag = True
                        _cancelNow = False
                        Me.Close()
                    End If
                End If
            End If

        End Sub
        ''' <summary>
        ''' Follows the same duplicate-check and reconcile path as Continue, but a successful
        ''' SaveAll leaves the form open with _exitFlag and _cancelNow both False.
        ''' </summary>
        Private Sub BtnSave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnSave.Click
            _exitFlag = False

            'check and see if person is in the database
            Dim schoolid As Integer = -1
            If _person.PersonId = 0 AndAlso CheckIsPersonInDB() Then
                If _school IsNot Nothing Then schoolid = _school.SchoolId
                Using reconcile As New FrmPersonReconcile(_person, _personColl, schoolid)
                    reconcile.ShowDialog()
                    Select Case reconcile.CloseType
                        Case "cancel"
                            ReconcileFrmCancel()
                        Case "goback"
                        Case "save"
                            ReconcileFrmSaveOrNoReconcile()
                        Case "reconciled", "noreconcile"
                            _person = reconcile.Person
                            SelectionComplete()
                    End Select
                End Using
            Else
                If SaveAll() = True Then
                    _exitFlag = False
                    _cancelNow = False
                End If
            End If
        End Sub

#Region "Photo Buttons"
        ''' <summary>
        ''' After clearing, the button's enabled state is read back from PhotoData rather than
        ''' simply set to False.
        ''' </summary>
        Private Sub BtnRemovePhoto_Click(sender As System.Object, e As System.EventArgs) Handles BtnRemovePhoto.Click
            If _person.PhotoData IsNot Nothing Then
                ClearPersonPhoto()
                BtnRemovePhoto.Enabled = Person.PhotoData IsNot Nothing
            End If
        End Sub
#End Region
#Region "Address Buttons"
        ''' <summary>
        ''' SetSortOrderAddress(-1) moves the focused address up one place and (1) moves it down.
        ''' Focus then returns to the grid and the focused row is scrolled into view.
        ''' </summary>
        Private Sub BtnAddressUp_Click(ByVal sender As Object, ByVal e As EventArgs) Handles BtnAddressUp.Click
            SetSortOrderAddress(-1)
            ReturnFocusToGridAddress()
            GV_Address.MakeRowVisible(GV_Address.FocusedRowHandle, False)
        End Sub
        Private Sub BtnAddressDown_Click(ByVal sender As Object, ByVal e As EventArgs) Handles BtnAddressDown.Click
            SetSortOrderAddress(1)
            ReturnFocusToGridAddress()
            GV_Address.MakeRowVisible(GV_Address.FocusedRowHandle, False)
        End Sub

#Region "New"
        Private Sub BtnAddressNew_Click(ByVal sender As Object, ByVal e As EventArgs) Handles BtnAddressNew.Click
            ' The row count is taken before the dialog opens. If it grew, the new address is taken
            ' to be the last row, which gets focus and is scrolled into view.
            Dim count As Integer = GV_Address.RowCount
            Using f_address As New FrmPersonAddress(_person, _school, _isUsaAddressFormat)
                f_address.ShowDialog()
            End Using
            CheckRibbonButtons()
            If count < GV_Address.RowCount Then
                GV_Address.MoveLast()
                GV_Address.MakeRowVisible(GV_Address.FocusedRowHandle, False)
            End If
            CheckIsDirty()
        End Sub
#End Region
#Region "Delete"
        Private Sub BtnAddressRemove_Click(ByVal sender As Object, ByVal e As EventArgs) Handles BtnAddressRemove.Click
            'Added to teh default click event, not fired on load, only if tabbed to it seems
            RemoveHandler BtnAddressRemove.LostFocus, AddressOf AddressGroup_Unhighlight
            RemoveHandler BtnAddressRemove.MouseLeave, AddressOf AddressGroup_Unhighlight
            Global.TelmeTia.Support.UI.GridViewHelper.HighlightFocusedRow(GV_Address)
            DeleteAddress()
            Global.TelmeTia.Support.UI.GridViewHelper.UnhighlightFocusedRow(GV_Address)
            CheckRibbonButtons()
            AddHandler BtnAddressRemove.LostFocus, AddressOf AddressGroup_Unhighlight
            AddHandler BtnAddressRemove.MouseLeave, AddressOf AddressGroup_Unhighlight
        End Sub
#End Region
#End Region
#Region "Telephone"
        ''' <summary>
        ''' Same pattern as the address buttons: SetSortOrderTelephone moves the focused number by
        ''' -1 or 1, and the grid gets focus back with the row in view.
        ''' </summary>
        Private Sub BtnPhoneUp_Click(ByVal sender As Object, ByVal e As EventArgs) Handles BtnPhoneUp.Click
            SetSortOrderTelephone(-1)
            ReturnFocusToGridPhone()
            GV_Phone.MakeRowVisible(GV_Phone.FocusedRowHandle, False)
        End Sub
        Private Sub BtnPhoneDown_Click(ByVal sender As Object, ByVal e As EventArgs) Handles BtnPhoneDown.Click
            SetSortOrderTelephone(1)
            ReturnFocusToGridPhone()
            GV_Phone.MakeRowVisible(GV_Phone.FocusedRowHandle, False)
        End Sub

        Private Sub BtnPhoneNew_Click(ByVal sender As Object, ByVal e As EventArgs) Handles BtnPhoneNew.Click
            Dim count As Integer = GV_Phone.RowCount
            Dim areacode As String = ""
            ' The school's first area code is the default for the new number. With no school, the
            ' dialog gets an empty string.
            If _school IsNot Nothing Then areacode = _school.AreaCode1
            Using f_phone As New FrmPersonTelephone(_person, areacode)
                f_phone.ShowDialog()
            End Using
            CheckIsDirty()
            CheckRibbonButtons()
            If count < GV_Phone.RowCount Then
                GV_Phone.MoveLast()
                GV_Phone.MakeRowVisible(GV_Phone.FocusedRowHandle, False)
            End If

        End Sub
        Private Sub BtnPhoneRemove_Click(ByVal sender As Object, ByVal e As EventArgs) Handles BtnPhoneRemove.Click
            'added to the default click event for look up purposes
            RemoveHandler BtnPhoneRemove.LostFocus, AddressOf PhoneGroup_Unhighlight
            RemoveHandler BtnPhoneRemove.MouseLeave, AddressOf PhoneGroup_Unhighlight
            Global.TelmeTia.Support.UI.GridViewHelper.HighlightFocusedRow(GV_Phone)
            DeleteTelephone()
            Global.TelmeTia.Support.UI.GridViewHelper.UnhighlightFocusedRow(GV_Phone)
            CheckRibbonButtons()
            AddHandler BtnPhoneRemove.LostFocus, AddressOf PhoneGroup_Unhighlight
            AddHandler BtnPhoneRemove.MouseLeave, AddressOf PhoneGroup_Unhighlight
        End Sub

#End Region
#End Region

#Region "Validations"

        Private Sub DE_DOB_EditValueChanging(sender As Object, e As DevExpress.XtraEditors.Controls.ChangingEventArgs) Handles DE_DOB.EditValueChanging
            ' A null value is allowed through, which lets the date be cleared.
            If e.NewValue Is Nothing Then Return
            ' Any year above 2078 is rejected with a message, the change is cancelled and focus
            ' stays on the editor. For example, 2079-03-04 is refused and 2078-12-31 is accepted.
            If DirectCast(e.NewValue, Date).Year > 2078 Then
                DevExpress.XtraEditors.XtraMessageBox.Show(LookAndFeel, "Year of birth may not be greater than 2078.", "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
                e.Cancel = True
                DE_DOB.Focus()
            End If
        End Sub
        Private Sub Txt_EditValueChanged(ByVal sender As Object, ByVal e As EventArgs) Handles TxtLastName.EditValueChanged, MemoComments.EditValueChanged, TxtMI.EditValueChanged, DE_DOB.EditValueChanged, TxtFirstName.EditValueChanged, CBE_Gender.EditValueChanged, TextIdentificationNumber.EditValueChanged
            ' For a new person (or no person) every value change runs CheckIsDirty. For an
            ' existing person the check runs only from Control_LostFocus below.
            If Me.Person Is Nothing OrElse Me.Person.PersonId = 0 Then
                CheckIsDirty()
            End If
        End Sub

        Private Sub Control_LostFocus(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TxtLastName.LostFocus, TxtEmail.LostFocus, MemoComments.LostFocus, TxtMI.LostFocus, DE_DOB.LostFocus, TxtFirstName.LostFocus, CBE_Gender.LostFocus, TextIdentificationNumber.LostFocus
            'Added due to the fact that sometimes the DataBound Update occurs before the LostFocus.
            CheckIsDirty()
        End Sub

#Region "Parse Editvalue"

#Region "Trimmer"

        ''' <summary>
        ''' Trims the typed text before the editor commits it, and Handled makes the editor keep the
        ''' trimmed value. A value of Nothing is left untouched.
        ''' </summary>
        Private Sub TrimGridEditor_ParseEditValue(sender As Object, e As DevExpress.XtraEditors.Controls.ConvertEditValueEventArgs) Handles TxtLastName.ParseEditValue, TxtEmail.ParseEditValue, MemoComments.ParseEditValue, TxtMI.ParseEditValue, TxtFirstName.ParseEditValue, TextIdentificationNumber.ParseEditValue
            If e.Value Is Nothing = False Then
                e.Value = e.Value.ToString.Trim
                e.Handled = True
            End If
        End Sub

#End Region
#End Region

#End Region
#Region "Enter Key Activation"

        Private Sub TxtName_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtLastName.KeyDown, TxtMI.KeyDown, TxtFirstName.KeyDown
            ' Enter acts as Continue only while the person is new (PersonId 0). For a saved
            ' person, Enter is left to the editor.
            If e.KeyCode = Keys.Enter And _person.PersonId = 0 Then
                BtnContinue.PerformClick()
                e.Handled = True
            End If

        End Sub

#End Region
#Region "Emails"


#Region "Text"


#Region "Keys"

        Private Sub TxtEmail_KeyDown(sender As Object, e As KeyEventArgs) Handles TxtEmail.KeyDown

            If e.KeyCode = Keys.Enter And _person.PersonId = 0 Then
                e.Handled = True
                BtnContinue.PerformClick()
            End If

        End Sub
#End Region
#Region "Keypress"
        Private Sub TxtEmail_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TxtEmail.KeyPress
            ' Static keeps the last accepted key between calls for this form. Keys other than
            ' Enter are limited to letters, digits, Backspace and EMAIL_SYMBOLS.
            Static lastChar As Char = " "c
            If e.KeyChar <> ControlChars.Cr Then
                If Char.IsLetterOrDigit(e.KeyChar) = False AndAlso Asc(e.KeyChar) <> Keys.Back AndAlso EMAIL_SYMBOLS.Contains(e.KeyChar) = False AndAlso Asc(e.KeyChar) <> Keys.Enter Then
                    e.Handled = True
                    Return
                End If
                ' A second "@" is refused if the text already holds one, wherever the caret is.
                If e.KeyChar = "@" And TxtEmail.Text.Contains("@") Then
                    e.Handled = True
                    Return
                End If
                ' Consecutive dots are refused by comparing with the last accepted key. Typing
                ' "a", ".", "." keeps only the first dot, and typing a letter in between allows
                ' the next dot.
                If e.KeyChar = "." AndAlso lastChar = "." Then
                    e.Handled = True
                    Return
                End If
                lastChar = e.KeyChar
            End If
        End Sub
#End Region
#End Region

#Region "Validating"

        Private Sub TxtEmail_Validating(sender As Object, e As CancelEventArgs) Handles TxtEmail.Validating
            ' Empty or blank text skips the check. A failed check lets the user choose: Yes keeps
            ' the address and moves focus to the gender combo, No cancels validation so focus
            ' stays in the email box.
            If Me.TxtEmail.Text.Trim.Length <> 0 Then
                If New EmailHelper().IsEmailValid(Me.TxtEmail.Text.Trim) = False Then
                    If DevExpress.XtraEditors.XtraMessageBox.Show(Me.LookAndFeel, "This email may not be valid.  Continue?", "Possible Incorrect Email Address", MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) = System.Windows.Forms.DialogResult.Yes Then
                        e.Cancel = False
                        Me.CBE_Gender.Focus()
                    Else
                        'focus is not leaving screen
                        e.Cancel = True
                    End If

                End If
            End If
        End Sub


#End Region

#End Region
#Region "Photos"

#Region "Value Changed"
        Private Sub PE_Photo_ImageChanged(sender As Object, e As EventArgs) Handles PE_Photo.ImageChanged
            If _person Is Nothing = False Then
                ' 1900-01-01 is treated as "no photo date": the date box is blanked and its label
                ' hidden. Any other date is shown in short date format.
                If _person.PhotoDate = New DateTime(1900, 1, 1) Then
                    DE_Photo.Text = String.Empty
                Else
                    DE_Photo.Text = _person.PhotoDate.ToShortDateString
                End If
                Lbl_PhotDate.Visible = _person.PhotoDate <> New DateTime(1900, 1, 1)
            End If
        End Sub
#End Region
#Region "Photo Key/Mouse Events"

#Region "Photo MouseDoubleClick"
        Private Sub PE_Photo_MouseDoubleClick(sender As Object, e As MouseEventArgs) Handles PE_Photo.MouseDoubleClick
            SetPersonPhoto()
        End Sub
#End Region
#Region "Photo KeyDown"
        Private Sub PE_Photo_KeyDown(sender As Object, e As KeyEventArgs) Handles PE_Photo.KeyDown
            ' Enter opens photo management the same way a double-click does, and Delete clears the
            ' photo.
            If e.KeyValue = Keys.Enter Then
                SetPersonPhoto()
            ElseIf e.KeyValue = Keys.Delete Then
                ClearPersonPhoto()
            End If
        End Sub
#End Region

#End Region
#End Region

#Region "Gender"
        ''' <summary>
        ''' The code is read from RG_Gender's index. It is written only when it
        ''' differs, so selecting the same value again makes no edit.
        ''' </summary>
        Private Sub RG_Gender_SelectedIndexChanged(sender As Object, e As EventArgs) Handles RG_Gender.SelectedIndexChanged
            If RG_Gender.SelectedIndex = 0 Then
                If _person.Gender <> "U" Then
                    _person.BeginEdit()
                    _person.Gender = "U"
                    _person.EndEdit()
                End If
            ElseIf RG_Gender.SelectedIndex = 1 Then
                If _person.Gender <> "F" Then
                    _person.BeginEdit()
                    _person.Gender = "F"
                    _person.EndEdit()
                End If
            ElseIf RG_Gender.SelectedIndex = 2 Then
                If _person.Gender <> "M" Then
                    _person.BeginEdit()
                    _person.Gender = "M"
                    _person.EndEdit()
                End If
            End If
        End Sub

        ''' <summary>
        ''' Same rule as the name boxes: Enter triggers Continue only for a new person.
        ''' </summary>
        Private Sub CBE_Gender_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles CBE_Gender.KeyDown
            If e.KeyCode = Keys.Enter And _person.PersonId = 0 Then
                BtnContinue.PerformClick()
                e.Handled = True
            End If
        End Sub
        ''' <summary>
        ''' The combo and the radio group share the same index order, so copying the index lets
        ''' RG_Gender's handler write the gender code.
        ''' </summary>
        Private Sub CBE_Gender_SelectedIndexChanged(ByVal sender As Object, ByVal e As EventArgs) Handles CBE_Gender.SelectedIndexChanged
            'sets the topmost group settings
            RG_Gender.SelectedIndex = CBE_Gender.SelectedIndex
        End Sub
#End Region
#Region "Date Of Birth"
        Private Sub De_DOB_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles DE_DOB.KeyDown
            ' Delete stores the 1900-01-01 value instead of clearing the editor.
            ' DE_DOB_TextChanged treats that date as blank and empties the age label, and Refresh
            ' redraws the editor from the new value.
            If e.KeyCode = Keys.Delete Then
                _person.BeginEdit()
                _person.DOB = New DateTime(1900, 1, 1)
                _person.EndEdit()
                e.Handled = True
                DE_DOB.Refresh()
            ElseIf e.KeyCode = Keys.Enter And _person.PersonId = 0 Then
                BtnContinue.PerformClick()
                e.Handled = True
            End If
        End Sub

        Private Sub DE_DOB_QueryPopUp(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles DE_DOB.QueryPopUp
            ' When the editor is empty or at its minimum value, it is set to today before the
            ' calendar opens, so the calendar starts at today's date.
            If DE_DOB.EditValue Is Nothing OrElse DirectCast(DE_DOB.EditValue, Date) = DE_DOB.Properties.MinValue Then
                DE_DOB.EditValue = Today
            End If
        End Sub

        Private Sub DE_DOB_TextChanged(sender As Object, e As System.EventArgs) Handles DE_DOB.TextChanged
            ' The 1900-01-01 date blanks the age label. Any other date gets the long age text
            ' computed against today.
            If DE_DOB.DateTime = New DateTime(1900, 1, 1) Then
                LBLAge.Text = ""
            Else
                LBLAge.Text = Global.TelmeTia.Support.Person.AgeOfPerson(DE_DOB.DateTime, Today, AgeTypeDisplay.Long, False)
            End If
        End Sub
#End Region

#Region "Grids"

        Private Sub GC_AddressView_CustomColumnDisplayText(sender As System.Object, e As CustomColumnDisplayTextEventArgs) Handles GV_Address.CustomColumnDisplayText
            ' The row's address is fetched by its list-source index, which relies on the grid rows
            ' being in the same order as Person.Addresses.
            Dim address As PersonAddress = Person.Addresses(e.ListSourceRowIndex)
            If address Is Nothing = False Then
                If e.Column.Name = "AddressCol" Then
                    ' Example (USA format): Address1 "12 Main St", Address2 blank, City
                    ' "Springfield", Region "IL", PostalCode "62701" gives "12 Main St", newline,
                    ' "Springfield, IL  62701", newline. In the other format the postal code goes
                    ' on its own line after the region, with no newline after it.
                    Dim joinAdr As String = ""
                    Dim str As String = address.Address1

                    If str.Trim.Length > 0 Then
                        joinAdr &= str.Trim & vbNewLine
                        str = address.Address2
                        If str.Trim.Length > 0 Then
                            joinAdr &= str.Trim & vbNewLine
                        End If
                    Else
                        str = address.Address2
                        If str.Trim.Length > 0 Then
                            joinAdr &= str.Trim & vbNewLine
                        End If
                    End If
                    joinAdr &= address.City
                    str = address.Region
                    If str.Trim.Length > 0 Then
                        joinAdr &= ", " & str.Trim
                    End If
                    str = address.PostalCode
                    If str.Trim.Length > 0 Then
                        If _isUsaAddressFormat = True Then
                            joinAdr &= "  " & str.Trim & vbNewLine
                        Else
                            joinAdr &= vbNewLine & str.Trim
                        End If

                    End If
                    e.DisplayText = joinAdr
                ElseIf e.Column.Name = "ColAddressInfo" Then
                    ' The text always has three lines: "Mailing Address" or blank, "Physical
                    ' Address" or blank, then the trimmed comment. For example, a physical-only
                    ' address with no comment shows an empty first line, "Physical Address", and
                    ' an empty third line.
                    Dim joinAddressInfo As String = ""
                    Dim str As String = address.Comment

                    If address.IsMailing Then
                        joinAddressInfo &= "Mailing Address"
                    End If
                    joinAddressInfo &= vbNewLine
                    If address.IsPrimaryPhysical Then
                        joinAddressInfo &= "Physical Address"
                    End If
                    joinAddressInfo &= vbNewLine
                    If str.Trim.Length > 0 Then
                        joinAddressInfo &= str.Trim
                    End If
                    e.DisplayText = joinAddressInfo
                End If
            End If
        End Sub

#Region "Address"

        Private Sub GC_Address_KeyDown(sender As Object, e As KeyEventArgs) Handles GC_Address.KeyDown
            If e.KeyCode = Keys.Enter Then
                ' Enter edits the focused address in the address dialog; an empty grid does
                ' nothing. Delete reuses the remove button's handler, which does not read its
                ' arguments, so passing Nothing is enough.
                If GV_Address.RowCount = 0 Then Return
                Dim address As PersonAddress = DirectCast(GV_Address.GetRow(GV_Address.FocusedRowHandle), PersonAddress)
                If address Is Nothing = False And Me.Person Is Nothing = False Then
                    Dim count As Integer = GV_Address.RowCount
                    Using f_address As New FrmPersonAddress(_person, _school, address, _isUsaAddressFormat)
                        f_address.ShowDialog()
                    End Using
                    CheckIsDirty()
                    If count < GV_Address.RowCount Then
                        GV_Address.MoveLast()
                        GV_Address.MakeRowVisible(GV_Address.FocusedRowHandle, False)
                    End If

                End If
            ElseIf e.KeyCode = Keys.Delete Then
                If GV_Address.RowCount > 0 Then
                    BtnAddressRemove_Click(Nothing, Nothing)
                End If
            End If
        End Sub

        Private Sub GC_Address_MouseDoubleClick(sender As Object, e As MouseEventArgs) Handles GC_Address.MouseDoubleClick
            If GV_Address.RowCount = 0 Then Return
            Dim info As GridHitInfo = GridViewHelper.GetGridHitInfo(sender, e)
            ' Editing opens only when the double-click lands on a cell in a row, not on headers or
            ' empty space, and it edits the focused row.
            If info.Column Is Nothing = False AndAlso info.InRow Then
                Dim address As PersonAddress = DirectCast(GV_Address.GetRow(GV_Address.FocusedRowHandle), PersonAddress)
                If address Is Nothing = False And Me.Person Is Nothing = False Then
                    Dim count As Integer = GV_Address.RowCount
                    Using f_address As New FrmPersonAddress(_person, _school, address, _isUsaAddressFormat)
                        f_address.ShowDialog()
                    End Using
                    CheckIsDirty()
                    If count < GV_Address.RowCount Then
                        GV_Address.MoveLast()
                        GV_Address.MakeRowVisible(GV_Address.FocusedRowHandle, False)
                    End If
                End If
            End If
        End Sub

        Private Sub GC_AddressView_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles GV_Address.KeyDown
            ' Shift+Down and Shift+Up reorder the focused address like the Down and Up buttons.
            ' Handled stops the grid from also moving focus.
            If e.Shift Then
                If e.KeyCode = Keys.Down Then
                    SetSortOrderAddress(1)
                    e.Handled = True
                    ReturnFocusToGridAddress()
                    GV_Address.MakeRowVisible(GV_Address.FocusedRowHandle, False)
                ElseIf e.KeyCode = Keys.Up Then
                    SetSortOrderAddress(-1)
                    e.Handled = True
                    ReturnFocusToGridAddress()
                    GV_Address.MakeRowVisible(GV_Address.FocusedRowHandle, False)
                End If
            End If
        End Sub

#End Region
#Region "Phone Number"


        Private Sub GC_PhoneView_CustomColumnDisplayText(ByVal sender As System.Object, ByVal e As CustomColumnDisplayTextEventArgs) Handles GV_Phone.CustomColumnDisplayText
            ' As with addresses, the list-source index is used to index Person.PhoneNumbers
            ' directly.
            Dim phone As PersonPhoneNumber = Person.PhoneNumbers(e.ListSourceRowIndex)
            Dim type As String
            If phone Is Nothing = False Then
                If _phoneTypesDict.ContainsKey(phone.PhoneNumberTId) Then
                    type = _phoneTypesDict(phone.PhoneNumberTId)
                Else
                    type = "Unknown"
                End If
                If e.Column.Name = ColTelephone.Name Then
                    ' The number column shows the type label, area code and number, separated by
                    ' two spaces each, for example "Home  555  1234567". The info column shows
                    ' only the comment.
                    e.DisplayText = type & "  " & phone.AreaCode & "  " & phone.Phone
                ElseIf e.Column.Name = ColTelephoneInfo.Name Then
                    e.DisplayText = phone.Comment
                End If
            End If
        End Sub


        Private Sub GC_Phone_KeyDown(sender As Object, e As KeyEventArgs) Handles GC_Phone.KeyDown
            If e.KeyCode = Keys.Enter Then
                ' Enter edits the focused number in the telephone dialog, with the school's area
                ' code as the default; an empty grid does nothing. If the row count grew, the last
                ' row is focused. Delete reuses the remove button's handler.
                If GV_Phone.RowCount = 0 Then Return
                Dim phone = DirectCast(GV_Phone.GetRow(GV_Phone.FocusedRowHandle), PersonPhoneNumber)
                If phone Is Nothing = False And Me.Person Is Nothing = False Then
                    Dim count As Integer = GV_Phone.RowCount
                    Dim areacode As String = ""
                    If _school IsNot Nothing Then areacode = _school.AreaCode1
                    Using f_phone As New FrmPersonTelephone(_person, phone, areacode)
                        f_phone.ShowDialog()
                    End Using
                    If count < GV_Phone.RowCount Then
                        GV_Phone.MoveLast()
                        GV_Phone.MakeRowVisible(GV_Phone.FocusedRowHandle, False)
                    End If
                    CheckIsDirty()
                End If
            ElseIf e.KeyCode = Keys.Delete Then
                If GV_Phone.RowCount > 0 Then
                    BtnPhoneRemove_Click(Nothing, Nothing)
                End If
            End If
        End Sub

#End Region

#End Region
    End Class
End Namespace
