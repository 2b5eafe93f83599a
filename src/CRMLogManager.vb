' Buffers log messages in memory during a sync run, writes exception dumps and import records to
' daily text files, and passes the buffered messages to ExtraTracking.LogToZalnevel when disposed.
' Constructing a manager creates the log folder if it is absent and deletes old files in it. Info,
' Debug, Warn and Error all append to the shared Logs list. Error also writes that whole list,
' followed by the exception, to the day's exception file. The buffered messages are only sent on
' by Dispose, so callers must dispose the manager. Log, LogData and BasicPersonInfo carry what the
' import writer prints.
Imports System.IO
Imports TelmeTia.CRMData

Public Class CRMLogManager
    Implements IDisposable

    ''' <summary>
    ''' The path is relative, so it resolves against the process's current directory. The cleanup
    ''' and both file writers use it.
    ''' </summary>
    Private Const _LogFilePath = "Extras/TelmeTia/Logs"

    Private ReadOnly _ConnectionString As String
    Private ReadOnly _ZalnevelUserId As Integer
    ''' <summary>
    ''' Nothing ever clears this list, so every exception dump and the final Dispose include all
    ''' entries logged since construction.
    ''' </summary>
    Public Property Logs As List(Of Log) = New List(Of Log)
    Public Property SchoolId As Integer


#Region "Constructors"
    Public Sub New(connectionString As String, zalnevelUserId As Integer, schoolId As Integer)
        _ConnectionString = connectionString
        _ZalnevelUserId = zalnevelUserId
        ' This assigns the backing field of the SchoolId auto-property directly.
        _SchoolId = schoolId

        ' Cleanup runs on every construction, so just creating a manager can delete files.
        CleanUpLogs()
    End Sub
#End Region

