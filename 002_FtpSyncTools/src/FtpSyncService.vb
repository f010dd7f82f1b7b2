Option Explicit On

Imports System.Runtime.InteropServices
Imports System.Text
Imports System.IO
Imports System.Net
Imports System.Net.Mail
Imports System.Net.NetworkInformation
Imports System.Drawing.Printing
Imports System.Security
Imports Microsoft.VisualBasic
Imports System
Imports System.Management
Imports ADODB
Imports ADOX
Imports System.Data.OleDb


''' <summary>
''' Wraps FTP uploads, downloads, renames and deletes, and parses FTP directory listings to find
''' update, activation and security files by name and embedded timestamp. It also reads local
''' network adapter data, the public IP, sends mail, and runs a daily export that copies sales rows
''' from a SQL Server database into two Access files and uploads them to the cloud folder. Methods
''' share state through public fields: up_file and xu_date are written by the listing parsers,
''' Dirlist is appended to by get_dir_list and get_dir_g_list, and xpass_net is set by sa_pass
''' before sale_table2 opens its SQL connection. Callers that rely on Dirlist clear it first, as
''' get_del_file and get_sec_data do. Several upload and download wrappers copy their arguments into
''' shared PFtpLink, pCompleteLocalPath, pnew_name, pUName and pPWD values, show a form modally, and
''' then return xresult.
''' </summary>
Public Class FtpSyncService
    ''' <summary>
    ''' Separator placed between the system directory and a three-digit number when sa_pass builds
    ''' its record file name. For example, a stored value of 4 gives the system directory, then this
    ''' text, then "005.dll".
    ''' </summary>
    Public Const DllNameSeparator As String = "TmKOK"
    ''' <summary>
    ''' Fills the StringBuilder with the 8.3 short form of a long path and returns its length.
    ''' sale_table2 uses it to shorten the TMP folder before appending the upload file name, and
    ''' ignores the return value.
    ''' </summary>
    Public Declare Auto Function GetShortPathName Lib "kernel32.dll" (ByVal lpszLongPath As String, ByVal lpszShortPath As System.Text.StringBuilder, ByVal cchBuffer As Int32) As Int32
    ''' <summary>
    ''' ANSI form of the Windows directory API. get_sys_dir uses it and reads the result back from
    ''' the StringBuilder.
    ''' </summary>
    Private Declare Function GetWindowsDirectory Lib "kernel32.dll" Alias "GetWindowsDirectoryA" (ByVal lpBuffer As System.Text.StringBuilder, ByVal nSize As Int32) As Int32
    Private Declare Function GetSystemDirectory Lib "kernel32" _
   Alias "GetSystemDirectoryA" (ByVal lpBuffer As String, _
           ByVal nSize As Long) As Long

    ''' <summary>
    ''' Loads the whole file into memory, sets ContentLength to match, and writes it to the request
    ''' stream in one call. The FTP server's response is never read. "ok" comes back whenever no
    ''' exception is thrown, so callers learn of failures only through exceptions.
    ''' </summary>
    Public Function FtpUploadFile(ByVal filetoupload As String, ByVal ftpuri As String, ByVal ftpusername As String, ByVal ftppassword As String) As String

        Dim reqFTP As FtpWebRequest
        reqFTP = DirectCast(FtpWebRequest.Create(ftpuri), FtpWebRequest)
        ' A 20 000 ms timeout covers getting the request stream. A slow server raises a
        ' WebException here and does not return a value.
        reqFTP.Timeout = 20000
        reqFTP.Method = WebRequestMethods.Ftp.UploadFile
        'set user and password
        reqFTP.Credentials = New NetworkCredential(ftpusername, ftppassword)
        reqFTP.UsePassive = True
        ' Reading the whole file makes memory use equal to the file size. A missing file throws
        ' before any connection is made.
        Dim byteFile() As Byte = System.IO.File.ReadAllBytes(filetoupload)
        reqFTP.ContentLength = byteFile.Length
        ' upload file
        Using fs As Stream = reqFTP.GetRequestStream()
            fs.Write(byteFile, 0, byteFile.Length)
            fs.Close()
        End Using
        Return "ok"
    End Function
    ''' <summary>
    ''' Subfolder appended to tmk_server by get_sec_data and sale_table2 to form the cloud upload
    ''' and listing path.
    ''' </summary>
    Public cloud_folder As String = "SyncCloud"
    ''' <summary>
    ''' Login for tmk_server, used for both listing and uploading in the cloud folder.
    ''' </summary>
    Public tmk_user As String = "folders@files.example"
    Public tmk_pass As String = "<CLOUD_FTP_PASSWORD>"
    Public tmk_server As String = "ftp://cloud.files.example"
    ''' <summary>
    ''' Server used by get_update, get_sec, down_sec, down_upd, get_tmp_act and chk_act, with
    ''' different credentials for each.
    ''' </summary>
    Public files_server As String = "ftp://files.example"
    ''' <summary>
    ''' Credentials used by get_update and down_upd against files_server.
    ''' </summary>
    Public upd_user As String = "updates@files.example"
    Public upd_pass As String = "<UPDATE_FTP_PASSWORD>"
    ''' <summary>
    ''' Credentials used by RenameFileOnServer, DeleteFileOnServer and get_tmp_act. The activation
    ''' check in chk_act depends on them.
    ''' </summary>
    Public act_user As String = "activation@files.example"
    Public act_pass As String = "<ACTIVATION_FTP_PASSWORD>"
    ''' <summary>
    ''' Listing root for get_updateL, paired with lan_user and lan_pass.
    ''' </summary>
    Public lan_server As String = "ftp://203.0.113.10/Updates"
    Public lan_user As String = "backup@lan.example"
    Public lan_pass As String = "<BACKUP_FTP_PASSWORD>"
    ''' <summary>
    ''' Base for creat_folder and chk_folder, which append ":" plus a port and then a path.
    ''' </summary>
    Public folder_server As String = "ftp://203.0.113.20"
    ''' <summary>
    ''' send_email connects to this host on smtp_port with SSL enabled.
    ''' </summary>
    Public smtp_server As String = "smtp.live.com"
    Public smtp_port As Integer = 587
    ''' <summary>
    ''' get_pub_ip_old strips a fixed HTML wrapper from this page's response, so it depends on that
    ''' exact markup.
    ''' </summary>
    Public checkip_old_url As String = "http://checkip.dyndns.org/"
    ''' <summary>
    ''' get_pub_ip downloads the plain-text body from this URL.
    ''' </summary>
    Public checkip_url As String = "https://checkip.amazonaws.com"
    ''' <summary>
    ''' Last file name chosen by get_update, get_updateL, get_sec or get_del_file. get_file resets
    ''' it to empty.
    ''' </summary>
    Public up_file As String
    ''' <summary>
    ''' Newest listing timestamp found by get_update or get_updateL. It keeps the fixed baseline
    ''' when no entry matches.
    ''' </summary>
    Public xu_date As Date
    ''' <summary>
    ''' System directory path stored by sa_pass from get_sys_dir.
    ''' </summary>
    Public SysdirN As String
    ''' <summary>
    ''' Customer number read from the first .CDT file. sale_table2 loads it only while it is 0, so
    ''' after one load the value is kept for later calls. fco_code is loaded at the same moment, and
    ''' both go into upload file names.
    ''' </summary>
    Public fcust As Integer
    Public fco_code As Integer
    ''' <summary>
    ''' SQL login password read by sa_pass. sale_table2 puts it into its "sa" connection strings.
    ''' </summary>
    Public xpass_net As String
    ''' <summary>
    ''' Shared list of names from the NLST listings. get_dir_list and get_dir_g_list only append to
    ''' it, so entries from earlier calls stay unless the caller clears the list.
    ''' </summary>
    Public Dirlist As New List(Of String)
    ''' <summary>
    ''' Uploads a local file as CompleteFTPPath/new_name. When new_name is empty, the local file's
    ''' own name is used. It waits for the server response and then pauses for 5 seconds before
    ''' returning True. Any failure is thrown rather than returned as False.
    ''' </summary>
    Function uploadFileUsingFTP(ByVal CompleteFTPPath As String, ByVal CompleteLocalPath As String, ByVal new_name As String, _
                               Optional UName As String = "", Optional ByVal PWD As String = "") As Boolean
        Dim FTP As System.Net.FtpWebRequest
        Dim FS As IO.FileStream
        Dim btData() As Byte

        ' Get the object used to communicate with the server.
        If new_name = "" Then
            Dim newfile As New FileInfo(CompleteLocalPath)
            new_name = newfile.Name
        End If
        FTP = CType(FtpWebRequest.Create(CompleteFTPPath & "/" & new_name), FtpWebRequest)
        FTP.Method = System.Net.WebRequestMethods.Ftp.UploadFile
        ' Login to the server with User Name and Password
        FTP.Credentials = New System.Net.NetworkCredential(UName, PWD)
        ' Read file into FileStream.
        FS = IO.File.OpenRead(CompleteLocalPath)
        ' An upper bound of Length - 1 gives exactly Length bytes. For an empty file that is -1,
        ' which makes a zero-length array. CInt limits this to files under 2 GB.
        ReDim btData(CInt(FS.Length) - 1)
        ' A single Read call is relied on to fill the buffer.
        FS.Read(btData, 0, btData.Length)
        FS.Close()
        FS = Nothing
        ' Write the file to the server using the stream.
        Using rs As Stream = FTP.GetRequestStream
            rs.Write(btData, 0, btData.Length)
        End Using
        ' Getting and closing the response completes the FTP transfer and releases the connection.
        ' Without it the upload may not be confirmed.
        FTP.GetResponse().Close()
        ' The fixed 5-second pause blocks the calling thread on every successful upload.
        System.Threading.Thread.Sleep(5000)
        FTP = Nothing
        uploadFileUsingFTP = True
    End Function
    ''' <summary>
    ''' Streams a file to FtpLink &amp; new_name with no separator added, so FtpLink must already
    ''' end in "/". No return type is declared, so the result is an Object. Neither path assigns it,
    ''' and exceptions are swallowed by the handler.
    ''' </summary>
    Function fast_upload(ByVal FtpLink As String, ByVal CompleteLocalPath As String, ByVal new_name As String, _
                        Optional UName As String = "", Optional ByVal PWD As String = "")

        Dim request As WebRequest = WebRequest.Create(FtpLink & new_name)
        request.Credentials = New NetworkCredential(UName, PWD)
        request.Method = WebRequestMethods.Ftp.UploadFile
        ' This is a process-wide setting. It raises the number of concurrent connections for
        ' endpoints created after this point, not only for this request.
        ServicePointManager.DefaultConnectionLimit = 10
        Try
            Using stream As Stream = File.OpenRead(CompleteLocalPath)
                Using rs As Stream = request.GetRequestStream()
                    ' New Byte(10239) declares an upper bound, so the buffer holds 10 240 bytes.
                    Dim buffer As Byte() = New Byte(10239) {}
                    Dim bytes As Integer
                    Do
                        ' Read returns 0 only at end of file, which ends the loop. For example, a
                        ' 25 000-byte file is sent as 10 240 + 10 240 + 4 520 bytes, and a final
                        ' read then returns 0.
                        bytes = stream.Read(buffer, 0, buffer.Length)
                        If bytes > 0 Then
                            rs.Write(buffer, 0, bytes)
                        End If
                    Loop While bytes > 0
                End Using
            End Using

        Catch exp As Exception
            Exit Function
        End Try

    End Function
    ''' <summary>
    ''' Same chunked upload as fast_upload, but it inserts "/" between FtpLink and new_name. It logs
    ''' entry and any exception message and reports success as a Boolean. sale_table2 calls it and
    ''' turns the result into the text "True" or "False".
    ''' </summary>
    Function fast_upload2(ByVal FtpLink As String, ByVal CompleteLocalPath As String, ByVal new_name As String, _
                       Optional UName As String = "", Optional ByVal PWD As String = "") As Boolean
        write_log("fast_upload  XXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXX ")
        Dim i As Int16
        Dim request As WebRequest = WebRequest.Create(FtpLink & "/" & new_name)
        request.Credentials = New NetworkCredential(UName, PWD)
        request.Method = WebRequestMethods.Ftp.UploadFile
        ServicePointManager.DefaultConnectionLimit = 10
        Try
            Using stream As Stream = File.OpenRead(CompleteLocalPath)
                Using rs As Stream = request.GetRequestStream()
                    Dim buffer As Byte() = New Byte(10239) {}
                    Dim bytes As Integer
                    Do
                        bytes = stream.Read(buffer, 0, buffer.Length)
                        If bytes > 0 Then
                            rs.Write(buffer, 0, bytes)
                        End If
                        i += 1S
                    Loop While bytes > 0
                End Using
            End Using
        Catch exp As Exception
            write_log("fast Upload -- " & exp.Message)
            Return False
        End Try
        Return True
    End Function
    ''' <summary>
    ''' Lists xsvr with LIST (detailed) and returns True as soon as any listing line contains xfile.
    ''' The yt and path parameters do not affect the result. Every error after the On Error
    ''' statement returns False.
    ''' </summary>
    Function get_file(ByVal xsvr As String, ByVal xuser As String, ByVal xpass As String, _
    ByVal yt As String, ByVal path As String, ByVal xfile As String) As Boolean
        Dim ym(1) As String
        up_file = ""
        Dim ftppath As String
        Dim ftprequest As FtpWebRequest = DirectCast(FtpWebRequest.Create(xsvr), FtpWebRequest)
        Dim proxy As WebProxy = WebProxy.GetDefaultProxy
        ftprequest.Proxy = proxy
        ftprequest.Credentials = New NetworkCredential(xuser, xpass)
        ftprequest.Method = System.Net.WebRequestMethods.Ftp.ListDirectoryDetails
        ' Only statements from here onward jump to L1. An invalid URI in the FtpWebRequest.Create
        ' call above throws to the caller.
        On Error GoTo L1

        Dim ftpresponse As FtpWebResponse = DirectCast(ftprequest.GetResponse, FtpWebResponse)
        Dim ftpstream As Stream = ftpresponse.GetResponseStream
        Dim ftpreader As New StreamReader(ftpstream)
        ' ReadLine removes line terminators, so the Split on vbCrLf below normally yields a single
        ' element holding the whole line.
        Dim directory As String = ftpreader.ReadLine
        Dim r As Integer
        Dim xupd As String
        Dim xpath As String
        Dim x1 As Integer
        Dim xdate As Date
        Dim xlen As Integer
        xpath = yt

        xlen = Len(xfile)
        xdate = #1/1/2004#
        get_file = False
        While Not directory Is Nothing
            r = Len(directory)
            ' An empty line ends the scan even if more listing lines follow.
            If r < 1 Then
                Exit While
            End If
            ym = Split(directory, vbCrLf)
            For I As Integer = 0 To UBound(ym)
                If Len(ym(I)) > 0 Then
                    xupd = ym(I)
                    ' Mid takes xlen characters starting where InStr found xfile, so whenever x1 >
                    ' 0 the comparison below matches. Any line containing xfile as a substring
                    ' counts; for example, "backup_a.txt" matches "a.txt".
                    x1 = InStr(1, xupd, xfile)
                    If x1 > 0 Then
                        ftppath = Mid$(xupd, x1, xlen)
                        If ftppath = xfile Then
                            get_file = True
                            Exit While
                        End If
                    End If
                End If
            Next
            directory = ftpreader.ReadLine
        End While
        ftpreader.Close()
        ftpresponse.Close()
        ' Leaves before the L1 label so the success path does not run the error assignment.
        Exit Function
