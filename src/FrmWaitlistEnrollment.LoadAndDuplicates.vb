' Sets up the waitlist enrollment form and handles merging waitlisted children and their
' parent/guardians with existing people. The constructor stores the school, sponsors and children,
' and keeps snapshots for cancelling. The Load handler then fills lookups, accounts, classrooms
' and sponsors before binding the children grid. Three double-click handlers read candidate
' matches from _searchResultsDictionary and let the user pick one. A pick is recorded in
' _originals, the row's PersonId is set, and the row is tracked in _replacedRowList or
' _replaceSponsers. Double-clicking a row that is already merged routes to a cancel routine
' instead.
Imports System.ComponentModel
Imports TelmeTia.Support
Imports TelmeTia.Support.Forms
Imports TelmeTia.Support.UI
Partial Friend NotInheritable Class FrmWaitlistEnrollment
    Inherits DevExpress.XtraEditors.XtraForm

    ''' <summary>
    ''' Filled in the constructor from the same childrenList that becomes _waitlistChildren, so it
    ''' holds the children exactly as passed in.
    ''' </summary>
    Private _originalWaitlistChildren As List(Of WaitlistChild) = New List(Of WaitlistChild)
    Private _phoneTypeList As New List(Of TypesTable)
    Private _enrollStatusList As New BindingList(Of LUEClassIntegerKey)
    Private _classroomList As New BindingList(Of LUEClassIntegerKey)
    Private _genderList As New List(Of Gender)

    ''' <summary>
    ''' Grid row handles of children merged with an existing person, appended by the child duplicate
    ''' handler.
    ''' </summary>
    Private _replacedRowList As List(Of Integer) = New List(Of Integer)
    ''' <summary>
    ''' Sponsor numbers that were merged: 1 for the primary Parent/Guardian, 2 for the additional
    ''' one. The Contains checks keep each number in the list at most once.
    ''' </summary>
    Private _replaceSponsers As List(Of Integer) = New List(Of Integer)

    Public ReadOnly Property LogTypeID As Integer
        Get
            Return _logTypeID
        End Get
    End Property
    ''' <summary>
    ''' The user ID is stored before InitializeComponent and everything else after it. Any exception
    ''' is rethrown unchanged, so a failed construction reaches the caller rather than being shown
    ''' here.
    ''' </summary>
    Public Sub New(schoolID As Integer, zalnevelUserID As Integer, sponsor As Person, childrenList As List(Of WaitlistChild), childRelID As Integer, secondarySponsor As Person, logTypeID As Integer, ByRef parentForm As FrmWaitListSchoolMaintenance)
        Try
            _zalnevelUserID = zalnevelUserID

            Call InitializeComponent()

            _originalSchoolID = schoolID
            _sponsor = sponsor
            _waitlistChildren = childrenList

            'Copy the original class information to support cancel
            For Each C As WaitlistChild In childrenList

                _originalWaitlistChildren.Add(C)
            Next

            _childRelID = childRelID

            ' The school is loaded now so that the Load handler can put its SchoolName into
            ' lblInfo.
            _originalSchool = New School With {.SchoolId = _originalSchoolID}

            Call _originalSchool.Load()

            _secondarySponsor = secondarySponsor
            ' Clone is called on the primary sponsor without a check, so sponsor must not be
            ' Nothing. The secondary sponsor is optional and is cloned only when given.
            _originalSponsor = CType(_sponsor.Clone, Person)
            If secondarySponsor IsNot Nothing Then

                _originalSecondarySponsor = CType(_secondarySponsor.Clone, Person)
            End If

            _logTypeID = logTypeID
            _parentFrm = parentForm
        Catch ex As Exception
            Throw
        End Try
    End Sub


    ''' <summary>
    ''' Order matters here: the person search and general setup run first, then the accounts are
    ''' loaded before the combo is reset, and classrooms and sponsors come before the children grid
    ''' is bound. Any failure shows the error and closes the form.
    ''' </summary>
    Private Sub FrmWaitlistEnrollment_Load(sender As Object, e As EventArgs) Handles Me.Load
        DDBtnAddChild.Visible = False
        Try
            ' The Using block disposes the helper when setup ends, whether it finishes normally or
            ' throws into the Catch.
            Using New HourglassHelper
                FormHelper.SetupFormHelp(Me, False)

                lblInfo.BackColor = SkinsHelper.ToolTipBackColor
                lblInfo.Appearance.BorderColor = SkinsHelper.GridBorder

                lblInfo.Text = _originalSchool.SchoolName
                LblPayor.Text = ""

                Call DoPersonSearch()
                Call GeneralSetup()

                Call LoadAccount(_originalSchoolID)
                Call AccountComboReset()


                CBE_PrimaryImport.Checked = True


                Call LoadClassrooms()
                Call SetupSponsors()
                GCChildren.DataSource = _waitlistChildren


                ' Wires the selection column header to a check-all box through three callbacks.
                ' The selection count it affects then decides which buttons are enabled.
                Call GridViewHelper.SetupCheckAllGridColumnHeader(colIsSelected, AddressOf ToggleAll, AddressOf IsAllChecked, AddressOf CheckItem)
                Call SetButtonsBasedOnSelectedCount()
                TabControl.SelectedTabPage = TabPageChild
                CBE1stMakePayor.Checked = True
            End Using
        Catch ex As Exception
            ' The format string uses {0} twice, so two line breaks put a blank line before the
            ' error message.
            Call ExceptionForm.ShowDialog(Me, ex, NameOf(FrmWaitlistEnrollment_Load), "Error Loading Screen", String.Format("Closing Screen due to error loading.{0}{0}Error Message: {1}", vbCrLf, ex.Message))


            Call Me.Close()
        End Try
    End Sub

    Private Sub BtnBack_Click(sender As Object, e As EventArgs) Handles BtnBack.Click
        ' Compares tab names case-insensitively. Back does anything only from the account tab,
        ' where it returns to the child tab.
        If String.Compare(TabControl.SelectedTabPage.Name, TabPageAccount.Name, True) = 0 Then

            TabControl.SelectedTabPage = TabPageChild
        End If


    End Sub


    ''' <summary>
    ''' A PossibleDuplicate of 0 means the child is not flagged. A value of 2 means it is already
    ''' merged, and any other nonzero value opens the picker. Candidates are looked up by the
    ''' child's WaitListID as text.
    ''' </summary>
    Private Sub CE_ChildPossibleDuplicate_DoubleClick(sender As Object, e As EventArgs) Handles CE_ChildPossibleDuplicate.DoubleClick


        Try

            Dim child As WaitlistChild = CType(GVChildren.GetFocusedRow, WaitlistChild)


            If child Is Nothing Then Return
            If child.PossibleDuplicate = 0 Then Return

            Dim duplicateList As BindingList(Of Person)

            If _searchResultsDictionary.ContainsKey(child.WaitListID.ToString) Then

                duplicateList = _searchResultsDictionary(child.WaitListID.ToString)
            Else
                Return

            End If


            If duplicateList Is Nothing OrElse duplicateList.Count = 0 Then Return


            ' For example, a child flagged 1 opens the picker, and a confirmed pick sets it to 2.
            ' Double-clicking the same child again then cancels the merge instead of reopening the
            ' picker.
            If child.PossibleDuplicate = 2 Then
                CancelMergeOrCancelAddNewPerson()
                Exit Sub
            End If

            Using FrmPersonsDuplicates = New FrmPersonsDuplicates(duplicateList)
                FrmPersonsDuplicates.ShowDialog(Me)
                ' Closing the picker without a choice, or choosing a person whose PersonId is zero
                ' or less, leaves the child unchanged.
                If FrmPersonsDuplicates.SelectedPerson Is Nothing OrElse _
                       FrmPersonsDuplicates.SelectedPerson.PersonId <= 0 Then Exit Sub
                Dim stringToShow As String = String.Format("Would you like to merge the child {0} with the existing person {1}?{2}This will update the existing person with any new information, when you complete the enrollment process.", child.FullnameFirstLast, FrmPersonsDuplicates.SelectedPerson.FullNameFirstLast, Environment.NewLine)

                If ConfirmationMessageBox(stringToShow, "Merge Child") = DialogResult.No Then
                    Exit Sub
                End If


                ' _originals is created on first use. Because Add throws when the key already
                ' exists, a second merge under the same key ends in the Catch below.
                If _originals Is Nothing Then

                    _originals = New Dictionary(Of String, String) From {
                        {child.WaitListID.ToString, FrmPersonsDuplicates.SelectedPerson.FullNameFirstLast}
                    }
                Else
                    _originals.Add(child.WaitListID.ToString, FrmPersonsDuplicates.SelectedPerson.FullNameFirstLast)
                End If

                ' The chosen PersonId, the merged flag 2 and the focused row handle are recorded
                ' together. UpdateCurrentRow then pushes the edited row back to the grid.
                child.PersonId = FrmPersonsDuplicates.SelectedPerson.PersonId
                child.PossibleDuplicate = 2
                _replacedRowList.Add(GVChildren.FocusedRowHandle)
                GVChildren.UpdateCurrentRow()
            End Using
        Catch ex As Exception
            ExceptionForm.ShowDialog(Me, ex, NameOf(FrmWaitlistEnrollment) & ".checkEditt_IsDup", "Error", "")
        End Try
    End Sub
    ''' <summary>
    ''' PossibleDuplicate is a Boolean for sponsors, so there is no merged state stored in it. A
    ''' nonzero PersonId is what marks the additional Parent/Guardian as already merged and sends
    ''' the double-click to CancelMergeSponsors.
    ''' </summary>
    Private Sub CE_Sponsor2_PossibleDuplicate_DoubleClick(sender As Object, e As EventArgs) Handles CE_Sponsor2_PossibleDuplicate.DoubleClick


        Try

            Dim sponsor As Person = CType(GVSecondSponsor.GetFocusedRow, Person)


            If sponsor Is Nothing Then Return
            If sponsor.PossibleDuplicate = False Then Return

            Dim duplicateList As BindingList(Of Person)

            ' Candidates for the additional Parent/Guardian are stored under the key "S2".
            If _searchResultsDictionary.ContainsKey("S2") Then

                duplicateList = _searchResultsDictionary("S2")
            Else
                Return

            End If


            If duplicateList Is Nothing OrElse duplicateList.Count = 0 Then Return


            If sponsor.PersonId <> 0 Then
                CancelMergeSponsors()
                Exit Sub
            End If

            Using FrmPersonsDuplicates = New FrmPersonsDuplicates(duplicateList)

                FrmPersonsDuplicates.ShowDialog(Me)

                If FrmPersonsDuplicates.SelectedPerson Is Nothing OrElse _
                       FrmPersonsDuplicates.SelectedPerson.PersonId <= 0 Then Exit Sub

                ' The name in the prompt comes from _secondarySponsor, not from the focused grid
                ' row.
                Dim stringToShow As String = String.Format("Would you like to merge the Additional Parent/Guardian {0} with the existing person {1}?{2}This will update the existing person with any new information when you complete the enrollment process.", _secondarySponsor.FullNameFirstLast, FrmPersonsDuplicates.SelectedPerson.FullNameFirstLast, Environment.NewLine)

                If ConfirmationMessageBox(stringToShow, "Merge Additional Parent/Guardian") = DialogResult.No Then Exit Sub

                If _originals Is Nothing Then

                    _originals = New Dictionary(Of String, String) From {
                        {"Sponsor2", FrmPersonsDuplicates.SelectedPerson.FullNameFirstLast}
                    }
                Else
                    ' The chosen person's name is kept under "Sponsor2", separate from the child
                    ' and primary sponsor entries.
                    _originals.Add("Sponsor2", FrmPersonsDuplicates.SelectedPerson.FullNameFirstLast)
                End If


                sponsor.PersonId = FrmPersonsDuplicates.SelectedPerson.PersonId


                If _replaceSponsers.Contains(2) = False Then _replaceSponsers.Add(2)

                GVSecondSponsor.UpdateCurrentRow()

            End Using


        Catch ex As Exception
            ExceptionForm.ShowDialog(Me, ex, NameOf(FrmWaitlistEnrollment) & "." & NameOf(CE_Sponsor2_PossibleDuplicate_DoubleClick), "Error", "")
        End Try
    End Sub

    ''' <summary>
    ''' Mirrors the additional sponsor handler, using "S" for the search results, "Sponsor1" in
    ''' _originals and 1 in _replaceSponsers.
    ''' </summary>
    Private Sub CE_SponsorPossibleDuplicate_DoubleClick(sender As Object, e As EventArgs) Handles CE_SponsorPossibleDuplicate.DoubleClick
        Try
            Dim sponsor As Person = CType(GVSponsor.GetFocusedRow, Person)
            If sponsor Is Nothing Then Return
            If sponsor.PossibleDuplicate = False Then Return

            'Get the list that will be shown on the screen...
            'figure out what list we are working with and get it
            Dim duplicateList As BindingList(Of Person)
            If _searchResultsDictionary.ContainsKey("S") Then

                duplicateList = _searchResultsDictionary("S")
            Else
                Return

            End If

            'Only show the screen if there is something in the list.
            If duplicateList Is Nothing OrElse duplicateList.Count = 0 Then Return

            If sponsor.PersonId <> 0 Then
                ' Both sponsor handlers call the same CancelMergeSponsors with no argument saying
                ' which sponsor was clicked.
                CancelMergeSponsors(): Exit Sub
            End If

            Using FrmPersonsDuplicates = New FrmPersonsDuplicates(duplicateList)

                FrmPersonsDuplicates.ShowDialog(Me)

                If FrmPersonsDuplicates.SelectedPerson Is Nothing OrElse
                       FrmPersonsDuplicates.SelectedPerson.PersonId <= 0 Then Exit Sub

                Dim stringToShow As String = String.Format("Would you like to merge the Parent/Guardian {0} with the existing person {1}?{2}This will update the existing person with any new information when you complete the enrollment process.", _sponsor.FullNameFirstLast, FrmPersonsDuplicates.SelectedPerson.FullNameFirstLast, Environment.NewLine)

                If ConfirmationMessageBox(stringToShow, "Merge Parent/Guardian") = DialogResult.No Then Exit Sub

                'Copy all of the original values in
                If _originals Is Nothing Then

                    _originals = New Dictionary(Of String, String) From {
                        {"Sponsor1", FrmPersonsDuplicates.SelectedPerson.FullNameFirstLast}
                    }
                Else
                    _originals.Add("Sponsor1", FrmPersonsDuplicates.SelectedPerson.FullNameFirstLast)
                End If

                sponsor.PersonId = FrmPersonsDuplicates.SelectedPerson.PersonId


                If _replaceSponsers.Contains(1) = False Then _replaceSponsers.Add(1)

                GVSponsor.UpdateCurrentRow()

            End Using
        Catch ex As Exception

            ExceptionForm.ShowDialog(Me, ex, NameOf(FrmWaitlistEnrollment) & ".checkEditt_IsDup", "Error", "")
        End Try
    End Sub


    ''' <summary>
    ''' The payor check boxes are saved before AccountComboReset and restored after it, so resetting
    ''' the account combo does not lose the user's payor choices.
    ''' </summary>
    Private Sub ChkHiddenAccounts_CheckedChanged(sender As Object, e As EventArgs) Handles ChkHiddenAccounts.CheckedChanged

        Dim isPayor As Boolean = Me.CBE1stMakePayor.Checked
        Dim isSecondPayor As Boolean = Me.CBESecondMakePayor.Checked

        Call AccountComboReset()
        CBEAccountKey.Focus()

        CBE1stMakePayor.Checked = isPayor
        CBESecondMakePayor.Checked = isSecondPayor

    End Sub

End Class
