''' <summary>
''' Asks the open-file dialog for a thumbnail view. Windows' common dialog takes that view through
''' its window messages; Mono's managed dialog has none, so here it only keeps the chosen view.
''' </summary>
Namespace Support.UI
    Public Class FileDialogExtender

        Public Enum DialogViewTypes
            Icons
            List
            Details
            Thumbnails
        End Enum

        Public Property Enabled As Boolean
        Public Property DialogViewType As DialogViewTypes = DialogViewTypes.List

        Public Sub WndProc(ByRef m As Message)
        End Sub

    End Class
End Namespace
