Imports TelmeTia.Support
Imports TelmeTia.Support.Forms

''' <summary>
''' The person screens (search, create and edit, address, telephone, photo, reconcile, duplicates, quick view), opened
''' in-process on the database stand-in and driven as a user would, each dialog answered by a Driver step.
''' </summary>
Public Class PersonScreenTests

    ''' <summary>Runs each step, in order, once the window on top is of the step's type (message boxes included).</summary>
    Private NotInheritable Class Driver
        Implements IDisposable
        ''' <summary>
        ''' Steps run strictly in queue order, and only when the topmost visible form's simple type
        ''' name equals the key at the head. A window of any other type leaves the queue untouched,
        ''' so a step is never spent on the wrong dialog.
        ''' </summary>
        Private ReadOnly _steps As New Queue(Of KeyValuePair(Of String, Action(Of Form)))
        ''' <summary>
        ''' A Windows Forms timer ticks through the message loop on the UI thread. It therefore
        ''' keeps firing inside the modal loop of ShowDialog and of any dialog a step opens.
        ''' </summary>
        Private WithEvents _timer As New Timer With {.Interval = 150}
        ''' <summary>
        ''' Holds the form seen on top at the previous tick. It is cleared after each step so that
        ''' the next window has to settle again before it is matched.
        ''' </summary>
        Private _top As Form
        ''' <summary>
        ''' Holds the time of the last step or forced close. The 20-second idle check counts from
        ''' here, so each answered window restarts the wait.
        ''' </summary>
        Private _last As Date = Now
        ''' <summary>
        ''' Logs, in order, each answered window as "TypeName: text", plus any step that threw and
        ''' any window closed for lack of a step. Tests can compare the whole sequence.
        ''' </summary>
        Public ReadOnly Seen As New List(Of String)

        ''' <summary>
        ''' Tests queue every step before calling ShowDialog. Starting the timer here means the
        ''' first tick can only be handled once the modal loop is pumping messages.
        ''' </summary>
        Public Sub [On](typeName As String, action As Action(Of Form))
            _steps.Enqueue(New KeyValuePair(Of String, Action(Of Form))(typeName, action))
            _timer.Start()
        End Sub

        Private Sub Tick(sender As Object, e As EventArgs) Handles _timer.Tick
            ' OpenForms keeps forms in the order they were opened, so the last visible one is
            ' taken as the window on top, whether it is a dialog or the form under test.
            Dim top As Form = Application.OpenForms.Cast(Of Form).LastOrDefault(Function(f) f.Visible)
            ' A window counts as shown once it is on top at two ticks in a row (its Load may run DoEvents).
            If top IsNot _top Then _top = top : Return
            ' Nothing visible stays unmatched, but it is still recorded in _top above, so the
            ' first window that appears must survive one more tick.
            If top Is Nothing Then Return
            ' Only the head of the queue is compared. If the steps for a form and its dialog are
            ' queued in the wrong order, matching stalls until the 20-second fallback.
            If _steps.Count > 0 AndAlso _steps.Peek().Key = top.GetType().Name Then
                Dim [step] As Action(Of Form) = _steps.Dequeue().Value
                ' The entry is logged before the step runs. The log therefore reflects what was on
                ' screen even when the step later fails.
                Seen.Add(top.GetType().Name & ": " & DialogText(top))
                _last = Now
                ' A step runs after this tick returns, so the next tick may still see the same
                ' window before its dialog opens. Clearing _top forces one more stable tick, so a
                ' following step for the same form type does not fire early.
                _top = Nothing
                ' Run outside the tick, so the timer keeps ticking while the step shows a modal dialog.
                top.BeginInvoke(New Action(Sub()
                                               Try
                                                   ' The step receives the matched form. Most tests
                                                   ' also reach the form through their own variable and
                                                   ' use the argument only for dialogs they did not
                                                   ' create.
                                                   [step].Invoke(top)
                                               Catch ex As Exception
                                                   ' Exceptions are kept out of the message loop and
                                                   ' written to Seen instead. A failed step leaves its
                                                   ' window open, so the fallback below eventually
                                                   ' closes it.
                                                   Seen.Add("step failed: " & ex.ToString())
                                               End Try
                                           End Sub))
            ElseIf (Now - _last).TotalSeconds > 20 Then
                ' This branch is reached when the stable top window matches no queued step, or the
                ' queue is empty, and 20 seconds have passed since the last action. The window is
                ' logged and then closed, so ShowDialog returns instead of hanging the test.
                Seen.Add("no step for " & top.GetType().Name & ": " & DialogText(top))
                _last = Now
                ' The window is closed through BeginInvoke for the same reason steps are: closing
                ' is kept out of the tick handler.
                top.BeginInvoke(New Action(AddressOf top.Close))
            End If
        End Sub

        Public Sub Dispose() Implements IDisposable.Dispose
            ' In each test's Using, the Driver is listed last and so is disposed first. Its timer
            ' therefore stops before the form under test is disposed.
            _timer.Dispose()
        End Sub
    End Class

    ''' <summary>
    ''' Every test calls this before creating any form. The skin is set before the first screen is
    ''' built, and the returned school is the one the screens are constructed with.
    ''' </summary>
    Private Shared Function Start() As School
        UseDatabase()
        DevExpress.LookAndFeel.UserLookAndFeel.Default.SkinName = "Caramel"   ' as the main form sets it
        Return School.Load(SchoolId)
    End Function

    ''' <summary>
    ''' Saves at once so that PersonId is assigned. The optional address always gets region DE and
    ''' postal code 19901, and the optional phone always gets area code 302 and type id 10. Later
    ''' assertions rely on exactly these values, for example "Dover, DE 19901" and "302".
    ''' </summary>
    Private Shared Function NewPerson(first As String, last As String, dob As Date, Optional address1 As String = Nothing,
                                      Optional city As String = "Dover", Optional phone As String = Nothing) As Person
        Dim p As New Person With {.FirstName = first, .LastName = last, .DOB = dob}
        If address1 IsNot Nothing Then p.Addresses.Add(New PersonAddress With {.Address1 = address1, .City = city, .Region = "DE", .PostalCode = "19901"})
        If phone IsNot Nothing Then p.PhoneNumbers.Add(New PersonPhoneNumber With {.PhoneNumberTId = 10, .AreaCode = "302", .Phone = phone})
        p.Save()
        Return p
    End Function

    ''' <summary>
    ''' Moving focus into each box before setting it, and then on to TxtMI, makes each name box gain
    ''' and lose focus as it would when typed in by hand. The value in TxtFirstName is thus left
    ''' behind by a focus change.
    ''' </summary>
    Private Shared Sub TypeName(frm As FrmPerson, last As String, first As String)
        frm.TxtLastName.Focus()
        frm.TxtLastName.Text = last
        frm.TxtFirstName.Focus()
        frm.TxtFirstName.Text = first
        frm.TxtMI.Focus()
    End Sub

    ''' <summary>
    ''' Each grid row is rendered as "First Last/AP", where A is the address count and P the phone
    ''' count written as adjacent digits. One of each gives "/11" and none gives "/00". Rows are
    ''' comma-joined in grid order, and an empty grid gives "".
    ''' </summary>
    Private Shared Function Found(search As FrmPersonSearch) As String
        search.BtnFind.PerformClick()
        Return String.Join(",", Enumerable.Range(0, search.GridView1.RowCount).Select(
            Function(i) CType(search.GridView1.GetRow(i), Person)).Select(
            Function(p) p.FirstName & " " & p.LastName & "/" & p.Addresses.Count & p.PhoneNumbers.Count))
    End Function

    Private Shared Function Rows(sql As String, id As Integer) As String
        Return CStr(QueryValue(sql, id))
    End Function

    ''' <summary>
    ''' Last name "Quillfeather" returns both Quillfeathers, Rita before Tom, but not
    ''' McQuillfeather. Focusing row 1 and pressing Select therefore hands back Tom. The counts
    ''' "/11" show that each found person comes with its saved address and phone.
    ''' </summary>
    <Fact>
    Public Sub SearchByLastNameFindsOnlyTheMatchingPersonsWithTheirAddressAndPhone()
        Dim school = Start()
        NewPerson("Rita", "Quillfeather", New Date(1985, 3, 1), "5 Pine St", phone:="555-0102")
        NewPerson("Tom", "Quillfeather", Today.AddYears(-5), "5 Pine St", phone:="555-0101")
        NewPerson("Ana", "McQuillfeather", New Date(1982, 3, 1))
        Dim result As String = Nothing
        Using search As New FrmPersonSearch(school, True), d As New Driver()
            d.On("FrmPersonSearch", Sub(f)
                                        search.TxtLName.Text = "Quillfeather"
                                        result = Found(search)
                                        search.GridView1.FocusedRowHandle = 1
                                        search.BtnSelect.PerformClick()
                                    End Sub)
            ' ShowDialog returns only after the step's Select click closes the search. The asserts
            ' after it read the results the form kept.
            search.ShowDialog()
            Assert.Equal("Rita Quillfeather/11,Tom Quillfeather/11", result)
            Assert.False(search.Cancel)
            Assert.Equal("Tom Quillfeather", search.Person.FullNameFirstLast)
        End Using
    End Sub

    ''' <summary>
    ''' Criteria persist between Find clicks, so the step resets each one before testing the next.
    ''' Results appear ordered by last name and then first name, as the expected strings show.
    ''' </summary>
    <Fact>
    Public Sub SearchCriteriaBuildOneWhereClauseWithTheirParameters()
        Dim school = Start()
        NewPerson("Ida", "Wherewolf", New Date(1980, 1, 1), "1 Moor Ln", "Harrow", "555-0301")
        NewPerson("Ivo", "Wherewolf", Today.AddYears(-3), "2 Moor Ln", "Dover", "555-0302")
        NewPerson("Ilse", "Werewolfe", New Date(1990, 1, 1))
        Dim results As New List(Of String)
        Using search As New FrmPersonSearch(school, True), d As New Driver()
            d.On("FrmPersonSearch", Sub(f)
                                        ' "Contains" finds all three, including Werewolfe. "Ends
                                        ' with olf", checked next, drops Werewolfe because it ends
                                        ' in "fe".
                                        search.TxtLName.Text = "wolf" : search.Cbx_LName.SelectedIndex = 1   ' contains
                                        results.Add(Found(search))
                                        search.TxtLName.Text = "olf" : search.Cbx_LName.SelectedIndex = 2     ' ends with
                                        results.Add(Found(search))
                                        search.TxtLName.Text = "Wherewolf" : search.Cbx_LName.SelectedIndex = 0
                                        ' With last name Wherewolf and first name "Iv", only Ivo
                                        ' matches. Ida and Ilse do not begin with "Iv".
                                        search.TxtFName.Text = "Iv" : results.Add(Found(search))
                                        search.TxtFName.Text = ""
                                        ' Ivo, born three years ago, is the only Child. The
                                        ' lowercase "adult" still picks out Ida, so the category
                                        ' comparison does not depend on case.
                                        search.CategoryIndex = "Child" : results.Add(Found(search))
                                        search.CategoryIndex = "adult" : results.Add(Found(search))
                                        search.CategoryIndex = ""
                                        ' "Moor" with city Dover gives Ivo alone, because Ida's
                                        ' Moor address is in Harrow. The next search, "1 Moor"
                                        ' with Dover, finds nobody: Ida's row has the address but
                                        ' the wrong city, and Ivo's row has the city but not the
                                        ' address.
                                        search.TxtAddress.Text = "Moor" : search.TxtCity.Text = "Dover" : results.Add(Found(search))
                                        search.TxtAddress.Text = "1 Moor" : results.Add(Found(search))          ' one address row must match all
                                        search.TxtAddress.Text = "" : search.TxtCity.Text = ""
                                        search.TxtAreaCode.Text = "302" : search.TxtPhone.Text = "0301" : results.Add(Found(search))
                                        ' The expected "0 1" records that Clear leaves the grid
                                        ' empty and sets the last-name mode to index 1, not back
                                        ' to index 0.
                                        search.BtnClear.PerformClick()
                                        results.Add(search.GridView1.RowCount & " " & search.Cbx_LName.SelectedIndex)
                                        search.BtnCancel.PerformClick()
                                    End Sub)
            search.ShowDialog()
            ' Cancel is true only because the step ended with BtnCancel. The results gathered
            ' before that are checked after the form is disposed.
            Assert.True(search.Cancel)
        End Using
        Assert.Equal({"Ilse Werewolfe/00,Ida Wherewolf/11,Ivo Wherewolf/11", "Ida Wherewolf/11,Ivo Wherewolf/11", "Ivo Wherewolf/11",
                      "Ivo Wherewolf/11", "Ida Wherewolf/11", "Ivo Wherewolf/11", "", "Ida Wherewolf/11", "0 1"}, results)
    End Sub

    ''' <summary>
    ''' An empty last name and a first name of a single space are each refused with their own
    ''' message, so the first-name check ignores blanks. After each message is answered, FrmPerson
    ''' returns to the top and the next step runs.
    ''' </summary>
    <Fact>
    Public Sub SavingRefusesAPersonWithoutLastOrFirstName()
        Dim school = Start()
        Dim p = NewPerson("Vala", "Validen", New Date(1970, 5, 5))
        Using frm As New FrmPerson(school), d As New Driver()
            frm.Person = Person.Load(p.PersonId, True)
            d.On("FrmPerson", Sub(f)
                                  TypeName(frm, "", "Vala")
                                  frm.BtnSave.PerformClick()
                              End Sub)
            ' Setting DialogResult on a modal form closes it, which is how the steps answer
            ' message boxes and ExitForm.
            d.On("MessageBoxForm", Sub(f) f.DialogResult = DialogResult.OK)
            d.On("FrmPerson", Sub(f)
                                  TypeName(frm, "Validen", " ")
                                  frm.BtnSave.PerformClick()
                              End Sub)
            d.On("MessageBoxForm", Sub(f) f.DialogResult = DialogResult.OK)
            d.On("FrmPerson", Sub(f) CallMember(frm, "ProcessDialogKey", Keys.Escape))   ' Esc exits, asking about the changes
            ' Answering No on the unsaved-changes prompt leaves without saving. The database check
            ' below confirms that the stored names are unchanged.
            d.On("ExitForm", Sub(f) f.DialogResult = DialogResult.No)
            frm.ShowDialog()
            Assert.Equal({"FrmPerson: Person Information", "MessageBoxForm: The last name is required for this person. Please Correct.",
                          "FrmPerson: Person Information", "MessageBoxForm: The first name is required for this person. Please correct",
                          "FrmPerson: Person Information", "ExitForm: Unsaved Changes"}, d.Seen)
        End Using
        Assert.Equal("Validen/Vala", Rows("SELECT CONCAT(LastName, '/', FirstName) FROM G_Person WHERE PersonID = @p0", p.PersonId))
    End Sub

    ''' <summary>
    ''' Both the address and telephone dialogs stay open across several saves. The person is saved
    ''' when Continue is pressed, and is then looked up again through a fresh search form.
    ''' </summary>
    <Fact>
    Public Sub NewPersonWithTwoAddressesAndAPhoneIsSavedAndFoundAgain()
        Dim school = Start()
        Dim saved As Person
        Using frm As New FrmPerson(school), d As New Driver()
            d.On("FrmPerson", Sub(f)
                                  TypeName(frm, "Newbolt", "Nora")
                                  frm.BtnAddressNew.PerformClick()
                              End Sub)
            d.On("FrmPersonAddress", Sub(f)
                                         Dim a = DirectCast(f, FrmPersonAddress)   ' opens with the school's city, state and zip
                                         a.TE_Address1.Text = "12 Oak St"
                                         a.CE_IsMailing.Checked = True
                                         a.BtnSave.PerformClick()
                                         ' The second save, made after the fields are edited, adds
                                         ' another address rather than replacing the first. It
                                         ' keeps the school's state and zip but uses the typed
                                         ' city. Only the first address is marked mailing, and
                                         ' sort orders follow the order saved: 0, then 1.
                                         a.TE_Address1.Text = "99 Elm Rd"
                                         a.TE_City.Text = "Chatham"
                                         a.BtnSave.PerformClick()
                                         a.BtnExit.PerformClick()
                                     End Sub)
            d.On("FrmPerson", Sub(f) frm.BtnPhoneNew.PerformClick())
            d.On("FrmPersonTelephone", Sub(f)
                                           Dim t = DirectCast(f, FrmPersonTelephone)   ' opens with the school's area code
                                           t.TE_PhoneNumber.Text = "555-0177"
                                           t.BtnSave.PerformClick()
                                           t.BtnExit.PerformClick()
                                       End Sub)
            d.On("FrmPerson", Sub(f) frm.BtnContinue.PerformClick())
            frm.ShowDialog()
            Assert.False(frm.Cancel)
            saved = frm.Person
        End Using
        Assert.True(saved.PersonId > 0)
        Assert.Equal("12 Oak St/Springfield/IL/62701/1/0;99 Elm Rd/Chatham/IL/62701/0/1", Rows(
            "SELECT GROUP_CONCAT(CONCAT_WS('/', Address1, City, Region, PostalCode, isMailing, SortOrder) ORDER BY SortOrder SEPARATOR ';') FROM G_PersonAddress WHERE PersonID = @p0", saved.PersonId))
        ' Expects type id 10, the school's area code 217 as prefilled, the typed number, and sort
        ' order 0.
        Assert.Equal("10/217/555-0177/0", Rows("SELECT CONCAT_WS('/', PhoneNumberTID, AreaCode, Phone, SortOrder) FROM G_PersonPhoneNumber WHERE PersonID = @p0", saved.PersonId))
        Dim again As String = Nothing
        Using search As New FrmPersonSearch(school), d As New Driver()
            d.On("FrmPersonSearch", Sub(f)
                                        search.TxtLName.Text = "Newbolt"
                                        again = Found(search)
                                        search.BtnCancel.PerformClick()
                                    End Sub)
            search.ShowDialog()
        End Using
        ' "/11" counts the two saved addresses as 1, because the count is written as one digit per
        ' collection (1 address here means the digit is the count, so two addresses would print as
        ' 2).
        Assert.Equal("Nora Newbolt/11", again)
    End Sub

    ''' <summary>
    ''' The birth date is exactly 75 months ago, so the age label reads 6 years and 3 months (75 =
    ''' 6×12 + 3). Rows are opened by pressing Enter in a grid, which edits the focused row rather
    ''' than adding a new one.
    ''' </summary>
    <Fact>
    Public Sub EditingASavedPersonChangesItsAddressPhoneAndTheirOrder()
        Dim school = Start()
        Dim p = NewPerson("Edda", "Editson", Today.AddMonths(-75), "1 A St", phone:="555-0401")
        ' These rows are added in code before the form opens, with explicit sort orders 1 and 2
        ' following the saved first address at 0. Phones start as 555-0401 at 0 and 555-0402 at 1.
        p.Addresses.Add(New PersonAddress With {.Address1 = "2 B St", .City = "Dover", .Region = "DE", .SortOrder = 1})
        p.Addresses.Add(New PersonAddress With {.Address1 = "3 C St", .City = "Dover", .Region = "DE", .SortOrder = 2})
        p.PhoneNumbers.Add(New PersonPhoneNumber With {.PhoneNumberTId = 11, .AreaCode = "302", .Phone = "555-0402", .SortOrder = 1})
        p.Save()
        Dim age As String = Nothing
        Using frm As New FrmPerson(school), d As New Driver()
            frm.Person = Person.Load(p.PersonId, True)
            d.On("FrmPerson", Sub(f)
                                  age = frm.LBLAge.Text
                                  frm.GV_Address.FocusedRowHandle = 1
                                  CallMember(frm, "GC_Address_KeyDown", frm.GC_Address, New KeyEventArgs(Keys.Enter))
                              End Sub)
            d.On("FrmPersonAddress", Sub(f)
                                         Dim a = DirectCast(f, FrmPersonAddress)
                                         a.TE_Address1.Text = "22 B St"
                                         a.CBX_State.SelectedIndex = a.CBX_State.Properties.Items.IndexOf("MD")
                                         a.BtnSave.PerformClick()
                                         a.BtnExit.PerformClick()
                                     End Sub)
            d.On("FrmPerson", Sub(f)
                                  ' Tracing the moves: the start order is 1 A, 22 B, 3 C. Moving
                                  ' row 2 up gives 1 A, 3 C, 22 B. Moving row 0 down gives 3 C, 1
                                  ' A, 22 B, which are saved as sort orders 0, 1 and 2.
                                  frm.GV_Address.FocusedRowHandle = 2
                                  frm.BtnAddressUp.PerformClick()     ' 3 C St before 22 B St
                                  frm.GV_Address.FocusedRowHandle = 0
                                  frm.BtnAddressDown.PerformClick()   ' 1 A St after 3 C St
                                  ' Moving phone row 1 up puts 555-0402 first. Row 0, now that
                                  ' phone, is the one reopened and changed to 555-0499 with the
                                  ' type at list index 2.
                                  frm.GV_Phone.FocusedRowHandle = 1
                                  frm.BtnPhoneUp.PerformClick()
                                  frm.GV_Phone.FocusedRowHandle = 0
                                  CallMember(frm, "GC_Phone_KeyDown", frm.GC_Phone, New KeyEventArgs(Keys.Enter))
                              End Sub)
            d.On("FrmPersonTelephone", Sub(f)
                                           Dim t = DirectCast(f, FrmPersonTelephone)
                                           t.TE_PhoneNumber.Text = "555-0499"
                                           t.CBE_PhoneTypes.SelectedIndex = 2
                                           t.BtnSave.PerformClick()
                                           t.BtnExit.PerformClick()
                                       End Sub)
            d.On("FrmPerson", Sub(f)
                                  frm.BtnSave.PerformClick()
                                  frm.BtnExit.PerformClick()
                              End Sub)
            frm.ShowDialog()
        End Using
        Assert.Equal("6 Years - 3 Months", age)
        ' Only the edited address changes region to MD. The others keep DE, and sort orders are
        ' renumbered from 0 in the displayed order.
        Assert.Equal("3 C St/DE/0;1 A St/DE/1;22 B St/MD/2", Rows(
            "SELECT GROUP_CONCAT(CONCAT_WS('/', Address1, Region, SortOrder) ORDER BY SortOrder SEPARATOR ';') FROM G_PersonAddress WHERE PersonID = @p0", p.PersonId))
        Assert.Equal("12/555-0499/0;10/555-0401/1", Rows(
            "SELECT GROUP_CONCAT(CONCAT_WS('/', PhoneNumberTID, Phone, SortOrder) ORDER BY SortOrder SEPARATOR ';') FROM G_PersonPhoneNumber WHERE PersonID = @p0", p.PersonId))
    End Sub

    ''' <summary>
    ''' A new "Renate Reconcile" is entered with a new address and phone. Pressing Continue brings
    ''' up the reconcile screen, where the saved "Rena Reconcile" is picked and its rows are merged
    ''' with the new ones.
    ''' </summary>
    <Fact>
    Public Sub NewPersonMatchingAnExistingOneIsReconciledKeepingTheTickedRows()
        Dim school = Start()
        Dim existing = NewPerson("Rena", "Reconcile", New Date(1981, 2, 3), "12 Oak St", phone:="555-0188")
        Dim lists As String = Nothing
        Using frm As New FrmPerson(school), d As New Driver()
            d.On("FrmPerson", Sub(f)
                                  TypeName(frm, "Reconcile", "Renate")
                                  frm.BtnAddressNew.PerformClick()
                              End Sub)
            d.On("FrmPersonAddress", Sub(f)
                                         Dim a = DirectCast(f, FrmPersonAddress)
                                         a.TE_Address1.Text = "7 Birch Ln"
                                         a.BtnSave.PerformClick()
                                         a.BtnExit.PerformClick()
                                     End Sub)
            d.On("FrmPerson", Sub(f) frm.BtnPhoneNew.PerformClick())
            d.On("FrmPersonTelephone", Sub(f)
                                           Dim t = DirectCast(f, FrmPersonTelephone)
                                           t.TE_PhoneNumber.Text = "555-0199"
                                           t.BtnSave.PerformClick()
                                           t.BtnExit.PerformClick()
                                       End Sub)
            d.On("FrmPerson", Sub(f) frm.BtnContinue.PerformClick())
            d.On("FrmPersonReconcile", Sub(f)
                                           Dim r = DirectCast(f, FrmPersonReconcile)
                                           r.BtnSearchSelect.PerformClick()
                                           ' The lists show existing rows first as plain text,
                                           ' then the typed rows prefixed "NEW: ". New rows carry
                                           ' the school's defaults, and the saved row carries the
                                           ' Dover values from NewPerson.
                                           lists = String.Join(";", r.CLB_Addresses.Items.Cast(Of Object).Concat(r.CLB_Telephone.Items.Cast(Of Object)))
                                           ' Item 0 of the telephone list is the existing
                                           ' 555-0188. Unticking it leaves only the new phone on
                                           ' the merged person.
                                           r.CLB_Telephone.Items(0).CheckState = CheckState.Unchecked   ' drop the existing phone
                                           r.BtnSelect.PerformClick()
                                       End Sub)
            d.On("FrmPerson", Sub(f)
                                  frm.BtnSave.PerformClick()
                                  frm.BtnExit.PerformClick()
                              End Sub)
            frm.ShowDialog()
            ' The merge keeps the existing person's id, so the form ends up editing the saved
            ' record rather than a new one.
            Assert.Equal(existing.PersonId, frm.Person.PersonId)
            Assert.Equal(New String() {"12 Oak St", "7 Birch Ln"}, frm.Person.Addresses.Select(Function(a) a.Address1))
            Assert.Equal(New String() {"555-0199"}, frm.Person.PhoneNumbers.Select(Function(n) n.Phone))
        End Using
        Assert.Equal("12 Oak St, Dover, DE 19901;NEW: 7 Birch Ln, Springfield, IL 62701;Home, 302, 555-0188;NEW: Home, 217, 555-0199", lists)
        ' Counting from the existing id onward catches any second "Reconcile" row the save might
        ' have inserted. Exactly one proves that the merge updated the existing row.
        Assert.Equal("1", Rows("SELECT COUNT(*) FROM G_Person WHERE LastName = 'Reconcile' AND PersonID >= @p0", existing.PersonId))
        Assert.Equal("12 Oak St/1;7 Birch Ln/2", Rows(
            "SELECT GROUP_CONCAT(CONCAT_WS('/', Address1, SortOrder) ORDER BY SortOrder SEPARATOR ';') FROM G_PersonAddress WHERE PersonID = @p0", existing.PersonId))
        ' Contains checks only that the new phone was stored under the existing person with sort
        ' order 2.
        Assert.Contains("555-0199/2", Rows("SELECT GROUP_CONCAT(CONCAT_WS('/', Phone, SortOrder)) FROM G_PersonPhoneNumber WHERE PersonID = @p0", existing.PersonId))
    End Sub

    <Fact>
    Public Sub PhotoOpenedFromAPngRotatedAndSavedBecomesThePersonsPhoto()
        Dim school = Start()
        ' The image is 400 by 300, with blue rows 0–149 and red rows 150–299. After one clockwise
        ' quarter turn, the red bottom-left corner lands at the top left.
        Dim png As String = IO.Path.Combine(IO.Path.GetTempPath(), "person-screen-photo.png")
        Using bmp As New Drawing.Bitmap(400, 300), g = Drawing.Graphics.FromImage(bmp)
            g.Clear(Drawing.Color.Red)
            g.FillRectangle(Drawing.Brushes.Blue, 0, 0, 400, 150)   ' blue top half, red bottom half
            bmp.Save(png, Drawing.Imaging.ImageFormat.Png)
        End Using
        Dim p = NewPerson("Pia", "Photon", New Date(1970, 1, 2))
        Dim photo As Byte() = Nothing
        Using frm As New FrmPerson(school), d As New Driver()
            frm.Person = Person.Load(p.PersonId, True)
            ' A double-click on the photo box opens the photo editor. The file is then loaded
            ' through the editor's drag-and-drop handler, as if a file had been dropped on it.
            d.On("FrmPerson", Sub(f) CallMember(frm, "PE_Photo_MouseDoubleClick", frm.PE_Photo, New MouseEventArgs(MouseButtons.Left, 2, 5, 5, 0)))
            d.On("FrmPhotoEditor", Sub(f)
                                       Dim editor = DirectCast(f, FrmPhotoEditor)
                                       Dim drop As New DataObject(DataFormats.FileDrop, New String() {png})
                                       CallMember(editor, "PbMain_DragDrop", editor.PbMain, New DragEventArgs(drop, 0, 5, 5, DragDropEffects.Copy, DragDropEffects.Copy))
                                       editor.BtnRotateRight.PerformClick()   ' the bottom-left (red) corner turns to the top left
                                       editor.BtnSave.PerformClick()
                                   End Sub)
            d.On("FrmPerson", Sub(f)
                                  ' PhotoData is read once the editor has closed and before the
                                  ' person is saved. The database value must equal these exact
                                  ' bytes afterwards.
                                  photo = frm.Person.PhotoData
                                  frm.BtnSave.PerformClick()
                                  frm.BtnExit.PerformClick()
                              End Sub)
            frm.ShowDialog()
        End Using
        Assert.Equal(photo, CType(QueryValue("SELECT PhotoData FROM G_Person WHERE PersonID = @p0", p.PersonId), Byte()))
        Using img As New Drawing.Bitmap(New IO.MemoryStream(photo))
            ' After rotation the image is 300 wide by 400 high. It is stored at 142 by 190, which
            ' keeps roughly the same 3:4 shape.
            Assert.Equal(New Drawing.Size(142, 190), img.Size)
            Dim corner = img.GetPixel(5, 5)
            ' Near the top-left corner, a pixel with a high red value and little blue shows that
            ' the red half moved there, which means the rotation was clockwise.
            Assert.True(corner.R > 200 AndAlso corner.B < 60, corner.ToString())
        End Using
    End Sub

    <Fact>
    Public Sub QuickViewShowsThePersonsNameBirthDateAndPhoto()
        Dim school = Start()
        Dim p = NewPerson("Quinn", "Quickly", New Date(1977, 7, 17))
        ' Even a tiny blank PNG counts as a photo. The test checks only that an image is shown,
        ' not what it looks like.
        Using shown As New Drawing.Bitmap(10, 10), ms As New IO.MemoryStream()
            shown.Save(ms, Drawing.Imaging.ImageFormat.Png)
            p.PhotoData = ms.ToArray()
        End Using
        p.PhotoDate = New Date(2024, 2, 29)
        p.Save()
        Dim seen As String = Nothing
        Using quick As New FrmPersonQuickView(Person.Load(p.PersonId)), d As New Driver()
            d.On("FrmPersonQuickView", Sub(f)
                                           seen = String.Join("|", quick.LblPersonName.Text, quick.LblDob.Text, quick.LBL_PhotoDate.Text, quick.PE_Photo.Image IsNot Nothing)
                                           quick.BtnExit.PerformClick()
                                       End Sub)
            quick.ShowDialog()
        End Using
        ' The expected dates use ToShortDateString, so the test follows the current culture's
        ' short date format, as the labels do.
        Assert.Equal(String.Join("|", "Quinn Quickly", New Date(1977, 7, 17).ToShortDateString(), New Date(2024, 2, 29).ToShortDateString(), True), seen)
    End Sub

    <Fact>
    Public Sub DuplicatesScreenHandsBackTheChosenPerson()
        Start()
        Dim first = NewPerson("Dora", "Doubleday", New Date(1988, 8, 8), "8 Eight St")
        Dim second = NewPerson("Dorit", "Doubleday", New Date(1989, 9, 9))
        ' The two persons are passed in a BindingList. The screen must hand back the same instance
        ' from that list, which Assert.Same checks, not a copy or a reloaded person.
        Using dup As New FrmPersonsDuplicates(New ComponentModel.BindingList(Of Person)({first, second})), d As New Driver()
            d.On("FrmPersonsDuplicates", Sub(f)
                                             dup.GridView1.FocusedRowHandle = 1
                                             dup.BtnSelect.PerformClick()
                                         End Sub)
            dup.ShowDialog()
            Assert.Same(second, dup.SelectedPerson)
        End Using
    End Sub

    ''' <summary>Map It builds the map engine's URL of the school's option (Bing) and hands it to the opener, here a script at that path.</summary>
    <Fact>
    Public Sub MapItHandsTheSchoolsMapUrlToTheOpener()
        Dim school As School = Start()
        ' A unique folder name keeps this run apart from other runs that share the temp directory.
        Dim folder As String = IO.Path.Combine(IO.Path.GetTempPath(), "telmetia-map-" & Guid.NewGuid().ToString("N"))
        Dim opened As String = IO.Path.Combine(folder, "opened.txt")
        ' Path.Combine turns the expected URL into nested folders named "http:", the host and
        ' "maps", with a file named after the query string. This relies on a Unix file system,
        ' which allows ":" and "?" in names.
        Dim opener As String = IO.Path.Combine(folder, "http:", "www.bing.com", "maps", "?v=2&where1=12+Main+St,Springfield,IL&o1=12+Main+St&o2=Springfield&o3=IL")
        IO.Directory.CreateDirectory(IO.Path.GetDirectoryName(opener))
        ' The script writes its own invoked path ($0) to opened.txt. That path is how the test
        ' learns which URL the opener received.
        IO.File.WriteAllText(opener, "#!/bin/sh" & vbLf & "echo ""$0"" > """ & opened & """" & vbLf)
        Process.Start(New ProcessStartInfo("chmod", "+x """ & opener & """") With {.UseShellExecute = False}).WaitForExit()
        Dim workingFolder As String = Environment.CurrentDirectory
        ' With the folder as the current directory, the URL handed to the opener resolves to the
        ' script. The directory is restored in Finally even if MapAddress throws.
        Environment.CurrentDirectory = folder
        Try
            ' The empty second address line and zip are left out of the URL, as the expected value
            ' shows, and the spaces in "12 Main St" become "+".
            FrmPersonAddress.MapAddress("12 Main St", "", "Springfield", "IL", "", school)
        Finally
            Environment.CurrentDirectory = workingFolder
        End Try
        ' The script runs as a separate process, so the test polls for its output for up to 50 ×
        ' 100 ms, about five seconds.
        For attempt As Integer = 1 To 50
            If IO.File.Exists(opened) Then Exit For
            Threading.Thread.Sleep(100)
        Next
        ' The echoed path is the folder followed by the full URL. This shows that MapAddress
        ' produced exactly this Bing address.
        Assert.Equal(folder & "/http://www.bing.com/maps/?v=2&where1=12+Main+St,Springfield,IL&o1=12+Main+St&o2=Springfield&o3=IL", IO.File.ReadAllText(opened).Trim())
        IO.Directory.Delete(folder, True)
    End Sub

End Class
