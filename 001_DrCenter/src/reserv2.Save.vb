' Saves a clinic visit entered on the reserv2 form. save_res first checks the form's inputs, the
' chosen cash box's newest shift and any same-day visit by the patient, then shows cash_scr and
' calls save_pat before the visit is written. It then inserts or updates the test_data row (new or
' edited according to xnew, with xser naming the edited row), logs it through writ_res_log, and
' may add or change a payment row whose id goes back into the visit's pay_id. It then replaces the
' visit's srv_data rows with the rows of grid Dg3, assigns a day serial when RadioButton2 is
' checked, and locks the form's inputs. Visit serials, payment ids and day serials are each found
' as the table maximum plus one.
Imports tmksec
Imports CrystalDecisions.CrystalReports.Engine
Imports CrystalDecisions.ReportSource
Imports CrystalDecisions.Shared
Imports Tmkfun
Imports VB6 = Microsoft.VisualBasic.Compatibility.VB6
Partial Public Class reserv2
    Inherits System.Windows.Forms.Form
    ''' <summary>
    ''' A failed check returns before anything is written. Once save_pat succeeds, the visit row is
    ''' written twice: first with its fields, then with pay_id once the payment step has run.
    ''' </summary>
    Sub save_res()
        Dim j As Integer
        Dim rst_max As ADODB.Recordset
        ' A cash box is required when TextBox14 holds a nonzero amount. Val reads empty or
        ' non-numeric text as 0, so such text skips this check.
        If Val(TextBox14.Text) <> 0 Then
            If ComboBox3.Text = "" Then
                MsgBox("ادخل الخزينة", , xapp)
                ComboBox3.Focus()
                Exit Sub
            End If

        End If
        If ComboBox5.Text = "" Then
            MsgBox("ادخل اسم العيادة", , xapp)
            ComboBox5.Focus()
            Exit Sub
        End If


        If TextBox2.Text = "" Then
            MsgBox("ادخل اسم المريض", , xapp)
            TextBox2.Focus()
            Exit Sub
        End If

        ' A cash box is also needed when TextBox10 minus TextBox17 is nonzero. For example, 200
        ' and 150 give 50 and need a box, while 150 and 150 give 0 and do not.
        If ComboBox3.Text = "" And Val(TextBox10.Text) - Val(TextBox17.Text) <> 0 Then
            MsgBox("ادخل اسم الخزينه", , xapp)
            ComboBox3.Focus()
            Exit Sub
        End If
        Dim rst As New ADODB.Recordset
        ' Only the date part of rdate is compared, and the reservation being saved is not its own
        ' match. A match only warns, and the user may continue.
        Dim cmd As New ADODB.Command
        cmd.ActiveConnection = db
        cmd.CommandText = "select * from test_data where pcode = " & Val(TextBox1.Text) & " and convert(date,[rdate]) = ? and serial <> " & Val(TextBox15.Text)
        cmd.Parameters.Append(cmd.CreateParameter("rdate", ADODB.DataTypeEnum.adDBDate, ADODB.ParameterDirectionEnum.adParamInput, 0, d3.Value.Date))
        rst.Open(cmd)
        If rst.RecordCount > 0 Then
            Dim yu As Integer = MsgBox("يوجد حجز سابق لهذا العميل في نفس اليوم .. هل تريد الاستمرار؟", MsgBoxStyle.YesNo)
            If yu = MsgBoxResult.No Then
                Exit Sub
            End If
        End If
        rst.Close()
        ' With no cash box chosen, code 0 is used, so the shift lookup below runs against cash_no
        ' 0.
        Dim csh_code As Integer
        If ComboBox3.Text = "" Then
            csh_code = 0
        Else
            csh_code = ComboBox3.SelectedValue
        End If
        ' Shifts are ordered by scode, so MoveLast lands on the newest one, and saving needs that
        ' shift to still be open (a null e_date). A cash box with no shifts at all passes.
        rst.Open("select * from shift where   cash_no = " & csh_code & " order by scode ", db, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic)
        If rst.RecordCount = 0 Then
        Else
            rst.MoveLast()
            If IsDBNull(rst.Fields("e_date").Value) Then
            Else
                MsgBox("لا يمكن حفظ البون بدون فتح ورديه جديده", , xapp)
                Exit Sub
            End If
        End If
        ' The doctor may be left empty only when xsrv is 1, and such visits store drcode 0 below.
        If ComboBox6.Text = "" And xsrv <> 1 Then
            MsgBox("ادخل اسم الطبيب", , xapp)
            ComboBox6.Focus()
            Exit Sub
        End If
        ' cash_scr is shown modally with TextBox25's amount in two decimals, so 75 becomes 75.00.
        ' An xok of 1 after it closes stops the save before save_pat or any visit row is written.
        cash_scr.TextBox1.Text = Format(Val(TextBox25.Text), "0.00")
        cash_scr.ShowDialog()

        If xok = 1 Then
            Exit Sub
        End If
        If save_pat() = False Then
            Exit Sub
        End If
        Dim dr_Code As Integer
        Dim auto_d As Integer
        ' check if dr pay ln///////////////////////////////////
        If ComboBox6.SelectedIndex = -1 Then
            dr_Code = 0
            auto_d = 0
        Else
            ' The doctor's code comes from the combo's item data, and auto_d is read from that
            ' doctor's dr_data row, with null read as 0. With no doctor selected, both stay 0.
            dr_Code = VB6.GetItemData(ComboBox6, ComboBox6.SelectedIndex)
            r2.Open("select * from dr_data where drcode = " & dr_Code, db)
            auto_d = IIf(IsDBNull(r2.Fields("auto_d").Value), 0, r2.Fields("auto_d").Value)
            r2.Close()
        End If


        If xnew = True Then
            r2.Open("select * from test_data", db, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic)
            r2.AddNew()
            Dim rst_lst As ADODB.Recordset
            rst_lst = New ADODB.Recordset
            ' A new serial is the current maximum plus one: a maximum of 41 gives 42, and an empty
            ' table, whose max is null, gives 1. It is written into TextBox15, which the payment
            ' and service rows below also read.
            rst_lst.Open("select max(serial) as ls from test_data", db)
            If rst_lst.RecordCount = 0 Then
                TextBox15.Text = 1
            Else
                TextBox15.Text = IIf(IsDBNull(rst_lst.Fields("ls").Value), 0, rst_lst.Fields("ls").Value) + 1
            End If
            rst_lst.Close()
        Else
            ' An edit reopens the row named by xser, while the serial field is then set from
            ' TextBox15, so the two are expected to agree.
            r2.Open("select * from test_data where serial = " & xser, db, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic)
        End If
        r2.Fields("serial").Value = Val(TextBox15.Text)
        r2.Fields("pcode").Value = Val(TextBox1.Text)
        ' rdate keeps d3's full date and time as text, while date keeps only the date part of d2.
        r2.Fields("rdate").Value = d3.Value.ToString
        r2.Fields("date").Value = d2.Value.Date
        If xsrv = 1 Then
            r2.Fields("drcode").Value = 0
        Else
            r2.Fields("drcode").Value = dr_Code
        End If
        ' done becomes 1 when the doctor has auto_d set or when xsrv is 1. Otherwise the field
        ' keeps its stored value.
        If auto_d = 1 Then
            r2.Fields("done").Value = 1
        End If
        If xsrv = 1 Then
            r2.Fields("done").Value = 1
        End If
        ' A company is optional: with no ComboBox4 selection, cocode is stored as null.
        If ComboBox4.SelectedIndex = -1 Then
            r2.Fields("cocode").Value = DBNull.Value
        Else
            r2.Fields("cocode").Value = VB6.GetItemData(ComboBox4, ComboBox4.SelectedIndex)
        End If
        If RadioButton8.Checked = True Then
            r2.Fields("new_rep").Value = 0
        Else
            r2.Fields("new_rep").Value = 1
        End If
        If RadioButton10.Checked = True Then
            r2.Fields("in_out").Value = 0
        Else
            r2.Fields("in_out").Value = 1
        End If
        ' Amounts go through Val, so empty or non-numeric boxes are stored as 0.
        r2.Fields("price").Value = Val(TextBox9.Text)
        r2.Fields("qtyn").Value = Val(TextBox27.Text)
        r2.Fields("prt_prs").Value = Val(TextBox28.Text)
        r2.Fields("disc").Value = Val(TextBox13.Text)
        r2.Fields("pat_p").Value = Val(TextBox10.Text)
        r2.Fields("tot_serv").Value = Val(Label34.Text)
        r2.Fields("com_p").Value = Val(TextBox11.Text)
        ' What was paid before (TextBox17) and what is received now (TextBox25).
        r2.Fields("payed").Value = Val(TextBox17.Text) + Val(TextBox25.Text)
        r2.Fields("bed_no").Value = Val(TextBox19.Text)
        r2.Fields("pat_lev").Value = CheckBox2.Checked
        r2.Fields("ch_pay").Value = zpay
        ' stat is 0 for RadioButton1, 1 for RadioButton2 and 2 otherwise. The payment branches
        ' below test the same three buttons.
        r2.Fields("stat").Value = IIf(RadioButton1.Checked = True, 0, IIf(RadioButton2.Checked = True, 1, 2))
        If ComboBox5.SelectedIndex = -1 Then
            r2.Fields("r_type").Value = DBNull.Value
        Else
            r2.Fields("r_type").Value = VB6.GetItemData(ComboBox5, ComboBox5.SelectedIndex)
        End If
        ' csh_code here is null when no cash box is selected, unlike the 0 used for the shift
        ' check.
        If ComboBox3.SelectedIndex = -1 Then
            r2.Fields("csh_code").Value = DBNull.Value
        Else
            r2.Fields("csh_code").Value = ComboBox3.SelectedValue
        End If

        ' This first Update stores the visit so writ_res_log can read the stored serial, codes,
        ' stat and price. The log gets 0 for a null r_type and an add or edit label chosen by
        ' xnew.
        r2.Update()
        writ_res_log(r2.Fields("serial").Value, r2.Fields("pcode").Value, r2.Fields("drcode").Value, IIf(xnew = True, "اضافه", "تعديل "), IIf(IsDBNull(r2.Fields("r_type").Value), 0, r2.Fields("r_type").Value), r2.Fields("stat").Value, r2.Fields("price").Value, Val(TextBox25.Text), ComboBox3.Text)
        ''''''''''''''''''''''''create payment
        Dim rst_pay As Object
        rst_pay = New ADODB.Recordset
        ' A new visit, or an edit without RadioButton3 checked, takes this branch. The else branch
        ' handles an edited visit with RadioButton3 checked.
        If xnew = True Or RadioButton3.Checked = False Then
            If xnew = True Then yid = 0
            ' A visit gets a payment row only when TextBox25, what is still due, is nonzero: on an
            ' edit what was paid stays paid. Otherwise yid keeps its value (0 for a new visit).
            If Val(TextBox25.Text) <> 0 Then
                ' The payment id is max(id) plus one, so 9 gives 10 and an empty payment table
                ' gives 1.
                rst_pay.Open("Select max(id) as lcode from payment", db)
                If rst_pay.RecordCount = 0 Then
                    yid = 1
                Else
                    yid = IIf(IsDBNull(rst_pay.Fields("lcode").Value), 0, rst_pay.Fields("lcode").Value) + 1
                End If
                rst_pay.Close()

                rst_pay.Open("Select * from payment", db, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic)
                rst_pay.AddNew()
                rst_pay.Fields("an_serial").Value = Val(TextBox15.Text)
                rst_pay.Fields("pay_t").Value = 0
                rst_pay.Fields("ccode").Value = ComboBox3.SelectedValue
                rst_pay.Fields("pcode").Value = Val(TextBox1.Text)
                rst_pay.Fields("id").Value = yid
                rst_pay.Fields("aml").Value = Val(TextBox25.Text)
                rst_pay.Fields("p_date").Value = d2.Value.ToString
                rst_pay.Fields("note").Value = ComboBox5.Text
                rst_pay.Fields("time_").Value = Format(Now, "HH:mm")
                rst_pay.Fields("user_").Value = xuser_code
                ' RadioButton1 gives cat 1 and type 0, RadioButton2 gives cat 0 and type 0, and
                ' RadioButton3 gives cat 2 and type 1.
                If RadioButton1.Checked = True Then
                    rst_pay.Fields("cat").Value = 1
                    rst_pay.Fields("type").Value = 0
                ElseIf RadioButton2.Checked = True Then
                    rst_pay.Fields("cat").Value = 0
                    rst_pay.Fields("type").Value = 0
                ElseIf RadioButton3.Checked = True Then
                    rst_pay.Fields("cat").Value = 2
                    rst_pay.Fields("type").Value = 1
                End If
                rst_pay.Update()
                rst_pay.Close()
            End If
        Else
            Dim xcash_code As Short
            If ComboBox3.SelectedIndex = -1 Then
                xcash_code = 0
            Else
                xcash_code = ComboBox3.SelectedValue
            End If
            If RadioButton3.Checked = True Then
                ' An xcan_id of 0 means no payment row is tied to this visit yet, so one is
                ' created from the amount already paid in TextBox17 and dated with the current
                ' time. Otherwise the row with id xcan_id is updated in place.
                If xcan_id = 0 Then
                    rst_pay.Open("Select max(id) as lcode from payment ", db)
                    If rst_pay.RecordCount = 0 Then
                        xcan_id = 1
                    Else
                        xcan_id = IIf(IsDBNull(rst_pay.Fields("lcode").Value), 0, rst_pay.Fields("lcode").Value) + 1
                    End If
                    rst_pay.Close()
                    rst_pay.Open("Select * from payment ", db, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic)
                    rst_pay.AddNew()
                    rst_pay.Fields("an_serial").Value = Val(TextBox15.Text)
                    rst_pay.Fields("pay_t").Value = 0
                    rst_pay.Fields("ccode").Value = ComboBox3.SelectedValue
                    rst_pay.Fields("pcode").Value = Val(TextBox1.Text)
                    rst_pay.Fields("id").Value = xcan_id
                    rst_pay.Fields("aml").Value = Val(TextBox17.Text)
                    rst_pay.Fields("p_date").Value = Now
                    rst_pay.Fields("type").Value = 1
                    rst_pay.Fields("cat").Value = 2
                    rst_pay.Fields("time_").Value = Format(Now, "HH:mm")
                    rst_pay.Fields("user_").Value = xuser_code
                    rst_pay.Fields("note").Value = ComboBox5.Text
                    rst_pay.Update()
                    rst_pay.Close()
                Else
                    ' The note is built into the SQL with single quotes doubled, so a clinic name
                    ' containing an apostrophe stays inside the string literal. type is 0 for
                    ' RadioButton1 or RadioButton2 and 1 otherwise.
                    db.Execute("Update payment set aml =" & Val(TextBox17.Text) & ",ccode=" & xcash_code & ",note='" & Replace(ComboBox5.Text, "'", "''") & "',type =" & IIf(RadioButton1.Checked = True, 0, IIf(RadioButton2.Checked = True, 0, 1)) & " where id = " & xcan_id)
                End If
            End If
        End If
        ' On an edit without a new payment row, pay_id receives whatever yid already holds.
        r2.Fields("pay_id").Value = yid
        ' This second Update on the same row stores pay_id, which is known only after the payment
        ' step.
        r2.Update()
        r2.Close()
        ' Service rows are replaced, not merged: every row for this serial is deleted and each
        ' grid row is written again from cells 0, 2 and 3. An empty grid therefore leaves the
        ' visit with no services.
        db.Execute("delete from srv_data where serial =" & Val(TextBox15.Text))
        ' %%%%%%%%%%%%%%%% save services
        r2.Open("select * from srv_data ", db, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic)
        For j = 0 To Dg3.Rows.Count - 1
            r2.AddNew()
            r2.Fields("serial").Value = Val(TextBox15.Text)
            r2.Fields("icode").Value = Dg3.Rows(j).Cells(0).Value
            r2.Fields("price").Value = Dg3.Rows(j).Cells(2).Value
            r2.Fields("quan").Value = Dg3.Rows(j).Cells(3).Value
            r2.Fields("date").Value = d3.Value.Date

            r2.Update()
        Next j


        r2.Close()
        ' %%%%%% create day serial
        If RadioButton2.Checked = True Then
            ' A nonzero xd_Ser is kept, so a visit is numbered once. The maximum is taken over
            ' today's date from Now, not the reservation date in d3.
            If xd_Ser = 0 Then
                rst_max = New ADODB.Recordset
                cmd = New ADODB.Command
                cmd.ActiveConnection = db
                ' When xres_way is 0, numbering is shared by all clinics. Otherwise each clinic,
                ' taken from the r_type of ComboBox5 (code 0 when the typed name is no list item),
                ' has its own sequence.
                If xres_way = 0 Then
                    cmd.CommandText = "select max(d_ser) as mx  from test_data where convert(date,[rdate]) = ?"
                Else
                    Dim xdep_code As Integer
                    If ComboBox5.SelectedIndex <> -1 Then xdep_code = VB6.GetItemData(ComboBox5, ComboBox5.SelectedIndex)
                    cmd.CommandText = "select max(d_ser) as mx  from test_data where r_type = " & xdep_code & " and convert(date,[rdate]) = ?"
                End If
                cmd.Parameters.Append(cmd.CreateParameter("rdate", ADODB.DataTypeEnum.adDBDate, ADODB.ParameterDirectionEnum.adParamInput, 0, Now.Date))
                rst_max.Open(cmd)

                If rst_max.RecordCount = 0 Then
                    xd_Ser = 310
                Else
                    ' Numbering starts above 310: with no day serial yet today, the null maximum
                    ' gives 311, and a maximum of 315 gives 316. The value is shown in TextBox18
                    ' and written to the visit by its serial.
                    xd_Ser = IIf(IsDBNull(rst_max.Fields("mx").Value), 310, rst_max.Fields("mx").Value) + 1
                End If
                TextBox18.Text = xd_Ser
                db.Execute("Update test_data set d_ser = " & xd_Ser & " where serial = " & Val(TextBox15.Text))
            End If
        End If


        ' After a save the entry controls are locked and only Button8 is enabled. Button3 is
        ' disabled twice in this list.
        Button3.Enabled = False
        TextBox15.Enabled = False
        TextBox1.Enabled = False
        d2.Enabled = False
        ComboBox5.Enabled = False
        d3.Enabled = False
        TextBox9.Enabled = False
        TextBox16.Enabled = False
        TextBox13.Enabled = False
        TextBox10.Enabled = False
        TextBox11.Enabled = False
        TextBox14.Enabled = False
        RadioButton8.Enabled = False
        RadioButton7.Enabled = False
        RadioButton10.Enabled = False
        RadioButton9.Enabled = False
        TextBox19.Enabled = False
        CheckBox2.Enabled = False
        ComboBox6.Enabled = False
        RadioButton1.Enabled = False
        RadioButton2.Enabled = False
        RadioButton3.Enabled = False
        TextBox18.Enabled = False
        ComboBox3.Enabled = False
        Button3.Enabled = False
        Button8.Enabled = True
    End Sub


End Class