L1:
        get_file = False
    End Function
    ''' <summary>
    ''' Shows the GetMACAll result in a message box. No value is assigned to the function result.
    ''' </summary>
    Function get_mac() As String
        MsgBox(GetMACAll())

    End Function
    ''' <summary>
    ''' Walks every adapter and records its physical address, but returns an IP address. The result
    ''' is the last unicast address (IPv4 or IPv6 text) of the last Ethernet adapter whose physical
    ''' address is not empty. It is Nothing when there is no such adapter.
    ''' </summary>
    Function GetMACAll() As String
        Dim i As Integer = 0
        Dim Addresses(0) As String
        Dim ipAdd As String

        For Each adapter As NetworkInterface In NetworkInterface.GetAllNetworkInterfaces()

            ' The array grows by one slot per adapter. Each slot holds the address as unseparated
            ' hex text, which is empty for adapters without a physical address.
            ReDim Preserve Addresses(i)
            Addresses(i) = String.Format("{0}", adapter.GetPhysicalAddress())

            If adapter.NetworkInterfaceType = NetworkInterfaceType.Ethernet Then
                If Addresses(i) <> "" Then

                    Dim ipinfoc As UnicastIPAddressInformationCollection = adapter.GetIPProperties.UnicastAddresses
                    Dim ipinfo As UnicastIPAddressInformationCollection = adapter.GetIPProperties.UnicastAddresses
                    Dim ipv4Props As IPInterfaceProperties = adapter.GetIPProperties
                    ' Each pass overwrites ipAdd, so the last address in the OS-provided order
                    ' wins.
                    For Each ipinf As UnicastIPAddressInformation In ipinfoc
                        ipAdd = ipinf.Address.ToString
                    Next
                End If
            End If
            i += 1
        Next
        Return ipAdd
    End Function
    ''' <summary>
    ''' Finds the first A4 entry among the default printer's paper sizes and assigns it to the
    ''' PrintDocument created here. The loop stops at the first match. No value is assigned to the
    ''' function result.
    ''' </summary>
    Public Function paper_size_a4() As Object
        Dim pd As New PrintDocument

        For i As Integer = 0 To pd.DefaultPageSettings.PrinterSettings.PaperSizes.Count - 1
            If pd.DefaultPageSettings.PrinterSettings.PaperSizes(i).Kind = PaperKind.A4 Then
                pd.DefaultPageSettings.PaperSize = pd.DefaultPageSettings.PrinterSettings.PaperSizes(i)
                Exit For
            End If
        Next i

    End Function

    ''' <summary>
    ''' Scans the update server's detailed listing for names starting with yt followed by a
    ''' timestamp, and keeps the newest. It compares that with the date stored in
    ''' Update&lt;prg&gt;.TAM under path. A bare file name means the server copy is newer. An "XXX"
    ''' prefix means it is not newer, or that an error occurred; callers must test for that prefix.
    ''' </summary>
    Public Function get_update(ByVal yt As String, ByVal path As String, ByVal prg As Integer) As String
        On Error GoTo L1
        Dim ym(1) As String
        up_file = ""
        Dim ftppath As String
        Dim ftprequest As FtpWebRequest = DirectCast(FtpWebRequest.Create(files_server), FtpWebRequest)
        Dim proxy As WebProxy = WebProxy.GetDefaultProxy
        ftprequest.Proxy = proxy
        ftprequest.Credentials = New NetworkCredential(upd_user, upd_pass)
        ftprequest.Method = System.Net.WebRequestMethods.Ftp.ListDirectoryDetails

        Dim ftpresponse As FtpWebResponse = DirectCast(ftprequest.GetResponse, FtpWebResponse)
        Dim ftpstream As Stream = ftpresponse.GetResponseStream
        Dim ftpreader As New StreamReader(ftpstream)
        Dim directory As String = ftpreader.ReadLine
        Dim r As Integer
        Dim xupd As String
        Dim xpath As String
        Dim x1 As Integer
        Dim xdate As Date
        Dim xlen As Integer
        Dim xt As Integer
        Dim yy As Integer
        Dim xm As Integer
        Dim xd As Integer
        Dim xhour As Integer
        Dim xmin As Integer
        Dim xsec As Integer
        Dim xmond As Date
        Dim xtimed As Date
        Dim dt As Date
        xpath = yt
        xlen = Len(xpath)
        xdate = #1/1/2004#
        While Not directory Is Nothing
            r = Len(directory)
            If r < 1 Then
                Exit While
            End If
            ym = Split(directory, vbCrLf)
            For I As Integer = 0 To UBound(ym)
                If Len(ym(I)) > 0 Then
                    xupd = ym(I)

                    If InStr(xupd, xpath) > 0 Then
                        xt = InStr(1, xupd, xpath)
                        ' Takes 28 + xlen characters from where yt starts. The timestamp digits
                        ' sit right after yt: year at xlen+1 (4 chars), month at xlen+6, day at
                        ' xlen+9, hour at xlen+12 and minute at xlen+15, each 2 chars. With yt of
                        ' length 3, the year is characters 4 to 7 and the minute is characters 18
                        ' to 19.
                        ftppath = Mid$(xupd, xt, 28 + xlen)
                        ' A non-numeric field makes CInt raise, which jumps to L1 and returns
                        ' "XXX" plus the best name found so far.
                        yy = CInt(Mid(Trim(ftppath), xlen + 1, 4))
                        xm = CInt(Mid(Trim(ftppath), xlen + 6, 2))
                        xd = CInt(Mid(Trim(ftppath), xlen + 9, 2))
                        xhour = CInt(Mid(Trim(ftppath), xlen + 12, 2))
                        xmin = CInt(Mid(Trim(ftppath), xlen + 15, 2))
                        xmond = DateSerial(yy, xm, xd)
                        ' xsec is never assigned, so the seconds are always 0 and only minutes
                        ' separate candidates.
                        xtimed = TimeSerial(xhour, xmin, xsec)
                        ' Joining the date and time as text and converting back depends on the
                        ' current culture's date format.
                        dt = CType(xmond & " " & xtimed, Date)
                        ' The strict comparison keeps the first of two entries with equal
                        ' timestamps. Entries not later than the initial baseline are ignored.
                        If dt > xdate Then
                            xdate = dt
                            up_file = ftppath
                        End If
                    End If
                End If
            Next
            directory = ftpreader.ReadLine
        End While
        xu_date = xdate
        Dim upf As my_date
        Dim fdate As Date
        ' Adds a trailing backslash so the file name can be appended. An empty path makes
        ' Substring(-1) raise, which lands in L1.
        If path.Substring((path.Length) - 1) <> "\" Then
            path = Trim(path & "\")
        End If
        path = path.Trim
        Dim chk_file As Integer
        chk_file = FreeFile()
        ' Example: prg = 2 gives "Update2.TAM"; Trim removes the leading space Str adds. If the
        ' file is absent, fdate stays the default Date, so any found timestamp counts as newer.
        If Dir$(path + "Update" & Trim(Str(prg)) & ".TAM") = "" Then
        Else
            ' Random mode with record length Len(upf) reads record 1 as one my_date. The file is
            ' locked against other readers and writers while it is open.
            FileOpen(chk_file, path & "Update" & Trim(Str(prg)) & ".TAM", OpenMode.Random, OpenAccess.ReadWrite, OpenShare.LockReadWrite, Len(upf))
            FileGet(chk_file, upf, 1)
            fdate = upf.xd
            FileClose(chk_file)
        End If
        ' The "XXX" prefix is the only signal separating "nothing newer" from "newer available".
        ' up_file is still returned behind it in both cases.
        If xu_date > fdate Then
            get_update = up_file
        Else
            get_update = "XXX" & up_file
        End If
        ' The reader and response are closed only on this success path. Jumps to L1 skip the
        ' closing.
        ftpreader.Close()
        ftpresponse.Close()
        Exit Function
L1:     get_update = "XXX" & up_file
    End Function

    ''' <summary>
    ''' Scans files_server's detailed listing with the given credentials. For each line containing
    ''' yt it extracts a name and downloads it into path through down_file. It returns True when any
    ''' line matched, whatever the download results were, and False when none matched or an error
    ''' occurred.
    ''' </summary>
    Function get_sec(ByVal yt As String, ByVal path As String, ByVal prg As Integer, ByVal xu As String, ByVal xp As String) As Boolean
        On Error GoTo L1
        Dim ym(1) As String
        Dim ftppath As String
        Dim ftprequest As FtpWebRequest = DirectCast(FtpWebRequest.Create(files_server), FtpWebRequest)
        Dim proxy As WebProxy = WebProxy.GetDefaultProxy
        ftprequest.Proxy = proxy
        ftprequest.Credentials = New NetworkCredential(xu, xp)
        ftprequest.Method = System.Net.WebRequestMethods.Ftp.ListDirectoryDetails

        Dim ftpresponse As FtpWebResponse = DirectCast(ftprequest.GetResponse, FtpWebResponse)
        Dim ftpstream As Stream = ftpresponse.GetResponseStream
        Dim ftpreader As New StreamReader(ftpstream)
        Dim directory As String = ftpreader.ReadLine
        Dim r As Integer
        Dim xupd As String
        Dim xpath As String
        Dim x1 As Integer
        Dim x2 As Short
        Dim xt As Boolean
        Dim xdate As Date
        Dim xlen As Integer
        xpath = yt
        xlen = Len(xpath)
        xdate = #1/1/2004#
        While Not directory Is Nothing
            r = Len(directory)
            If r < 1 Then
                Exit While
            End If
            ym = Split(directory, vbCrLf)
            For I As Integer = 0 To UBound(ym)
                If Len(ym(I)) > 0 Then
                    xupd = ym(I)

                    If InStr(xupd, xpath) > 0 Then
                        x1 = InStr(1, xupd, xpath)
                        ' x2 is the position of ".sec" within the whole line, but the Mid below
                        ' starts at x1, so its length extends at least through ".sec". Mid stops
                        ' at the end of the string without error. If ".sec" is absent, x2 is 0 and
                        ' only yt plus four characters are taken.
                        x2 = InStr(1, xupd, ".sec")
                        ftppath = Mid$(xupd, x1, x2 + 4 + xlen)
                        up_file = ftppath
                        xt = down_file(files_server, up_file, path, xu, xp)
                    End If
                End If
            Next
            directory = ftpreader.ReadLine
        End While
        ' In VB an unassigned String compares equal to "", so a listing with no match returns
        ' False.
        If ftppath = "" Then
            get_sec = False
        Else
            get_sec = True
        End If


        Exit Function
L1:
        get_sec = False
    End Function
    ''' <summary>
    ''' Downloads files_server/xsec_f into down_p &amp; xsec_f. down_p must already end with a
    ''' separator. Any exception, including a network failure, returns False, and an existing local
    ''' file is overwritten.
    ''' </summary>
    Function down_sec(ByVal xsec_f As String, ByVal down_p As String, ByVal yuser As String, ByVal ypass As String) As Boolean
        Dim acsv As String

        acsv = xsec_f
        Dim client As New WebClient
        Dim proxy As WebProxy = WebProxy.GetDefaultProxy
        client.Proxy = proxy
        client.Credentials = New NetworkCredential(yuser, ypass)
        Try
            ' Rejects names whose full path would leave down_p, for example names containing
            ' "..\".
            If Not IsWithinFolder(down_p, down_p & acsv) Then
                Return False
            End If
            Dim W As Byte() = client.DownloadData(files_server & "/" & acsv)
            Dim FS As FileStream = File.Create(down_p & acsv)
            FS.Write(W, 0, W.Length)
            FS.Close()
        Catch ex As Exception
            Return False
        End Try
        Return True
    End Function

    ''' <summary>
    ''' Turns folderPrefix into an absolute folder path ending in a separator, then checks that
    ''' target's absolute path begins with it. Example: "C:\dl\" becomes "C:\dl\_", whose directory
    ''' is "C:\dl", giving the base "C:\dl\". Then "C:\dl\a.sec" passes and "C:\dl\..\x" (which
    ''' becomes "C:\x") fails. Without a trailing separator, "C:\dl" yields the parent "C:\" as the
    ''' base.
    ''' </summary>
    Private Function IsWithinFolder(ByVal folderPrefix As String, ByVal target As String) As Boolean
        Try
            Dim baseDir As String = Path.GetDirectoryName(Path.GetFullPath(folderPrefix & "_"))
            If Not baseDir.EndsWith(Path.DirectorySeparatorChar.ToString()) Then
                baseDir &= Path.DirectorySeparatorChar
            End If
            ' Ordinal, case-insensitive comparison matches how Windows treats path case.
            Return Path.GetFullPath(target).StartsWith(baseDir, StringComparison.OrdinalIgnoreCase)
        Catch ex As Exception
            ' Invalid path characters or an over-long path make GetFullPath raise, and this
            ' returns False.
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Same as down_sec, but the server is passed in and a backslash is inserted between down_p and
    ''' the name. On the server side the URL joins xsvr and the name with "/".
    ''' </summary>
    Function down_file(ByVal xsvr As String, ByVal xsec_f As String, ByVal down_p As String, ByVal yuser As String, ByVal ypass As String) As Boolean
        Dim acsv As String


        acsv = xsec_f
        Dim client As New WebClient
        client.Credentials = New NetworkCredential(yuser, ypass)
        Dim proxy As WebProxy = WebProxy.GetDefaultProxy
        client.Proxy = proxy
        Try
            ' Passing down_p & "\" makes IsWithinFolder treat down_p itself as the base folder.
            If Not IsWithinFolder(down_p & "\", down_p + "\" + acsv) Then
                Return False
            End If
            Dim W As Byte() = client.DownloadData(xsvr + "/" + acsv)
            Dim FS As FileStream = File.Create(down_p + "\" + acsv)
            FS.Write(W, 0, W.Length)
            FS.Close()
        Catch ex As Exception
            Return False
        End Try
        Return True
    End Function
    ''' <summary>
    ''' Fills Dirlist with name-only entries from xsvr and downloads each entry containing "." &amp;
    ''' xext into down_p. It stops and returns False at the first rejected name or failed download;
    ''' files already written stay on disk. Dirlist is not cleared here, so earlier entries are
    ''' processed again.
    ''' </summary>
    Function down_g_files(ByVal xsvr As String, ByVal xext As String, ByVal down_p As String, ByVal yuser As String, ByVal ypass As String) As Boolean
        Dim acsv As String
        Dim k As Boolean = get_dir_g_list(xsvr, yuser, ypass, xext)

        If k = False Then
            Return False
        End If
        write_log("get dir " & Dirlist.Count)
        For I As Integer = 0 To Dirlist.Count - 1
            acsv = Dirlist.Item(I)
            ' A substring test, so xext = "sec" also matches a name such as "a.sec.bak".
            If InStr(acsv, "." & xext) > 0 Then
                write_log("get dir " & acsv)
                Dim client As New WebClient
                client.Credentials = New NetworkCredential(yuser, ypass)
                Dim proxy As WebProxy = WebProxy.GetDefaultProxy
                client.Proxy = proxy
                Try
                    If Not IsWithinFolder(down_p & "\", down_p + "\" + acsv) Then
                        Return False
                    End If
                    Dim W As Byte() = client.DownloadData(xsvr + "/" + acsv)
                    Dim FS As FileStream = File.Create(down_p + "\" + acsv)
                    FS.Write(W, 0, W.Length)
                    FS.Close()
                Catch ex As Exception
                    Return False
                End Try
            End If
        Next
        Return True
    End Function
    ''' <summary>
    ''' Sends NLST to D_Server and appends each returned name to Dirlist. It returns True on success
    ''' and False on any exception, in which case Dirlist may hold a partial list. D_ext does not
    ''' affect what is listed.
    ''' </summary>
    Function get_dir_g_list(ByVal D_Server As String, ByVal D_User As String, ByVal D_Pass As String, ByVal D_ext As String) As Boolean
        Dim ftpRequest As FtpWebRequest
        Dim ftpResponse As FtpWebResponse
        Dim line As String
        Dim ftpStream As Stream
        Try
            ftpRequest = DirectCast(WebRequest.Create(D_Server), FtpWebRequest)
            ftpRequest.Method = WebRequestMethods.Ftp.ListDirectory
            ftpRequest.Credentials = New NetworkCredential(D_User, D_Pass)
            ftpResponse = DirectCast(ftpRequest.GetResponse, FtpWebResponse)
            ftpStream = ftpResponse.GetResponseStream
            Dim dirlist_count As Integer
            Using reader As New StreamReader(ftpStream)
                Dim line2 = reader.ReadLine()
                Do While line2 IsNot Nothing
                    Dirlist.Add(line2)
                    line2 = reader.ReadLine()
                    dirlist_count += 1
                Loop
            End Using
            ftpResponse.Close()
            get_dir_g_list = True
            write_log("get dir 2")
            Exit Function
        Catch
            get_dir_g_list = False
        End Try
    End Function
    ''' <summary>
    ''' Downloads xserver joined to xsec_f with a backslash into down_p &amp; xsec_f, after the
    ''' folder check. DownloadData sits outside the Try, so network errors reach the caller as
    ''' exceptions. Only a failure to create or write the local file returns False.
    ''' </summary>
    Function down_updl(ByVal xsec_f As String, ByVal down_p As String, ByVal xserver As String, ByVal xuser_n As String, ByVal xpass As String) As Boolean
        Dim client As New WebClient
        Dim proxy As WebProxy = WebProxy.GetDefaultProxy
        client.Proxy = proxy
        client.Credentials = New NetworkCredential(xuser_n, xpass)

        If Not IsWithinFolder(down_p, down_p & xsec_f) Then
            Return False
        End If
        Dim W As Byte() = client.DownloadData(xserver + "\" + xsec_f)
        Try
            Dim FS As FileStream = File.Create(down_p & xsec_f)
            FS.Write(W, 0, W.Length)
            FS.Close()
        Catch ex As Exception
            Return False
        End Try
        Return True
    End Function

    ''' <summary>
    ''' Fixed-server form of down_updl. It uses files_server with "/" and the update credentials,
    ''' and has the same error split: download errors throw, local write errors return False.
    ''' </summary>
    Function down_upd(ByVal xsec_f As String, ByVal down_p As String) As Boolean
        Dim client As New WebClient
        Dim proxy As WebProxy = WebProxy.GetDefaultProxy
        client.Proxy = proxy
        client.Credentials = New NetworkCredential(upd_user, upd_pass)


        If Not IsWithinFolder(down_p, down_p & xsec_f) Then
            Return False
        End If
        Dim W As Byte() = client.DownloadData(files_server & "/" & xsec_f)
        Try
            Dim FS As FileStream = File.Create(down_p & xsec_f)
            FS.Write(W, 0, W.Length)
            FS.Close()
        Catch ex As Exception
            Return False
        End Try
        Return True
    End Function
    ''' <summary>
    ''' Copies the arguments into the shared P-values, shows downForm modally, and returns whatever
    ''' xresult holds once the dialog closes. The form must read those values during ShowDialog,
    ''' which is why they are set first.
    ''' </summary>
    Function down_updatep(ByVal FtpLink As String, ByVal CompleteLocalPath As String, ByVal new_name As String, _
                         Optional UName As String = "", Optional ByVal PWD As String = "") As Boolean
        Dim updating As New downForm
        PFtpLink = FtpLink
        pCompleteLocalPath = CompleteLocalPath
        pnew_name = new_name
        pUName = UName
        pPWD = PWD
        updating.ShowDialog()
        Return xresult
    End Function
    ''' <summary>
    ''' Same hand-off pattern as down_updatep, using the fast_up form.
    ''' </summary>
    Function new_upload(ByVal FtpLink As String, ByVal CompleteLocalPath As String, ByVal new_name As String, _
                        Optional UName As String = "", Optional ByVal PWD As String = "") As Boolean
        Dim updating As New fast_up
        PFtpLink = FtpLink
        pCompleteLocalPath = CompleteLocalPath
        pnew_name = new_name
        pUName = UName
        pPWD = PWD
        updating.ShowDialog()
        new_upload = xresult
    End Function

    ''' <summary>
    ''' Looks up the WMI Win32_NetworkAdapter whose DeviceID equals nicId and invokes its enable or
    ''' disable method. True means the method's ReturnValue was 0. Only ManagementException becomes
    ''' False; other exceptions reach the caller.
    ''' </summary>
    Function network_ad_enab(ByVal nicId As Integer, _
            ByVal enabled As Boolean) As Boolean
        ' Using System.Management namespace (from System.Management.dll assembly):
        ' Get management object for the adapter.
        Try
            Dim wmiNic As New ManagementObject( _
                "root\CIMV2", String.Format( _
                "Win32_NetworkAdapter.DeviceID='{0}'", _
                nicId.ToString()), Nothing)
            ' Invoke appropriate managmemnt method.
            Dim methodName As String = _
               CStr(IIf(enabled, "enable", "disable"))
            Dim wmiResult As ManagementBaseObject = wmiNic.InvokeMethod( _
               methodName, Nothing, Nothing)
            Return CInt(wmiResult("ReturnValue")) = 0
        Catch ex As ManagementException
            Return False
        End Try
    End Function
    ''' <summary>
    ''' Same hand-off pattern using the uploade_f form. It also passes ext through Pext.
    ''' </summary>
    Function upload_file(ByVal FtpLink As String, ByVal CompleteLocalPath As String, ByVal new_name As String, _
                         Optional UName As String = "", Optional ByVal PWD As String = "", _
                         Optional ByVal ext As String = "") As Boolean
        Dim updating As New uploade_f
        PFtpLink = FtpLink
        pCompleteLocalPath = CompleteLocalPath
        pnew_name = new_name
        pUName = UName
        pPWD = PWD
        Pext = ext
        updating.ShowDialog()
        upload_file = xresult
    End Function
    ''' <summary>
    ''' Same hand-off pattern using the uploade_fn form, without an extension value.
    ''' </summary>
    Function upload_fileN(ByVal FtpLink As String, ByVal CompleteLocalPath As String, ByVal new_name As String, _
                         Optional UName As String = "", Optional ByVal PWD As String = "") As Boolean

        Dim updatingN As New uploade_fn
        PFtpLink = FtpLink
        pCompleteLocalPath = CompleteLocalPath
        pnew_name = new_name
        pUName = UName
        pPWD = PWD
        updatingN.ShowDialog()
        upload_fileN = xresult
    End Function
    ''' <summary>
    ''' LAN copy of get_update. It lists lan_server with lan_user and lan_pass and applies the same
    ''' timestamp positions and "XXX" result convention. The .TAM file is opened without a lock, and
    ''' up_file is cleared before the error handler is armed.
    ''' </summary>
    Function get_updateL(ByVal yt As String, ByVal path As String, ByVal prg As Integer) As String
        up_file = ""
        On Error GoTo L1
        Dim ym(1) As String

        Dim ftppath As String
        Dim ftprequest As FtpWebRequest = DirectCast(FtpWebRequest.Create(lan_server), FtpWebRequest)
        Dim proxy As WebProxy = WebProxy.GetDefaultProxy
        ftprequest.Proxy = proxy
        ftprequest.Credentials = New NetworkCredential(lan_user, lan_pass)
        ftprequest.Method = System.Net.WebRequestMethods.Ftp.ListDirectoryDetails

        Dim ftpresponse As FtpWebResponse = DirectCast(ftprequest.GetResponse, FtpWebResponse)
        Dim ftpstream As Stream = ftpresponse.GetResponseStream
        Dim ftpreader As New StreamReader(ftpstream)
        Dim directory As String = ftpreader.ReadLine
        Dim r As Integer
        Dim xupd As String
        Dim xpath As String
        Dim x1 As Integer
        Dim xdate As Date
        Dim xlen As Integer
        Dim xt As Integer
        Dim yy As Integer
        Dim xm As Integer
        Dim xd As Integer
        Dim xhour As Integer
        Dim xmin As Integer
        Dim xsec As Integer
        Dim xmond As Date
        Dim xtimed As Date
        Dim dt As Date
        xpath = yt
        xlen = Len(xpath)
        xdate = #1/1/2004#
        While Not directory Is Nothing
            r = Len(directory)
            If r < 1 Then
                Exit While
            End If
            ym = Split(directory, vbCrLf)
            For I As Integer = 0 To UBound(ym)
                If Len(ym(I)) > 0 Then
                    xupd = ym(I)

                    If InStr(xupd, xpath) > 0 Then
                        xt = InStr(1, xupd, xpath)
                        ' Same layout as get_update: yt, then year, month, day, hour and minute at
                        ' fixed offsets within 28 + xlen characters.
                        ftppath = Mid$(xupd, xt, 28 + xlen)
                        yy = CInt(Mid(Trim(ftppath), xlen + 1, 4))
                        xm = CInt(Mid(Trim(ftppath), xlen + 6, 2))
                        xd = CInt(Mid(Trim(ftppath), xlen + 9, 2))
                        xhour = CInt(Mid(Trim(ftppath), xlen + 12, 2))
                        xmin = CInt(Mid(Trim(ftppath), xlen + 15, 2))
                        xmond = DateSerial(yy, xm, xd)
                        xtimed = TimeSerial(xhour, xmin, xsec)
                        dt = CType(xmond & " " & xtimed, Date)
                        If dt > xdate Then
                            xdate = dt
                            up_file = ftppath
                        End If

                    End If
                End If
            Next
            directory = ftpreader.ReadLine
        End While
        xu_date = xdate
        Dim upf As my_date
        Dim fdate As Date
        ' Unlike get_update, the path is not trimmed after the backslash is added, so a path with
        ' a trailing space yields " \".
        If path.Substring((path.Length) - 1) <> "\" Then
            path = Trim(path & "\")
        End If
        Dim chk_file As Integer
        chk_file = FreeFile()
        If Dir$(path & "Update" & Trim(Str(prg)) & ".TAM") = "" Then
        Else
            FileOpen(chk_file, path & "Update" & Trim(Str(prg)) & ".TAM", OpenMode.Random, OpenAccess.Default, OpenShare.Default, Len(upf))
            FileGet(chk_file, upf, 1)
            fdate = upf.xd

            FileClose(chk_file)
        End If
        If xu_date > fdate Then
            get_updateL = up_file
        Else
            get_updateL = "XXX" & up_file
        End If
        ftpreader.Close()
        ftpresponse.Close()
        Exit Function
L1:     get_updateL = "XXX" & up_file

    End Function

    ''' <summary>
    ''' Renames TheServerURL &amp; OldFile to NewName using the activation credentials. The URL is
    ''' joined with no separator, so callers pass a base ending in "/". It returns True only for
    ''' status 250 (FileActionOK); exceptions return False.
    ''' </summary>
    Function RenameFileOnServer(ByVal TheServerURL As String, ByVal OldFile As String, ByVal NewName As String) As Boolean


        Dim TheRequest1 As FtpWebRequest
        Dim TheResponse As FtpWebResponse
        TheRequest1 = CType(WebRequest.Create(TheServerURL & OldFile), FtpWebRequest)
        TheRequest1.Credentials = New NetworkCredential(act_user, act_pass)
        TheRequest1.Method = WebRequestMethods.Ftp.Rename
        TheRequest1.RenameTo = NewName
        RenameFileOnServer = False
        Try
            TheResponse = CType(TheRequest1.GetResponse(), FtpWebResponse)
            Dim Description As String = TheResponse.StatusDescription
            Dim StatusCode As FtpStatusCode = TheResponse.StatusCode
            TheResponse.Close()
            ' Any other status, even one in the success range, counts as failure.
            If StatusCode <> FtpStatusCode.FileActionOK Then
                RenameFileOnServer = False
                Exit Function
            End If
            RenameFileOnServer = True
        Catch e As Exception

            RenameFileOnServer = False
        End Try

    End Function


    ''' <summary>
    ''' Deletes TheServerURL &amp; OldFile with the activation credentials. It returns True only for
    ''' status 250, and False for other statuses or exceptions.
    ''' </summary>
    Function DeleteFileOnServer(ByVal TheServerURL As String, ByVal OldFile As String) As Boolean


        Dim TheRequest1 As FtpWebRequest
        Dim TheResponse As FtpWebResponse
        TheRequest1 = CType(WebRequest.Create(TheServerURL & OldFile), FtpWebRequest)
        TheRequest1.Credentials = New NetworkCredential(act_user, act_pass)
        TheRequest1.Method = WebRequestMethods.Ftp.DeleteFile
        DeleteFileOnServer = False
        Try
            TheResponse = CType(TheRequest1.GetResponse(), FtpWebResponse)
            Dim Description As String = TheResponse.StatusDescription
            Dim StatusCode As FtpStatusCode = TheResponse.StatusCode
            TheResponse.Close()
            If StatusCode <> FtpStatusCode.FileActionOK Then
                DeleteFileOnServer = False
                Exit Function
            End If
            DeleteFileOnServer = True
        Catch e As Exception
            DeleteFileOnServer = False
        End Try
    End Function
    ''' <summary>
    ''' Sends MKD for folder_server:xport/filepathinftp. Errors, such as the folder already
    ''' existing, are shown in a message box instead of being returned. No result is assigned, and
    ''' the ByRef arguments are not changed.
    ''' </summary>
    Function creat_folder(ByRef filepathinftp As String, ByRef password As String, ByRef username As String, ByRef xport As String)
        Dim ftpreq As FtpWebRequest = CType(WebRequest.Create(folder_server & ":" & Trim(xport) & "/" & filepathinftp), FtpWebRequest)
        Try
            ftpreq.Credentials = New NetworkCredential(username, password)

            ftpreq.Method = "MKD"
            Dim ftpresp As FtpWebResponse = CType(ftpreq.GetResponse, FtpWebResponse)
            ftpresp = CType(ftpreq.GetResponse, FtpWebResponse)
            ftpresp.Close()
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
    End Function
    ''' <summary>
    ''' Process.Start(yUrl) is a shared method that launches through the shell, so settings on the
    ''' xx instance do not apply to it. Any failure shows a fixed message box and nothing is
    ''' returned.
    ''' </summary>
    Function open_url(ByVal yUrl As String)
        Dim xx As New System.Diagnostics.Process()
        Try
            xx.StartInfo.UseShellExecute = False

            xx = Process.Start(yUrl)

        Catch e As Exception
            MsgBox("من فصلك .. راجع اعدادات متصفح النت")
        End Try
    End Function
    ''' <summary>
    ''' Fetches checkip_old_url through the system proxy with default credentials, removes the known
    ''' HTML wrapper, and reformats the address. Example: "a.b.c.d" becomes "a-b-c-d" with CR and LF
    ''' removed. A failed request returns "".
    ''' </summary>
    Function get_pub_ip_old() As String
        Dim client As System.Net.WebClient = New System.Net.WebClient()
        client.Headers.Add("user-agent", "Mozilla/4.0 (compatible; MSIE 6.0; Windows NT 5.2; .NET CLR1.0.3705;)")
        Dim request As System.IO.Stream
        Dim url As String
        url = checkip_old_url
        Dim ProxyIE As IWebProxy = System.Net.WebRequest.GetSystemWebProxy()
        ProxyIE.Credentials = System.Net.CredentialCache.DefaultNetworkCredentials
        client.Proxy = ProxyIE
        Try
            request = client.OpenRead(url)
        Catch e As Exception
            get_pub_ip_old = ""
            Exit Function
        End Try
        ' Reached only when OpenRead succeeded. Read errors after this point are not caught.
        Dim sr As System.IO.StreamReader = New System.IO.StreamReader(request)
        Dim pub_ip As String = sr.ReadToEnd()
        request.Close()
        sr.Close() 'Have to close the StreamReaders
        'Take out the non-Ip portion of pub_ip 
        pub_ip = pub_ip.Replace("<html><head><title>Current IP Check</title></head><body>", "").Replace("</body></html>", "").Replace("Current IP Address:", "").Trim()
        Dim new_ip As String = pub_ip 'Replaces pesky "." in Ip address
        new_ip = Replace(new_ip, ".", "-")
        new_ip = Replace(new_ip, Chr(13), "")
        new_ip = Replace(new_ip, Chr(10), "")
        get_pub_ip_old = new_ip
    End Function
    ''' <summary>
    ''' Downloads checkip_url with no proxy settings and formats the result like get_pub_ip_old:
    ''' dots become dashes and CR and LF are removed. Exceptions are not caught here.
    ''' </summary>
    Function get_pub_ip() As String
        Dim pub_ip As String
        Dim client As New Net.WebClient

        pub_ip = client.DownloadString(checkip_url)

        Dim new_ip As String = pub_ip 'Replaces pesky "." in Ip address
        new_ip = Replace(new_ip, ".", "-")
        new_ip = Replace(new_ip, Chr(13), "")
        new_ip = Replace(new_ip, Chr(10), "")
        get_pub_ip = new_ip
    End Function
    ''' <summary>
    ''' Returns the first address DNS gives for Nhostname, or "Not Found" on any exception,
    ''' including a name with no addresses.
    ''' </summary>
    Function get_ip(ByVal Nhostname As String) As String
        Dim Dns_name As String
        Try
            Dns_name = CType(System.Net.Dns.GetHostByName(Nhostname).AddressList.GetValue(0), System.Net.IPAddress).ToString
        Catch e As Exception
            Dns_name = "Not Found"
        End Try
        get_ip = Dns_name

    End Function
    Function GetPrimaryNic(ByVal xmac As String) As String
        GetPrimaryNic = "False"

        Dim sb As New Collection()
        GetPrimaryNic = CType(False, String)
        For Each adapter As NetworkInterface In NetworkInterface.GetAllNetworkInterfaces()
            For Each ipinfo As GatewayIPAddressInformation In adapter.GetIPProperties().GatewayAddresses()
                If adapter.NetworkInterfaceType = NetworkInterfaceType.Ethernet AndAlso (ipinfo.Address.ToString <> "0.0.0.0" And adapter.OperationalStatus.ToString = "Up") Then
                    ' st_adrr produces "XX-XX-XX-XX-XX-XX", so xmac must be given in the same
                    ' dashed form.
                    Dim xmac_a As String = st_adrr((adapter.GetPhysicalAddress.ToString))
                    If xmac_a = Trim(xmac) Then
                        sb.Add("Interface GUID: " + adapter.Id)
                        sb.Add("Name:".PadRight(15) + adapter.Name)
                        sb.Add("Status:".PadRight(15) + adapter.OperationalStatus.ToString())
                        ' Speed is in bits per second. Dividing by 1 000 000 and formatting with
                        ' "#,000" gives, for example, "100" for 100 000 000, "1,000" for 1 000 000
                        ' 000 and "010" for 10 000 000.
                        sb.Add("Status:".PadRight(15) + (adapter.Speed / 1000000).ToString("#,000") + " Mbps")

                        ' IP Addresses
                        For Each ip As UnicastIPAddressInformation In adapter.GetIPProperties().UnicastAddresses
                            sb.Add("IP Address:".PadRight(15) + ip.Address.ToString())
                            sb.Add("Subnet:".PadRight(15) + ip.IPv4Mask.ToString())
                        Next ip
                        ' Default Gateways
                        sb.Add("Gateway:".PadRight(15) + ipinfo.Address.ToString())

                        ' DNS Servers
                        For Each add As IPAddress In adapter.GetIPProperties().DnsAddresses
                            sb.Add("DNS entry:".PadRight(15) + add.ToString())
                        Next add

                        Dim props As IPInterfaceProperties = adapter.GetIPProperties()
                        If props IsNot Nothing Then
                            sb.Add("DNS Enabled:".PadRight(15) + props.IsDnsEnabled.ToString())
                            sb.Add("Dynamic DNS:".PadRight(15) + props.IsDynamicDnsEnabled.ToString())
                        End If

                        ' This property only returns information from a WMI query,
                        ' so provide a default if nothing was returned to us.
                        Dim wmiProps As IPv4InterfaceProperties = adapter.GetIPProperties().GetIPv4Properties()
                        If wmiProps IsNot Nothing Then
                            ' When an adapter matches on several gateways, the last iteration's
                            ' DHCP value is returned.
                            GetPrimaryNic = wmiProps.IsDhcpEnabled.ToString()
                        End If

                    End If
                End If
            Next ipinfo
        Next adapter
    End Function

    ''' <summary>
    ''' Sends one message to one recipient with one attachment through smtp_server:smtp_port over
    ''' SSL, logging in as the sender. xatt must name a readable file; otherwise creating the
    ''' Attachment raises. Any exception shows a message box and returns False.
    ''' </summary>
    Function send_email(ByVal ysubject As String, ByVal to_addr As String, ByVal from_addr As String, ByVal from_pass As String, ByVal xbody As String, ByVal xatt As String) As Boolean

        Try
            Dim newEmail As New MailMessage

            ' Set email subject.
            newEmail.Subject = ysubject
            ' Add receiver.
            newEmail.To.Add(to_addr)
            ' Set sender.
            newEmail.From = New MailAddress(from_addr)
            newEmail.Attachments.Add(New System.Net.Mail.Attachment(xatt))

            ' Set email body.
            newEmail.Body = xbody
            Dim client As New SmtpClient(smtp_server)

            client.EnableSsl = True

            client.Credentials = New Net.NetworkCredential(from_addr, from_pass)

            client.Port = smtp_port

            ' Send the email
            client.Send(newEmail)

            Return True
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Critical + MsgBoxStyle.OkCancel, "Error")
            Return False
        End Try

    End Function

    ''' <summary>
    ''' Sends NLST for folder_server:xport/filepathinftp and returns True if the server answers. A
    ''' 550 reply returns False. Other WebExceptions also leave the default False, and non-web
    ''' exceptions reach the caller. requestDir is an Object, so its members are bound at run time.
    ''' </summary>
    Function chk_folder(ByRef filepathinftp As String, ByRef password As String, ByRef username As String, ByRef xport As String) As Boolean
        Dim requestDir As Object = DirectCast(WebRequest.Create(folder_server & ":" & Trim(xport) & "/" & filepathinftp), FtpWebRequest)
        Try

            requestDir.Credentials = New NetworkCredential(username, password)
            requestDir.Method = "NLST"
            Using resDir As FtpWebResponse = DirectCast(requestDir.GetResponse(), FtpWebResponse)
                chk_folder = True
                Exit Function
            End Using

        Catch ex As WebException
            Dim response As FtpWebResponse = DirectCast(ex.Response, FtpWebResponse)
            If response IsNot Nothing AndAlso response.StatusCode = FtpStatusCode.ActionNotTakenFileUnavailable Then
                chk_folder = False
            End If

        End Try
    End Function
    ''' <summary>
    ''' Sends DELE for the full URL filepathinftp. All exceptions are swallowed, and no result is
    ''' assigned.
    ''' </summary>
    Function deletefile(ByRef filepathinftp As String, ByRef password As String, ByRef username As String)
        Dim ftpreq As FtpWebRequest = CType(WebRequest.Create(filepathinftp), FtpWebRequest)
        Try
            ftpreq.Credentials = New NetworkCredential(username, password)

            ftpreq.Method = "DELE"
            Dim ftpresp As FtpWebResponse = CType(ftpreq.GetResponse, FtpWebResponse)
            ftpresp = CType(ftpreq.GetResponse, FtpWebResponse)
            ftpresp.Close()
        Catch ex As Exception
        End Try
    End Function

    ''' <summary>
    ''' Returns the dashed physical address of the first wireless adapter that has a non-empty
    ''' address, or "" when there is none. chk_act builds its activation key from this value.
    ''' </summary>
    Function GetMAC() As String
        Dim macAdd As String
        Dim i As Integer = 0
        Dim Addresses(0) As String
        macAdd = ""
        For Each adapter As NetworkInterface In NetworkInterface.GetAllNetworkInterfaces()

            ReDim Preserve Addresses(i)
            Addresses(i) = String.Format("{0}", adapter.GetPhysicalAddress())
            If adapter.NetworkInterfaceType = NetworkInterfaceType.Wireless80211 Then
                If Addresses(i) <> "" Then
                    macAdd = st_adrr(Addresses(i))
                    Exit For
                End If
            End If
            i = i + 1
        Next
        GetMAC = macAdd
    End Function


    ''' <summary>
    ''' Inserts a dash after every two of the first twelve characters. Example: "AABBCCDDEEFF"
    ''' becomes "AA-BB-CC-DD-EE-FF". Shorter input leaves empty groups, so "" becomes "-----".
    ''' </summary>
    Function st_adrr(ByVal mac As String) As String
        Dim nmac As String
        nmac = Mid(mac, 1, 2) & "-" & Mid(mac, 3, 2) & "-" & Mid(mac, 5, 2) & "-" & Mid(mac, 7, 2) & "-" & Mid(mac, 9, 2) & "-" & Mid(mac, 11, 2)
        st_adrr = nmac
    End Function
    ''' <summary>
    ''' Builds the key "&lt;wireless address&gt;=NN" and finds the matching file on the activation
    ''' server through get_tmp_act. That name has the form key=date1=date2.dat, with 10-character
    ''' dates. Activation holds while today is no more than 15 days after date1 and date2 is not
    ''' after today. On success the server file is renamed so that date2 becomes today.
    ''' </summary>
    Function chk_act(ByVal App_path As String) As Boolean
        Dim dt As Date
        Dim dt1 As Date
        Dim tdate As Date
        Dim tn As String
        Dim xs As String
        Dim xt As String
        Dim cmac As String
        Dim xstatus As Boolean = False
        cmac = GetMAC()


        Dim x As Short
        Dim dt_rec As Date
        Dim dt_rec2 As Date
        Dim xret As SecurityReturn

        xret.IsActivated = False
        xret.passw = ""
        xret.perm = ""
        Dim i As Integer
        i = FreeFile()
        ' App_path must end with a separator. Record 1 of bian3.FIL is read as a Short, and a
        ' missing file raises to the caller.
        FileOpen(i, App_path & "bian3.FIL", OpenMode.Random, OpenAccess.Default, OpenShare.Default, Len(x))
        FileGet(i, x, 1)
        FileClose(i)


        Dim xday As Short = x

        tdate = CType(Now(), Date).Date


        ' The stored value plus one, padded to two digits. 4 gives "05", and 99 gives "100", which
        ' Right trims to "00".
        xs = cmac & "=" & Right("00" + Trim(Str(xday + 1)), 2)
        tn = get_tmp_act(xs)
        ' With no match, dt stays the default Date, so the 15-day window has long passed, xstatus
        ' becomes False, and the function exits.
        If tn = "" Then
            xret.IsActivated = False
        Else
            ' Offsets follow key & "=" & date1 & "=" & date2: date1 starts at Len(xs)+2 and date2
            ' at Len(xs)+13. Converting text to Date depends on the current culture.
            dt = CType(Mid(tn, Len(xs) + 2, 10), Date)
            dt1 = CType(Mid(tn, Len(xs) + 13, 10), Date)
        End If
        dt_rec = DateAdd(DateInterval.Day, 15, dt)
        If CType(Now(), Date).Date <= dt_rec Then
            xstatus = True
        Else
            xstatus = False
        End If
        If xstatus Then
            ' A second date later than today rejects activation. The function then exits before
            ' dt_rec2 is used.
            If dt1 > CType(Now(), Date).Date Then
                xstatus = False
                dt_rec2 = New Date(3000, 1, 1)
            Else
                dt_rec2 = CType(Now(), Date).Date
            End If
        End If

        If xstatus = False Then
            xret.IsActivated = False

            ' Leaving before chk_act is assigned returns the Boolean default, False.
            Exit Function
        End If
        ' Keeps key & "=" & date1, then appends "=" & today as yyyy-MM-dd & ".dat", keeping the
        ' same length so later lookups parse it the same way.
        xt = Mid(tn, 1, Len(xs) + 11)
        xt = xt & "=" & Format(dt_rec2, "yyyy-MM-dd") & ".dat"

        Dim cfp As Object = Me
        ' The rename outcome in aa does not change the result. chk_act returns True here even if
        ' the rename failed.
        Dim aa As Boolean = cfp.RenameFileOnServer(files_server & "/", tn, xt)
        chk_act = xstatus
    End Function
    ''' <summary>
    ''' Scans the activation server's detailed listing for xname, ignoring case. It returns the 26 +
    ''' Len(xname) characters starting at the match, which fits xname plus two 10-character dates,
    ''' two "=" signs and ".dat". The last matching line wins, and "" is returned on error or when
    ''' there is no match.
    ''' </summary>
    Function get_tmp_act(ByVal xname As String) As String


        On Error GoTo L1
        Dim ym(1) As String

        Dim ftppath As String
        Dim ftprequest As FtpWebRequest = DirectCast(FtpWebRequest.Create(files_server), FtpWebRequest)
        Dim proxy As WebProxy = WebProxy.GetDefaultProxy
        ftprequest.Proxy = proxy
        ftprequest.Credentials = New NetworkCredential(act_user, act_pass)
        ftprequest.Method = System.Net.WebRequestMethods.Ftp.ListDirectoryDetails

        Dim ftpresponse As FtpWebResponse = DirectCast(ftprequest.GetResponse, FtpWebResponse)
        Dim ftpstream As Stream = ftpresponse.GetResponseStream
        Dim ftpreader As New StreamReader(ftpstream)
        Dim directory As String = ftpreader.ReadLine
        Dim r As Integer
        Dim x1 As Integer
        Dim xupd As String
        get_tmp_act = ""
        While Not directory Is Nothing
            r = Len(directory)
            If r < 1 Then
                Exit While
            End If
            ym = Split(directory, vbCrLf)
            For I As Integer = 0 To UBound(ym)
                If Len(ym(I)) > 0 Then
                    xupd = ym(I)
                    If InStr(UCase(xupd), UCase(xname)) > 0 Then
                        x1 = InStr(1, UCase(xupd), UCase(xname))
                        ftppath = Mid$(xupd, x1, 26 + Len(xname))
                        get_tmp_act = ftppath
                    End If
                End If
            Next
            directory = ftpreader.ReadLine
        End While
        Exit Function
L1:
        get_tmp_act = ""
    End Function
    ''' <summary>
    ''' Chunked upload to FtpLink &amp; new_name with no separator added. It returns True when done,
    ''' or shows the exception text and returns False.
    ''' </summary>
    Function fast_uploadf(ByVal FtpLink As String, ByVal CompleteLocalPath As String, ByVal new_name As String, _
                       Optional UName As String = "", Optional ByVal PWD As String = "") As Boolean


        Dim i As Int16
        Dim request As WebRequest = WebRequest.Create(FtpLink & new_name)
        request.Credentials = New NetworkCredential(UName, PWD)
        request.Method = WebRequestMethods.Ftp.UploadFile

        ServicePointManager.DefaultConnectionLimit = 10
        Try
            Using stream As Stream = File.OpenRead(CompleteLocalPath)
                Using rs As Stream = request.GetRequestStream()
                    Dim buffer As Byte() = New Byte(10239) {}
                    Dim bytes As Integer
                    Do
                        bytes = stream.Read(buffer, 0, buffer.Length)
                        If bytes > 0 Then
                            rs.Write(buffer, 0, bytes)
                        End If
                        i += 1S
                    Loop While bytes > 0
                End Using
            End Using
        Catch exp As Exception
            MsgBox(exp.Message)
            Return False
        End Try
        Return True
    End Function
    ''' <summary>
    ''' Clears Dirlist, lists xserver by name, and deletes every entry containing ymac through
    ''' del_ftp_file. It returns the number deleted, or 0 when none were deleted, the listing was
    ''' empty or an error occurred. A failed listing also shows get_dir_list's message box.
    ''' </summary>
    Function get_del_file(ByVal ymac As String, ByVal xserver As String, ByVal xuser As String, ByVal xpass As String) As Integer
        On Error GoTo L1
        Dim xst As Integer
        Dirlist.Clear()
        get_del_file = False
        Dim d_list As Boolean = get_dir_list(xserver, xuser, xpass)
        Dim xline As String
        Dim xstr As String
        Dim I As Integer
        Dim xfile As String
        Dim chk As Boolean

        xfile = ymac
        Dim x1 As Integer
        x1 = Len(xfile)

        get_del_file = False

        For I = 0 To Dirlist.Count - 1

            xline = Dirlist.Item(I)
            chk = True

            If InStr(xline, xfile) > 0 Then
                xstr = Dirlist.Item(I)
                up_file = xstr
                ' up_file ends up holding the last matched name, whether or not its delete
                ' succeeded.
                If del_ftp_file(xserver, xuser, xpass, up_file) Then xst += 1

            End If
        Next
        If xst = 0 Then
            Return 0
        End If
        Return xst
