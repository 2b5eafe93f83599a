''' <summary>
''' The wait form that the main form's SplashScreenManager shows while the CRM sync runs.
''' </summary>
Public Class SwirlWaitForm
    Inherits Form

    Private ReadOnly _description As New Label With {.Dock = DockStyle.Fill, .TextAlign = ContentAlignment.MiddleCenter, .Text = "Please wait..."}

    Public Sub New()
        FormBorderStyle = FormBorderStyle.FixedToolWindow
        StartPosition = FormStartPosition.CenterScreen
        ShowInTaskbar = False
        TopMost = True
        Size = New Size(320, 100)
        Text = "TelmeTia"
        Controls.Add(_description)
    End Sub

    Public Sub SetDescription(ByVal description As String)
        _description.Text = description
    End Sub

End Class
