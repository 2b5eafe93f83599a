' A dialog that writes a list of wait-list records to a text file the user picks. The caller
' supplies the records, user id, school id and connection string through the constructor. The path
' box controls whether Export is enabled, and Browse can fill that box from a file dialog. Export
' asks for confirmation, joins a header with each record's text, writes the result to the path and
' logs the export.
Imports System.Text
Imports TelmeTia.Support.AR
Imports TelmeTia.Support.Forms
Imports TelmeTia.Support
Imports System.IO

Public Class FrmWaitListExport
    Private _RecordsList As List(Of WaitListRecord)
    Private _UserId As Integer
    Private _SchoolId As Integer
    Private _ConnectionString As String = String.Empty

    Public Sub New(recordsList As List(Of WaitListRecord), userId As Integer, schoolId As Integer, connectionString As String)
        InitializeComponent()

        _RecordsList = recordsList
        _UserId = userId
        _SchoolId = schoolId
        _ConnectionString = connectionString
    End Sub

    Private Sub BtnExport_Click(sender As Object, e As EventArgs) Handles BtnExport.Click
        Try
            ' Any answer other than Yes returns before any lookup or file work happens.
            If XtraMessageBox.Show(
                                    "You are about to export child information to a file." & ControlChars.CrLf &
                                    ControlChars.CrLf & "Are you sure?",
                                    "Export",
                                    MessageBoxButtons.YesNo,
                                    MessageBoxIcon.Exclamation) <> DialogResult.Yes Then

                Exit Sub
            End If

            Dim schoolBamId As String = ExtraTracking.GetBAMId(_SchoolId, _ConnectionString)
            Dim userName As String = ExtraTracking.GetZalnevelUserName(_UserId, _ConnectionString)
            Dim version As String = My.Application.Info.Version.ToString

            ' Both buttons stay disabled while the file is written so the export cannot be started
            ' twice or the form closed mid-write; the Finally block turns them back on.
            BtnExport.Enabled = False
            BtnCancel.Enabled = False

            Cursor = Cursors.WaitCursor
            ' DoEvents lets the wait cursor and disabled buttons repaint before the blocking work
            ' starts on the UI thread.
            Application.DoEvents()

            ' 50000 is only the starting capacity, and the builder grows as needed. No separators
            ' are added here, so any line breaks must already be part of the header and record
            ' strings.
            Dim data As New StringBuilder(50000)
            data.Append(WaitListRecord.GetWaitListRecordHeader)
            For Each record As WaitListRecord In _RecordsList
                data.Append(record.ToString)
            Next

            ' StreamWriter creates the file or overwrites an existing one at the trimmed path. A
            ' bad or empty path throws, which the Catch block reports.
            Using writer As New StreamWriter(TEPath.Text.Trim())
                writer.Write(data)
            End Using

            ExtraTracking.LogToZalnevel(EventLogSeverity.Information,
                                       0,
                                       AppLink.ExportGifts,
                                       _UserId,
                                       _SchoolId,
                                       String.Format("Exported {0} Information [{1}]", "TelmeTia", userName),
                                       DatabaseHelper.ConnectionString)

            ' This message is reached only if both the write and the log call succeeded.
            XtraMessageBox.Show(Me.LookAndFeel, Me, String.Format("The waitlist child information has been successfully written to '{0}'", TEPath.Text), "Waitlist Export")
        Catch ex As Exception
            Me.Cursor = Cursors.Default
            ExceptionForm.ShowDialog(Me, ex, "FrmWaitListExport.BtnExport_Click", "Error", "")
        Finally
            ' Finally runs after Catch as well, so the cursor and buttons are restored on success
            ' and on failure.
            Me.Cursor = Cursors.Default
            BtnExport.Enabled = True
            BtnCancel.Enabled = True
        End Try
    End Sub

    Private Sub BtnBrowse_Click(sender As Object, e As EventArgs) Handles BtnBrowse.Click
        Try
            Using _FileDialog As New OpenFileDialog
                _FileDialog.Title = "Select Waitlist Export File"
                ' Turning off the existence check lets the user type a new file name as the export
                ' target.
                _FileDialog.CheckFileExists = False
                _FileDialog.Filter = "Comma Separated Files (*.csv)|*.csv|Text Files (*.txt)|*.txt| All Files(*.*)|*.*"

                ' When a path is already entered, the dialog opens at that folder with that file
                ' name preselected.
                If TEPath.Text.Trim.Length > 0 Then
                    _FileDialog.InitialDirectory = System.IO.Path.GetDirectoryName(TEPath.Text.Trim)
                    _FileDialog.FileName = System.IO.Path.GetFileName(TEPath.Text.Trim)
                Else

                    _FileDialog.InitialDirectory = Environment.GetFolderPath(Environment.SpecialFolder.MyDocuments)
                End If
                If _FileDialog.ShowDialog = DialogResult.OK Then
                    TEPath.Text = _FileDialog.FileName
                End If

            End Using
        Catch ex As Exception
            ExceptionForm.ShowDialog(Me, ex, "FrmWaitListExport.BtnBrowse_Click", "Error", "")
        End Try
    End Sub

    Private Sub BtnCancel_Click(sender As Object, e As EventArgs) Handles BtnCancel.Click
        Me.Close()
    End Sub

    Private Sub TEPath_EditValueChanged(sender As Object, e As EventArgs) Handles TEPath.EditValueChanged
        ' Whitespace-only text counts as empty, so Export stays disabled until a real path is
        ' present.
        If TEPath.Text.Trim.Length > 0 Then
            BtnExport.Enabled = True
        Else
            BtnExport.Enabled = False
        End If
    End Sub
End Class