#Region "Methods"
    Private Sub CleanUpLogs()
        If Not Directory.Exists(_LogFilePath) Then
            Directory.CreateDirectory(_LogFilePath)
        End If

        For Each file As String In Directory.GetFiles(_LogFilePath)

            Dim sr As New FileInfo(file)

            ' Age is judged by last access time, not write time. A file written long ago but read
            ' 20 days ago is kept, while one last touched 40 days ago is deleted.
            If sr.LastAccessTime < DateTime.Now.AddMonths(-1) Then
                sr.Delete()
            End If
        Next
    End Sub

    Public Sub Info(message As String)
        Dim logMessage As String = String.Format("[INFO] - {0} - {1}", DateTime.Now, message)

        AddToLogs(Support.EventLogSeverity.Information, logMessage)
    End Sub

    ''' <summary>
    ''' Debug entries are stored with Information severity, so once sent only the [DEBUG] prefix
    ''' tells them apart from Info entries.
    ''' </summary>
    Public Sub Debug(message As String)
        Dim logMessage As String = String.Format("[DEBUG] - {0} - {1}", DateTime.Now, message)
        AddToLogs(Support.EventLogSeverity.Information, logMessage)
    End Sub

    Public Sub Warn(message As String)
        Dim logMessage As String = String.Format("[WARNING] - {0} - {1}", DateTime.Now, message)
        AddToLogs(Support.EventLogSeverity.Warning, logMessage)
    End Sub


    ''' <summary>
    ''' The short message is buffered before the file is written, so it appears as the last entry in
    ''' the dump that WriteToLogFile produces.
    ''' </summary>
    Public Sub [Error](message As String, ex As Exception)
        Dim logMessage As String = String.Format("[ERROR] - {0} - SEE LOG FILE FOR ADDITIONAL INFO - {1}", DateTime.Now, message)

        AddToLogs(Support.EventLogSeverity.Error, logMessage)
        ' This call reads ex's members with no null check, so passing Nothing throws after the
        ' entry has already been buffered.
        WriteToLogFile(ex)
    End Sub

    Private Sub AddToLogs(level As Support.EventLogSeverity, message As String)
        Dim log = New Log
        log.SeverityLevel = level
        log.Message = message

        Logs.Add(log)
    End Sub

    Private Sub WriteToLogFile(ex As Exception)

        ' There is one file per day. Because the writer opens in append mode, several errors on
        ' the same day accumulate in the same file.
        Dim LogFile As String = Path.Combine(_LogFilePath, $"CRM_EXCEPTION_File_{DateTime.Now:yyyy-MM-dd}.txt")

        Using sw As StreamWriter = New StreamWriter(LogFile, True)

            sw.WriteLine($"CRMSyncService error occurred at {DateTime.Now}")
            sw.WriteLine("These are the messages preceding the error: ")

            ' The entire buffer is written, so a second error on the same manager repeats every
            ' message already dumped for the first.
            For i As Integer = 0 To Logs.Count - 1
                sw.WriteLine($"Severity Level: {Logs(i).SeverityLevel}, Message: {Logs(i).Message}")
            Next
            sw.WriteLine("Exception Info:")
            sw.WriteLine($"Source: {ex.Source}")
            sw.WriteLine($"Target Site: {ex.TargetSite}")
            sw.WriteLine($"Message: {ex.Message}")

            If ex.InnerException IsNot Nothing AndAlso ex.InnerException.Message IsNot Nothing Then
                sw.WriteLine($"InnerMessage: {ex.InnerException.Message}")
            End If

            sw.WriteLine($"Stack Trace: {ex.StackTrace}")
            sw.WriteLine()
        End Using

    End Sub
    ''' <summary>
    ''' This public overload reads info._LogData's members without checking for Nothing, so callers
    ''' must set _LogData before calling.
    ''' </summary>
    Public Sub WriteToLogFile(info As Log, Optional merge As Boolean = False)
        ' Log our Import information during Enrollment to our new log file.
        Dim LogFile As String = Path.Combine(_LogFilePath, $"CRM_IMPORTINFO_{DateTime.Now:yyyy-MM-dd}.txt")

        Using sw As StreamWriter = New StreamWriter(LogFile, True)

            sw.WriteLine("---------------------------------------------------------")
            sw.WriteLine($"CRMSyncService Import occurred at {DateTime.Now}")
            sw.WriteLine("---------------------------------------------------------")

            Dim message As String = info.Message
            ' A ZalnevelUserID of 0 is treated as absent, and then only the message is written.
            If info._LogData.ZalnevelUserID <> 0 Then
                message &= $" {Environment.NewLine}Zalnevel UserID: {info._LogData.ZalnevelUserID}"
            End If

            sw.WriteLine(message)

            Dim SchoolInfo As String = String.Empty

            If info._LogData.ActiveSchoolID <> 0 Then
                SchoolInfo &= $"School ID: {info._LogData.ActiveSchoolID}{Environment.NewLine}"
            End If
            If Not String.IsNullOrEmpty(info._LogData.ActiveSchool) Then
                SchoolInfo &= $"School Name: {info._LogData.ActiveSchool}"
            End If

            ' The school block is written when either the ID or the name is present. For example,
            ' ID 12 with no name writes "School ID: 12" plus a trailing newline.
            If info._LogData.ActiveSchoolID <> 0 OrElse Not String.IsNullOrEmpty(info._LogData.ActiveSchool) Then
                sw.WriteLine(SchoolInfo)
            End If

            If Not String.IsNullOrEmpty(info._LogData.AccountID) Then
                sw.WriteLine($"{Environment.NewLine}Account ID: {info._LogData.AccountID}")
            End If

            ' The sponsor line is skipped entirely when the sponsor is missing or has an empty
            ' FullName.
            If info._LogData.Sponsor1 IsNot Nothing AndAlso Not String.IsNullOrEmpty(info._LogData.Sponsor1.FullName) Then

                Dim SponsorInfo As String = "Sponsor 1: "
                ' merge alone is not enough: without an OriginalFullName, the plain PersonID form
                ' is written even in merge mode.
                If merge AndAlso Not String.IsNullOrEmpty(info._LogData.Sponsor1.OriginalFullName) Then
                    ' Write Sponsor Person is a Waitlist Person that we merged with another person.
                    SponsorInfo &= $"(Waitlist ID:{info._LogData.Sponsor1.WaitListID}) Original Name: {info._LogData.Sponsor1.OriginalFullName}{Environment.NewLine} Merged With:(Person ID:{info._LogData.Sponsor1.PersonID}) {info._LogData.Sponsor1.FullName}"
                Else
                    'Sponsor Person is a person already in the Zalnevel database.
                    SponsorInfo &= $"(PersonID: {info._LogData.Sponsor1.PersonID}) {info._LogData.Sponsor1.FullName}"
                End If
                sw.WriteLine(SponsorInfo)
            End If


            If info._LogData.Sponsor2 IsNot Nothing AndAlso Not String.IsNullOrEmpty(info._LogData.Sponsor2.FullName) Then

                Dim SponsorInfo As String = "Sponsor 2: "
                If merge AndAlso Not String.IsNullOrEmpty(info._LogData.Sponsor2.OriginalFullName) Then
                    ' Write Sponsor Person is a Waitlist Person that we merged with another person.
                    SponsorInfo &= $"(Waitlist ID:{info._LogData.Sponsor2.WaitListID}) Original Name: {info._LogData.Sponsor2.OriginalFullName}{Environment.NewLine} Merged With:(Person ID:{info._LogData.Sponsor2.PersonID}) {info._LogData.Sponsor2.FullName}"
                Else
                    'Sponsor Person is a person already in the Zalnevel database.
                    SponsorInfo &= $"(PersonID: {info._LogData.Sponsor2.PersonID}) {info._LogData.Sponsor2.FullName}"
                End If
                sw.WriteLine(SponsorInfo)
            End If


            If info._LogData.Children IsNot Nothing Then

                For Each Child As BasicPersonInfo In info._LogData.Children
                    ' Children whose PersonID is 0 are not written at all, even if they have
                    ' names.
                    If Child.PersonID <> 0 Then

                        Dim ChildInfo As String = String.Empty
                        If merge AndAlso Not String.IsNullOrEmpty(Child.OriginalFullName) Then
                            ChildInfo &= $"Child: (Waitlist ID: {Child.WaitListID}) Original Name: {Child.OriginalFullName}{Environment.NewLine} Merged With: (Person ID:{Child.PersonID}) {Child.FullName}"
                        Else
                            ChildInfo &= $"Child: (Person ID: {Child.PersonID}) {Child.FullName}"
                        End If
                        sw.WriteLine(ChildInfo)
                    End If
                Next
            End If

            sw.Flush()
            sw.Close()

        End Using

    End Sub

    ''' <summary>
    ''' Each buffered message is sent in list order with the constructor's user, school and
    ''' connection values. Because the list is kept, disposing twice sends every message twice.
    ''' </summary>
    Public Sub Dispose() Implements IDisposable.Dispose
        For i As Integer = 0 To Logs.Count - 1
            ExtraTracking.LogToZalnevel(Logs(i).SeverityLevel, 0, 25, _ZalnevelUserId, _SchoolId, Logs(i).Message, _ConnectionString)
        Next
    End Sub