L1:
        Return 0
    End Function
    ''' <summary>
    ''' Deletes zserver/zfile with the trimmed name and returns True only for status 250. No type is
    ''' declared, so the Boolean comes back boxed as an Object, and the If in get_del_file converts
    ''' it.
    ''' </summary>
    Function del_ftp_file(ByVal zserver As String, ByVal zuser As String, ByVal zpass As String, ByVal zfile As String)
        Dim TheRequest1 As FtpWebRequest
        Dim TheResponse As FtpWebResponse
        TheRequest1 = CType(WebRequest.Create(zserver & "/" & Trim(zfile)), FtpWebRequest)
        TheRequest1.Credentials = New NetworkCredential(zuser, zpass)
        TheRequest1.Method = WebRequestMethods.Ftp.DeleteFile
        del_ftp_file = False
        Try
            TheResponse = CType(TheRequest1.GetResponse(), FtpWebResponse)
            Dim Description As String = TheResponse.StatusDescription
            Dim StatusCode As FtpStatusCode = TheResponse.StatusCode
            TheResponse.Close()
            If StatusCode <> FtpStatusCode.FileActionOK Then
                del_ftp_file = False
                Exit Function
            End If
            del_ftp_file = True
        Catch e As Exception

            del_ftp_file = False
        End Try

    End Function
    ''' <summary>
    ''' Sends NLST and appends each name to Dirlist. Callers clear the list first when they want
    ''' only this listing. Errors show the description in a message box and return False.
    ''' </summary>
    Function get_dir_list(ByVal DServer As String, ByVal dUser As String, ByVal dPass As String) As Boolean
        Dim TheRequest1 As FtpWebRequest
        Dim TheResponse As FtpWebResponse
        Dim ftpStream As Stream
        Dim dirlist_count As Integer
        On Error GoTo l2

        TheRequest1 = DirectCast(WebRequest.Create(DServer), FtpWebRequest)
        TheRequest1.Method = WebRequestMethods.Ftp.ListDirectory
        TheRequest1.Credentials = New NetworkCredential(dUser, dPass)

        TheResponse = DirectCast(TheRequest1.GetResponse, FtpWebResponse)
        ftpStream = TheResponse.GetResponseStream

        Using reader As New StreamReader(ftpStream)
            Dim line = reader.ReadLine()
            Do While line IsNot Nothing
                Dirlist.Add(CType(line, String))
                line = reader.ReadLine()
                dirlist_count += 1
            Loop
        End Using
        TheResponse.Close()

        get_dir_list = True
        Exit Function
l2:
        MsgBox(Err.Description)
        get_dir_list = False

    End Function
    ''' <summary>
    ''' Lists the cloud folder and looks for names that contain aTyp (ignoring case) and "AM" or
    ''' "PM". From each, it reads dash-separated month, day, year, hour and minute fields after the
    ''' prefix. It returns True at the first entry whose date is today.
    ''' </summary>
    Function get_sec_data(ByVal aTyp As String) As Boolean
        Dim xdate As Date
        Dim xname As String
        Dim tdate As Date
        Dim xst As Integer
        Dim xtim As String
        Dim xm As Integer
        Dim xsec As Integer
        Dim dserver As String = tmk_server & "/" & cloud_folder
        Dim duser As String = tmk_user
        Dim dpass As String = tmk_pass
        ' A matching name that lacks a needed dash makes Mid get a negative length and raise. That
        ' jumps to L1 and ends the whole scan with False, even if a later entry would have
        ' matched.
        On Error GoTo L1
        Dirlist.Clear()
        write_log("222 -- " & dserver)
        Dim d_list As Boolean = get_dir_list(dserver, duser, dpass)
        Dim xline As String
        Dim I As Integer
        Dim xfile As String
        Dim chk As Boolean

        xfile = aTyp
        write_log("222 -- " & xfile)
        Dim x1 As Integer
        x1 = Len(xfile)
        get_sec_data = False
        write_log(Dirlist.Count)
        Dim xyear As Integer
        Dim xmonth As Integer
        Dim xday As Integer
        Dim xhour As Integer
        Dim xmin As Integer
        Dim xx As Date
        Dim xtime As Date
        Dim xt As Integer
        Dim xl As Integer
        For I = 0 To Dirlist.Count - 1
            xline = Dirlist.Item(I)
            chk = True
            If InStr(UCase(xline), UCase(xfile)) > 0 Then
                write_log(xline)
                If InStr(UCase(xline), UCase(xfile)) > 0 Then

                    ' Or joins a Boolean with an Integer position. Any non-zero result counts as
                    ' True, so either marker anywhere in the name passes.
                    If InStr(UCase(xline), "AM") > 0 Or InStr(UCase(xline), "PM") Then
                        write_log("Sss")


                        xt = xt + 1
                        xl = Len(xfile) + 1
                        xname = xline
                        ' month
                        xt = InStr(xl, UCase(xline), "-")
                        xl = xt + 1
                        xt = InStr(xl, UCase(xline), "-")
                        xm = xt - xl
                        xmonth = CType(Mid(Trim(xname), xl, xm), Integer)
                        ' day
                        xl = xt + 1
                        xt = InStr(xl, UCase(xline), "-")
                        xm = xt - xl
                        xday = CType(Mid(Trim(xname), xl, xm), Integer)
                        ' year
                        xl = xt + 1
                        xt = InStr(xl, UCase(xline), "-")
                        xm = xt - xl
                        xyear = CType(Mid(Trim(xname), xl, xm), Integer)


                        'time
                        ' hour
                        xl = xt + 1
                        xt = InStr(xl, UCase(xline), "-")
                        xm = xt - xl
                        xhour = CType(Mid(Trim(xname), xl, xm), Integer)
                        ' min
                        xl = xt + 1
                        xt = InStr(xl, UCase(xline), "-")
                        xm = xt - xl
                        xmin = CType(Mid(Trim(xname), xl, xm), Integer)


                        xdate = DateSerial(xyear, xmonth, xday)
                        ' The time is computed, but only the date part decides the result below.
                        xtime = TimeSerial(xhour, xmin, xsec)
                        xx = xdate


                        write_log("ddddd")
                        If xx.Date = Date.Now.Date Then
                            Return True
                        End If
                    End If
                End If
            End If
        Next
        get_sec_data = False
        Exit Function
