' Builds a report form over clinic tests, service lines, payments and cash shifts. Changes to D1,
' D2, ComboBox1 or CheckBox1 first rebuild the shift grid DG2 through put_shift. Those changes and
' the other filters then run put_d1 (the per-test clinic list in Dg3) or put_sd1 (the per-item
' service list in DG6), depending on the radio buttons. Each of these works out a time period from
' DG2 or from D1 and D2 and passes it to put_d2 or put_sd2, which fill the summary grid Dg4. Two
' flags stop this chain from running too early: ysh_ is 0 while DG2 is rebuilt, and yload stays
' True until the first Timer1 tick. Button2 copies whichever list is showing into an Excel
' workbook beside the executable.
Imports ADODB
Imports Microsoft.Win32
Imports System.Globalization

Public Class gen_rep
    Inherits System.Windows.Forms.Form
    ''' <summary>
    ''' table1, table2 and table3 hold name/code pairs for ComboBox1, ComboBox2 and ComboBox5; they
    ''' are filled once at load from cash1, deprat and dr_data.
    ''' </summary>
    Dim table1 As New DataTable
    Dim table2 As New DataTable
    Dim table3 As New DataTable
    ''' <summary>
    ''' table4 backs Dg3, table5 backs DG6, table6 backs DG2 and table7 backs Dg4; each report
    ''' method clears and refills its table rather than replacing it, so the grid bindings set up
    ''' once stay valid.
    ''' </summary>
    Dim table4 As New DataTable
    Dim table5 As New DataTable
    Dim table6 As New DataTable
    Dim table7 As New DataTable
    ''' <summary>
    ''' ysh_ is 0 while put_shift clears and refills DG2, so SelectionChanged events raised by that
    ''' rebuild find put_d1 or put_sd1 returning at once instead of reading a half-filled grid.
    ''' </summary>
    Dim ysh_ As Integer
    ''' <summary>
    ''' yload is True from load until Timer1 first ticks; put_d1 and DG2_SelectionChanged return
    ''' while it is set, so the events raised while the form is built produce no clinic report.
    ''' </summary>
    Dim yload As Boolean
    ''' <summary>
    ''' The tables are given their columns and bound before any rows are read, and the combo boxes
    ''' are filled before put_shift, because put_shift reads ComboBox1 and CheckBox1 to choose its
    ''' query.
    ''' </summary>
    Private Sub gen_rep_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Me.Top = 0
        ysh_ = 0
        yload = True
        table1.Columns.Add("name", GetType(System.String))
        table1.Columns.Add("code", GetType(System.String))

        ' DisplayMember shows the name, while SelectedValue gives the code that the report filters
        ' convert with Val.
        ComboBox1.DataSource = table1
        ComboBox1.DisplayMember = "name"
        ComboBox1.ValueMember = "code"

        table7.Columns.Add("العياده", GetType(System.String))
        table7.Columns.Add("العدد", GetType(System.String))
        table7.Columns.Add("اجمالي", GetType(System.String))


        table2.Columns.Add("name", GetType(System.String))
        table2.Columns.Add("code", GetType(System.String))

        ComboBox2.DataSource = table2
        ComboBox2.DisplayMember = "name"
        ComboBox2.ValueMember = "code"

        table3.Columns.Add("name", GetType(System.String))
        table3.Columns.Add("code", GetType(System.String))

        ComboBox5.DataSource = table3
        ComboBox5.DisplayMember = "name"
        ComboBox5.ValueMember = "code"

        ' The column order of table4 is relied on by index: cell 2 is the price and cell 7 the
        ' amount paid, both of which the overdue check in put_d1 compares, and Button2 exports
        ' cells 0 to 6.
        table4.Columns.Add("التاريخ", GetType(System.String))
        table4.Columns.Add("العياده", GetType(System.String))
        table4.Columns.Add("القيمه", GetType(System.String))
        table4.Columns.Add("اسم الطبيب", GetType(System.String))
        table4.Columns.Add("اسم المريض", GetType(System.String))
        table4.Columns.Add("الخزينه", GetType(System.String))
        table4.Columns.Add("الوقت", GetType(System.String))
        table4.Columns.Add("المسدد", GetType(System.String))
        Dg3.DataSource = table4


        table5.Columns.Add("التاريخ", GetType(System.String))
        table5.Columns.Add("اسم الخدمه / مستلوم", GetType(System.String))
        table5.Columns.Add("الكميه", GetType(System.String))
        table5.Columns.Add("السعر", GetType(System.String))
        table5.Columns.Add("الاجمالي", GetType(System.String))
        table5.Columns.Add("اسم المريض", GetType(System.String))
        table5.Columns.Add("الخزينه", GetType(System.String))

        ' put_d1 and put_sd1 read DG2 cells by index: 1 is the shift start, 2 the end (empty while
        ' the shift is open) and 5 the cash box code that filters the reports.
        table6.Columns.Add("مسلسل", GetType(System.String))
        ' The start and end are typed DateTime so that the Format strings below apply and the
        ' values convert back to Date without parsing text.
        table6.Columns.Add("مـــن", GetType(System.DateTime))
        table6.Columns.Add("الــــي", GetType(System.DateTime))
        table6.Columns.Add("الخزينه", GetType(System.String))
        table6.Columns.Add("اسم المسئول", GetType(System.String))
        table6.Columns.Add("كود الخزينه", GetType(System.String))

        DG2.DataSource = table6
        DG2.DefaultCellStyle.BackColor = Color.Khaki
        DG2.CellBorderStyle = DataGridViewCellBorderStyle.Raised

        DG2.Columns(0).DefaultCellStyle.Font = New Font("tahoma", 8, FontStyle.Bold)
        DG2.Columns(1).DefaultCellStyle.Font = New Font("tahoma", 8, FontStyle.Bold)
        DG2.Columns(2).DefaultCellStyle.Font = New Font("tahoma", 8, FontStyle.Bold)
        DG2.Columns(3).DefaultCellStyle.Font = New Font("tahoma", 8, FontStyle.Bold)
        DG2.Columns(2).DefaultCellStyle.Format = "tt hh:mm:ss yyyy/MM/dd"
        DG2.Columns(1).DefaultCellStyle.Format = "tt hh:mm:ss yyyy/MM/dd"

        DG2.ColumnHeadersDefaultCellStyle.Font = New Font("tahoma", 9, FontStyle.Bold)
        DG2.ColumnHeadersDefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
        DG2.Columns(0).Width = 60
        DG2.Columns(1).Width = 160
        DG2.Columns(2).Width = 160
        DG2.Columns(3).Width = 140
        DG2.Columns(4).Width = 140
        DG2.Columns(0).ReadOnly = True
        DG2.Columns(1).ReadOnly = True
        DG2.Columns(2).ReadOnly = True
        DG2.Columns(3).ReadOnly = True
        DG2.Columns(4).ReadOnly = True
        ' The cash box code is kept hidden; it exists only as a filter source for the single-shift
        ' reports.
        DG2.Columns(5).Visible = False
        Dim rs As New Recordset
        ' One Recordset is reused for the three lookup lists; each loop copies code and name into
        ' a new row until EOF, and the recordset is closed before the next Open.
        rs.Open("select * from cash1 ", db)
        While Not rs.EOF
            Dim rw As DataRow = table1.NewRow()
            rw(1) = rs("ccode").Value
            rw(0) = rs("cname").Value
            table1.Rows.Add(rw)
            rs.MoveNext()
        End While
        rs.Close()
        ComboBox1.SelectedIndex = -1
        ' Under Mono -1 leaves the first row's text once the table has several rows; a blank box is no choice.
        ComboBox1.Text = ""

        rs.Open("select * from deprat ", db)
        While Not rs.EOF
            Dim rw As DataRow = table2.NewRow()
            rw(1) = rs("code").Value
            rw(0) = rs("name").Value
            table2.Rows.Add(rw)
            rs.MoveNext()
        End While
        rs.Close()
        ComboBox2.SelectedIndex = -1
        ComboBox2.Text = ""

        rs.Open("select * from dr_data", db)
        While Not rs.EOF
            Dim rw As DataRow = table3.NewRow()
            rw(1) = rs("drcode").Value
            rw(0) = rs("drname").Value
            table3.Rows.Add(rw)
            rs.MoveNext()
        End While
        rs.Close()
        ComboBox5.SelectedIndex = -1
        ComboBox5.Text = ""

        ' Fills DG2 for the initial D1/D2 range before any report is shown; put_shift itself
        ' leaves ysh_ at 1, and the next line sets it again.
        put_shift()
        ysh_ = 1
        ' Timer1 defers the first report until the form's message loop runs; the Tick handler
        ' clears yload and calls put_d1.
        Timer1.Enabled = True
    End Sub




    ''' <summary>
    ''' Service mode: the department and doctor combo boxes are disabled. Disabling does not clear
    ''' their text, and put_sd1 and put_sd2 still filter on ComboBox5 when it holds text.
    ''' </summary>
    Private Sub RadioButton2_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RadioButton2.CheckedChanged
        If RadioButton2.Checked Then
            Label1.Enabled = False
            Label13.Enabled = False
            ComboBox2.Enabled = False
            ComboBox5.Enabled = False
            put_sd1()
        End If
    End Sub

    ''' <summary>
    ''' Clinic mode re-enables both filters and rebuilds the per-test list.
    ''' </summary>
    Private Sub RadioButton1_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RadioButton1.CheckedChanged
        If RadioButton1.Checked Then
            Label1.Enabled = True
            Label13.Enabled = True
            ComboBox2.Enabled = True
            ComboBox5.Enabled = True
            put_d1()

        End If
    End Sub
    ''' <summary>
    ''' Builds the clinic list. It chooses a period [f1, f2] from the shift grid, fills tmp_pay with
    ''' payment totals for that period and lists the matching tests with department, doctor,
    ''' patient, cash box and amount paid. Tests whose price exceeds the payment are shaded, a total
    ''' row is appended, and the same period goes to put_d2 for the per-department summary.
    ''' </summary>
    Sub put_d1()
        If ysh_ = 0 Then Exit Sub
        If yload Then Exit Sub
        ' The clinic grid and the service grid share one place on the form; only one of them is
        ' visible at a time.
        Dg3.Visible = True
        DG6.Visible = False
        Dg3.DefaultCellStyle.BackColor = Color.White
        Dg3.CellBorderStyle = DataGridViewCellBorderStyle.Raised
        Dg3.Columns(0).DefaultCellStyle.Font = New Font("tahoma", 9, FontStyle.Bold)
        Dg3.Columns(1).DefaultCellStyle.Font = New Font("tahoma", 9, FontStyle.Bold)
        Dg3.Columns(2).DefaultCellStyle.Font = New Font("tahoma", 9, FontStyle.Bold)
        Dg3.Columns(3).DefaultCellStyle.Font = New Font("tahoma", 9, FontStyle.Bold)
        Dg3.Columns(4).DefaultCellStyle.Font = New Font("tahoma", 9, FontStyle.Bold)
        Dg3.Columns(5).DefaultCellStyle.Font = New Font("tahoma", 9, FontStyle.Bold)
        Dg3.ColumnHeadersDefaultCellStyle.Font = New Font("tahoma", 9, FontStyle.Bold)
        Dg3.ColumnHeadersDefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
        Dg3.Columns(0).Width = 110
        Dg3.Columns(1).Width = 180
        Dg3.Columns(2).Width = 100
        Dg3.Columns(3).Width = 180
        Dg3.Columns(4).Width = 180
        Dg3.Columns(5).Width = 180
        Dg3.Columns(6).Width = 100
        Dim xd1 As String
        Dim xd2 As String
        ' xd1 and xd2 are the text bounds of whole days, midnight of D1's day and 23:59:59 of D2's
        ' day, and are used only in the literal shift query below.
        xd1 = Format(D1.Value.Date, "yyyy/MM/dd 00:00:00")
        xd2 = Format(D2.Value.Date, "yyyy/MM/dd 23:59:59")
        Dim rs As ADODB.Recordset
        Dim f1 As Date
        Dim f2 As Date
        ' With CheckBox2 checked, the period covers all the shifts listed in DG2. With it
        ' unchecked, the period is the one shift selected in DG2. With an empty DG2 both modes
        ' fall back to whole days from D1 to D2.
        If Me.CheckBox2.Checked Then
            If DG2.Rows.Count = 0 Then
                f1 = Format(D1.Value.Date, "yyyy/MM/dd 00:00:00")
                f2 = Format(D2.Value.Date, "yyyy/MM/dd 23:59:59")
            Else
                ' With no cash box chosen, the bounds come from the shift table directly. DG2 is
                ' non-empty here and was filled by the same range query, so the first row exists
                ' and its s_date is the earliest start.
                If ComboBox1.Text = "" Then
                    Dim rs0 As New ADODB.Recordset
                    rs0.Open("select * from shift where ( s_date >='" & xd1 & "' and s_date <='" & xd2 & "') order by s_date", db)
                    f1 = rs0.Fields("s_date").Value
                    rs0.Close()

                    ' Reopening and moving to the last row in s_date order takes the
                    ' latest-starting shift; its e_date ends the period, or Now when that shift is
                    ' still open.
                    rs0.open("select * from shift where ( s_date >='" & xd1 & "' and s_date <='" & xd2 & "') order by s_date", db)
                    rs0.MoveLast()
                    f2 = IIf(IsDBNull(rs0("e_date").Value), Now(), rs0("e_date").Value)
                    rs0.close()
                Else

                    ' With a cash box chosen, DG2 holds only that cash box's shifts, ordered by
                    ' scode, so the period runs from the first row's start to the last row's end,
                    ' or to the end of D2's day when that last shift is open.
                    f1 = DG2.Rows(0).Cells(1).Value.ToString
                    If IsDBNull(DG2.Rows(DG2.Rows.Count - 1).Cells(2).Value) Then
                        f2 = Format(D2.Value.Date, "yyyy/MM/dd 23:59:59")
                    Else
                        f2 = DG2.Rows(DG2.Rows.Count - 1).Cells(2).Value

                    End If
                End If
            End If
        Else
            If DG2.Rows.Count = 0 Then
                f1 = Format(D1.Value.Date, "yyyy/MM/dd 00:00:00")
                f2 = Format(D2.Value.Date, "yyyy/MM/dd 23:59:59")
            Else
                ' Single selected shift. Errors are ignored here, so with no selected cell the
                ' reads fail, f1 keeps the earliest date the server holds and f2 becomes now. An
                ' empty end cell means an open shift, and the period ends now.
                f1 = #1/1/1753#
                On Error Resume Next
                f1 = DG2.Rows(DG2.SelectedCells(0).RowIndex).Cells(1).Value.ToString
                If DG2.Rows(DG2.SelectedCells(0).RowIndex).Cells(2).Value.ToString = "" Then
                    f2 = Now()
                Else
                    f2 = DG2.Rows(DG2.SelectedCells(0).RowIndex).Cells(2).Value.ToString
                End If
                On Error GoTo 0
            End If
        End If
        ' f1 and f2 are the parameters of the two queries below, so they read the same in any
        ' culture. Rows with stat 2 are left out.
        Dim sql As String = " where ( rdate >=? and rdate <=?) and stat <> 2"
        ' Both queries below take their date bounds positionally: the parameters are appended in
        ' the order f1, f2, matching the first two ? markers of each command text.
        Dim cmd As New ADODB.Command
        cmd.ActiveConnection = db
        cmd.Parameters.Append(cmd.CreateParameter("f1", ADODB.DataTypeEnum.adDBTimeStamp, ADODB.ParameterDirectionEnum.adParamInput, 0, f1))
        cmd.Parameters.Append(cmd.CreateParameter("f2", ADODB.DataTypeEnum.adDBTimeStamp, ADODB.ParameterDirectionEnum.adParamInput, 0, f2))
        ' tmp_pay is emptied and refilled on every run, so it only ever holds payment totals for
        ' the current period. For example, payments of 50 and 30 on an_serial 7 inside the period
        ' give one row, serial 7 with tot 80.
        db.Execute("delete from tmp_pay")
        cmd.CommandText = "Insert Into tmp_pay (serial,tot) select an_serial,sum(aml) from payment where ( p_date >=? and p_date <=?) group by an_serial "
        cmd.Execute()

        ' Val turns the selected code into a number, so only digits are added to the SQL. An empty
        ' combo box adds no condition.
        If ComboBox2.Text <> "" Then
            sql &= " and r_type = " & Val(Me.ComboBox2.SelectedValue)
        End If
        If ComboBox5.Text <> "" Then
            sql &= " and test_data.drcode = " & Val(Me.ComboBox5.SelectedValue)
        End If

        ' In whole-list mode, CheckBox1 means all cash boxes and adds no condition; otherwise a
        ' chosen ComboBox1 limits the list to that cash box.
        If Me.CheckBox2.Checked Then
            If Me.CheckBox1.Checked Then
            Else
                If ComboBox1.Text = "" Then
                Else
                    sql &= " and test_data.csh_code = " & Val(Me.ComboBox1.SelectedValue)
                End If
            End If

        Else
            ' In single-shift mode the list is limited to the selected shift's cash box, taken
            ' from hidden column 5. If there is no selected cell, the error is skipped and no cash
            ' condition is added.
            On Error Resume Next
            If DG2.Rows.Count > 0 Then
                sql &= " and test_data.csh_code = " & Val(DG2.Rows(DG2.SelectedCells(0).RowIndex).Cells(5).Value.ToString)
            End If
            On Error GoTo 0
        End If

        rs = New ADODB.Recordset
        ' The LEFT OUTER joins keep a test even when its payment, doctor, cash box, department or
        ' patient row is missing; those cells come back as DBNull. tot is null when nothing was
        ' paid in the period.
        cmd.CommandText = "SELECT test_data.*,tmp_pay.tot,deprat.name as dname,drname, patient.pname AS pname,cname FROM  test_data LEFT OUTER JOIN tmp_pay ON test_data.serial = tmp_pay.serial LEFT OUTER JOIN dr_data ON test_data.drcode = dr_data.drcode LEFT OUTER JOIN cash1 ON test_data.csh_code = cash1.ccode LEFT OUTER JOIN deprat ON test_data.r_type = deprat.code LEFT OUTER JOIN patient ON test_data.pcode = patient.pcode " & sql & " Order By rdate"
        rs.Open(cmd)
        Dim rw As DataRow
        Dim sum As Single
        table4.Clear()
        While Not rs.EOF
            rw = table4.NewRow()
            rw(0) = Format(rs("rdate").Value, "yyyy/MM/dd")
            rw(1) = rs("dname").Value
            rw(2) = Format(rs("price").Value, "0.00")
            ' The running total adds the raw price, not the rounded text. With prices 120 and 30.5
            ' the total row shows 150.50.
            sum += rs("price").Value
            rw(3) = rs("drname").Value
            rw(4) = rs("pname").Value
            rw(5) = rs("cname").Value
            rw(6) = Format(rs("rdate").Value, "hh:mm tt")
            rw(7) = rs("tot").Value
            table4.Rows.Add(rw)
            rs.MoveNext()
        End While
        rs.Close()
        Dim XX As Integer
        ' A row is shaded when its price is above its paid amount, with DBNull read as 0. A price
        ' of 150.00 with 100 paid is shaded; an unpaid 150.00 (tot null) is shaded too; a fully
        ' paid row is not.
        For XX = 0 To Dg3.Rows.Count - 1
            If Val(IIf(IsDBNull(Dg3.Rows(XX).Cells(2).Value), 0, Dg3.Rows(XX).Cells(2).Value)) > Val(IIf(IsDBNull(Dg3.Rows(XX).Cells(7).Value), 0, Dg3.Rows(XX).Cells(7).Value)) Then
                Dg3.Rows(XX).DefaultCellStyle.BackColor = Color.Tomato
            End If
        Next
        ' The total row is added after the shading loop, so it is never shaded. It carries only
        ' the label in cell 1 and the sum in cell 2, and Button2 exports it with the data rows.
        rw = table4.NewRow()
        rw(1) = "الاجمالي"
        rw(2) = Format(sum, "0.00")
        table4.Rows.Add(rw)
        Dg3.RefreshEdit()
        ' put_d2 receives the same f1 and f2, so the summary covers the same window as the list.
        put_d2(f1, f2)
    End Sub
    ''' <summary>
    ''' Builds the service list. It uses the same period rules as put_d1 but skips tmp_pay and the
    ''' department filter, lists each service line with its quantity, price and amount, appends a
    ''' total row and passes the period to put_sd2. It checks only ysh_, not yload.
    ''' </summary>
    Sub put_sd1()
        If ysh_ = 0 Then Exit Sub

        Dg3.Visible = False
        DG6.Visible = True
        ' The grid is rebound and restyled on every run; table5 keeps the same columns, so the
        ' indices below stay valid.
        DG6.DataSource = table5
        DG6.DefaultCellStyle.BackColor = Color.White
        DG6.CellBorderStyle = DataGridViewCellBorderStyle.Raised
        DG6.Columns(0).DefaultCellStyle.Font = New Font("tahoma", 9, FontStyle.Bold)
        DG6.Columns(1).DefaultCellStyle.Font = New Font("tahoma", 9, FontStyle.Bold)
        DG6.Columns(2).DefaultCellStyle.Font = New Font("tahoma", 9, FontStyle.Bold)
        DG6.Columns(3).DefaultCellStyle.Font = New Font("tahoma", 9, FontStyle.Bold)
        DG6.Columns(4).DefaultCellStyle.Font = New Font("tahoma", 9, FontStyle.Bold)
        DG6.Columns(5).DefaultCellStyle.Font = New Font("tahoma", 9, FontStyle.Bold)
        DG6.ColumnHeadersDefaultCellStyle.Font = New Font("tahoma", 9, FontStyle.Bold)
        DG6.ColumnHeadersDefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
        DG6.Columns(0).Width = 110
        DG6.Columns(1).Width = 180
        DG6.Columns(2).Width = 90
        DG6.Columns(3).Width = 90
        DG6.Columns(4).Width = 90
        DG6.Columns(5).Width = 180
        DG6.Columns(6).Width = 100
        Dim xd1 As String
        Dim xd2 As String
        xd1 = Format(D1.Value.Date, "yyyy/MM/dd 00:00:00")
        xd2 = Format(D2.Value.Date, "yyyy/MM/dd 23:59:59")
        Dim f1 As Date
        Dim f2 As Date
        If Me.CheckBox2.Checked Then
            If DG2.Rows.Count = 0 Then
                f1 = Format(D1.Value.Date, "yyyy/MM/dd 00:00:00")
                f2 = Format(D2.Value.Date, "yyyy/MM/dd 23:59:59")
            Else
                If ComboBox1.Text = "" Then
                    Dim rs0 As New Recordset
                    ' The first row in s_date order gives the earliest start, as in put_d1.
                    rs0.Open("select * from shift where ( s_date >='" & xd1 & "' and s_date <='" & xd2 & "') order by s_date", db)
                    f1 = rs0.Fields("s_date").Value
                    rs0.Close()
                    ' Ordered by e_date with open shifts (null e_date) last, so MoveLast picks an
                    ' open shift, else the row with the greatest e_date.
                    rs0.open("select * from shift where ( s_date >='" & xd1 & "' and s_date <='" & xd2 & "') order by case when e_date is null then 1 else 0 end, e_date", db)
                    rs0.MoveLast()
                    f2 = IIf(IsDBNull(rs0("e_date").Value), Now(), rs0("e_date").Value)
                    rs0.close()
                Else

                    f1 = DG2.Rows(0).Cells(1).Value.ToString
                    If IsDBNull(DG2.Rows(DG2.Rows.Count - 1).Cells(2).Value) Then
                        f2 = Format(D2.Value.Date, "yyyy/MM/dd 23:59:59")
                    Else
                        f2 = DG2.Rows(DG2.Rows.Count - 1).Cells(2).Value

                    End If
                End If
            End If
        Else
            If DG2.Rows.Count = 0 Then
                f1 = Format(D1.Value.Date, "yyyy/MM/dd 00:00:00")
                f2 = Format(D2.Value.Date, "yyyy/MM/dd 23:59:59")
            Else
                f1 = #1/1/1753#
                On Error Resume Next
                f1 = DG2.Rows(DG2.SelectedCells(0).RowIndex).Cells(1).Value.ToString
                If DG2.Rows(DG2.SelectedCells(0).RowIndex).Cells(2).Value.ToString = "" Then
                    f2 = Now()
                Else
                    f2 = DG2.Rows(DG2.SelectedCells(0).RowIndex).Cells(2).Value.ToString
                End If
                On Error GoTo 0
            End If
        End If

        ' The date bounds are again the first two ? markers. The doctor and cash box conditions
        ' are added as literal numbers, so f1 and f2 remain the only parameters.
        Dim sql As String = " where ( rdate >=? and rdate <=?) and stat <> 2"
        Dim cmd As New ADODB.Command
        cmd.ActiveConnection = db
        cmd.Parameters.Append(cmd.CreateParameter("f1", ADODB.DataTypeEnum.adDBTimeStamp, ADODB.ParameterDirectionEnum.adParamInput, 0, f1))
        cmd.Parameters.Append(cmd.CreateParameter("f2", ADODB.DataTypeEnum.adDBTimeStamp, ADODB.ParameterDirectionEnum.adParamInput, 0, f2))

        If ComboBox5.Text <> "" Then
            sql &= " and test_data.drcode = " & Val(Me.ComboBox5.SelectedValue)
        End If
        If Me.CheckBox2.Checked Then
            If Me.CheckBox1.Checked Then
            Else
                If ComboBox1.Text = "" Then
                Else
                    sql &= " and test_data.csh_code = " & Val(Me.ComboBox1.SelectedValue)
                End If
            End If
        Else
            On Error Resume Next
            If DG2.Rows.Count > 0 Then
                sql &= " and test_data.csh_code = " & Val(DG2.Rows(DG2.SelectedCells(0).RowIndex).Cells(5).Value.ToString)
            End If
            On Error GoTo 0
        End If

        Dim rs As New Recordset
        ' srv_data is joined to items first and then to the test_data chain, so each service line
        ' keeps its item name. The rdate condition in the WHERE clause drops lines with no
        ' matching test. Lines with a null d_ser sort as if it were 1000, then by serial.
        cmd.CommandText = "SELECT srv_data.*, test_data.rdate ,cash1.cname, items.iname, patient.pname FROM patient RIGHT OUTER JOIN test_data ON patient.pcode = test_data.pcode LEFT OUTER JOIN cash1 ON test_data.csh_code = cash1.ccode RIGHT OUTER JOIN srv_data LEFT OUTER JOIN items ON srv_data.icode = items.code ON test_data.serial = srv_data.serial " & sql & " Order By isnull(d_ser,1000),serial"
        rs.Open(cmd)
        Dim rw As DataRow
        Dim sum As Single
        table5.Clear()
        While Not rs.EOF

            rw = table5.NewRow()
            rw(0) = Format(rs("rdate").Value, "yyyy/MM/dd")
            rw(1) = rs("iname").Value
            rw(2) = Format(rs("quan").Value, "0.00")
            rw(3) = Format(rs("price").Value, "0.00")
            ' The amount is price times quantity. For example, a quantity of 2 at 12.5 gives
            ' 25.00, and that product is what is added to the sum.
            rw(4) = Format(rs("price").Value * rs("quan").Value, "0.00")
            sum += rs("price").Value * rs("quan").Value
            rw(5) = rs("pname").Value
            rw(6) = rs("cname").Value
            table5.Rows.Add(rw)
            rs.MoveNext()
        End While
        rs.Close()

        ' The service total sits in cell 4, the amount column, unlike the clinic list, which puts
        ' its total under the price in cell 2.
        rw = table5.NewRow()
        rw(1) = "الاجمالي"
        rw(4) = Format(sum, "0.00")
        table5.Rows.Add(rw)
        put_sd2(f1, f2)
    End Sub
    ''' <summary>
    ''' Rebuilds DG2 with the shifts that start within the D1–D2 days, limited to one cash box when
    ''' ComboBox1 is chosen and CheckBox1 is clear. It does not run a report; each caller runs
    ''' put_d1 or put_sd1 afterwards.
    ''' </summary>
    Sub put_shift()
        ysh_ = 0

        Dim xd1 As String
        Dim xd2 As String
        xd1 = Format(D1.Value.Date, "yyyy/MM/dd 00:00:00")
        xd2 = Format(D2.Value.Date, "yyyy/MM/dd 23:59:59")
        Dim ycsh_code As Integer
        ' A code of 0 stands for all cash boxes. CheckBox1 or an empty ComboBox1 gives 0.
        If CheckBox1.Checked Then
            ycsh_code = 0
        Else
            If ComboBox1.Text = "" Then
                ycsh_code = 0
            Else
                ' SelectedValue holds the code text from table1, and assigning it to an Integer
                ' converts it to a number.
                ycsh_code = ComboBox1.SelectedValue
            End If
        End If


        Dim rs As New ADODB.Recordset


        If ycsh_code = 0 Then
            ' The all-cash-box list is ordered by start time, which put_d1 and put_sd1 rely on
            ' when they take row 0 as the earliest shift.
            rs.Open("select shift.*,wname,cname FROM cash1 RIGHT OUTER JOIN shift ON cash1.ccode = shift.cash_no LEFT OUTER JOIN worcker ON shift.man_ = worcker.wcode where  ( s_date >='" & xd1 & "' and s_date <='" & xd2 & "') order by s_date", db)
        Else
            ' The single-cash-box list is ordered by scode instead.
            rs.Open("select shift.*,wname,cname FROM cash1 RIGHT OUTER JOIN shift ON cash1.ccode = shift.cash_no LEFT OUTER JOIN worcker ON shift.man_ = worcker.wcode where  cash_no = " & ycsh_code & " and ( s_date >='" & xd1 & "' and s_date <='" & xd2 & "') order by scode", db)
        End If
        ' Clearing and refilling table6 raises DG2 selection events; ysh_ is 0 here, so the
        ' reports those events start return at once.
        table6.Clear()
        While Not rs.EOF

            Dim rw As DataRow = table6.NewRow()
            rw(0) = rs("scode").Value
            rw(1) = rs("s_date").Value
            ' An open shift's end is left as DBNull. The readers treat DBNull or empty text in
            ' cell 2 as a period that ends now, or at the end of D2's day.
            If IsDBNull(rs("e_date").Value) Then
            Else
                rw(2) = rs("e_date").Value
            End If
            rw(3) = rs("cname").Value
            rw(4) = rs("wname").Value
            rw(5) = rs("cash_no").Value
            table6.Rows.Add(rw)
            rs.MoveNext()
        End While
        ' Under Mono a filled grid has no current cell until a row is clicked; the first row is made current as Windows does.
        If DG2.Rows.Count > 0 Then DG2.CurrentCell = DG2.Rows(0).Cells(0)


        rs.Close()
        ' Reports are allowed again only once DG2 is complete.
        ysh_ = 1
    End Sub

    ''' <summary>
    ''' A date change can alter which shifts fall in range, so the shift list is rebuilt before the
    ''' report for the current mode.
    ''' </summary>
    Private Sub D1_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles D1.ValueChanged, D2.ValueChanged
        put_shift()
        If RadioButton2.Checked Then
            put_sd1()
        Else
            put_d1()
        End If

    End Sub

    ''' <summary>
    ''' A new cash box changes both the shift list and the cash filter. Picking one can raise both
    ''' this handler and the TextChanged one, and each rebuilds the shift list and the report.
    ''' </summary>
    Private Sub ComboBox1_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ComboBox1.SelectedIndexChanged
        put_shift()
        If RadioButton2.Checked Then
            put_sd1()
        Else
            put_d1()
        End If
    End Sub

    Private Sub ComboBox1_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ComboBox1.TextChanged
        put_shift()
        If RadioButton2.Checked Then
            put_sd1()
        Else
            put_d1()
        End If
    End Sub
    ''' <summary>
    ''' Fills Dg4 with, for each department, the number of tests and their total price in [yd1,
    ''' yd2], using the same department, doctor and cash box filters as put_d1.
    ''' </summary>
    Sub put_d2(ByVal yd1 As DateTime, ByVal yd2 As DateTime)
        Dim rs As ADODB.Recordset
        Dim sql As String = " WHERE (rdate >=? and rdate <= ? ) and stat <> 2 "
        Dim cmd As New ADODB.Command
        cmd.ActiveConnection = db
        cmd.Parameters.Append(cmd.CreateParameter("yd1", ADODB.DataTypeEnum.adDBTimeStamp, ADODB.ParameterDirectionEnum.adParamInput, 0, yd1))
        cmd.Parameters.Append(cmd.CreateParameter("yd2", ADODB.DataTypeEnum.adDBTimeStamp, ADODB.ParameterDirectionEnum.adParamInput, 0, yd2))
        If ComboBox2.Text <> "" Then
            sql &= " and test_data.r_type = " & Val(Me.ComboBox2.SelectedValue)
        End If
        If ComboBox5.Text <> "" Then
            ' The doctor code is bound as a third parameter, which matches the third ? because the
            ' department condition before it is literal text. Any new ? placed earlier in the SQL
            ' would shift this binding.
            sql &= " and test_data.drcode = ?"
            cmd.Parameters.Append(cmd.CreateParameter("drcode", ADODB.DataTypeEnum.adInteger, ADODB.ParameterDirectionEnum.adParamInput, 4, Val(Me.ComboBox5.SelectedValue)))
        End If

        If Me.CheckBox2.Checked Then
            If Me.CheckBox1.Checked Then
            Else
                If ComboBox1.Text = "" Then
                Else
                    sql &= " and test_data.csh_code = " & Val(Me.ComboBox1.SelectedValue)
                End If
            End If
        Else
            On Error Resume Next
            If DG2.Rows.Count > 0 Then
                sql &= " and test_data.csh_code = " & Val(DG2.Rows(DG2.SelectedCells(0).RowIndex).Cells(5).Value.ToString)
            End If
            On Error GoTo 0
        End If
        rs = New ADODB.Recordset
        ' The inner joins count only tests with a matching patient and department row. Expr1 is
        ' the test count and Expr2 the price sum per department.
        cmd.CommandText = "SELECT deprat.name,  test_data.r_type, COUNT(test_data.serial) AS Expr1, SUM(test_data.price) AS Expr2 FROM test_data INNER JOIN patient ON test_data.pcode = patient.pcode INNER JOIN deprat ON test_data.r_type = deprat.code " & sql & " GROUP BY deprat.name,test_data.r_type"
        rs.Open(cmd)
        ' Dg4 is rebound and restyled on every call, because put_sd2 fills the same table7.
        Dg4.DataSource = table7
        Dg4.DefaultCellStyle.BackColor = Color.PaleTurquoise
        Dg4.CellBorderStyle = DataGridViewCellBorderStyle.Raised

        Dg4.Columns(0).DefaultCellStyle.Font = New Font("tahoma", 9, FontStyle.Bold)
        Dg4.Columns(1).DefaultCellStyle.Font = New Font("tahoma", 9, FontStyle.Bold)
        Dg4.Columns(2).DefaultCellStyle.Font = New Font("tahoma", 9, FontStyle.Bold)


        Dg4.ColumnHeadersDefaultCellStyle.Font = New Font("tahoma", 9, FontStyle.Bold)
        Dg4.ColumnHeadersDefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter

        Dg4.Columns(0).Width = 150
        Dg4.Columns(1).Width = 50
        Dg4.Columns(2).Width = 80
        Dg4.Columns(2).ReadOnly = True
        Dg4.Columns(1).ReadOnly = True
        Dg4.Columns(0).ReadOnly = True


        table7.Clear()
        While Not rs.EOF
            Dim rw As DataRow = table7.NewRow()
            ' A null department name shows as an empty cell.
            rw(0) = IIf(IsDBNull(rs("name").Value), "", rs("name").Value)
            rw(1) = rs("expr1").Value
            rw(2) = Format(rs("expr2").Value, "0.00")
            table7.Rows.Add(rw)
            rs.MoveNext()
        End While
        rs.Close()

    End Sub
    ''' <summary>
    ''' Fills Dg4 with, for each item, the summed quantity and the summed quantity times price of
    ''' service lines whose test falls in [yd1, yd2] and has stat 1, under the same doctor and cash
    ''' box filters as put_sd1.
    ''' </summary>
    Sub put_sd2(ByVal yd1 As DateTime, ByVal yd2 As DateTime)
        Dim rs As ADODB.Recordset
        Dim sql As String = " WHERE (rdate >=? and rdate <= ? ) and stat = 1 "
        Dim cmd As New ADODB.Command
        cmd.ActiveConnection = db
        cmd.Parameters.Append(cmd.CreateParameter("yd1", ADODB.DataTypeEnum.adDBTimeStamp, ADODB.ParameterDirectionEnum.adParamInput, 0, yd1))
        cmd.Parameters.Append(cmd.CreateParameter("yd2", ADODB.DataTypeEnum.adDBTimeStamp, ADODB.ParameterDirectionEnum.adParamInput, 0, yd2))
        ' The doctor filter of put_sd1's list, so the totals are those of the rows it shows.
        If ComboBox5.Text <> "" Then
            sql &= " and test_data.drcode = ?"
            cmd.Parameters.Append(cmd.CreateParameter("drcode", ADODB.DataTypeEnum.adInteger, ADODB.ParameterDirectionEnum.adParamInput, 4, Val(Me.ComboBox5.SelectedValue)))
        End If
        If Me.CheckBox2.Checked Then
            If Me.CheckBox1.Checked Then
            Else
                If ComboBox1.Text = "" Then
                Else
                    ' The cash box conditions repeat those of put_sd1 and stay literal, so the
                    ' doctor code is still the third parameter.
                    sql &= " and test_data.csh_code = " & Val(Me.ComboBox1.SelectedValue)
                End If
            End If
        Else
            On Error Resume Next
            If DG2.Rows.Count > 0 Then
                sql &= " and test_data.csh_code = " & Val(DG2.Rows(DG2.SelectedCells(0).RowIndex).Cells(5).Value.ToString)
            End If
            On Error GoTo 0
        End If
        rs = New ADODB.Recordset
        ' Grouping by icode as well as iname keeps two items with the same name apart. Lines with
        ' no items row group under a null name, which is shown as an empty cell.
        cmd.CommandText = "SELECT SUM(srv_data.quan) AS Expr1, SUM(srv_data.quan * srv_data.price) AS Expr2, items.iname FROM srv_data LEFT OUTER JOIN items ON srv_data.icode = items.code LEFT OUTER JOIN test_data ON srv_data.serial = test_data.serial " & sql & " GROUP BY srv_data.icode, items.iname"
        rs.Open(cmd)
        Dg4.DataSource = table7
        Dg4.DefaultCellStyle.BackColor = Color.PaleTurquoise
        Dg4.CellBorderStyle = DataGridViewCellBorderStyle.Raised

        Dg4.Columns(0).DefaultCellStyle.Font = New Font("tahoma", 9, FontStyle.Bold)
        Dg4.Columns(1).DefaultCellStyle.Font = New Font("tahoma", 9, FontStyle.Bold)
        Dg4.Columns(2).DefaultCellStyle.Font = New Font("tahoma", 9, FontStyle.Bold)


        Dg4.ColumnHeadersDefaultCellStyle.Font = New Font("tahoma", 9, FontStyle.Bold)
        Dg4.ColumnHeadersDefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter

        Dg4.Columns(0).Width = 150
        Dg4.Columns(1).Width = 50
        Dg4.Columns(2).Width = 80
        Dg4.Columns(2).ReadOnly = True
        Dg4.Columns(1).ReadOnly = True
        Dg4.Columns(0).ReadOnly = True


        table7.Clear()
        While Not rs.EOF
            Dim rw As DataRow = table7.NewRow()
            rw(0) = IIf(IsDBNull(rs("iname").Value), "", rs("iname").Value)
            rw(1) = rs("expr1").Value
            rw(2) = Format(rs("expr2").Value, "0.00")
            table7.Rows.Add(rw)
            rs.MoveNext()
        End While
        rs.Close()
    End Sub

    Private Sub DG2_CellContentClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles DG2.CellContentClick

    End Sub

    ''' <summary>
    ''' After load, picking another shift reruns the current report. During put_shift the ysh_ check
    ''' inside the reports stops it.
    ''' </summary>
    Private Sub DG2_SelectionChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles DG2.SelectionChanged
        If yload Then Exit Sub
        If RadioButton2.Checked Then
            put_sd1()
        Else
            put_d1()
        End If

    End Sub

    ''' <summary>
    ''' Department and doctor changes leave the shift list as it is and only rerun the report.
    ''' </summary>
    Private Sub ComboBox2_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ComboBox2.SelectedIndexChanged
        If RadioButton2.Checked Then
            put_sd1()
        Else
            put_d1()
        End If
    End Sub

    Private Sub ComboBox5_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ComboBox5.SelectedIndexChanged
        If RadioButton2.Checked Then
            put_sd1()
        Else
            put_d1()
        End If
    End Sub


    Private Sub ComboBox2_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ComboBox2.TextChanged, ComboBox5.TextChanged
        If RadioButton2.Checked Then
            put_sd1()
        Else
            put_d1()
        End If
    End Sub

    ''' <summary>
    ''' CheckBox2 switches the period between all listed shifts and the selected shift, so only the
    ''' report needs rebuilding.
    ''' </summary>
    Private Sub CheckBox2_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CheckBox2.CheckedChanged
        If RadioButton2.Checked Then
            put_sd1()
        Else
            put_d1()
        End If
    End Sub

    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        Me.Close()
    End Sub
    ''' <summary>
    ''' Exports the visible list, Dg3 in clinic mode or DG6 in service mode, to a fixed file in the
    ''' Gen_report folder, replacing any earlier export of the same mode.
    ''' </summary>
    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click
        Dim xl_app = CreateObject("excel.Application")

        If xl_app Is Nothing Then
            MessageBox.Show("Excel is not properly installed!!")
            Exit Sub
        End If
        ' Excel automation can fail when the thread culture differs from Excel's language, so
        ' en-US is used until the workbook is closed. Finally restores it and quits Excel even when
        ' deleting or saving the old file throws.
        Dim xculture As System.Globalization.CultureInfo = System.Threading.Thread.CurrentThread.CurrentCulture
        System.Threading.Thread.CurrentThread.CurrentCulture = New System.Globalization.CultureInfo("en-US")
        Dim mybook As Object = xl_app.Workbooks.Add
        Dim mysheet As Object = mybook.Worksheets(1)
        xl_app.Visible = True


        ' The export folder sits beside the executable and is created on first use.
        Dim exdir As String = My.Application.Info.DirectoryPath & "\Gen_report"
        If Not System.IO.Directory.Exists(exdir) Then
            System.IO.Directory.CreateDirectory(exdir)
        End If
        Dim expth As String
        ' Each mode has its own file name, so exporting one mode does not overwrite the other.
        If RadioButton1.Checked Then
            expth = exdir & "\clinic_report.xls"
        Else
            expth = exdir & "\sevice_report.xls"
        End If
        Try
        ' An existing file is deleted first, so SaveAs writes the new workbook under that path.
        If Dir(expth) <> "" Then
            Kill(expth)
        End If
        mybook.SaveAs(expth)

        ' The data goes on a newly added sheet; Close with SaveChanges below writes it back to the
        ' path chosen by SaveAs.
        mysheet = mybook.Sheets.Add()
        mysheet.Name = "General Report"
        Dim i As Integer

        Dim j As Integer
        Dim cell As Integer
        i = 1
        cell = 1
        If RadioButton2.Checked Then
            mysheet.Cells(i, 1) = "التاريخ"
            mysheet.Cells(i, 2) = "اسم الخدمه / مستلوم"
            mysheet.Cells(i, 3) = "الكميه"
            mysheet.Cells(i, 4) = "السعر"
            mysheet.Cells(i, 5) = "الاجمالي"
            mysheet.Cells(i, 6) = "اسم المريض"
            mysheet.Cells(i, 7) = "الخزينه"
            ' Grid row i goes to sheet row i + 2, below the header in row 1, so the total row ends
            ' up as the last data row.
            For i = 0 To DG6.RowCount - 1
                cell = 1

                ' Only cells 0 to 6 are written; in clinic mode the paid column, cell 7, is not
                ' exported.
                For j = 0 To 6
                    mysheet.Cells(i + 2, cell) = DG6.Rows(i).Cells(j).Value
                    cell += 1
                Next
            Next
        Else
            mysheet.Cells(i, 1) = "التاريخ"
            mysheet.Cells(i, 2) = "العياده"
            mysheet.Cells(i, 3) = "القيمه"
            mysheet.Cells(i, 4) = "اسم الطبيب"
            mysheet.Cells(i, 5) = "اسم المريض"
            mysheet.Cells(i, 6) = "الخزينه"
            mysheet.Cells(i, 7) = "الوقت"
            For i = 0 To Dg3.RowCount - 1
                cell = 1

                For j = 0 To 6
                    mysheet.Cells(i + 2, cell) = Dg3.Rows(i).Cells(j).Value
                    cell += 1
                Next
            Next

        End If


        mybook.Close(SaveChanges:=True)
        Finally
        System.Threading.Thread.CurrentThread.CurrentCulture = xculture


        xl_app.Quit()
        releaseObject(mysheet)
        releaseObject(mybook)
        releaseObject(xl_app)
        End Try


        ' The confirmation runs only after the Finally block has restored the culture and released
        ' Excel.
        MsgBox("تم تصدير التقرير الي ملف " & expth)
    End Sub
    ''' <summary>
    ''' Releases a COM reference and then forces a garbage collection; any exception from the
    ''' release is caught.
    ''' </summary>
    Private Sub releaseObject(ByVal obj As Object)
        Try
            System.Runtime.InteropServices.Marshal.ReleaseComObject(obj)
            obj = Nothing
        Catch ex As Exception
            obj = Nothing
        Finally
            GC.Collect()
        End Try
    End Sub

    ''' <summary>
    ''' CheckBox1 means all cash boxes. It clears and locks ComboBox1, and clearing the text also
    ''' raises ComboBox1_TextChanged before the explicit rebuild below.
    ''' </summary>
    Private Sub CheckBox1_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CheckBox1.CheckedChanged
        If CheckBox1.Checked Then
            ComboBox1.Text = ""
            ComboBox1.Enabled = False
        Else
            ComboBox1.Enabled = True
        End If

        put_shift()
        If RadioButton2.Checked Then
            put_sd1()
        Else
            put_d1()
        End If
    End Sub

    Private Sub Dg4_CellContentClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles Dg4.CellContentClick

    End Sub

    Private Sub DG6_CellContentClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles DG6.CellContentClick

    End Sub

    ''' <summary>
    ''' Timer1 fires once: it disables itself and clears yload, then shows the first clinic report
    ''' now that the form and DG2 are ready.
    ''' </summary>
    Private Sub Timer1_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Timer1.Tick
        Timer1.Enabled = False
        yload = False

        put_d1()

    End Sub
End Class
