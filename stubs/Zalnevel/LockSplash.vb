' Stand-in for the maker's lock screen helper library: the modal splash that covers the program while the host has locked it.
Namespace LockScreenHelper

    ''' <summary>
    ''' Has no control that unlocks it; the host's unlock message makes the owner close it.
    ''' </summary>
    Public Class LockSplash
        Inherits Form

        Public Sub New(owner As Form, maxSize As Size)
            FormBorderStyle = FormBorderStyle.None
            StartPosition = FormStartPosition.Manual
            ShowInTaskbar = False
            ControlBox = False
            TopMost = True
            Text = "Locked"
            BackColor = Color.FromArgb(45, 45, 48)
            ForeColor = Color.White

            ' Covers maxSize from the owner's top-left corner, or the owner's screen when it is minimised.
            Dim area As Rectangle = Screen.PrimaryScreen.WorkingArea
            If owner IsNot Nothing Then
                area = Screen.FromControl(owner).WorkingArea
                If owner.WindowState <> FormWindowState.Minimized Then area = owner.Bounds
            End If
            If maxSize.Width > 0 AndAlso maxSize.Height > 0 Then area.Size = maxSize
            Bounds = area

            Dim message As New Label With {
                .Dock = DockStyle.Fill,
                .TextAlign = ContentAlignment.MiddleCenter,
                .Font = New Font(Font.FontFamily, 14.0F, FontStyle.Bold),
                .Text = "This screen is locked." & Environment.NewLine & Environment.NewLine &
                        "It will unlock when the main program is unlocked."}
            Controls.Add(message)
        End Sub

        Protected Overrides Function ProcessCmdKey(ByRef msg As Message, keyData As Keys) As Boolean
            ' Alt+F4 must not close the lock.
            If keyData = (Keys.Alt Or Keys.F4) Then Return True
            Return MyBase.ProcessCmdKey(msg, keyData)
        End Function

    End Class

End Namespace