L1:
        write_log("err -- " & Err.Description)
        get_sec_data = False
    End Function
    ''' <summary>
    ''' Daily export. It rebuilds two Access files on D:, copies SQL sale_rec rows into one (skipped
    ''' when xtyp = 2), and writes a single summary row into the other. It then copies both into a
    ''' TMP folder with time-stamped names, uploads them to the cloud folder, and records the time
    ''' in rec_d.tmk. Errors are logged, not thrown, and no value is returned.
    ''' </summary>
    Function sale_table2(ByVal xway As Integer, ByVal xtyp As Integer) As Object

        Dim Xrecv As rec_date
        write_log("sale_table Strat")
        Try
            ' With xway = 0, the run is skipped when rec_d.tmk already records today. Any other
            ' xway forces a run.
            If xway = 0 Then
                Dim i As Integer
                i = FreeFile()
                Dim zf As String
                zf = Dir(My.Application.Info.DirectoryPath & "\rec_d.tmk", FileAttribute.Normal)
                If zf <> "" Then
                    FileOpen(i, My.Application.Info.DirectoryPath & "\rec_d.tmk", OpenMode.Random, OpenAccess.Default, OpenShare.Shared, Len(Xrecv))
                    FileGet(i, Xrecv, 1)
                    FileClose(i)
                    ' Ydate was written with CStr(Now), so reading it back depends on the current
                    ' culture's date format.
                    If CType(Xrecv.Ydate, Date).Date = Date.Now.Date Then
                        write_log("sale_table done date")
                        Exit Function
                    End If
                End If
            End If
            write_log("sale_table Strat1")
            Dim vdb As String
            Dim intFilenum As Integer
            Dim wvar As Short
            Dim pub_ip1 As String
            pub_ip1 = get_pub_ip()
            pub_ip1 = Replace(pub_ip1, ".", "-")
            pub_ip1 = Replace(pub_ip1, Chr(13), "")
            pub_ip1 = Replace(pub_ip1, Chr(10), "")
            write_log("sale_table Strat2")
            For intFilenum = 1 To Len(Trim(pub_ip1))

            Next
            Dim todb As String
            Dim xcdt As String
            xcdt = My.Application.Info.DirectoryPath

            Dim todbs As String
            write_log("sale_table Strat3")
            todb = "d:\stk\sal_.mdb"
            todbs = "d:\stk\sal_S.mdb"
            ' Existing databases are deleted so Catalog.Create, which fails if the file exists,
            ' can make fresh empty ones.
            If System.IO.File.Exists(todb) Then
                write_log("database delete ")
                System.IO.File.Delete(todb)
            End If
            If System.IO.File.Exists(todbs) Then
                write_log("database delete ")
                System.IO.File.Delete(todbs)
            End If
            Try
                Dim catalog As New ADOX.Catalog
                catalog.Create("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & todb & ";")
                catalog.Create("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & todbs & ";")
            Catch ex As Exception
                write_log("Error: " & ex.Message)
            End Try
            write_log("sale_table Strat4")
            Dim connectionString As String
            Dim connectionStrings As String
            Dim tableName As String

            connectionString = "Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & todb & ";"
            connectionStrings = "Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & todbs & ";"
            tableName = "sales_tbl"
            Dim sqlString As String = "DROP TABLE " & tableName
            Dim connection As New OleDbConnection(connectionString)
            ' Errors from the drop, such as a table that does not exist in a fresh file, are
            ' logged and do not stop the run.
            Try
                connection.Open()
                Dim command As New OleDbCommand(sqlString, connection)
                command.ExecuteNonQuery()
                write_log("Table '" & tableName & "' deleted successfully.")
            Catch ex As Exception
                write_log("Error: " & ex.Message)
            Finally
                connection.Dispose()
            End Try
            write_log("sale_table Strat5")
            tableName = "sales_tbl"
            Dim sqlStrings As String = "DROP TABLE " & tableName
            Dim connections As New OleDbConnection(connectionStrings)
            Try
                connections.Open()
                Dim command As New OleDbCommand(sqlString, connections)
                command.ExecuteNonQuery()
                write_log("Table '" & tableName & "' deleted successfully.")
            Catch ex As Exception
                write_log("Error: " & ex.Message)
            Finally
                connections.Dispose()
            End Try
            write_log("sale_table Strat5")
            ' [date] is bracketed because date is a reserved word in Jet SQL. ID is AUTOINCREMENT,
            ' so copied rows get new keys.
            Dim sqlcreate As String = "CREATE TABLE sales_tbl (ID AUTOINCREMENT PRIMARY KEY,val1 TEXT(50),val2 TEXT(100),val3 TEXT(150),val4 TEXT(100),val6 TEXT(100),val5 TEXT(100),[date] datetime,time_ datetime)"
            Dim connectionc As New OleDbConnection(connectionString)

            Try
                connectionc.Open()
                Dim command As New OleDbCommand(sqlcreate, connectionc)
                command.ExecuteNonQuery()
                write_log("Table 'Customers' created successfully.")
            Catch ex As Exception
                write_log("Error: " & ex.Message)
            Finally
                connectionc.Dispose()
            End Try
            write_log("sale_table Strat6")
            Dim sqlcreates As String = "CREATE TABLE sales_tbl (ID AUTOINCREMENT PRIMARY KEY,val1 TEXT(50),val2 TEXT(100),val3 TEXT(150),val4 TEXT(100),val6 TEXT(100),val5 TEXT(100),[date] datetime,time_ datetime)"
            Dim connectioncs As New OleDbConnection(connectionStrings)

            Try
                connectioncs.Open()
                Dim command As New OleDbCommand(sqlcreate, connectioncs)
                command.ExecuteNonQuery()
                write_log("Table 'Customers' created successfully.")
            Catch ex As Exception
                write_log("Error: " & ex.Message)
            Finally
                connectioncs.Dispose()
            End Try
            intFilenum = FreeFile()
            ' bian3.FIL holds a Short selector. Adding one chooses the settings file, so 0 opens
            ' "datacon1.stk"; Trim removes the space Str adds.
            FileOpen(intFilenum, "d:\stk\bian3.FIL", OpenMode.Random, OpenAccess.Default, OpenShare.Shared, Len(wvar))
            FileGet(intFilenum, wvar, 1)
            FileClose(intFilenum)
            write_log("2")
            Dim xpvar As Short = wvar
            write_log(CStr(xpvar))
            intFilenum = FreeFile()
            Dim dist As ServerSettings
            FileOpen(intFilenum, "d:\stk\datacon" & Trim(Str(CInt(xpvar + 1))) & ".stk", OpenMode.Random, OpenAccess.Default, OpenShare.Default, Len(dist))
            FileGet(intFilenum, dist, 1)
            FileClose(intFilenum)
            Dim dserver As String
            Dim dip As String
            Dim xws As String
            Dim xuser As String
            ' Each stored field goes through decod_txt, which returns "error" when decoding fails.
            dserver = decod_txt(Trim(dist.xdata))
            xws = decod_txt(Trim(dist.xserver))
            dip = decod_txt(Trim(dist.IpAddress))

            Dim c As Integer
            ' Keeps the text from the backslash onward. Example: "HOST\INST" gives "\INST", which
            ' is then appended to the decoded IP to form "<ip>\INST".
            If InStr(1, Trim(xws), "\") > 0 Then

                c = InStr(1, Trim(xws), "\")
                xuser = Mid(Trim(xws), c, Len(Trim(xws)) - c + 1)

            Else
                xuser = ""

            End If
            Dim dstr As String
            dstr = Trim(dip)

            xws = dstr & xuser
            Dim scn As New ADODB.Connection
            scn.CursorLocation = ADODB.CursorLocationEnum.adUseClient
            scn.CommandTimeout = 0
            write_log(" table 1")
            xws = Trim(xws)
            ' sa_pass must run before the connection opens, because it loads xpass_net into the
            ' connection string.
            Call sa_pass()
            write_log(" table 1xx")
            ' A trailing "C" (any case) is removed from the data source. An empty xws makes
            ' Substring raise, and the outer handler catches it.
            If UCase(xws.Substring(xws.Length - 1, 1)) = "C" Then
                xws = Mid(Trim(xws), 1, Len(Trim(xws)) - 1)
            End If
            write_log(" table 2")
            Dim rs As New ADODB.Recordset
            Dim cnb As New ADODB.Connection
            Dim cnbs As New ADODB.Connection
            Dim nrs As New ADODB.Recordset
            Try
                scn.Open("Provider=SQLOLEDB.1;Password=" & xpass_net & ";Persist Security Info=True;User ID=sa;" _
                          & "Initial Catalog= " & Trim(dserver) & ";" & _
                                    "Data Source=" & Trim(xws))
                write_log("table rec 1")
                Dim rsf As New ADODB.Recordset
                Dim filename As String
                filename = Dir(todb, FileAttribute.Normal)

                ' Leaves early if the freshly created Access file is missing. No upload happens in
                ' that case.
                If filename = "" Then
                    Exit Function
                End If
                write_log("table rec sdsd ")
                cnb.CursorLocation = ADODB.CursorLocationEnum.adUseClient
                write_log("table rec sdsd2 " & scn.State)
                cnb.Open("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & todb & ";")
                write_log("table rec sdsd3 " & xtyp)
                Try

                    Dim prs As New ADODB.Recordset
                    Dim acn As New ADODB.Recordset
                    write_log("table rec xxxx ")
                    scn.Close()
                    scn.Open("Provider=SQLOLEDB.1;Password=" & xpass_net & ";Persist Security Info=True;User ID=sa;" _
                          & "Initial Catalog= " & Trim(dserver) & ";" & _
                                    "Data Source=" & Trim(xws))
                    write_log("table rec wwwww ")
                    write_log("table rec wwwwwxxxx ")
                    If scn.State = 1 Then
                        write_log("opened")
                    End If
                    write_log("table rec dddd " & prs.State)
                    prs.Open("select * from sale_rec order by date", scn)
                    write_log("table rec typ " & prs.RecordCount)
                    ' With xtyp = 2 the row copy is skipped, so sal_.mdb keeps an empty sales_tbl.
                    If xtyp = 2 Then
                        write_log("table rec typ rrtt ")
                    Else
                        write_log("table rec typ rrrrr")
                        If rs.State = 1 Then
                            rs.Close()
                        End If

                        rs.Open("select * from sales_tbl order by id", cnb, CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockOptimistic)

                        While Not prs.EOF
                            rs.AddNew()
                            Dim afld As ADODB.Field

                            For fnum2 As Integer = 0 To prs.Fields.Count - 1
                                afld = prs.Fields(fnum2)
                                ' Columns are copied by name, so every sale_rec column other than
                                ' the skipped one must exist in sales_tbl. Skipping "id" lets
                                ' AUTOINCREMENT number the rows.
                                If afld.Name <> "id" Then
                                    rs.Fields(afld.Name).Value = afld.Value
                                End If

                            Next fnum2
                            rs.Update()
                            prs.MoveNext()
                        End While
                        write_log("table rec W2 " & rs.RecordCount)
                        rs.Close()

                    End If
                    prs.Close()

                Catch ex As Exception
                    write_log("table rec typxxxxx " & Err.Description)
                End Try
                write_log("table rec xxxx ")
                If rs.State = 1 Then
                    rs.Close()
                End If
                rs.Open("select * from sales_tbl", cnb, CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockOptimistic)
                Dim v1 As String
                Dim v2 As String
                Dim v3 As String
                Dim v4 As String
                Dim v5 As String
                Dim v6 As String

                ' An empty table gets placeholder values passed through encod_txt. Its random
                ' shift makes the stored text differ on each run.
                If rs.RecordCount = 0 Then
                    write_log("table rec x1")
                    v1 = encod_txt("99999")
                    v5 = encod_txt("11111")
                    v4 = CStr(Now.Date)
                Else
                    write_log("table rec 2x")
                    ' MoveLast selects the final row in the recordset's order. val1, val5 and date
                    ' from that row fill the summary file.
                    rs.MoveFirst()
                    rs.MoveLast()
                    v1 = rs.Fields("val1").Value.ToString
                    v5 = rs.Fields("val5").Value
                    v4 = rs.Fields("date").Value
                End If
                Try
                    cnbs.CursorLocation = ADODB.CursorLocationEnum.adUseClient
                    cnbs.Open("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & todbs & ";")
                    nrs.Open("select * from sales_tbl", cnbs, CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockOptimistic)
                    nrs.AddNew()
                    nrs.Fields("val1").Value = v1
                    nrs.Fields("val5").Value = v5
                    nrs.Fields("date").Value = v4
                    nrs.Update()
                    nrs.Close()
                Catch ex As Exception
                    write_log("xx " & Err.Description)
                End Try
            Catch ex As Exception
                write_log("table rec zzzzzz " & Err.Description)
                cnb.CursorLocation = ADODB.CursorLocationEnum.adUseClient
                cnb.Open("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & todbs & ";")
                nrs.Open("select * from sales_tbl", cnb, CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockOptimistic)
                If nrs.RecordCount = 0 Then
                    nrs.AddNew()
                    nrs.Fields("val1").Value = encod_txt("99999")
                    nrs.Fields("val5").Value = encod_txt("11111")
                    nrs.Fields("date").Value = Now.Date
                    nrs.Update()
                End If
                nrs.Close()
            End Try
            If rs.State = 1 Then rs.Close()
            If cnb.State = 1 Then cnb.Close()
            If cnbs.State = 1 Then cnbs.Close()
            If scn.State = 1 Then scn.Close()
            ' The first .CDT file found in D:\stk supplies fcust and fco_code. Phone is a Double,
            ' so it is trimmed to text and converted to Integer.
            If fcust = 0 Then
                Dim Zfile As String = Dir("d:\stk\*.CDT", FileAttribute.Normal)
                Dim C_data As C_data
                write_log("form5  -- 4")
                write_log(Zfile)
                If Zfile = "" Then
                    write_log("form5  -- not f ")
                Else
                    write_log("form5  -- f ")
                    intFilenum = FreeFile()
                    FileOpen(intFilenum, "D:\stk\" & Zfile, OpenMode.Random, OpenAccess.Default, OpenShare.Shared, Len(C_data))
                    FileGet(intFilenum, C_data, 1)
                    FileClose(intFilenum)
                    fcust = CType(C_data.cust, Integer)
                    fco_code = CType(Trim(C_data.Phone), Integer)
                End If
            End If
            Dim dbsal As String
            Dim dbsals As String
            ' File names follow "sale_S_" & database & "-" & customer & "-" & code & "-" & date as
            ' yy-MM-dd & "-" & time as h-mm-tt & ".mdb". Names built on separate lines each read
            ' the clock again.
            dbsal = "sale_S_" & Trim(dserver) & "-" & Trim(Str(fcust)) & "-" & Trim(Str(fco_code)) & "-" & Format(Now.Date, "yy-MM-dd-") & TimeOfDay.ToString("h-mm-tt") & ".mdb"
            dbsals = "sale_S_" & Trim(dserver) & "-" & Trim(Str(fcust)) & "-" & Trim(Str(fco_code)) & "-" & Format(Now.Date, "yy-MM-dd-") & TimeOfDay.ToString("h-mm-tt") & ".mdb"

            vdb = My.Application.Info.DirectoryPath & "\" & dbsal
            Dim xdist_s As xdist_s
            ' intFilenum still holds a number closed earlier, so it can be reused without calling
            ' FreeFile.
            FileOpen(intFilenum, My.Application.Info.DirectoryPath & "\bian5.FIL", OpenMode.Random, OpenAccess.Default, OpenShare.Default, Len(xdist_s))
            FileGet(intFilenum, xdist_s, 1)
            FileClose(intFilenum)
            Dim xnet As String
            xnet = Trim(xdist_s.xpath)
            write_log("3333")
            Dim xstr As String
            ' The TMP folder under the path from bian5.FIL is created if missing, so the copies
            ' below have a target.
            xstr = (IIf(Right(Trim(xdist_s.xpath), 1) <> "\", Trim(xdist_s.xpath) & "\", Trim(xdist_s.xpath)) & Trim("TMP"))
            If Not System.IO.Directory.Exists(xstr) Then
                System.IO.Directory.CreateDirectory(xstr)
            End If
            Dim dbsal_o As String
            dbsal_o = "sale_" & Trim(dserver) & "-" & Trim(Str(fcust)) & "-" & Trim(Str(fco_code)) & ".mdb"
            Dim xenets As String
            xenets = IIf(Right(Trim(xdist_s.xpath), 1) <> "\", Trim(xdist_s.xpath) & "\", Trim(xdist_s.xpath)) & "TMP\" & "sale_S_" & Trim(dserver) & "-" & Trim(Str(fcust)) & "-" & Trim(Str(fco_code)) & "-" & Format(Now.Date, "yy-MM-dd-") & TimeOfDay.ToString("h-mm-tt") & ".mdb"
            xnet = IIf(Right(Trim(xdist_s.xpath), 1) <> "\", Trim(xdist_s.xpath) & "\", Trim(xdist_s.xpath)) & "TMP\" & "sale_" & Trim(dserver) & "-" & Trim(Str(fcust)) & "-" & Trim(Str(fco_code)) & "-" & Format(Now.Date, "yy-MM-dd-") & TimeOfDay.ToString("h-mm-tt") & ".mdb"
            xenets = IIf(Right(Trim(xdist_s.xpath), 1) <> "\", Trim(xdist_s.xpath) & "\", Trim(xdist_s.xpath)) & "TMP\" & "sale_S_" & Trim(dserver) & "-" & Trim(Str(fcust)) & "-" & Trim(Str(fco_code)) & "-" & Format(Now.Date, "yy-MM-dd-") & TimeOfDay.ToString("h-mm-tt") & ".mdb"
            ' Clears earlier exports from TMP. Kill raises when nothing matches the wildcard, and
            ' that is ignored.
            Try
                Kill(IIf(Right(Trim(xdist_s.xpath), 1) <> "\", Trim(xdist_s.xpath) & "\", Trim(xdist_s.xpath)) & "TMP" & "\" & "sale_*.mdb")
            Catch ex As Exception
            End Try
            Try
                Kill(IIf(Right(Trim(xdist_s.xpath), 1) <> "\", Trim(xdist_s.xpath) & "\", Trim(xdist_s.xpath)) & "TMP" & "\" & "sale_S_*.mdb")
            Catch ex As Exception

            End Try
            Try
                Kill(IIf(Right(Trim(xdist_s.xpath), 1) <> "\", Trim(xdist_s.xpath) & "\", Trim(xdist_s.xpath)) & "TMP" & "\" & "sale_*.csv")
            Catch ex As Exception

            End Try

            write_log("2")
            write_log(todb)
            write_log(xnet)
            write_log(todbs)
            write_log(xenets)
            Try
                write_log("form5  -- xx " & todb)
                write_log("form5  -- xx " & xnet)
                ' Copies the fresh full and summary files into TMP under their time-stamped names.
                ' Failures are only logged.
                FileCopy(todb, xnet)
            Catch ex As Exception
                write_log("copy   -- failed ")
            End Try
            Try
                write_log("form5  -- xx " & todbs)
                write_log("form5  -- xx " & xenets)
                FileCopy(todbs, xenets)
            Catch ex As Exception
                write_log("copy ---- failed")
            End Try
            Dim dbsalb As String
            Dim dbsbs As String
            dbsalb = "sale_" & Trim(dserver) & "-" & Trim(Str(fcust)) & "-" & Trim(Str(fco_code)) & "-" & Format(Now.Date, "yy-MM-dd-") & TimeOfDay.ToString("h-mm-tt") & ".mdb"
            dbsbs = "sale_" & Trim(dserver) & "-" & Trim(Str(fcust)) & "-" & Trim(Str(fco_code)) & "-" & Format(Now.Date, "yy-MM-dd-") & TimeOfDay.ToString("h-mm-tt") & ".mdb"
            write_log("7")
            write_log(dbsbs)
            Dim xef As String
            xef = xnet
            xws = Trim(xws)
            write_log("3")
            Dim pth As String
            Dim pth1 As String
            Dim xe_server As String
            Dim xsall As String
            Dim xsb As New System.Text.StringBuilder(256)

            Dim p As New System.Diagnostics.Process()
            xsb = New System.Text.StringBuilder(256)
            ' The short path of the TMP folder plus the file name forms the local upload path
            ' given to fast_upload2.
            GetShortPathName((IIf(Right(Trim(xdist_s.xpath), 1) <> "\", Trim(xdist_s.xpath) & "\TMP\", Trim(xdist_s.xpath) & "TMP\")), xsb, xsb.Capacity)
            xe_server = xsb.ToString()
            xe_server += dbsbs
            xsb = New System.Text.StringBuilder(256)
            GetShortPathName((IIf(Right(Trim(xdist_s.xpath), 1) <> "\", Trim(xdist_s.xpath) & "\TMP\", Trim(xdist_s.xpath) & "TMP\")), xsb, xsb.Capacity)
            xenets = xsb.ToString()
            xenets += dbsals
            pth = Environ("ProgramFiles")
            pth = IIf(Right(pth, 1) = "\", pth, pth & "\")
            xsb = New System.Text.StringBuilder(256)
            GetShortPathName(pth, xsb, xsb.Capacity)
            xsall = (xsb.ToString())
            GetShortPathName(xnet, xsb, xsb.Capacity)
            pth1 = (xsb.ToString())

            write_log("4")

            Dim cnc As New FtpSyncService
            write_log("10")
            Dim zzx As String
            write_log("222" & xe_server)
            write_log("222" & dbsalb)
            If xtyp <> 2 Then
                ' The full sales file is uploaded only when xtyp is not 2. The summary file below
                ' is always uploaded.
                zzx = fast_upload2(tmk_server & "/" & cloud_folder, xe_server, Trim(dbsalb), tmk_user, tmk_pass)
                write_log("test1 -- " & zzx)
            End If
            zzx = fast_upload2(tmk_server & "/" & cloud_folder, xenets, Trim(dbsal), tmk_user, tmk_pass)
            write_log("11")
            write_log(zzx)
            ' zzx holds the Boolean from fast_upload2 as text. Only the summary upload's result
            ' decides whether the date is recorded.
            If zzx = "True" Then
                ' Saving Now here makes the next call with xway = 0 skip the export for the rest
                ' of the day.
                Xrecv.Ydate = CStr(Now)
                FileOpen(intFilenum, My.Application.Info.DirectoryPath & "\rec_d.tmk", OpenMode.Random, OpenAccess.Default, OpenShare.Shared, Len(Xrecv))
                FilePut(intFilenum, Xrecv, 1)
                FileClose(intFilenum)

            End If
        Catch ex As Exception
            write_log(Err.Description)
            write_log("sale_table QQQQQ ")
        End Try

    End Function
    ''' <summary>
    ''' Appends msg &amp; " -- " &amp; the current time to logs\tmk_fun_Log.txt under the
    ''' application folder, creating the folder and file if needed. Only the first-write path
    ''' catches errors; it shows them in a message box.
    ''' </summary>
    Sub write_log(ByVal msg As String)
        Dim xdir As String
        Dim t As String
        xdir = My.Application.Info.DirectoryPath & "\logs"
        If System.IO.Directory.Exists(xdir) Then
        Else
            System.IO.Directory.CreateDirectory(xdir)
        End If
        t = My.Application.Info.DirectoryPath & "\logs" & "\" & "tmk_fun_Log.txt"
        Dim myStream As FileStream = Nothing
        If Not System.IO.File.Exists(t) Then

            Try
                ' The file is created and closed first so AppendText opens an existing file.
                myStream = System.IO.File.Create(t)
                myStream.Close()
                Dim s As StreamWriter = System.IO.File.AppendText(t)
                s.WriteLine(msg & " -- " & System.DateTime.Now)
                s.Close()
            Catch ex As Exception
                MsgBox(ex.Message)
            End Try
        Else
            Dim s As StreamWriter = System.IO.File.AppendText(t)
            s.WriteLine(msg & " -- " & System.DateTime.Now)
            s.Close()
        End If


    End Sub
    ''' <summary>
    ''' Fixed-length record read from the .CDT file. VBFixedString fixes each string's size so Len
    ''' gives the record length for random-access I/O. Field order and sizes must match the file
    ''' exactly.
    ''' </summary>
    Public Structure C_data
        <VBFixedString(250)> Dim mac As String
        <VBFixedString(250)> Dim HardDisk As String
        <VBFixedString(250)> Dim cpu As String
        Dim Program As Double
        Dim cust As Double
        Dim Phone As Double
        <VBFixedString(250)> Dim cname As String
        <VBFixedString(250)> Dim coname As String
        Dim ServerClients As Short
        Dim PcNumber As Short
    End Structure
    ''' <summary>
    ''' Record layout of the file sa_pass reads from the system directory. Of its fields, the code
    ''' here reads only SqlSaPassword.
    ''' </summary>
    Public Structure Nrec_
        Dim q_date As Date
        Dim StopOption As Byte
        Dim StopDate As Date
        <VBFixedString(50)> Dim data_c As String

        Dim Payment1 As Double
        Dim Payment2 As Double
        <VBFixedString(500)> Dim net_name As String
        Dim admin As Double
        <VBFixedString(250)> Dim Telephone As String
        <VBFixedString(500)> Dim cpu_m As String
        <VBFixedString(500)> Dim HardDiskModel As String
        <VBFixedString(300)> Dim model As String
        <VBFixedString(250)> Dim bios As String
        <VBFixedString(100)> Dim bios_d As String
        <VBFixedString(100)> Dim max_sp As String
        Dim host As Byte
        Dim host_d As Date
        <VBFixedString(10)> Dim comp_c As String
        <VBFixedString(4)> Dim PcNumber As String
        Dim Payment3 As Double
        Dim Payment4 As Double
        Dim Payment5 As Double
        Dim Payment6 As Double
        Dim ExtraDate1 As Date
        <VBFixedString(1000)> Dim perm As String
        <VBFixedString(100)> Dim ExtraText As String
        <VBFixedString(250)> Dim ExtraNote As String
        Dim ExtraAmount1 As Double
        Dim ExtraAmount2 As Double

        Dim ExtraAmount3 As Double

        Dim e_date As Date
        <VBFixedString(8)> Dim ExtraCode As String
        Dim ExtraAmount4 As Double
        Dim ExtraAmount5 As Double
        Dim ExtraDate2 As Date
        Dim ExtraDate3 As Date
        <VBFixedString(250)> Dim cpu As String
        <VBFixedString(250)> Dim mac As String
        Dim check_ As Double
        <VBFixedString(5)> Dim passw As String
        Dim passt As Double

        Dim ExtraValue As Double
        <VBFixedString(250)> Dim ExtraInfo1 As String
        <VBFixedString(250)> Dim ExtraInfo2 As String
        <VBFixedString(250)> Dim ExtraInfo3 As String
        Dim RetryDate As Date
        <VBFixedString(150)> Dim ExtraInfo4 As String
        <VBFixedString(150)> Dim ExtraInfo5 As String
        <VBFixedString(150)> Dim ExtraInfo6 As String
        <VBFixedString(50)> Dim xvar_n1 As String
        <VBFixedString(50)> Dim ExtraMessage As String
        Dim ExtraTotal1 As Double
        Dim ExtraTotal2 As Double
        Dim ExtraTotal3 As Double
        Dim ExtraTotal4 As Double
        Dim ExtraTotal5 As Double
        <VBFixedString(100)> Dim all_p As String
        <VBFixedString(100)> Dim TestPermission As String
        <VBFixedString(100)> Dim ProgramPermission As String
        Dim cr_date As Date
        <VBFixedString(100)> Dim SqlSaPassword As String
        <VBFixedString(500)> Dim coname As String
        <VBFixedString(50)> Dim SecretText As String
    End Structure
    ''' <summary>
    ''' One-field record holding the date stored in Update&lt;prg&gt;.TAM.
    ''' </summary>
    Public Structure my_date
        Dim xd As Date
    End Structure
    ''' <summary>
    ''' 25-character record in rec_d.tmk holding the time of the last successful upload as text.
    ''' </summary>
    Public Structure rec_date
        <VBFixedString(25)> Dim Ydate As String
    End Structure
    ''' <summary>
    ''' Takes the first character's code as a shift. It drops three characters from each end of the
    ''' trimmed text, skips the first remaining character, and subtracts the shift from the rest.
    ''' For a 10-character input, only characters 5 to 7 are decoded.
    ''' </summary>
    Function decod_txt(ByVal txt As String) As String
        Dim i As Integer
        Dim exnum As Integer

        ' Runs before the error handler is armed, so an empty txt raises to the caller instead of
        ' returning "error".
        exnum = Asc(Mid(Trim(txt), 1, 1))
        On Error GoTo l1
        Dim vint As String
        ' Input shorter than six characters makes a length negative. Mid then raises, and the
        ' function returns "error".
        vint = Mid(Trim(txt), 4, Len(Trim(txt)) - 3)
        vint = Mid(vint, 1, Len(Trim(vint)) - 3)
        For i = 2 To Len(Trim(vint))
            ' A result below code 0 makes Chr raise, which also returns "error".
            decod_txt += Chr(Asc(Mid(vint, i, 1)) - exnum)

        Next
        Exit Function
l1:     decod_txt = "error"
    End Function
    ''' <summary>
    ''' Reads the selector from D:\stk\bian3.FIL, builds the system directory &amp; DllNameSeparator
    ''' &amp; three-digit (selector + 1) &amp; ".dll", and reads its first Nrec_ record to set
    ''' xpass_net. When the file is missing or unreadable, xpass_net keeps its previous value and
    ''' only a log line is written.
    ''' </summary>
    Sub sa_pass()
        Dim int1 As Integer
        Dim yes_pass As Short
        Dim fns As String
        int1 = FreeFile()
        FileOpen(int1, "d:\stk\bian3.FIL", OpenMode.Random, OpenAccess.Default, OpenShare.Shared, Len(yes_pass))
        FileGet(int1, yes_pass, 1)
        FileClose(int1)
        Dim nrec As Nrec_
        SysdirN = get_sys_dir()
        Dim xday As Short = yes_pass
        Dim fnt As String = SysdirN
        ' Right keeps three digits, so 4 gives "005" and 999 gives "000".
        Dim fns1 As String = Right("000" + Trim(Str(xday + 1)), 3)
        fns = Trim(fnt) & DllNameSeparator & fns1 & ".dll"
        Dim filename As String
        filename = Dir(fns, FileAttribute.Normal)
        ' The path is logged only after passing through encod_txt.
        write_log(encod_txt("sa -- " & fns))
        If filename = "" Then
            write_log("sa -- not found ")
        Else
            Try
                write_log("sa -- found ")
                int1 = FreeFile()
                write_log("sa -- found " & encod_txt(fns))
                FileOpen(int1, fns, OpenMode.Random, OpenAccess.Default, OpenShare.Shared, Len(nrec))
                FileGet(int1, nrec, 1)
                FileClose(int1)

                xpass_net = Trim(nrec.SqlSaPassword)

            Catch ex As Exception
                write_log("sa -- incorrect sec ")
            End Try
        End If
    End Sub
    ''' <summary>
    ''' Returns the Windows directory plus "\sysWOW64\" when "C:\Program Files (x86)" exists,
    ''' otherwise plus "\system32\". The result always ends with a backslash, ready for a file name
    ''' to be appended.
    ''' </summary>
    Function get_sys_dir() As String
        Dim Folder As String
        Dim xnfo As New Microsoft.VisualBasic.Devices.ComputerInfo()
        Dim msw As New StringBuilder(255) ' Make a string to load stuff into
        GetWindowsDirectory(msw, msw.Capacity)
        Dim str As String
        str = msw.ToString
        Dim str2 As String
        str2 = xnfo.OSPlatform
        If Directory.Exists("C:\Program Files (x86)") Then
            get_sys_dir = str & "\sysWOW64\"
        Else
            get_sys_dir = str & "\system32\"
        End If
    End Function
    ''' <summary>
    ''' Picks a random shift from 5 to 15, because Int(11 * Rnd() + 5) with Rnd in [0, 1) spans 5 to
    ''' 15. It writes that shift as the first character, then each character of the trimmed text
    ''' with its code raised by the shift. Example: shift 7 turns code 65 into 72, and a
    ''' two-character input gives three characters.
    ''' </summary>
    Function encod_txt(ByVal txt As String) As String
        Dim i As Integer
        ' Randomize reseeds from the system timer on each call, so repeated calls give different
        ' shifts.
        Randomize()
        Dim exnum As Integer
        exnum = Math.Abs(Int((11 * Rnd()) + 5))
        encod_txt = Chr(exnum)

        For i = 1 To Len(Trim(txt))
            encod_txt += Chr(Asc(Mid(Trim(txt), i, 1)) + exnum)

        Next
        encod_txt = encod_txt
    End Function
    ''' <summary>
    ''' 255-character record from bian5.FIL holding the base folder under which sale_table2 creates
    ''' TMP.
    ''' </summary>
    Public Structure xdist_s
        <VBFixedString(255)> Dim xpath As String
    End Structure
    ''' <summary>
    ''' Result shape filled locally in chk_act.
    ''' </summary>
    Public Structure SecurityReturn
        <VBFixedString(250)> Dim perm As String
        Dim IsActivated As Boolean
        Dim passw As String
    End Structure
    ''' <summary>
    ''' Fixed-length record read from datacon&lt;n&gt;.stk. Each field holds encoded text that
    ''' sale_table2 passes through decod_txt.
    ''' </summary>
    Public Structure ServerSettings
        <VBFixedString(50)> Dim xserver As String
        <VBFixedString(50)> Dim xdata As String
        <VBFixedString(100)> Dim IpAddress As String
    End Structure
End Class
