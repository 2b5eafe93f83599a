Namespace Support.Forms
Public NotInheritable Class FrmPersonQuickView
   Private _person As Person
   ''' <summary>
   ''' Initializes a new instance of the <see cref="FrmPersonQuickView"/> class.
   ''' </summary>
   ''' <param name="person">The person.</param>
   ''' <exception cref="System.ArgumentNullException">person</exception>
   Public Sub New(person As Person)
      ' Unsaved people are rejected because the reload needs a stored PersonId.
      If person Is Nothing OrElse person.IsNew Then Throw New ArgumentNullException("person")
      InitializeComponent()
      ' If the reload fails, the form still opens with the person as passed.
      Try
         If (person.PersonId > 0) Then
            If person.PhotoData Is Nothing OrElse
               person.PhotoData.Length = 0 Then
               ' Reloads from the store only when the passed person has no photo bytes, and copies
               ' the photo and its date into the caller's own object, so the caller sees the
               ' change too.
               Dim rebuildPerson As Person = Person.Load(person.PersonId)

               ' An empty reloaded photo leaves the passed person unchanged.
               If rebuildPerson.PhotoData IsNot Nothing AndAlso rebuildPerson.PhotoData.Length > 0 Then
                  person.PhotoData = rebuildPerson.PhotoData
                  person.PhotoDate = rebuildPerson.PhotoDate
               End If
            End If
         End If
      Catch
      End Try
      _person = person
   End Sub

   ''' <summary>
   ''' Initializes a new instance of the <see cref="FrmPersonQuickView"/> class.
   ''' </summary>
   ''' <param name="zalnevelUser">The zalnevel user.</param>
   ''' <exception cref="System.ArgumentException">person</exception>
   Public Sub New(zalnevelUser As ZalneVelUser)
      If zalnevelUser Is Nothing OrElse zalnevelUser.IsNew Then Throw New ArgumentException("person")
      InitializeComponent()
      _person = Person.Load(zalnevelUser.PersonId)
   End Sub

   ''' <summary>
   ''' Initializes a new instance of the <see cref="FrmPersonQuickView"/> class.
   ''' </summary>
   ''' <param name="id">The identifier.</param>
   ''' <param name="isZalneVelUser">if set to <c>true</c> [is zalnevel user].</param>
   ''' <exception cref="System.ArgumentOutOfRangeException">id</exception>
   Public Sub New(id As Integer, Optional ByVal isZalneVelUser As Boolean = False)
      ' Only ids below -1 are rejected; -1 and 0 still go to Load.
      If id < -1 Then
         Throw New ArgumentOutOfRangeException("id")
      Else
         InitializeComponent()
         If Not isZalneVelUser Then
            _person = Person.Load(id)
         Else
            Dim pcu As ZalneVelUser = ZalneVelUser.Load(id)
            _person = Person.Load(pcu.PersonId)
         End If
      End If
   End Sub

   ''' <summary>
   ''' Handles the Load event of the FrmPersonQuickShot control.
   ''' </summary>
   ''' <param name="sender">The source of the event.</param>
   ''' <param name="e">The <see cref="System.EventArgs"/> instance containing the event data.</param>
   Private Sub FrmPersonQuickShot_Load(sender As Object, e As EventArgs) Handles MyBase.Load
      If _person.PhotoData IsNot Nothing AndAlso
         Not _person.IsNew Then
         Lbl_PhotoExpression.Visible = True
         LBL_PhotoDate.Visible = True
      End If

      ' Binding feeds PhotoImage into PE_Photo.
      PersonBindingSource.DataSource = _person

      If _person.FullNameFirstLast.Trim.Length > 0 Then
         LblPersonName.Text = _person.FullNameFirstLast
      Else
         LblPersonName.Text = "Unknown"
      End If

      ' Dates on or before 2/1/1900 count as unset, so a default Date (1/1/0001) shows "Unknown".
      If _person.DOB > #2/1/1900# Then
         LblDob.Text = _person.DOB.ToShortDateString
      Else
         LblDob.Text = "Unknown"
      End If
      If LBL_PhotoDate.Visible AndAlso
            _person.PhotoDate > #2/1/1900# Then
         LBL_PhotoDate.Text = _person.PhotoDate.ToShortDateString
      End If
   End Sub

   ''' <summary>
   ''' Handles the Click event of the BtnExit control.
   ''' </summary>
   ''' <param name="sender">The source of the event.</param>
   ''' <param name="e">The <see cref="System.EventArgs"/> instance containing the event data.</param>
   Private Sub BtnExit_Click(sender As Object, e As EventArgs) Handles BtnExit.Click
      Close()
   End Sub
End Class
End Namespace
