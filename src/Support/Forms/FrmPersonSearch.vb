Imports DevExpress.Data
Imports DevExpress.Utils
Imports DevExpress.XtraEditors
Imports DevExpress.XtraGrid
Imports DevExpress.XtraGrid.Views.Grid
Imports DevExpress.XtraGrid.Views.Grid.ViewInfo
Imports TelmeTia.Support.Collections
Imports TelmeTia.Support.UI

Namespace Support.Forms
    Partial Friend NotInheritable Class FrmPersonSearch
        Inherits DevExpress.XtraEditors.XtraForm

#Region " Local Variables "

        Private _cancel As Boolean
        Private _person As Person
        Private _school As School
        Private _maxAge As Int32
        Private _hideNewUser As Boolean
#End Region

#Region " Properties "

        Private WithEvents _personCollection As PersonCollection

        Public ReadOnly Property Cancel() As Boolean
            Get
                Return _cancel
            End Get
        End Property

        Public ReadOnly Property Person() As Person
            Get
                Return _person
            End Get
        End Property

        ''' <summary>
        ''' Sets the initial index of the person category combo box
        ''' </summary>
        ''' <value>Child or Adult</value>
        ''' <remarks>
        ''' Not read/write because I need a string type
        ''' </remarks>
        Public WriteOnly Property CategoryIndex() As String
            Set(ByVal value As String)
                ' Throws on Nothing. Any text other than child or adult, in any case and with
                ' spaces trimmed, selects Both.
                Dim s As String = value.ToLower.Trim
                If s = "child" Then
                    ' The indexes follow the Items order in the designer: 0 Both, 1 Child, 2
                    ' Adult. BuildSearchQuery_params and Cbx_Category_SelectedIndexChanged rely on
                    ' the same numbering.
                    Me.Cbx_Category.SelectedIndex = 1
                ElseIf s = "adult" Then
                    Me.Cbx_Category.SelectedIndex = 2
                Else
                    Me.Cbx_Category.SelectedIndex = 0
                End If
            End Set
        End Property

#End Region

#Region " Public Methods "

        Public Sub New(ByVal schoolTarget As School, Optional ByVal hideNewUser As Boolean = False)
            MyBase.New()

            _school = schoolTarget
            _hideNewUser = hideNewUser
            'This call is required by the Windows Form Designer.
            InitializeComponent()

        End Sub

#End Region

#Region " Form Event Handlers "

        Private Sub FrmPersonSearch_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
            Try
                Using New UI.HourglassHelper
                    Me.LblChildMaxAge.Text = ""
                    UI.FormHelper.SetupFormHelp(Me, False)

                    If Me._hideNewUser = True Then
                        ' The button is moved outside the 686x533 client area rather than hidden.
                        ' ExecuteFind sets Visible to True after every search, so hiding it would
                        ' not last.
                        Me.BtnNewPerson.Location = New Point(1000, 1000)
                    End If
                    Dim addressType As String
                    Dim ChildMaxAgeString As String

                    ' A SchoolId below 1 is treated like no school, and the default options are
                    ' read instead.
                    If Me._school Is Nothing OrElse Me._school.SchoolId < 1 Then
                        'setup without specific school, just load defaults
                        addressType = OptionsDefault.Load_Value_ByDescription("AddressFormat")
                        ChildMaxAgeString = OptionsDefault.Load_Value_ByDescription("ChildMaxAge")
                    Else
                        addressType = OptionsSchool.Load_Value_ByDescriptionSchoolID("AddressFormat", Me._school.SchoolId)
                        ChildMaxAgeString = OptionsSchool.Load_Value_ByDescriptionSchoolID("ChildMaxAge", Me._school.SchoolId)
                    End If

                    ' Throws if ChildMaxAge is missing or not a whole number. The catch below then
                    ' closes the form.
                    Me._maxAge = Int32.Parse(ChildMaxAgeString)
                    Me.Cbx_Category_SelectedIndexChanged(Me, EventArgs.Empty)

                    ' Only the exact string "USA" gives US captions. Any other value, including a
                    ' differently cased one, gets Region and Postal Code.
                    If addressType = "USA" Then
                        Me.colRegion.Caption = "State"
                        Me.colPostalCode.Caption = "Zip Code"
                        Me.LblZip.Text = "Zip Code"
                    Else
                        Me.colRegion.Caption = "Region"
                        Me.colPostalCode.Caption = "Postal Code"
                        Me.LblZip.Text = "Postal Code"
                    End If

                    Me.SetupGrids()

                    Me.Cbx_Identification.SelectedIndex = 0
                    ' Load sets last name to Starts With (index 0), while BtnClear_Click sets it
                    ' to Contains (index 1).
                    Me.Cbx_LName.SelectedIndex = 0
                    Me.Cbx_FName.SelectedIndex = 0

                    ' This replaces the design-time binding source. The lookup maps PhoneNumberTId
                    ' to TypeId and shows TypeDescription.
                    Me.LUE_PhoneTypes.DataSource = TypesTableCollection.Load("PhoneNumber")
                End Using
            Catch ex As Exception
                ' Load failures show the error and then close the form, so a caller can get the
                ' dialog back with Cancel False and Person Nothing.
                Forms.ExceptionForm.ShowDialog(Me, ex, "FrmPersonSearch.Load", "Error", "Closing screen due to unexpected error while loading")

                Me.Close()
                Exit Sub
            End Try
        End Sub

        Private Sub FrmPersonSearch_Shown(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Shown
            ' Focus is set in Shown rather than Load because a control cannot take focus before
            ' the form is visible.
            Me.TxtLName.Focus()
        End Sub

#End Region

#Region " Private Methods "

        Private Sub SetupGrids()
            UI.GridViewHelper.SetupGridControl(Me.GridControl1)     ' sets default UI logic
            UI.GridViewHelper.HighlightFocusedRow(GridView1)

            Me.GridView1.OptionsDetail.AllowExpandEmptyDetails = False
            Me.GridView1.OptionsDetail.ShowDetailTabs = True
            Me.GridView1.OptionsView.ShowIndicator = False                          ' turn off gripper arrow
            Me.GridView1.FocusRectStyle = DrawFocusRectStyle.CellFocus
            Me.GridView1.OptionsCustomization.AllowSort = True

            UI.GridViewHelper.HighlightFocusedRow(Me.GridView3)
            Me.GridView3.FocusRectStyle = DevExpress.XtraGrid.Views.Grid.DrawFocusRectStyle.CellFocus
            Me.GridView3.OptionsView.NewItemRowPosition = DevExpress.XtraGrid.Views.Grid.NewItemRowPosition.None                ' prevent new record from shwoing on grid
            Me.GridView3.OptionsView.ShowIndicator = False                          ' turn off gripper arrow

            UI.GridViewHelper.HighlightFocusedRow(Me.GridView4)
            Me.GridView4.FocusRectStyle = DrawFocusRectStyle.CellFocus
            Me.GridView4.OptionsView.NewItemRowPosition = DevExpress.XtraGrid.Views.Grid.NewItemRowPosition.None                ' prevent new record from shwoing on grid
            Me.GridView4.OptionsView.ShowIndicator = False                          ' turn off gripper arrow

        End Sub

        Private Sub ExecuteFind()
            Dim query As SearchQuery = BuildSearchQuery_params()
            Dim searchLimit As Integer = 500
            ' The count query runs first, so a large match is reported to the user without ever
            ' loading the people.
            Dim queryCount As String = String.Format("SELECT Count(1) FROM G_Person {0};", query.WhereClause)
            Dim queryCommand As String = String.Format("SELECT * FROM G_Person {0};", query.WhereClause)
            Try
                'get count of items 
                Dim count As Integer
                Using New UI.HourglassHelper
                    count = PersonCollection.LoadSpecialQueryCount(queryCount, query.Parameters)
                End Using

                ' Results are loaded only when the count is under searchLimit. A count of exactly
                ' 500 takes the too-many branch.
                If count < searchLimit Then
                    Dim addressCollection As PersonAddressCollection
                    Dim telephoneCollecton As PersonPhoneNumberCollection
                    Using New UI.HourglassHelper
                        Me._personCollection = PersonCollection.LoadSpecialQuery(queryCommand, False, False, query.Parameters)
                        ' Each person costs two extra loads, one for addresses and one for phones.
                        ' Only the first row of each is attached, so the detail tabs show at most
                        ' one address and one phone.
                        For Each currentPerson As Person In Me._personCollection
                            'now that we know the number we are trying to load isn't too tough
                            'now we need to go back for addresses
                            addressCollection = PersonAddressCollection.Load(currentPerson.PersonId)
                            If addressCollection.Count > 0 Then
                                currentPerson.Addresses.Add(addressCollection(0))
                            End If
                            'now that we know the number we are trying to load isn't too tough
                            'now we need to go back for phone numbers
                            telephoneCollecton = PersonPhoneNumberCollection.Load(currentPerson.PersonId)
                            If telephoneCollecton.Count > 0 Then
                                currentPerson.PhoneNumbers.Add(telephoneCollecton(0))
                            End If
                        Next
                    End Using
                    'now that we have all of our people let's move along
                Else
                    ' Setting None keeps the dialog open after the message.
                    Me.DialogResult = Windows.Forms.DialogResult.None
                    Me._personCollection = Nothing
                    ' Clears the grid so results from an earlier search are not shown beside the
                    ' zero count.
                    Me.GridControl1.DataSource = Me._personCollection
                    Me.LblSearchResults.Text = "Search Results: 0"
                    Me.TxtLName.Focus()
                    Me.BtnSelect.Enabled = False

                    'let the user know (message box) that we aren't loading this many items
                    DevExpress.XtraEditors.XtraMessageBox.Show( _
                        LookAndFeel, _
                        String.Format("Search found {0} {1}.{2}{2}The maximum number of results is limited to 500 {3}.{2}Please refine your search criteria and try again.", _
                            count, GetCorrectPersonPluralization(count).ToLower, Environment.NewLine, GetCorrectPersonPluralization(searchLimit).ToLower), _
                        "Too Many Matches", _
                        MessageBoxButtons.OK, _
                        MessageBoxIcon.Information)
                    Exit Sub
                End If

            Catch ex As Exception
                Forms.ExceptionForm.ShowDialog(Me, ex, "FrmPersonSearch.ExecuteFind", "Unexpected error while executing search", "")

                Me.DialogResult = Windows.Forms.DialogResult.None
                Exit Sub
            End Try

            Me.LblSearchResults.Text = String.Format("Search Results: {0} {1} found", Me._personCollection.Count, GetCorrectPersonPluralization(Me._personCollection.Count))

            Me.GridControl1.DataSource = Me._personCollection
            Application.DoEvents()
            If Me._personCollection.Count > 0 Then
                ' Handle 0 is the first row in the FullNameLastFirst ascending sort.
                Me.GridView1.FocusedRowHandle = 0
                Me.GridView1.Focus()
                Me.BtnSelect.Enabled = True
            Else
                Me.Cbx_LName.Focus()
                Me.BtnSelect.Enabled = False
            End If

            ' New Person becomes available only after a search has been run.
            Me.BtnNewPerson.Visible = True
        End Sub

        Private Function GetPerson() As Person
            Dim p As Person = Nothing

            ' Negative handles are not data rows, for example when nothing is focused or the grid
            ' is empty. Nothing is returned for them.
            If Me.GridView1.FocusedRowHandle >= 0 Then
                p = CType(Me.GridView1.GetRow(Me.GridView1.FocusedRowHandle), Person)
            End If

            Return p
        End Function

        Private Function BuildSearchQuery_params() As SearchQuery
            'do this using a dictionary of parameters
            Dim query As New SearchQuery
            Dim ageQueryString As String = String.Empty
            Dim tempDate As Date
            'the first set of parameters that we will build is based on the name
            Dim nameDictionary As Dictionary(Of String, String) = Me.BuildNameQuery
            'the second set of parameters that we will build is based on address
            Dim addressDictionary As Dictionary(Of String, String) = Me.BuildAddressQuery
            'the third set of parameters that we will build is based on phoneNumber
            Dim telephoneDictionary As Dictionary(Of String, String) = Me.BuildTelephoneQuery
            'see if we are looking for kids
            '-- DO THIS FIRST -- because the number of parameters will differ based on what all we are searching for for kids
            '-- we will not always need the end date
            If Me.Cbx_Category.SelectedIndex > 0 Then
                ' Child cutoff date. Example: with ChildMaxAge 12, anyone born on or after the
                ' day following the date thirteen years before today counts as a child, and anyone
                ' born earlier counts as an adult. Both branches share the single @dateStr parameter.
                tempDate = DateAdd(DateInterval.Year, -(Me._maxAge + 1), Today).AddDays(1)
                Dim searchDateKid As Date = tempDate.Date
                If Me.Cbx_Category.SelectedIndex = 1 Then
                    'find kid
                    query.Parameters.Add("@dateStr", searchDateKid)
                    ' Because this fragment starts with WHERE, it must be built before the name,
                    ' address and phone fragments, which only append AND clauses.
                    ageQueryString = " WHERE G_Person.DOB >= @dateStr "
                ElseIf Me.Cbx_Category.SelectedIndex = 2 Then
                    'find adult
                    query.Parameters.Add("@dateStr", searchDateKid)
                    ageQueryString = " WHERE G_Person.DOB < @dateStr "
                End If
            End If
            'if we are not looking for kids then all of these searches will begin with a where clause
            For Each searchables As KeyValuePair(Of String, String) In nameDictionary
                ' Keys starting with "@" carry parameter values. All other keys carry SQL
                ' fragments that are joined with AND. A new criterion must follow the same key
                ' convention, or its value will be pasted into the SQL text.
                If searchables.Key.StartsWith("@") Then
                    query.Parameters.Add(searchables.Key, searchables.Value)
                Else
                    ' An empty string means no age clause and no earlier fragment, so this
                    ' fragment opens the WHERE. Every later fragment is added with AND.
                    If ageQueryString.Length = 0 Then
                        ageQueryString = String.Format(" WHERE {0}", searchables.Value)
                    Else
                        ageQueryString &= String.Format(" AND {0}", searchables.Value)
                    End If
                End If
            Next
            'by name is done
            For Each searchables As KeyValuePair(Of String, String) In addressDictionary
                'by this point in our where string the beginning SHOULD be either a where clause OR a query based on name search in place
                If searchables.Key.StartsWith("@") Then
                    query.Parameters.Add(searchables.Key, searchables.Value)
                Else
                    If ageQueryString.Length = 0 Then
                        ageQueryString = String.Format(" WHERE {0}", searchables.Value)
                    Else
                        ageQueryString &= String.Format(" AND {0}", searchables.Value)
                    End If
                End If
            Next
            'add the telephone info
            'by this point in our where string the beginning SHOULD be either a where clause OR a query based on name search in place
            For Each searchables As KeyValuePair(Of String, String) In telephoneDictionary
                If searchables.Key.StartsWith("@") Then
                    query.Parameters.Add(searchables.Key, searchables.Value)
                Else
                    If ageQueryString.Length = 0 Then
                        ageQueryString = String.Format(" WHERE {0}", searchables.Value)
                    Else
                        ageQueryString &= String.Format(" AND {0}", searchables.Value)
                    End If
                End If
            Next
            If ageQueryString.Length = 0 Then
                ' Every query gets a WHERE clause. With no criteria at all this one condition
                ' matches every person row with a non-negative PersonId, and the count check in
                ' ExecuteFind still applies.
                ageQueryString = "WHERE PersonId >= 0"
            Else
                ' Appended last, so the clause always ends with this condition. Example: last name
                ' only gives " WHERE lastname LIKE @lName + '%' AND PersonId >= 0".
                ageQueryString &= " AND PersonId >= 0"
            End If
            query.WhereClause = ageQueryString
            Return query
        End Function

        Private Function BuildNameQuery() As Dictionary(Of String, String)
            '2 Parameters required for a complete name query
            '   @lName
            '   @fName
            Dim nameDictionary As New Dictionary(Of String, String)
            Dim lastName As String = TxtLName.Text.Trim
            Dim firstName As String = TxtFName.Text.Trim
            Dim iDNumber As String = TxtIdentificationNumber.Text.Trim
            If lastName.Length > 0 Then
                '0 = starts with
                '1 = contains
                '2 = ends with
                'add the value to the dictionary
                nameDictionary.Add("@lName", lastName)
                'add the parameter
                If Me.Cbx_LName.SelectedIndex = 0 Then
                    'starts with
                    nameDictionary.Add("lName", "lastname LIKE @lName + '%'")
                ElseIf Me.Cbx_LName.SelectedIndex = 1 Then
                    'contains
                    nameDictionary.Add("lName", "lastname LIKE '%' + @lName + '%'")
                Else
                    'ends with
                    nameDictionary.Add("lName", "lastname LIKE '%' + @lName")
                End If
            End If
            If firstName.Length > 0 Then
                '0 = starts with
                '1 = contains
                '2 = ends with
                'add the value to the dictionary
                nameDictionary.Add("@fName", firstName)
                'add the parameter
                If Me.Cbx_FName.SelectedIndex = 0 Then
                    'starts with
                    nameDictionary.Add("fName", "firstname LIKE @fName + '%'")
                ElseIf Me.Cbx_FName.SelectedIndex = 1 Then
                    'contains
                    nameDictionary.Add("fName", "firstname LIKE '%' + @fName + '%'")
                Else
                    'ends with
                    nameDictionary.Add("fName", "firstname LIKE '%' + @fName")
                End If
            End If
            If iDNumber.Length > 0 Then
                '0 = starts with
                '1 = contains
                '2 = ends with
                'add the value to the dictionary
                nameDictionary.Add("@IdentificationNumber", iDNumber)
                'add the parameter
                If Me.Cbx_Identification.SelectedIndex = 0 Then
                    'starts with
                    nameDictionary.Add("IdentificationNumber", "IdentificationNumber LIKE @IdentificationNumber + '%'")
                ElseIf Me.Cbx_Identification.SelectedIndex = 1 Then
                    'contains
                    nameDictionary.Add("IdentificationNumber", "IdentificationNumber LIKE '%' + @IdentificationNumber + '%'")
                Else
                    'ends with
                    nameDictionary.Add("IdentificationNumber", "IdentificationNumber LIKE '%' + @IdentificationNumber")
                End If
            End If
            Return nameDictionary
        End Function

        Private Function BuildAddressQuery() As Dictionary(Of String, String)
            Dim addressDictionary As New Dictionary(Of String, String)
            Dim resultString As String = String.Empty
            Dim queryString As String = String.Empty
            Dim address1Query As String = String.Empty
            Dim cityQuery As String = String.Empty
            Dim zipQuery As String = String.Empty

            'Get Address1
            'address get
            If Me.TxtAddress.Text.Trim.Length > 0 Then
                'add address1 value to dictionary
                addressDictionary.Add("@address1", Me.TxtAddress.Text.Trim)
                'add address1 query to dictionary
                address1Query = "Address1 LIKE '%' + @address1 + '%'"
            End If
            'city get
            If Me.TxtCity.Text.Trim.Length > 0 Then
                'add city value to dictionary
                addressDictionary.Add("@city", Me.TxtCity.Text.Trim)
                'build city query
                cityQuery = "City LIKE '%' + @city + '%'"
            End If
            'zip get
            If Me.TxtPostalCode.Text.Trim.Length > 0 Then
                'add postal code value to dictionary
                addressDictionary.Add("@postalCode", Me.TxtPostalCode.Text.Trim)
                'build postal code query
                zipQuery = "PostalCode LIKE '%' + @postalCode + '%'"
            End If

            '*************   where clause ****************
            'now that I know what each value is check if there are any values
            If address1Query.Length > 0 Then
                queryString = address1Query
            End If
            If cityQuery.Length > 0 Then
                'there could be an issue depending on the length of the initial queryString
                'the initial queryString should either be the length of the address1Query or zero
                'if it is zero then we will set this one at the base string.  if it is greater than zero then we will need 
                If queryString.Length > 0 Then
                    queryString &= String.Format(" AND {0}", cityQuery)
                Else
                    queryString = cityQuery
                End If
            End If
            If zipQuery.Length > 0 Then
                'there could be an issue depending on the length of the initial queryString
                'the initial queryString should either be the length of the address1Query or zero
                'if it is zero then we will set this one at the base string.  if it is greater than zero then we will need 
                If queryString.Length > 0 Then
                    queryString &= String.Format(" AND {0}", zipQuery)
                Else
                    queryString = zipQuery
                End If
            End If
            If queryString.Trim.Length > 0 Then
                ' All address criteria sit in one subquery. A single address row of the person
                ' must therefore match address, city and postal code together. Matches spread
                ' across different addresses do not count.
                resultString = String.Format("G_Person.PersonID IN (SELECT PersonID FROM G_PersonAddress WHERE {0}) ", queryString)
                addressDictionary.Add("address", resultString)
            End If
            Return addressDictionary
        End Function

        Private Function BuildTelephoneQuery() As Dictionary(Of String, String)
            Dim telephoneDictionary As New Dictionary(Of String, String)
            Dim resultString As String = ""
            Dim queryString As String = ""
            Dim areaCodeQuery As String = String.Empty
            Dim phoneQuery As String = String.Empty

            'get the area code part of the query
            If Me.TxtAreaCode.Text.Trim.Length > 0 Then
                'add area code value to dictionary
                telephoneDictionary.Add("@areaCode", Me.TxtAreaCode.Text.Trim)
                'build area code query
                areaCodeQuery = "AreaCode LIKE '%' + @areaCode + '%'"
            End If
            'get the preset phone part of the query
            If Me.TxtPhone.Text.Trim.Length > 0 Then
                'add phone value to dictionary
                telephoneDictionary.Add("@phone", Me.TxtPhone.Text.Trim)
                'build phone query
                phoneQuery = "Phone LIKE '%' + @phone + '%'"
            End If

            '*************   where clause ****************
            'now that I know what each value is check if there are any values
            If areaCodeQuery.Length > 0 Then
                queryString = areaCodeQuery
            End If
            If phoneQuery.Length > 0 Then
                'there could be an issue depending on the length of the initial queryString
                'the initial queryString should either be the length of the areaCodeQuery or zero
                'if it is zero then we will set this one at the base string.  if it is greater than zero then we will need 
                If queryString.Length > 0 Then
                    queryString &= String.Format(" AND {0}", phoneQuery)
                Else
                    queryString = phoneQuery
                End If
            End If
            If queryString.Trim.Length > 0 Then
                ' As with addresses, one phone row must match both the area code and the number.
                ' The "address" key is reused here only because each builder returns its own
                ' dictionary.
                resultString = String.Format("G_Person.PersonID IN (SELECT PersonID FROM G_PersonPhoneNumber WHERE {0})", queryString)
                telephoneDictionary.Add("address", resultString)
            End If
            Return telephoneDictionary
        End Function

        ''' <summary>
        ''' Any count other than 1, including 0, gives the plural form.
        ''' </summary>
        Private Function GetCorrectPersonPluralization(ByVal count As Integer) As String
            If count = 1 Then
                Return "Person"
            Else
                Return "People"
            End If
        End Function

