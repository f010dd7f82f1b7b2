' Builds a per-doctor pay report over a date range into the grid Dg3, optionally filtered by
' doctor and by department, and can send ticked rows to a print form. Load fills the department
' and doctor lists, then sets xready to 1 so that put_data starts querying. Every filter control's
' change event calls put_data. put_data totals each doctor's completed tests and, depending on the
' doctor type, fills salary columns through calc_per or calc_per2, or percentage-share columns
' from its own query. Button2 copies ticked rows into table print2 and opens frm_prn, and a
' double-click opens doc_sub_r for the selected doctor with the same dates.
Imports Microsoft.VisualBasic.Compatibility.VB6

Public Class doc_rep
    ''' <summary>
    ''' Gate for put_data: it is 0 while Load is still wiring up the combo boxes and 1 afterwards,
    ''' and put_data does nothing while it is 0.
    ''' </summary>
    Dim xready As Integer

    Private Sub Dg3_CellContentClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles Dg3.CellContentClick

    End Sub

    Private Sub doc_rep_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' When xar_en is 1, the form and label captions are replaced with Arabic text; otherwise
        ' the designer captions stay.
        If xar_en = 1 Then
            Me.Text = "تقرير الاطباء"
            Label1_3.Text = "من"
            Label1_5.Text = "الي"
            Label13.Text = "الدكتور"
            Label1.Text = "القسم1"
        End If

        ' The report uses eleven text columns, 0 to 10. The checkbox column added next becomes
        ' index 11, which Button2 reads to choose the rows to print, and it must exist before its
        ' width is set below.
        Dg3.ColumnCount = 11

        Dg3.DefaultCellStyle.BackColor = Color.Turquoise
        Dg3.CellBorderStyle = DataGridViewCellBorderStyle.Raised
        Dim chk_col As New DataGridViewCheckBoxColumn()
        Dg3.Columns.Add(chk_col)

        Dg3.Columns(0).DefaultCellStyle.Font = New System.Drawing.Font("tahoma", 10, FontStyle.Bold)
        Dg3.Columns(1).DefaultCellStyle.Font = New System.Drawing.Font("tahoma", 10, FontStyle.Bold)
        Dg3.Columns(2).DefaultCellStyle.Font = New System.Drawing.Font("tahoma", 10, FontStyle.Bold)
        Dg3.Columns(3).DefaultCellStyle.Font = New System.Drawing.Font("tahoma", 10, FontStyle.Bold)
        Dg3.Columns(4).DefaultCellStyle.Font = New System.Drawing.Font("tahoma", 10, FontStyle.Bold)
        Dg3.Columns(5).DefaultCellStyle.Font = New System.Drawing.Font("tahoma", 10, FontStyle.Bold)
        Dg3.Columns(6).DefaultCellStyle.Font = New System.Drawing.Font("tahoma", 10, FontStyle.Bold)
        Dg3.Columns(7).DefaultCellStyle.Font = New System.Drawing.Font("tahoma", 10, FontStyle.Bold)
        Dg3.Columns(8).DefaultCellStyle.Font = New System.Drawing.Font("tahoma", 10, FontStyle.Bold)
        Dg3.Columns(9).DefaultCellStyle.Font = New System.Drawing.Font("tahoma", 10, FontStyle.Bold)
        Dg3.Columns(10).DefaultCellStyle.Font = New System.Drawing.Font("tahoma", 10, FontStyle.Bold)
        Dg3.ColumnHeadersDefaultCellStyle.Font = New System.Drawing.Font("tahoma", 9, FontStyle.Bold)
        Dg3.ColumnHeadersDefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter

        Dg3.Columns(0).Width = 80
        Dg3.Columns(1).Width = 220
        Dg3.Columns(2).Width = 90
        Dg3.Columns(3).Width = 80
        Dg3.Columns(4).Width = 80
        Dg3.Columns(5).Width = 80
        Dg3.Columns(6).Width = 80
        Dg3.Columns(9).Width = 80
        Dg3.Columns(10).Width = 80
        Dg3.Columns(11).Width = 40



        Dg3.Columns(0).HeaderText = "كود"
        Dg3.Columns(1).HeaderText = "الاســــم"
        Dg3.Columns(2).HeaderText = "القسم"
        Dg3.Columns(3).HeaderText = "العدد"
        Dg3.Columns(4).HeaderText = "ا سعر"
        Dg3.Columns(5).HeaderText = "المرتب"
        Dg3.Columns(6).HeaderText = "ن كشوفات"
        Dg3.Columns(7).HeaderText = "ن اداخلي"
        Dg3.Columns(8).HeaderText = "ن خارجي"
        Dg3.Columns(9).HeaderText = "ع ايام"
        Dg3.Columns(10).HeaderText = "مستحق"

        ' Code and name cannot be edited. Any edit to other columns is lost on the next put_data,
        ' which clears and refills the grid.
        Dg3.Columns(0).ReadOnly = True
        Dg3.Columns(1).ReadOnly = True
        Dg3.Columns(2).ReadOnly = False
        Dg3.Columns(3).ReadOnly = False

        Dim rds As New ADODB.Recordset
        rds.Open("select * from deprat", db)
        ComboBox5.Items.Clear()

        ' i follows insertion order, so item i carries the code of the i-th department row;
        ' put_data reads that code back with GetItemData at the selected index.
        Dim i As Int16 = 0
        While Not rds.EOF
            ComboBox5.Items.Add(Trim(IIf(IsDBNull(rds.Fields("name").Value), " ", rds.Fields("name").Value)))
            SetItemData(ComboBox5, i, rds.Fields("code").Value)
            i = i + 1
            rds.MoveNext()
        End While

        rds.Close()
        ComboBox5.Text = ""
        ComboBox5.SelectedItem = -1

        Dim dr2 As New DataTable()
        dr2.Columns.Add("code", GetType(Integer))
        dr2.Columns.Add("name", GetType(String))
        rds.Open("select * from dr_data", db)
        ComboBox2.Items.Clear()
        ComboBox2.Text = ""
        i = 0
        While Not rds.EOF
            ' Doctor codes and names go into a DataTable bound to ComboBox2, so SelectedValue
            ' yields the doctor code directly.
            dr2.Rows.Add(rds.Fields("drcode").Value, rds.Fields("drname").Value)
            rds.MoveNext()
        End While
        rds.Close()
        ' The DataSource assignment and the SelectedIndex resets below raise SelectedIndexChanged
        ' and TextChanged. With xready at 0, put_data returns straight away for each of them.
        xready = 0
        ComboBox2.SelectedIndex = -1

        ComboBox2.DataSource = dr2

        ComboBox2.DisplayMember = "name"
        ComboBox2.ValueMember = "code"
        ComboBox2.SelectedIndex = -1
        xready = 1

        ' Users without permission 91 are pinned to their own doctor code and cannot pick another
        ' doctor. Setting SelectedValue here already triggers put_data, because xready is 1 by now.
        If xalow(xuser_perm, 91) = True Then

        Else
            ComboBox2.SelectedValue = yWdr_code
            ComboBox2.Enabled = False
        End If

        ' Fills the grid on open. Users with permission 91 get no selection change above, so
        ' without this call their grid would stay empty until a filter changed.
        put_data()
    End Sub


    Public Sub put_data()
        If xready = 0 Then Exit Sub
        ' The range runs from D1's date at the start of the day to D2's date at the end of the
        ' day, passed as text in year/month/day order. Picking the same day in both covers that
        ' whole day.
        Dim ss_where As String = " And (rdate >='" & Format(D1.Value.Date, "yyyy/MM/dd 00:00:00") & "' and rdate <= '" & Format(D2.Value.Date, "yyyy/MM/dd 23:59:59") & "') "

        Dim ss_having As String
        ' The doctor condition is appended after GROUP BY, so it forms a HAVING clause. The
        ' department is not grouped, so its condition joins the WHERE conditions in ss_where.
        ' Text typed into a box that matches no item filters on code 0.
        If ComboBox2.Text <> "" Then
            ss_having = " Having test_data.drcode = " & Val(ComboBox2.SelectedValue)
        End If

        ' Ticking CheckBox1 drops the department filter, whatever ComboBox5 shows.
        If CheckBox1.Checked = False Then
            If ComboBox5.Text <> "" Then
                ss_where = ss_where & " and test_data.r_type = " & If(ComboBox5.SelectedIndex = -1, 0, GetItemData(ComboBox5, ComboBox5.SelectedIndex))
            End If
        End If

        ' One row per doctor. Expr1 counts completed tests and Expr2 totals their price. pp sums
        ' price times the pers2 percent over tests whose in_out is 0 or null, and pp2 sums price
        ' times the pers percent over tests with in_out 1. Example: two in_out 0 tests at 100 and
        ' 50 with pers2 at 20 give a pp of 30.
        Dim ser As New ADODB.Recordset
        ser.Open("SELECT dr_data.day_per,dr_data.dr_type,dr_data.salery,dr_data.drname,test_data.drcode,sum(case when isnull(test_data.in_out,0)=0 then price*isnull(dr_data.pers2,0) /100 else 0 end ) as pp" & _
            " ,sum(case when isnull(test_data.in_out,0)=1 then price*isnull(dr_data.pers,0) /100 else 0 end ) as pp2 " & _
            ", COUNT(test_data.serial) AS Expr1, " & _
            "SUM(test_data.price) AS Expr2 FROM test_data LEFT OUTER JOIN " & _
            "deprat ON test_data.r_type = deprat.code LEFT OUTER JOIN " & _
            "dr_data ON test_data.drcode = dr_data.drcode WHERE(test_data.done = 1) and test_data.drcode <> 0   " & ss_where & " GROUP BY dr_data.dr_type,dr_data.drname,test_data.drcode,dr_data.salery,dr_data.day_per" & ss_having, db)

        Dim i As Integer
        i = 0
        ' The grid is rebuilt from scratch each time, so row index i matches the recordset
        ' position.
        Dg3.Rows.Clear()

        While ser.EOF = False
            Dg3.Rows.Add()
            Dg3.Rows(i).Cells(0).Value = IIf(IsDBNull(ser.Fields("drcode").Value), "", ser.Fields("drcode").Value)
            Dg3.Rows(i).Cells(1).Value = IIf(IsDBNull(ser.Fields("drname").Value), "", ser.Fields("drname").Value)
            Dim xxdr_type As Integer
            xxdr_type = IIf(IsDBNull(ser.Fields("dr_type").Value), 0, ser.Fields("dr_type").Value)
            ' Columns 5 to 10 start as a single space so each row has a value there. Button2 calls
            ' ToString on columns 6 to 10, which needs a value in every one of them.
            Dg3.Rows(i).Cells(5).Value = " "
            Dg3.Rows(i).Cells(6).Value = " "
            Dg3.Rows(i).Cells(7).Value = " "
            Dg3.Rows(i).Cells(8).Value = " "
            Dg3.Rows(i).Cells(9).Value = " "
            Dg3.Rows(i).Cells(10).Value = " "
            ' Type 0 doctors get either salery plus calc_per's extra-test amount when day_per is
            ' 0, or qualifying days and days times salery otherwise. Other types get the two
            ' percentage sums pp and pp2.
            If xxdr_type = 0 Then
                If IIf(IsDBNull(ser.Fields("day_per").Value), 0, ser.Fields("day_per").Value) = 0 Then
                    Dg3.Rows(i).Cells(5).Value = IIf(IsDBNull(ser.Fields("salery").Value), "", ser.Fields("salery").Value)
                    Dg3.Rows(i).Cells(6).Value = calc_per(IIf(IsDBNull(ser.Fields("drcode").Value), 0, ser.Fields("drcode").Value))
                Else
                    Dg3.Rows(i).Cells(9).Value = calc_per2(IIf(IsDBNull(ser.Fields("drcode").Value), 0, ser.Fields("drcode").Value))
                    ' Example: a salery of 300 with calc_per2 returning 4 days puts 1200 in column
                    ' 10. calc_per2 runs a second time here with the same argument.
                    Dg3.Rows(i).Cells(10).Value = calc_per2(IIf(IsDBNull(ser.Fields("drcode").Value), 0, ser.Fields("drcode").Value)) * IIf(IsDBNull(ser.Fields("salery").Value), 0, ser.Fields("salery").Value)
                End If
            Else
                Dg3.Rows(i).Cells(7).Value = ser.Fields("pp").Value
                Dg3.Rows(i).Cells(8).Value = ser.Fields("pp2").Value
            End If
            ' Types 0 and 1 get their own labels; any other value shows the third label.
            Dg3.Rows(i).Cells(2).Value = IIf(xxdr_type = 0, "ممارس", IIf(xxdr_type = 1, "اخصائي", "استشاري"))
            Dg3.Rows(i).Cells(3).Value = ser.Fields("expr1").Value
            Dg3.Rows(i).Cells(4).Value = ser.Fields("expr2").Value
            i = i + 1
            ser.MoveNext()
        End While

        ser.Close()
    End Sub

    ''' <summary>
    ''' Handles both D1 and D2, so changing either end of the range reruns the report.
    ''' </summary>
    Private Sub D1_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles D1.ValueChanged, D2.ValueChanged
        put_data()
    End Sub

    Private Sub Label1_3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Label1_3.Click

    End Sub

    ''' <summary>
    ''' Picking a doctor may raise both SelectedIndexChanged and TextChanged, so put_data can run
    ''' more than once per change. The same holds for ComboBox5.
    ''' </summary>
    Private Sub ComboBox2_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ComboBox2.SelectedIndexChanged
        put_data()
    End Sub

    Private Sub ComboBox2_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ComboBox2.TextChanged
        put_data()
    End Sub

    Private Sub ComboBox5_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ComboBox5.SelectedIndexChanged
        put_data()
    End Sub

    Private Sub ComboBox5_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ComboBox5.TextChanged
        put_data()
    End Sub

    Private Sub CheckBox1_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CheckBox1.CheckedChanged
        put_data()
    End Sub
    ''' <summary>
    ''' Uses the threshold test_n and the rate test_p from basic, then counts the doctor's completed
    ''' tests per calendar day within D1 to D2. Only doctors whose dr_type is 0 or null are counted,
    ''' and only the part of each day's count above the threshold is paid.
    ''' </summary>
    Public Function calc_per(ByVal xdr_c As Integer) As Integer

        Dim q As Integer
        Dim rdfin As New ADODB.Recordset : Dim t_num, t_per As Integer
        ' Fields are read straight after Open, so basic must hold at least one row; its first row
        ' supplies both settings.
        rdfin.Open("select * from basic", db)
        t_num = IIf(IsDBNull(rdfin.Fields("test_n").Value), 0, rdfin.Fields("test_n").Value)
        t_per = IIf(IsDBNull(rdfin.Fields("test_p").Value), 0, rdfin.Fields("test_p").Value)
        rdfin.Close()
        ' Dates are compared by calendar day through convert(date, ...), so any time within D1 or
        ' D2 counts. They go as parameters, D1 then D2, so the client's date format plays no part.
        Dim hh As String = " having (convert(date,test_data.rdate) >= ? and convert(date,test_data.rdate) <= ? ) and test_data.drcode = " & xdr_c
        Dim cmd As New ADODB.Command
        cmd.ActiveConnection = db
        cmd.CommandText = "SELECT  test_data.drcode,convert(date,test_data.rdate) ,COUNT(test_data.serial) AS Expr1 FROM test_data LEFT OUTER JOIN " & _
                      "deprat ON test_data.r_type = deprat.code LEFT OUTER JOIN " & _
                      "dr_data ON test_data.drcode = dr_data.drcode WHERE(test_data.done = 1) and test_data.drcode <> 0  and isnull(dr_data.dr_type,0) = 0 " & _
                      " GROUP BY test_data.drcode,convert(date,test_data.rdate) " & hh
        cmd.Parameters.Append(cmd.CreateParameter("d1", ADODB.DataTypeEnum.adDBDate, ADODB.ParameterDirectionEnum.adParamInput, 0, D1.Value.Date))
        cmd.Parameters.Append(cmd.CreateParameter("d2", ADODB.DataTypeEnum.adDBDate, ADODB.ParameterDirectionEnum.adParamInput, 0, D2.Value.Date))
        rdfin.Open(cmd)
        While rdfin.EOF = False
            ' Strictly greater, so a day with exactly t_num tests adds nothing.
            If rdfin.Fields("expr1").Value > t_num Then
                q = q + (rdfin.Fields("expr1").Value - t_num)

            End If
            rdfin.MoveNext()
        End While

        rdfin.Close()

        ' Example: with t_num 10 and t_per 5, days with 12, 8 and 15 tests add 2 + 0 + 5 = 7 extra
        ' tests, giving 35.
        calc_per = q * t_per

    End Function
    ''' <summary>
    ''' Groups tests per calendar day as calc_per does, but HAVING keeps only the days with at least
    ''' test_n tests, and the result is the number of such days. Example: with t_num 10, daily
    ''' counts of 12, 10 and 8 keep two days, because this test is &gt;= while calc_per's is &gt;.
    ''' </summary>
    Public Function calc_per2(ByVal xdr_c As Integer) As Integer

        Dim t_per As Integer
        Dim rdfin As New ADODB.Recordset : Dim t_num As Integer
        rdfin.Open("select * from basic", db)
        t_num = IIf(IsDBNull(rdfin.Fields("test_n").Value), 0, rdfin.Fields("test_n").Value)
        t_per = IIf(IsDBNull(rdfin.Fields("test_p").Value), 0, rdfin.Fields("test_p").Value)
        rdfin.Close()
        ' D1 and D2 go as parameters, as in calc_per.
        Dim hh As String = " having (convert(date,test_data.rdate) >= ? and convert(date,test_data.rdate) <= ? ) and test_data.drcode = " & xdr_c & " and COUNT(test_data.serial) >=" & t_num

        Dim cmd As New ADODB.Command
        cmd.ActiveConnection = db
        cmd.CommandText = "SELECT  test_data.drcode,convert(date,test_data.rdate) ,COUNT(test_data.serial) AS Expr1 FROM test_data LEFT OUTER JOIN " & _
                      "deprat ON test_data.r_type = deprat.code LEFT OUTER JOIN " & _
                      "dr_data ON test_data.drcode = dr_data.drcode WHERE(test_data.done = 1) and test_data.drcode <> 0  and isnull(dr_data.dr_type,0) = 0 " & _
                      " GROUP BY test_data.drcode,convert(date,test_data.rdate) " & hh
        cmd.Parameters.Append(cmd.CreateParameter("d1", ADODB.DataTypeEnum.adDBDate, ADODB.ParameterDirectionEnum.adParamInput, 0, D1.Value.Date))
        cmd.Parameters.Append(cmd.CreateParameter("d2", ADODB.DataTypeEnum.adDBDate, ADODB.ParameterDirectionEnum.adParamInput, 0, D2.Value.Date))
        rdfin.Open(cmd)
        ' The result is taken from RecordCount of this set, which holds one row per qualifying
        ' day.
        calc_per2 = rdfin.RecordCount
        rdfin.Close()


    End Function
    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        Me.Close()
    End Sub

    Private Sub Dg3_CellDoubleClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles Dg3.CellDoubleClick
        ' The row is taken from the first selected cell, not from e.RowIndex. All four values are
        ' set before Show so the detail form opens with them already filled in; an open one is
        ' closed first, since its Load alone reads them.
        If doc_sub_r.Visible Then doc_sub_r.Close()
        doc_sub_r.xdr_c = Trim(Dg3.Rows(Dg3.SelectedCells(0).RowIndex).Cells(0).Value.ToString)
        doc_sub_r.xdr_n = Trim(Dg3.Rows(Dg3.SelectedCells(0).RowIndex).Cells(1).Value.ToString)
        doc_sub_r.xd1 = D1.Value.Date
        doc_sub_r.xd2 = D2.Value.Date
        ' The detail form opens as a child window of MDIParent1.
        doc_sub_r.MdiParent = MDIParent1
        doc_sub_r.Show()
    End Sub

    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click
        Dim no_srvic As Integer

        Dim rds As New ADODB.Recordset
        ' print2 is emptied first, so it holds only the rows added below.
        db.Execute("delete from print2 ")
        rds.Open("select * from print2 ", db, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic)
        ' f1 stores the row's 1-based grid position, not a running count of printed rows, so gaps
        ' appear where rows are skipped.
        For i As Integer = 0 To Dg3.Rows.Count - 1
            ' A checkbox that was never ticked holds no value, which does not compare equal to
            ' True, so the row is skipped.
            If Dg3.Rows(i).Cells(11).Value = True Then
                rds.AddNew()
                rds.Fields("r").Value = i
                rds.Fields("f1").Value = i + 1
                ' f2 to f8 receive the name, the test count and columns 6 to 10; the total price
                ' and salery columns are not copied.
                rds.Fields("f2").Value = Dg3.Rows(i).Cells(1).Value.ToString
                rds.Fields("f3").Value = Dg3.Rows(i).Cells(3).Value.ToString
                rds.Fields("f4").Value = Dg3.Rows(i).Cells(6).Value.ToString
                rds.Fields("f5").Value = Dg3.Rows(i).Cells(7).Value.ToString
                rds.Fields("f6").Value = Dg3.Rows(i).Cells(8).Value.ToString
                rds.Fields("f7").Value = Dg3.Rows(i).Cells(9).Value.ToString
                rds.Fields("f8").Value = Dg3.Rows(i).Cells(10).Value.ToString

                no_srvic = no_srvic + 1
            End If
        Next i
        ' In ADO, each AddNew after the first saves the pending record, so a single Update at the
        ' end saves the last one. When no row was added, there is nothing to save.
        If no_srvic > 0 Then
            rds.Update()
        End If
        rds.Close()
        ' xtype is set to 6 before frm_prn is shown modally, and this handler waits until that
        ' form closes.
        frm_prn.xtype = 6
        frm_prn.ShowDialog()

    End Sub
End Class
