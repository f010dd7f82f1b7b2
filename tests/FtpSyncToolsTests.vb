' Tests of part 2 (FtpSyncTools.FtpSyncService) against a local FTP server (Debian python3-pyftpdlib) and SMTP sink
' (python3-aiosmtpd through tests/ftp/smtp_sink.py: STARTTLS, messages saved to a folder), both started here.
Imports System.IO
Imports System.Net
Imports System.Net.Sockets
Imports System.Windows.Forms
Imports FtpSyncTools
Imports Xunit

''' <summary>
''' Starts an FTP server and an SMTP sink as child Python processes on free loopback ports, under a
''' fresh temporary folder. Through IClassFixture, one instance serves every test in
''' FtpSyncToolsTests and is disposed after the last one.
''' </summary>
Public Class FtpSyncServers
    Implements IDisposable
    ''' <summary>
    ''' The GUID in "N" format makes the root unique per run. Dispose deletes everything under it.
    ''' </summary>
    Public ReadOnly Root As String = Path.Combine(Path.GetTempPath(), "ftpsync_" & Guid.NewGuid().ToString("N"))
    Public ReadOnly FtpDir As String = Path.Combine(Root, "ftp")
    Public ReadOnly MailDir As String = Path.Combine(Root, "mail")
    ''' <summary>
    ''' Field initializers run before the constructor body, so both ports are known when the servers
    ''' are started.
    ''' </summary>
    Public ReadOnly FtpPort As Integer = FreePort()
    Public ReadOnly SmtpPort As Integer = FreePort()
    ''' <summary>
    ''' Holds each started server so that Dispose can stop it.
    ''' </summary>
    Private ReadOnly procs As New List(Of Process)

    Public Sub New()
        Directory.CreateDirectory(FtpDir)
        Dim tests = New FileInfo(New Uri(GetType(FtpSyncServers).Assembly.CodeBase).LocalPath).Directory
        ' Walks up from the test assembly's folder to the first ancestor that holds
        ' tests/ftp/smtp_sink.py, and takes that as the tree the script lives in.
        Do Until File.Exists(Path.Combine(tests.FullName, "tests/ftp/smtp_sink.py"))
            tests = tests.Parent
        Loop
        ' pyftpdlib is given the bind address, the port, write permission (-w), the served folder
        ' and one user account.
        Run($"-m pyftpdlib -i 127.0.0.1 -p {FtpPort} -w -d ""{FtpDir}"" -u user -P pass")
        Run($"""{tests.FullName}/tests/ftp/smtp_sink.py"" {SmtpPort} ""{MailDir}""")
        ' Neither server is used until it accepts connections.
        WaitPort(FtpPort) : WaitPort(SmtpPort)
    End Sub

    Private Sub Run(args As String)
        Dim p = Process.Start(New ProcessStartInfo("/usr/bin/python3", args) With {.UseShellExecute = False,
                              .RedirectStandardOutput = True, .RedirectStandardError = True})
        ' Both output streams are redirected, so they are read asynchronously. Otherwise a full
        ' pipe could block the child process. No handlers are attached, so the lines are simply
        ' discarded.
        p.BeginOutputReadLine() : p.BeginErrorReadLine()
        procs.Add(p)
    End Sub

    Friend Shared Function FreePort() As Integer
        ' Binding to port 0 lets the OS pick a free port. Stopping the listener releases it for
        ' the server that follows.
        Dim l As New TcpListener(IPAddress.Loopback, 0)
        l.Start()
        FreePort = CType(l.LocalEndpoint, IPEndPoint).Port
        l.Stop()
    End Function

    Private Shared Sub WaitPort(port As Integer)
        ' Up to 100 connection attempts 100 ms apart, about ten seconds in all. The first
        ' successful connect returns at once, and only SocketException is retried.
        For i = 1 To 100
            Try
                Using c As New TcpClient("127.0.0.1", port)
                    Return
                End Using
            Catch ex As SocketException
                Threading.Thread.Sleep(100)
            End Try
        Next
        Throw New TimeoutException("server on port " & port & " did not start")
    End Sub

    Public ReadOnly Property Url As String
        Get
            ' The URL has no trailing slash, so callers append "/" and a name.
            Return "ftp://127.0.0.1:" & FtpPort
        End Get
    End Property

    ' A service whose server settings point at the local servers, with the local FTP account.
    Public Function Service() As FtpSyncService
        ' Every server setting points at the same FTP root, except lan_server, which is its
        ' Updates folder. folder_server carries no port, because chk_folder and creat_folder are
        ' given the port separately.
        Return New FtpSyncService With {.tmk_server = Url, .tmk_user = "user", .tmk_pass = "pass",
            .files_server = Url, .upd_user = "user", .upd_pass = "pass", .act_user = "user", .act_pass = "pass",
            .lan_server = Url & "/Updates", .lan_user = "user", .lan_pass = "pass", .folder_server = "ftp://127.0.0.1",
            .smtp_server = "127.0.0.1", .smtp_port = SmtpPort}
    End Function

    ' A fresh folder on the FTP server and its URL.
    Public Function ServerFolder(name As String) As String
        ' The folder is created on disk inside the served directory, so the returned URL and the
        ' local path name the same folder.
        Directory.CreateDirectory(Path.Combine(FtpDir, name))
        Return Url & "/" & name
    End Function

    Public Function LocalFolder() As String
        ' Assigning to the function name sets the return value. Each call gives a new empty folder
        ' under Root.
        LocalFolder = Path.Combine(Root, "local_" & Guid.NewGuid().ToString("N"))
        Directory.CreateDirectory(LocalFolder)
    End Function

    ' The server writes an upload to disk when its transfer ends: wait for the content.
    Public Shared Sub AssertArrives(file As String, content As String)
        ' Polls for up to about ten seconds until the file exists with exactly this content.
        For i = 1 To 100
            If IO.File.Exists(file) AndAlso IO.File.ReadAllText(file) = content Then Return
            Threading.Thread.Sleep(100)
        Next
        ' Reached only on timeout. It reports the actual content, or "(missing)", against the
        ' expected text.
        Assert.Equal(content, If(IO.File.Exists(file), IO.File.ReadAllText(file), "(missing)"))
    End Sub

    ' Closes the windows still open after 30 s (a MsgBox on a failing path), so that a failure ends its test.
    Public Function Watchdog() As IDisposable
        ' A Windows Forms Timer ticks through the message loop, and a modal MsgBox runs one. The
        ' tick therefore fires even while a message box is waiting.
        Dim t As New Timer With {.Interval = 30000}
        ' Every tick closes all open forms, so a test stuck behind a dialog ends and fails instead
        ' of hanging.
        AddHandler t.Tick, Sub() Application.OpenForms.Cast(Of Form).ToList().ForEach(Sub(f) f.Close())
        t.Start()
        ' Returned as IDisposable so that the test's Using block disposes it and stops the ticks
        ' when the test ends.
        Return t
    End Function

    Public Sub Dispose() Implements IDisposable.Dispose
        For Each p In procs
            ' Servers still running are killed. WaitForExit lets each one end before its folder is
            ' deleted.
            If Not p.HasExited Then p.Kill()
            p.WaitForExit()
        Next
        ' The recursive delete removes the FTP files, the mail and every local folder made during
        ' the tests.
        Directory.Delete(Root, True)
    End Sub
End Class

''' <summary>
''' xUnit builds one FtpSyncServers for the class and hands the same instance to each test's
''' constructor.
''' </summary>
Public Class FtpSyncToolsTests
    Implements IClassFixture(Of FtpSyncServers)
    Private ReadOnly srv As FtpSyncServers

    Public Sub New(servers As FtpSyncServers)
        srv = servers
    End Sub

    <Fact>
    Public Sub UploadsReachTheServer()
        Using srv.Watchdog()
            Dim svc = srv.Service()
            Dim url = srv.ServerFolder("up")
            Dim local = Path.Combine(srv.LocalFolder(), "data.txt")
            File.WriteAllText(local, "payload 1")
            ' FtpUploadFile answers with the string "ok", while the other routines answer True on
            ' success.
            Assert.Equal("ok", svc.FtpUploadFile(local, url & "/a.txt", "user", "pass"))
            Assert.True(svc.fast_upload2(url, local, "b.txt", "user", "pass"))
            Assert.True(svc.new_upload(url, local, "c.txt", "user", "pass"))
            ' upload_file takes the folder URL with its trailing slash, and the name and extension
            ' separately ("d" and ".txt").
            Assert.True(svc.upload_file(url & "/", local, "d", "user", "pass", ".txt"))
            ' uploadFileUsingFTP (also behind upload_fileN) ends its transfer before it answers
            Assert.True(svc.uploadFileUsingFTP(url, local, "e.txt", "user", "pass"))
            Assert.True(svc.upload_fileN(url, local, "f.txt", "user", "pass"))
            ' All six routines must deliver the same content. AssertArrives waits because the
            ' server writes each file only when its transfer ends.
            For Each n In {"a", "b", "c", "d", "e", "f"}
                FtpSyncServers.AssertArrives(Path.Combine(srv.FtpDir, "up", n & ".txt"), "payload 1")
            Next
        End Using
    End Sub

    <Fact>
    Public Sub ListingsFindFiles()
        Using srv.Watchdog()
            Dim svc = srv.Service()
            Dim url = srv.ServerFolder("list")
            File.WriteAllText(Path.Combine(srv.FtpDir, "list", "one.dat"), "1")
            File.WriteAllText(Path.Combine(srv.FtpDir, "list", "two.log"), "2")
            Assert.True(svc.get_file(url, "user", "pass", "", "", "one.dat"))
            ' A name that is not on the server gives False.
            Assert.False(svc.get_file(url, "user", "pass", "", "", "three.dat"))
            Assert.True(svc.get_dir_list(url, "user", "pass"))
            ' The listing order is not assumed, so the names are sorted before comparing.
            Assert.Equal({"one.dat", "two.log"}, svc.Dirlist.OrderBy(Function(x) x))
            ' get_dir_g_list adds to the same Dirlist, so it is cleared first. The count then
            ' reflects only that call.
            svc.Dirlist.Clear()
            Assert.True(svc.get_dir_g_list(url, "user", "pass", "dat"))
            Assert.Equal(2, svc.Dirlist.Count)
        End Using
    End Sub

    <Fact>
    Public Sub DownloadsFetchFiles()
        Using srv.Watchdog()
            Dim svc = srv.Service()
            Dim url = srv.ServerFolder("down")
            For Each n In {"x.dat", "y.dat", "z.txt"}
                File.WriteAllText(Path.Combine(srv.FtpDir, "down", n), "content " & n)
            Next
            ' Each download routine gets its own folder, so one routine's file cannot satisfy
            ' another's check.
            Dim d1 = srv.LocalFolder(), d2 = srv.LocalFolder(), d3 = srv.LocalFolder(), d4 = srv.LocalFolder()
            Assert.True(svc.down_file(url, "z.txt", d1, "user", "pass"))
            Assert.Equal("content z.txt", File.ReadAllText(Path.Combine(d1, "z.txt")))
            Assert.True(svc.down_g_files(url, "dat", d2, "user", "pass"))
            ' Filtering by "dat" fetches x.dat and y.dat but not z.txt.
            Assert.Equal({"x.dat", "y.dat"}, Directory.GetFiles(d2).Select(Function(f) Path.GetFileName(f)).OrderBy(Function(x) x))
            ' down_updl and down_updatep take their arguments in different orders. Both get the
            ' local folder with a trailing "/".
            Assert.True(svc.down_updl("x.dat", d3 & "/", url, "user", "pass"))
            Assert.Equal("content x.dat", File.ReadAllText(Path.Combine(d3, "x.dat")))
            Assert.True(svc.down_updatep(url, d4 & "/", "y.dat", "user", "pass"))
            Assert.Equal("content y.dat", File.ReadAllText(Path.Combine(d4, "y.dat")))
        End Using
    End Sub

    <Fact>
    Public Sub RenameAndDeleteOnTheServer()
        Using srv.Watchdog()
            Dim svc = srv.Service()
            Dim url = srv.ServerFolder("ren")
            Dim dir = Path.Combine(srv.FtpDir, "ren")
            For Each n In {"old.txt", "gone1.txt", "gone2.txt", "mac-1.bak", "mac-2.bak", "keep.txt"}
                File.WriteAllText(Path.Combine(dir, n), n)
            Next
            Assert.True(svc.RenameFileOnServer(url & "/", "old.txt", "new.txt"))
            Assert.True(File.Exists(Path.Combine(dir, "new.txt")))
            Assert.True(svc.DeleteFileOnServer(url & "/", "new.txt"))
            Assert.True(svc.del_ftp_file(url, "user", "pass", "gone1.txt"))
            ' deletefile takes the password before the user name.
            svc.deletefile(url & "/gone2.txt", "pass", "user")
            ' Deleting by the prefix "mac-" reports a count of 2 for the two matching files.
            Assert.Equal(2, svc.get_del_file("mac-", url, "user", "pass"))
            ' After the rename, the deletes and the prefix delete, only keep.txt is left.
            Assert.Equal({"keep.txt"}, Directory.GetFiles(dir).Select(Function(f) Path.GetFileName(f)))
        End Using
    End Sub

    <Fact>
    Public Sub FolderIsCreatedAndFound()
        Using srv.Watchdog()
            Dim svc = srv.Service()
            Dim port = srv.FtpPort.ToString()
            ' The folder does not exist yet, so the check gives False before creat_folder runs.
            Assert.False(svc.chk_folder("made", "pass", "user", port))
            svc.creat_folder("made", "pass", "user", port)
            Assert.True(Directory.Exists(Path.Combine(srv.FtpDir, "made")))
            Assert.True(svc.chk_folder("made", "pass", "user", port))
        End Using
    End Sub

    <Fact>
    Public Sub UpdateCheckComparesNewestServerFileWithLocalTam()
        Using srv.Watchdog()
            Dim svc = srv.Service()
            ' Both names share the prefix "DrC_" and carry a timestamp. The second one is the
            ' newer.
            Dim names = {"DrC_2026-11-02-09-15_update1.zip", "DrC_2026-12-01-10-30_update1.zip"}
            srv.ServerFolder("Updates")
            ' Each file goes both to the server root and to Updates, because get_update and
            ' get_updateL are expected to return the same name.
            For Each n In names
                File.WriteAllText(Path.Combine(srv.FtpDir, n), n)
                File.WriteAllText(Path.Combine(srv.FtpDir, "Updates", n), n)
            Next
            Dim local = srv.LocalFolder()
            Assert.Equal(names(1), svc.get_update("DrC_", local, 1))
            ' xu_date is parsed from the timestamp inside the newest name.
            Assert.Equal(New Date(2026, 12, 1, 10, 30, 0), svc.xu_date)
            Assert.Equal(names(1), svc.get_updateL("DrC_", local, 1))
            ' The installed update (Update1.TAM) is newer: nothing to fetch.
            Dim rec As FtpSyncService.my_date
            rec.xd = New Date(2026, 12, 5)
            Dim f = FreeFile()
            ' Update1.TAM is written as record 1 of a random-access file whose record length is
            ' Len(rec). Its xd date is later than the newest server file.
            FileOpen(f, Path.Combine(local, "Update1.TAM"), OpenMode.Random, OpenAccess.Write, OpenShare.Default, Len(rec))
            FilePut(f, rec, 1)
            FileClose(f)
            ' When the local date is newer, both calls return the newest name with the prefix
            ' "XXX".
            Assert.Equal("XXX" & names(1), svc.get_update("DrC_", local, 1))
            Assert.Equal("XXX" & names(1), svc.get_updateL("DrC_", local, 1))
        End Using
    End Sub

    <Fact>
    Public Sub EmailWithAttachmentReachesTheSink()
        Using srv.Watchdog()
            ' The sink offers STARTTLS, and this callback accepts any certificate it presents for
            ' the rest of the process.
            ServicePointManager.ServerCertificateValidationCallback = Function() True
            Dim svc = srv.Service()
            Dim att = Path.Combine(srv.LocalFolder(), "report.txt")
            File.WriteAllText(att, "attached text")
            Assert.True(svc.send_email("Daily report", "clinic@example.test", "sender@example.test", "secret", "see attachment", att))
            ' Single throws unless exactly one message was saved, so a duplicate or a missing mail
            ' fails here.
            Dim msg = File.ReadAllText(Directory.GetFiles(Path.Combine(srv.MailDir, "new")).Single())
            Assert.Contains("Subject: Daily report", msg)
            Assert.Contains("filename=report.txt", msg)
        End Using
    End Sub

    <Fact>
    Public Sub NetworkLookups()
        ' No watchdog here, because nothing in this test opens a form.
        Dim svc = srv.Service()
        Assert.Equal("127.0.0.1", svc.get_ip("localhost"))
        ' A twelve-digit hex string becomes six dash-separated pairs.
        Assert.Equal("00-1A-2B-3C-4D-5E", svc.st_adrr("001A2B3C4D5E"))
        ' The result depends on the machine: empty, or six upper-case hex pairs.
        Assert.Matches("^$|^([0-9A-F]{2}-){5}[0-9A-F]{2}$", svc.GetMAC())
        Dim ip = svc.GetMACAll(), parsed As IPAddress = Nothing
        ' GetMACAll may return Nothing. Anything else must parse as an IP address.
        Assert.True(ip Is Nothing OrElse IPAddress.TryParse(ip, parsed))
        ' The old look-up's page, served here: the address alone, its dots as dashes
        Dim web As New HttpListener, port = FtpSyncServers.FreePort()
        web.Prefixes.Add("http://127.0.0.1:" & port & "/")
        web.Start()
        ' The callback answers only the first request, which is enough for one look-up.
        web.BeginGetContext(Sub(r)
                                Dim ctx = web.EndGetContext(r)
                                Dim page = Text.Encoding.ASCII.GetBytes("<html><head><title>Current IP Check</title></head><body>Current IP Address: 192.0.2.45</body></html>")
                                ctx.Response.OutputStream.Write(page, 0, page.Length)
                                ctx.Response.Close()
                            End Sub, Nothing)
        svc.checkip_old_url = "http://127.0.0.1:" & port & "/"
        ' The address is taken from the page text, with its dots turned into dashes.
        Assert.Equal("192-0-2-45", svc.get_pub_ip_old())
        web.Stop()
    End Sub

    <Fact>
    Public Sub SaleExportRunsOncePerDay()
        ' sale_table2 with xway 0 stops at the mark of today's upload (rec_d.tmk, written beside the program)
        Dim dir = Path.GetDirectoryName(Reflection.Assembly.GetEntryAssembly().Location)
        ' Both the marker and the log live beside the entry assembly, not in the fixture's
        ' temporary folder.
        Dim marker = Path.Combine(dir, "rec_d.tmk"), logf = Path.Combine(dir, "logs", "tmk_fun_Log.txt")
        Dim rec As FtpSyncService.rec_date
        ' Ydate holds today's date and time as text, which marks today's upload as already done.
        rec.Ydate = CStr(Now)
        Dim f = FreeFile()
        FileOpen(f, marker, OpenMode.Random, OpenAccess.Write, OpenShare.Default, Len(rec))
        FilePut(f, rec, 1)
        FileClose(f)
        Try
            ' Remembering the log's length means only text appended by this call is searched.
            Dim before = If(File.Exists(logf), File.ReadAllText(logf).Length, 0)
            Dim svc = srv.Service()
            ' A port freed by FreePort has no listener, so no outside address look-up can succeed
            ' during the call.
            svc.checkip_url = "http://127.0.0.1:" & FtpSyncServers.FreePort() & "/"
            svc.sale_table2(0, 1)
            Assert.Contains("sale_table done date", File.ReadAllText(logf).Substring(before))
        Finally
            ' The marker is removed even when the test fails, so later runs do not start out
            ' marked.
            File.Delete(marker)
        End Try
    End Sub

    <Fact>
    Public Sub ActivationChecksRefuseWithoutARecord()
        Using srv.Watchdog()
            Dim svc = srv.Service()
            ' The server folder named after cloud_folder exists but is empty, so the look-ups find
            ' no record.
            srv.ServerFolder(svc.cloud_folder)
            Assert.Equal("", svc.get_tmp_act(svc.GetMAC() & "=01"))
            Assert.False(svc.get_sec_data("sec"))
            Assert.False(svc.get_sec("sec_", srv.LocalFolder(), 1, "user", "pass"))
            ' chk_act stops at the missing local record (bian3.FIL)
            Assert.Throws(Of EndOfStreamException)(Function() svc.chk_act(srv.LocalFolder() & "/"))
        End Using
    End Sub
End Class
