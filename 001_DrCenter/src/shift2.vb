' Opens a new shift for one cash register and closes the register's previous shift. xcash_no and
' xcash_nm must be set before the form loads, because Load builds its queries from xcash_no. Load
' fills the worker list and proposes the next shift number. Button1 finds the shift numbered one
' below that, stamps its end time if it is still open, totals it with calc_shift, and inserts the
' new shift row. It then hands the closed shift's dates, balance, manager name and number to
' print_rep, which stages grouped totals in print1 and prints them through a Crystal report.
Imports CrystalDecisions.Shared
Public Class shift2
    Private r1 As New ADODB.Recordset
    Public xcash_no As Integer
    Public xcash_nm As String
    Private xp As Integer
    Private table As New DataTable
    ''' <summary>
    ''' Builds a code/name table from worcker as the combo's data source, so SelectedValue yields
    ''' wcode while the list shows wname.
    ''' </summary>
    Private Sub shift2_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load

        table.Columns.Add("code", GetType(String))
        table.Columns.Add("name", GetType(String))

        ComboBox2.DataSource = table
        ComboBox2.DisplayMember = "name"
        ComboBox2.ValueMember = "code"

        Dim r As New ADODB.Recordset
        r.Open("select * from worcker", db)
        table.Clear()
        Do Until r.EOF
            Dim row As DataRow
            row = table.NewRow
            row(0) = r!wcode
            ' Workers with a NULL name still get a row, shown as blank text.
            row(1) = IIf(IsDBNull(r!wname) = True, "", r!wname)
            table.Rows.Add(row)
            r.MoveNext()
        Loop

        r.Close()

        ComboBox2.SelectedIndex = -1
        ' Under Mono -1 leaves the first row's text once the table has several rows; a blank box is no choice.
        ComboBox2.Text = ""

        ' Proposes the next shift number. If this register's highest scode is 7, the box shows 8.
        ' With no shifts, MAX returns NULL, so 0 + 1 gives 1.
        r1.Open("select max(scode) as last_i from shift where cash_no = " & xcash_no, db)
        If r1.RecordCount = 0 Then
            TextBox1.Text = 1
        Else
            TextBox1.Text = IIf(IsDBNull(r1!last_i), 0, r1!last_i) + 1
        End If
        r1.Close()


    End Sub

    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        Dim xs_date, xe_date As Date
        Dim ybal As Double
        Dim xman_n As String
        Dim xser As Long

        ' Blank text means no responsible worker was picked, which is the state Load leaves the
        ' combo in.
        If ComboBox2.Text = "" Then
            MsgBox("ادخل اسم المسئول", , xapp)
            Exit Sub
        End If


        xp = 0

        Dim f As Boolean
        f = False
        Dim r As New ADODB.Recordset
        r.Open("select * FROM shift  where cash_no  = " & xcash_no & " Order By scode", db)
        If r.RecordCount > 0 Then
            r.MoveLast()
            If IsDBNull(r!e_date) Then
                f = True
            Else
                f = False
            End If
        ElseIf r.RecordCount = 0 Then

        End If
        r.Close()

        Dim xno_rep As Integer = 0
        ' The previous shift is the one numbered one below the box, so editing the box changes
        ' which shift is closed. The right outer join keeps that shift even without a matching
        ' worker, and its manager name then becomes empty.
        r1.Open("select * from worcker RIGHT OUTER JOIN shift ON worcker.wcode = shift.man_ where   cash_no = " & xcash_no & " and scode = " & Val(TextBox1.Text) - 1, db, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic)
        If r1.RecordCount = 0 Then
            xman_n = ""
        Else
            xman_n = IIf(IsDBNull(r1!wname) = True, "", r1!wname)
        End If
        r1.Close()

        r1.Open("select * from shift  where   cash_no = " & xcash_no & " and scode = " & Val(TextBox1.Text) - 1, db, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic)
        If r1.RecordCount = 0 Then
            ' With no previous shift there is nothing to close, total or report.
            xno_rep = 1
            r1.Close()
        Else
            ' If the previous shift is still open, it is closed now. If it was already closed, xno_rep
            ' = 1 suppresses the report, so a closing report prints only once.
            If IsDBNull(r1!e_date) Then
                ' Either branch leaves xser as the previous shift's number, which the report
                ' prints.
                xser = IIf(IsDBNull(r1!scode) = True, "", r1!scode)
                r1!e_date = Now
                r1.Update()
            Else
                xser = Val(TextBox1.Text) - 1
                xno_rep = 1
            End If
            ' These dates are read after the update, so for a shift just closed, xe_date is the
            ' Now stamped above.
            xs_date = r1!s_date
            xe_date = r1!e_date
            r1.Close()
        End If

        ' The balance is only computed when a report will be printed.
        If xno_rep = 0 Then ybal = calc_shift(xcash_no, 0, xs_date, xe_date)
        r1.Open("select * from shift ", db, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic)
        r1.AddNew()
        r1!scode = Val(TextBox1.Text)
        ' The start time comes from the D2 picker, not from the close time of the previous shift.
        r1!s_date = (D2.Value).ToString
        r1!cash_no = xcash_no
        ' SelectedValue is the worker's wcode from the table built in Load.
        r1!man_ = ComboBox2.SelectedValue
        r1.Update()

        r1.Close()

        If xno_rep = 0 Then
            Call print_rep(xs_date, xe_date, ybal, xman_n, xser)
        End If
        shift1.put_d()
        Me.Close()
    End Sub


    Private Sub D2_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles D2.ValueChanged

    End Sub

    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click
        Me.Close()
    End Sub
    ''' <summary>
    ''' Fills print1 with rows tagged by the current user code, with f4 naming the section. It then
    ''' prints cash_prn2.rpt for those rows, with the shift's header values written into text
    ''' objects.
    ''' </summary>
    Public Sub print_rep(ByVal xs_date As Date, ByVal xe_date As Date, ByVal ybal As Double, ByVal xman_n As String, ByVal xser As Long)

        ' Only this user's staged rows are cleared, so each print shows just the current run and
        ' other users' rows stay.
        db.Execute("delete from print1 where user_c = " & xuser_code)
        Dim r8 As New ADODB.Recordset
        Dim r9 As New ADODB.Recordset
        ' The two dates are the parameters of the three queries below, so they read the same in any culture.
        Dim cmd As New ADODB.Command
        cmd.ActiveConnection = db
        cmd.Parameters.Append(cmd.CreateParameter("d1", ADODB.DataTypeEnum.adDBTimeStamp, ADODB.ParameterDirectionEnum.adParamInput, 0, xs_date))
        cmd.Parameters.Append(cmd.CreateParameter("d2", ADODB.DataTypeEnum.adDBTimeStamp, ADODB.ParameterDirectionEnum.adParamInput, 0, xe_date))

        ' Payments of type 0 in the date range, one row per department name: f2 gets the summed
        ' amount and f3 gets the count of serials.
        cmd.CommandText = "SELECt sum(aml) as a1 ,count(an_serial) as a2, deprat.name FROM payment LEFT OUTER JOIN test_data ON payment.ccode = test_data.csh_code AND payment.an_serial = test_data.serial LEFT OUTER JOIN deprat ON test_data.r_type = deprat.code WHERE (p_date >= ? AND p_date <= ?) and ccode = " & xcash_no & vbTab & "and type = 0 group by deprat.name"
        r8.Open(cmd)

        r9.Open("select * from [print1]", db, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic)
        Do Until r8.EOF
            r9.AddNew()
            r9!f1 = r8!name
            r9!f2 = r8!a1
            r9!f3 = r8!a2
            r9!f4 = "مدفوعات"
            r9!user_c = xuser_code
            r9.Update()
            r8.MoveNext()
        Loop


        r9.Close()

        r8.Close()

        ' Same totals for type 1. The joins are written from the payment side, so payments without
        ' test data still count under a NULL name.
        cmd.CommandText = "SELECt sum(aml) as a1 ,count(an_serial) as a2, deprat.name FROM deprat RIGHT OUTER JOIN test_data ON deprat.code = test_data.r_type RIGHT OUTER JOIN payment ON test_data.serial = payment.an_serial AND test_data.csh_code = payment.ccode WHERE (p_date >= ? AND p_date <= ?) and ccode = " & xcash_no & vbTab & "and type = 1 group by deprat.name"
        r8.Open(cmd)

        r9.Open("select * from [print1]", db, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic)
        Do Until r8.EOF
            r9.AddNew()
            r9!f1 = r8!name
            r9!f2 = r8!a1
            r9!f3 = r8!a2
            r9!f4 = "مرتجعات"
            r9!user_c = xuser_code
            r9.Update()
            r8.MoveNext()
        Loop


        r9.Close()

        r8.Close()


        ' Daily expenses per main category. Only f1 and f2 are set, so f3 stays empty for these
        ' rows.
        cmd.CommandText = "SELECT SUM(dailyexp.value) AS Expr1, mainx.name FROM dailyexp LEFT OUTER JOIN mainx ON dailyexp.mcode = mainx.code WHERE  (expdate >= ? AND expdate <= ?) and (dailyexp.cash_n = " & xcash_no & ") GROUP BY dailyexp.mcode, mainx.name"
        r8.Open(cmd)
        ' print1 is reopened for each section because the previous recordset was closed after its
        ' loop.
        r9.Open("select * from [print1]", db, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic)
        Do Until r8.EOF
            r9.AddNew()
            r9!f1 = r8!name
            r9!f2 = r8!expr1
            r9!f4 = "مصروفات"
            r9!user_c = xuser_code
            r9.Update()
            r8.MoveNext()
        Loop


        r9.Close()

        r8.Close()

        ' The report prints to the system default printer, so the receipt printer is made the
        ' default first.
        SetDefaultPrinter(xR_printer)

        Dim xrep As New CrystalDecisions.CrystalReports.Engine.ReportDocument()

        xrep.Load(My.Application.Info.DirectoryPath & "\cash_prn2.rpt")
        Dim tabss As CrystalDecisions.CrystalReports.Engine.Table
        Dim crtableLogoninfos As New TableLogOnInfos
        Dim crtableLogoninfo As New TableLogOnInfo

        Dim CrConnectionInfo As New ConnectionInfo

        With CrConnectionInfo
            .DatabaseName = Trim(xsqldata)
            .UserID = "sa"
            .Password = xnet_pass

        End With


        ' Each report table gets the same database and login, so the report reads the print1 rows
        ' just written.
        For Each tabss In xrep.Database.Tables
            crtableLogoninfo = tabss.LogOnInfo
            crtableLogoninfo.ConnectionInfo = CrConnectionInfo
            tabss.ApplyLogOnInfo(crtableLogoninfo)
        Next

        Dim parameterValues As ParameterValues = New ParameterValues
        Dim parameterDiscreteValue As ParameterDiscreteValue

        parameterDiscreteValue = New ParameterDiscreteValue
        parameterDiscreteValue.Value = xuser_code
        parameterValues.Add(parameterDiscreteValue)
        ' The xuser parameter carries the same code written to user_c above.
        xrep.DataDefinition.ParameterFields("xuser").ApplyCurrentValues(parameterValues)


        Dim yh1 As CrystalDecisions.CrystalReports.Engine.TextObject

        ' The header fields get the register name, start and end times, manager name and balance.
        ' The dates and balance are converted to text here.
        yh1 = xrep.ReportDefinition.ReportObjects.Item("text11")
        yh1.Text = xcash_nm

        yh1 = xrep.ReportDefinition.ReportObjects.Item("text6")
        yh1.Text = xs_date

        yh1 = xrep.ReportDefinition.ReportObjects.Item("text7")
        yh1.Text = xe_date

        yh1 = xrep.ReportDefinition.ReportObjects.Item("text5")
        yh1.Text = xman_n

        yh1 = xrep.ReportDefinition.ReportObjects.Item("text8")
        yh1.Text = ybal

        ' Prints one copy, uncollated, of page 1 only.
        xrep.PrintToPrinter(1, False, 1, 1)

        write_log("reserv ---1")

    End Sub

    Private Sub ComboBox2_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ComboBox2.SelectedIndexChanged

    End Sub
End Class
