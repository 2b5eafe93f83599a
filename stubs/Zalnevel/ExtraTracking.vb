' Stand-in for the maker's helper library: extra tracking (BAM id, user name, tracking posts, log lines) kept in the program's database.
Imports System.Data.SqlClient

Public NotInheritable Class ExtraTracking

    ' PostExtraTrackingRecord takes no connection string: it uses the one the lookups were last given.
    Private Shared _connectionString As String

    Public Enum ExtraTypes
        WaitListSync = 60
    End Enum

    Public Shared ReadOnly Property AccessDeniedMessage As String
        Get
            Return "Access denied: this school is not registered to use this extra, so its use could not be recorded. Please contact Support."
        End Get
    End Property

    ''' <summary>
    ''' The school's tracking (BAM) id from G_Schools.BAMID; 0 when the school has none.
    ''' </summary>
    Public Shared Function GetBAMId(schoolId As Integer, connectionString As String) As Integer
        Dim value As Object = ExecuteScalar(connectionString, "SELECT BAMID FROM G_Schools WHERE SchoolID = @SchoolID",
                                            New SqlParameter("@SchoolID", schoolId))
        If value Is Nothing OrElse IsDBNull(value) Then Return 0
        Return Convert.ToInt32(value)
    End Function

    ''' <summary>
    ''' The user's login name from G_ZalneVelUser; empty when there is no such user.
    ''' </summary>
    Public Shared Function GetZalnevelUserName(userId As Integer, connectionString As String) As String
        Dim value As Object = ExecuteScalar(connectionString, "SELECT UserName FROM G_ZalneVelUser WHERE ZalneVelUserID = @ZalneVelUserID",
                                            New SqlParameter("@ZalneVelUserID", userId))
        If value Is Nothing OrElse IsDBNull(value) Then Return String.Empty
        Return CStr(value).Trim()
    End Function

    ''' <summary>
    ''' Records one use of the extra in ExtraTrackingRecord, on the database of the last GetBAMId or
    ''' GetZalnevelUserName call. Returns False (nothing written) when the BAM id is not the school's.
    ''' </summary>
    Public Shared Function PostExtraTrackingRecord(bamId As Integer, type As ExtraTypes, schoolId As Integer, userName As String,
                                                   data1 As String, data2 As String, version As String) As Boolean
        If String.IsNullOrEmpty(_connectionString) OrElse bamId <= 0 Then Return False

        Using conn As New SqlConnection(_connectionString)
            conn.Open()
            Using cmd As New SqlCommand("SELECT COUNT(*) FROM G_Schools WHERE SchoolID = @SchoolID AND BAMID = @BAMID", conn)
                cmd.Parameters.AddWithValue("@SchoolID", schoolId)
                cmd.Parameters.AddWithValue("@BAMID", bamId)
                If Convert.ToInt32(cmd.ExecuteScalar()) = 0 Then Return False
            End Using
            Using cmd As New SqlCommand("INSERT INTO ExtraTrackingRecord (BAMID, ExtraType, SchoolID, UserName, Data1, Data2, ProgramVersion) " &
                                        "VALUES (@BAMID, @ExtraType, @SchoolID, @UserName, @Data1, @Data2, @ProgramVersion)", conn)
                cmd.Parameters.AddWithValue("@BAMID", bamId)
                cmd.Parameters.AddWithValue("@ExtraType", CInt(type))
                cmd.Parameters.AddWithValue("@SchoolID", schoolId)
                cmd.Parameters.AddWithValue("@UserName", If(userName, String.Empty))
                cmd.Parameters.AddWithValue("@Data1", If(data1, String.Empty))
                cmd.Parameters.AddWithValue("@Data2", If(data2, String.Empty))
                cmd.Parameters.AddWithValue("@ProgramVersion", If(version, String.Empty))
                cmd.ExecuteNonQuery()
            End Using
        End Using
        Return True
    End Function

    ''' <summary>
    ''' Stores one log line for the given application link in ZalnevelLog.
    ''' </summary>
    Public Shared Sub LogToZalnevel(severity As Integer, eventId As Integer, appLink As AppLink, userId As Integer, schoolId As Integer,
                                    message As String, connectionString As String)
        Using conn As New SqlConnection(connectionString)
            Using cmd As New SqlCommand("INSERT INTO ZalnevelLog (Severity, EventID, AppLink, ZalneVelUserID, SchoolID, Message) " &
                                        "VALUES (@Severity, @EventID, @AppLink, @ZalneVelUserID, @SchoolID, @Message)", conn)
                cmd.Parameters.AddWithValue("@Severity", severity)
                cmd.Parameters.AddWithValue("@EventID", eventId)
                cmd.Parameters.AddWithValue("@AppLink", CInt(appLink))
                cmd.Parameters.AddWithValue("@ZalneVelUserID", userId)
                cmd.Parameters.AddWithValue("@SchoolID", schoolId)
                cmd.Parameters.AddWithValue("@Message", If(message, String.Empty))
                conn.Open()
                cmd.ExecuteNonQuery()
            End Using
        End Using
    End Sub

    Private Shared Function ExecuteScalar(connectionString As String, sql As String, parameter As SqlParameter) As Object
        _connectionString = connectionString
        Using conn As New SqlConnection(connectionString)
            Using cmd As New SqlCommand(sql, conn)
                cmd.Parameters.Add(parameter)
                conn.Open()
                Return cmd.ExecuteScalar()
            End Using
        End Using
    End Function

End Class
