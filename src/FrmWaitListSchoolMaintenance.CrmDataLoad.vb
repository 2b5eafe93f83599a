' Turns CRM family records into a DataSet of sponsor and child rows for the wait-list grid, and
' loads that data, shows text for a selected sponsor, and runs the CRM login and location-mapping
' checks. LoadWebServiceData is the entry point: it refreshes the already-imported person list,
' makes sure a school mapping exists, fetches families, calls ConvertToFamilyDataSet, then maps
' phone type names to local ids and indexes sponsor rows by sponsor id in form-level dictionaries.
' UpdateTabTextBox renders one sponsor row from such a dictionary, and BuildQaCrmString flattens
' the HTML CRMInfo text of the rows into plain text. ReturnAMPM and ReturnDays render one
' enrollment's weekly schedule for the child info.
Imports System.Environment
Imports System.Net
Imports System.Text.RegularExpressions
Imports TelmeTia.CRMData
Imports TelmeTia.CRMSession
Imports TelmeTia.Support
Imports TelmeTia.Support.TelmeTia
Imports DevExpress.Utils.Menu
Imports DevExpress.XtraEditors
Imports DevExpress.XtraGrid.Columns
Imports Newtonsoft.Json

Partial Friend NotInheritable Class FrmWaitListSchoolMaintenance
    Inherits DevExpress.XtraEditors.XtraForm

#Region "Global Variables"

#End Region

