Imports TelmeTia.Support

''' <summary>
''' Builds the CRM sync bodies from the school's database rows. The queries are the string
''' resources GetData (old sync) and GetDataNewSync (children whose enrollments changed since
''' @FromDate); both return the same nine result sets: school hours, accounts, payors, addresses,
''' phones, children, relationships, enrollments and classrooms.
''' </summary>
Public Class CRMDataSyncHelper

    ''' <summary>
    ''' These indexes pick tables out of the DataSet by position, so they must follow the order in
    ''' which both query resources return their result sets. Moving a SELECT in either query without
    ''' changing these constants makes every builder read the wrong table.
    ''' </summary>
    Private Const RS_HOURS As Integer = 0
    Private Const RS_ACCOUNTS As Integer = 1
    Private Const RS_PAYORS As Integer = 2
    Private Const RS_ADDRESSES As Integer = 3
    Private Const RS_PHONES As Integer = 4
    Private Const RS_CHILDREN As Integer = 5
    Private Const RS_RELATIONSHIPS As Integer = 6
    Private Const RS_ENROLLMENTS As Integer = 7
    Private Const RS_CLASSROOMS As Integer = 8

    Private ReadOnly _schoolId As Integer
    Private ReadOnly _crmLocationId As String
    ''' <summary>
    ''' LoadData replaces this field and all the lookups below on every call. The Get methods read
    ''' whatever was loaded last, and until GetData or PreloadNewSync has run, these fields are
    ''' Nothing.
    ''' </summary>
    Private _data As DataSet
    Private _schoolInfo As CRMData.SchoolInfo
    Private _classrooms As List(Of CRMData.Classroom)
    ''' <summary>
    ''' Each dictionary maps a key column value to its rows, kept in the order the query returned
    ''' them. Payors and children are keyed by AccountID, addresses and phones by PersonID, and
    ''' relationships and enrollments by ChildSchoolID.
    ''' </summary>
    Private _payorRows As Dictionary(Of Integer, List(Of DataRow))
    Private _addressRows As Dictionary(Of Integer, List(Of DataRow))
    Private _phoneRows As Dictionary(Of Integer, List(Of DataRow))
    Private _childRows As Dictionary(Of Integer, List(Of DataRow))
    Private _relationshipRows As Dictionary(Of Integer, List(Of DataRow))
    Private _enrollmentRows As Dictionary(Of Integer, List(Of DataRow))
    ''' <summary>
    ''' Only PreloadNewSync sets this. It is the number of distinct accounts among changed children
    ''' that have at least one enrollment period.
    ''' </summary>
    Private _grandTotalAccounts As Integer

    Public Sub New(schoolId As Integer, crmLocationId As String)
        _schoolId = schoolId
        _crmLocationId = crmLocationId
    End Sub

    ''' <summary>
    ''' Running totals of the account bodies built since they were last reset.
    ''' </summary>
    Public Property TotalAccounts As Integer
    ''' <summary>
    ''' GetData overwrites both totals, while GetAccountData adds to them. Nothing in this class
    ''' resets them between status calls.
    ''' </summary>
    Public Property TotalPayors As Integer

    ''' <summary>
    ''' After PreloadNewSync: the ChildSchoolIDs of the changed children, keyed by the
    ''' EnrollmentStatusTID of each child's current (latest) enrollment.
    ''' </summary>
    Public ReadOnly Property EnrollmentStatusChildList As New Dictionary(Of Integer, List(Of Integer))

    ''' <summary>
    ''' The old sync body: the school, every account that is not hidden with its payors and
    ''' children, and the active classrooms.
    ''' </summary>
    Public Function GetData() As CRMData.CRMPostData
        ' Passing Nothing for fromDate means no @FromDate parameter is added, which suits the
        ' old-sync query.
        LoadData(My.Resources.GetData, Nothing)

        Dim data As New CRMData.CRMPostData With {.SchoolInfo = _schoolInfo, .Accounts = New List(Of CRMData.Account), .Classrooms = _classrooms}
        For Each accountRow As DataRow In _data.Tables(RS_ACCOUNTS).Rows
            Dim accountId As Integer = CInt(accountRow("AccountID"))
            Dim account As New CRMData.Account With {.AccountId = accountId, .Payors = Payors(accountId), .Children = New List(Of CRMData.Child)}
            For Each r As DataRow In RowsOf(_childRows, accountId)
                ' SortOrder is 1-based and follows the order of the account's child rows, so the
                ' third child row gets 3.
                Dim child As New CRMData.Child With {.SortOrder = account.Children.Count + 1}
                FillPerson(child, r)
                child.ChildSchoolId = CInt(r("ChildSchoolID"))
                child.PrimaryClassroomId = ClassroomOf(r)
                child.Relationships = Relationships(child.ChildSchoolId)
                child.Enrollments = Enrollments(child.ChildSchoolId)
                account.Children.Add(child)
            Next
            data.Accounts.Add(account)
            ' Payor counts add up across accounts; two accounts with 2 and 1 payors give a
            ' TotalPayors of 3.
            data.TotalPayors += account.Payors.Count
        Next
        ' This body holds every account at once, so the grand total equals the account count. The
        ' properties are overwritten here, not added to.
        data.TotalAccounts = data.Accounts.Count
        data.GrandTotalAccounts = data.Accounts.Count
        TotalAccounts = data.TotalAccounts
        TotalPayors = data.TotalPayors
        Return data
    End Function

    ''' <summary>
    ''' Loads the children whose enrollments started or ended since fromDate and groups them by
    ''' their current enrollment status (EnrollmentStatusChildList).
    ''' </summary>
    Public Sub PreloadNewSync(fromDate As Date)
        ' .Date drops the time of day, so @FromDate always starts at midnight.
        LoadData(My.Resources.GetDataNewSync, fromDate.Date)

        ' Clearing first keeps the groups from an earlier preload out of this one.
        EnrollmentStatusChildList.Clear()
        Dim accountIds As New List(Of Integer)
        For Each r As DataRow In _data.Tables(RS_CHILDREN).Rows
            Dim childSchoolId As Integer = CInt(r("ChildSchoolID"))
            Dim periods As List(Of DataRow) = RowsOf(_enrollmentRows, childSchoolId)
            ' A child with no enrollment rows joins no status list and is not counted toward
            ' _grandTotalAccounts.
            If periods.Count = 0 Then Continue For
            ' Periods come ordered by StartDate, so the last one is the current status.
            Dim statusTid As Integer = CInt(periods(periods.Count - 1)("EnrollmentStatusTID"))
            ' The Contains checks stop a child or account that appears in several child rows from
            ' being listed twice.
            If Not EnrollmentStatusChildList.ContainsKey(statusTid) Then EnrollmentStatusChildList.Add(statusTid, New List(Of Integer))
            If Not EnrollmentStatusChildList(statusTid).Contains(childSchoolId) Then EnrollmentStatusChildList(statusTid).Add(childSchoolId)
            If Not accountIds.Contains(CInt(r("AccountID"))) Then accountIds.Add(CInt(r("AccountID")))
        Next
        ' For example, three changed children spread over two accounts give 2.
        _grandTotalAccounts = accountIds.Count
    End Sub

    ''' <summary>
    ''' The body wraps the SchoolInfo from the last load in a one-item list.
    ''' </summary>
    Public Function GetCentersData() As CRMData.CRMPostDataCentersOnly
        Return New CRMData.CRMPostDataCentersOnly With {.SchoolInfoList = New List(Of CRMData.SchoolInfo) From {_schoolInfo}}
    End Function

    Public Function GetClassroomData() As CRMData.CRMClassroomsPostData
        Return New CRMData.CRMClassroomsPostData With {.Classrooms = _classrooms}
    End Function

    ''' <summary>
    ''' The body for one enrollment status: each account with changed children in that status,
    ''' with its payors and only those children, marked with the CRM status and reason. The counts
    ''' are added to TotalAccounts and TotalPayors, and the body carries the running totals.
    ''' </summary>
    Public Function GetAccountData(enrollmentStatusTid As Integer, crmStatusId As Integer, reasonId As Integer?) As CRMData.CRMPostDataByStatus
        ' Status bodies always carry an empty classroom list, and every body from one preload
        ' shares the same GrandTotalAccounts.
        Dim data As New CRMData.CRMPostDataByStatus With {.SchoolInfo = _schoolInfo, .Accounts = New List(Of CRMData.AccountByStatus),
                                                          .Classrooms = New List(Of CRMData.Classroom), .GrandTotalAccounts = _grandTotalAccounts}
        Dim childIds As List(Of Integer) = Nothing
        ' For a status that has no changed children, the body has no accounts but still reports
        ' the current running totals.
        If EnrollmentStatusChildList.TryGetValue(enrollmentStatusTid, childIds) Then
            For Each accountRow As DataRow In _data.Tables(RS_ACCOUNTS).Rows
                Dim accountId As Integer = CInt(accountRow("AccountID"))
                Dim children As New List(Of CRMData.ChildByStatus)
                For Each r As DataRow In RowsOf(_childRows, accountId)
                    If Not childIds.Contains(CInt(r("ChildSchoolID"))) Then Continue For
                    ' SortOrder counts only the children that match, so the kept children are
                    ' numbered 1, 2 and so on, even when siblings in other statuses are skipped.
                    Dim child As New CRMData.ChildByStatus With {.SortOrder = children.Count + 1, .EnrollmentStatusTID = enrollmentStatusTid,
                                                                 .CRMStatusID = crmStatusId, .CRMStatusReasonId = reasonId}
                    FillPerson(child, r)
                    child.ChildSchoolId = CInt(r("ChildSchoolID"))
                    child.PrimaryClassroomId = ClassroomOf(r)
                    child.Relationships = Relationships(child.ChildSchoolId)
                    child.Enrollments = Enrollments(child.ChildSchoolId)
                    children.Add(child)
                Next
                ' An account with no children in this status is left out of the body and not
                ' counted.
                If children.Count = 0 Then Continue For
                Dim account As New CRMData.AccountByStatus With {.AccountId = accountId, .EnrollmentStatusTID = enrollmentStatusTid, .CRMStatusID = crmStatusId,
                                                                 .CRMStatusReasonID = reasonId, .Payors = Payors(accountId), .Children = children}
                data.Accounts.Add(account)
                ' The running totals carry across calls; if the first status adds 3 accounts and
                ' the second adds 2, the second body reports TotalAccounts 5.
                TotalAccounts += 1
                TotalPayors += account.Payors.Count
            Next
        End If
        data.TotalAccounts = TotalAccounts
        data.TotalPayors = TotalPayors
        Return data
    End Function

    Private Sub LoadData(sql As String, fromDate As Date?)
        ' The Using block disposes the data layer once the DataSet is filled; the DataSet itself
        ' is kept in _data.
        Using dal As New SqlDataAccessLayer()
            dal.CreateConnection(DatabaseHelper.ConnectionString)
            dal.Query(CommandType.Text) = sql
            dal.AddParameter("@SchoolID", _schoolId)
            If fromDate.HasValue Then dal.AddParameter("@FromDate", fromDate.Value)
            _data = dal.ExecuteDataSet()
        End Using

        ' A new SchoolInfo is built on each load. A day without an hours row keeps the property's
        ' default value. If two rows name the same day, the later row wins.
        _schoolInfo = New CRMData.SchoolInfo With {.LocationId = _crmLocationId}
        For Each r As DataRow In _data.Tables(RS_HOURS).Rows
            SetHours(_schoolInfo, CInt(r("DayOfWeek")), CInt(r("OpenMinute")), CInt(r("CloseMinute")))
        Next

        _classrooms = New List(Of CRMData.Classroom)
        For Each r As DataRow In _data.Tables(RS_CLASSROOMS).Rows
            ' An out time of 0 means midnight at the end of the day.
            Dim outMinute As Integer = CInt(r("OutMinute"))
            ' With 1440 minutes in a day, a classroom open from 420 to 0 is sent as 420 to 1440,
            ' so OutMinute stays after InMinute.
            _classrooms.Add(New CRMData.Classroom With {.ClassroomId = CInt(r("WorkAreaID")), .ClassroomName = r("WorkAreaName").ToString(),
                                                        .ChildTeacherRatio = CDbl(r("ChildTeacherRatio")), .MaxChildren = CInt(r("MaxChildren")),
                                                        .InMinute = CInt(r("InMinute")), .OutMinute = If(outMinute = 0, 1440, outMinute)})
        Next

        ' Keying addresses and phones by PersonID lets FillPerson attach them to the same person
        ' whether that person appears as a payor, a child or a relationship.
        _payorRows = GroupRows(_data.Tables(RS_PAYORS), "AccountID")
        _addressRows = GroupRows(_data.Tables(RS_ADDRESSES), "PersonID")
        _phoneRows = GroupRows(_data.Tables(RS_PHONES), "PersonID")
        _childRows = GroupRows(_data.Tables(RS_CHILDREN), "AccountID")
        _relationshipRows = GroupRows(_data.Tables(RS_RELATIONSHIPS), "ChildSchoolID")
        _enrollmentRows = GroupRows(_data.Tables(RS_ENROLLMENTS), "ChildSchoolID")
    End Sub

    ''' <summary>
    ''' dayOfWeek: 1 = Monday ... 7 = Sunday; times in minutes after midnight.
    ''' </summary>
    Private Shared Sub SetHours(info As CRMData.SchoolInfo, dayOfWeek As Integer, openMinute As Integer, closeMinute As Integer)
        ' A dayOfWeek outside 1 to 7 matches no case, and its row is ignored.
        Select Case dayOfWeek
            Case 1 : info.MondayOpenTime = openMinute : info.MondayCloseTime = closeMinute
            Case 2 : info.TuesdayOpenTime = openMinute : info.TuesdayCloseTime = closeMinute
            Case 3 : info.WednesdayOpenTime = openMinute : info.WednesdayCloseTime = closeMinute
            Case 4 : info.ThursdayOpenTime = openMinute : info.ThursdayCloseTime = closeMinute
            Case 5 : info.FridayOpenTime = openMinute : info.FridayCloseTime = closeMinute
            Case 6 : info.SaturdayOpenTime = openMinute : info.SaturdayCloseTime = closeMinute
            Case 7 : info.SundayOpenTime = openMinute : info.SundayCloseTime = closeMinute
        End Select
    End Sub

    ''' <summary>
    ''' Rows keep the table's order within each group. CInt on a DBNull key throws, so the key
    ''' columns must always hold a value.
    ''' </summary>
    Private Shared Function GroupRows(table As DataTable, keyColumn As String) As Dictionary(Of Integer, List(Of DataRow))
        Dim groups As New Dictionary(Of Integer, List(Of DataRow))
        For Each r As DataRow In table.Rows
            Dim key As Integer = CInt(r(keyColumn))
            If Not groups.ContainsKey(key) Then groups.Add(key, New List(Of DataRow))
            groups(key).Add(r)
        Next
        Return groups
    End Function

    ''' <summary>
    ''' A missing key gives a new empty list, so callers can loop without a null check. A present
    ''' key returns the dictionary's own list.
    ''' </summary>
    Private Shared Function RowsOf(groups As Dictionary(Of Integer, List(Of DataRow)), key As Integer) As List(Of DataRow)
        Dim rows As List(Of DataRow) = Nothing
        If groups.TryGetValue(key, rows) Then Return rows
        Return New List(Of DataRow)
    End Function

    ''' <summary>
    ''' A PrimaryWorkAreaID of 0 or below is sent as -1, so 0 becomes -1 and 12 stays 12.
    ''' </summary>
    Private Shared Function ClassroomOf(childRow As DataRow) As Integer
        Dim workAreaId As Integer = CInt(childRow("PrimaryWorkAreaID"))
        Return If(workAreaId > 0, workAreaId, -1)
    End Function

    ''' <summary>
    ''' Copies a G_Person row (PersonID, PersonGlobalID, FirstName, MiddleInit, LastName, Gender,
    ''' DOB, Email) with the person's addresses and phones. The unknown DOB 1900-01-01 is sent as
    ''' null.
    ''' </summary>
    Private Sub FillPerson(p As CRMData.Person, r As DataRow)
        ' FillPerson reads _addressRows and _phoneRows, so it only works after LoadData has
        ' grouped them.
        p.PersonId = CInt(r("PersonID"))
        p.PersonGlobalId = r("PersonGlobalID").ToString()
        p.FirstName = r("FirstName").ToString()
        p.MiddleInitial = r("MiddleInit").ToString()
        p.LastName = r("LastName").ToString()
        p.Gender = r("Gender").ToString()
        p.Email = r("Email").ToString()
        ' DateOfBirth stays unset for DBNull and for any date in year 1900 or earlier, not only
        ' the first day of 1900.
        If Not IsDBNull(r("DOB")) AndAlso CDate(r("DOB")).Year > 1900 Then p.DateOfBirth = CDate(r("DOB"))

        p.Addresses = New List(Of CRMData.Address)
        ' Addresses follow the grouped row order, while their SortOrder comes from the row itself.
        For Each a As DataRow In RowsOf(_addressRows, p.PersonId)
            p.Addresses.Add(New CRMData.Address With {.Address1 = a("Address1").ToString(), .Address2 = a("Address2").ToString(),
                                                      .City = a("City").ToString(), .Region = a("Region").ToString(),
                                                      .PostalCode = a("PostalCode").ToString(), .IsMailing = CBool(a("isMailing")),
                                                      .IsPrimaryPhysical = CBool(a("isPrimaryPhysical")), .SortOrder = CInt(a("SortOrder"))})
        Next
        p.Phones = New List(Of CRMData.Phone)
        For Each ph As DataRow In RowsOf(_phoneRows, p.PersonId)
            p.Phones.Add(New CRMData.Phone With {.Type = ph("PhoneType").ToString(), .AreaCode = ph("AreaCode").ToString(),
                                                 .Phone = ph("Phone").ToString(), .SortOrder = CInt(ph("SortOrder"))})
        Next
    End Sub

    ''' <summary>
    ''' The person columns are read from the payor row itself. SortOrder is set first, and
    ''' FillPerson does not change it.
    ''' </summary>
    Private Function Payors(accountId As Integer) As List(Of CRMData.Person)
        Dim list As New List(Of CRMData.Person)
        For Each r As DataRow In RowsOf(_payorRows, accountId)
            Dim payor As New CRMData.Person With {.SortOrder = CInt(r("SortOrder"))}
            FillPerson(payor, r)
            list.Add(payor)
        Next
        Return list
    End Function

    ''' <summary>
    ''' A relationship's SortOrder comes from the ViewOrder column, and its person fields come from
    ''' the same row through FillPerson.
    ''' </summary>
    Private Function Relationships(childSchoolId As Integer) As List(Of CRMData.Relationships)
        Dim list As New List(Of CRMData.Relationships)
        For Each r As DataRow In RowsOf(_relationshipRows, childSchoolId)
            Dim rel As New CRMData.Relationships With {.Type = r("RelationshipType").ToString(), .IsLivesWith = CBool(r("IsLivesWith")),
                                                       .IsEmergency = CBool(r("IsEmergency")), .IsPickup = CBool(r("IsPickup")),
                                                       .SortOrder = CInt(r("ViewOrder"))}
            FillPerson(rel, r)
            list.Add(rel)
        Next
        Return list
    End Function

    ''' <summary>
    ''' The child's enrollment periods, oldest first; an open-ended period (ending 2070-12-31) has
    ''' no end date.
    ''' </summary>
    Private Function Enrollments(childSchoolId As Integer) As List(Of CRMData.Enrollment)
        Dim list As New List(Of CRMData.Enrollment)
        ' Periods come out in query order. PreloadNewSync depends on that same order when it
        ' treats the last period as the current status.
        For Each r As DataRow In RowsOf(_enrollmentRows, childSchoolId)
            Dim endDate As Date = CDate(r("EndDate"))
            ' Any end date on or after Support.Constants.MAX_DATE, compared by date only, is sent
            ' as Nothing. Earlier end dates are sent as they are.
            list.Add(New CRMData.Enrollment With {.StartDate = CDate(r("StartDate")), .EndDate = If(endDate.Date >= Support.Constants.MAX_DATE, Nothing, New Date?(endDate)),
                                                  .EnrollmentStatusTID = CInt(r("EnrollmentStatusTID"))})
        Next
        Return list
    End Function

End Class
