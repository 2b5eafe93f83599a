' Manages the sponsor (parent/guardian) and child-selection steps of the waitlist enrollment form.
' The merge, replace-with-existing and replace-with-new actions act on whichever sponsor tab is
' selected. Each one rebinds that tab's one-row grid to the changed Person and records 1 (primary)
' or 2 (additional) in _replaceSponsers. The RowStyle handlers read that list to highlight the row
' and swap the duplicate-flag picture, and CancelMergeSponsors restores a clone of the stored
' original and removes the entry. Child check changes flow into SetButtonsBasedOnSelectedCount,
' which sets the wizard buttons for the current tab and refreshes the enrollee labels.
' ValidateEnrollment compares selected existing children with their latest stored enrollment.
Imports System.ComponentModel
Imports DevExpress.Utils
Imports DevExpress.XtraBars
Imports DevExpress.XtraEditors
Imports DevExpress.XtraEditors.Repository
Imports DevExpress.XtraGrid.Views.Base
Imports DevExpress.XtraGrid.Views.Grid
Imports DevExpress.XtraGrid.Views.Grid.ViewInfo
Imports TelmeTia.Support
Imports TelmeTia.Support.AR
Imports TelmeTia.Support.AR.Collections
Imports TelmeTia.Support.Forms
Imports TelmeTia.Support.UI

