' Stand-in for what DevExpress in-place editors do on opening: take the cell's value without telling the repository item's handlers.
Namespace DevExpress.XtraEditors.Repository

    Partial Public Class RepositoryItem

        ''' <summary>Gives an editor made by CreateEditor its first value; the original item's handlers do not hear of it.</summary>
        Friend Sub SetInitialValue(ByVal editor As BaseEdit, ByVal value As Object)
            Dim origin As RepositoryItem = _origin
            _origin = Nothing
            Try
                editor.EditValue = value
            Finally
                _origin = origin
            End Try
        End Sub

    End Class

End Namespace
