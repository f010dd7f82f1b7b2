' Lists the shifts of a chosen cash box and closes the current one, printing a summary of it. On
' load, the box list is filled from cash1, the box saved in cash_def.stk is selected, and put_d
' fills the grid. put_d runs again whenever the box changes and after a shift is closed. Button4
' stamps an end time on the newest shift of the box, then print_rep gathers that shift's payments,
' refunds and expenses into print1 rows tagged with xuser_code and prints them through a Crystal
' report. Buttons 2 and 3 pass the selected box, and for Button3 the selected shift, on to the
' shift2 and shift3 forms.
Imports CrystalDecisions.CrystalReports.Engine
Imports CrystalDecisions.Shared
Public Class shift1
    ''' <summary>
    ''' table1 backs ComboBox1 and table2 backs the grid; both are built once in Load and then
    ''' refilled in place through Clear.
    ''' </summary>
    Dim table1 As New DataTable
    Dim table2 As New DataTable
    Private Sub shift1_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim rs2 As ADODB.Recordset
        rs2 = New ADODB.Recordset

        ' The columns exist before binding so DisplayMember and ValueMember resolve; codes are
        ' held as String, so later reads go through CInt.
        table1.Columns.Add("name", GetType(String))
        table1.Columns.Add("code", GetType(String))
        ComboBox1.DataSource = table1
        ComboBox1.DisplayMember = "name"
        ComboBox1.ValueMember = "code"

        ' table2 is set up before table1 is filled, because rows added to the bound table1 can
        ' move the combo selection and run put_d, which writes into table2.
        table2.Columns.Add("مسلسل", GetType(String))
        table2.Columns.Add("مـــن", GetType(String))
        table2.Columns.Add("الــــي", GetType(String))
        table2.Columns.Add("اسم المسئول", GetType(String))
        Dg3.DataSource = table2

        Dg3.DefaultCellStyle.BackColor = Color.WhiteSmoke
        Dg3.CellBorderStyle = DataGridViewCellBorderStyle.Raised
        ' Column indexes follow the Add order above: 0 serial, 1 start, 2 end, 3 responsible name;
        ' the first three are made read-only below, the name column is not.
        Dg3.Columns.Item(0).DefaultCellStyle.Font = New Font("tahoma", 9, FontStyle.Bold)
        Dg3.Columns.Item(1).DefaultCellStyle.Font = New Font("tahoma", 9, FontStyle.Bold)
        Dg3.Columns.Item(2).DefaultCellStyle.Font = New Font("tahoma", 9, FontStyle.Bold)
        Dg3.ColumnHeadersDefaultCellStyle.Font = New Font("tahoma", 9, FontStyle.Bold)
        Dg3.ColumnHeadersDefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
        Dg3.Columns.Item(0).Width = 80
        Dg3.Columns.Item(1).Width = 180
        Dg3.Columns.Item(2).Width = 180
        Dg3.Columns.Item(3).Width = 150

        Dg3.Columns(0).ReadOnly = True
        Dg3.Columns(1).ReadOnly = True
        Dg3.Columns(2).ReadOnly = True

        With rs2
            .Open("select * from cash1 ", db, ADODB.CursorTypeEnum.adOpenUnspecified, ADODB.LockTypeEnum.adLockUnspecified)

            table1.Clear()
            While Not .EOF
                Dim mydraw As DataRow = table1.NewRow
                ' Index 1 is the code and 0 the display name; a null cname becomes empty text so
                ' the box still gets a row.
                mydraw(1) = .Fields("ccode").Value
                mydraw(0) = IIf(IsDBNull(.Fields("cname").Value), "", .Fields("cname").Value)
                table1.Rows.Add(mydraw)
                .MoveNext()
            End While
            .Close()

        Dim xx As Integer = FreeFile()
        Dim rs As cash_t
        ' The file is opened for random access with record length Len(rs), so record 1 is read as
        ' one whole cash_t; if reading fails, the saved box falls back to 0.
        FileOpen(xx, My.Application.Info.DirectoryPath & "\cash_def.stk", OpenMode.Random, , , Len(rs))
        Try
        FileGet(xx, rs, 1)
        Catch exp As Exception
            rs.xcash = 0
        End Try
        FileClose(xx)

            ' If no loaded code matches the saved value, the combo has no selection and put_d then
            ' queries box 0.
            ComboBox1.SelectedValue = CStr(rs.xcash)
        End With
        ' Called explicitly so the grid matches the restored selection even when no change event
        ' fired.
        put_d()
    End Sub
    ''' <summary>
    ''' Rebuilds table2 from the selected box's shifts, ordered by scode so the newest shift is the
    ''' last row, the same row Button4 treats as current.
    ''' </summary>
    Sub put_d()
        Dim rs1 As ADODB.Recordset
        Dim xx1 As Integer
        If ComboBox1.SelectedIndex = -1 Then xx1 = 0 Else xx1 = CInt(ComboBox1.SelectedValue)
        rs1 = New ADODB.Recordset
        With rs1
            ' The RIGHT OUTER JOIN keeps shifts whose man_ matches no worker; their wname is null
            ' and shows as empty.
            .Open("select shift.*,wname FROM worcker RIGHT OUTER JOIN shift ON worcker.wcode = shift.man_ where cash_no = " & xx1 & " Order By scode", db, ADODB.CursorTypeEnum.adOpenUnspecified, ADODB.LockTypeEnum.adLockUnspecified)
            table2.Clear()
            While Not .EOF
                Dim mydraw As DataRow = table2.NewRow
                mydraw(0) = .Fields("scode").Value
                ' The tt pattern gives a 12-hour clock, so a start at 14:05:09 shows as 02:05:09
                ' PM.
                mydraw(1) = Format(.Fields("s_date").Value, "dd/MM/yyyy hh:mm:ss tt")
                mydraw(3) = IIf(IsDBNull(.Fields("wname").Value), "", .Fields("wname").Value)
                ' A null e_date marks a shift not yet closed, shown with an empty end cell.
                If IsDBNull(.Fields("e_date").Value) Then
                    mydraw(2) = ""
                Else
                    mydraw(2) = Format(.Fields("e_date").Value, "dd/MM/yyyy hh:mm:ss tt")
                End If
                table2.Rows.Add(mydraw)
                .MoveNext()
            End While
            .Close()
        End With
    End Sub
    Private Sub ComboBox1_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ComboBox1.SelectedIndexChanged
        put_d()
    End Sub
    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click
        If xalow(xuser_perm, 97) Then
            ' The box code and name are set on shift2 before Show so they are already in place
            ' when it appears.
            shift2.MdiParent = MDIParent1
            shift2.xcash_no = ComboBox1.SelectedValue
            shift2.xcash_nm = ComboBox1.Text
            shift2.Show()
        Else
            MsgBox("غير مصرح باستخدام هذا البند", MsgBoxStyle.Critical, xapp)
        End If
    End Sub
    Private Sub Button3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button3.Click
        If xalow(xuser_perm, 98) Then
            shift3.MdiParent = MDIParent1
            ' Passes the scode in column 0 of the row holding the first selected cell, together
            ' with the box code.
            shift3.xscode = Dg3.Rows(Dg3.SelectedCells(0).RowIndex).Cells(0).Value.ToString
            shift3.xcash_no = ComboBox1.SelectedValue
            shift3.Show()
        Else
            MsgBox("غير مصرح باستخدام هذا البند", MsgBoxStyle.Critical, xapp)
        End If
    End Sub

    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        Me.Close()
    End Sub

    Private Sub Dg3_CellContentClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles Dg3.CellContentClick

    End Sub

    Private Sub Button4_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button4.Click
        'First Check of user Permissions
        If Not xalow(xuser_perm, 98) Then
            MsgBox("غير مصرح باستخدام هذا البند", MsgBoxStyle.Critical, xapp)
            Return
        End If

        Dim rs As ADODB.Recordset
        Dim rrs As Integer
        rs = New ADODB.Recordset

        'Confirmation
        rrs = MsgBox("هل تريد اغلاق الورديه الحاليه ؟", MsgBoxStyle.Critical + MsgBoxStyle.YesNo, xapp)
        ' Any answer but Yes leaves the shift open and prints nothing.
        If rrs <> MsgBoxResult.Yes Then Return

        With rs
            Dim s_d, e_d As Date
            Dim s_code As Integer
            Dim s_man As String
            'Define last entry
            .Open("select * FROM worcker RIGHT OUTER JOIN shift ON worcker.wcode = shift.man_  where  cash_no = " & CInt(ComboBox1.SelectedValue) & " Order By scode", db, ADODB.CursorTypeEnum.adOpenUnspecified, ADODB.LockTypeEnum.adLockUnspecified)
            ' Rows are ordered by scode, so the last row is taken as the current shift; a box with no
            ' shifts has none to close.
            If .EOF Then .Close() : Exit Sub
            .MoveLast()
            'Store values
            s_code = .Fields("scode").Value
            s_man = IIf(IsDBNull(.Fields("wname").Value), "", .Fields("wname").Value)
            ' An end date already present means the newest shift was closed before, so nothing is
            ' updated or printed.
            If Not IsDBNull(.Fields("e_date").Value) Then MsgBox("الورديه الحاليه سبق اغلاقها ", MsgBoxStyle.OkOnly, xapp) : .Close() : Exit Sub
            .Close()

            Dim c_date As Date = Now    'Closing Date

            ' The single row is reopened by box and scode with an optimistic lock so e_date can be
            ' written back through Update.
            .Open("select * from shift where  cash_no  = " & CInt(ComboBox1.SelectedValue) & " and scode = " & s_code, db, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic)
            If .RecordCount <> 0 Then
                .Fields("e_date").Value = Now
                ' s_d and e_d become the time window for the balance and the report; if no row
                ' comes back they keep their default Date values.
                s_d = .Fields("s_date").Value
                e_d = Now
                .Update()
            End If
            .Close()

            ' calc_shift gets the box, 0 and the window; its result is printed as the shift
            ' balance.
            Dim bal As Double = calc_shift(ComboBox1.SelectedValue, 0, s_d, e_d)

            print_rep(s_d, e_d, bal, s_man, s_code)
            ' Refreshes the grid so the closed shift now shows its end time.
            put_d()

        End With
    End Sub
    ''' <summary>
    ''' Builds this user's report rows in print1 in three sections, then fills and prints the
    ''' cash_prn2 report; xser is received but not read here.
    ''' </summary>
    Sub print_rep(ByVal xs_date As Date, ByVal xe_date As Date, ByVal ybal As Double, ByVal xman_n As String, ByVal xser As Long)
        Dim rs, rs1 As ADODB.Recordset

        ' Deletes only rows tagged with this user's code, so rows of other users in print1 stay
        ' untouched.
        db.Execute("delete from print1 where user_c = " & CInt(xuser_code))

        rs = New ADODB.Recordset
        rs1 = New ADODB.Recordset
        ' The two dates are the parameters of the three queries below, so they read the same in any culture.
        Dim cmd As New ADODB.Command
        cmd.ActiveConnection = db
        cmd.Parameters.Append(cmd.CreateParameter("d1", ADODB.DataTypeEnum.adDBTimeStamp, ADODB.ParameterDirectionEnum.adParamInput, 0, xs_date))
        cmd.Parameters.Append(cmd.CreateParameter("d2", ADODB.DataTypeEnum.adDBTimeStamp, ADODB.ParameterDirectionEnum.adParamInput, 0, xe_date))

        ' Payments are payment rows whose type is 0 or null, summed and counted per department;
        ' the vbTab merely separates the box code from the following and.
        cmd.CommandText = "SELECt sum(aml) as a1 ,count(an_serial) as a2, deprat.name FROM payment LEFT OUTER JOIN test_data ON payment.ccode = test_data.csh_code AND payment.an_serial = test_data.serial LEFT OUTER JOIN deprat ON test_data.r_type = deprat.code WHERE (p_date >= ? AND p_date <= ?) and ccode = " & CInt(ComboBox1.SelectedValue) & vbTab & "and isnull(type,0) = 0 group by deprat.name"
        rs.Open(cmd)

        ' Each AddNew and Update pair appends one line: f1 department, f2 sum, f3 count, f4 the
        ' section label, user_c the current user.
        rs1.Open("select * from [print1]", db, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic)
        Do While Not rs.EOF
            rs1.AddNew()
            rs1.Fields("f1").Value = rs.Fields("name").Value
            rs1.Fields("f2").Value = rs.Fields("a1").Value
            rs1.Fields("f3").Value = rs.Fields("a2").Value
            rs1.Fields("f4").Value = "مدفوعات"
            rs1.Fields("user_c").Value = xuser_code
            rs1.Update()
            rs.MoveNext()
        Loop
        rs1.Close()
        rs.Close()

        ' Refunds are payment rows with type = 1, matched to the box's own test and grouped by
        ' department like the payments block above.
        cmd.CommandText = "SELECt sum(aml) as a1 ,count(an_serial) as a2, deprat.name FROM deprat RIGHT OUTER JOIN test_data ON deprat.code = test_data.r_type RIGHT OUTER JOIN payment ON test_data.serial = payment.an_serial AND test_data.csh_code = payment.ccode WHERE (p_date >= ? AND p_date <= ?) and ccode = " & CInt(ComboBox1.SelectedValue) & vbTab & "and type = 1 group by deprat.name"
        rs.Open(cmd)
        rs1.Open("select * from [print1]", db, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic)
        Do While Not rs.EOF
            rs1.AddNew()
            rs1.Fields("f1").Value = rs.Fields("name").Value
            rs1.Fields("f2").Value = rs.Fields("a1").Value
            rs1.Fields("f3").Value = rs.Fields("a2").Value
            rs1.Fields("f4").Value = "مرتجعات"
            rs1.Fields("user_c").Value = xuser_code
            rs1.Update()
            rs.MoveNext()
        Loop
        rs1.Close()
        rs.Close()

        ' Expenses come from dailyexp for the same box and window, summed per main item; no count
        ' exists, so f3 is left unset on these rows.
        cmd.CommandText = "SELECT SUM(dailyexp.value) AS Expr1, mainx.name FROM dailyexp LEFT OUTER JOIN mainx ON dailyexp.mcode = mainx.code WHERE  (expdate >= ? AND expdate <= ?) and (dailyexp.cash_n = " & CInt(ComboBox1.SelectedValue) & ") GROUP BY dailyexp.mcode, mainx.name"
        rs.Open(cmd)
        rs1.Open("select * from [print1]", db, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic)
        Do While Not rs.EOF
            rs1.AddNew()
            rs1.Fields("f1").Value = rs.Fields("name").Value
            rs1.Fields("f2").Value = rs.Fields("expr1").Value
            rs1.Fields("f4").Value = "مصروفات"
            rs1.Fields("user_c").Value = xuser_code
            rs1.Update()
            rs.MoveNext()
        Loop
        rs1.Close()
        rs.Close()

        SetDefaultPrinter(xR_printer)
        Dim mainr As New CrystalDecisions.CrystalReports.Engine.ReportDocument
        mainr.Load(My.Application.Info.DirectoryPath & "\cash_prn2.rpt")

        ' Every table in the report receives the same database name, user and password before it
        ' is printed.
        Dim myLogonInfos As New TableLogOnInfos
        Dim myLogonInfo As New TableLogOnInfo
        Dim myConnectionInfo As New ConnectionInfo
        With myConnectionInfo
            .DatabaseName = Trim(xsqldata)
            .UserID = "sa"
            .Password = xnet_pass
        End With

        Dim myTables As Tables
        Dim myTable As CrystalDecisions.CrystalReports.Engine.Table
        myTables = mainr.Database.Tables
        For Each myTable In myTables
            myLogonInfo = myTable.LogOnInfo
            myLogonInfo.ConnectionInfo = myConnectionInfo
            myTable.ApplyLogOnInfo(myLogonInfo)
        Next
        ' The report's xuser parameter gets xuser_code, the same value written to user_c above.
        Dim pv As New CrystalDecisions.Shared.ParameterValues
        Dim dval As New CrystalDecisions.Shared.ParameterDiscreteValue
        dval.Value = xuser_code
        pv.Add(dval)
        mainr.DataDefinition.ParameterFields("xuser").ApplyCurrentValues(pv)
        Dim tx As CrystalDecisions.CrystalReports.Engine.TextObject
        ' Text objects are filled by name with the box name, shift start, shift end, responsible
        ' worker and balance; the Date and Double values are turned into text by implicit
        ' conversion in the current culture.
        tx = mainr.ReportDefinition.ReportObjects("text11")
        tx.Text = ComboBox1.Text
        tx = mainr.ReportDefinition.ReportObjects("text6")
        tx.Text = xs_date
        tx = mainr.ReportDefinition.ReportObjects("text7")
        tx.Text = xe_date
        tx = mainr.ReportDefinition.ReportObjects("text5")
        tx.Text = xman_n
        tx = mainr.ReportDefinition.ReportObjects("text8")
        tx.Text = ybal

        ' Prints one copy, uncollated, from page 1 to page 1, so only the first page of the report
        ' comes out.
        mainr.PrintToPrinter(1, False, 1, 1)
        write_log("reserv ---1")
    End Sub


End Class
