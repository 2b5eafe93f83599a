' Stand-in for the maker's lock screen helper library: moves the application's other open forms under the lock splash and back.
Namespace LockScreenHelper

    Public Class FormIterate

        Private ReadOnly _formName As String
        Private ReadOnly _savedBounds As New Dictionary(Of Form, Rectangle)
        Private ReadOnly _savedStates As New Dictionary(Of Form, FormWindowState)

        ''' <summary>
        ''' formName is the Name of the form the lock splash will cover (the main form).
        ''' </summary>
        Public Sub New(formName As String)
            _formName = formName
        End Sub

        ''' <summary>
        ''' Moves every other visible, not minimised form to the main form's top-left corner and returns the
        ''' size the lock splash needs there to cover the main form and all of them (the screen's working
        ''' area when the main form is minimised or not open).
        ''' </summary>
        Public Function RepositionOpenForms() As Size
            Dim mainForm As Form = Nothing
            Dim otherForms As New List(Of Form)
            For Each openForm As Form In Application.OpenForms
                If mainForm Is Nothing AndAlso String.Equals(openForm.Name, _formName, StringComparison.OrdinalIgnoreCase) Then
                    mainForm = openForm
                ElseIf openForm.Visible AndAlso openForm.WindowState <> FormWindowState.Minimized AndAlso Not TypeOf openForm Is LockSplash Then
                    otherForms.Add(openForm)
                End If
            Next

            Dim coverArea As Rectangle = If(mainForm Is Nothing, Screen.PrimaryScreen.WorkingArea, Screen.FromControl(mainForm).WorkingArea)
            If mainForm IsNot Nothing AndAlso mainForm.WindowState <> FormWindowState.Minimized Then coverArea = mainForm.Bounds

            For Each otherForm As Form In otherForms
                ' A form already moved by an earlier lock message keeps its first saved position.
                If Not _savedBounds.ContainsKey(otherForm) Then
                    _savedStates.Add(otherForm, otherForm.WindowState)
                    _savedBounds.Add(otherForm, otherForm.Bounds)
                End If
                If otherForm.WindowState = FormWindowState.Maximized Then otherForm.WindowState = FormWindowState.Normal
                otherForm.Location = coverArea.Location
                coverArea.Width = Math.Max(coverArea.Width, otherForm.Width)
                coverArea.Height = Math.Max(coverArea.Height, otherForm.Height)
            Next

            Return coverArea.Size
        End Function

        ''' <summary>
        ''' Puts the forms moved by RepositionOpenForms back where they were, in their former window state.
        ''' </summary>
        Public Sub RestoreOpenFormPositions()
            For Each savedForm As Form In _savedBounds.Keys
                If Not savedForm.IsDisposed Then
                    savedForm.Location = _savedBounds(savedForm).Location
                    savedForm.WindowState = _savedStates(savedForm)
                End If
            Next
            _savedBounds.Clear()
            _savedStates.Clear()
        End Sub

    End Class

End Namespace
