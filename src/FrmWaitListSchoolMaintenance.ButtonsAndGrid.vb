' Drives the wait-list grid and the buttons around it: the focused child row fills the comment
' box, the CRM rich-text panes and the sponsor tabs, and the buttons read that same row to enroll,
' copy or export. Sponsor details come from _sponsorDict and _secondSponsorDict, both looked up by
' sponsor id. Enrollment also scans the Child table of _workDs to find the sponsor's other
' children. The focus and enroll handlers do nothing until _loadComplete is set, and a change in
' row count re-runs the focus handler so the panel follows filtering. Two functions show CRM
' mapping dialogs and keep their changed and authentication flags in form fields.
Imports TelmeTia.Support
Imports TelmeTia.Support.TelmeTia
Imports DevExpress.XtraGrid.Views.Base
Imports DevExpress.XtraGrid.Views.Grid.ViewInfo
Imports DevExpress.XtraGrid.Columns
Imports DevExpress.XtraEditors
Imports DevExpress.Utils
Imports DevExpress.XtraPrinting
Imports DevExpress.XtraRichEdit
Imports DevExpress.XtraTab
Imports System.Security.Cryptography
Imports TelmeTia.Support.UI
Imports TelmeTia.Support.Forms
Imports TelmeTia.Support.AI
Imports Zalnevel

Partial Friend NotInheritable Class FrmWaitListSchoolMaintenance
    Inherits DevExpress.XtraEditors.XtraForm

#Region "Module Scope Variables"

#End Region

#Region "controls"
#End Region

