' Shows money totals for one cash box, chosen in ComboBox1, over either a whole-day date range or
' one shift picked from F2. Load fills ComboBox1 from cash1 and stores each ccode as the item
' data, then lists shifts with put_shift, then sums amounts into f1 with put_data. Changes to the
' cash box, the dates, the check box or the F2 row run these again. put_shift must run before
' put_data because put_data reads the shift code from the current F2 row. print_rep copies the f1
' totals into print1.
Imports Microsoft.VisualBasic.Compatibility.VB6

Public Class f_c_rep
    ''' <summary>
    ''' Shared recordsets: r1 holds single-row queries in put_data and r2 holds the cash box and
    ''' shift lists, so each must be closed before it is opened again.
    ''' </summary>
    Dim r1, r2 As ADODB.Recordset
    ''' <summary>
    ''' Set to 1 after the first activation, so the form is moved to the top-left corner only once.
    ''' </summary>
    Dim xopen As Integer
    ''' <summary>
    ''' Stays 0 until Load ends, so the date, check box and F2 handlers run no queries while the
    ''' controls are still being filled.
    ''' </summary>
    Dim xloaded As Integer
    Private Sub f_c_rep_Activated(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Activated
        If xopen = 0 Then
            Me.Location = New System.Drawing.Point(0, 0)
            xopen = 1
        End If
    End Sub
    Private Sub f_c_rep_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim i As Integer
        r1 = New ADODB.Recordset
        r2 = New ADODB.Recordset
        With F2
            ' Rows is raised to 2 before FixedRows is set, then cut back to 1, so only the fixed
            ' header row remains.
            .Rows = 2
            .FixedRows = 1
            .Rows = 1
            .ColWidth(0) = 1200
            .ColWidth(1) = 2500
            .ColWidth(2) = 2500
            .ColAlignment(0) = 4
            .ColAlignment(1) = 1
            .ColAlignment(2) = 1
            .TextMatrix(0, 0) = "رقم"
            .TextMatrix(0, 1) = "بداية"
            .TextMatrix(0, 2) = "نهاية"
            ' The header cells of columns 1 and 2 get their own CellAlignment, apart from the
            ' ColAlignment set for data cells.
            .Row = 0
            .Col = 1
            .CellAlignment = 4
            .Col = 2
            .CellAlignment = 4
        End With

        r2.Open("select * from cash1 ", db)
        ComboBox1.Items.Clear()
        i = 0
        Do While r2.EOF = False
            ' A null cname becomes a blank item, and i always matches the position Add used, so
            ' each item gets its own ccode as item data.
            ComboBox1.Items.Add(Trim(IIf(IsDBNull(r2("cname").Value) = True, " ", r2("cname").Value)))
            SetItemData(ComboBox1, i, r2("ccode").Value)
            i = i + 1
            r2.MoveNext()
        Loop
        r2.Close()
        ' With no text selected, put_shift and put_data both use cash number 0 on the first load.
        ComboBox1.Text = ""
        ComboBox1.SelectedItem = -1
        put_shift()
        put_data()
        xloaded = 1
    End Sub
    Public Sub put_data()
        Dim xc, xcash_no As Integer
        Dim xd1, xd2 As Date
        Dim det1, det2 As String
        Dim t1, t2 As Single
        Dim tex, tew As String

        ' Cash number 0 when nothing is chosen, otherwise the ccode stored as item data for the
        ' selected item.
        If ComboBox1.Text = "" Then xcash_no = 0 Else xcash_no = GetItemData(ComboBox1, ComboBox1.SelectedIndex)
        If CheckBox1.Checked = True Then
            ' Each bound is a day start or a day end, so both end days are fully included.
            xd1 = Format$(D1.Value.Date, "yyyy/MM/dd 00:00:00")
            xd2 = Format$(D2.Value.Date, "yyyy/MM/dd 23:59:59")
        Else
            ' Only the header row, or the header row current, means no shift is chosen, so the date
            ' range is used even with All Shift unchecked.
            If F2.Rows = 1 Or F2.Row = 0 Then
                xd1 = Format$(D1.Value.Date, "yyyy/MM/dd 00:00:00")
                xd2 = Format$(D2.Value.Date, "yyyy/MM/dd 23:59:59")
            Else
                ' The shift code is read with Val from column 0 of the current F2 row. The shift
                ' is also matched on the chosen cash box.
                r1.Open("select * from shift where  cash_no = " & xcash_no & " and scode = " & Val(F2.TextMatrix(F2.Row, 0)), db)
                xd1 = r1("s_date").Value
                If IsDBNull(r1("e_date").Value) = True Then
                    ' A shift with no end date is taken to run to the end of the To day.
                    xd2 = Format$(D2.Value.Date, "yyyy/MM/dd 23:59:59")
                Else
                    xd2 = r1("e_date").Value
                End If
                r1.Close()
            End If
        End If
        ' The two dates are the parameters of every query below, so they read the same in any culture.
        Dim cmd As New ADODB.Command
        cmd.ActiveConnection = db
        ' ADO binds "?" markers by position. Every query below has exactly two markers, in d1 then
        ' d2 order.
        cmd.Parameters.Append(cmd.CreateParameter("d1", ADODB.DataTypeEnum.adDBTimeStamp, ADODB.ParameterDirectionEnum.adParamInput, 0, xd1))
        cmd.Parameters.Append(cmd.CreateParameter("d2", ADODB.DataTypeEnum.adDBTimeStamp, ADODB.ParameterDirectionEnum.adParamInput, 0, xd2))
        det1 = " Where  (p_date >=? and p_date <=?) "
        tex = " Where (expdate >=? and expdate <=?) "
        tew = " Where  (cdate >=? and cdate <=?) "
        det2 = " Where ptype = 1 and (date >=? and date <=?) "
        If ComboBox1.Text = "" Then xc = 0 Else xc = GetItemData(ComboBox1, ComboBox1.SelectedIndex)
        ' det1 filters payment on ccode and tex filters dailyexp on cash_n. tew gets its cash
        ' column per query: cash_nT for transfers in, cash_nf for transfers out.
        det1 = det1 & " and ccode = " & xc
        tex = tex & " and cash_n = " & xc
        With f1
            .ColWidth(0) = 2500
            .ColWidth(1) = 1500
            ' Rows 0-3 hold incoming sums, row 4 their total, rows 5-8 outgoing sums, row 9 their
            ' total and row 10 the net.
            .Rows = 11
            .TextMatrix(0, 0) = "حجوزات"
            .TextMatrix(1, 0) = "مقدمات"
            .TextMatrix(2, 0) = "مقبوضات"
            .TextMatrix(3, 0) = "تحوبل الي الخزينة"
            .TextMatrix(4, 0) = "اجمالي مدفوعات"

            .TextMatrix(5, 0) = "الغاء حجوزات"
            .TextMatrix(6, 0) = "مصروفات"
            .TextMatrix(7, 0) = "تحويل من الخزينة"
            .TextMatrix(8, 0) = "مدفوعات"
            .TextMatrix(9, 0) = "اجمالي مصروفات"

            .TextMatrix(10, 0) = "الصافي"

            ' SUM returns null when no row matches, so the IIf shows 0.00. Rows 0-2 split payments
            ' of type 0 by cat 1, 0 and 3.
            cmd.CommandText = "select sum(aml) as tt from payment " & det1 & " and isnull(type,0)= 0 and cat = 1" : r1.Open(cmd)
            .TextMatrix(0, 1) = Format(IIf(IsDBNull(r1("tt").Value) = True, 0, r1("tt").Value), "0.00")
            r1.Close()
            cmd.CommandText = "select sum(aml) as tt from payment " & det1 & " and isnull(type,0)= 0 and cat = 0" : r1.Open(cmd)
            .TextMatrix(1, 1) = Format(IIf(IsDBNull(r1("tt").Value) = True, 0, r1("tt").Value), "0.00")
            r1.Close()
            cmd.CommandText = "select sum(aml) as tt from payment " & det1 & " and isnull(type,0)= 0 and cat = 3" : r1.Open(cmd)
            .TextMatrix(2, 1) = Format(IIf(IsDBNull(r1("tt").Value) = True, 0, r1("tt").Value), "0.00")
            r1.Close()
            cmd.CommandText = "select sum(caml) as tt from cach_t " & tew & " and cash_nT= " & xc : r1.Open(cmd)
            .TextMatrix(3, 1) = Format(IIf(IsDBNull(r1("tt").Value) = True, 0, r1("tt").Value), "0.00")
            r1.Close()
            ' CellForeColor affects only the cell at the current Row and Col, so each cell is
            ' selected before it is coloured.
            .Row = 4
            .Col = 0
            .CellForeColor = Color.Blue
            .Col = 1
            .CellForeColor = Color.Blue
            ' The total adds the formatted two-decimal texts. For example, 100.00 + 20.50 + 0.00 +
            ' 5.25 gives 125.75.
            t1 = Val(.TextMatrix(0, 1)) + Val(.TextMatrix(1, 1)) + Val(.TextMatrix(2, 1)) + Val(.TextMatrix(3, 1))
            .TextMatrix(4, 1) = Format(t1, "0.00")

            ' Payments of type 1 with cat 2 or 3 make up row 5.
            cmd.CommandText = "select sum(aml) as tt from payment " & det1 & " and isnull(type,0)= 1 and cat in (2, 3)" : r1.Open(cmd)
            .TextMatrix(5, 1) = Format(IIf(IsDBNull(r1("tt").Value) = True, 0, r1("tt").Value), "0.00")
            r1.Close()

            cmd.CommandText = "select sum(value) as tt from dailyexp " & tex : r1.Open(cmd)
            .TextMatrix(6, 1) = Format(IIf(IsDBNull(r1("tt").Value) = True, 0, r1("tt").Value), "0.00")
            r1.Close()
            cmd.CommandText = "select sum(caml) as tt from cach_t " & tew & " and cash_nf= " & xc : r1.Open(cmd)
            .TextMatrix(7, 1) = Format(IIf(IsDBNull(r1("tt").Value) = True, 0, r1("tt").Value), "0.00")
            r1.Close()
            ' det2 already carries ptype = 1, and the cash_n filter is added here.
            cmd.CommandText = "select sum(quan1) as tt from vencuspay " & det2 & " and cash_n= " & xc : r1.Open(cmd)
            .TextMatrix(8, 1) = Format(IIf(IsDBNull(r1("tt").Value) = True, 0, r1("tt").Value), "0.00")
            r1.Close()
            .Row = 8
            .Col = 0
            .CellForeColor = Color.Blue
            .Col = 1
            .CellForeColor = Color.Blue
            t2 = Val(.TextMatrix(5, 1)) + Val(.TextMatrix(6, 1)) + Val(.TextMatrix(7, 1)) + Val(.TextMatrix(8, 1))
            .TextMatrix(9, 1) = Format(t2, "0.00")

            .CellForeColor = Color.Red
            .Row = 9
            .Col = 0
            .CellForeColor = Color.Red
            .Col = 1
            .CellForeColor = Color.Red
            ' The net is incoming minus outgoing. For example, 125.75 - 40.00 shows 85.75.
            .TextMatrix(10, 1) = Format(t1 - t2, "0.00")
        End With

    End Sub
    Private Sub ComboBox1_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ComboBox1.SelectedIndexChanged
        ' A new cash box changes which shifts exist, so the shift list is rebuilt before the
        ' totals.
        put_shift()
        put_data()
    End Sub
    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        Me.Close()
    End Sub
    ''' <summary>
    ''' Writes one row of f1's column 1 for rows 0-9 into print1, stamped with xuser_code. The net
    ''' in row 10 is not stored.
    ''' </summary>
    Public Sub print_rep()
        Dim r As New ADODB.Recordset
        ' Deleting every row first leaves print1 holding only this one report row.
        db.Execute("delete from print1")
        ' A dynamic cursor with optimistic locking lets this recordset take AddNew and Update.
        r.Open("select * from print1", db, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic)
        r.AddNew()
        r.Fields("f1").Value = f1.TextMatrix(0, 1)
        r.Fields("f2").Value = f1.TextMatrix(1, 1)
        r.Fields("f3").Value = f1.TextMatrix(2, 1)
        r.Fields("f4").Value = f1.TextMatrix(3, 1)
        r.Fields("f5").Value = f1.TextMatrix(4, 1)
        r.Fields("F6").Value = f1.TextMatrix(5, 1)
        r.Fields("F7").Value = f1.TextMatrix(6, 1)
        r.Fields("f8").Value = f1.TextMatrix(7, 1)
        r.Fields("f9").Value = f1.TextMatrix(8, 1)
        r.Fields("f10").Value = f1.TextMatrix(9, 1)
        r.Fields("user_c").Value = xuser_code

        r.Update()
        r.Close()
    End Sub
    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click
        print_rep()
    End Sub

    ''' <summary>
    ''' One handler serves both date pickers. The shift list depends on the dates, so it is rebuilt
    ''' first.
    ''' </summary>
    Private Sub D1_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles D1.ValueChanged, D2.ValueChanged
        If xloaded = 1 Then
            put_shift()
            put_data()
        End If

    End Sub


    ''' <summary>
    ''' Lists the shifts of the chosen cash box whose start date falls in the whole-day range from
    ''' D1 to D2. Shifts that started earlier are left out even if they end inside the range.
    ''' </summary>
    Public Sub put_shift()
        Dim xcash_no As Integer
        Dim xd1, xd2 As Date
        xd1 = Format$(D1.Value.Date, "yyyy/MM/dd 00:00:00")
        xd2 = Format$(D2.Value.Date, "yyyy/MM/dd 23:59:59")
        If ComboBox1.Text = "" Then xcash_no = 0 Else xcash_no = GetItemData(ComboBox1, ComboBox1.SelectedIndex)
        Dim cmd As New ADODB.Command
        cmd.ActiveConnection = db
        cmd.Parameters.Append(cmd.CreateParameter("d1", ADODB.DataTypeEnum.adDBTimeStamp, ADODB.ParameterDirectionEnum.adParamInput, 0, xd1))
        cmd.Parameters.Append(cmd.CreateParameter("d2", ADODB.DataTypeEnum.adDBTimeStamp, ADODB.ParameterDirectionEnum.adParamInput, 0, xd2))
        cmd.CommandText = "select * from shift where  cash_no = " & xcash_no & " and ( s_date >=? and s_date <=?)"
        r2.Open(cmd)
        With F2
            ' Painting is held off while rows are added one by one.
            .Redraw = False
            ' Resetting to the header row alone drops the previous cash box's shifts.
            .Rows = 1
            Do While r2.EOF = False
                .Rows = .Rows + 1
                .TextMatrix(.Rows - 1, 0) = r2("scode").Value
                ' "hh" with "tt" shows a 12-hour clock with an AM/PM mark.
                .TextMatrix(.Rows - 1, 1) = Format$(r2("s_date").Value, "yyyy/MM/dd hh:mm tt")
                If IsDBNull(r2("e_date").Value) = True Then
                    ' A shift with no end date shows a blank end cell.
                    .TextMatrix(.Rows - 1, 2) = ""
                Else
                    .TextMatrix(.Rows - 1, 2) = Format$(r2("e_date").Value, "yyyy/MM/dd hh:mm tt")
                End If
                r2.MoveNext()
            Loop
            r2.Close()
            .Redraw = True
        End With
    End Sub

    Private Sub CheckBox1_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CheckBox1.CheckedChanged
        ' Only the totals change: the dates are unchanged, so the shift list stays valid.
        If xloaded = 1 Then put_data()
    End Sub

    Private Sub F2_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles F2.Enter
    End Sub

    Private Sub F2_RowColChange(ByVal sender As Object, ByVal e As System.EventArgs) Handles F2.RowColChange
        ' Moving to another F2 row picks a different shift. put_data uses it only while CheckBox1
        ' is unchecked.
        If xloaded = 1 Then put_data()
    End Sub
End Class
