''' <summary>
''' Runs the real updater program laid out as the README shows, inside the application folder (its
''' working directory), with a dummy main program (a script that leaves a mark when started) and
''' archives made here.
''' </summary>
<TestFixture()> _
Public Class Test_012

    ''' <summary>
    ''' Root of a fresh temporary application folder made for each test; it is also the updater's
    ''' working directory.
    ''' </summary>
    Private mApp As String

    <SetUp()> _
    Public Sub MakeAppFolder()
        ' The GUID in "N" format is 32 hex digits with no hyphens, giving each test its own folder
        ' so runs never see each other's files.
        mApp = Path.Combine(Path.GetTempPath(), "upd-" & Guid.NewGuid().ToString("N"))
        Directory.CreateDirectory(Path.Combine(mApp, "sub"))
        ' The updater, its config and the SharpZipLib library are copied from the built bin folder
        ' so the real updater runs from inside the application folder.
        For Each f As String In {"MELREMEXLiveUpdateUpdater.exe", "MELREMEXLiveUpdateUpdater.exe.config", "ICSharpCode.SharpZipLib.dll"}
            File.Copy(Path.Combine(StandIn.Root, "bin", f), Path.Combine(mApp, f))
        Next
        ' "old" and "oldx" are the baseline contents that the update must replace and the restore
        ' must bring back.
        File.WriteAllText(Path.Combine(mApp, "Main.txt"), "old")
        File.WriteAllText(Path.Combine(mApp, "sub", "x.txt"), "oldx")
        ' main.sh writes started.txt into the application folder when run, the only sign the tests
        ' get that the main program was started; vbLf keeps Unix line endings for the shebang
        ' line, and chmod +x makes the script runnable.
        File.WriteAllText(Path.Combine(mApp, "main.sh"), "#!/bin/sh" & vbLf & "echo started > """ & mApp & "/started.txt""" & vbLf)
        Process.Start("chmod", "+x """ & Path.Combine(mApp, "main.sh") & """").WaitForExit()
    End Sub

    Private Function RunUpdater(ByVal waitFor As Func(Of Boolean), ByVal ParamArray args() As String) As Boolean
        ' Each argument is wrapped in double quotes and joined with quote-space-quote, so paths
        ' with spaces stay single arguments to the updater run under mono.
        Dim psi As New ProcessStartInfo("mono", """" & Path.Combine(mApp, "MELREMEXLiveUpdateUpdater.exe") & """ """ & String.Join(""" """, args) & """")
        psi.WorkingDirectory = mApp
        psi.UseShellExecute = False
        Dim p As Process = Process.Start(psi)
        ' Polls waitFor every 200 ms for up to 30 seconds, kills the updater if it is still
        ' running so it does not outlive the test, and checks the condition once more so a result
        ' reached right at the deadline still counts.
        Dim till As Date = Date.Now.AddSeconds(30)
        Do Until waitFor() OrElse Date.Now > till
            Threading.Thread.Sleep(200)
        Loop
        If Not p.HasExited Then p.Kill()
        Return waitFor()
    End Function

    <Test()> _
    Public Sub J012_1_and_2_InstallsAnUpdateThenRestoresTheBackup()
        ' An update made by a streaming writer: sizes only in data descriptors, a file in a new folder.
        Dim zipPath As String = Path.Combine(mApp, "update.zip")
        ' NoSeek reports CanSeek as False, so the zip writer cannot go back to patch local headers
        ' and must write sizes and CRCs after each entry's data instead.
        Using fs As New FileStream(zipPath, FileMode.Create), zos As New ICSharpCode.SharpZipLib.Zip.ZipOutputStream(New NoSeek(fs))
            ' "newdir/y.txt" checks that the updater creates a folder that did not exist before.
            For Each entry As String In {"Main.txt", "sub/x.txt", "newdir/y.txt"}
                zos.PutNextEntry(New ICSharpCode.SharpZipLib.Zip.ZipEntry(entry))
                Dim b() As Byte = Text.Encoding.UTF8.GetBytes("new " & entry)
                zos.Write(b, 0, b.Length)
            Next
        End Using
        Dim started As String = Path.Combine(mApp, "started.txt")
        ' Arguments are a version label, the archive and the program to restart; the version label
        ' names the backup file read below.
        Assert.IsTrue(RunUpdater(Function() File.Exists(started), "1.0.0", zipPath, Path.Combine(mApp, "main.sh")), "main program not restarted")
        Assert.AreEqual("new Main.txt", File.ReadAllText(Path.Combine(mApp, "Main.txt")))
        Assert.AreEqual("new sub/x.txt", File.ReadAllText(Path.Combine(mApp, "sub", "x.txt")))
        Assert.AreEqual("new newdir/y.txt", File.ReadAllText(Path.Combine(mApp, "newdir", "y.txt")))

        ' The backup holds the updater's own files, which the restore can't overwrite while it runs.
        Dim backup As String = Path.Combine(mApp, "Bakup", "1.0.0.asmbak")
        Dim x As String = Path.Combine(mApp, "sub", "x.txt")
        ' A restore run takes the backup and the program to restart, and is done once sub/x.txt is
        ' back to "oldx".
        Assert.IsTrue(RunUpdater(Function() File.ReadAllText(x) = "oldx", backup, Path.Combine(mApp, "main.sh")))
        Assert.AreEqual("old", File.ReadAllText(Path.Combine(mApp, "Main.txt")))
        ' The updater starts again afterwards.
        File.WriteAllText(x, "changed")
        ' x.txt was changed just before, so this wait can only succeed if the second run restores
        ' it again.
        Assert.IsTrue(RunUpdater(Function() File.ReadAllText(x) = "oldx", backup, Path.Combine(mApp, "main.sh")), "updater does not start again")
    End Sub

    <Test()> _
    Public Sub J012_1_DamagedEntryKeepsTheUpdateAndDoesNotStartTheProgram()
        ' One entry's data no longer matches its checksum, as a damaged download gives.
        Dim zipPath As String = Path.Combine(mApp, "update.zip")
        ' Stored entries are not compressed, so each entry's text sits in the archive as plain
        ' bytes that can be found and altered below.
        Using zos As New ICSharpCode.SharpZipLib.Zip.ZipOutputStream(File.Create(zipPath))
            For Each entry As String In {"Main.txt", "sub/x.txt"}
                zos.PutNextEntry(New ICSharpCode.SharpZipLib.Zip.ZipEntry(entry) With {.CompressionMethod = ICSharpCode.SharpZipLib.Zip.CompressionMethod.Stored})
                Dim b() As Byte = Text.Encoding.UTF8.GetBytes("new " & entry)
                zos.Write(b, 0, b.Length)
            Next
        End Using
        Dim aZip() As Byte = File.ReadAllBytes(zipPath)
        ' ASCII decoding yields one character per byte, so the string index is the byte index;
        ' "new Main.txt" occurs only in entry data, and lowercase n becomes N there while the
        ' stored CRC stays as written.
        aZip(Text.Encoding.ASCII.GetString(aZip).IndexOf("new Main.txt")) = AscW("N"c)
        File.WriteAllBytes(zipPath, aZip)
        Dim started As String = Path.Combine(mApp, "started.txt")
        ' The condition carries its own 15-second deadline, so RunUpdater returns then instead of
        ' waiting its full 30 seconds for a start that should never happen.
        Dim till As Date = Date.Now.AddSeconds(15)
        RunUpdater(Function() File.Exists(started) OrElse Date.Now > till, "1.0.0", zipPath, Path.Combine(mApp, "main.sh"))
        Assert.IsFalse(File.Exists(started), "main program started")
        ' A failed check must leave the downloaded archive in place as well as not start the
        ' program.
        Assert.IsTrue(File.Exists(zipPath), "update deleted")
    End Sub

    ''' <summary>A write-only stream that can't seek, as a download or pipe is.</summary>
    Private Class NoSeek
        Inherits Stream
        ''' <summary>
        ''' Only Write and Flush and the Position getter reach the wrapped stream; reading, seeking,
        ''' setting length or position and Length all throw NotSupportedException.
        ''' </summary>
        Private mInner As Stream
        Public Sub New(ByVal inner As Stream)
            mInner = inner
        End Sub
        ''' <summary>
        ''' Read-only auto-properties with initializers fix the answers the zip writer sees when it
        ''' asks what the stream supports.
        ''' </summary>
        Public Overrides ReadOnly Property CanRead As Boolean = False
        Public Overrides ReadOnly Property CanSeek As Boolean = False
        Public Overrides ReadOnly Property CanWrite As Boolean = True
        Public Overrides ReadOnly Property Length As Long
            Get
                Throw New NotSupportedException()
            End Get
        End Property
        Public Overrides Property Position As Long
            Get
                Return mInner.Position
            End Get
            Set(value As Long)
                Throw New NotSupportedException()
            End Set
        End Property
        Public Overrides Sub Flush()
            mInner.Flush()
        End Sub
        Public Overrides Function Read(buffer() As Byte, offset As Integer, count As Integer) As Integer
            Throw New NotSupportedException()
        End Function
        Public Overrides Function Seek(offset As Long, origin As SeekOrigin) As Long
            Throw New NotSupportedException()
        End Function
        Public Overrides Sub SetLength(value As Long)
            Throw New NotSupportedException()
        End Sub
        Public Overrides Sub Write(buffer() As Byte, offset As Integer, count As Integer)
            mInner.Write(buffer, offset, count)
        End Sub
    End Class

End Class
