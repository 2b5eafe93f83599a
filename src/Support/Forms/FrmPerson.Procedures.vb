' Implements the person editor's behaviour around its address and phone grids, the photo, the
' button states and saving. Grid events open the phone editor, reorder rows with Shift+Up/Down,
' and delete rows after confirmation. Every edit path ends in CheckIsDirty, which enables Save for
' an existing person or Continue for a new one from the dirty flags of the person and its two
' collections. CheckIsPersonInDB builds short search keys with GetLastName, GetAddress and
' GetPhone, and asks PersonCollection.LoadForReconcile for possible matches. SaveAll and the two
' Reconcile handlers share the _exitFlag and _cancelNow fields, setting them before the form
' closes.
Imports TelmeTia.Support.Collections
Imports TelmeTia.Support.UI
Imports DevExpress.XtraBars
Imports DevExpress.XtraEditors
Imports DevExpress.XtraGrid.Views.Grid.ViewInfo

Namespace Support.Forms
Partial Friend NotInheritable Class FrmPerson
    Inherits DevExpress.XtraEditors.XtraForm

    ''' <summary>
    ''' Opens the phone editor for the focused row, but only when the double click lands on a cell
    ''' inside a data row; clicks on empty space or borders are ignored.
    ''' </summary>
    Private Sub GC_Phone_MouseDoubleClick(sender As Object, e As MouseEventArgs) Handles GC_Phone.MouseDoubleClick
        ' An empty grid has no row to open, so nothing is hit-tested.
        If GV_Phone.RowCount = 0 Then Exit Sub
        Dim hti As GridHitInfo = GridViewHelper.GetGridHitInfo(sender, e)
        If hti.Column Is Nothing OrElse Not hti.InRow Then
            Exit Sub
        End If

        Dim targetPhone As PersonPhoneNumber = CType(GV_Phone.GetRow(GV_Phone.FocusedRowHandle), PersonPhoneNumber)
        If targetPhone Is Nothing Or Person Is Nothing Then Exit Sub
        ' The row count is taken before the dialog so that growth can be detected after it closes.
        Dim rc As Integer = GV_Phone.RowCount
        Using frm As New FrmPersonTelephone(_person, targetPhone, _school.AreaCode1)
            frm.ShowDialog()
        End Using
        ' If the dialog added a number, for example 2 rows before and 3 after, focus moves to the
        ' new last row and the grid scrolls to show it.
        If rc < GV_Phone.RowCount Then
            GV_Phone.MoveLast()
            GV_Phone.MakeRowVisible(GV_Phone.FocusedRowHandle, False)
        End If
        CheckIsDirty()
    End Sub

    ''' <summary>
    ''' Shift+Down and Shift+Up swap the focused phone with its neighbour, and focus stays on the
    ''' moved row; any other key, or an arrow without Shift, is left to the grid's normal handling.
    ''' </summary>
    Private Sub GC_PhoneView_KeyDown(sender As Object, e As KeyEventArgs) Handles GV_Phone.KeyDown
        ' A negative handle means no data row is focused, so there is nothing to move.
        If GV_Phone.FocusedRowHandle < 0 Then Exit Sub

        If e.Shift Then
            If e.KeyCode = Keys.Down Then
                SetSortOrderTelephone(1)
                ' Marking the key handled stops the grid from also moving focus on the same arrow
                ' press.
                e.Handled = True
                ReturnFocusToGridPhone()
                GV_Phone.MakeRowVisible(GV_Phone.FocusedRowHandle, False)
            ElseIf e.KeyCode = Keys.Up Then
                SetSortOrderTelephone(-1)
                e.Handled = True
                ReturnFocusToGridPhone()
                GV_Phone.MakeRowVisible(GV_Phone.FocusedRowHandle, False)
            End If
        Else
            Exit Sub
        End If
    End Sub

    ''' <summary>
    ''' Returns True when LoadForReconcile finds at least one candidate for the entered name,
    ''' addresses and phones. On any exception it shows the error, keeps the form open and still
    ''' returns True.
    ''' </summary>
    Private Function CheckIsPersonInDB() As Boolean

        Try
            Using New HourglassHelper
                'this allows for DB searching of first star P or J or... etc, letters

                Dim fName As String = TxtFirstName.Text.Trim.Substring(0, 1)
                ' GetLastName returns at most five characters, with apostrophes already doubled.
                Dim LastName As String = GetLastName()
                Replace(LastName, "'", "''")

                'Bring in 2 addresses and phone numbers
                Dim addressA As String = ""
                Dim addressB As String = ""
                Dim cityA As String = ""
                Dim cityB As String = ""
                ' The key strings stay empty when the person has no addresses or phones.
                If _person.Addresses.Count > 0 Then
                    GetAddress(addressA, cityA, addressB, cityB)
                End If

                Dim phoneA As String = ""
                Dim phoneB As String = ""
                If _person.PhoneNumbers.Count > 0 Then
                    GetPhone(phoneA, phoneB)
                End If

                ' The candidates are kept in the form field _personColl, so they remain available
                ' after this returns.
                _personColl = PersonCollection.LoadForReconcile(fName, LastName, addressA, cityA, phoneA, addressB, cityB, phoneB)
                If _personColl.Count > 0 Then
                    Return True
                Else
                    Return False
                End If
            End Using
        Catch ex As Exception
            ' Setting DialogResult to None prevents a modal form from closing because of this
            ' failure.
            ExceptionForm.ShowDialog(Me, ex, "FrmPerson.CheckIsPersonInDB", "Error", "Unexpected error while seacrhing for possible matches in database")
            DialogResult = Windows.Forms.DialogResult.None
            Return True
        End Try

    End Function

    ''' <summary>
    ''' Fills the keys for the first two addresses in collection order: the street with leading
    ''' digits removed, cut to five characters, and the city cut to five characters. Any further
    ''' addresses are ignored. With one address, addressB and cityB keep their incoming values.
    ''' </summary>
    Private Sub GetAddress(ByRef addressA As String, ByRef cityA As String, ByRef addressB As String, ByRef cityB As String)
        Dim i As Integer = 1
        Dim s As String
        For Each pa As PersonAddress In _person.Addresses
            s = pa.Address1

            'first get rid of leading numeric characters:
            Dim chars() As Char = s.ToCharArray()
            Dim idx As Integer
            ' When every character is a digit, the loop ends with idx equal to chars.Length, so
            ' Substring(idx) yields an empty street, for example "42" gives "".
            For idx = 0 To chars.Length - 1
                If Not Char.IsNumber(chars(idx)) Then
                    Exit For
                End If
            Next
            s = s.Substring(idx).Trim

            If s.Length > 0 Then
                s = s & " "
                ' Apostrophes are doubled, SQL-literal style, before the cut. For example "12
                ' O'Hara Rd" becomes "O'Hara Rd", then "O''Hara Rd ", and the key is "O''Ha".
                s = Replace(s, "'", "''")
            End If
            ' Only text of at least five characters reaches Substring(0, 5), so the cut cannot run
            ' past the end. For example "123 Maple Street" gives "Maple", and "Springfield" gives
            ' the city "Sprin".
            If s.Trim.Length > 4 Then
                s = s.Substring(0, 5).Trim
            Else
                s = s.Substring(0).Trim
            End If
            ' i tracks which slot is filled: the first pass fills A, and the second fills B and
            ' returns.
            If i = 1 Then
                addressA = s.Trim
                cityA = pa.City.Trim
                If cityA.Length > 4 Then
                    cityA = cityA.Substring(0, 5)
                End If
                i += 1
            ElseIf i = 2 Then
                addressB = s.Trim
                cityB = pa.City.Trim
                If cityB.Length > 4 Then
                    cityB = cityB.Substring(0, 5)
                End If
                Return
            End If
        Next
    End Sub

    ''' <summary>
    ''' Picks the longest whitespace-separated word of the last name; on a tie the earlier word
    ''' wins, because the comparison is strict. The word is capped at five characters and its
    ''' apostrophes are doubled. For example "de la Fuente" gives "Fuente" and then "Fuent".
    ''' </summary>
    Private Function GetLastName() As String
        Dim s As String = TxtLastName.Text.Trim
        ' Split() with no arguments splits on whitespace. The empty entries left by repeated
        ' spaces can never be longer than the current pick.
        Dim aryNames() As String = s.Split()
        s = aryNames(0)
        If aryNames.Length > 1 Then
            For Each Name As String In aryNames
                If Name.Trim.Length > s.Trim.Length Then
                    s = Name.Trim
                End If
            Next
        End If
        If s.Length > 5 Then
            s = s.Substring(0, 5)
        End If
        s = Replace(s, "'", "''")
        Return s
    End Function

    ''' <summary>
    ''' Builds a key from the fourth through seventh digits of each of the first two numbers, so the
    ''' leading three digits are skipped. For example "5551234567" gives "1234". Non-digit
    ''' characters after the fourth digit are kept, so "555-123-4567" gives "123-4".
    ''' </summary>
    Private Sub GetPhone(ByRef phoneA As String, ByRef phoneB As String)
        Dim i As Integer = 1
        Dim s As String
        For Each pp As PersonPhoneNumber In _person.PhoneNumbers
            s = ""
            Dim first3 As Integer = 0
            ' Spaces are removed first, so they are never counted or copied.
            Dim chars() As Char = pp.Phone.Replace(" ", "").Trim.ToCharArray()
            For idx As Integer = 0 To chars.Length - 1
                If Char.IsNumber(chars(idx)) Then
                    first3 = first3 + 1
                End If
                If first3 > 3 Then
                    s &= chars(idx)
                    ' Copying stops at the character that brings the digit count to seven.
                    If first3 >= 7 Then
                        Exit For
                    End If
                End If
            Next
            If s.Length > 0 Then
                s = s & " "
                s = Replace(s, "'", "''")
            End If
            ' Same slot logic as GetAddress: the first number fills phoneA, the second fills
            ' phoneB, and later numbers are ignored.
            If i = 1 Then
                phoneA = s.Trim
                i += 1
            ElseIf i = 2 Then
                phoneB = s.Trim
                Return
            End If
        Next
    End Sub

    ''' <summary>
    ''' Entering the address group highlights its focused row and clears the phone grid's highlight,
    ''' so the two groups do not both show one through these handlers.
    ''' </summary>
    Private Sub AddressGroup_Highlight(sender As Object, e As EventArgs)
        GridViewHelper.HighlightFocusedRow(GV_Address)
        GridViewHelper.UnhighlightFocusedRow(GV_Phone)
    End Sub

    Private Sub AddressGroup_Unhighlight(sender As Object, e As EventArgs)
        GridViewHelper.UnhighlightFocusedRow(GV_Address)
    End Sub

    ''' <summary>
    ''' Mirror of AddressGroup_Highlight for the phone group.
    ''' </summary>
    Private Sub PhoneGroup_Highlight(sender As Object, e As EventArgs)
        GridViewHelper.HighlightFocusedRow(GV_Phone)
        GridViewHelper.UnhighlightFocusedRow(GV_Address)
    End Sub

    Private Sub PhoneGroup_Unhighlight(sender As Object, e As EventArgs)
        GridViewHelper.UnhighlightFocusedRow(GV_Phone)
    End Sub

    ''' <summary>
    ''' Does nothing until loading has finished and a person exists. Visibility of BtnSave, set in
    ''' SetButtons, tells the existing-person mode apart from the new-person mode.
    ''' </summary>
    Private Sub CheckIsDirty()
        If _loadcompleted AndAlso _person IsNot Nothing Then
            If BtnSave.Visible Then
                BtnSave.Enabled = GetPersonEditStatus()
            Else
                ' A new person can only continue once both first and last name hold non-blank
                ' text, whatever the dirty state.
                If TxtLastName.Text.Trim.Length > 0 And TxtFirstName.Text.Trim.Length > 0 Then
                    BtnContinue.Enabled = GetPersonEditStatus()
                Else
                    BtnContinue.Enabled = False
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' Reorder and remove buttons are usable only when their list has rows; the New buttons are
    ''' never touched here.
    ''' </summary>
    Private Sub CheckRibbonButtons()
        'visible switch wont work every time so, trying this:
        If _person.Addresses.Count > 0 Then
            BtnAddressDown.Enabled = True
            BtnAddressUp.Enabled = True
            BtnAddressRemove.Enabled = True
        Else
            BtnAddressDown.Enabled = False
            BtnAddressUp.Enabled = False
            BtnAddressRemove.Enabled = False
        End If
        If _person.PhoneNumbers.Count > 0 Then
            BtnPhoneDown.Enabled = True
            BtnPhoneUp.Enabled = True
            BtnPhoneRemove.Enabled = True
        Else
            BtnPhoneDown.Enabled = False
            BtnPhoneUp.Enabled = False
            BtnPhoneRemove.Enabled = False
        End If
    End Sub

    Private Sub ClearPersonPhoto()
        ' Acts only when a picture is shown and the user confirms; the default button is No.
        If PE_Photo.Image IsNot Nothing AndAlso XtraMessageBox.Show(LookAndFeel, "Are you sure you want to remove this person's picture?", "Remove Picture", MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) = DialogResult.Yes Then
            _person.BeginEdit()
            ' The photo date is set to 1 January 1900 and the data is cleared inside one edit
            ' block, and then the button state is re-evaluated.
            _person.PhotoDate = New Date(1900, 1, 1)
            _person.PhotoData = Nothing
            _person.EndEdit()

            CheckIsDirty()
        End If
    End Sub

    ''' <summary>
    ''' Gives the eight address and phone buttons the skin's grid border colour. In DevExpress
    ''' appearances, BorderColor is applied only when UseBorderColor is True.
    ''' </summary>
    Public Sub ColorRibbons()

        BtnAddressUp.Appearance.Options.UseBorderColor = True
        BtnAddressUp.Appearance.BorderColor = SkinsHelper.GridBorder
        BtnAddressDown.Appearance.Options.UseBorderColor = True
        BtnAddressDown.Appearance.BorderColor = SkinsHelper.GridBorder
        BtnAddressNew.Appearance.Options.UseBorderColor = True
        BtnAddressNew.Appearance.BorderColor = SkinsHelper.GridBorder
        BtnAddressRemove.Appearance.Options.UseBorderColor = True
        BtnAddressRemove.Appearance.BorderColor = SkinsHelper.GridBorder

        BtnPhoneUp.Appearance.Options.UseBorderColor = True
        BtnPhoneUp.Appearance.BorderColor = SkinsHelper.GridBorder
        BtnPhoneDown.Appearance.Options.UseBorderColor = True
        BtnPhoneDown.Appearance.BorderColor = SkinsHelper.GridBorder
        BtnPhoneNew.Appearance.Options.UseBorderColor = True
        BtnPhoneNew.Appearance.BorderColor = SkinsHelper.GridBorder
        BtnPhoneRemove.Appearance.Options.UseBorderColor = True
        BtnPhoneRemove.Appearance.BorderColor = SkinsHelper.GridBorder


    End Sub

    ''' <summary>
    ''' Removes the focused address after confirmation. An AddressId of 0 only takes the row out of
    ''' the grid; any other id calls addr.Delete() first. A failure shows the error and keeps the
    ''' form open.
    ''' </summary>
    Private Sub DeleteAddress()
        If GV_Address.RowCount <= 0 Then Exit Sub

        Dim addr As PersonAddress = CType(GV_Address.GetRow(GV_Address.FocusedRowHandle), PersonAddress)
        If XtraMessageBox.Show(LookAndFeel, "This will permanently delete the selected row. Are you sure?", "Delete Address", MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) <> DialogResult.Yes Then Exit Sub
        Try
            Using New HourglassHelper
                If addr.AddressId = 0 Then
                    GV_Address.DeleteRow(GV_Address.FocusedRowHandle)
                Else
                    addr.Delete()
                    GV_Address.DeleteRow(GV_Address.FocusedRowHandle)
                End If
                CheckIsDirty()
            End Using
        Catch ex As Exception
            ExceptionForm.ShowDialog(Me, ex, "FrmPerson.DeleteAddress", "Error", "Error deleting address")
            DialogResult = Windows.Forms.DialogResult.None
        End Try
    End Sub

    ''' <summary>
    ''' Same flow as DeleteAddress for the focused phone, keyed on PhoneId, but without the
    ''' hourglass.
    ''' </summary>
    Private Sub DeleteTelephone()
        If GV_Phone.RowCount <= 0 Then Exit Sub

        'ONLY ONE SELECTION
        Dim phone As PersonPhoneNumber = CType(GV_Phone.GetRow(GV_Phone.FocusedRowHandle), PersonPhoneNumber)
        If XtraMessageBox.Show(LookAndFeel, "This will permanently delete the selected row. Are you sure?", "Delete Telephone Number", MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) <> DialogResult.Yes Then Exit Sub

        Try
            If phone.PhoneId = 0 Then
                GV_Phone.DeleteRow(GV_Phone.FocusedRowHandle)
            Else
                phone.Delete()
                GV_Phone.DeleteRow(GV_Phone.FocusedRowHandle)
            End If

            CheckIsDirty()
        Catch ex As Exception
            ExceptionForm.ShowDialog(Me, ex, "FrmPerson.DeleteTelephone", "Error", "Error deleting telephone")
            DialogResult = Windows.Forms.DialogResult.None
        End Try
    End Sub

    ''' <summary>
    ''' Commits a pending edit on the person so that Save sees it; SaveAll calls this just before
    ''' _person.Save().
    ''' </summary>
    Private Sub ForceEndEdit()
        If _person.IsInEdit Then
            _person.EndEdit()
        End If
    End Sub

    ''' <summary>
    ''' The person counts as changed when the person itself or either child collection reports
    ''' dirty.
    ''' </summary>
    Private Function GetPersonEditStatus() As Boolean
        Return (_person.IsDirty OrElse _person.Addresses.IsDirty OrElse _person.PhoneNumbers.IsDirty)
    End Function

    ''' <summary>
    ''' Wires highlight to focus-gain and mouse-enter, and unhighlight to focus-loss and
    ''' mouse-leave. This covers the group and its direct child controls only, not deeper nesting.
    ''' Each call adds handlers again.
    ''' </summary>
    Private Shared Sub HookupGroupFocus(ByVal group As DevExpress.XtraEditors.GroupControl, ByVal highlight As EventHandler, ByVal unhighlight As EventHandler)
        AddHandler group.GotFocus, highlight
        AddHandler group.MouseEnter, highlight
        AddHandler group.LostFocus, unhighlight
        AddHandler group.MouseLeave, unhighlight

        For Each c As Control In group.Controls
            AddHandler c.GotFocus, highlight
            AddHandler c.MouseEnter, highlight
            AddHandler c.LostFocus, unhighlight
            AddHandler c.MouseLeave, unhighlight
        Next
    End Sub

    Public Function IsHideConfidential() As Boolean
        Try
            Return True
        Catch ex As Exception
            Throw New System.Security.SecurityException("Unable to load ZalnevelIdentity for current user.")
        End Try
    End Function

    ''' <summary>
    ''' Returns True on the first address whose trimmed text fields and both flags all equal the
    ''' target's.
    ''' </summary>
    Public Function IsTargetDuplicateAddress(ByVal target As PersonAddress) As Boolean
        For Each pa As PersonAddress In _person.Addresses
            If pa.Address1.Trim = target.Address1.Trim AndAlso _
             pa.Address2.Trim = target.Address2.Trim AndAlso _
             pa.City.Trim = target.City.Trim AndAlso _
             pa.Region.Trim = target.Region.Trim AndAlso _
             pa.PostalCode.Trim = target.PostalCode.Trim AndAlso _
             pa.IsMailing = target.IsMailing AndAlso _
             pa.IsPrimaryPhysical = target.IsPrimaryPhysical AndAlso _
             pa.Comment.Trim = target.Comment.Trim Then
                Return True
            End If
        Next
        Return False
    End Function

    ''' <summary>
    ''' Returns True on the first number with the same trimmed area code, number and comment and the
    ''' same PhoneNumberTId.
    ''' </summary>
    Public Function IsTargetDuplicatePhone(ByVal target As PersonPhoneNumber) As Boolean
        For Each pp As PersonPhoneNumber In _person.PhoneNumbers

            If pp.AreaCode.Trim = target.AreaCode.Trim AndAlso _
             pp.PhoneNumberTId = target.PhoneNumberTId AndAlso _
             pp.Phone.Trim = target.Phone.Trim AndAlso _
             pp.Comment.Trim = target.Comment.Trim Then
                Return True
            End If
        Next
        Return False
    End Function

    ''' <summary>
    ''' All three flags are set before Close(), so they are already in place when the form starts
    ''' closing.
    ''' </summary>
    Private Sub ReconcileFrmCancel()
        _exitFlag = True
        _cancelNow = True
        _firedCancel = True
        Close()
    End Sub

    ''' <summary>
    ''' The form closes only when SaveAll succeeds; otherwise it stays open with _exitFlag False.
    ''' </summary>
    Private Sub ReconcileFrmSaveOrNoReconcile()
        _exitFlag = False
        If SaveAll() Then
            _exitFlag = True
            _cancelNow = False
            Close()
        End If
    End Sub

    ''' <summary>
    ''' Returns early when the view field is Nothing, so it can be called at any time without a null
    ''' reference.
    ''' </summary>
    Private Sub ReturnFocusToGridAddress()
        If GV_Address Is Nothing Then Exit Sub
        GV_Address.Focus()
        GV_Address.FocusedRowHandle = GV_Address.FocusedRowHandle
        Exit Sub
    End Sub

    Private Sub ReturnFocusToGridPhone()
        If GV_Phone Is Nothing Then Exit Sub
        GV_Phone.Focus()
        GV_Phone.FocusedRowHandle = GV_Phone.FocusedRowHandle
        Exit Sub
    End Sub

    ''' <summary>
    ''' Returns False without touching the flags when validation fails, and False after showing the
    ''' error when saving throws. In both cases the Finally block re-runs CheckIsDirty.
    ''' </summary>
    Private Function SaveAll() As Boolean

        Try
            If Not ValidateForm() Then Return False

            Using New HourglassHelper
                _exitFlag = False
                ' Any open edit must be ended before Save, so that its changes are included.
                ForceEndEdit()
                _person.Save()

                _exitFlag = True
                _cancelNow = False
                ' Exit Try disposes the hourglass, runs Finally and then reaches Return True
                ' below.
                Exit Try
            End Using

        Catch ex As Exception
            _exitFlag = False
            _cancelNow = False
            ExceptionForm.ShowDialog(Me, ex, "FrmPerson.SaveThePerson", "Error", "")
            ' DialogResult None keeps the form open so the user can correct the data and retry.
            DialogResult = Windows.Forms.DialogResult.None
            Return False
        Finally
            CheckIsDirty()
        End Try
        Return True
    End Function

    ''' <summary>
    ''' Binds the selected person to the form and arranges the buttons. Gender codes U, F and M map
    ''' to index 0, 1 and 2 in both the radio group and the combo; any other code leaves both
    ''' selections unchanged.
    ''' </summary>
    Private Sub SelectionComplete()
        PersonBindingSource.DataSource = _person

        If _person.Gender = "U" Then
            RG_Gender.SelectedIndex = 0
            CBE_Gender.SelectedIndex = 0
        ElseIf _person.Gender = "F" Then
            RG_Gender.SelectedIndex = 1
            CBE_Gender.SelectedIndex = 1
        ElseIf _person.Gender = "M" Then
            RG_Gender.SelectedIndex = 2
            CBE_Gender.SelectedIndex = 2
        End If
        Try
            ' Any exception from Add is swallowed, including the one WinForms raises when Image
            ' already has a binding.
            PE_Photo.DataBindings.Add(New Binding("Image", Me.Person, "PhotoAsBitmap"))
        Catch ex As Exception
        End Try
        If _person.PhotoData IsNot Nothing Then
            DE_Photo.Visible = True
            Lbl_PhotDate.Visible = True
        Else
            DE_Photo.Visible = False
            Lbl_PhotDate.Visible = False
        End If
        Grp_StartPage.Visible = True
        ' SetupGrids passes _btnKey to GridViewHelper.SetupGridControl.
        _btnKey = BtnSave

        CheckIsDirty()

        ' SetButtons below decides these visibilities again from PersonId, so a new person still
        ' ends with Cancel and Continue shown.
        BtnExit.Visible = True
        BtnSave.Visible = True
        BtnCancel.Visible = False
        BtnContinue.Visible = False

        SetButtons()
        ' Forced on after SetButtons, which had disabled it.
        BtnSave.Enabled = True

    End Sub

    ''' <summary>
    ''' A PersonId of 0 marks a new person, who gets Cancel and a disabled Continue; an existing
    ''' person gets Exit and a disabled Save. CheckIsDirty enables them later.
    ''' </summary>
    Private Sub SetButtons()
        'for new person make fake cancel button
        If _person.PersonId = 0 Then
            BtnExit.Visible = False
            BtnSave.Visible = False
            BtnSave.Enabled = False
            BtnCancel.Visible = True
            BtnContinue.Visible = True
            BtnContinue.Enabled = False
        Else
            BtnExit.Visible = True
            BtnSave.Visible = True
            BtnSave.Enabled = False
            BtnCancel.Visible = False
            BtnContinue.Visible = False
        End If

    End Sub

    ''' <summary>
    ''' Only an OK from the photo editor stores the cropped bytes with the current time. The picture
    ''' box is then refreshed directly, and the remove button follows whether data is present.
    ''' </summary>
    Private Sub SetPersonPhoto()
        Using cropForm As New FrmPhotoEditor(_person.FullNameFirstLast)
            If cropForm.ShowDialog() <> Windows.Forms.DialogResult.OK Then Return

            _person.BeginEdit()
            _person.PhotoDate = Now
            _person.PhotoData = cropForm.PGByteArray
            _person.EndEdit()


            PE_Photo.Image = _person.PhotoImage
            btnRemovePhoto.Enabled = (_person.PhotoData IsNot Nothing)
        End Using
    End Sub

    ''' <summary>
    ''' direction is -1 for up and 1 for down. It exits when no data row is focused, or when the
    ''' move would pass the first or last data row. It then swaps the SortOrder values of the
    ''' focused row and its neighbour. For example, 20 and 30 become 30 and 20.
    ''' </summary>
    Private Sub SetSortOrderAddress(ByVal direction As Integer)
        If GV_Address.FocusedRowHandle < 0 Then Exit Sub
        If direction = -1 AndAlso GV_Address.FocusedRowHandle = 0 Then Exit Sub
        If direction = 1 AndAlso GV_Address.FocusedRowHandle >= (GV_Address.DataRowCount - 1) Then Exit Sub
        Dim current As PersonAddress = CType(GV_Address.GetRow(GV_Address.FocusedRowHandle), PersonAddress)
        Dim target As PersonAddress = CType(GV_Address.GetRow(GV_Address.FocusedRowHandle + direction), PersonAddress)

        Dim sortorder As Integer = current.SortOrder
        ' The grid's data update brackets both edits, so it refreshes once after the swap rather
        ' than in between.
        GV_Address.BeginDataUpdate()
        current.BeginEdit()
        current.SortOrder = target.SortOrder
        current.EndEdit()
        target.BeginEdit()
        target.SortOrder = sortorder
        target.EndEdit()
        GV_Address.EndDataUpdate()
        CheckIsDirty()
    End Sub

    ''' <summary>
    ''' Phone counterpart of SetSortOrderAddress, with the same guards and the same swap.
    ''' </summary>
    Private Sub SetSortOrderTelephone(ByVal direction As Integer)
        If GV_Phone.FocusedRowHandle < 0 Then Exit Sub
        If direction = -1 AndAlso GV_Phone.FocusedRowHandle = 0 Then Exit Sub
        If direction = 1 AndAlso GV_Phone.FocusedRowHandle >= (GV_Phone.DataRowCount - 1) Then Exit Sub

        Dim current As PersonPhoneNumber = CType(GV_Phone.GetRow(GV_Phone.FocusedRowHandle), PersonPhoneNumber)
        Dim target As PersonPhoneNumber = CType(GV_Phone.GetRow(GV_Phone.FocusedRowHandle + direction), PersonPhoneNumber)

        Dim sortorder As Integer = current.SortOrder
        GV_Phone.BeginDataUpdate()
        current.BeginEdit()
        current.SortOrder = target.SortOrder
        current.EndEdit()
        target.BeginEdit()
        target.SortOrder = sortorder
        target.EndEdit()
        GV_Phone.EndDataUpdate()
        CheckIsDirty()
    End Sub

    ''' <summary>
    ''' Both grids report edits to CheckIsDirty through GridViewHelper. GroupControl1 gets the
    ''' address highlight handlers and GroupControl2 the phone ones.
    ''' </summary>
    Private Sub SetupGrids()
        GridViewHelper.SetupGridControl(GC_Address, AddressOf CheckIsDirty, _btnKey)
        GridViewHelper.SetupGridControl(GC_Phone, AddressOf CheckIsDirty, _btnKey)

        ' Only the address rows are made 50 pixels tall; phone rows keep the default height.
        GV_Address.RowHeight = 50
        GV_Address.VertScrollVisibility = DevExpress.XtraGrid.Views.Base.ScrollVisibility.Always
        GV_Address.OptionsCustomization.AllowColumnResizing = True
        GV_Address.FocusRectStyle = DevExpress.XtraGrid.Views.Grid.DrawFocusRectStyle.RowFocus
        GV_Address.OptionsView.ShowIndicator = False
        GV_Address.OptionsView.ShowColumnHeaders = False

        GV_Phone.VertScrollVisibility = DevExpress.XtraGrid.Views.Base.ScrollVisibility.Always
        GV_Phone.OptionsCustomization.AllowColumnResizing = True
        GV_Phone.FocusRectStyle = DevExpress.XtraGrid.Views.Grid.DrawFocusRectStyle.RowFocus
        GV_Phone.OptionsView.ShowIndicator = False
        GV_Phone.OptionsView.ShowColumnHeaders = False

        HookupGroupFocus(GroupControl1, AddressOf AddressGroup_Highlight, AddressOf AddressGroup_Unhighlight)
        HookupGroupFocus(GroupControl2, AddressOf PhoneGroup_Highlight, AddressOf PhoneGroup_Unhighlight)

    End Sub

End Class
End Namespace