#Region "private methods"

    ''' <summary>
    ''' Gathers every not-yet-imported child of one sponsor into a list and opens the enrollment
    ''' dialog for them. The focused row chooses the sponsor, and the Child table supplies the
    ''' sponsor's siblings. A grid double-click on a data row also runs this handler.
    ''' </summary>
    Private Sub BtnEnroll_Click(sender As Object, e As EventArgs) Handles BtnEnroll.Click

        ' Grid events can fire while the form is still loading, and the grid's rows are not usable
        ' until then.
        If _loadComplete = False Then Exit Sub

        ' An empty grid has no row to enroll, so the handler clears the detail fields and stops.
        If GV_Child.RowCount = 0 Then
            MemoComment.Text = ""
            LblSponsor.Text = ""
            Exit Sub
        End If

        Try

            Dim enrolled As Boolean = False
            Dim childID As Integer
            Dim childList As New List(Of WaitlistChild)
            Dim m As DataRowView = CType(GV_Child.GetRow(GV_Child.FocusedRowHandle), DataRowView)
            Dim sponsorCrmInfo As String
            Dim wc As WaitlistChild
            Dim comment As String
            ' When the focused child is already imported, the sponsor is still taken from the
            ' focused row. The search only checks whether some row of that sponsor, in view order,
            ' is not yet imported; m ends as Nothing if none is.
            If DirectCast(m.Item("IsAlreadyImported"), Integer) = 1 Then ' then get next child that has not be enrolled

                ' Column 1 of the view row holds the sponsor id that _sponsorDict is keyed by.
                ' Setting enrolled here means no child is built from the focused row, so childID
                ' keeps 0.
                _activeEnrollmentSponsor = CType(m.Item(1), Integer)
                enrolled = True
                m = Nothing
                For i As Integer = 0 To GV_Child.RowCount - 1
                    m = CType(GV_Child.GetRow(i), DataRowView)
                    If DirectCast(m.Item("IsAlreadyImported"), Integer) = 0 AndAlso CType(m.Item(1), Integer) = _activeEnrollmentSponsor Then
                        Exit For
                    End If
                    m = Nothing
                Next
            End If

            ' Reached as Nothing only when every row of the focused sponsor is already imported.
            If m Is Nothing Then
                XtraMessageBox.Show(LookAndFeel, "No children to enroll. ", "Enrollment failed", MessageBoxButtons.OK, MessageBoxIcon.Error)
                Exit Sub
            End If

            ' Worked example for sponsor 7 with child A imported and focused and child B not
            ' imported. A is skipped here, the search above leaves m on B, and B is then added by
            ' the table loop below rather than here.
            comment = String.Empty
            If enrolled = False Then
                comment = DirectCast(m.Item("Comment"), String)

                wc = New WaitlistChild

                wc.LastName = DirectCast(m.Item("LastName"), String)
                wc.FirstName = DirectCast(m.Item("FirstName"), String)
                wc.MiddleInit = DirectCast(m.Item("MI"), String)
                wc.Gender = DirectCast(m.Item("Gender"), String)
                wc.WaitListID = DirectCast(m.Item("ChildID"), Integer)
                wc.IsSelected = False

                wc.DOB = Date.Parse(m.Item("DOB").ToString())
                ' RECParent and RECChild show the focused row's CRM text, filled by
                ' GV_Child_FocusedRowChanged. The focused child's QA string therefore comes from
                ' the panes, while siblings below take theirs from their data rows.
                wc.QAString = BuildQaCrmString(comment, RECParent.Text.Trim, RECChild.Text.Trim)
                childList.Add(wc)
                ' Recorded so the table loop below does not add the focused child a second time.
                childID = wc.WaitListID
                _activeEnrollmentSponsor = m.Item(1)
            End If

            ' Without a sponsor row there is no Person to pass to the dialog, so enrollment stops
            ' with an error message.
            If _sponsorDict.ContainsKey(_activeEnrollmentSponsor) = True Then
                Dim sponsor As Person = Me.ConvertSponsorToPerson(_sponsorDict, _activeEnrollmentSponsor)
                sponsorCrmInfo = DirectCast(_sponsorDict(_activeEnrollmentSponsor)("CRMInfo"), String)

                Dim secondSponsor As Person = Nothing
                If _secondSponsorDict.ContainsKey(_activeEnrollmentSponsor) = True Then
                    secondSponsor = Me.ConvertSponsorToPerson(_secondSponsorDict, _activeEnrollmentSponsor)
                End If

                Dim childRowId As Integer
                ' Walks the whole Child table, not only the rows the grid currently shows.
                ' Siblings hidden by a grid filter are therefore still enrolled with the focused
                ' child.
                For j As Integer = 0 To _workDs.Tables("Child").Rows.Count - 1 Step 1
                    If DirectCast(_workDs.Tables("Child").Rows(j)("IsAlreadyImported"), Integer) = 1 Then Continue For 'skip those already enrolled when adding children not selected

                    If DirectCast(_workDs.Tables("Child").Rows(j)("SponsorID"), Integer) = _activeEnrollmentSponsor Then
                        childRowId = DirectCast(_workDs.Tables("Child").Rows(j)("ChildID"), Integer)
                        If childRowId = childID Then
                            Continue For
                        End If
                        wc = New WaitlistChild
                        wc.WaitListID = childRowId
                        wc.LastName = DirectCast(_workDs.Tables("Child").Rows(j)("LastName"), String)
                        wc.FirstName = DirectCast(_workDs.Tables("Child").Rows(j)("FirstName"), String)
                        wc.MiddleInit = DirectCast(_workDs.Tables("Child").Rows(j)("MI"), String)
                        wc.Gender = DirectCast(_workDs.Tables("Child").Rows(j)("Gender"), String)
                        wc.DOB = Date.Parse(_workDs.Tables("Child").Rows(j)("DOB").ToString())
                        wc.WaitListID = DirectCast(_workDs.Tables("Child").Rows(j)("ChildID"), Integer)
                        comment = DirectCast(_workDs.Tables("Child").Rows(j)("Comment"), String)
                        wc.QAString = BuildQaCrmString(comment, sponsorCrmInfo, DirectCast(_workDs.Tables("Child").Rows(j)("CRMInfo"), String))
                        childList.Add(wc)
                    End If
                Next

                ' relationshipID stays 0 when the sponsor's relationship name has no entry in the
                ' reverse CRM relationship map.
                Dim relationshipName As String = DirectCast(_sponsorDict(_activeEnrollmentSponsor)("CRMChildRel"), String)
                Dim relationshipID As Integer
                If _crmReverseRelationshipDict.ContainsKey(relationshipName) Then
                    relationshipID = _crmReverseRelationshipDict(relationshipName)
                End If

                ' The dialog receives this form as its last argument. Its LogTypeID is read back
                ' so that the next enrollment opens with the log type last used.
                Using frm As New FrmWaitlistEnrollment(_schoolId, _userID, sponsor, childList, relationshipID, secondSponsor, _logTypeID, Me)
                    frm.ShowDialog(Me)
                    _logTypeID = frm.LogTypeID
                End Using
            Else
                XtraMessageBox.Show(LookAndFeel, "Unable to locate sponsor. ", "Enrollment failed", MessageBoxButtons.OK, MessageBoxIcon.Error)
            End If

        Catch ex As Exception
            ' Any failure while reading row values or building the list ends here, so nothing is
            ' enrolled and a message box shows the error text.
            Dim msg As String = "Enrollment Error: " & ex.Message
            XtraMessageBox.Show(LookAndFeel, msg, "Enrollment failed", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try

    End Sub

    Private Sub BtnExit_Click(sender As Object, e As EventArgs) Handles BtnExit.Click

        Me.Close()

    End Sub

    ''' <summary>
    ''' Copies the text of the sponsor label on the selected tab. The confirmation message is shown
    ''' whether or not text was placed on the clipboard.
    ''' </summary>
    Private Sub BtnCopyAll_Click(sender As Object, e As EventArgs) Handles BtnCopyAll.Click

        Try
            ' The title stays "Parent/Guardian" unless the second-sponsor tab is the selected one.
            Dim title As String = "Parent/Guardian"
            If String.Compare(TabControl1.SelectedTabPage.Name, TabSponsor.Name, True) = 0 Then
                If LblSponsor.Text.Trim.Length > 0 Then
                    My.Computer.Clipboard.SetText(LblSponsor.Text.Trim)
                End If
            Else
                If String.Compare(TabControl1.SelectedTabPage.Name, Tab2ndSponsor.Name, True) = 0 Then
                    title = "Additional Parent/Guardian"
                    If Lbl2ndSponsor.Text.Trim.Length > 0 Then
                        My.Computer.Clipboard.SetText(Lbl2ndSponsor.Text.Trim)
                    End If
                End If
            End If
            XtraMessageBox.Show(LookAndFeel, Me, "The " & title & " information has been copied to the clipboard", "Copy All")

        Catch ex As Exception
            ExceptionForm.ShowDialog(Me, ex, "FrmWaitListSchoolMaintenance.BtnCopyAll_Click", "Error", "")
        End Try

    End Sub

    ''' <summary>
    ''' Copies the email of the focused row's sponsor, or of the second sponsor when that tab is
    ''' selected. Any other selected tab leaves dr as Nothing, and the handler exits silently.
    ''' </summary>
    Private Sub BtnCopyEmail_Click(sender As Object, e As EventArgs) Handles BtnCopyEmail.Click

        Try
            Dim rv As DataRowView = CType(GV_Child.GetRow(GV_Child.FocusedRowHandle), DataRowView)
            If rv Is Nothing Then Exit Sub

            Dim sponsorId As Integer = rv.Item(1)
            Dim dr As DataRow = Nothing
            Dim title As String = "Parent/Guardian"

            If String.Compare(TabControl1.SelectedTabPage.Name, TabSponsor.Name, True) = 0 Then
                dr = _sponsorDict(sponsorId)
            Else
                If String.Compare(TabControl1.SelectedTabPage.Name, Tab2ndSponsor.Name, True) = 0 Then
                    title = "Additional Parent/Guardian"
                    dr = _secondSponsorDict(sponsorId)
                End If
            End If

            If dr Is Nothing Then Exit Sub

            ' The email is trimmed before the empty test, so an address made only of spaces counts
            ' as missing.
            Dim email As String = DirectCast(dr.Item("Email"), String).Trim
            If String.IsNullOrEmpty(email) Then
                XtraMessageBox.Show(LookAndFeel, Me, "There is no email address to copy for this record.", "Copy Email")
            Else
                My.Computer.Clipboard.SetText(email)
                XtraMessageBox.Show(LookAndFeel, Me, "The " & title & " email address has been copied to the clipboard", "Copy Email")
            End If

        Catch ex As Exception
            ExceptionForm.ShowDialog(Me, ex, "FrmWaitListSchoolMaintenance.BtnCopyEmail_Click", "Error", "")
        End Try

    End Sub

    ''' <summary>
    ''' Builds one text line from both sponsor phones, each prefixed with its phone-type name when
    ''' the type id is in _phoneTypesDict.
    ''' </summary>
    Private Sub BtnCopyPhone_Click(sender As Object, e As EventArgs) Handles BtnCopyPhone.Click

        Try
            Dim rv As DataRowView = CType(GV_Child.GetRow(GV_Child.FocusedRowHandle), DataRowView)
            If rv Is Nothing Then Exit Sub

            Dim sponsorId As Integer = rv.Item(1)
            Dim dr As DataRow = Nothing
            Dim title As String = "Parent/Guardian"

            If String.Compare(TabControl1.SelectedTabPage.Name, TabSponsor.Name, True) = 0 Then
                dr = _sponsorDict(sponsorId)
            Else
                If String.Compare(TabControl1.SelectedTabPage.Name, Tab2ndSponsor.Name, True) = 0 Then
                    title = "Additional Parent/Guardian"
                    dr = _secondSponsorDict(sponsorId)
                End If
            End If

            If dr Is Nothing Then Exit Sub

            ' With AreaCode1 "555" and Phone1 "0100" this gives "555 0100", and a known type name
            ' T turns it into "T 555 0100". With both fields empty it is a single space, which the
            ' trimmed length test treats as no number.
            Dim phone1 As String = String.Format("{0} {1}", DirectCast(dr.Item("AreaCode1"), String), DirectCast(dr.Item("Phone1"), String))
            Dim pTId1 As Integer
            If phone1.Trim.Length > 0 Then
                pTId1 = DirectCast(dr.Item("Phone1TID"), Integer)
                If _phoneTypesDict.ContainsKey(pTId1) Then
                    phone1 = String.Format("{0} {1}", _phoneTypesDict(pTId1), phone1)
                    BtnCopyPhone.Tag = phone1
                End If
            End If

            Dim phone2 As String = String.Format("{0} {1}", DirectCast(dr.Item("AreaCode2"), String), DirectCast(dr.Item("Phone2"), String))
            If phone2.Trim.Length > 0 Then
                pTId1 = DirectCast(dr.Item("Phone2TID"), Integer)
                If _phoneTypesDict.ContainsKey(pTId1) Then
                    phone2 = String.Format("{0} {1}", _phoneTypesDict(pTId1), phone2)
                End If
            End If

            ' The two numbers are joined by two spaces, and Trim removes the padding when one or
            ' both are blank. When both are blank the result is empty and the "no phone number"
            ' message is shown instead.
            phone1 = String.Format("{0}  {1}", phone1, phone2).Trim
            If String.IsNullOrEmpty(phone1) Then
                XtraMessageBox.Show(LookAndFeel, Me, "There is no phone number to copy for this record.", "Copy Phone")
            Else
                My.Computer.Clipboard.SetText(phone1)
                XtraMessageBox.Show(LookAndFeel, Me, "The " & title & " telephone has been copied to the clipboard", "Copy Phone")
            End If

        Catch ex As Exception
            ExceptionForm.ShowDialog(Me, ex, "FrmWaitListSchoolMaintenance.BtnCopyPhone_Click", "Error", "")
        End Try

    End Sub

    ''' <summary>
    ''' Assembles a text block with sections for the child, the parent label and the CRM child and
    ''' parent panes, then copies it to the clipboard. Each section ends with a blank line, and the
    ''' final Trim removes the trailing ones.
    ''' </summary>
    Private Sub BtnCRMCopy_Click(sender As Object, e As EventArgs) Handles BtnCRMCopy.Click

        Try
            If GV_Child.RowCount = 0 Then Exit Sub

            Dim dr As DataRow
            dr = GV_Child.GetDataRow(GV_Child.FocusedRowHandle)
            Dim leader As String = String.Format("Child{0}{1} {2}", Environment.NewLine,
                                                 DirectCast(dr("FirstName"), String),
                                                 DirectCast(dr("LastName"), String))
            Dim gender As String = DirectCast(dr("Gender"), String)
            ' The gender code is compared after trimming and lower-casing, so "M " and "m" both
            ' map to Male. Any other value, including empty, becomes Unknown.
            gender = gender.Trim.ToLower
            Select Case gender
                Case "m"
                    gender = "Male"
                Case "f"
                    gender = "Female"
                Case Else
                    gender = "Unknown"
            End Select

            leader &= String.Format("  [{0}]", gender)
            Dim dob As Date = DirectCast(dr("DOB"), Date)
            ' A birth date in 1901 or earlier leaves the DOB line out of the copied text.
            If dob.Year > 1901 Then
                leader &= String.Format("{0}DOB {1}", Environment.NewLine, dob.ToShortDateString)
            End If
            leader &= Environment.NewLine & Environment.NewLine

            If LblSponsor.Text.Trim.Length > 0 Then
                leader &= String.Format("Parent{0}{1}{0}{0}", Environment.NewLine, LblSponsor.Text.Trim)
            End If

            ' These tests use the untrimmed text while the appended value is trimmed, so a pane
            ' holding only spaces still adds its heading.
            If RECChild.Text.Length > 0 Then
                leader &= String.Format("CRM Child Marketing Information{0}{1}{0}{0}", Environment.NewLine, RECChild.Text.Trim)
            End If

            If RECParent.Text.Length > 0 Then
                leader &= String.Format("CRM Parent Marketing Information{0}{1}{0}{0}", Environment.NewLine, RECParent.Text.Trim)
            End If

            My.Computer.Clipboard.SetText(leader.Trim)
            XtraMessageBox.Show(LookAndFeel, Me, "The CRM Marketing Information has been copied to the clipboard", "CRM Marketing Information")

        Catch ex As Exception
            ExceptionForm.ShowDialog(Me, ex, "FrmWaitListSchoolMaintenance.BtnCopyAll_Click", "Error", "")
        End Try

    End Sub

    ''' <summary>
    ''' Builds one export record per row currently in the grid view, in view order, so grid filters
    ''' limit what is exported. Each record pairs the child's fields with the sponsor row looked up
    ''' by SponsorID.
    ''' </summary>
    Private Sub BtnExport_Click(sender As Object, e As EventArgs) Handles BtnExport.Click

        Try

            Dim row As DataRow
            Dim childList As New List(Of AR.WaitListRecord)

            Dim sponsorId As Integer
            Dim sponsorRow As DataRow
            Dim sponsorDob As Date

            For i As Integer = 0 To GV_Child.RowCount - 1
                row = GV_Child.GetDataRow(i)
                Dim child As New AR.WaitListRecord
                child.ChildLastName = GetCleanString(row.Item("LastName"))
                child.ChildFirstName = GetCleanString(row.Item("FirstName"))
                child.ChildMiddleInit = GetCleanString(row.Item("MI"))
                child.ChildGender = GetGender(DirectCast(row.Item("Gender"), String))
                child.ChildRelationship = GetChildRelationship(DirectCast(row.Item("ChildRelTID"), Integer))
                child.ChildDOB = DirectCast(row.Item("DOB"), Date).ToShortDateString
                child.RegDate = DirectCast(row.Item("DateAndTime"), Date).ToString("g")

                sponsorId = DirectCast(row.Item("SponsorID"), Integer)
                sponsorRow = _sponsorDict(sponsorId)
                child.LastName = GetCleanString(sponsorRow.Item("LastName"))
                child.FirstName = GetCleanString(sponsorRow.Item("FirstName"))
                child.MiddleInit = GetCleanString(sponsorRow.Item("MI"))
                ' A sponsor DOB that does not parse as a date, or falls in the year 1900, is
                ' exported as an empty string. Any other DOB is passed through as its stored
                ' string.
                If IsDate(sponsorRow.Item("DOB")) = True Then
                    sponsorDob = Date.Parse(CType(sponsorRow.Item("DOB"), String))
                    If sponsorDob.Year = 1900 Then
                        child.DOB = ""
                    Else
                        child.DOB = DirectCast(sponsorRow.Item("DOB"), String)
                    End If
                Else
                    child.DOB = ""
                End If
                child.Gender = DirectCast(sponsorRow.Item("Gender"), String)
                child.Email = DirectCast(sponsorRow.Item("Email"), String)
                child.Address1 = GetCleanString(sponsorRow.Item("AddressLine1"))
                child.Address2 = GetCleanString(sponsorRow.Item("AddressLine2"))
                child.City = GetCleanString(sponsorRow.Item("City"))
                child.State = GetCleanString(sponsorRow.Item("Region"))
                child.ZipCode = GetCleanString(sponsorRow.Item("PostalCode"))
                child.Phone1AreaCode = GetCleanString(sponsorRow.Item("AreaCode1"))
                child.Phone1Number = GetCleanString(sponsorRow.Item("Phone1"))
                ' Phone types are looked up only for numbers that are present. A missing number
                ' gets a single space as its type.
                If child.Phone1Number.Trim.Length > 0 Then
                    child.Phone1Type = GetPhoneType(DirectCast(sponsorRow.Item("Phone1TID"), Integer))
                Else
                    child.Phone1Type = " "
                End If
                child.Phone2AreaCode = GetCleanString(sponsorRow.Item("AreaCode2"))
                child.Phone2Number = GetCleanString(sponsorRow.Item("Phone2"))
                If child.Phone2Number.Trim.Length > 0 Then
                    child.Phone2Type = GetPhoneType(DirectCast(sponsorRow.Item("Phone2TID"), Integer))
                Else
                    child.Phone2Type = " "
                End If
                childList.Add(child)
            Next

            ' With no visible rows the export dialog is not opened.
            If childList.Count = 0 Then Exit Sub

            Using frm As New FrmWaitListExport(childList, _userID, _schoolId, DatabaseHelper.ConnectionString)
                frm.ShowDialog(Me)
            End Using


        Catch ex As Exception
            ExceptionForm.ShowDialog(Me, ex, "FrmWaitListSchoolMaintenance.BtnExport_Click", "Error", "")
        End Try

    End Sub

    ''' <summary>
    ''' Keeps the three copy buttons enabled only while a sponsor is shown. The label is set in
    ''' GV_Child_FocusedRowChanged, so the buttons follow the focused row.
    ''' </summary>
    Private Sub LblSponsor_TextChanged(sender As Object, e As EventArgs) Handles LblSponsor.TextChanged

        If LblSponsor.Text.Trim.Length > 0 Then
            BtnCopyAll.Enabled = True
            BtnCopyEmail.Enabled = True
            BtnCopyPhone.Enabled = True
        Else
            BtnCopyAll.Enabled = False
            BtnCopyEmail.Enabled = False
            BtnCopyPhone.Enabled = False
        End If

    End Sub

    Private Sub REC_KeyDown(sender As Object, e As KeyEventArgs) Handles RECParent.KeyDown,
                                                                         RECChild.KeyDown
        ' The Tab key in either CRM pane moves focus forward to the next control.
        If e.KeyCode = Keys.Tab Then
            Me.ProcessTabKey(True)
        End If

    End Sub

    Private Sub GC_Child_MouseDoubleClick(sender As Object, e As MouseEventArgs) Handles GC_Child.MouseDoubleClick

        'ignore mouse clicks not on a grid row and if it is a parent row expansion
        Dim hi = GridViewHelper.GetGridHitInfo(sender, e)
        ' BtnEnroll_Click ignores its sender and event arguments, so Nothing can be passed.
        ' Enrollment then runs for the focused row, as it does for the button.
        If hi.Column IsNot Nothing AndAlso hi.RowHandle >= 0 Then
            BtnEnroll_Click(Nothing, Nothing)
        End If

    End Sub

    ''' <summary>
    ''' Sorts the Age column by the underlying DOB instead of by the displayed age text.
    ''' Date.Compare puts the earlier birth date first on an ascending sort, so the oldest child
    ''' comes first.
    ''' </summary>
    Private Sub GV_Child_CustomColumnSort(sender As Object,
                                          e As CustomColumnSortEventArgs) Handles GV_Child.CustomColumnSort
        Try
            If String.Compare(e.Column.Name, Age.Name, False) = 0 Then

                Dim dv As DataView = CType(GV_Child.DataSource, DataView)
                Dim rv1 As DataRowView = dv.Item(e.ListSourceRowIndex1)
                Dim rv2 As DataRowView = dv.Item(e.ListSourceRowIndex2)
                Dim dob1 As Date = Date.Parse(rv1.Item("DOB").ToString())
                Dim dob2 As Date = Date.Parse(rv2.Item("DOB").ToString())
                e.Result = Date.Compare(dob1, dob2)
                e.Handled = True
            End If

        Catch ex As Exception
            ' On a parse failure the error is logged and e.Handled stays False, so the grid falls
            ' back to its own comparison for that pair.
            _Logger.Error(ex.Message, ex)
        End Try

    End Sub

    ''' <summary>
    ''' Fills the unbound Age column from each row's DOB, measured against today's date in the short
    ''' display form.
    ''' </summary>
    Private Sub GV_Child_CustomUnboundColumnData(sender As Object, e As CustomColumnDataEventArgs) Handles GV_Child.CustomUnboundColumnData

        If String.Compare(e.Column.Name, "Age", True) = 0 Then
            Dim dr As DataRow = GV_Child.GetDataRow(GV_Child.GetRowHandle(e.ListSourceRowIndex))
            Dim dob As Date = Date.Parse((DirectCast(dr("DOB"), Date)).ToString)
            e.Value = Person.AgeOfPerson(dob, Date.Today, AgeTypeDisplay.Short, False)
        End If

    End Sub

    ''' <summary>
    ''' Refreshes the detail panel and the button states for the focused child. The sponsor CRM pane
    ''' comes from _sponsorDict, the comment from the row, and the two sponsor labels from both
    ''' sponsor maps.
    ''' </summary>
    Private Sub GV_Child_FocusedRowChanged(sender As Object, e As FocusedRowChangedEventArgs) Handles GV_Child.FocusedRowChanged


        If _loadComplete = False Then Exit Sub

        ' When a filter or reload leaves no rows, the panel is emptied and Enroll and Export are
        ' disabled. Clearing LblSponsor also disables the copy buttons through its TextChanged
        ' handler.
        If GV_Child.RowCount = 0 Then
            MemoComment.Text = ""
            BtnEnroll.Enabled = False
            BtnExport.Enabled = False
            LblSponsor.Text = ""
            RECChild.HtmlText = ""
            RECParent.HtmlText = ""
            Exit Sub
        End If

        BtnEnroll.Enabled = True
        BtnExport.Enabled = True

        Dim dr As DataRow = GV_Child.GetDataRow(GV_Child.FocusedRowHandle)
        Dim sponsorID As Integer = CType(dr("SponsorID"), Integer)

        RECChild.HtmlText = DirectCast(dr("CRMInfo"), String)
        Dim sponsorRow As DataRow = _sponsorDict(sponsorID)
        RECParent.HtmlText = DirectCast(sponsorRow("CRMInfo"), String)

        Dim m As DataRowView = CType(GV_Child.GetRow(GV_Child.FocusedRowHandle), DataRowView)

        If m IsNot Nothing Then
            Dim comment As String = DirectCast(m.Item("Comment"), String)
            MemoComment.Text = comment
            Dim rowSponsorId As Integer = CType(m.Item(1), Integer)

            ' The copy buttons' Tag values belong to the previous row, so they are reset before
            ' the labels are refilled.
            BtnCopyAll.Tag = Nothing
            BtnCopyPhone.Tag = Nothing
            BtnCopyEmail.Tag = Nothing
            UpdateTabTextBox(_sponsorDict, rowSponsorId, LblSponsor)
            UpdateTabTextBox(_secondSponsorDict, rowSponsorId, Lbl2ndSponsor)
            ' The second-sponsor tab is shown only when the focused sponsor has second-sponsor
            ' text.
            If Lbl2ndSponsor.Text.Trim.Length > 0 Then
                Tab2ndSponsor.PageVisible = True
            Else
                Tab2ndSponsor.PageVisible = False
            End If

            GridViewHelper.HighlightFocusedRow(GV_Child)
        End If

    End Sub

    ''' <summary>
    ''' Re-runs the focus handler with no arguments, so the panel and buttons follow each change in
    ''' the number of rows.
    ''' </summary>
    Private Sub GV_Child_RowCountChanged(sender As Object, e As EventArgs) Handles GV_Child.RowCountChanged

        GV_Child_FocusedRowChanged(Nothing, Nothing)

    End Sub

    ''' <summary>
    ''' Shows the CRM location mapping dialog and then reloads the school's mapping. The result is
    ''' True only when the reloaded mapping has a non-empty CRMLocationId.
    ''' </summary>
    Private Function ProcessCRMMapping() As Boolean

        Dim result As Boolean
        Try
            ' The flag is reset first so that afterwards it reflects only the dialog just shown.
            _hasChanged = False
            Using frm As New FrmCRMLocationMapping()
                frm.IsAuthenticated = _isAuthenticated
                frm.UserId = FrmWaitListSchoolMaintenance._userID
                frm.SchoolId = _schoolId
                frm.ShowDialog(Me)
                _hasChanged = frm.IsChanged
                _isAuthenticated = frm.IsAuthenticated
            End Using
            ' The mapping is rebuilt and reloaded after the dialog closes, so the result reflects
            ' what the dialog saved rather than any earlier state.
            _crmSchoolMapping = New CRMSchoolMappingItem With {.SchoolId = _schoolId}

            _crmSchoolMapping.Load()
            Me.LoadCRMOrganizationId()
            If _crmSchoolMapping Is Nothing OrElse String.IsNullOrEmpty(_crmSchoolMapping.CRMLocationId) Then
                result = False
            Else
                result = True
            End If

        Catch ex As Exception
            ' Errors are re-thrown unchanged, so handling them is left to the caller.
            Throw
        End Try

        Return result

    End Function

    ''' <summary>
    ''' Shows the CRM status mapping dialog and keeps its changed and authentication flags. The
    ''' function returns True whenever the dialog closes without an exception, whatever the user did
    ''' in it.
    ''' </summary>
    Private Function ProcessCRMStatusMapping() As Boolean

        Dim result As Boolean
        Try
            _hasChanged = False
            Using frm As New FrmCRMStatusMapping()
                frm.IsAuthenticated = _isAuthenticated
                frm.UserId = FrmWaitListSchoolMaintenance._userID
                frm.SchoolId = _schoolId
                frm.ShowDialog(Me)
                _hasChanged = frm.IsChanged
                _isAuthenticated = frm.IsAuthenticated
            End Using

            result = True

        Catch ex As Exception
            Throw
        End Try


        Return result
    End Function

#End Region

End Class
