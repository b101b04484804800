Imports System.Data.SqlClient
Imports System.IO
Imports System.Runtime.CompilerServices
Imports NLog
Imports System.Text.RegularExpressions

''' <summary>
''' Logging entry points for the library. In production LogInfo, LogWarn, LogError, WriteLogFile and
''' LogDbError mask passwords; LogException and the lifecycle helpers write their text as given.
''' </summary>
Public Module ModLogger
    ' Khởi tạo Logger (Nên đặt tên class hiện tại)
    ' Logger của NLog (Thread-safe, khởi tạo 1 lần duy nhất)
    Private ReadOnly Logger As NLog.Logger = LogManager.GetCurrentClassLogger()

    ''' <summary>
    ''' As declared this is True, so the non-production branches below run only if this initializer
    ''' is changed. It decides masking, stack traces and whether LogDebug writes anything.
    ''' </summary>
    Public ReadOnly IsProduction As Boolean = True

    ' ============================================================
    ' 1. HELPER - MASK THÔNG TIN NHẠY CẢM
    ' ============================================================
    ''' <summary>
    ''' Che password và thông tin nhạy cảm trong chuỗi kết nối DB
    ''' </summary>
    ''' <param name="input">Chuỗi cần mask</param>
    ''' <returns>Chuỗi đã mask</returns>
    Private Function MaskSensitiveInfo(input As String) As String
        If Not IsProduction Then Return input ' Debug mode: hiển thị đầy đủ
        If String.IsNullOrEmpty(input) Then Return input

        ' Mask password và pwd trong connection string
        If input.IndexOf("password", StringComparison.OrdinalIgnoreCase) >= 0 OrElse
           input.IndexOf("pwd", StringComparison.OrdinalIgnoreCase) >= 0 Then

            ' Thay thế pattern "password=xxx" hoặc "password = xxx"
            input = Regex.Replace(input, "(?i)(password\s*=\s*)([^;]+)", "$1***")
            input = Regex.Replace(input, "(?i)(pwd\s*=\s*)([^;]+)", "$1***")
        End If

        Return input
    End Function

    ' ============================================================
    ' 1. LOGGING CƠ BẢN (Info, Error, Warn, Debug)
    ' ============================================================
    ''' <summary>
    ''' Ghi log thông tin (không ghi stack trace vào file log thường)
    ''' </summary>
    Public Sub LogInfo(message As String,
                       <CallerMemberName> Optional caller As String = "",
                       <CallerFilePath> Optional filePath As String = "",
                       <CallerLineNumber> Optional line As Integer = 0)
        Dim displayMessage As String = If(IsProduction, MaskSensitiveInfo(message), message)
        Dim msg = $"{Path.GetFileName(filePath)}:{line} [{caller}] - {displayMessage}"
        Logger.Info(FormatMessage("INFO", msg, caller, line))

    End Sub

    ''' <summary>
    ''' Ghi log lỗi (Kèm Exception)
    ''' </summary>
    Public Sub LogError(ex As Exception,
                        <CallerMemberName> Optional caller As String = "",
                        <CallerFilePath> Optional filePath As String = "",
                        <CallerLineNumber> Optional line As Integer = 0)
        Dim msg As String

        ' Debug output uses ex.ToString(), which carries the stack trace and inner exceptions
        ' unmasked. Production keeps only the type name and the masked top-level message.
        If Not IsProduction Then
            ' Debug mode: hiển thị đầy đủ thông tin lỗi và stacktrace
            msg = $"{Path.GetFileName(filePath)}:{line} [{caller}] - {ex}"
        Else
            ' Production mode: che thông tin nhạy cảm, không ghi stacktrace
            Dim maskedMessage As String = MaskSensitiveInfo(ex.Message)
            msg = $"{Path.GetFileName(filePath)}:{line} [{caller}] - {ex.GetType().Name}: {maskedMessage}"
        End If
        Logger.Error(FormatMessage("ERROR", msg, caller, line))
    End Sub

    ''' <summary>
    ''' Alias: Ghi log thông tin (giống LogInfo, để tương thích với code cũ)
    ''' </summary>
    Public Sub WriteLogFile(message As String,
                        <CallerMemberName> Optional caller As String = "",
                        <CallerFilePath> Optional filePath As String = "",
                        <CallerLineNumber> Optional line As Integer = 0)
        ' Produces the same output as LogInfo; the Exception overload below matches LogError line
        ' for line.
        Dim displayMessage As String = If(IsProduction, MaskSensitiveInfo(message), message)
        Dim msg = $"{Path.GetFileName(filePath)}:{line} [{caller}] - {displayMessage}"
        Logger.Info(FormatMessage("INFO", msg, caller, line))
    End Sub

    ''' <summary>
    ''' Alias: Ghi log lỗi (giống LogError, để tương thích với code cũ)
    ''' </summary>
    Public Sub WriteLogFile(ex As Exception,
                        <CallerMemberName> Optional caller As String = "",
                        <CallerFilePath> Optional filePath As String = "",
                        <CallerLineNumber> Optional line As Integer = 0)
        Dim msg As String

        If Not IsProduction Then
            msg = $"{Path.GetFileName(filePath)}:{line} [{caller}] - {ex}"
        Else
            Dim maskedMessage As String = MaskSensitiveInfo(ex.Message)
            msg = $"{Path.GetFileName(filePath)}:{line} [{caller}] - {ex.GetType().Name}: {maskedMessage}"
        End If
        Logger.Error(FormatMessage("ERROR", msg, caller, line))

    End Sub
    ''' <summary>
    ''' Helper để format message có kèm Caller và Line Number
    ''' </summary>
    Private Function FormatMessage(level As String, message As String, memberName As String, lineNumber As Integer) As String
        Return $"[{level}] ({memberName}:{lineNumber}) {message}"
    End Function

    ''' <summary>
    ''' Ghi Debug (Chỉ hoạt động khi Debug mode)
    ''' </summary>
    Public Sub LogDebug(message As String,
                        <CallerMemberName> Optional caller As String = "",
                        <CallerFilePath> Optional filePath As String = "",
                        <CallerLineNumber> Optional line As Integer = 0)
        ' Debug text is never masked, so it is written only when IsProduction is False.
        If IsProduction Then Exit Sub

        Dim msg = $"{Path.GetFileName(filePath)}:{line} [{caller}] - {message}"

        Logger.Debug(FormatMessage("DEBUG", msg, caller, line))

    End Sub
    ''' <summary>
    ''' Ghi warning log
    ''' </summary>
    Public Sub LogWarn(message As String,
                       <CallerMemberName> Optional caller As String = "",
                       <CallerFilePath> Optional filePath As String = "",
                       <CallerLineNumber> Optional line As Integer = 0)
        Dim displayMessage As String = If(IsProduction, MaskSensitiveInfo(message), message)
        Dim msg = $"{Path.GetFileName(filePath)}:{line} [{caller}] - {displayMessage}"

        Logger.Warn(FormatMessage("WARN", msg, caller, line))

    End Sub

    ''' <summary>
    ''' Ghi log exception với context (vị trí xảy ra lỗi), đã bỏ message
    ''' </summary>
    Public Sub LogException(ex As Exception, Optional context As String = "",
                            <CallerMemberName> Optional caller As String = "",
                            <CallerFilePath> Optional filePath As String = "",
                            <CallerLineNumber> Optional line As Integer = 0)
        ' This ignores IsProduction: ex.Message and the full ex.ToString() with stack trace are
        ' written unmasked in every mode.
        Dim msg As String = $"{Path.GetFileName(filePath)}:{line} [{caller}] - {context} | {ex.Message}"
        Logger.Error(FormatMessage("EXCEPTION", msg, caller, line) & Environment.NewLine & ex.ToString())

    End Sub

    ' --- Logging helper cho vòng đời chương trình ---

    ''' <summary>
    ''' Ghi log khi service start
    ''' </summary>
    Public Sub LogStartService(serviceName As String)
        Dim msg = $"--- SERVICE STARTED: {serviceName} ---"
        ' Lifecycle lines bypass FormatMessage and masking, so they carry no caller or line
        ' prefix.
        Logger.Info(msg)
    End Sub

    ''' <summary>
    ''' Ghi log khi application start
    ''' </summary>
    Public Sub LogAppStart(appName As String)
        Dim msg = $"--- APPLICATION STARTED: {appName} ---"
        Logger.Info(msg)
    End Sub

    ''' <summary>
    ''' Ghi log khi application stop
    ''' </summary>
    Public Sub LogAppStop(appName As String)
        Dim msg = $"--- APPLICATION STOPPED: {appName} ---"
        Logger.Info(msg)
    End Sub

    ''' <summary>
    ''' Ghi log khi xảy ra lỗi khi kết nối database. 
    ''' </summary>
    ''' <param name="connectionString">Thông tin kết nối database (sẽ được mask)</param>
    ''' <param name="ex">Exception (optional)</param>
    Public Sub LogDbError(connectionString As String, Optional ex As Exception = Nothing)
        ' Mask connection string trước khi log (bảo mật)
        Dim maskedConnectionString As Object = MaskSensitiveInfo(connectionString)

        ' Only the connection string is masked; ex.Message is logged as it is.
        If ex IsNot Nothing Then
            ' Có exception - log message + exception
            Logger.[Error]($"Database Connection Error: {maskedConnectionString} | Exception: {ex.Message}")
        Else
            ' Không có exception - chỉ log message
            Logger.[Error]($"Database Connection Error: {maskedConnectionString}")
        End If
    End Sub
    ''' <summary>
    ''' Insert Ma, Ten, Parent vào bảng động
    ''' </summary>
    ''' <param name="sConnectStringPMS">Chuỗi kết nối</param>
    ''' <param name="sTableName">Tên bảng (sẽ encode [] khi query)</param>
    ''' <param name="nParentID">Giá trị Parent</param>
    ''' <param name="sMa">Giá trị Ma</param>
    ''' <param name="sTen">Giá trị Ten</param>
    ''' <param name="sGhiChu"></param>
    ''' <returns>True nếu thành công</returns>
    Public Function InsertMaTenParent_DynamicTable(sConnectStringPMS As String,
                                                   sTableName As String,
                                                   nParentID As Integer,
                                                   sMa As String,
                                                   sTen As String,
                                                   Optional sGhiChu As String = "") As Boolean

        ' Null, empty, or names containing a space or a single quote are rejected before any
        ' connection opens. The result is False with an info log, not an exception.
        If String.IsNullOrEmpty(sTableName) OrElse sTableName.Contains(" ") OrElse sTableName.Contains("'") Then
            LogInfo("Lỗi WriteLogNight: Tên bảng không hợp lệ - " & sTableName)
            Return False
        End If

        ' Doubling ']' keeps the name inside one bracketed identifier: "a]b" becomes dbo.[a]]b].
        ' The table is always looked up in the dbo schema.
        Dim sql As String = $"INSERT INTO dbo.[{sTableName.Replace("]", "]]")}] (Parent, Ma, Ten, GhiChu) VALUES (@Parent, @Ma, @Ten, @GhiChu)"
        Try

            Using connection As New SqlConnection(sConnectStringPMS)
                Using command As New SqlCommand(sql, connection)
                    ' Add parameters với TRIM
                    command.Parameters.AddWithValue("@Parent", nParentID)
                    ' Null or empty values are stored as NULL. A whitespace-only value passes the
                    ' check and is trimmed to an empty string, not NULL.
                    command.Parameters.AddWithValue("@Ma", If(Not String.IsNullOrEmpty(sMa), sMa.Trim(), DBNull.Value))
                    command.Parameters.AddWithValue("@Ten", If(Not String.IsNullOrEmpty(sTen), sTen.Trim(), DBNull.Value))
                    command.Parameters.AddWithValue("@GhiChu", If(Not String.IsNullOrEmpty(sGhiChu), sGhiChu.Trim(), DBNull.Value))

                    connection.Open()
                    Dim rowsAffected As Integer = command.ExecuteNonQuery()
                    Return rowsAffected > 0
                End Using
            End Using
        Catch ex As Exception
            ' Frame 0 is this method, so the name is InsertMaTenParent_DynamicTable. The string
            ' passed next fills LogError's caller parameter and shows where the member name
            ' normally does. Any failure returns False instead of throwing.
            Dim currentMethod As String = New StackTrace().GetFrame(0).GetMethod().Name
            LogError(ex, "ERROR in: " & currentMethod & " " & ex.Message)
            Return False
        End Try
    End Function

End Module
