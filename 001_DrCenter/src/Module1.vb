' Holds the shared state of a clinic desktop application (database connections, printer, user and
' permission fields) and the helpers its forms call. Permission strings are read one character at
' a time by xalow, get_perm and get_cat_perm, and set_menu applies them to the main window's menus
' and toolbar. del_reserv cancels a reservation by posting a reversing payment and appending to
' res_log through writ_res_log, and calc_shift nets one cash drawer's movements over a time
' window. chang_ fills sys_sec with generated rows and stamps one row whose position comes from
' today's date, and chk_cccc later recomputes that position from the stored date and ends the
' process on a mismatch. The database helpers need db open before they are called, and set_menu
' needs xperm loaded first.
Imports System.Runtime.InteropServices
Imports system.Globalization
Imports System.IO
Imports FtpSyncTools
Module Module1

    ''' <summary>
    ''' Opened on first use by writ_res_log and then left open, so later log rows are appended
    ''' through the same recordset on the connection db had at that moment.
    ''' </summary>
    Public res_log As New ADODB.Recordset
    ''' <summary>
    ''' In VB.NET every name in a comma list takes the type of the following As, so both names here
    ''' are ADODB connections; db is the connection all queries in this module run on.
    ''' </summary>
    Public db, db2 As ADODB.Connection
    Public cnn As SqlClient.SqlConnection
    Public xsqldata As String
    Public xip As String
    Public xsqlserver As String
    Public xar_en As Short
    Public xD_port As String
    Public xR_printer As String
    Public xC_printer As String
    ''' <summary>
    ''' set_menu also passes this value, 11, as a permission position.
    ''' </summary>
    Public Const WM_SETREDRAW = &HB
    Public cD_cOde As String
    Public Ypc_cOde As Int32, Yc_cOde As Int32, sys_counter As Int32, stp_counter As Int32, up_data_counter As Int32
    Public ch_cOde As Int32, xxss As FtpSyncService.SecurityReturn
    ''' <summary>
    ''' All four amounts are Double and the three names after them are String, by the same
    ''' comma-list rule; xperm is the permission string that get_perm indexes and set_menu applies.
    ''' </summary>
    Public YD_pAy1, YD_pAy2, YD_pAy3, YD_pAy4 As Double, xperm, xpass_net, MachineName As String
    Public zs_m As String, z_m As String, z_h As String, z_c As String, z_t As String
    Public xp_v As Int64
    Public ygo As Boolean
    Public cr_upt, weX As String
    Public Tprg_ As String
    Public ZApass As String
    Public qag_1, qag_2, qag_3, qag_4, qag_5 As Double
    Public no_date As Date
    Public la_date As Date
    Public qver As Int32
    Public C_ver As Int32
    Public xnet_pass As String
    Public cO_Counter As Int32
    Public RR_co_n As String
    Public RR_adm As Int32
    ''' <summary>
    ''' chk_windows treats xdd4 as the last day on which a numbered server user name may pass.
    ''' </summary>
    Public xdd1, xdd2, xdd3, xdd4 As Date
    ''' <summary>
    ''' chk_windows reads the fourth character of xc_c as how many numbered server user names are
    ''' allowed; if the string is shorter than 4, no numbered name passes.
    ''' </summary>
    Public xc_c As String
    Public pub_xlist_b As Int32
    Public pub_xlis_srt_show As Int32
    Public pub_def_dr As Int32
    Public pub_xr_prn As Int32
    Public xapp As String
    Public xgenpass As String
    Public xt_s_ok As Int32
    ''' <summary>
    ''' Set by cash_scr: xok 1 when the cash dialog was left without OK (the save stops), 0 on OK, and
    ''' zpay the amount the patient handed over.
    ''' </summary>
    Public xok As Int32, zpay As Single
    Public xuser As String
    Public xSt_name As String
    Public xSt_addr As String
    Public xSt_tel As String
    <VBFixedString(250)> Public xuser_perm As String
    ''' <summary>
    ''' Written into the user_ column of every payment row from del_reserv and every res_log row
    ''' from writ_res_log.
    ''' </summary>
    Public xuser_code As Short
    Public xdrive As Int32
    Public yWdr_code As Int32
    Public xserv_net As Int32
    ''' <summary>
    ''' Eight hex digits of a layout id plus the terminating null, which is why SetKbLayout compares
    ''' against the id with Chr(0) appended.
    ''' </summary>
    Public Const KL_NAMELENGTH = 9
    Public Const KLF_ACTIVATE = 1
    ''' <summary>
    ''' The A alias and the ANSI Declare marshal the printer name as an ANSI string.
    ''' </summary>
    Public Declare Function SetDefaultPrinter Lib "winspool.drv" Alias "SetDefaultPrinterA" (ByVal pszPrinter As String) As Boolean
    Public Declare Auto Function SendMessage Lib "user32.dll" _
    Alias "SendMessage" ( _
    ByVal hWnd As IntPtr, _
    ByVal Msg As UInteger, _
    ByVal wParam As IntPtr, _
    ByVal lParam As IntPtr) As IntPtr
    Public Const ex_prt = "CHANGE_ME"
    ''' <summary>
    ''' chk_mac uses this to keep an adapter disabled for five seconds before enabling it again.
    ''' </summary>
    Public Declare Sub Sleep Lib "kernel32" (ByVal milliseconds As Integer)
    Public ts_prt, zymac As String
    Public Const LOCALE_SSHORTDATE As Short = &H1F
    ''' <summary>
    ''' Eight-digit keyboard layout ids in the form SetKbLayout expects.
    ''' </summary>
    Public Const LANG_NL_STD = "00000413" ' Dutch Standard	
    Public Const LANG_EN_US = "00000409" ' English (United States)
    Public Const LANG_DU_STD = "00000407" ' Deutsche Standard
    Public Const LANG_FR_STD = "0000040C" ' French Standard
    Public Const Arabic = "00000401" ' Arabic
    Public Declare Function GetSystemDefaultLCID Lib "kernel32" () As Int32
    ''' <summary>
    ''' These ANSI Declare functions take and return strings in the system ANSI code page.
    ''' </summary>
    Public Declare Function SetLocaleInfo Lib "kernel32" Alias "SetLocaleInfoA" (ByVal Locale As Int32, ByVal LCType As Int32, ByVal lpLCData As String) As Boolean
    Public Declare Function GetKeyboardLayoutName Lib "user32" Alias "GetKeyboardLayoutNameA" (ByVal pwszKLID As String) As Int32
    Public Declare Function LoadKeyboardLayout Lib "user32" Alias "LoadKeyboardLayoutA" (ByVal pwszKLID As String, ByVal flags As Int32) As Int32

    Public Function SetKbLayout(ByVal strLocaleId As String) As Boolean
        '//////////////////////////////////////////////////////////////////////
        ' Must pass in 8-digit localization code value as string.
        ' Tests to see if locale is already loaded. If yes, returns True.
        ' If no, tries to load locale. If successful in loading, returns True.
        ' If cannot load for some reason (not installed, etc.), returns False.
        '//////////////////////////////////////////////////////////////////////
        Dim strBuf As String
        Dim lngReturn As Int32

        ' Any failing call below falls through to the next line, so the function returns whatever
        ' was last assigned to SetKbLayout, starting from False.
        On Error Resume Next
        ' Defaults to False.
        SetKbLayout = False

        ' Set up buffer to receive locale id.
        strBuf = New String(Chr(0), KL_NAMELENGTH)

        ' First, let's see if the requested locale is already loaded.
        lngReturn = GetKeyboardLayoutName(strBuf)
        ' The buffer holds eight characters and a null, so "00000409" matches only as "00000409"
        ' followed by Chr(0).
        If strBuf = strLocaleId & Chr(0) Then
            ' Yes, we're there already.
            SetKbLayout = True
            Exit Function
        End If

        ' No, not there, so let's try to load it
        ' and make it the default for the process.

        'Reset buffer.
        strBuf = New String(Chr(0), KL_NAMELENGTH)

        ' KLF_ACTIVATE asks Windows to load the layout and also make it the active one, so the
        ' second read below can see the change.
        lngReturn = LoadKeyboardLayout(strLocaleId & Chr(0), KLF_ACTIVATE)

        ' If we're unable to load it, then we just return current setting.
        If IsDBNull(lngReturn) Then
            Exit Function
        End If

        ' Did we successfully load it?
        strBuf = New String(Chr(0), KL_NAMELENGTH)

        ' Reads the active layout again to confirm the load took effect instead of trusting the
        ' return value.
        lngReturn = GetKeyboardLayoutName(strBuf)
        ' Again, is the current locale the one we just 
        ' tried to load?
        If strBuf = strLocaleId & Chr(0) Then
            ' Yes, so we're here. 
            SetKbLayout = True
        Else
            ' No, we couldn't load it.
            SetKbLayout = False
        End If

    End Function

    ''' <summary>
    ''' The fixed widths give each record a constant length for FileGet/FilePut random access;
    ''' changing a width changes the record length and misreads files already written.
    ''' </summary>
    Public Structure print_p
        <VBFixedString(150)> Public r_printer As String
        <VBFixedString(50)> Public xport As String
        <VBFixedString(150)> Public c_printer As String
    End Structure

    Public Structure ztype
        <VBFixedString(50)> Public xserver As String
        <VBFixedString(50)> Public xdata As String
        <VBFixedString(100)> Public xip As String
    End Structure
    Public Structure xtype
        <VBFixedString(100)> Public xpath As String
    End Structure
    Public Structure xdist_s
        <VBFixedString(255)> Public xpath As String
    End Structure
    Public Structure ver_no
        <VBFixedString(50)> Public xver As String
    End Structure
    ''' <summary>
    ''' Holds one Double, an 8-byte record when read or written with random-access file calls.
    ''' </summary>
    Public Structure p_r
        Dim ss As Double
    End Structure
    ''' <summary>
    ''' True only when the character at 1-based position xno is "1". For example xalow("0101", 2) is
    ''' True and xalow("0101", 3) is False; a position past the end gives "" and so False.
    ''' </summary>
    Public Function xalow(ByVal xper_str As String, ByVal xno As Int32) As Boolean
        If Mid(xper_str, xno, 1) = "1" Then
            xalow = True
        Else
            xalow = False
        End If
    End Function
    ''' <summary>
    ''' Appends one line, the message plus " -- " plus the current time in the machine's culture, to
    ''' logs\drc_Log.txt under the program folder, creating the folder and file when missing.
    ''' </summary>
    Public Sub write_log(ByVal msg As String)
        Dim fp As FileStream = Nothing
        Dim Path As String = My.Application.Info.DirectoryPath & "\logs"
        If (System.IO.Directory.Exists(Path)) Then

        Else
            System.IO.Directory.CreateDirectory(Path)
        End If
        Path = My.Application.Info.DirectoryPath & "\logs\drc_Log.txt"
        Dim sw As StreamWriter
        ' Only the first write, which creates the file, is wrapped: a failure there shows a
        ' message box, while a failure when appending to an existing file raises to the caller.
        If (Not System.IO.File.Exists(Path)) Then
            Try
                ' Creating the file.
                fp = System.IO.File.Create(Path)
                fp.Close()
                sw = File.AppendText(Path)
                sw.WriteLine(msg + " -- " + System.DateTime.Now)
                sw.Close()
            Catch ex As Exception
                MsgBox(ex.Message)
            End Try
        Else
            ' Opening the file.
            sw = File.AppendText(Path)
            ' Writing text to the file.
            sw.WriteLine(msg + " -- " + System.DateTime.Now)
            ' Closing the file.
            sw.Close()
        End If

    End Sub
    ''' <summary>
    ''' Cancels the reservation on the selected row of reser1.Dg3 (cell 0 the serial, cell 4 the
    ''' status text, cell 5 the note) by posting a payment that reverses everything paid on it,
    ''' marking test_data stat 2, logging the cancel and refreshing the grid.
    ''' </summary>
    Public Sub del_reserv()
        Dim rs, rs1 As ADODB.Recordset
        Dim xid As Long
        Dim xserial As Int64
        Dim xtot As Single
        Dim xx As Int32
        Dim res As Integer = MsgBox("هل تريد إلغاء هذا الحجز؟", MsgBoxStyle.YesNo + MsgBoxStyle.Critical, xapp)
        If res = MsgBoxResult.No Then
            Exit Sub
        End If
        xserial = CLng(reser1.Dg3.Rows(reser1.Dg3.SelectedCells(0).RowIndex).Cells(0).Value.ToString())

        ' A row whose status already reads as cancelled stops here, before any money is posted.
        If reser1.Dg3.Rows(reser1.Dg3.SelectedCells(0).RowIndex).Cells(4).Value.ToString() = "إلغاء" Then
            MsgBox("تم إلغاء هذا الكشف من قبل", MsgBoxStyle.OkOnly, xapp)
            Exit Sub
        End If
        rs = New ADODB.Recordset
        rs1 = New ADODB.Recordset
        ' Total of all payment rows for this serial; it becomes the amount of the reversing row,
        ' which calc_shift subtracts because type is 1.
        rs1.Open("select sum(aml) as xtot from payment where  an_serial = " & xserial, db)
        ' Format to "0.00" rounds to two decimals before the value goes back into the Single, e.g.
        ' 150.5 becomes "150.50" and then 150.5; no payments gives 0.
        xtot = Format(IIf(IsDBNull(rs1.Fields("xtot").Value), 0, rs1.Fields("xtot").Value), "0.00")
        rs1.Close()
        ' Opened before the payment insert because the new payment copies pcode from this
        ' test_data row and the row is updated after it.
        rs1.Open("select * from test_data where serial = " & xserial, db, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic)
        rs.Open("Select max(id) as lcode from payment ", db)
        If rs.RecordCount = 0 Then
            xid = 1
        Else
            ' The aggregate returns one row even for an empty table, with a null maximum, so the
            ' null check gives id 1 there; otherwise the next id is max plus one, e.g. 41 gives
            ' 42.
            xid = IIf(IsDBNull(rs.Fields("lcode").Value), 0, rs.Fields("lcode").Value) + 1
        End If
        rs.Close()
        Dim x_cash As cash_t
        xx = FreeFile()
        ' cash_def.stk is a random-access file of cash_t records; record 1 names the drawer the
        ' reversal is charged to, and a failed read leaves drawer 0.
        FileOpen(xx, My.Application.Info.DirectoryPath & "\cash_def.stk", OpenMode.Random, , , Len(x_cash))
        Try
            FileGet(xx, x_cash, 1)
        Catch
            x_cash.xcash = 0
        End Try
        FileClose(xx)

        rs.Open("Select * from payment ", db, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic)
        rs.AddNew()
        rs.Fields("an_serial").Value = xserial
        rs.Fields("pay_t").Value = 0
        rs.Fields("ccode").Value = x_cash.xcash
        rs.Fields("pcode").Value = rs1.Fields("pcode").Value
        rs.Fields("id").Value = xid
        rs.Fields("aml").Value = xtot
        rs.Fields("p_date").Value = Now
        rs.Fields("type").Value = 1
        rs.Fields("cat").Value = 2
        rs.Fields("time_").Value = Format(Now, "HH:mm")
        rs.Fields("user_").Value = xuser_code
        rs.Fields("note").Value = reser1.Dg3.Rows(reser1.Dg3.SelectedCells(0).RowIndex).Cells(5).Value.ToString()
        rs.Update()
        rs.Close()
        rs1.Fields("stat").Value = 2
        rs1.Update()
        ' The paid figure logged is price plus tot_serv, each taken as 0 when null.
        writ_res_log(rs1.Fields("serial").Value, rs1.Fields("pcode").Value, rs1.Fields("drcode").Value, "إلغاء ", rs1.Fields("r_type").Value, rs1.Fields("stat").Value, rs1.Fields("price").Value, IIf(IsDBNull(rs1.Fields("price").Value), 0, rs1.Fields("price").Value) + IIf(IsDBNull(rs1.Fields("tot_serv").Value), 0, rs1.Fields("tot_serv").Value), x_cash.xcash)
        rs1.Close()
        ' Reloads the reservation grid so the cancelled status shows.
        reser1.put_data()

    End Sub
    ''' <summary>
    ''' Returns the drawer's net cash over the window: receipts (type 0 or null) minus refunds (type
    ''' 1), minus stcode 1 daily expenses, minus transfers out (cash_nf), plus transfers in
    ''' (cash_nt). For example 1000 in, 150 refunded, 200 spent, 100 sent out and 50 received gives
    ''' 600.
    ''' </summary>
    Public Function calc_shift(ByVal xcash_n As Int32, ByVal xscode As Int32, ByVal xs_date As Date, ByVal xe_date As Date) As Double
        ' The dates are the parameters of the queries below, so the database reads them the same
        ' in any culture.
        Dim cmd As New ADODB.Command
        cmd.ActiveConnection = db
        ' The two parameters are appended once and reused by all five queries; each query text
        ' must keep exactly two ? placeholders, start then end, in that order.
        cmd.Parameters.Append(cmd.CreateParameter("s_d", ADODB.DataTypeEnum.adDBTimeStamp, ADODB.ParameterDirectionEnum.adParamInput, 0, xs_date))
        cmd.Parameters.Append(cmd.CreateParameter("e_d", ADODB.DataTypeEnum.adDBTimeStamp, ADODB.ParameterDirectionEnum.adParamInput, 0, xe_date))
        Dim rs As ADODB.Recordset, xcr As Single
        rs = New ADODB.Recordset
        xcr = 0

        ' Each window is open at the start and closed at the end (start < date <= end), so a
        ' movement on the boundary between two consecutive shifts is counted in only one of them.
        cmd.CommandText = "select sum(aml) as cr from payment where isnull(type,0) = 0 and ccode =" & xcash_n & " and (P_date > ? and P_date <= ?) " : rs.Open(cmd)
        xcr = xcr + IIf(IsDBNull(rs.Fields("cr").Value), 0, rs.Fields("cr").Value)

        rs.Close()
        cmd.CommandText = "select sum(aml) as db from payment where isnull(type,0) = 1 and ccode =" & xcash_n & " and (P_date > ? and P_date <= ?) " : rs.Open(cmd)
        xcr = xcr - IIf(IsDBNull(rs.Fields("db").Value), 0, rs.Fields("db").Value)

        rs.Close()
        cmd.CommandText = " select sum(value) as xs from dailyexp where (expdate > ? and expdate <= ?) " & " And stcode = 1 and cash_n = " & xcash_n : rs.Open(cmd)
        xcr = xcr - IIf(IsDBNull(rs.Fields("xs").Value), 0, rs.Fields("xs").Value)
        rs.Close()
        cmd.CommandText = "SELECT Sum(cach_t.caml) AS xs From cach_t WHERE  (cdate > ? and cdate <= ?) and cach_t.cash_nf = " & xcash_n : rs.Open(cmd)
        ' Transfer sums are rounded to two decimals through Format before being applied.
        xcr = xcr - Format(IIf(IsDBNull(rs.Fields("xs").Value), 0, rs.Fields("xs").Value), "0.00")

        rs.Close()
        cmd.CommandText = "SELECT Sum(cach_t.caml) AS xs From cach_t WHERE (cdate > ? and cdate <= ?)  and cach_t.cash_nt = " & xcash_n : rs.Open(cmd)
        xcr = xcr + Format(IIf(IsDBNull(rs.Fields("xs").Value), 0, rs.Fields("xs").Value), "0.00")

        rs.Close()

        rs = Nothing

        ' The total is accumulated in a Single and widened to Double only here.
        calc_shift = xcr
    End Function
    ''' <summary>
    ''' Appends one res_log row stamped with the current time and xuser_code; the caller supplies
    ''' the serial, patient, doctor, note, type codes, price, paid amount and drawer.
    ''' </summary>
    Public Sub writ_res_log(ByVal xserial As Int64, ByVal xpcode As Int32, ByVal xdrcode As Int32, ByVal xnote As String, ByVal xrtype As Int32, ByVal xtyp As Int32, ByVal xprs As Single, ByVal xpay As Single, ByVal xcash As String)
        ' State 0 means closed, so the recordset is opened only on the first call and reused
        ' afterwards.
        If res_log.State = 0 Then
            res_log.Open("select * from res_log ", db, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic)
        End If
        res_log.AddNew()
        res_log.Fields("serial").Value = xserial
        res_log.Fields("date").Value = Now
        res_log.Fields("pcode").Value = xpcode
        res_log.Fields("drcode").Value = xdrcode
        res_log.Fields("note").Value = xnote
        res_log.Fields("rtype").Value = xrtype
        res_log.Fields("type").Value = xtyp
        res_log.Fields("price").Value = xprs
        res_log.Fields("user_").Value = xuser_code
        res_log.Fields("payed").Value = xpay
        res_log.Fields("cash_n").Value = xcash

        res_log.Update()
    End Sub
    ''' <summary>
    ''' Walks the network adapter class subkeys 0000 to 0040; for any adapter with a NetworkAddress
    ''' or MAC override, clears the value and restarts that adapter so it goes back to its built-in
    ''' address.
    ''' </summary>
    Public Sub chk_mac()
        Dim xx As String, XT As Int32
        For XT = 0 To 40
            xx = "0000" & Trim(Str(XT))
            ' Pads the loop counter to four digits, e.g. 7 becomes "0007", to match the registry
            ' subkey names.
            xx = Microsoft.VisualBasic.Right(xx, 4)

            ' GetValue gives Nothing when the subkey or value is absent, and Nothing compares
            ' equal to "" in VB, so adapters without an override are skipped.
            If My.Computer.Registry.GetValue("HKEY_LOCAL_MACHINE\SYSTEM\CurrentControlSet\Control\Class\{4D36E972-E325-11CE-BFC1-08002BE10318}\" & xx, "NetworkAddress", Nothing) = "" Then
            Else
                My.Computer.Registry.SetValue("HKEY_LOCAL_MACHINE\SYSTEM\CurrentControlSet\Control\Class\{4D36E972-E325-11CE-BFC1-08002BE10318}\" & xx, "NetworkAddress", "")
                ' Pause the current thread long enough for the NIC to realize that the network cable is still connected.
                SetNetworkCardStatus(CInt(xx), False)
                Sleep(5000) 'Sleep for 5 seconds
                SetNetworkCardStatus(CInt(xx), True)

            End If
            If My.Computer.Registry.GetValue("HKEY_LOCAL_MACHINE\SYSTEM\CurrentControlSet\Control\Class\{4D36E972-E325-11CE-BFC1-08002BE10318}\" & xx, "MAC", Nothing) = "" Then
            Else
                My.Computer.Registry.SetValue("HKEY_LOCAL_MACHINE\SYSTEM\CurrentControlSet\Control\Class\{4D36E972-E325-11CE-BFC1-08002BE10318}\" & xx, "MAC", "")
                SetNetworkCardStatus(CInt(xx), False)
                SetNetworkCardStatus(CInt(xx), True)

            End If

        Next XT
    End Sub
    ''' <summary>
    ''' Calls the WMI Enable or Disable method on the adapter with the given DeviceID; the method's
    ''' result is not inspected and a ManagementException is swallowed, so a failure is silent.
    ''' </summary>
    Private Sub SetNetworkCardStatus(ByVal nicId As Int32, ByVal enabled As Boolean)
        Try

            ' Create a ManagementObject using a WMI query based on the specified NIC
            Dim currentNIC = New System.Management.ManagementObject("root\CIMV2", String.Format("Win32_NetworkAdapter.DeviceID='{0}'", nicId.ToString()), Nothing)

            Dim enableDisableMethod As String = IIf(enabled, "enable", "disable")

            ' Use InvokeMethod to execute the method and get the return.
            Dim result As System.Management.ManagementBaseObject = currentNIC.InvokeMethod(enableDisableMethod, Nothing, Nothing)
        Catch nex As System.Management.ManagementException

        End Try
    End Sub
    ''' <summary>
    ''' Builds a nine-digit code from the current month, day and hour. Each field becomes a prefix
    ''' digit plus the two-digit sum of its digits; the prefix starts at 1 on an even hour and 2 on
    ''' an odd one and rises by one per field. At 14:00 on 25 March the result is "203" &amp; "307"
    ''' &amp; "405".
    ''' </summary>
    Public Function chk_pass_old() As String
        Dim yy, xx As Int32
        Dim yy1, yy2, yy3, yy4, yy5 As String
        '/////////////////////
        xx = Hour(Now)
        ' Hour parity sets the starting prefix digit; the year group takes it, so month, day and
        ' hour get the next three.
        Select Case xx Mod 2
            Case 0
                yy = 1
            Case Else
                yy = 2
        End Select
        '/////////////////////////////
        xx = Year(Now)
        yy1 = Microsoft.VisualBasic.Right(("00" & Microsoft.VisualBasic.Right(Trim(Str(xx)), 2)), 2)
        xx = Mid(Microsoft.VisualBasic.Right(Trim(Str(yy1)), 2), 1, 1)
        xx = xx + (Mid(Microsoft.VisualBasic.Right(Trim(Str(yy1)), 2), 2, 1))
        yy1 = Trim(Str(yy)) & Microsoft.VisualBasic.Right("00" & Trim(Str(xx)), 2)
        yy = yy + 1
        '/////////////////////////////////////////////
        xx = Microsoft.VisualBasic.Right(("00" & Trim(Str(Month(Now)))), 2)
        yy2 = Microsoft.VisualBasic.Right(("00" & Trim(Str(xx))), 2)
        xx = Mid(Trim(yy2), 1, 1)
        xx = xx + (Mid(Trim(yy2), 2, 1))
        yy2 = Trim(Str(yy)) & Microsoft.VisualBasic.Right("00" & Trim(Str(xx)), 2)
        yy = yy + 1
        '/////////////////////////////////////////////
        xx = Microsoft.VisualBasic.Right(("00" & Trim(Str(Now.Day))), 2)
        yy3 = Microsoft.VisualBasic.Right(("00" & Trim(Str(xx))), 2)
        xx = Mid(Trim(yy3), 1, 1)
        xx = xx + (Mid(Trim(yy3), 2, 1))
        yy3 = Trim(Str(yy)) & Microsoft.VisualBasic.Right("00" & Trim(Str(xx)), 2)
        yy = yy + 1
        '/////////////////////////////////////////////
        xx = Microsoft.VisualBasic.Right(("00" & Trim(Str(Hour(Now)))), 2)
        yy4 = Microsoft.VisualBasic.Right(("00" & Trim(Str(xx))), 2)
        xx = Mid(Trim(yy4), 1, 1)
        xx = xx + (Mid(Trim(yy4), 2, 1))
        yy4 = Trim(Str(yy)) & Microsoft.VisualBasic.Right("00" & Trim(Str(xx)), 2)
        yy = yy + 1
        '/////////////////////////////////////////////
        xx = Microsoft.VisualBasic.Right(("00" & Trim(Str(Minute(Now)))), 2)
        yy5 = Microsoft.VisualBasic.Right(("00" & Trim(Str(xx))), 2)
        xx = Mid(Trim(yy5), 1, 1)
        xx = xx + (Mid(Trim(yy5), 2, 1))
        yy5 = Trim(Str(yy)) & Microsoft.VisualBasic.Right("00" & Trim(Str(xx)), 2)
        yy = yy + 1
        '/////////////////////////////////////////////
        '/////////////////////////////////////////////
        chk_pass_old = yy2 & yy3 & yy4


    End Function
    ''' <summary>
    ''' Same nine-digit code as chk_pass_old, then shifted by the year according to day and hour
    ''' parity: odd day and odd hour subtract twice the year, odd day and even hour subtract it
    ''' once, even day and odd hour add it once, even day and even hour add it twice.
    ''' </summary>
    Public Function chk_pass() As String
        Dim yy, xx As Int32
        Dim yy1, yy2, yy3, yy4, yy5 As String
        Dim yycc As Int64
        '/////////////////////
        xx = Now.Day
        Dim xx1, xx2 As Int32
        ' xx1 is 2 on an even day and 1 on an odd day; xx2 below is 2 on an even hour and 1 on an
        ' odd hour.
        Select Case xx Mod 2
            Case 0
                xx1 = 2
            Case Else
                xx1 = 1
        End Select
        xx = Hour(Now)
        Select Case xx Mod 2
            Case 0
                yy = 1
                xx2 = 2
            Case Else
                yy = 2
                xx2 = 1
        End Select
        '/////////////////////////////
        xx = Year(Now)
        yy1 = Microsoft.VisualBasic.Right(("00" & Microsoft.VisualBasic.Right(Trim(Str(xx)), 2)), 2)
        xx = Mid(Microsoft.VisualBasic.Right(Trim(Str(yy1)), 2), 1, 1)
        xx = xx + (Mid(Microsoft.VisualBasic.Right(Trim(Str(yy1)), 2), 2, 1))
        yy1 = Trim(Str(yy)) & Microsoft.VisualBasic.Right("00" & Trim(Str(xx)), 2)
        yy = yy + 1
        '/////////////////////////////////////////////
        xx = Microsoft.VisualBasic.Right(("00" & Trim(Str(Month(Now)))), 2)
        yy2 = Microsoft.VisualBasic.Right(("00" & Trim(Str(xx))), 2)
        xx = Mid(Trim(yy2), 1, 1)
        xx = xx + (Mid(Trim(yy2), 2, 1))
        yy2 = Trim(Str(yy)) & Microsoft.VisualBasic.Right("00" & Trim(Str(xx)), 2)
        yy = yy + 1
        '/////////////////////////////////////////////
        xx = Microsoft.VisualBasic.Right(("00" & Trim(Str(Now.Day))), 2)
        yy3 = Microsoft.VisualBasic.Right(("00" & Trim(Str(xx))), 2)
        xx = Mid(Trim(yy3), 1, 1)
        xx = xx + (Mid(Trim(yy3), 2, 1))
        yy3 = Trim(Str(yy)) & Microsoft.VisualBasic.Right("00" & Trim(Str(xx)), 2)
        yy = yy + 1
        '/////////////////////////////////////////////
        xx = Microsoft.VisualBasic.Right(("00" & Trim(Str(Hour(Now)))), 2)
        yy4 = Microsoft.VisualBasic.Right(("00" & Trim(Str(xx))), 2)
        xx = Mid(Trim(yy4), 1, 1)
        xx = xx + (Mid(Trim(yy4), 2, 1))
        yy4 = Trim(Str(yy)) & Microsoft.VisualBasic.Right("00" & Trim(Str(xx)), 2)
        yy = yy + 1
        '/////////////////////////////////////////////
        xx = Microsoft.VisualBasic.Right(("00" & Trim(Str(Minute(Now)))), 2)
        yy5 = Microsoft.VisualBasic.Right(("00" & Trim(Str(xx))), 2)
        xx = Mid(Trim(yy5), 1, 1)
        xx = xx + (Mid(Trim(yy5), 2, 1))
        yy5 = Trim(Str(yy)) & Microsoft.VisualBasic.Right("00" & Trim(Str(xx)), 2)
        yy = yy + 1
        '/////////////////////////////////////////////
        '/////////////////////////////////////////////
        Dim yys As String
        ' Worked case: 25 March 2024 at 14:00 gives "203307405"; the day is odd and the hour even,
        ' so 2024 is subtracted once and the result is "203305381".
        yys = yy2 & yy3 & yy4
        If xx1 = 1 And xx2 = 1 Then
            yycc = Val(yys) - Now.Year - Now.Year
        ElseIf xx1 = 1 And xx2 = 2 Then
            yycc = Val(yys) - Now.Year
        ElseIf xx1 = 2 And xx2 = 1 Then
            yycc = Val(yys) + Now.Year
        ElseIf xx1 = 2 And xx2 = 2 Then
            yycc = Val(yys) + Now.Year + Now.Year
        End If
        Return Trim(Str(yycc))
    End Function
    ''' <summary>
    ''' Picks a random shift from 5 to 15, writes it as the first character, then shifts every
    ''' character of the trimmed text up by it, e.g. shift 7 turns "12" into Chr(7) &amp; "89". The
    ''' same text encodes differently on each call; dcode_2 reverses it.
    ''' </summary>
    Public Function encod_txt(ByVal txt As String) As String
        Randomize()
        Dim yy1, yy3 As Int32, yy2, yy4 As String
        yy1 = Val(Int(11 * Rnd()) + 5)
        yy4 = Chr(yy1)
        For yy3 = 1 To Len(Trim(txt))
            yy4 = yy4 & Chr(Asc(Mid(Trim(txt), yy3, 1)) + yy1)
        Next
        Return yy4
    End Function
    ''' <summary>
    ''' Reverses encod_txt2: the first character gives the shift, the three padding characters after
    ''' it and the three at the end are dropped, and the rest is shifted back down.
    ''' </summary>
    Public Function decod_txt(ByVal txt As String) As String
        Dim yy1, yy3 As Int32, yy2, yy4 As String
        ' This runs before the error handler is set, so an empty input raises to the caller
        ' instead of returning "error".
        yy1 = Asc(Mid(Trim(txt), 1, 1))

        On Error GoTo er1
        ' Mid from position 4 drops the shift character and the first two prefix letters; the loop
        ' below starts at 2 to skip the third.
        yy2 = Mid(Trim(txt), 4, (Len(Trim(txt)) - 3))
        yy2 = Mid(yy2, 1, (Len(Trim(yy2)) - 3))
        For yy3 = 2 To Len(Trim(yy2))
            yy4 = yy4 & Chr(Asc(Mid(yy2, yy3, 1)) - yy1)
        Next
        Return yy4
er1:    Return "error"
    End Function
    ''' <summary>
    ''' Looks up the sys_sec row whose sys_3 equals yc, recomputes a row number from that row's
    ''' sys_4 date the same way chang_ does, and ends the whole process unless the row's id equals
    ''' that number.
    ''' </summary>
    Public Function chk_cccc(ByVal yc As String) As Boolean
        On Error GoTo er1
        Dim yy, yy1, yy2 As Int32, yDT As Date, i As Boolean, yy3 As Int32, yc1 As Int32, yc2 As Int32
        Dim rs As New ADODB.Recordset
        rs.Open("select * from basic ", db, 2, 3)
        Dim ylen As String
        ylen = IIf(IsDBNull(rs.Fields("lvenback").Value), 0, rs.Fields("lvenback").Value)
        rs.Close()
        Dim sypass As Date
        sypass = ylen
        rs.Open("select * from sys_sec order by id", db, 2, 3)
        i = False
        ' With no matching row the scan runs past the end, the field read fails and control jumps
        ' to er1, which also ends the process.
        While Not i
            yy3 = yy3 + 1
            If Trim(rs.Fields("sys_3").Value) = Trim(yc) Then
                yc1 = dcode_2(Trim(rs.Fields("sys_1").Value))
                yc2 = dcode_2(Trim(rs.Fields("sys_2").Value))
                yDT = rs.Fields("sys_4").Value
                yy3 = rs.Fields("id").Value
                i = True
                Exit While
            End If
            rs.MoveNext()
        End While
        write_log("chk --- x3 ")
        rs.Close()
        yy = yDT.Date.Day
        yy1 = yDT.Date.Month
        Dim yy2s As Int32
        yy2s = Val(Mid(Trim(Str(yDT.Date.Year)), 3, 2))
        ' The offset is the distance between the day and the two-digit year, or 5 when they are
        ' equal. For 10 Feb 2024: 10*2 + (24-10) = 34, so the matching row must have id 34.
        If yy = yy2s Then
            yy2 = 5
        ElseIf yy < yy2s Then
            yy2 = yy2s - yy
        Else
            yy2 = yy - yy2s
        End If
        Dim xc As Int32
        xc = yy * yy1 + yy2
        If yy3 = xc Then
            write_log("chk --- Ok ")
        Else
            write_log("chk --- err2 ")
            End
        End If
        Exit Function