#End Region

#Region " General Button Click Handlers "
        Private Sub BtnFind_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnFind.Click
            Me.ExecuteFind()
        End Sub

        Private Sub BtnExit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnSelect.Click

            ' Cancel is False even when no row is focused, so the caller can receive Person
            ' Nothing with Cancel False.
            Me._cancel = False

            Try
                Me._person = Me.GetPerson
            Catch ex As Exception
                Forms.ExceptionForm.ShowDialog(Me, ex, "FrmPersonSearch.BtnExit_Click", "Error", "Unexpected error obtaining person information")

                Me.DialogResult = Windows.Forms.DialogResult.None
                Exit Sub
            End Try

            Me.Close()
        End Sub

        Private Sub BtnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnCancel.Click
            Me._cancel = True
            Me.Close()
        End Sub

        Private Sub BtnClear_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnClear.Click
            ' Only the collection is emptied. The grid stays bound to the same collection object.
            If Me._personCollection IsNot Nothing Then
                Me._personCollection.Clear()
            End If

            Me.LblSearchResults.Text = "Search Results:"
            Me.TxtFName.Text = ""
            Me.TxtIdentificationNumber.Text = ""
            Me.TxtLName.Text = ""
            Me.TxtAddress.Text = ""
            Me.TxtCity.Text = ""
            Me.TxtPostalCode.Text = ""
            Me.TxtAreaCode.Text = ""
            Me.TxtPhone.Text = ""

            Me.BtnSelect.Enabled = False
            Me.BtnNewPerson.Visible = False

            Me.Cbx_Identification.SelectedIndex = 0
            Me.Cbx_FName.SelectedIndex = 0
            ' Index 1 is Contains. The category combo is not reset here, so the age filter carries
            ' over to the next search.
            Me.Cbx_LName.SelectedIndex = 1

            Me.TxtLName.Focus()
        End Sub

        Private Sub BtnNewPerson_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnNewPerson.Click
            Try
                Using frm As New FrmPerson(Me._school)
                    frm.ShowDialog(Me)

                    ' The search form closes only when a person was actually saved. _cancel keeps
                    ' its default False, so the caller reads the new person.
                    If Not frm.Cancel Then
                        Me._person = frm.Person
                        Me.Close()
                    End If
                End Using
            Catch ex As Exception
                Forms.ExceptionForm.ShowDialog(Me, ex, "FrmZalnevelUserSearch.BtnNewUser_Click", "Error", "Unexpected error saving record information")

                Me.DialogResult = Windows.Forms.DialogResult.None
            End Try
        End Sub

