' Runs the enrollment step of the waitlist form: it validates the account and Parent/Guardian
' choices, sends the selected waitlisted children to either a new or an existing account, and then
' refreshes the child grid. BtnNext_Click moves from the child tab to the account tab. The radio
' group, account combo and import check boxes keep several controls visible or enabled in step
' with each other. BtnEnroll_Click relies on that state when it validates and picks a path. The
' form-level _accountDict, _waitlistChildren and _selectedTotal are shared between the grid
' handlers, the account handlers and the enroll handler.
Imports TelmeTia.Support
Imports TelmeTia.Support.UI
Imports System.Web.Services.Protocols
Imports TelmeTia.Support.Forms
Imports DevExpress.XtraEditors


Partial Friend NotInheritable Class FrmWaitlistEnrollment
    Inherits DevExpress.XtraEditors.XtraForm

    ''' <summary>
    ''' Checks the account tab before enrolling and shows a message box for the first rule that
    ''' fails. The payers argument is the code built in BtnEnroll_Click: 0 means no imported
    ''' guardian is marked as payer.
    ''' </summary>
    Private Function IsValidForEnrollment(payers As Integer) As Boolean

        ' Despite its name, isAlreadyDone is True when an account key has been supplied, either
        ' typed in or picked from the combo.
        Dim isAlreadyDone As Boolean
        Dim isNewAccount As Boolean
        ' Index 0 of the radio group is the new-account mode with the free-text key. Any other
        ' index means an existing account picked from the combo. RGAccountKey_SelectedIndexChanged
        ' keeps the visible editor in step with this index.
        If RGAccountKey.SelectedIndex = 0 Then
            isNewAccount = True
            If TEAccountKey.Text.Trim().Length > 0 Then
                TEAccountKey.Focus()
                isAlreadyDone = True
            End If

        Else
            If CBEAccountKey.SelectedIndex >= 0 Then
                CBEAccountKey.Focus()
                isAlreadyDone = True
            End If
        End If

        If isAlreadyDone = False Then
            Dim msg As String = "Account Key is a required field"
            DevExpress.XtraEditors.XtraMessageBox.Show(Me.LookAndFeel, msg, "Validation Error", MessageBoxButtons.OK, MessageBoxIcon.Stop)
            Return False
        End If


        ' These rules apply only to a new account, because a new account has no payer unless one
        ' is imported. For example, if both import boxes are checked but neither make-payer box is
        ' checked, payers is 0 and the first branch rejects it.
        If isNewAccount Then
            If payers = 0 Then
                Dim msg As String = "At least one Parent/Guardian must be imported as new account payer."
                DevExpress.XtraEditors.XtraMessageBox.Show(Me.LookAndFeel, msg, "Validation Error", MessageBoxButtons.OK, MessageBoxIcon.Stop)
                Return False
            Else
                If Not CBE_PrimaryImport.Checked AndAlso Not CBE_SecondImport.Checked Then
                    Dim msg As String = "At least one Parent/Guardian must be imported as new account payer."
                    DevExpress.XtraEditors.XtraMessageBox.Show(Me.LookAndFeel, msg, "Validation Error", MessageBoxButtons.OK, MessageBoxIcon.Stop)
                    Return False
                End If
                If Not CBE1stMakePayor.Checked AndAlso Not CBESecondMakePayor.Checked Then
                    Dim msg As String = "At least one Parent/Guardian must be imported as new account payer."
                    DevExpress.XtraEditors.XtraMessageBox.Show(Me.LookAndFeel, msg, "Validation Error", MessageBoxButtons.OK, MessageBoxIcon.Stop)
                    Return False
                End If
            End If
        End If

        ' A guardian is imported only with a relationship to the child, because BtnEnroll_Click
        ' parses the selected item's TargetValue as the relationship ID.
        If CBE_PrimaryImport.Checked AndAlso Cbe_RelationshipSponsor1.SelectedIndex < 0 Then
            Dim msg As String = "Parent/Guardian must have a relationship to the child to be imported."
            DevExpress.XtraEditors.XtraMessageBox.Show(Me.LookAndFeel, msg, "Validation Error", MessageBoxButtons.OK, MessageBoxIcon.Stop)
            Return False
        End If

        ' The second guardian is checked only while its tab is shown. This matches
        ' BtnEnroll_Click, which ignores that guardian when the tab is hidden.
        If Tab2ndSponsor.PageVisible AndAlso CBE_SecondImport.Checked AndAlso Cbe_RelationshipSponsor2.SelectedIndex < 0 Then
            Dim msg As String = "Additional Parent/Guardian must have a relationship to the child to be imported."
            DevExpress.XtraEditors.XtraMessageBox.Show(Me.LookAndFeel, msg, "Validation Error", MessageBoxButtons.OK, MessageBoxIcon.Stop)
            Return False
        End If

        Return True

    End Function

    ''' <summary>
    ''' Runs a full enrollment. It counts payers, validates, appends any log comment, gathers the
    ''' guardians and relationship IDs, and calls the existing-account or new-account service. It
    ''' then cleans up the parent list, drops the enrolled children and reports the result. The form
    ''' closes only when the parent cleanup returns no message.
    ''' </summary>
    Private Sub BtnEnroll_Click(sender As Object, e As EventArgs) Handles BtnEnroll.Click
        Try

            ' payers works as a pair of flags: 1 for the first guardian and 2 for the second. For
            ' example, both guardians imported as payers gives 3, and only the second gives 2.
            Dim payers = 0
            If CBE_PrimaryImport.Checked AndAlso CBE1stMakePayor.Checked Then
                payers += 1
            End If
            If Tab2ndSponsor.PageVisible AndAlso CBE_SecondImport.Checked AndAlso CBESecondMakePayor.Checked Then
                payers += 2
            End If

            If IsValidForEnrollment(payers) = False Then
                Exit Sub
            End If


            Dim msg As String = ""

            Using New Support.UI.HourglassHelper()

                ' The comment box is enabled only when a logging type other than "-1" is chosen
                ' (see CBELogging_SelectedIndexChanged). Only the children ticked for enrollment
                ' get the extra text.
                If Me.MELogComment.Enabled AndAlso Me.MELogComment.Text.Length > 0 Then
                    For Each wc As WaitlistChild In _waitlistChildren
                        If wc.IsSelected Then
                            wc.QAString = String.Format("{0}{1}Aditional Log Comments{1}{2}", wc.QAString, Environment.NewLine,
                                                        Me.MELogComment.Text)
                        End If
                    Next
                End If

                Dim primarySponsor As Person = Nothing
                Dim secondSponsor As Person = Nothing
                ' -999 is passed as the relationship ID for a guardian who is not imported.
                Dim primaryRelationshipID As Integer = -999
                Dim secondRelationshipID As Integer = -999
                If CBE_PrimaryImport.Checked Then
                    ' The guardian grid is bound to a List(Of Person), and its first row is the
                    ' guardian that gets enrolled. A positive PersonId means a person already on
                    ' file is matched, so the grid values are merged into that record first.
                    primarySponsor = CType(GVSponsor.DataSource, List(Of Person))(0)
                    If primarySponsor.PersonId > 0 Then
                        primarySponsor = UpdateDuplicatePersonInformation(primarySponsor.PersonId, primarySponsor)
                    End If
                    primaryRelationshipID = Integer.Parse(CType(Cbe_RelationshipSponsor1.SelectedItem, UI.ComboBoxItem).TargetValue)
                End If

                If Tab2ndSponsor.PageVisible AndAlso CBE_SecondImport.Checked Then
                    secondSponsor = CType(GVSecondSponsor.DataSource, List(Of Person))(0)
                    If secondSponsor.PersonId > 0 Then
                        secondSponsor = UpdateDuplicatePersonInformation(secondSponsor.PersonId, secondSponsor)
                    End If
                    secondRelationshipID = Integer.Parse(CType(Cbe_RelationshipSponsor2.SelectedItem, UI.ComboBoxItem).TargetValue)
                End If

                Dim logTypeID = Integer.Parse(CType(CBELogging.SelectedItem, UI.ComboBoxItem).TargetValue.ToString())

                Dim payer As Person = Nothing
                ' The combo is visible only in existing-account mode, so its visibility chooses
                ' the path here.
                If CBEAccountKey.Visible Then 'add to existing account
                    Dim accountID = CType(CBEAccountKey.SelectedItem, BasicItem).PrimaryKey
                    ' The payer is loaded from the PayorPersonID of the first entry stored for the
                    ' chosen account. Cbe_RelationshipPayer supplies that payer's relationship to
                    ' the child.
                    Dim first = _accountDict.Item(accountID)(0)
                    payer = New Person()
                    payer.PersonId = first.PayorPersonID
                    payer.Load()
                    Dim payerRelationshipID As Integer = Integer.Parse(CType(Cbe_RelationshipPayer.SelectedItem, UI.ComboBoxItem).TargetValue)
                    Dim selectedAcount As BasicItem = CType(CBEAccountKey.SelectedItem, BasicItem)
                    AR.WaitListEnrollment.WaitListEnrollmentExistingAccount(_originalSchool,
                                                                         primarySponsor,
                                                                         secondSponsor,
                                                                         payer,
                                                                         _waitlistChildren,
                                                                         primaryRelationshipID,
                                                                         secondRelationshipID,
                                                                         payerRelationshipID,
                                                                         selectedAcount.PrimaryKey,
                                                                         logTypeID,
                                                                         _zalnevelUserID,
                                                                         payers, _originals)
                Else 'create new account
                    AR.WaitListEnrollment.WaitListEnrollmentNewAccount(_originalSchool,
                                                                       primarySponsor,
                                                                       secondSponsor,
                                                                       _waitlistChildren,
                                                                       primaryRelationshipID,
                                                                       secondRelationshipID,
                                                                       Me.TEAccountKey.Text.Trim(),
                                                                       logTypeID,
                                                                       _zalnevelUserID,
                                                                       payers, _originals)
                    ' After a new account is created, the account list is reloaded and the form
                    ' switches to existing-account mode with the new key selected. Any further
                    ' enrollment from this form then goes onto that account instead of creating
                    ' the key again.
                    LoadAccount(_originalSchoolID)
                    AccountComboReset()
                    ' matchIndex counts the items before the one whose text equals the upper-cased new
                    ' key.
                    Dim matchIndex As Integer = 0
                    For Each o As BasicItem In Me.CBEAccountKey.Properties.Items
                        ' The comparison is case-sensitive (ignoreCase is False) against the
                        ' upper-cased typed key.
                        If String.Compare(o.ItemText, Me.TEAccountKey.Text.Trim().ToUpper(), False) = 0 Then
                            Exit For
                        End If
                        matchIndex = matchIndex + 1
                    Next
                    If Me.CBEAccountKey.Properties.Items.Count > 0 Then
                        Me.CBEAccountKey.SelectedIndex = matchIndex
                    End If
                    Me.RGAccountKey.SelectedIndex = 1
                    Me.CBEAccountKey.Visible = True
                    Me.TEAccountKey.Visible = False
                End If

                ' The button is disabled so the same children cannot be submitted twice while the
                ' form is still open.
                Me.BtnEnroll.Enabled = False

                ' When the first guardian was not imported, the grid row is still read so its name
                ' can be compared below.
                If primarySponsor Is Nothing Then
                    primarySponsor = CType(GVSponsor.DataSource, List(Of Person))(0)
                End If

                ' CleanupList receives the primary guardian's ID when that guardian has the same
                ' name as the original sponsor (ignoring case) and is already on file. Otherwise
                ' it receives the existing account payer's ID, and otherwise -1.
                If primarySponsor IsNot Nothing AndAlso String.Compare(_originalSponsor.FullNameFirstLast, primarySponsor.FullNameFirstLast, True) = 0 AndAlso primarySponsor.PersonId > 0 Then
                    msg = _parentFrm.CleanupList(_waitlistChildren, primarySponsor.PersonId)
                ElseIf payer IsNot Nothing AndAlso payer.PersonId > 0 Then
                    msg = _parentFrm.CleanupList(_waitlistChildren, payer.PersonId)
                Else
                    msg = _parentFrm.CleanupList(_waitlistChildren, -1)
                End If

                ' The loop walks backwards so that RemoveAt does not shift the indexes of rows not
                ' yet visited.
                For i As Integer = _waitlistChildren.Count - 1 To 0 Step -1
                    If _waitlistChildren(i).IsSelected Then
                        _waitlistChildren.RemoveAt(i)
                    End If
                Next
                _replacedRowList.Clear()
                GCChildren.RefreshDataSource()

                Me.TabControl.SelectedTabPage = TabPageChild

            End Using

            ' A non-empty cleanup message is shown as an error, and the form stays open. Otherwise
            ' the remaining count picks the wording: for example, 1 child left gives "There is 1
            ' other child", and 3 gives "There are 3 other children".
            If msg.Trim.Length > 0 Then
                XtraMessageBox.Show(Me.LookAndFeel, msg, String.Format("{0} Enrollment Error", "TelmeTia"), MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            ElseIf _waitlistChildren.Count = 0 Then
                Dim msg2 As String = String.Format("Enrollment successfully completed.{0}There are no other children for this sponsor.", Environment.NewLine)
                XtraMessageBox.Show(Me.LookAndFeel, msg2, "Enrollment Complete", MessageBoxButtons.OK, MessageBoxIcon.Information)
                Me.Close()
            Else
                XtraMessageBox.Show(Me.LookAndFeel, String.Format("Enrollment successfully completed.{0}There {1} {2} other {3} for this sponsor.", Environment.NewLine, IIf(_waitlistChildren.Count > 1, "are", "is"), _waitlistChildren.Count, IIf(_waitlistChildren.Count > 1, "children", "child")), "Enrollment Complete", MessageBoxButtons.OK, MessageBoxIcon.Information)
                Me.Close()
            End If

        Catch soap As SoapException

            ' The service error text sits between two "(crmError)" markers, and each marker is 10
            ' characters long. For example, in "(crmError)Bad key(crmError)" the start is 0+10=10
            ' and the end is 17-1=16. Substring(10, 7) then gives "Bad key".
            Dim startIndex As Integer = soap.Message.IndexOf("(crmError)") + 10
            Dim endIndex As Integer = soap.Message.IndexOf("(crmError)", startIndex) - 1
            If startIndex >= 0 AndAlso endIndex > 0 AndAlso endIndex > startIndex Then
                Dim msg As String = soap.Message.Substring(startIndex, endIndex - startIndex + 1)
                XtraMessageBox.Show(Me.LookAndFeel, msg, String.Format("{0}", "TelmeTia"), MessageBoxButtons.OK, MessageBoxIcon.Information)
            Else
                ExceptionForm.ShowDialog(Me, soap, "FrmWaitListSchoolMaintenance_Load", "Error Loading Screen", String.Format("Closing Screen due to {2} error.{0}{0}Error Message: {1}", vbCrLf, soap.Message, "TelmeTia"))
            End If
        Catch ex As Exception
            ExceptionForm.ShowDialog(Me, ex, "FrmWaitlistEnrollment.BtnEnroll", "Error", "")
        End Try
    End Sub

    ''' <summary>
    ''' PostEditor and UpdateCurrentRow commit the cell being edited to the bound WaitlistChild, so
    ''' ValidateEnrollment sees the latest check-box values. DoEvents lets the resulting grid events
    ''' run first.
    ''' </summary>
    Private Sub BtnNext_Click(sender As Object, e As EventArgs) Handles BtnNext.Click
        Me.GVChildren.PostEditor()
        Me.GVChildren.UpdateCurrentRow()
        System.Windows.Forms.Application.DoEvents()

        If ValidateEnrollment() = True Then
            If String.Compare(TabControl.SelectedTabPage.Name, TabPageChild.Name, True) = 0 Then
                Me.TabControl.SelectedTabPage = Me.TabPageAccount
            End If
            ' This runs after every passing validation, even when the account tab is already
            ' showing.
            DefaultToExistingAccountIfFound()
        End If
    End Sub

    ''' <summary>
    ''' The two fonts are created lazily on the first draw, reused for every item, and disposed when
    ''' the form is disposed.
    ''' </summary>
    Private _italicItemFont As Font
    Private _regularItemFont As Font

    Private Sub FrmWaitlistEnrollment_ItemFontsDisposed(sender As Object, e As EventArgs) Handles Me.Disposed
        If _italicItemFont IsNot Nothing Then _italicItemFont.Dispose()
        If _regularItemFont IsNot Nothing Then _regularItemFont.Dispose()
    End Sub

    Private Sub CBEAccountKey_DrawItem(sender As Object, e As ListBoxDrawItemEventArgs) Handles CBEAccountKey.DrawItem
        Dim n As BasicItem = CType(e.Item, BasicItem)
        If n IsNot Nothing Then

            ' Items whose ItemID is 1 are drawn in italic, and all others in regular style.
            If n.ItemID = 1 Then
                If _italicItemFont Is Nothing Then _italicItemFont = New Font(e.Appearance.GetFont(), FontStyle.Italic)
                e.Appearance.Font = _italicItemFont
            Else
                If _regularItemFont Is Nothing Then _regularItemFont = New Font(e.Appearance.GetFont(), FontStyle.Regular)
                e.Appearance.Font = _regularItemFont
            End If


        End If
    End Sub

    ''' <summary>
    ''' Shows the payer of the selected account. With no selection, the form falls back to
    ''' new-account payer wording, with the make-payer box checked and locked.
    ''' </summary>
    Private Sub CBEAccountKey_SelectedIndexChanged(sender As Object, e As EventArgs) Handles CBEAccountKey.SelectedIndexChanged
        'Populate payer
        If Me.CBEAccountKey.SelectedItem Is Nothing Then
            Me.LblPayor.Text = ""
            Me.LblAcctRelationship.Visible = False
            Me.Cbe_RelationshipPayer.Visible = False
            Me.ChkHiddenAccounts.Visible = False
            Me.CBE1stMakePayor.Checked = True
            Me.CBE1stMakePayor.Text = "New Account Payer"
            Me.CBE1stMakePayor.Enabled = False
            Exit Sub
        End If

        Dim acct As BasicItem = CType(Me.CBEAccountKey.SelectedItem, BasicItem)
        If _accountDict.ContainsKey(acct.PrimaryKey) Then

            ' An account can hold several payer rows. The one with the lowest SortOrder is treated
            ' as the primary payer. For example, with sort orders 2 and 1, the row with 1 supplies
            ' the label.
            Dim firstSortShowHidden = (From acctItem In _accountDict.Item(acct.PrimaryKey) Select acctItem.SortOrder).Min()
            Dim primaryPayer = (From acctItem In _accountDict.Item(acct.PrimaryKey) Where acctItem.SortOrder = firstSortShowHidden).FirstOrDefault
            If primaryPayer IsNot Nothing Then

                Me.LblPayor.Text = primaryPayer.PayorName
            End If
        Else
            Me.LblPayor.Text = "Unknown"
        End If
        ' The payer label set above is what EnableDisableNewPayerInport compares with the first
        ' guardian's name.
        EnableDisableNewPayerInport()
    End Sub

    Private Sub CBELogging_SelectedIndexChanged(sender As Object, e As EventArgs) Handles CBELogging.SelectedIndexChanged
        Dim cb As UI.ComboBoxItem = CType(CBELogging.SelectedItem, ComboBoxItem)
        ' "-1" means no logging type. In that case the comment editor is hidden and disabled, so
        ' BtnEnroll_Click adds no comment text.
        If String.Compare(cb.TargetValue.Trim, "-1", False) = 0 Then
            Me.Lbl_LSComment.Visible = False
            Me.MELogComment.Visible = False
            Me.MELogComment.Enabled = False
            Me.LblLogging1.Visible = True
            Me.LblLogging2.Visible = True
        Else
            Me.Lbl_LSComment.Visible = True
            Me.MELogComment.Visible = True
            Me.MELogComment.Enabled = True
            Me.LblLogging1.Visible = False
            Me.LblLogging2.Visible = False
        End If

        ' The selected value is kept in _logTypeID as well as being read again when enrolling.
        _logTypeID = Integer.Parse(cb.TargetValue.Trim())

    End Sub

    ''' <summary>
    ''' Mirrors the enroll check box onto the focused grid row and keeps _selectedTotal as a running
    ''' count that never drops below 0. SetButtonsBasedOnSelectedCount works from that count.
    ''' </summary>
    Private Sub CE_PostFlag_CheckedChanged(sender As Object, e As EventArgs) Handles CE_PostFlag.CheckedChanged
        Dim b As DevExpress.XtraEditors.CheckEdit = CType(sender, DevExpress.XtraEditors.CheckEdit)

        CType(GVChildren.GetRow(GVChildren.FocusedRowHandle), WaitlistChild).IsSelected = b.Checked
        If b.Checked Then
            _selectedTotal += 1
        Else
            _selectedTotal -= 1
        End If
        If _selectedTotal < 0 Then _selectedTotal = 0

        SetButtonsBasedOnSelectedCount()

        ' A hit test at the current mouse position finds the cell under the pointer. The editor
        ' keeps the original back color only when that cell has it, and otherwise takes the
        ' highlight color.
        Dim vi As DevExpress.XtraGrid.Views.Grid.ViewInfo.GridViewInfo = CType(Me.GVChildren.GetViewInfo(), DevExpress.XtraGrid.Views.Grid.ViewInfo.GridViewInfo)
        Dim hi As DevExpress.XtraGrid.Views.Grid.ViewInfo.GridHitInfo = vi.CalcHitInfo(New Point(vi.MousePosition.X, vi.MousePosition.Y), False)
        Dim ci As DevExpress.XtraGrid.Views.Grid.ViewInfo.GridCellInfo = vi.GetGridCellInfo(hi)
        If ci IsNot Nothing AndAlso ci.Appearance.BackColor = _originalBackColor Then
            CE_PostFlag.Appearance.BackColor = _originalBackColor
        Else
            CE_PostFlag.Appearance.BackColor = UI.SkinsHelper.HighlightedItem
        End If

    End Sub

    ''' <summary>
    ''' The enroll button follows whether any children are listed to enroll.
    ''' </summary>
    Private Sub LblChildrenToEnroll_TextChanged(sender As Object, e As EventArgs) Handles LblChildrenToEnroll.TextChanged
        If LblChildrenToEnroll.Text.Trim().Length = 0 Then
            BtnEnroll.Enabled = False
        Else
            BtnEnroll.Enabled = True
        End If
    End Sub

    ''' <summary>
    ''' Switches between new-account mode (index 0, typed key) and existing-account mode (combo with
    ''' payer and relationship). New-account mode forces the first guardian to be imported, because
    ''' a new account needs a payer.
    ''' </summary>
    Private Sub RGAccountKey_SelectedIndexChanged(sender As Object, e As EventArgs) Handles RGAccountKey.SelectedIndexChanged
        If RGAccountKey.SelectedIndex = 0 Then
            Me.CBEAccountKey.Visible = False
            Me.LblPayor.Visible = False
            Me.CBE1stMakePayor.Text = "New Account Payer"
            Me.CBESecondMakePayor.Text = "New Account Payer"
            Me.TEAccountKey.Visible = True
            Me.Cbe_RelationshipPayer.Visible = False
            Me.ChkHiddenAccounts.Visible = False
            Me.LblAcctRelationship.Visible = False
            lblExistingAccount.Visible = False
            picYellowDot.Visible = False
            LabelControl1.Visible = False
            Me.CBE_PrimaryImport.Checked = True
            Me.LblSponsorPayerRelationship.Enabled = True
        Else
            Me.TEAccountKey.Visible = False
            Me.LblPayor.Visible = True
            Me.CBE1stMakePayor.Text = "Include as Payer on Existing Account"
            Me.CBESecondMakePayor.Text = "Include as Payer on Existing Account"
            Me.CBEAccountKey.Visible = True
            ' When switching to an existing account, the payer relationship is reset to its first
            ' item if another item was selected.
            If Me.Cbe_RelationshipPayer.Properties.Items.Count > 0 AndAlso Me.Cbe_RelationshipPayer.SelectedIndex > 0 Then
                Me.Cbe_RelationshipPayer.SelectedIndex = 0
            End If
            Me.LblAcctRelationship.Visible = True
            Me.Cbe_RelationshipPayer.Visible = True
            Me.ChkHiddenAccounts.Visible = True
            LabelControl1.Visible = True
            EnableDisableNewPayerInport()
        End If
    End Sub

    ''' <summary>
    ''' When the account's payer has the same name as the focused first guardian (trimmed,
    ''' case-sensitive), that guardian already pays on the account. In that case the guardian is not
    ''' imported, and the yellow-dot notice is shown. Any exception leaves the controls as they
    ''' were.
    ''' </summary>
    Private Sub EnableDisableNewPayerInport()
        Try
            Dim payerName As String = ""
            ' An empty label or "Unknown" skips the comparison, so the import state is left
            ' unchanged.
            If Not String.IsNullOrEmpty(LblPayor.Text) AndAlso Not LblPayor.Text = "Unknown" Then
                payerName = LblPayor.Text.Trim()
                Dim primaryGuardian = CType(GVSponsor.GetFocusedRow(), Person)
                If primaryGuardian IsNot Nothing Then
                    Dim primaryGuardianName = primaryGuardian.FullNameFirstLast.Trim()
                    If payerName = primaryGuardianName Then
                        CBE_PrimaryImport.Checked = False
                        Me.LblSponsorPayerRelationship.Enabled = False
                        picYellowDot.Visible = True
                        lblExistingAccount.Visible = True
                    Else
                        CBE_PrimaryImport.Checked = True
                        Me.LblSponsorPayerRelationship.Enabled = True
                        picYellowDot.Visible = False
                        lblExistingAccount.Visible = False
                    End If
                End If
            End If
        Catch
        End Try
    End Sub

    Private Sub BtnExit_Click(sender As Object, e As EventArgs) Handles BtnExit.Click
        Me.Close()
    End Sub

    ''' <summary>
    ''' Both tabs use the same alert text. Only the flag that decides whether it shows differs:
    ''' _showChildLabel on the child tab and _showSponsorsLabel elsewhere.
    ''' </summary>
    Private Sub TabControl_SelectedPageChanged(sender As Object, e As DevExpress.XtraTab.TabPageChangedEventArgs) Handles TabControl.SelectedPageChanged
        SetButtonsBasedOnSelectedCount()

        If String.Compare(Me.TabControl.SelectedTabPage.Name, "TabPageChild", True) = 0 Then
            If _showChildLabel Then
                LblAlert.Visible = True
                LblMerge.Visible = True
                LblAlert.Text = "Possible match found. Double-click to select existing person to merge."
                LblMerge.Text = "Person will be merged. This will update the existing person you selected. Double-click again to clear."
            Else
                LblAlert.Visible = False
                LblMerge.Visible = False
            End If
        Else
            If _showSponsorsLabel Then
                LblAlert.Visible = True
                LblMerge.Visible = True
                LblAlert.Text = "Possible match found. Double-click to select existing person to merge."
                LblMerge.Text = "Person will be merged. This will update the existing person you selected. Double-click again to clear."
            Else
                LblAlert.Visible = False
                LblMerge.Visible = False
            End If
        End If
    End Sub

    Private Sub TabPageAccount_VisibleChanged(sender As Object, e As EventArgs) Handles TabPageAccount.VisibleChanged
        Me.RGAccountKey.Focus()
    End Sub

    Private Sub TabPageChild_VisibleChanged(sender As Object, e As EventArgs) Handles TabPageChild.VisibleChanged
        Me.GCChildren.Focus()
    End Sub

    ''' <summary>
    ''' Unchecking the first guardian's import locks its grid, payer box, relationship and change
    ''' button, so that nothing is edited that will not be sent.
    ''' </summary>
    Private Sub CBE_Import_CheckedChanged(sender As Object, e As EventArgs) Handles CBE_PrimaryImport.CheckedChanged
        If Me.CBE_PrimaryImport.Checked = False Then
            Me.GC_Sponsor.Enabled = False
            Me.CBE1stMakePayor.Enabled = False
            Me.Cbe_RelationshipSponsor1.Enabled = False
            Me.DDBtnChangeSponsor.Enabled = False
            Me.LblSponsorPayerRelationship.Enabled = False
        Else
            Me.GC_Sponsor.Enabled = True
            Me.CBE1stMakePayor.Enabled = True
            Me.Cbe_RelationshipSponsor1.Enabled = True
            Me.DDBtnChangeSponsor.Enabled = True
            Me.LblSponsorPayerRelationship.Enabled = True
        End If
    End Sub

    ''' <summary>
    ''' Does the same for the second guardian, except that the payer-relationship label is not
    ''' changed here.
    ''' </summary>
    Private Sub CBE_SecondImport_CheckedChanged(sender As Object, e As EventArgs) Handles CBE_SecondImport.CheckedChanged
        If Me.CBE_SecondImport.Checked = False Then
            Me.GC_SecondSponsor.Enabled = False
            Me.CBESecondMakePayor.Enabled = False
            Me.Cbe_RelationshipSponsor2.Enabled = False
            Me.DDBtnChangeSecondSponsor.Enabled = False
        Else
            Me.GC_SecondSponsor.Enabled = True
            Me.CBESecondMakePayor.Enabled = True
            Me.Cbe_RelationshipSponsor2.Enabled = True
            Me.DDBtnChangeSecondSponsor.Enabled = True
        End If
    End Sub
End Class