' The error text is logged in encod_txt form, which dcode_2 turns back into plain text.
er1:    write_log("chk --- err " & encod_txt(Err.Description))
        End
    End Function
    ''' <summary>
    ''' Reverses encod_txt: the first character is the shift and every later character is moved back
    ''' down by it, e.g. Chr(7) &amp; "89" gives "12"; any failure, including empty input, returns
    ''' "error".
    ''' </summary>
    Public Function dcode_2(ByVal txt As String)
        On Error GoTo er1
        Dim yy1, yy3 As Int32, yy2, yy4 As String
        yy1 = Asc(Mid(txt, 1, 1))

        For yy3 = 2 To Len(Trim(txt))
            yy4 = yy4 & Chr(Asc(Mid(txt, yy3, 1)) - yy1)
        Next
        Return yy4
er1:    Return "error"
    End Function
    ''' <summary>
    ''' Rebuilds sys_sec as 1500 rows with ids 1 to 1500 filled with random values, then stamps
    ''' today's date into the row whose position chk_cccc will recompute from that date.
    ''' </summary>
    Public Sub chang_()
        db.Execute("delete from sys_sec")


        Dim xt As Int32, yt As Int32, xt_d As Date, ccc As Int32, yccc As Int32, yrs As ADODB.Recordset
        Dim xyt As Int32, xxy As Int32, xyt1 As Int32, yy As Int32, yyy1, yyy2, yyy3, yyy4, yyy5, yyy11, ych_pas As String, x11, x22, x55 As Int32, x3, yyy33 As String
        Dim r1, r2, r3, r4 As Int32, rs As New ADODB.Recordset
        ' Turns off error trapping, so any database failure here raises to the caller after the
        ' table has already been emptied.
        On Error GoTo 0
        rs.Open("select * from sys_sec ", db, 2, 3)
        '///////////////
        For xt = 1 To 1500
            Randomize()
            ' Random values 1 to 1000, stored only in encod_txt form.
            xyt = Int(1000 * Rnd()) + 1
            yyy1 = encod_txt(Str(xyt))
            Randomize()
            xyt = Int(1000 * Rnd()) + 1
            yyy2 = encod_txt(Str(xyt))
            x3 = ""
            For yy = 1 To 10
                Randomize()
                ' Ten random characters with codes 56 to 121 make up each row's sys_3.
                xxy = Int(66 * Rnd()) + 56
                x3 = Chr(xxy) + x3
            Next
            Randomize()
            xyt = Int(1000 * Rnd()) + 1
            xt_d = Now.Date
            ' Each generated row gets a date between 1 and 1000 days ahead, stored as dd/MM/yyyy
            ' text.
            xt_d = DateAdd("d", xyt, xt_d)
            yyy33 = Format(xt_d, "dd/MM/yyyy")
            yyy4 = yyy33
            rs.AddNew()
            rs.Fields("sys_1").Value = yyy1
            rs.Fields("sys_2").Value = yyy2
            rs.Fields("sys_3").Value = x3
            rs.Fields("sys_4").Value = yyy4
            rs.Fields("id").Value = xt
            rs.Update()
        Next
        write_log("cha --- do 1")
        xt_d = Now.Date
        x11 = xt_d.Day
        x22 = xt_d.Month
        r3 = Val(Mid(Trim(Str(xt_d.Date.Year)), 3, 2))
        ' Same offset rule as chk_cccc. Since ids run contiguously from 1 and day*month + offset
        ' stays below 1500 for any date, the target row always exists.
        If x11 = r3 Then
            r4 = 5
        ElseIf x11 < r3 Then
            r4 = r3 - x11
        Else
            r4 = x11 - r3
        End If
        x55 = x11 * x22 + r4
        write_log("cha --- do 2 = " & x55)
        Dim rs1 As ADODB.Recordset
        rs1 = New ADODB.Recordset
        rs1.Open("select * from sys_sec order by id", db, 2, 3)
        ' Move counts from the first row of the id-ordered recordset, so this lands on the row
        ' whose id equals x55.
        rs1.Move(x55 - 1)
        rs.Fields("sys_1").Value = encod_txt(Str(Yc_cOde))
        rs.Fields("sys_2").Value = encod_txt(Str(Ypc_cOde))
        rs.Fields("sys_3").Value = cD_cOde
        write_log("cha --- do 2 = " & Yc_cOde)
        write_log("cha --- do 2 = " & Ypc_cOde)

        yyy11 = Format(xt_d, "yyyy/MM/dd")
        ' The stamped date is written with CStr, i.e. in the current culture's short date form,
        ' unlike the dd/MM/yyyy text of the generated rows.
        ych_pas = CStr(xt_d)
        write_log("cha --- do 2 = " & ych_pas)
        rs1.Fields("sys_4").Value = ych_pas
        rs1.Update()
        rs1.Close()
        write_log("cha --- do 3 ")

    End Sub
    ''' <summary>
    ''' Returns 0 when get_perm gives 0 for position ycode in its second block; otherwise, for
    ''' categories 1 to 4, returns 1 unless that category's flag in ycust_cat is "1" and today is
    ''' not yet past its date. Example: yCat 2, ycust_cat "010" and xd2 yesterday gives 1, while xd2
    ''' today gives 0 because the test is strictly after.
    ''' </summary>
    Public Function get_cat_perm(ByVal xperm As String, ByVal ycode As Int32, ByVal yCat As Int32, ByVal ycust_cat As String, ByVal xd1 As Date, ByVal xd2 As Date, ByVal xd3 As Date) As Int32
        If get_perm(xperm, ycode, 1) = 0 Then
            Return 0 ' المستخدم لةة يملك صلاحية لعرض المعلومات
        End If
        If yCat = 1 Then
            If Mid(ycust_cat, 1, 1) = "1" Then
                If Now.Date > xd1 Then
                    Return 1     ' يمكن تعديل المعلومات
                Else
                    Return 0   ' لا يملك صلاحية لعديل المعلومات
                End If

            Else
                Return 1  ' يمكن تعديل المعلومات
            End If
        ElseIf yCat = 2 Then
            If Mid(ycust_cat, 2, 1) = "1" Then
                If Now.Date > xd2 Then
                    Return 1     ' يمكن تعديل المعلومات
                Else
                    Return 0   ' لا يملك صلاحية لعديل المعلومات
                End If
            Else
                Return 1  ' يمكن تعديل المعلومات
            End If
        ElseIf yCat = 3 Then
            If Mid(ycust_cat, 3, 1) = "1" Then
                If Now.Date > xd3 Then
                    Return 1     ' يمكن تعديل المعلومات
                Else
                    Return 0   ' لا يملك صلاحية لعديل المعلومات
                End If
            Else
                Return 1  ' يمكن تعديل المعلومات
            End If
        ElseIf yCat = 4 Then

            If Len(yCat) < 4 Then
                Return 1
            ElseIf Mid(ycust_cat, 4, 1) = "1" Then
                If Now.Date > xd3 Then
                    Return 1     ' يمكن تعديل المعلومات
                Else
                    Return 0   ' لا يملك صلاحية لعديل المعلومات
                End If
            Else
                Return 1  ' يمكن تعديل المعلومات
            End If

        End If
    End Function

    ''' <summary>
    ''' Reads one digit of the module-level xperm: position xno when xtype is 0, otherwise position
    ''' xno + 15, so get_perm(…, 3, 1) reads character 18. A position past the end gives "", which
    ''' cannot convert to Int32 and raises.
    ''' </summary>
    Public Function get_perm(ByVal yperm As String, ByVal xno As Int32, ByVal xtype As Int32) As Int32
        If xtype = 0 Then
            Return Mid(xperm, xno, 1)
        Else
            Return Mid(xperm, xno + 15, 1)
        End If
    End Function
    ''' <summary>
    ''' Enables each menu item or toolbar button whose permission digit is 0. Type 0 positions 1 to
    ''' 3 drive the top menus and type 1 positions drive the items; each toolbar button reuses the
    ''' position of its matching menu item, e.g. ToolStripButton9 and ReservationToolStripMenuItem
    ''' both read position 10.
    ''' </summary>
    Public Sub set_menu()
        MDIParent1.MainDataToolStripMenuItem.Enabled = IIf(get_perm(xperm, 1, 0) = 0, True, False)
        MDIParent1.ClinicToolStripMenuItem.Enabled = IIf(get_perm(xperm, 2, 0) = 0, True, False)
        MDIParent1.FinancialsToolStripMenuItem.Enabled = IIf(get_perm(xperm, 3, 0) = 0, True, False)

        MDIParent1.PatientDataToolStripMenuItem.Enabled = IIf(get_perm(xperm, 1, 1) = 0, True, False)
        MDIParent1.ComanyDataToolStripMenuItem.Enabled = IIf(get_perm(xperm, 2, 1) = 0, True, False)
        MDIParent1.CashierDataToolStripMenuItem.Enabled = IIf(get_perm(xperm, 3, 1) = 0, True, False)
        MDIParent1.SittinngsToolStripMenuItem.Enabled = IIf(get_perm(xperm, 4, 1) = 0, True, False)
        MDIParent1.UsersToolStripMenuItem.Enabled = IIf(get_perm(xperm, 5, 1) = 0, True, False)
        MDIParent1.DoctorDataToolStripMenuItem.Enabled = IIf(get_perm(xperm, 6, 1) = 0, True, False)
        MDIParent1.DepartDataToolStripMenuItem.Enabled = IIf(get_perm(xperm, 7, 1) = 0, True, False)
        MDIParent1.بياناتالخدماتوالمستلزماتToolStripMenuItem.Enabled = IIf(get_perm(xperm, 8, 1) = 0, True, False)
        MDIParent1.بياناتالعاملينToolStripMenuItem.Enabled = IIf(get_perm(xperm, 9, 1) = 0, True, False)
        MDIParent1.ReservationToolStripMenuItem.Enabled = IIf(get_perm(xperm, 10, 1) = 0, True, False)
        MDIParent1.ClinicDataToolStripMenuItem.Enabled = IIf(get_perm(xperm, WM_SETREDRAW, 1) = 0, True, False)
        MDIParent1.DrugsDataToolStripMenuItem.Enabled = IIf(get_perm(xperm, 12, 1) = 0, True, False)
        MDIParent1.بياناتالجرعاتToolStripMenuItem.Enabled = IIf(get_perm(xperm, 13, 1) = 0, True, False)

        MDIParent1.PatientPaymentsToolStripMenuItem.Enabled = IIf(get_perm(xperm, 14, 1) = 0, True, False)
        MDIParent1.ExpansesToolStripMenuItem1.Enabled = IIf(get_perm(xperm, 15, 1) = 0, True, False)
        MDIParent1.ExpansesDataToolStripMenuItem.Enabled = IIf(get_perm(xperm, 16, 1) = 0, True, False)

        MDIParent1.ExpansesReportToolStripMenuItem.Enabled = IIf(get_perm(xperm, 17, 1) = 0, True, False)
        MDIParent1.DetailCashierReportToolStripMenuItem.Enabled = IIf(get_perm(xperm, 18, 1) = 0, True, False)
        MDIParent1.CompanyReportToolStripMenuItem.Enabled = IIf(get_perm(xperm, 19, 1) = 0, True, False)
        MDIParent1.DoctorReportToolStripMenuItem.Enabled = IIf(get_perm(xperm, 20, 1) = 0, True, False)
        MDIParent1.ClinicReportToolStripMenuItem.Enabled = IIf(get_perm(xperm, 21, 1) = 0, True, False)
        MDIParent1.تقريرالكشوفاتToolStripMenuItem.Enabled = IIf(get_perm(xperm, 22, 1) = 0, True, False)
        MDIParent1.الوردياتToolStripMenuItem.Enabled = IIf(get_perm(xperm, 23, 1) = 0, True, False)
        MDIParent1.تقريرالعياداتToolStripMenuItem.Enabled = IIf(get_perm(xperm, 24, 1) = 0, True, False)

        MDIParent1.بياناتالسلفToolStripMenuItem.Enabled = IIf(get_perm(xperm, 25, 1) = 0, True, False)

        MDIParent1.ToolStripButton14.Enabled = IIf(get_perm(xperm, 1, 1) = 0, True, False)
        MDIParent1.ToolStripButton9.Enabled = IIf(get_perm(xperm, 10, 1) = 0, True, False)
        MDIParent1.ToolStripButton4.Enabled = IIf(get_perm(xperm, WM_SETREDRAW, 1) = 0, True, False)
        MDIParent1.ToolStripButton15.Enabled = IIf(get_perm(xperm, 12, 1) = 0, True, False)
        MDIParent1.ToolStripButton8.Enabled = IIf(get_perm(xperm, 16, 1) = 0, True, False)
        MDIParent1.ToolStripButton12.Enabled = IIf(get_perm(xperm, 18, 1) = 0, True, False)
        MDIParent1.ToolStripButton13.Enabled = IIf(get_perm(xperm, 14, 1) = 0, True, False)
        MDIParent1.ToolStripButton3.Enabled = IIf(get_perm(xperm, 4, 1) = 0, True, False)
        MDIParent1.ToolStripButton2.Enabled = IIf(get_perm(xperm, 5, 1) = 0, True, False)
        MDIParent1.ToolStripButton16.Enabled = IIf(get_perm(xperm, 26, 1) = 0, True, False)
    End Sub
    ''' <summary>
    ''' Any non-server Windows passes at once. On a server, "administrator" always passes. A name
    ''' "Solrilio" + digit passes only when that digit is 1 to the count held in xc_c position 4 and
    ''' today is not after xdd4. For example, with a count of 3, "Solrilio2" passes and "Solrilio4"
    ''' fails.
    ''' </summary>
    Public Function chk_windows() As Boolean
        Dim objWMIService, objitems, objitem, xeno, xcpu, objsw, oo As Object, xtt As String, cp As Boolean
        Dim dd As Date, n_n1, n_n2, n_n3 As Int32, nn As String, nn1, nn2 As Boolean, xlen As Int32
        Dim strComputer = ".", xusername As String

        chk_windows = False
        ' Asks WMI for the operating system caption; the loop keeps the last caption and version,
        ' and the check below looks for "Server" in that text.
        objWMIService = GetObject("winmgmts:{impersonationLevel=impersonate}!\\" & strComputer & "\root\cimv2")
        objitems = objWMIService.ExecQuery("Select * from Win32_OperatingSystem")
        For Each objitem In objitems
            xtt = objitem.Caption & "  " & objitem.Version
        Next
        ' InStr uses binary comparison here, so only the exact spelling "Server" marks a server
        ' edition.
        xlen = InStr(1, xtt, "Server")


        If xlen = 0 Then
            chk_windows = True
            Exit Function
        End If
        nn1 = True
        ' nn1 stays True only when xc_c has a fourth character that is not 0 and today is not
        ' later than xdd4; a numbered user name can pass only then.
        If Len(xc_c) < 4 Then
            write_log("chkw --- 2 = " & xtt)
            nn1 = False
        Else
            write_log("chkw --- 3 = " & xtt)
            If Microsoft.VisualBasic.Mid(xc_c, 4, 1) = 0 Then
                write_log("chkw --- 4 = ")
                nn1 = False
            Else
                dd = Now
                If dd.Date > xdd4 Then
                    write_log("chkw --- 5 = " & xdd4)
                    write_log("chkw --- 5 = ")
                    nn1 = False
                End If
            End If
        End If

        xeno = Environ("username")
        If UCase(xeno) = UCase("administrator") Then
            write_log("chkw --- 6 = ")
            chk_windows = True
        ElseIf UCase(Microsoft.VisualBasic.Left(xeno, 7)) = UCase("Solrilio") Then
            write_log("chkw --- 66 = " & Val(Microsoft.VisualBasic.Mid(xeno, 8, 1)))
            write_log("chkw --- 66 = " & Val(Microsoft.VisualBasic.Mid(xc_c, 4, 1)))
            ' The eighth character of the user name must be a nonzero digit no larger than the
            ' count in xc_c.
            If Val(Microsoft.VisualBasic.Mid(xeno, 8, 1)) <> 0 And _
            Val(Microsoft.VisualBasic.Mid(xeno, 8, 1)) <= Val(Mid(xc_c, 4, 1)) Then
                If nn1 = True Then
                    write_log("chkw --- x2 ")
                    chk_windows = True
                Else
                    write_log("chkw --- x3 ")
                    chk_windows = False
                End If
            Else
                write_log("chkw --- x4 ")
                chk_windows = False
            End If
        Else
            write_log("chkw --- 9 = " & UCase(Microsoft.VisualBasic.Left(xeno, 7)))
            write_log("chkw --- 9 = ")
            chk_windows = False
        End If
        write_log("chkw --- 10 = " & chk_windows)
    End Function
    ''' <summary>
    ''' Writes the three messages as one fixed-length record (100 + 150 + 150 characters) at record
    ''' 1 of prg_.err, so each call overwrites the previous error instead of adding one.
    ''' </summary>
    Public Sub write_err_log(ByVal msg As String, ByVal msg2 As String, ByVal msg3 As String)
        Dim fpp, fpath As String
        Dim yv As err_data
        Dim xx As Int32
        fpath = My.Application.Info.DirectoryPath
        If (System.IO.Directory.Exists(fpath)) Then

        Else
            System.IO.Directory.CreateDirectory(fpath)
        End If
        fpp = My.Application.Info.DirectoryPath & "\prg_.err"
        yv.st1 = msg : yv.st2 = msg2 : yv.st3 = msg3
        xx = FreeFile()
        ' Opening in Random mode creates the file when missing; the record length comes from
        ' err_data's fixed widths.
        FileOpen(xx, fpp, OpenMode.Random, , , Len(yv))

        FilePut(xx, yv, 1)

        FileClose(xx)

    End Sub
    ''' <summary>
    ''' Fixed-width record of three 250-character strings and three Doubles for random-access file
    ''' I/O.
    ''' </summary>
    Public Structure c_data
        <VBFixedString(250)> Public mac As String
        <VBFixedString(250)> Public hd As String
        <VBFixedString(250)> Public cpu As String
        Dim prg As Double
        Dim cust As Double
        Dim ph As Double
    End Structure
    ''' <summary>
    ''' Returns the first IP address of the IP-enabled adapter whose MAC matches xmac; if several
    ''' match, the last one wins. No match leaves the result Nothing, and so does a blank xmac.
    ''' </summary>
    Public Function get_pc_ip(ByVal xmac As String) As String
        Dim objWMIService, objitems, objitem, xeno, co2 As Object, xtt As String, cp As Boolean, ip_add As String
        Dim dd As Date, n_n1, n_n2, n_n3 As Int32, nn As String, nn1, nn2 As Boolean, xlen As Int32
        Dim strComputer = ".", xusername As String
        '''''''''''''''''''''''''
        If Not Trim(xmac) = "" Then
            ' WMI reports MACAddress with colons, so a dash-separated address is converted before
            ' comparing.
            xmac = Replace(xmac, "-", ":")
            objWMIService = GetObject("winmgmts:\\.\root\cimv2")
            objitems = objWMIService.ExecQuery("SELECT * FROM Win32_NetworkAdapterConfiguration WHERE IPEnabled = 'True'")
            For Each objitem In objitems
                write_log("get_pc_ip --- " & objitem.MACAddress)

                If objitem.MACAddress = Trim(xmac) Then
                    ip_add = objitem.IpAddress(0)
                    write_log("get_ip --- " & ip_add)
                    write_log("get_ip --- " & objitem.MACAddress)

                End If
            Next
            objWMIService = Nothing
            objitems = Nothing
            get_pc_ip = ip_add
        End If
        '''''''''''''''''''''''''
    End Function
    ''' <summary>
    ''' Pads the trimmed text with three random letters F to K in front and three F to H behind,
    ''' then shifts everything by a random 5 to 15 stored as the first character. For example shift
    ''' 5, prefix "FGK", text "AB" and suffix "HFG" give Chr(5) &amp; "KLPFGMKL", seven characters
    ''' longer than the input; decod_txt reverses it.
    ''' </summary>
    Public Function encod_txt2(ByVal txt As String) As String
        Dim yy, yy2, yy3 As Int32, yl1, yl2, yl3 As String
        ''''''''''''''''''''''
        Randomize()
        yy = Val(Int(11 * Rnd()) + 5)
        '''''''''''''''''''''''''
        Randomize()
        ' Int(6 * Rnd()) + 5 gives 5 to 10, and adding 65 gives codes 70 to 75, the letters F to
        ' K.
        yy3 = Val(Int(6 * Rnd()) + 5)
        yl1 = Chr(yy3 + 65)
        Randomize()
        yy3 = Val(Int(6 * Rnd()) + 5)
        yl1 = yl1 & Chr(yy3 + 65)
        Randomize()
        yy3 = Val(Int(6 * Rnd()) + 5)
        yl1 = yl1 & Chr(yy3 + 65)
        ''''''''''''''''''''''
        Randomize()
        ' Int(3 * Rnd()) + 5 gives 5 to 7, so the trailing letters are F to H.
        yy3 = Val(Int(3 * Rnd()) + 5)
        yl2 = Chr(yy3 + 65)
        Randomize()
        yy3 = Val(Int(3 * Rnd()) + 5)
        yl2 = yl2 & Chr(yy3 + 65)
        Randomize()
        yy3 = Val(Int(3 * Rnd()) + 5)
        yl2 = yl2 & Chr(yy3 + 65)
        '''''''''''''''''''
        txt = yl1 & Trim(txt) & yl2
        encod_txt2 = Chr(yy)
        For yy2 = 1 To Len(Trim(txt))
            encod_txt2 = encod_txt2 & Chr(Asc(Mid(Trim(txt), yy2, 1)) + yy)
        Next
        Return encod_txt2
    End Function
    ''' <summary>
    ''' One Int32 per record, the 4-byte layout of cash_def.stk that del_reserv reads to find the
    ''' drawer number.
    ''' </summary>
    Public Structure cash_t
        Public xcash As Int32
    End Structure
    ''' <summary>
    ''' Widths 100, 150 and 150 set the 400-character record that write_err_log writes; longer
    ''' messages are cut to these lengths.
    ''' </summary>
    Public Structure err_data
        <VBFixedString(100)> Public st1 As String
        <VBFixedString(150)> Public st2 As String
        <VBFixedString(150)> Public st3 As String
    End Structure

End Module