#End Region
End Class

''' <summary>
''' Holds one buffered entry. Only the import writer reads _LogData; AddToLogs never sets it.
''' </summary>
Public Class Log
    Public Property SeverityLevel As Support.EventLogSeverity
    Public Property Message As String
    ' We will use LogData to log Import Info to our CRM log.
    Public Property _LogData As LogData
End Class

Public Class LogData
    Public Property ActiveSchoolID As Integer
    Public Property ActiveSchool As String
    Public Property AccountID As String

    'We will use this for Sponsor 1
    Public Property Sponsor1 As BasicPersonInfo

    'This will be use for our Sponsor 2
    Public Property Sponsor2 As BasicPersonInfo

    'This will used for the children.
    Public Property Children As List(Of BasicPersonInfo)

    ' This will only be used for storing International Enrollment ZalnevelUserIDs, that we will use, in conjuction
    ' with SchoolID and active School to store in International_Log.ZalnevelUserID.

    Public Property ZalnevelUserID As Integer
End Class

''' <summary>
''' OriginalFullName and WaitListID are only printed in merge mode, and only when OriginalFullName
''' is non-empty.
''' </summary>
Public Class BasicPersonInfo
    Public Property FullName As String
    Public Property OriginalFullName As String
    Public Property PersonID As Integer
    Public Property WaitListID As Integer
End Class