#Region "Data Load Methods"

    ''' <summary>
    ''' Convert the Parse records to a DataSet
    ''' </summary>
    ''' <param name="crmFamilies"></param>
    ''' <param name="crmEnrollments"></param>
    ''' <param name="version"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Function ConvertToFamilyDataSet(ByVal crmFamilies As List(Of CRMPendingExport), Optional ByVal crmEnrollments As List(Of CRMEnrollments) = Nothing, Optional ByVal version As Integer = 2) As DataSet

        ' Hides the missing-data label at the start so it reflects only this batch; it is shown
        ' again below if any child lacks a first or last name.
        Cursor.Current = Cursors.WaitCursor
        lblMissingData.Visible = False

        Dim workDs As DataSet = SetupDataset(2)
        Dim sponsorDt As DataTable = workDs.Tables("Sponsor")
        Dim childDt As DataTable = workDs.Tables("Child")
        Dim sponsorRow As DataRow
        Dim childRow As DataRow
        Dim scheduleFullDay As String = String.Empty
        Dim crmInfo As String = String.Empty

        ' Null or empty input returns the DataSet with its empty tables rather than Nothing, so a
        ' caller can still bind to it.
        If crmFamilies Is Nothing OrElse crmFamilies.Count = 0 Then
            Return workDs
        End If

        ' Only families that pass both IncludeFamily with "Withdrawn" and IncludeFamilyAllEnrolled
        ' become sponsor rows; each accepted family gives one sponsor row plus one child row per
        ' non-withdrawn child.
        For Each sp As CRMPendingExport In crmFamilies.FindAll(Function(p) IncludeFamily(p, "Withdrawn") AndAlso IncludeFamilyAllEnrolled(p))
            sponsorRow = sponsorDt.NewRow
            ' Columns not assigned below, such as DOB, address and phone type fields when the CRM
            ' has no value, keep whatever InitializeSponsorRow puts in them.
            InitializeSponsorRow(sponsorRow, version)
            Dim sponsorId As Integer = sp.Sponsor.Id
            Dim crmFamilyId As Integer = sp.FamilyId
            sponsorRow("FamilyID") = crmFamilyId
            sponsorRow("SponsorID") = sponsorId
            sponsorRow("LastName") = sp.Sponsor.LastName
            sponsorRow("FirstName") = sp.Sponsor.FirstName
            sponsorRow("Gender") = sp.Sponsor.Gender
            If sp.Sponsor.DateOfBirth.HasValue Then
                sponsorRow("DOB") = sp.Sponsor.DateOfBirth.Value.ToShortDateString
            End If
            sponsorRow("Email") = sp.Sponsor.Email
            If sp.Sponsor.Address IsNot Nothing Then
                sponsorRow("AddressLine1") = sp.Sponsor.Address.Address1
                sponsorRow("AddressLine2") = sp.Sponsor.Address.Address2
                sponsorRow("City") = sp.Sponsor.Address.Locality
                sponsorRow("Region") = sp.Sponsor.Address.Region
                sponsorRow("PostalCode") = sp.Sponsor.Address.PostCode
            End If
            ' primary phone
            If sp.Sponsor.PrimaryPhone IsNot Nothing Then
                ' pull the area code and remove the parentheses
                If sp.Sponsor.PrimaryPhone.Number.Trim.StartsWith("(") Then
                    ' A number written as "(555)123-4567" splits into area code "555" (characters
                    ' 1 to 3) and "123-4567" (from index 5 on); with a space after the parenthesis
                    ' the phone part keeps that leading space. A number without a leading "(" goes
                    ' whole into Phone1 with an empty area code.
                    sponsorRow("AreaCode1") = sp.Sponsor.PrimaryPhone.Number.Trim.Substring(1, 3)
                    sponsorRow("Phone1") = sp.Sponsor.PrimaryPhone.Number.Trim.Substring(5)
                Else
                    sponsorRow("AreaCode1") = String.Empty
                    sponsorRow("Phone1") = sp.Sponsor.PrimaryPhone.Number
                End If
                If sp.Sponsor.PrimaryPhone.Type IsNot Nothing Then
                    ' Phone1TID here holds the CRM type id; LoadWebServiceData later overwrites it
                    ' with a local id looked up from Phone1TypeString.
                    sponsorRow("Phone1TID") = sp.Sponsor.PrimaryPhone.Type.Id
                    If sp.Sponsor.PrimaryPhone.Type.Values IsNot Nothing Then
                        sponsorRow("Phone1TypeString") = sp.Sponsor.PrimaryPhone.Type.Values.Value
                    End If
                End If
            End If

            ' alternate phone
            If sp.Sponsor.AlternatePhone IsNot Nothing Then
                ' Same area-code split as the primary phone.
                If sp.Sponsor.AlternatePhone.Number.Trim.StartsWith("(") Then
                    sponsorRow("AreaCode2") = sp.Sponsor.AlternatePhone.Number.Trim.Substring(1, 3)
                    sponsorRow("Phone2") = sp.Sponsor.AlternatePhone.Number.Trim.Substring(5)
                Else
                    sponsorRow("AreaCode2") = String.Empty
                    sponsorRow("Phone2") = sp.Sponsor.AlternatePhone.Number
                End If
                If sp.Sponsor.AlternatePhone.Type IsNot Nothing Then
                    sponsorRow("Phone2TID") = sp.Sponsor.AlternatePhone.Type.Id
                    If sp.Sponsor.AlternatePhone.Type.Values IsNot Nothing Then
                        sponsorRow("Phone2TypeString") = sp.Sponsor.AlternatePhone.Type.Values.Value
                    End If
                End If
            End If

            ' A missing relation is stored as an empty string rather than left unset.
            sponsorRow("CRMChildRel") = If(sp.Sponsor.RelationToChild Is Nothing, String.Empty, sp.Sponsor.RelationToChild)

            ' Each FormatCRMInformation call takes a label, the text built so far and a value, and
            ' returns the accumulated text; the order of these calls is the order of entries in
            ' the sponsor's info block.
            sponsorRow("CRMInfo") = FormatCRMInformation("Alternate Email Address", sponsorRow("CRMInfo"), sp.Sponsor.AlternateEmail?.Trim)
            sponsorRow("CRMInfo") = FormatCRMInformation("Special Employee", sponsorRow("CRMInfo"), sp.SpecialEmployer)

            If sp.SourceType IsNot Nothing Then
                If sp.SourceType.Values IsNot Nothing Then
                    sponsorRow("CRMInfo") = FormatCRMInformation("Lead Source", sponsorRow("CRMInfo"), sp.SourceType.Values.Value)
                End If
            End If

            If sp.InquiryType IsNot Nothing AndAlso sp.InquiryType.Values IsNot Nothing Then
                sponsorRow("CRMInfo") = FormatCRMInformation("Inquiry Source", sponsorRow("CRMInfo"), sp.InquiryType.Values.Value)
            End If

            sponsorRow("CRMInfo") = FormatCRMInformation("Referred By", sponsorRow("CRMInfo"), sp.Sponsor.ReferredBy)

            sponsorRow("CRMInfo") = FormatCRMInformation("Marketing Notes", sponsorRow("CRMInfo"), sp.Sponsor.MarketingNote)
            ' The three contact flags are passed as their ToString text, "True" or "False".
            sponsorRow("CRMInfo") = FormatCRMInformation("Do Not Call", sponsorRow("CRMInfo"), sp.DoNotCall.ToString)
            sponsorRow("CRMInfo") = FormatCRMInformation("Do Not Email", sponsorRow("CRMInfo"), sp.DoNotEmail.ToString)
            sponsorRow("CRMInfo") = FormatCRMInformation("Do Not Text", sponsorRow("CRMInfo"), sp.DoNotText.ToString)

            sponsorRow("CRMInfo") = FormatCRMInformation("Notes", sponsorRow("CRMInfo"), sp.Comments)
            ' AddedDate is a string; CDate parses it with the current culture and only the short
            ' date is kept, while an empty or null value passes Nothing instead.
            sponsorRow("CRMInfo") = FormatCRMInformation("Date Added", sponsorRow("CRMInfo"), If(String.IsNullOrEmpty(sp.Sponsor.AddedDate), Nothing, CDate(sp.Sponsor.AddedDate).ToShortDateString()))

            ' The accumulated HTML is wrapped in a 9pt Tahoma style; an empty result is stored as
            ' an empty string instead of an empty styled body.
            crmInfo = CStr(sponsorRow("CRMInfo"))
            If Not String.IsNullOrEmpty(crmInfo) Then
                ''put the font size back in
                sponsorRow("CRMInfo") = String.Format("<BODY STYLE=""font-size : 9pt; font-family : Tahoma"">{0}</font>", crmInfo)
            Else
                sponsorRow("CRMInfo") = String.Empty
            End If
            sponsorDt.Rows.Add(sponsorRow)
            ' Withdrawn children are dropped one by one through StatusContains, even inside an
            ' accepted family.
            For Each ch As CRMChild In sp.Children.FindAll(Function(c) Not (StatusContains(c.Status, "Withdrawn")))

                childRow = childDt.NewRow
                InitializeChildRow(childRow, version)
                scheduleFullDay = ""
                ' The flag depends on whether this CRM child id is in PersonsAlreadyImportedList,
                ' which LoadWebServiceData refreshes before calling this method;
                ' ReturnEnrolledMappingValue converts the Boolean into the stored value.
                childRow("IsAlreadyImported") = ExternalSystemMapping.ReturnEnrolledMappingValue(ExternalSystemMapping.PersonsAlreadyImportedList.Exists(Function(s) s.CRM_ID = ch.Id))
                childRow("FamilyId") = crmFamilyId
                childRow("SponsorID") = sponsorId
                childRow("ChildID") = ch.Id

                ' A missing first or last name is replaced with "Unknown" on the CRM object
                ' itself, the row is marked through IsMissingNameData, and the form's warning
                ' label is shown.
                If String.IsNullOrEmpty(ch.FirstName) Then
                    childRow("IsMissingNameData") = 1
                    ch.FirstName = "Unknown"
                    lblMissingData.Visible = True
                End If

                If String.IsNullOrEmpty(ch.LastName) Then
                    childRow("IsMissingNameData") = 1
                    ch.LastName = "Unknown"
                    lblMissingData.Visible = True
                End If
                childRow("LastName") = ch.LastName
                childRow("FirstName") = ch.FirstName
                ' FullName is "Last, First", for example "Smith, Ann".
                childRow("FullName") = String.Format("{0}, {1}", ch.LastName, ch.FirstName)
                childRow("MI") = String.Empty
                If ch.DateOfBirth.HasValue Then
                    childRow("DOB") = ch.DateOfBirth.Value.ToShortDateString()
                End If
                childRow("DateAndTime") = If(ch.SystemDate.HasValue, ch.SystemDate.Value.ToShortDateString(), Nothing)
                childRow("Comment") = ch.Comments

                ' Gender is matched on its lowercased first letter: "Male" gives M, "Girl" or
                ' "female" gives F, and anything else, including an empty string, gives U.
                Dim gender As String = ch.Gender.ToLower
                If gender.StartsWith("m") Then
                    gender = "M"
                ElseIf gender.StartsWith("g") OrElse gender.StartsWith("f") Then
                    gender = "F"
                Else
                    gender = "U"
                End If

                childRow("Gender") = gender

                If ch.Status IsNot Nothing AndAlso ch.Status.Values IsNot Nothing Then
                    ' Status uses Values.Name, while the other lookup fields below use
                    ' Values.Value.
                    childRow("CRMInfo") = FormatCRMInformation("Status", childRow("CRMInfo"), ch.Status.Values.Name)
                End If

                If ch.CustomType1 IsNot Nothing Then
                    If ch.CustomType1.Values IsNot Nothing Then
                        childRow("CRMInfo") = FormatCRMInformation("Child Type", childRow("CRMInfo"), ch.CustomType1.Values.Value)
                    End If
                End If

                childRow("CRMInfo") = FormatCRMInformation("Child of Staff", childRow("CRMInfo"), ch.IsChildOfStaff.ToString)
                childRow("CRMInfo") = FormatCRMInformation("Date Added", childRow("CRMInfo"), If(String.IsNullOrEmpty(ch.AddedDate), Nothing, CDate(ch.AddedDate).ToShortDateString()))

                If ch.StatusDetails IsNot Nothing Then
                    ' Expected start and wait-list dates are parsed and shortened like Date Added;
                    ' an empty string passes Nothing.
                    childRow("CRMInfo") = FormatCRMInformation("Expected Start Date", childRow("CRMInfo"), If(String.IsNullOrEmpty(ch.StatusDetails.ExpectedStartDate), Nothing, CDate(ch.StatusDetails.ExpectedStartDate).ToShortDateString()))
                    childRow("CRMInfo") = FormatCRMInformation("Wait List Date", childRow("CRMInfo"), If(String.IsNullOrEmpty(ch.StatusDetails.WaitListDate), Nothing, CDate(ch.StatusDetails.WaitListDate).ToShortDateString()))

                    If ch.StatusDetails.WaitListPriority IsNot Nothing Then
                        If ch.StatusDetails.WaitListPriority.Values IsNot Nothing Then
                            childRow("CRMInfo") = FormatCRMInformation("Wait List Priority", childRow("CRMInfo"), ch.StatusDetails.WaitListPriority.Values.Value)
                        End If
                    End If
                End If

                childRow("CRMInfo") = FormatCRMInformation("Prior Child Care", childRow("CRMInfo"), ch.PriorChildCare)
                childRow("CRMInfo") = FormatCRMInformation("Prior Location", childRow("CRMInfo"), ch.PriorLocation)
                childRow("CRMInfo") = FormatCRMInformation("Prior Likes", childRow("CRMInfo"), ch.PriorLikes)
                childRow("CRMInfo") = FormatCRMInformation("Prior DisLike", childRow("CRMInfo"), ch.PriorDislikes)
                childRow("CRMInfo") = FormatCRMInformation("Prior Child Care Notes", childRow("CRMInfo"), ch.PriorSituationComment)
                childRow("CRMInfo") = FormatCRMInformation("Preferred Name", childRow("CRMInfo"), ch.PreferredName)


                If ch.ReasonForChange IsNot Nothing AndAlso ch.ReasonForChange.Values IsNot Nothing Then
                    childRow("CRMInfo") = FormatCRMInformation("Reason for Change", childRow("CRMInfo"), ch.ReasonForChange.Values.Value)
                End If


                ' enrollment data
                If ch.EnrollmentsLink IsNot Nothing AndAlso ch.EnrollmentsLink.Count > 0 Then
                    ' Only the first enrollment link group and its first link are used;
                    ' GetEnrollments retrieves the enrollment from that Href, and a Nothing result
                    ' leaves the child without a schedule block.
                    Dim links As List(Of CRMLinks) = ch.EnrollmentsLink(0).Links

                    Dim currentEnrollment As CRMEnrollments = GetEnrollments(links(0).Href)

                    ' Schedule info 
                    If currentEnrollment IsNot Nothing Then
                        ' hours
                        scheduleFullDay = String.Format("<ul>
                                                              <li>Monday: {0}</li>
                                                              <li>Tuesday: {1}</li>
                                                              <li>Wednesday: {2}</li>
                                                              <li>Thursday: {3}</li>
                                                              <li>Friday: {4}</li>                                                      
                                                              {5}
                                                              </ul>",
                                                            ReturnAMPM(currentEnrollment.Schedule.Monday),
                                                            ReturnAMPM(currentEnrollment.Schedule.Tuesday),
                                                            ReturnAMPM(currentEnrollment.Schedule.Wednesday),
                                                            ReturnAMPM(currentEnrollment.Schedule.Thursday),
                                                            ReturnAMPM(currentEnrollment.Schedule.Friday),
                                                         ReturnDays(currentEnrollment.Schedule))
                        ' The list has one item per weekday showing "Am", "Pm", "AmPm" or nothing,
                        ' followed by the counts from ReturnDays, and is appended after all other
                        ' child entries under an underlined Schedule heading.
                        scheduleFullDay = String.Format(" <u>Schedule</u>:{0}", scheduleFullDay)
                        childRow("CRMInfo") = String.Format("{0}{1}", CStr(childRow("CRMInfo")), scheduleFullDay)

                    End If
                End If

                ' Now format the entire comment
                crmInfo = CStr(childRow("CRMInfo"))
                ' Unlike the sponsor block, emptiness here is tested after trimming, so text made
                ' only of spaces is stored as an empty string.
                If crmInfo.Trim.Length > 0 Then
                    ''put the font size back in
                    childRow("CRMInfo") = String.Format("<BODY STYLE=""font-size : 9pt; font-family : Tahoma"">{0}</font>", crmInfo)
                Else
                    childRow("CRMInfo") = String.Empty
                End If
                childDt.Rows.Add(childRow)

            Next
        Next

        Return workDs


    End Function

    ''' <summary>
    ''' Am alone gives "Am", Pm alone gives "Pm", both give "AmPm", and neither gives an empty
    ''' string.
    ''' </summary>
    Private Function ReturnAMPM(ByVal ampm As CRM_AMPM) As String

        Dim returnString As String = String.Empty
        If ampm.Am Then
            returnString = returnString & "Am"
        End If

        If ampm.Pm Then
            returnString = returnString & "Pm"
        End If


        Return returnString

    End Function

    ''' <summary>
    ''' Counts Monday to Friday only: a day with both Am and Pm is full, a day with exactly one is
    ''' half, a day with neither is not counted. With Monday Am and Pm, Tuesday Am only and the rest
    ''' empty, the text reads Full Days: 1 and Half Days: 1. The two li items are meant to sit
    ''' inside the ul built in ConvertToFamilyDataSet.
    ''' </summary>
    Private Function ReturnDays(ByVal schedule As CRMSchedule) As String

        Dim fullDayCount As Integer = 0
        Dim halfDayCount As Integer = 0

        If schedule.Monday.Am AndAlso schedule.Monday.Pm Then
            fullDayCount += 1
        ElseIf schedule.Monday.Am Or schedule.Monday.Pm Then
            halfDayCount += 1
        End If

        If schedule.Tuesday.Am AndAlso schedule.Tuesday.Pm Then
            fullDayCount += 1
        ElseIf schedule.Tuesday.Am Or schedule.Tuesday.Pm Then
            halfDayCount += 1
        End If

        If schedule.Wednesday.Am AndAlso schedule.Wednesday.Pm Then
            fullDayCount += 1
        ElseIf schedule.Wednesday.Am Or schedule.Wednesday.Pm Then
            halfDayCount += 1
        End If

        If schedule.Thursday.Am AndAlso schedule.Thursday.Pm Then
            fullDayCount += 1
        ElseIf schedule.Thursday.Am Or schedule.Thursday.Pm Then
            halfDayCount += 1
        End If

        If schedule.Friday.Am AndAlso schedule.Friday.Pm Then
            fullDayCount += 1
        ElseIf schedule.Friday.Am Or schedule.Friday.Pm Then
            halfDayCount += 1
        End If

        Return String.Format("<li>Full Days: {0}</li>{1}<li>Half Days: {2}</li>", fullDayCount, Environment.NewLine, halfDayCount)

    End Function

    Public Sub LoadWebServiceData()

        ' _loadComplete stays False until the grid and dictionaries are rebuilt; any early exit
        ' below leaves it False.
        Cursor.Current = Cursors.WaitCursor
        _loadComplete = False
        _sponsorDict.Clear()
        _allChildList.Clear()
        _secondSponsorDict.Clear()

        ' Retrieve The Persons already imported
        ExternalSystemMapping.PersonsAlreadyImportedList = ExternalSystemMapping.GetPersonsAlreadyEnrolled(_schoolId, ExternalSystemMapping.PersonMappingKey)
        ' The school mapping is loaded only while _crmSchoolMapping is Nothing; later calls reuse
        ' it, and LoadCRMOrganizationId runs only with that load.
        If _crmSchoolMapping Is Nothing Then
            Me.Cursor = Cursors.WaitCursor
            _crmSchoolMapping = New CRMSchoolMappingItem With {.SchoolId = _schoolId}
            _crmSchoolMapping.Load()

            LoadCRMOrganizationId()
            Me.Cursor = Cursors.Default
        End If

        ' Without a CRM organization id no families can be fetched, so the user is told and the
        ' grid is not rebound.
        If String.IsNullOrEmpty(_crmSchoolMapping.CRMOrganizationId) Then
            XtraMessageBox.Show(Me, "Location Mapping must be set up before proceeding.", "CRM Family Data", MessageBoxButtons.OK, MessageBoxIcon.Information)
            Exit Sub
        End If

        Dim sp As List(Of CRMPendingExport) = GetCRMFamilies(_crmSchoolMapping.CRMOrganizationId)

        ' Must follow the refresh of PersonsAlreadyImportedList above, because each child's
        ' IsAlreadyImported value is computed from it during the conversion.
        _workDs = ConvertToFamilyDataSet(sp, Nothing, 2)

        ' convert the means for communication (the phone types) into zalnevel ids; kept as string for convenience
        Dim typeString As String
        Dim phoneTypeId As Integer
        For Each sponsorRow As DataRow In _workDs.Tables("Sponsor").Rows
            typeString = CStr(sponsorRow("Phone1TypeString")).Trim
            ' The "Home" id, when the dictionary has it, is the fallback for either phone whose
            ' type name is empty or not found: a type name found in the dictionary stores its id,
            ' any other stores the Home id. phoneTypeId starts at 0 and only this lookup changes
            ' it.
            If _crmReversePhoneTypesDict.ContainsKey("Home") Then
                phoneTypeId = _crmReversePhoneTypesDict("Home")
            End If
            If typeString.Length > 0 AndAlso _crmReversePhoneTypesDict.ContainsKey(typeString) Then
                sponsorRow("Phone1TID") = _crmReversePhoneTypesDict(typeString)
            Else
                sponsorRow("Phone1TID") = phoneTypeId
            End If

            typeString = CStr(sponsorRow("Phone2TypeString")).Trim
            If typeString.Length > 0 AndAlso _crmReversePhoneTypesDict.ContainsKey(typeString) Then
                sponsorRow("Phone2TID") = _crmReversePhoneTypesDict(typeString)
            Else
                sponsorRow("Phone2TID") = phoneTypeId
            End If
        Next

        If _workDs.Tables("Child") Is Nothing Then
            GC_Child.DataSource = Nothing
            Exit Sub
        Else
            ' Clearing and then assigning the data source rebinds the child grid to the newly
            ' built table.
            GC_Child.DataSource = Nothing
            GC_Child.DataSource = _workDs.Tables("Child")
        End If

        ' _allChildList receives every child id in table order.
        For Each cRow As DataRow In _workDs.Tables("Child").Rows
            _allChildList.Add(cRow("ChildID"))
        Next

        Dim tbl As DataTable
        Dim sponsorId As Integer
        tbl = _workDs.Tables("Sponsor")
        If tbl IsNot Nothing Then
            For r As Integer = 0 To tbl.Rows.Count - 1
                sponsorId = tbl.Rows(r)("SponsorID")
                ' When two rows share a SponsorID only the first is indexed; UpdateTabTextBox
                ' reads rows from dictionaries like these.
                If Not _sponsorDict.ContainsKey(sponsorId) Then _sponsorDict.Add(sponsorId, tbl.Rows(r))
            Next r
        End If

        tbl = _workDs.Tables("SecondarySponsor")
        If tbl IsNot Nothing Then
            For r As Integer = 0 To tbl.Rows.Count - 1
                sponsorId = tbl.Rows(r)("SponsorID")
                If Not _secondSponsorDict.ContainsKey(sponsorId) Then _secondSponsorDict.Add(sponsorId, tbl.Rows(r))
            Next r
        End If

        ' The count covers every child row, including those marked as already imported or missing
        ' name data.
        Lbl_Child.Text = String.Format("Children ({0})", _workDs.Tables("Child").Rows.Count)
        _loadComplete = True

        ' With at least one row in the view, the focused-row handler is called directly so the
        ' first row's details appear; the copy and exit buttons are enabled only then.
        If GV_Child.RowCount > 0 Then
            GV_Child_FocusedRowChanged(Nothing, Nothing)
            BtnCRMCopy.Enabled = True
            BtnExit.Enabled = True
        Else
            BtnCRMCopy.Enabled = False
            BtnExit.Enabled = False
        End If


    End Sub

    ''' <summary>
    ''' Flattens a child's and a sponsor's HTML CRMInfo plus a free-text comment into plain-text
    ''' sections, child first, then parent, then the comment, each followed by a dashed line. A
    ''' section whose input is empty or blank is left out, so three empty inputs give an empty
    ''' string. Only comment is checked for Nothing; the other two must be strings.
    ''' </summary>
    Private Function BuildQaCrmString(ByVal comment As String, ByVal sponsorCRMComment As String, ByVal childCRMComment As String) As String

        Dim scheduleComment As String = ""
        Dim tempComment As String

        ' set up the CRM Comments
        ' Child Info
        If childCRMComment.Trim.Length > 0 Then
            ' Break and list tags become newlines before the general tag strip; otherwise the
            ' non-greedy "<.*?>" pattern would remove them and run the items together. For example
            ' "<ul><li>Monday: Am</li>" becomes "Monday: Am" between two newlines.
            tempComment = Regex.Replace(childCRMComment, "<br>|</?br>|<ul><li>|</li>", Environment.NewLine)
            tempComment = Regex.Replace(tempComment, "&nbsp", " ")
            tempComment = Regex.Replace(tempComment, "<.*?>", "")
            scheduleComment = String.Format("CRM Child Information{0}{1}{0}", Environment.NewLine, tempComment)
            scheduleComment = scheduleComment & String.Format("---------------------------------{0}{0}", Environment.NewLine)
        End If
        ' sponsor info

        If sponsorCRMComment.Trim.Length > 0 Then
            tempComment = Regex.Replace(sponsorCRMComment, "<br>|</?br>|<ul><li>|</li>", Environment.NewLine)
            tempComment = Regex.Replace(tempComment, "&nbsp", " ")
            tempComment = Regex.Replace(tempComment, "<.*?>", "")
            scheduleComment = scheduleComment & String.Format("CRM Parent Marketing Information{0}{1}{0}", Environment.NewLine, tempComment)
            scheduleComment = scheduleComment & String.Format("---------------------------------{0}{0}", Environment.NewLine)
        End If

        If comment IsNot Nothing AndAlso comment.Trim.Length > 0 Then
            scheduleComment = scheduleComment & String.Format("Additional Information: {0}{1}", comment, Environment.NewLine)
            scheduleComment = scheduleComment & String.Format("---------------------------------{0}", Environment.NewLine)
        End If

        Return scheduleComment

    End Function

    ''' <summary>
    ''' Expects the one-letter codes stored in the rows; the match is case-sensitive, so "m" or an
    ''' empty string gives "N/A".
    ''' </summary>
    Private Function ReturnGenderForTextBox(ByVal gender As String) As String

        Dim returnGender As String
        If gender.StartsWith("M") Then
            returnGender = "Male"
        ElseIf gender.StartsWith("F") Then
            returnGender = "Female"
        ElseIf gender.StartsWith("U") Then
            returnGender = "Unknown"
        Else
            returnGender = "N/A"
        End If

        Return returnGender

    End Function

    ''' <summary>
    ''' Builds a multi-line summary of the row stored under sponsorId: name and gender, up to two
    ''' phones, email, street, then city, region and postal code, and writes it to the label; a
    ''' missing dictionary or id clears the label.
    ''' </summary>
    Private Sub UpdateTabTextBox(ByVal dict As Dictionary(Of Integer, DataRow), ByVal sponsorId As Integer, ByVal targetLbl As LabelControl)

        Dim phone1 As Boolean

        If dict IsNot Nothing AndAlso dict.ContainsKey(sponsorId) Then
            Dim r As DataRow = dict(sponsorId)
            Dim columnData As String
            Dim displayString As String
            Dim phoneTypeId As Integer

            ' name line
            displayString = String.Format("{0} {1} {2}  ",
                                          CStr(r("FirstName")),
                                          CStr(r("MI")).Trim,
                                          CStr(r("LastName")))

            ' gender
            columnData = CStr(r("Gender"))
            columnData = ReturnGenderForTextBox(columnData)
            displayString = displayString & String.Format("[{0}]{1}", columnData, Environment.NewLine)

            ' phone# line
            columnData = String.Format("{0} {1}",
                                       CStr(r("AreaCode1")),
                                       CStr(r("Phone1")))
            ' An empty area code and number format to " ", which trims to nothing, so that phone
            ' is skipped; when the stored id is in _phoneTypesDict its type name is put in front.
            If columnData.Trim.Length > 0 Then
                phoneTypeId = CInt(r("Phone1TID"))
                If _phoneTypesDict.ContainsKey(phoneTypeId) Then
                    columnData = String.Format("{0} {1}",
                                               _phoneTypesDict(phoneTypeId),
                                               columnData)
                End If

                displayString = displayString & columnData
                phone1 = True

            End If

            columnData = String.Format("{0} {1}",
                                       CStr(r("AreaCode2")),
                                       CStr(r("Phone2")))
            If columnData.Trim.Length > 0 Then
                phoneTypeId = CInt(r("Phone2TID"))
                If _phoneTypesDict.ContainsKey(phoneTypeId) Then
                    ' The "; " separator is added only inside the known-type branch, when the
                    ' first phone was shown.
                    If phone1 Then
                        columnData = String.Format("; {0} {1}",
                                               _phoneTypesDict(phoneTypeId),
                                               columnData)
                    Else
                        columnData = String.Format("{0} {1}",
                                               _phoneTypesDict(phoneTypeId),
                                               columnData)
                    End If
                End If
                displayString = displayString & columnData
            End If

            ' email
            displayString = displayString & Environment.NewLine
            columnData = CStr(r("Email"))
            If columnData.Trim.Length > 0 Then
                displayString = displayString & columnData & Environment.NewLine
            End If

            ' address
            displayString = displayString & CStr(r("AddressLine1"))

            columnData = CStr(r("AddressLine2"))
            If columnData.Trim.Length > 0 Then
                displayString = displayString & ", " & columnData
            End If

            displayString = displayString & Environment.NewLine
            columnData = String.Format("{0}, {1} {2}",
                                       CStr(r("City")),
                                       CStr(r("Region")),
                                       CStr(r("PostalCode")))

            ' With all three parts empty the format yields ", ", whose trimmed length is 1, so
            ' requiring more than 1 drops that line.
            If columnData.Trim.Length > 1 Then
                displayString = displayString & columnData
            End If

            targetLbl.Text = displayString
        Else
            targetLbl.Text = ""
        End If

    End Sub

    ''' <summary>
    ''' Enables TLS 1.0, 1.1 and 1.2 together on the process-wide ServicePointManager; an exception
    ''' is logged and not rethrown.
    ''' </summary>
    Private Sub InitializeSecurityProtocolType()
        Try
            ServicePointManager.SecurityProtocol = SecurityProtocolType.Tls Or SecurityProtocolType.Tls11 Or SecurityProtocolType.Tls12
        Catch ex As Exception
            _Logger.Error(String.Format("Unable to set security protocol type: {0}", ex.Message), ex)
        End Try
    End Sub

    ''' <summary>
    ''' Shows the login dialog until success, Cancel or three failed attempts: _loginCount starts at
    ''' 1 and each failure adds one, so the third failure makes it 4 and ends the loop.
    ''' </summary>
    Private Function PromptForCredentials() As Boolean
        _userName = String.Empty
        Using f As New FrmCRMLogin(UserId)
            f.StartPosition = FormStartPosition.CenterParent
            _loginCount = 1
            Do
                f.ShowDialog(Me)
                If f.DialogResult = System.Windows.Forms.DialogResult.Cancel Then Exit Do
                If Not f.IsAuthenticated Then

                    XtraMessageBox.Show(Me.LookAndFeel, "Login Username and/or Password is incorrect.", "Login Failed", MessageBoxButtons.OK, MessageBoxIcon.Error)
                    _isAuthenticated = False
                    _loginCount += 1
                Else
                    _userName = f.Username
                    _isAuthenticated = f.IsAuthenticated
                    ' On success the entered username and password are saved through
                    ' CRMCredentialManager, and the flags mark credentials as present and the load
                    ' as complete.
                    Dim credentialMgr As New CRMCredentialManager With {.UserName = f.Username, .Password = f.Password}
                    credentialMgr.SaveValues(True)
                    _hasUsernamePassword = True
                    Me.Cursor = Cursors.WaitCursor
                    Application.DoEvents()
                    _loadComplete = True
                    Me.Cursor = Cursors.Default
                    Exit Do
                End If
            Loop While _loginCount <> 4

        End Using
        ' ValidateCredentials runs after the dialog closes whatever the outcome, and the result
        ' combines both flags as they stand afterwards.
        ValidateCredentials()
        Return _hasUsernamePassword AndAlso _isAuthenticated
    End Function


    ''' <summary>
    ''' Returns True at once when a mapping with a CRM location id exists; otherwise a system
    ''' supervisor goes through ProcessCRMMapping and its result is returned, while any other user
    ''' sees a message and gets False.
    ''' </summary>
    Private Function ShowLocationMappingScreen() As Boolean
        Dim mustContinue As Boolean

        If _crmSchoolMapping Is Nothing OrElse String.IsNullOrEmpty(_crmSchoolMapping.CRMLocationId) Then
            If _isSystemSupervisor Then
                mustContinue = ProcessCRMMapping()

            Else
                Dim msg As String = "The current Location\School needs to be mapped to a CRM location." & Environment.NewLine &
                    "Only Zalnevel System Supervisors can access the Map Locations Screen." & Environment.NewLine &
                    " You will need a Zalnevel System Supervisor to do this for you."
                XtraMessageBox.Show(Me, msg, "Map Currrent Location", MessageBoxButtons.OK, MessageBoxIcon.Information)
                mustContinue = False
            End If
        Else
            Return True
        End If
        Return mustContinue
    End Function

#End Region

End Class