#End Region

#Region " Control Handlers "
        Private Sub Cbx_Category_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Cbx_Category.SelectedIndexChanged
            ' The label wording matches the query. Child means DOB on or after the cutoff, which
            ' is an age of _maxAge or under. Adult means an earlier DOB.
            If Me.Cbx_Category.SelectedIndex = 1 Then
                'child
                Me.LblChildMaxAge.Text = CStr(Me._maxAge) & " or under"
            ElseIf Me.Cbx_Category.SelectedIndex = 2 Then
                'adult
                Me.LblChildMaxAge.Text = "Over " & CStr(Me._maxAge)
            Else
                'both
                Me.LblChildMaxAge.Text = ""
            End If
        End Sub

        Private Sub TextBox_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtLName.KeyDown, TxtIdentificationNumber.KeyDown, TxtFName.KeyDown, TxtCity.KeyDown, TxtAddress.KeyDown, TxtPostalCode.KeyDown, TxtPhone.KeyDown, TxtAreaCode.KeyDown
            If e.KeyCode = Keys.Enter Then
                'find button click
                Me.BtnFind.PerformClick()
                ' Stops further handling of Enter after the search has run.
                e.Handled = True
            End If
        End Sub

        ''' <summary>
        ''' CustomColumnDisplayText - catch date values of 1/1/1900 and set them to ""
        ''' </summary>
        ''' <param name="sender"></param>
        ''' <param name="e"></param>
        ''' <remarks></remarks>
        Private Sub GridView1_CustomColumnDisplayText(ByVal sender As Object, ByVal e As DevExpress.XtraGrid.Views.Base.CustomColumnDisplayTextEventArgs) _
            Handles GridView1.CustomColumnDisplayText

            ' set Date values of 1/1/1900 = nothing
            If e.Column.Caption = "DOB" AndAlso CType(e.Value, Date) = #1/1/1900# Then
                e.DisplayText = ""
            End If
        End Sub

        Private Sub GridView1_EndSorting(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles GridView1.EndSorting
            ' make sure focused row is reset after sorting
            If Me.GridView1.RowCount > 0 Then
                ' After any sort the first row is focused again, so the Select button acts on a
                ' visible row.
                Me.GridView1.FocusedRowHandle = 0
            End If
        End Sub

        Private Sub GridControl1_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles GridView1.KeyDown, GridControl1.KeyDown
            If e.KeyCode = Keys.F3 Then
                ' F3 toggles the detail tabs for the focused row. The grid allows only one
                ' expanded master row at a time, so this collapses any other.
                Me.GridView1.SetMasterRowExpanded(Me.GridView1.FocusedRowHandle, Not Me.GridView1.GetMasterRowExpanded(Me.GridView1.FocusedRowHandle))
                e.Handled = True
                e.SuppressKeyPress = True
            ElseIf e.KeyCode = Keys.Enter Then
                ' display quickview form
                'get the current person object and display form
                Dim p As Person = Me.GetPerson

                If p IsNot Nothing Then
                    'now display quick view of staff
                    Using frm As New FrmPersonQuickView(p)
                        frm.ShowDialog(Me)
                    End Using
                End If
                ' Enter is consumed here, so it does not also reach the grid's own key handling.
                e.Handled = True
                e.SuppressKeyPress = True
            End If
        End Sub

        Private Sub GridView1_MasterRowExpanded(ByVal sender As Object, ByVal e As DevExpress.XtraGrid.Views.Grid.CustomMasterRowEventArgs) Handles GridView1.MasterRowExpanded
            Try
                Dim grid As DevExpress.XtraGrid.Views.Grid.GridView = CType(sender, DevExpress.XtraGrid.Views.Grid.GridView)
                If grid Is Nothing Then Exit Sub

                ' Scrolls the expanded row to the top so its detail tabs are in view.
                grid.TopRowIndex = e.RowHandle

            Catch ex As Exception
                Forms.ExceptionForm.ShowDialog(Me, ex, "FrmPersonSerach.GridView1_MasterRowExpanded", "Error", "Unexpected error while expanding rows")
            End Try

            Me.GridView1.TopRowIndex = e.RowHandle
        End Sub

        Private Sub GridControl1_MouseDoubleClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles GridControl1.MouseDoubleClick
            Dim hi As GridHitInfo = GridViewHelper.GetGridHitInfo(sender, e)

            ' Requires a cell hit, so double-clicking headers or empty grid space does nothing.
            If hi.Column IsNot Nothing AndAlso hi.InRow Then
                ' display quickview form
                'get the current person object and display form
                Dim p As Person = Me.GetPerson

                If p IsNot Nothing Then
                    'now display quick view of staff
                    Using frm As New FrmPersonQuickView(p)
                        frm.ShowDialog(Me)
                    End Using
                End If
            End If
        End Sub

#End Region

    End Class
End Namespace
