' Exposes the form's cancel flag and its Person through properties backed by the _cancelNow and
' _person fields.
Imports TelmeTia.Amazon
Imports TelmeTia.Config
Imports TelmeTia.Globals
Imports TelmeTia.My.Resources
Imports DevExpress.XtraEditors.Controls
Imports DevExpress.XtraEditors.DXErrorProvider

Namespace Support.Forms
Partial Friend NotInheritable Class FrmPerson
    Inherits DevExpress.XtraEditors.XtraForm

#Region "Properties"
    ''' <summary>
    ''' Callers can read but not set this; only the form itself changes _cancelNow.
    ''' </summary>
    ReadOnly Property Cancel As Boolean
        Get
            Return _cancelNow
        End Get
    End Property

    ''' <summary>
    ''' The setter assigns without checks, so Nothing is accepted.
    ''' </summary>
    Friend Property Person As Person
        Get
            Return _person
        End Get
        Set(value As Person)
            _person = value
        End Set
    End Property

#End Region

End Class
End Namespace