Partial Friend NotInheritable Class FrmWaitlistEnrollment
   Inherits XtraForm

   ''' <summary>
   ''' Undoes a merge or replace on the active sponsor tab by rebinding a clone of the stored
   ''' original, not the stored original itself. It does nothing when the primary grid is empty or
   ''' the user answers No.
   ''' </summary>
   Private Sub CancelMergeSponsors()
      ' The guard always checks the primary sponsor grid, even when the Additional Parent/Guardian
      ' tab is active.
      If GVSponsor IsNot Nothing AndAlso GVSponsor.RowCount <> 0 Then
         Try
            Dim msg As String
            ' The tab is chosen by a case-insensitive name match. Any tab other than the primary
            ' sponsor tab is treated as the additional sponsor.
            If String.Compare(TabControlSponsors.SelectedTabPage.Name, TabPrimarySponsor.Name, True) = 0 Then
               msg = "Are you sure you want to cancel and reset to the original Parent/Guardian?"
               If ConfirmationMessageBox(msg, "Cancel Merge or Replace") = DialogResult.No Then
                  Return
               End If
               _sponsor = CType(_originalSponsor.Clone(), Person)
               Dim sponsors As New List(Of Person)
               sponsors.Add(_sponsor)
               ' The grid is bound to a new one-item list, so it shows the restored object in
               ' place of the merged or replaced one.
               GC_Sponsor.DataSource = sponsors
               ' 1 is the primary sponsor's marker. Removing it makes GVSponsor_RowStyle go back
               ' to the original colours and the warning picture. The add paths never insert a
               ' duplicate 1, so one RemoveAt clears it.
               If _replaceSponsers.Contains(1) Then
                  _replaceSponsers.RemoveAt(_replaceSponsers.IndexOf(1))
               End If
               ' Re-expands the focused master row after rebinding, so the sponsor's detail stays
               ' in view.
               GVSponsor.ExpandMasterRow(GVSponsor.FocusedRowHandle)
               GVSponsor.Focus()
            Else
               msg = "Are you sure you want to cancel and reset to the original Additional Parent/Guardian?"
               If ConfirmationMessageBox(msg, "Cancel Merge or Replace") = DialogResult.No Then
                  Return
               End If
               _secondarySponsor = CType(_originalSecondarySponsor.Clone(), Person)
               Dim sponsors As New List(Of Person)
               sponsors.Add(_secondarySponsor)
               GC_SecondSponsor.DataSource = sponsors
               ' 2 is the additional sponsor's marker, read by GVSecondSponsor_RowStyle.
               If _replaceSponsers.Contains(2) Then
                  _replaceSponsers.RemoveAt(_replaceSponsers.IndexOf(2))
               End If
               GVSecondSponsor.ExpandMasterRow(GVSecondSponsor.FocusedRowHandle)
               GVSecondSponsor.Focus()
            End If

         Catch ex As Exception
            ExceptionForm.ShowDialog(Me, ex, "CancelMergeSponsors", "Error", "")
         End Try
      End If
   End Sub


   ''' <summary>
   ''' Merge keeps the current sponsor object and the data entered on it, but points its PersonId at
   ''' the person picked in the search and sets Merging. Replace, by contrast, swaps in the found
   ''' object itself. The original is kept separately, so CancelMergeSponsors can still undo the
   ''' merge.
   ''' </summary>
   Private Sub BtnSearchMergeSponsor_ItemClick(sender As Object, e As ItemClickEventArgs) Handles BtnSearchMergeSponsor.ItemClick
      If GVSponsor IsNot Nothing AndAlso GVSponsor.RowCount <> 0 Then
         Try
            ' The search dialog's result is read after ShowDialog returns and before Using
            ' disposes the form. A cancelled search or no chosen person leaves everything
            ' unchanged.
            Using personSearch = New FrmPersonSearch(_originalSchool, True)
               personSearch.ShowDialog(Me)
               If Not personSearch.Cancel AndAlso personSearch.Person IsNot Nothing Then
                  Dim msg As String
                  If String.Compare(TabControlSponsors.SelectedTabPage.Name, TabPrimarySponsor.Name, True) = 0 Then
                     msg = String.Format("Would you like to merge the Parent/Guardian {0} with the existing person {1}?{2}This will update the existing person with any new information when you complete the enrollment process.", _sponsor.FullNameFirstLast, personSearch.Person.FullNameFirstLast, Environment.NewLine)
                     If ConfirmationMessageBox(msg, "Merge Parent/Guardian") = DialogResult.No Then
                        Return
                     End If
                     ' Only the id and flag change here. Per the confirmation text, the existing
                     ' person is updated with the entered information when enrollment completes.
                     _sponsor.PersonId = personSearch.Person.PersonId
                     _sponsor.Merging = True
                     Dim sponsors As New List(Of Person)
                     sponsors.Add(_sponsor)
                     ' The Contains check keeps marker 1 unique in the list, which the single
                     ' RemoveAt in CancelMergeSponsors relies on.
                     If Not _replaceSponsers.Contains(1) Then
                        _replaceSponsers.Add(1)
                     End If
                     GC_Sponsor.DataSource = sponsors
                     GVSponsor.ExpandMasterRow(GVSponsor.FocusedRowHandle)
                     GVSponsor.Focus()
                  Else
                     msg = String.Format("Would you like to merge the Additional Parent/Guardian {0} with the existing person {1}?{2}This will update the existing person with any new information when you complete the enrollment process.", _secondarySponsor.FullNameFirstLast, personSearch.Person.FullNameFirstLast, Environment.NewLine)
                     If ConfirmationMessageBox(msg, "Merge Additional Parent/Guradian") = DialogResult.No Then
                        Return
                     End If
                     _secondarySponsor.PersonId = personSearch.Person.PersonId
                     _secondarySponsor.Merging = True
                     Dim sponsors As New List(Of Person)
                     sponsors.Add(_secondarySponsor)
                     If Not _replaceSponsers.Contains(2) Then
                        _replaceSponsers.Add(2)
                     End If
                     GC_SecondSponsor.DataSource = sponsors
                     GVSecondSponsor.ExpandMasterRow(GVSecondSponsor.FocusedRowHandle)
                     GVSecondSponsor.Focus()
                  End If
               End If
            End Using

         Catch ex As Exception
            ExceptionForm.ShowDialog(Me, ex, "BtnSearchMergeSponsor_ItemClick", "Error", "")
         End Try
      End If
   End Sub

   ''' <summary>
   ''' Both drop-down buttons' own click runs replace-with-existing. The active tab, not the clicked
   ''' button, picks the sponsor, and the target handler never reads sender or e, so Nothing is
   ''' passed.
   ''' </summary>
   Private Sub DDBtnSponsor_Click(sender As Object, e As EventArgs) Handles DDBtnChangeSponsor.Click, DDBtnChangeSecondSponsor.Click
      BarBtnReplaceExistingSponsor_ItemClick(Nothing, Nothing)
   End Sub


   ''' <summary>
   ''' The found Person object itself becomes the bound sponsor, so later grid edits apply to that
   ''' instance. The original stays in _originalSponsor or _originalSecondarySponsor for cancelling.
   ''' </summary>
   Private Sub BarBtnReplaceExistingSponsor_ItemClick(sender As Object, e As ItemClickEventArgs) Handles BarBtnReplaceExistingSponsor.ItemClick
      If GVSponsor IsNot Nothing AndAlso GVSponsor.RowCount <> 0 Then
         Try
            Using personSearch = New FrmPersonSearch(_originalSchool, True)
               personSearch.ShowDialog(Me)
               If Not personSearch.Cancel AndAlso personSearch.Person IsNot Nothing Then
                  Dim msg As String
                  If String.Compare(TabControlSponsors.SelectedTabPage.Name, TabPrimarySponsor.Name, True) = 0 Then
                     msg = String.Format("Are you sure you want to replace the Parent/Guardian named {0} with the existing person named {1}?", _sponsor.FullNameFirstLast, personSearch.Person.FullNameFirstLast)
                     If ConfirmationMessageBox(msg, "Replace Parent/Guardian") = DialogResult.No Then
                        Return
                     End If
                     ' The assignment does not touch _originalSponsor, so a later cancel restores
                     ' the sponsor shown before any replace.
                     _sponsor = personSearch.Person
                     Dim sponsors As New List(Of Person)
                     sponsors.Add(_sponsor)
                     If Not _replaceSponsers.Contains(1) Then
                        _replaceSponsers.Add(1)
                     End If
                     GC_Sponsor.DataSource = sponsors
                     GVSponsor.ExpandMasterRow(GVSponsor.FocusedRowHandle)
                     GVSponsor.Focus()
                  Else
                     msg = String.Format("Are you sure you want to replace the Additional Parent/Guardian named {0} with the existing person named {1}?", _secondarySponsor.FullNameFirstLast, personSearch.Person.FullNameFirstLast)
                     If ConfirmationMessageBox(msg, "Replace Additional Parent/Guardian") = DialogResult.No Then
                        Return
                     End If
                     _secondarySponsor = personSearch.Person
                     Dim sponsors As New List(Of Person)
                     sponsors.Add(_secondarySponsor)
                     If Not _replaceSponsers.Contains(2) Then
                        _replaceSponsers.Add(2)
                     End If
                     GC_SecondSponsor.DataSource = sponsors
                     GVSecondSponsor.ExpandMasterRow(GVSecondSponsor.FocusedRowHandle)
                     GVSecondSponsor.Focus()
                  End If
               End If
            End Using

         Catch ex As Exception
            ExceptionForm.ShowDialog(Me, ex, "BarBtnReplaceExistingSponsor_ItemClick", "Error", "")
         End Try
      End If
   End Sub

   ''' <summary>
   ''' Replaces the active tab's sponsor with a person entered in FrmPerson. The new person is
   ''' accepted only when it has a positive PersonId and the form was not cancelled.
   ''' </summary>
   Private Sub BarBtnReplaceWithNewSponsor_ItemClick(sender As Object, e As ItemClickEventArgs) Handles BarBtnReplaceWithNewSponsor.ItemClick
      If GVSponsor IsNot Nothing AndAlso GVSponsor.RowCount <> 0 Then
         Try
            Using personForm = New FrmPerson(_originalSchool)
               personForm.ShowDialog(Me)
               ' And (not AndAlso) evaluates both sides, so personForm.Person is read even when
               ' the form was cancelled. For example, a cancelled form whose person has PersonId 0
               ' fails the first test and nothing changes.
               If personForm.Person.PersonId > 0 And Not personForm.Cancel Then
                  Dim msg As String
                  If String.Compare(TabControlSponsors.SelectedTabPage.Name, TabPrimarySponsor.Name, True) = 0 Then
                     msg = String.Format("Are you sure you want to replace the Parent/Guardian named {0} with the new person named {1}?", _sponsor.FullNameFirstLast, personForm.Person.FullNameFirstLast)
                     If ConfirmationMessageBox(msg, "Replace Parent/Guardian") = DialogResult.No Then
                        Return
                     End If
                     _sponsor = personForm.Person
                     Dim sponsors As New List(Of Person)
                     sponsors.Add(_sponsor)
                     If Not _replaceSponsers.Contains(1) Then
                        _replaceSponsers.Add(1)
                     End If
                     GC_Sponsor.DataSource = sponsors
                     GVSponsor.ExpandMasterRow(GVSponsor.FocusedRowHandle)
                     GVSponsor.Focus()
                  Else
                     msg = String.Format("Are you sure you want to replace the Additional Parent/Guardian named {0} with the new person named {1}?", _secondarySponsor.FullNameFirstLast, personForm.Person.FullNameFirstLast)
                     If ConfirmationMessageBox(msg, "Replace Additional Parent/Guardian") = DialogResult.No Then
                        Return
                     End If
                     _secondarySponsor = personForm.Person
                     Dim sponsors As New List(Of Person)
                     sponsors.Add(_secondarySponsor)
                     If Not _replaceSponsers.Contains(2) Then
                        _replaceSponsers.Add(2)
                     End If
                     GC_SecondSponsor.DataSource = sponsors
                     GVSecondSponsor.ExpandMasterRow(GVSecondSponsor.FocusedRowHandle)
                     GVSecondSponsor.Focus()
                  End If
               End If
            End Using
         Catch ex As Exception
            ExceptionForm.ShowDialog(Me, ex, "BarBtnReplaceWithNewSponsor_ItemClick", "Error", "")
         End Try
      End If
   End Sub


   ''' <summary>
   ''' F4 opens the drop-down menu from the keyboard. PreviewKeyDown is used so the key is seen
   ''' while the button has focus.
   ''' </summary>
   Private Sub DDBtnChangeSponsor_PreviewKeyDown(ByVal sender As Object, ByVal e As PreviewKeyDownEventArgs) Handles DDBtnChangeSponsor.PreviewKeyDown
      If e.KeyCode = Keys.F4 Then
         DDBtnChangeSponsor.ShowDropDown()
      End If
   End Sub

   Private Sub DDBtnChangeSecondSponsor_PreviewKeyDown(ByVal sender As Object, ByVal e As PreviewKeyDownEventArgs) Handles DDBtnChangeSecondSponsor.PreviewKeyDown
      If e.KeyCode = Keys.F4 Then
         DDBtnChangeSecondSponsor.ShowDropDown()
      End If
   End Sub

   ''' <summary>
   ''' The default button is No (Button2), so pressing Enter declines. Callers only test for No, and
   ''' every other result continues.
   ''' </summary>
   Private Function ConfirmationMessageBox(ByVal msg As String, ByVal title As String) As DialogResult
      Return XtraMessageBox.Show(LookAndFeel, msg, title, MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2)
   End Function

   ''' <summary>
   ''' Joins the selected children's names into the label and chooses singular or plural wording.
   ''' For example, Ann and Ben selected give "Ann, Ben, ", then "Ann, Ben", and "Children". With
   ''' none selected the label is empty and "Child" is used.
   ''' </summary>
   Private Sub UpdateLblChildrenToEnroll()
      Dim strEnrollee As String = ""
      Dim iCount As Integer = 0
      For Each wlChild As WaitlistChild In _waitlistChildren
         If wlChild.IsSelected Then
            strEnrollee = strEnrollee + wlChild.FullnameFirstLast + ", "
            iCount = iCount + 1
         End If
      Next
      ' Trim must come first to drop the trailing space, otherwise TrimEnd would not reach the
      ' final comma.
      strEnrollee = strEnrollee.Trim.TrimEnd(","c)
      LblChildrenToEnroll.Text = strEnrollee
      Dim sChild As String = "Child"
      If iCount > 1 Then
         sChild = "Children"
      End If
      LblAcctRelationship.Text = String.Format("Existing Payer's Relationship to {0}", sChild)
      LblSponsorPayerRelationship.Text = String.Format("Relationship to {0}", sChild)
      ' The additional sponsor's relationship label always copies the primary sponsor's wording.
      LblSecondSponsorPayerRelationship.Text = LblSponsorPayerRelationship.Text
   End Sub

   ''' <summary>
   ''' Sets every child's flag in _waitlistChildren, but takes the selected count from the grid's
   ''' DataRowCount, not from the list's count. It then refreshes the buttons, which enable Next
   ''' when the count is above zero.
   ''' </summary>
   Private Sub ToggleAll(ByVal checked As Boolean)
      For Each wlChild As WaitlistChild In _waitlistChildren
         wlChild.IsSelected = checked
      Next
      If checked Then
         _selectedTotal = GVChildren.DataRowCount
      Else
         _selectedTotal = 0
      End If
      SetButtonsBasedOnSelectedCount()
   End Sub

   ''' <summary>
   ''' Refreshes the buttons as a side effect, then reports all checked when the grid's data-row
   ''' count equals _selectedTotal. Zero rows with zero selected counts as all checked.
   ''' </summary>
   Private Function IsAllChecked() As Boolean
      SetButtonsBasedOnSelectedCount()
      Return GVChildren.DataRowCount = _selectedTotal
   End Function

   ''' <summary>
   ''' Expects a focused row that is a WaitlistChild. Only that child's flag changes; _selectedTotal
   ''' is not touched here.
   ''' </summary>
   Private Sub CheckItem(ByVal checked As Boolean)
      Dim wlc As WaitlistChild
      wlc = CType(GVChildren.GetFocusedRow(), WaitlistChild)
      wlc.IsSelected = checked
      SetButtonsBasedOnSelectedCount()
   End Sub

   ''' <summary>
   ''' DoEvents lets pending window messages run before the buttons are set. On the child tab, Back
   ''' is hidden and Next is enabled only when _selectedTotal &gt; 0. On the account tab, Next is
   ''' hidden and Back is shown. Other tabs leave the buttons unchanged.
   ''' </summary>
   Private Sub SetButtonsBasedOnSelectedCount()
      Application.DoEvents()
      If String.Compare(TabControl.SelectedTabPage.Name, TabPageChild.Name, True) = 0 Then
         BtnBack.Visible = False
         BtnNext.Visible = True
         BtnNext.Enabled = (_selectedTotal > 0)
         UpdateLblChildrenToEnroll()
      ElseIf String.Compare(TabControl.SelectedTabPage.Name, TabPageAccount.Name, True) = 0 Then
         BtnNext.Visible = False
         BtnBack.Visible = True
      End If
   End Sub

   ''' <summary>
   ''' Linear search of _enrollStatusList by key. An unknown status gives an empty string, so the
   ''' error text then shows no status name.
   ''' </summary>
   Private Function GetEnrollmentStatusString(ByVal enrollmentStatus As Integer) As String
      For Each statusItem As LUEClassIntegerKey In _enrollStatusList
         If statusItem.Key = enrollmentStatus Then
            Return statusItem.Description
         End If
      Next
      Return ""
   End Function

   ''' <summary>
   ''' Checks each selected child who already has a person record and a chosen status above 0
   ''' against that child's latest enrollment at _originalSchoolID. All problems are collected into
   ''' one message box, and the method returns False if any were found.
   ''' </summary>
   Private Function ValidateEnrollment() As Boolean
      Dim sb As New System.Text.StringBuilder()
      sb.Append("Enrollment Status Errors")
      sb.Append(Environment.NewLine)
      Dim errorsFound = False

      For Each wChild In _waitlistChildren
         If wChild.PersonId > 0 Then
            If (wChild.EnrollmentStatus > 0) AndAlso wChild.IsSelected Then
               ' A ChildSchoolId of 0 means the child has no record at this school, so there is
               ' nothing to compare and the child passes.
               Dim cSchool = ChildSchool.LoadBySchoolPersonID(_originalSchoolID, wChild.PersonId)
               If cSchool.ChildSchoolId <> 0 Then
                  Dim enrollments = EnrollmentCollection.LoadByChildSchoolID_EnrollDateDESC(cSchool.ChildSchoolId)
                  If Not enrollments Is Nothing AndAlso Not enrollments.Count = 0 Then
                     ' Enrollments are loaded newest first by enroll date, so index 0 is the
                     ' latest one.
                     Dim lastEnrollment As Enrollment = enrollments(0)
                     If lastEnrollment.EnrollmentStatusTId = wChild.EnrollmentStatus Then
                        errorsFound = True
                        sb.Append(String.Format("{0}: Current Enrollment Status is already set to {1}.{2}", wChild.FullnameFirstLast, GetEnrollmentStatusString(wChild.EnrollmentStatus), Environment.NewLine))
                     End If
                     ' The comparison is strict. For example, a chosen date equal to the latest
                     ' start date fails because of <=, while the next day passes.
                     If wChild.EnrollmentDate <= lastEnrollment.StartDate Then
                        errorsFound = True
                        sb.Append(String.Format("{0}: Selected Enrollment Date must be greater then child's Current Enrollment Date of  {1}.{2}", wChild.FullnameFirstLast, lastEnrollment.StartDate.ToShortDateString(), Environment.NewLine))
                     End If
                  End If
               End If
            End If
         End If
      Next

      If errorsFound Then
         ' The explanatory footer is added once, after all per-child lines.
         sb.AppendFormat("{0}Enrollment status can not be the same as the existing child's enrollment status.{0}Enrollment date must be after the existing child's last enrollment date.{0}{0}", Environment.NewLine)

         sb.Append(Environment.NewLine)
         sb.Append("Please reset enrollment information.")
         XtraMessageBox.Show(Me, sb.ToString(), "Enrollment Status",
                             MessageBoxButtons.OK, MessageBoxIcon.Error)
         Return False
      End If

      Return True
   End Function

   ''' <summary>
   ''' Only a double-click on a data-row cell (RowHandle &gt;= 0) in the possible-duplicate column
   ''' is forwarded, and it is passed Nothing arguments.
   ''' </summary>
   Private Sub GC_SecondSponsor_MouseDoubleClick(ByVal sender As Object, ByVal e As MouseEventArgs) Handles GC_SecondSponsor.MouseDoubleClick
      Dim hitInfo As GridHitInfo = Support.UI.GridViewHelper.GetGridHitInfo(sender, e)
      If hitInfo.Column IsNot Nothing AndAlso hitInfo.RowHandle >= 0 Then
         If String.Compare(hitInfo.Column.Name, Col2ndPossibleDup.Name, True) = 0 Then
            CE_Sponsor2_PossibleDuplicate_DoubleClick(Nothing, Nothing)
         End If
      End If
   End Sub

   Private Sub GC_Sponsor_MouseDoubleClick(ByVal sender As Object, ByVal e As MouseEventArgs) Handles GC_Sponsor.MouseDoubleClick
      Dim hitInfo As GridHitInfo = Support.UI.GridViewHelper.GetGridHitInfo(sender, e)
      If hitInfo.Column IsNot Nothing AndAlso hitInfo.RowHandle >= 0 Then
         If String.Compare(hitInfo.Column.Name, ColSponsorPossibleDuplicate.Name, True) = 0 Then
            CE_SponsorPossibleDuplicate_DoubleClick(Nothing, Nothing)
         End If
      End If
   End Sub

   ''' <summary>
   ''' Runs on each row paint. While marker 2 is present, it tints the row, the editor, the column
   ''' and the view-wide row, focused-row, hidden-selection and focused-cell appearances, and shows
   ''' the merge picture. Otherwise it restores _originalBackColor and the warning picture. Setting
   ''' the view-wide appearances keeps focused and unfocused rows the same colour.
   ''' </summary>
   Private Sub GVSecondSponsor_RowStyle(ByVal sender As Object, ByVal e As RowStyleEventArgs) Handles GVSecondSponsor.RowStyle

      If _replaceSponsers.Contains(2) Then
         e.Appearance.BackColor = SkinsHelper.HighlightedItem
         CE_Sponsor2_PossibleDuplicate.Appearance.BackColor = SkinsHelper.HighlightedItem
         CE_Sponsor2_PossibleDuplicate.PictureChecked = My.Resources.MforMerge_16
         GVSecondSponsor.Appearance.Row.BackColor = SkinsHelper.HighlightedItem
         GVSecondSponsor.Appearance.FocusedRow.BackColor = SkinsHelper.HighlightedItem
         GVSecondSponsor.Appearance.HideSelectionRow.BackColor = SkinsHelper.HighlightedItem
         GVSecondSponsor.Appearance.FocusedCell.BackColor = SkinsHelper.HighlightedItem
         Col2ndPossibleDup.AppearanceCell.BackColor = SkinsHelper.HighlightedItem
      Else
         e.Appearance.BackColor = _originalBackColor
         CE_Sponsor2_PossibleDuplicate.Appearance.BackColor = _originalBackColor
         CE_Sponsor2_PossibleDuplicate.PictureChecked = My.Resources.AlertOrWarning1_16
         GVSecondSponsor.Appearance.Row.BackColor = _originalBackColor
         GVSecondSponsor.Appearance.FocusedRow.BackColor = _originalBackColor
         GVSecondSponsor.Appearance.HideSelectionRow.BackColor = _originalBackColor
         GVSecondSponsor.Appearance.FocusedCell.BackColor = _originalBackColor
         Col2ndPossibleDup.AppearanceCell.BackColor = _originalBackColor
      End If
   End Sub

   ''' <summary>
   ''' A status change resets the child's enrollment date and moves focus to the date column. A
   ''' status above 0 gives today's date, and 0 or less gives the 1900-01-01 placeholder. A change
   ''' to IsSelected refreshes the buttons and labels.
   ''' </summary>
   Private Sub GVChildren_CellValueChanged(ByVal sender As Object, ByVal e As CellValueChangedEventArgs) Handles GVChildren.CellValueChanged
      If String.Compare(e.Column.FieldName, "EnrollmentStatus", True) = 0 Then
         Dim wlChild As WaitlistChild
         wlChild = CType(GVChildren.GetFocusedRow(), WaitlistChild)
         wlChild.EnrollmentDate = Today
         If CType(e.Value, Integer) > 0 Then
            wlChild.EnrollmentDate = Today
         Else
            wlChild.EnrollmentDate = New Date(1900, 1, 1)
         End If
         GVChildren.FocusedColumn = GVChildren.Columns("EnrollmentDate")
      ElseIf String.Compare(e.Column.FieldName, "IsSelected", True) = 0 Then
         SetButtonsBasedOnSelectedCount()
      End If
   End Sub

   ''' <summary>
   ''' Children with PersonId 0 keep the original colour. Children linked to an existing person are
   ''' highlighted, which marks the rows ValidateEnrollment can reject.
   ''' </summary>
   Private Sub GVChildren_RowCellStyle(ByVal sender As Object, ByVal e As RowCellStyleEventArgs) Handles GVChildren.RowCellStyle
      Dim wChild As WaitlistChild = CType(GVChildren.GetRow(e.RowHandle), WaitlistChild)
      If wChild.PersonId = 0 Then
         e.Appearance.BackColor = _originalBackColor
      Else
         e.Appearance.BackColor = SkinsHelper.HighlightedItem
      End If
   End Sub

   ''' <summary>
   ''' Finds the cell under the mouse, not the focused cell. If RowCellStyle has coloured that cell
   ''' away from _originalBackColor, the shared repository editors are tinted to match, so the
   ''' in-place editor keeps the row's colour. A null cell falls back to the original colour. Each
   ''' repository item's appearance is shared by every cell that uses it.
   ''' </summary>
   Private Sub GVChildren_ShowingEditor(ByVal sender As Object, ByVal e As CancelEventArgs) Handles GVChildren.ShowingEditor
      Dim info = CType(GVChildren.GetViewInfo, GridViewInfo)
      Dim hInfo = info.CalcHitInfo(New Point(info.MousePosition.X, info.MousePosition.Y), False)
      Dim ci = info.GetGridCellInfo(hInfo)

      If ci IsNot Nothing AndAlso Not ci.Appearance.BackColor = _originalBackColor Then
         LUE_EnrollmentStatus.Appearance.BackColor = SkinsHelper.HighlightedItem
         LUE_Classroom.Appearance.BackColor = SkinsHelper.HighlightedItem
         DE_Date.Appearance.BackColor = SkinsHelper.HighlightedItem
         CE_PostFlag.Appearance.BackColor = SkinsHelper.HighlightedItem
         CE_ChildPossibleDuplicate.Appearance.BackColor = SkinsHelper.HighlightedItem
         CE_ChildPossibleDuplicate.AppearanceFocused.BackColor = SkinsHelper.HighlightedItem
      Else
         LUE_EnrollmentStatus.Appearance.BackColor = _originalBackColor
         LUE_Classroom.Appearance.BackColor = _originalBackColor
         DE_Date.Appearance.BackColor = _originalBackColor
         CE_PostFlag.Appearance.BackColor = _originalBackColor
         CE_ChildPossibleDuplicate.Appearance.BackColor = _originalBackColor
         CE_ChildPossibleDuplicate.AppearanceFocused.BackColor = _originalBackColor
      End If

      Application.DoEvents()
   End Sub


   ''' <summary>
   ''' The DOB column is found by caption, and the 1900-01-01 placeholder date is shown blank.
   ''' AndAlso ensures the value is cast to Date only for that column.
   ''' </summary>
   Private Sub GVSponsor_CustomColumnDisplayText(ByVal sender As Object, ByVal e As CustomColumnDisplayTextEventArgs) Handles GVSponsor.CustomColumnDisplayText
      If String.Compare(e.Column.Caption, "DOB", True) = 0 AndAlso CType(e.Value, Date) = New Date(1900, 1, 1) Then
         e.DisplayText = ""
      End If
   End Sub

   ''' <summary>
   ''' Primary-sponsor counterpart of GVSecondSponsor_RowStyle, keyed on marker 1 in
   ''' _replaceSponsers instead of 2.
   ''' </summary>
   Private Sub GVSponsor_RowStyle(ByVal sender As Object, ByVal e As RowStyleEventArgs) Handles GVSponsor.RowStyle

      If _replaceSponsers.Contains(1) Then
         e.Appearance.BackColor = SkinsHelper.HighlightedItem
         CE_SponsorPossibleDuplicate.Appearance.BackColor = SkinsHelper.HighlightedItem
         CE_SponsorPossibleDuplicate.PictureChecked = My.Resources.MforMerge_16
         GVSponsor.Appearance.Row.BackColor = SkinsHelper.HighlightedItem
         GVSponsor.Appearance.FocusedRow.BackColor = SkinsHelper.HighlightedItem
         GVSponsor.Appearance.HideSelectionRow.BackColor = SkinsHelper.HighlightedItem
         GVSponsor.Appearance.FocusedCell.BackColor = SkinsHelper.HighlightedItem
         ColSponsorPossibleDuplicate.AppearanceCell.BackColor = SkinsHelper.HighlightedItem
      Else
         e.Appearance.BackColor = _originalBackColor
         CE_SponsorPossibleDuplicate.Appearance.BackColor = _originalBackColor
         CE_SponsorPossibleDuplicate.PictureChecked = My.Resources.AlertOrWarning1_16
         GVSponsor.Appearance.Row.BackColor = _originalBackColor
         GVSponsor.Appearance.FocusedRow.BackColor = _originalBackColor
         GVSponsor.Appearance.HideSelectionRow.BackColor = _originalBackColor
         GVSponsor.Appearance.FocusedCell.BackColor = _originalBackColor
         ColSponsorPossibleDuplicate.AppearanceCell.BackColor = _originalBackColor
      End If

   End Sub

End Class
