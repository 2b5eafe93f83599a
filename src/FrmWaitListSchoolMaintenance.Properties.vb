' Declares four label fields and exposes two stored values, an instance RefreshParent flag and a
' shared read-only UserId.
Partial Friend NotInheritable Class FrmWaitListSchoolMaintenance
    Inherits DevExpress.XtraEditors.XtraForm

    Private WithEvents lblProgramVersion As Label
    Private WithEvents lblDbVersion As Label
    Private WithEvents label2 As Label
    Private WithEvents label1 As Label


    Public Property RefreshParent As Boolean
        Get
            Return _RefreshParent
        End Get
        Set
            _RefreshParent = Value
        End Set
    End Property
    ''' <summary>
    ''' Shared, so every instance of the form returns the same _userID, and with no setter it
    ''' changes only through _userID itself.
    ''' </summary>
    Public Shared ReadOnly Property UserId As Integer
        Get
            Return _userID
        End Get
    End Property

End Class
