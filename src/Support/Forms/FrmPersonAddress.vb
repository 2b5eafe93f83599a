' Lets the user add a new address to a person's address list or edit an existing one, and opens
' the typed address in a web map. The constructor that is called decides the mode: one starts a
' blank address prefilled from the school, the other edits a given PersonAddress in place. Any
' text, check or state change enables Save, and that enabled state serves as the unsaved-changes
' flag. Save validates, writes the editors into _address, clears the street fields and swaps in a
' fresh PersonAddress, so later saves add further addresses. The shared MapAddress reads the
' school's map-engine option, URL-encodes the parts and opens the built URL.
Imports System.ComponentModel
Imports System.Web
Imports TelmeTia.Support.Collections
Imports TelmeTia.Support.UI

Namespace Support.Forms
Friend NotInheritable Class FrmPersonAddress
#Region "Common Help"

    ''' <summary>
    ''' Both help handlers open the same help topic and mark the event handled or cancelled, so the
    ''' form's default help behaviour does not also run.
    ''' </summary>
    Private Sub FrmPersonAddress_HelpButtonClicked(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles Me.HelpButtonClicked
        FormHelper.LaunchHelpLink("FrmPerson")
        e.Cancel = True
    End Sub

    Private Sub FrmPersonAddress_HelpRequested(ByVal sender As Object, ByVal hlpevent As System.Windows.Forms.HelpEventArgs) Handles Me.HelpRequested
        FormHelper.LaunchHelpLink("FrmPerson")
        hlpevent.Handled = True
    End Sub

#End Region ' Common Help

#Region " Private Members "

    Private _person As Person
    Private _address As PersonAddress
    ''' <summary>
    ''' Set only in the constructors; it decides whether the region comes from the state combo or
    ''' the free-text box.
    ''' </summary>
    Private ReadOnly _isUsaAddressFormat As Boolean
    ''' <summary>
    ''' True while Save should update the existing _address; SaveCuurentAddress clears it, so any
    ''' later save on the same form adds a new address.
    ''' </summary>
    Private _inEditMode As Boolean
    ''' <summary>
    ''' May be Nothing; it supplies prefill values and the school id used to look up the map engine.
    ''' </summary>
    Private _school As School

#End Region

#Region " Constructors "

    ''' <summary>
    ''' Add mode: city and postal code are prefilled from the school, and in US format the combo
    ''' selects the school's region, or index 0 when there is no school. LoadStates must run after
    ''' InitializeComponent because it fills CBX_State.
    ''' </summary>
    Public Sub New(ByRef person As Person, ByVal school As School, ByVal isUsaAddressFormat As Boolean)
        MyBase.New()

        _inEditMode = False
        _person = person
        _school = school
        _isUsaAddressFormat = isUsaAddressFormat

        Me._address = New PersonAddress

        'The Me.InitializeComponent call is required for Windows Forms designer support.
        InitializeComponent()

        If (_isUsaAddressFormat) Then
            If school IsNot Nothing Then
                TE_Zip.Text = school.PostalCode
                TE_City.Text = school.City
                LoadStates(school.Region)
            Else
                LoadStates("None")
            End If

        Else
            If school IsNot Nothing Then
                TE_State.Text = school.Region
                TE_City.Text = school.City
                TE_Zip.Text = school.PostalCode
            End If
        End If
    End Sub

    ''' <summary>
    ''' Edit mode: the given address object is modified directly on save. Only the region is set
    ''' here; the other fields are copied into the editors in Load.
    ''' </summary>
    Public Sub New(ByRef person As Person, ByVal school As School, ByRef address As PersonAddress, ByVal isUsaAddressFormat As Boolean)
        MyBase.New()
        _inEditMode = True

        _address = address
        _person = person
        _school = school
        _isUsaAddressFormat = isUsaAddressFormat

        'The Me.InitializeComponent call is required for Windows Forms designer support.
        InitializeComponent()

        ' The stored state is selected; without a school an empty one picks the first item.
        If _isUsaAddressFormat Then
            If school IsNot Nothing Then
                LoadStates(_address.Region)
            Else
                LoadStates(If(String.IsNullOrEmpty(_address.Region), "None", _address.Region))
            End If
        Else
            If school IsNot Nothing Then
                TE_State.Text = _address.Region
            End If
        End If

    End Sub

#End Region

#Region " Private Methods "

    ''' <summary>
    ''' The visibility set here is what GetNewAddress and UpdateAddress test through
    ''' CBX_State.Visible to pick the region source.
    ''' </summary>
    Private Sub Frm_PersonAddress_Load(ByVal sender As Object, ByVal e As EventArgs) Handles MyBase.Load

        If _isUsaAddressFormat Then
            CBX_State.Visible = True
            TE_State.Visible = False

            LblPostalCode.Text = "Zip Code"
            LblRegion.Text = "State"
        Else
            TE_State.Visible = True
            CBX_State.Visible = False


            LblPostalCode.Text = "Postal Code"
            LblRegion.Text = "Region"
        End If

        If _inEditMode Then
            TE_Address1.Text = _address.Address1
            TE_Address2.Text = _address.Address2
            TE_City.Text = _address.City
            TE_Comment.Text = _address.Comment
            TE_Zip.Text = _address.PostalCode
            CE_IsMailing.Checked = _address.IsMailing
            CE_IsPhysical.Checked = _address.IsPrimaryPhysical
        End If

        LblHeaderInfo.Text = _person.FullNameFirstLast
        Me.MinimizeBox = False
        Me.MaximizeBox = False
        Me.HelpButton = True

        LblHeaderInfo.BackColor = SkinsHelper.ToolTipBackColor
        LblHeaderInfo.Appearance.BorderColor = SkinsHelper.GridBorder
        BtnSave.Visible = True
        ' Disabled last because the text assigned by the constructors and by the edit-mode copy
        ' above raises TextChanged and enables Save; this leaves the form counted as unchanged.
        BtnSave.Enabled = False

    End Sub

    ''' <summary>
    ''' An enabled Save means unsaved edits. The default answer is No, so pressing Enter keeps the
    ''' form open.
    ''' </summary>
    Private Sub FrmPersonAddress_FormClosing(ByVal sender As Object, ByVal e As FormClosingEventArgs) Handles Me.FormClosing

        If BtnSave.Enabled Then
            Select Case DevExpress.XtraEditors.XtraMessageBox.Show(Me, "Do you want to discard the current information?",
                                                                   "Unsaved Information", MessageBoxButtons.YesNo,
                                                                   MessageBoxIcon.Question, MessageBoxDefaultButton.Button2)
                Case Windows.Forms.DialogResult.Yes
                    e.Cancel = False
                Case Windows.Forms.DialogResult.No
                    e.Cancel = True
            End Select
        Else
            e.Cancel = False
        End If

    End Sub

    ''' <summary>
    ''' Closing goes through FormClosing, so unsaved edits still prompt.
    ''' </summary>
    Private Sub BtnExit_Click(sender As Object, e As EventArgs) Handles BtnExit.Click
        Me.Close()
    End Sub

    ''' <summary>
    ''' Nothing is written unless every check in ValidateNow passes.
    ''' </summary>
    Private Sub BtnSave_Click(sender As Object, e As EventArgs) Handles BtnSave.Click
        If ValidateNow() Then
            If (_inEditMode) Then
                SaveCuurentAddress()
            Else
                SaveNewAddress()
            End If

        End If

    End Sub

    ''' <summary>
    ''' These handlers, and TE_TextChanged below, mark the form as changed by enabling Save.
    ''' </summary>
    Private Sub CBX_State_SelectedIndexChanged(sender As Object, e As EventArgs) Handles CBX_State.SelectedIndexChanged
        BtnSave.Enabled = True
    End Sub

    Private Sub CE_CheckedChanged(sender As Object, e As EventArgs) Handles CE_IsMailing.CheckedChanged, CE_IsPhysical.CheckedChanged
        BtnSave.Enabled = True
    End Sub

    ''' <summary>
    ''' Puts the caret at the end of the text instead of selecting the whole content when an editor
    ''' gains focus.
    ''' </summary>
    Private Sub TE_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) _
        Handles TE_Address1.GotFocus, TE_Address2.GotFocus, TE_City.GotFocus,
        TE_State.GotFocus, TE_Zip.GotFocus, TE_Comment.GotFocus

        Dim tBox As DevExpress.XtraEditors.TextEdit
        tBox = CType(sender, DevExpress.XtraEditors.TextEdit)
        tBox.Select(0, 0)
        tBox.SelectionStart = tBox.Text.Length
    End Sub

    Private Sub TE_TextChanged(sender As Object, e As EventArgs) Handles TE_Address1.TextChanged, TE_Address2.TextChanged, TE_City.TextChanged,
        TE_State.TextChanged, TE_Zip.TextChanged, TE_Comment.TextChanged

        BtnSave.Enabled = True
    End Sub

    ''' <summary>
    ''' Adds the filled _address to the person's collection, then clears the street, comment and
    ''' checkboxes but keeps city, region and postal code for entering another address at the same
    ''' place.
    ''' </summary>
    Private Sub SaveNewAddress()

        Try
            GetNewAddress()
            _person.Addresses.Add(_address)

            TE_Address1.Text = ""
            TE_Address2.Text = ""
            TE_Comment.Text = ""
            CE_IsMailing.Checked = False
            CE_IsPhysical.Checked = False

            ' A new object is needed so the next save does not change or re-add the instance just
            ' added.
            _address = New PersonAddress
            ' Clearing the editors above raised TextChanged and re-enabled Save; disabling it
            ' afterwards marks the form clean again.
            BtnSave.Enabled = False
            TE_Address1.Focus()
        Catch ex As Exception
            ExceptionForm.ShowDialog(Me, ex, "FrmPersonAddress.AddNewAddress", "Error  ", "Unexpected error:  " & ex.Message)
        End Try

    End Sub

    ''' <summary>
    ''' Writes the editors back into the existing address object without adding it to any
    ''' collection, then switches the form to add mode.
    ''' </summary>
    Public Sub SaveCuurentAddress()

        Try
            UpdateAddress()

            _inEditMode = False

            TE_Address1.Text = ""
            TE_Address2.Text = ""
            TE_Comment.Text = ""
            CE_IsMailing.Checked = False
            CE_IsPhysical.Checked = False

            _address = New PersonAddress
            BtnSave.Enabled = False
            TE_Address1.Focus()

        Catch ex As Exception
            ExceptionForm.ShowDialog(Me, ex, "FrmPersonAddress.AddNewAddress", "Error  ", "Unexpected error:  " & ex.Message)
        End Try

    End Sub

    ''' <summary>
    ''' Fills the combo with the abbreviations of all active states and selects the one equal to the
    ''' upper-cased key, so "ny" matches "NY". An unmatched key other than "None" is appended and
    ''' selected, which keeps a stored region that is not in the active list. For example, with 50
    ''' states cntr ends at 49, so the appended key lands at index 50, which is cntr + 1. An
    ''' unmatched "None" selects index 0.
    ''' </summary>
    Private Sub LoadStates(ByVal key As String)

        Dim states As StateCollection = StateCollection.Load_All_Active()

        Dim cntr As Integer = -1
        Dim foundAt As Integer = -1

        ' Items are appended, not cleared, so this is called once per form.
        CBX_State.Properties.BeginUpdate()
        For Each state As State In states
            CBX_State.Properties.Items.Add(state.Abbreviation)
            cntr += 1
            If state.Abbreviation = key.ToUpper Then
                foundAt = cntr
            End If
        Next
        If foundAt > -1 Then
            CBX_State.SelectedIndex = foundAt
        Else
            If key <> "None" Then
                CBX_State.Properties.Items.Add(key)
                CBX_State.SelectedIndex = cntr + 1
            Else
                CBX_State.SelectedIndex = 0
            End If
        End If

        CBX_State.Properties.EndUpdate()
    End Sub

    ''' <summary>
    ''' Copies trimmed editor values into the new address between BeginEdit and EndEdit. Unlike
    ''' UpdateAddress, it also assigns the sort order and links the address to the person.
    ''' </summary>
    Private Sub GetNewAddress()

        _address.BeginEdit()

        ' Address lines are copied as typed when Address1 has text; otherwise a non-empty Address2
        ' is moved up into Address1.
        If TE_Address1.Text.Length > 0 Then
            _address.Address1 = TE_Address1.Text.Trim()
            _address.Address2 = TE_Address2.Text.Trim()
        Else
            If (TE_Address1.Text.Length = 0) AndAlso (TE_Address2.Text.Length > 0) Then
                _address.Address1 = TE_Address2.Text.Trim()
            End If
        End If

        _address.City = TE_City.Text.Trim()
        _address.Comment = TE_Comment.Text.Trim()

        ' The region comes from whichever region control Load made visible.
        If CBX_State.Visible Then
            _address.Region = DirectCast(CBX_State.SelectedItem, String)
        Else
            _address.Region = TE_State.Text.Trim()
        End If

        _address.PostalCode = TE_Zip.Text.Trim()

        ' This runs before SaveNewAddress adds the item, so the new address is not counted in its
        ' own sort order.
        _address.SortOrder = GetNextSortOrderForAddressItem(_person.Addresses)
        _address.PersonId = _person.PersonId
        _address.IsMailing = CE_IsMailing.Checked
        _address.IsPrimaryPhysical = CE_IsPhysical.Checked

        _address.EndEdit()

    End Sub

    ''' <summary>
    ''' Same mapping as GetNewAddress, but SortOrder and PersonId are left as they are on the
    ''' existing address.
    ''' </summary>
    Private Sub UpdateAddress()

        _address.BeginEdit()
        If TE_Address1.Text.Length > 0 Then
            _address.Address1 = TE_Address1.Text.Trim()
            _address.Address2 = TE_Address2.Text.Trim()
        Else
            If (TE_Address1.Text.Length = 0) AndAlso (TE_Address2.Text.Length > 0) Then
                _address.Address1 = TE_Address2.Text.Trim()
            End If
        End If

        _address.City = TE_City.Text.Trim()
        _address.Comment = TE_Comment.Text.Trim()

        If CBX_State.Visible Then
            _address.Region = DirectCast(CBX_State.SelectedItem, String)
        Else
            _address.Region = TE_State.Text.Trim()
        End If

        _address.PostalCode = TE_Zip.Text.Trim()

        _address.IsMailing = CE_IsMailing.Checked
        _address.IsPrimaryPhysical = CE_IsPhysical.Checked

        _address.EndEdit()

    End Sub

    ''' <summary>
    ''' Checks Address1, then City, then the region, and stops at the first failure with a message.
    ''' In US format a state must be selected; otherwise the region text must not be blank after
    ''' trimming.
    ''' </summary>
    Private Function ValidateNow() As Boolean

        If TE_Address1.Text.Trim.Length = 0 Then
            TE_Address1.ErrorText = "Address 1 is required! Please correct."
            DevExpress.XtraEditors.XtraMessageBox.Show(Me, TE_Address1.ErrorText, "Validation Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
            TE_Address1.Focus()
            Return False
        Else
            If TE_City.Text.Trim.Length = 0 Then
                TE_City.ErrorText = "City is required! Please correct."
                DevExpress.XtraEditors.XtraMessageBox.Show(Me, TE_City.ErrorText, "Validation Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
                TE_City.Focus()
                Return False
            Else
                If (_isUsaAddressFormat AndAlso CBX_State.SelectedIndex < 0) Then
                    CBX_State.ErrorText = "State is required! Please correct."
                    DevExpress.XtraEditors.XtraMessageBox.Show(Me, CBX_State.ErrorText, "Validation Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
                    CBX_State.Focus()
                    Return False

                ElseIf ((Not _isUsaAddressFormat) AndAlso (TE_State.Text.Trim.Length <= 0)) Then
                    TE_State.ErrorText = "Region is required! Please correct."
                    DevExpress.XtraEditors.XtraMessageBox.Show(Me, TE_State.ErrorText, "Validation Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
                    Return False
                End If
            End If
        End If

        Return True

    End Function

    ''' <summary>
    ''' Returns one past the largest existing SortOrder, or 0 for a Nothing or empty collection. For
    ''' example, existing orders 0, 3 and 1 give 4.
    ''' </summary>
    Private Function GetNextSortOrderForAddressItem(ByVal items As PersonAddressCollection) As Integer

        Dim sortOrder As Int32 = 0

        If items IsNot Nothing Then

            If items.Count > 0 Then

                For i As Integer = 0 To items.Count - 1
                    If sortOrder < items(i).SortOrder Then sortOrder = items(i).SortOrder
                Next

                Return (sortOrder + 1)

            Else
                ' first item
                Return 0
            End If

        Else
            ' first item
            Return 0
        End If

    End Function

    ''' <summary>
    ''' The school option text is parsed into these names with Enum.Parse, which by default is
    ''' case-sensitive, so the stored value must match a name exactly.
    ''' </summary>
    Friend Enum AddressMapEngine
        Bing
        Google
        MapQuest
    End Enum

    ''' <summary>
    ''' Shared, so it can be called without an open form. Any failure in reading or parsing the
    ''' school's option, including a Nothing school, falls back to Bing. The outer Catch discards
    ''' every other error, including failures to build or open the URL.
    ''' </summary>
    Friend Shared Sub MapAddress(ByVal address1 As String, ByVal address2 As String, ByVal city As String, ByVal region As String, ByVal postalCode As String, ByRef school As School)


        Try
            Dim mapEngine As AddressMapEngine
            Try
                mapEngine = CType([Enum].Parse(GetType(AddressMapEngine), OptionsSchool.Load_Value_ByDescriptionSchoolID("AddressMapEngine", school.SchoolId)),
                    AddressMapEngine)
            Catch
                mapEngine = AddressMapEngine.Bing
            End Try


            ' Each non-empty part is URL-encoded before joining, so spaces become "+" and commas
            ' or ampersands inside a value do not split the query.
            If Not String.IsNullOrEmpty(address1) Then address1 = HttpUtility.UrlEncode(address1)
            If Not String.IsNullOrEmpty(address2) Then address2 = HttpUtility.UrlEncode(address2)
            If Not String.IsNullOrEmpty(city) Then city = HttpUtility.UrlEncode(city)
            If Not String.IsNullOrEmpty(region) Then region = HttpUtility.UrlEncode(region)
            If Not String.IsNullOrEmpty(postalCode) Then postalCode = HttpUtility.UrlEncode(postalCode)

            Dim url As String

            Select Case mapEngine
                Case AddressMapEngine.Bing
                    url = GetBingMapUrl(address1, address2, city, region, postalCode)
                Case AddressMapEngine.Google
                    url = GetGoogleMapUrl(address1, address2, city, region, postalCode)
                Case AddressMapEngine.MapQuest
                    url = GetMapQuestMapUrl(address1, address2, city, region, postalCode)
                Case Else
                    Throw New ArgumentException("mapEngine")
            End Select

            If Not String.IsNullOrEmpty(url) Then

                ' Starting a process with a URL relies on the shell to open it in the default
                ' browser.
                Process.Start(url)

            End If

        Catch
            'do nothing
        End Try

    End Sub

    ''' <summary>
    ''' Puts the non-empty parts, comma-joined, into where1 and then repeats each part as o1, o2 and
    ''' so on. For example, "1+Main+St", "Springfield" and "IL" give
    ''' where1=1+Main+St,Springfield,IL&amp;o1=1+Main+St&amp;o2=Springfield&amp;o3=IL.
    ''' </summary>
    Private Shared Function GetBingMapUrl(ByVal address1 As String, ByVal address2 As String, ByVal city As String, ByVal region As String, ByVal postalCode As String) As String

        Dim url As String = "http://www.bing.com/maps/?v=2&where1="

        Dim addrParts As New List(Of String)
        If Not String.IsNullOrEmpty(address1) Then addrParts.Add(address1)
        If Not String.IsNullOrEmpty(address2) Then addrParts.Add(address2)
        If Not String.IsNullOrEmpty(city) Then addrParts.Add(city)
        If Not String.IsNullOrEmpty(region) Then addrParts.Add(region)
        If Not String.IsNullOrEmpty(postalCode) Then addrParts.Add(postalCode)

        For Each addrPart As String In addrParts
            url &= addrPart & ","
        Next

        ' Removes only the trailing comma from the join; with no parts the URL ends in "=", so
        ' nothing is trimmed.
        url = url.TrimEnd(","c)

        For i As Integer = 0 To addrParts.Count - 1
            url &= "&o" & CStr(i + 1) & "=" & addrParts(i)
        Next

        Return url

    End Function

    ''' <summary>
    ''' Each present part is followed by ",+", and the postal code by ",", which the final TrimEnd
    ''' removes. For example, city, region and postal code give q=Springfield,+IL,+62701.
    ''' </summary>
    Private Shared Function GetGoogleMapUrl(ByVal address1 As String, ByVal address2 As String, ByVal city As String, ByVal region As String, ByVal postalCode As String) As String

        Dim url As String = "http://www.google.com/maps?q="

        If Not String.IsNullOrEmpty(address1) Then url &= address1 & ",+"
        If Not String.IsNullOrEmpty(address2) Then url &= address2 & ",+"
        If Not String.IsNullOrEmpty(city) Then url &= city & ",+"
        If Not String.IsNullOrEmpty(region) Then url &= region & ",+"
        If Not String.IsNullOrEmpty(postalCode) Then url &= postalCode & ","

        Return url.TrimEnd(","c)

    End Function

    ''' <summary>
    ''' Every present part is appended as key=value&amp;, and the trailing "&amp;" is trimmed before
    ''' each append so exactly one separator stays between pairs. For example, city Springfield and
    ''' postal code 62701 give maps?&amp;city=Springfield&amp;zipcode=62701. Address1 takes
    ''' precedence, and Address2 is used only when Address1 is empty.
    ''' </summary>
    Private Shared Function GetMapQuestMapUrl(ByVal address1 As String, ByVal address2 As String, ByVal city As String, ByVal region As String, ByVal postalCode As String) As String

        Dim url As String = "http://www.mapquest.com/maps?&"

        If Not String.IsNullOrEmpty(city) Then url = url.TrimEnd("&"c) & "&city=" & city & "&"
        If Not String.IsNullOrEmpty(region) Then url = url.TrimEnd("&"c) & "&state=" & region & "&"
        If Not String.IsNullOrEmpty(postalCode) Then url = url.TrimEnd("&"c) & "&zipcode=" & postalCode & "&"

        If Not String.IsNullOrEmpty(address1) Then
            url = url.TrimEnd("&"c) & "&address=" & address1 & "&"
        Else
            If Not String.IsNullOrEmpty(address2) Then url = url.TrimEnd("&"c) & "&address=" & address2 & "&"
        End If

        Return url.TrimEnd("&"c)

    End Function

    ''' <summary>
    ''' Maps the values currently in the editors, so unsaved edits can be mapped; the region comes
    ''' from the combo in US format and from the text box otherwise.
    ''' </summary>
    Private Sub BtnMapIt_Click(sender As Object, e As EventArgs) Handles BtnMapIt.Click

        Try
            Dim region As String = CBX_State.Text
            If Not _isUsaAddressFormat Then
                region = TE_State.Text
            End If
            MapAddress(TE_Address1.Text, TE_Address2.Text, TE_City.Text, region, TE_Zip.Text, _school)
        Catch ex As Exception
            ExceptionForm.ShowDialog(Me, ex, "BtnMapIt_Click", "Error", "")
        End Try

    End Sub


#End Region

End Class
End Namespace
