Option Compare Text

Imports System.IO
Imports ICSharpCode.SharpZipLib.Zip

''' <summary>
''' Main form of the updater. All the work runs on the UI thread from the Shown event, so the log is
''' kept visible by DoEvents calls rather than by a background thread.
''' </summary>
Public Class frmDecompressor
    Dim oldVersion As String
    Dim UpdateFileNameFullPath As String
    Dim ExecMainFilePath As String
    Dim backupFileExtension As String = ".asmbak"

    Private Sub frmDecompressor_Shown(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Shown
        Try
            ' Three arguments mean an update (old version, update archive, main executable). Two
            ' mean a restore (backup archive, main executable). Any other count ends the process
            ' without showing anything.
            Select Case My.Application.CommandLineArgs.Count
                Case 3 'Khi update thì truyền vào: oldVersion, UpdateFileNameFullPath, ExecMainFilePath
                    ShowMess("Starting install new update")
                    Application.DoEvents()

                    oldVersion = My.Application.CommandLineArgs(0)
                    UpdateFileNameFullPath = My.Application.CommandLineArgs(1)
                    ExecMainFilePath = My.Application.CommandLineArgs(2)

                    '1. Kill các processes của các phiên bản đang chạy
                    ShowMess("Bắt đầu tìm và tắt các phiên bản đang hoạt động")
                    KillProcess()

                    '2. Backup phiên bản hiện tại.
                    Dim backupAsmFilePath As String = Path.Combine(Path.Combine(Application.StartupPath, "Bakup"), oldVersion & backupFileExtension)
                    ' The backup path is built from the old version, e.g. "1.2.0" gives
                    ' StartupPath\Bakup\1.2.0.asmbak. An earlier backup with the same version name
                    ' is overwritten.
                    ShowMess("Bắt đầu backup phiên bản hiện tại vào file:" & backupAsmFilePath)
                    If BackupCurrentVersion(backupAsmFilePath) = True Then
                        ShowMess("Đã backup thành công phiên bản hiện tại vào file:" & backupAsmFilePath)
                    Else
                        ShowMess("Không backup được version hiện tại. Update chương trình không thành công.")
                        Exit Select
                    End If

                    '3. Xóa tất cả những file không cần thiết.
                    Dim item As String

                    '3. update new version
                    ShowMess("Bắt đầu update phiên bản mới")
                    If ExtractAsm(UpdateFileNameFullPath) = True Then
                        ' After extraction, every top-level file in StartupPath with the update
                        ' archive's extension is deleted. For example, an update named pkg.zip
                        ' removes all *.zip files there.
                        For Each item In Directory.GetFiles(Application.StartupPath, "*" + Path.GetExtension(UpdateFileNameFullPath))
                            File.Delete(item)
                        Next

                        ' End stops the updater at once, so the 10 second wait below is never
                        ' reached after a successful update.
                        Shell(ExecMainFilePath, AppWinStyle.NormalFocus)
                        End
                    Else
                        ShowMess("Bị lỗi khi update chuong trình. Xin hãy tắt hết các phiên bản đang chạy (nếu có). Sau đó mở lại chương trình 1 lần nữa")
                        Exit Select
                    End If
                Case 2 'Khi Restore Version thì truyền vào: Backupfile, ExecMainFilePath
                    ExecMainFilePath = My.Application.CommandLineArgs(1)

                    '1. Kill hết các processes đang chạy
                    KillProcess()

                    '2. Restore phiên bản cũ
                    Dim backupFileFullPath As String = My.Application.CommandLineArgs(0)
                    If ExtractAsm(backupFileFullPath) = True Then
                        ' A restore ends without restarting the main program.
                        MsgBox("Đã hoàn thành restore bản backup vào thư mục: " & Path.GetDirectoryName(ExecMainFilePath))
                        End
                    Else
                        ShowMess("Bị lỗi khi restore chương trình. Xin hãy tắt hết các phiên bản đang chạy (nếu có). Sau đó thử lại 1 lần nữa")
                        Exit Select
                    End If
                Case Else
                    End
            End Select
        Catch ex As Exception
            ShowMess(ex.Message)
            ShowMess("Xin hãy chờ trong 10 giây để chương trình update tự động tắt")
        End Try

        ' This is reached only after a failure or an exception. DoEvents paints the last messages
        ' before Sleep blocks the UI thread.
        Application.DoEvents()
        'Sleep in 10 seconds
        System.Threading.Thread.Sleep(10000)
        Me.Close()
    End Sub

    Private Sub KillProcess()
        For Each proc As Process In Process.GetProcesses
            Try
                ' Reading MainModule throws for processes this one cannot inspect, and the empty
                ' Catch skips them. Under Option Compare Text the path match ignores case but must
                ' otherwise be the full path.
                If proc.MainModule.FileName = ExecMainFilePath Then
                    proc.Kill()
                    ShowMess("Đã tắt 1 phiên bản đang chạy.")
                    Application.DoEvents()
                    'Cần thiết phải gọi GC.Collect để thực thi việc giải phóng bộ nhớ.
                    'Nếu không nó vẫn còn lock file cho tới gần 1 phút sau khi kill process
                    GC.Collect()
                End If
            Catch
            End Try
        Next
    End Sub

    Private Sub ShowMess(ByVal mess As String)
        txtContext.Text = txtContext.Text & Environment.NewLine & String.Format("{0:HH:mm:ss} - ", Date.Now) & mess
        txtContext.SelectionStart = txtContext.Text.Length - 1
        txtContext.ScrollToCaret()
        Application.DoEvents()
    End Sub

    Private Function BackupCurrentVersion(ByVal BackupFileNameFullPath As String) As Boolean
        ' Files are taken recursively from the current directory, not StartupPath. Thumbs.db,
        ' files with the backup extension and files with the update extension are left out.
        Dim fileNames As String() = Directory.GetFiles(Environment.CurrentDirectory, "*.*", SearchOption.AllDirectories)
        Dim zos As ZipOutputStream = Nothing
        Dim fileName As String

        If Directory.Exists(Path.GetDirectoryName(BackupFileNameFullPath)) = False Then
            Directory.CreateDirectory(Path.GetDirectoryName(BackupFileNameFullPath))
        End If

        zos = New ZipOutputStream(File.Create(BackupFileNameFullPath))

        Try

            ' SharpZipLib levels run from 0 to 9. Level 4 trades size for speed.
            zos.SetLevel(4)

            For Each fileName In fileNames
                If (Path.GetFileName(fileName) <> "Thumbs.db") AndAlso (Path.GetExtension(fileName) <> Path.GetExtension(BackupFileNameFullPath)) AndAlso _
                   (Path.GetExtension(fileName) <> Path.GetExtension(UpdateFileNameFullPath)) Then
                    Dim fs As FileStream = File.OpenRead(fileName)
                    Try
                        ' Entries are named relative to the current directory, e.g.
                        ' C:\App\lib\a.dll becomes lib\a.dll.
                        Dim entryName As String = fileName.Replace(Environment.CurrentDirectory, String.Empty)
                        entryName = entryName.TrimStart("\"c)
                        entryName = entryName.TrimStart("/"c)

                        Dim ze As New ZipEntry(entryName)

                        ze.DateTime = DateTime.Now
                        ze.Size = fs.Length

                        zos.PutNextEntry(ze)

                        ' Each file is read whole into one buffer. CInt throws OverflowException
                        ' for files of 2 GB or more, and that aborts the backup.
                        Dim buffer(CInt(fs.Length) - 1) As Byte
                        fs.Read(buffer, 0, buffer.Length)
                        zos.Write(buffer, 0, buffer.Length)
                    Finally
                        fs.Close()
                    End Try
                End If
            Next

            zos.Finish()
        Finally
            zos.Close()
        End Try

        ' Failures arrive as exceptions, which reach the handler in the Shown event.
        Return True
    End Function

    ''' <summary>
    ''' Extracts into the current directory and overwrites existing files. A failing entry is logged
    ''' and skipped, and the function then returns False. The updater's own files are logged and
    ''' skipped without failing.
    ''' </summary>
    Private Function ExtractAsm(ByVal compressedFile As String) As Boolean
        Try
            ' here the ZipInputStream object is created by passing
            ' the file received to it
            Dim unzippingFolder As String = Environment.CurrentDirectory
            Dim allExtracted As Boolean = True

            Using zipInStream As New ZipInputStream(File.OpenRead(compressedFile))

                Dim entry As ZipEntry
                entry = zipInStream.GetNextEntry()

                While Not entry Is Nothing

                    Try
                        Dim fileName As String = entry.Name

                        ' make full path and determine if adding is file or directory
                        If Not String.IsNullOrEmpty(fileName) Then
                            Dim targetPath As String = ResolveEntryPath(unzippingFolder, fileName)
                            If entry.IsDirectory Then
                                If Not Directory.Exists(targetPath) Then
                                    Directory.CreateDirectory(targetPath)
                                End If
                            ElseIf Array.Exists(AppDomain.CurrentDomain.GetAssemblies(), Function(a) Not a.IsDynamic AndAlso String.Equals(a.Location, targetPath, StringComparison.OrdinalIgnoreCase)) Then
                                ' A file this updater has loaded (its exe, its assemblies) is logged and
                                ' skipped: Windows locks them, Mono does not and would crash once they
                                ' were rewritten. A backup always holds them.
                                ShowMess("File: " + entry.Name + " bị lỗi không truy xuất được khi thực hiện update")
                            Else
                                ' File.Create truncates an existing file. A file still locked by a
                                ' running copy fails here, is logged and fails the extraction.
                                Directory.CreateDirectory(Path.GetDirectoryName(targetPath))
                                Using unzippedFileStream As FileStream = File.Create(targetPath, 16384)

                                    Dim size As Integer = CInt(entry.Size)

                                    Dim readSize As Integer
                                    Dim writeBuf(Math.Max(size, 4096)) As Byte 'buffer for holding the bytes (Size is -1 when the local header does not hold it)
                                    readSize = zipInStream.Read(writeBuf, 0, writeBuf.Length)
                                    While readSize > 0
                                        unzippedFileStream.Write(writeBuf, 0, readSize)
                                        readSize = zipInStream.Read(writeBuf, 0, writeBuf.Length)
                                    End While
                                End Using
                            End If

                        End If
                    Catch
                        ShowMess("File: " + entry.Name + " bị lỗi không truy xuất được khi thực hiện update")
                        allExtracted = False
                    End Try
                    entry = zipInStream.GetNextEntry()
                End While
            End Using

            Return allExtracted
        Catch ex As Exception
            ShowMess(ex.Message)
            Return False
        End Try
    End Function

    ''' <summary>
    ''' The trailing separator stops C:\App from matching C:\App2\x in the prefix check. The
    ''' IOException is caught per entry by ExtractAsm.
    ''' </summary>
    Private Function ResolveEntryPath(ByVal baseFolder As String, ByVal entryName As String) As String
        Dim basePath As String = Path.GetFullPath(baseFolder)
        If Not basePath.EndsWith(Path.DirectorySeparatorChar.ToString()) Then
            basePath &= Path.DirectorySeparatorChar
        End If
        Dim targetPath As String = Path.GetFullPath(Path.Combine(basePath, entryName))
        If Not targetPath.StartsWith(basePath, StringComparison.OrdinalIgnoreCase) Then
            Throw New IOException("Entry is outside the target folder: " & entryName)
        End If
        Return targetPath
    End Function
End Class
