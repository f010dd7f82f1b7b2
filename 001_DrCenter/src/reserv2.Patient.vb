' Handles the patient and booking part of the reserv2 form: entering or editing a patient, the fee
' and discount for the chosen department, payments, and the printed report. Checking CheckBox1
' clears the patient fields and proposes the next patient code. save_pat then makes the same
' choice, inserting a new patient row or updating an existing one. Choosing a department in
' ComboBox5 loads its fee set, picks one fee from two radio pairs, and recomputes price, discount
' and net before calc_pat_per; the radio buttons and the price and percentage boxes feed the same
' chain. Button2 calls save_res, then fills a one-row print1 table with the form data and a queue
' estimate and prints it through a report file and the shell print command.
Imports CrystalDecisions.Shared
Partial Public Class reserv2
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Adds a patient when CheckBox1 is checked and otherwise updates the one whose code is in
    ''' TextBox1. It returns False without writing anything when the required field is empty or
    ''' that code names no patient.
    ''' </summary>
    Function save_pat() As Boolean


        ' Both branches leave the patient row open for the shared field assignments below, so the
        ' Update and Close at the end serve either path.
        If CheckBox1.Checked = True Then

            If TextBox2.Text = "" Then MsgBox("Please.. enter patient name") : Return (False)

            ' The next code is recomputed at save time rather than taken from the value shown when
            ' the box was checked, so rows added meanwhile are counted. On an empty table MAX
            ' yields NULL, which the IIf turns into 0, so the code becomes 1; with a highest code
            ' of 41 the new one is 42.
            r2.Open("Select max(Pcode) as lcode from patient ", db)
            If r2.RecordCount = 0 Then
                TextBox1.Text = 1
            Else
                TextBox1.Text = IIf(IsDBNull(r2.Fields("lcode").Value), 0, r2.Fields("lcode").Value) + 1
            End If

            r2.Close()

            ' A dynamic cursor with optimistic locking lets AddNew and the later Update write;
            ' AddNew appends regardless of the rows the select returns.
            r2.Open("select * from patient ", db, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic)
            r2.AddNew()

        Else
            If TextBox1.Text = "" Then
                MsgBox("Please.. enter patient name")
                Return False
            End If

            ' Val turns non-numeric text into 0, which then ends at the EOF check below unless a
            ' patient with code 0 exists.
            r2.Open("select * from patient where  pcode = " & Val(TextBox1.Text), db, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic)
            If r2.EOF Then r2.Close() : MsgBox("Patients not present") : Return False

        End If

        ' On the update path this writes back the same code that located the row.
        r2.Fields("pcode").Value = Val(Trim(TextBox1.Text))

        r2.Fields("pname").Value = Trim(TextBox2.Text)
        r2.Fields("paddr").Value = Trim(TextBox3.Text)
        r2.Fields("ptel").Value = Trim(TextBox4.Text)
        r2.Fields("pmob1").Value = Trim(TextBox5.Text)
        r2.Fields("pmob2").Value = Trim(TextBox6.Text)
        ' Empty or non-numeric age boxes store 0, whereas the combos below store NULL when nothing
        ' is selected.
        r2.Fields("age").Value = Val(TextBox7.Text)
        r2.Fields("ageM").Value = Val(TextBox8.Text)
        If ComboBox1.SelectedIndex = -1 Then
            r2.Fields("Gender").Value = System.DBNull.Value
        Else
            ' The stored value is the item data of the chosen entry, not its visible text.
            r2.Fields("Gender").Value = VB6.GetItemData(ComboBox1, ComboBox1.SelectedIndex)
        End If
        If ComboBox4.SelectedIndex = -1 Then
            r2.Fields("comp").Value = System.DBNull.Value
        Else
            r2.Fields("comp").Value = VB6.GetItemData(ComboBox4, ComboBox4.SelectedIndex)
        End If
        If ComboBox2.SelectedIndex = -1 Then
            r2.Fields("comp_cat").Value = System.DBNull.Value
        Else
            r2.Fields("comp_cat").Value = VB6.GetItemData(ComboBox2, ComboBox2.SelectedIndex)
        End If

        Dim xrResult As Boolean = True
        Dim xdt As Date
        ' Any text CDate cannot parse, including an unfilled mask, leaves the birth date NULL
        ' instead of failing the save.
        Try
            xdt = CDate(MaskedTextBox1.Text)
        Catch ex As Exception
            xrResult = False
        End Try

        If xrResult = True Then
            r2.Fields("bdate").Value = xdt.Date
        Else
            r2.Fields("bdate").Value = System.DBNull.Value
        End If


        r2.Update()

        r2.Close()

        Return True


    End Function
    ''' <summary>
    ''' Recomputes the age boxes each time the date box is left, so save_pat later stores age
    ''' figures that match the date.
    ''' </summary>
    Private Sub MaskedTextBox1_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles MaskedTextBox1.Validated
        'Define a date
        Dim dt As Date
        Dim xrResult As Boolean = True

        Try
            dt = CDate(MaskedTextBox1.Text)
        Catch ex As Exception
            xrResult = False
        End Try
        'we verify is a date
        Dim mth As Integer
        Dim yer As Integer
        If xrResult = True Then


            mth = 0
            yer = 0


            ' DateDiff by month counts month boundaries crossed, so the day of the month is
            ' ignored. A difference of 286 months gives yer = Fix(286 / 12) = 23 and mth = 286 -
            ' 276 = 10. Fix truncates toward zero, so a future date of -14 months gives -1 and -2.
            mth = DateAndTime.DateDiff(DateInterval.Month, dt.Date, Now.Date, FirstDayOfWeek.Sunday, FirstWeekOfYear.Jan1)

            yer = Fix(mth / 12)


            mth = mth - (yer * 12)

            TextBox8.Text = mth
            TextBox7.Text = yer
        Else


            ' An unparsable date blanks both age boxes rather than leaving values from an earlier
            ' date.
            TextBox7.Text = ""
            TextBox8.Text = ""


        End If


    End Sub

    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        ' The payment form receives the serial, patient, department text and the outstanding
        ' amount, the total in TextBox24 less the paid sum in TextBox17; 300 due with 100 paid
        ' passes 200.
        payment.xserial = TextBox15.Text
        payment.xp_name = TextBox2.Text
        payment.xnote = ComboBox5.Text
        payment.xam = Val(TextBox24.Text) - Val(TextBox17.Text)
        payment.xpcode = Val(TextBox1.Text)
        payment.ShowDialog()

        ' After the modal dialog closes, the paid total is reread from the database for this
        ' serial rather than added locally, so it reflects every payment stored against it; with
        ' no rows the sum is NULL and shows as 0.00.
        r4.Open("select sum(aml) as xtot from payment where  an_serial = " & Val(TextBox15.Text), db)

        TextBox17.Text = Format(IIf(IsDBNull(r4.Fields("xtot").Value), 0, r4.Fields("xtot").Value), "0.00")

        TextBox14.Enabled = False
        r4.Close()

    End Sub

    Private Sub Button4_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button4.Click
        Me.Close()

    End Sub

    Private Sub d2_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles d2.ValueChanged

    End Sub

    Private Sub RadioButton2_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RadioButton2.CheckedChanged

    End Sub

    Private Sub CheckBox1_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CheckBox1.CheckedChanged
        ' Only checking clears the form; unchecking leaves the loaded fields as they are, and
        ' save_pat then takes the update path.
        If CheckBox1.Checked = True Then
            TextBox2.Text = ""
            TextBox1.Text = ""
            TextBox3.Text = ""
            TextBox4.Text = ""
            TextBox5.Text = ""
            TextBox6.Text = ""
            TextBox8.Text = ""
            TextBox7.Text = ""
            MaskedTextBox1.Mask = "0000/00/00"

            ComboBox1.Text = ""
            ComboBox2.Text = ""

            ' The same next-code computation as in save_pat, here only for display; save_pat
            ' computes it again when saving.
            r2.Open("Select max(Pcode) as lcode from patient ", db)
            If r2.RecordCount = 0 Then
                TextBox1.Text = 1
            Else
                TextBox1.Text = IIf(IsDBNull(r2.Fields("lcode").Value), 0, r2.Fields("lcode").Value) + 1
            End If

            r2.Close()


            TextBox2.Focus()
        End If

    End Sub

    Private Sub RadioButton6_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles RadioButton6.Click
        ' Reads prs from the first row the basic table returns, NULL becoming 0, and uses it as
        ' both price and net with no discount applied.
        r2.Open("select * from basic", db)
        xprs = IIf(IsDBNull(r2.Fields("prs").Value), 0, r2.Fields("prs").Value)

        r2.Close()

        TextBox9.Text = xprs
        TextBox16.Text = xprs


        calc_pat_per()

    End Sub

    Private Sub RadioButton5_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles RadioButton5.Click

        ' Price and net are cleared before calc_pat_per recomputes from the emptied boxes.
        TextBox9.Text = ""
        TextBox16.Text = ""

        calc_pat_per()

    End Sub

    Private Sub RadioButton4_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles RadioButton4.Click

        TextBox9.Text = ""
        TextBox16.Text = ""

        calc_pat_per()

    End Sub

    Private Sub TextBox9_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox9.Validated, TextBox13.TextChanged

        ' Applies the percentage in TextBox13 as a discount, on leaving the price and on each change
        ' of the percentage. A price of 200 at 10 gives 20.00 off and 180.00 to pay.
        TextBox12.Text = Format(Val(TextBox9.Text) * Val(TextBox13.Text) / 100, "0.00")

        TextBox16.Text = Format(Val(TextBox9.Text) - Val(TextBox12.Text), "0.00")

        calc_pat_per()

    End Sub

    Private Sub Label25_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Label25.Click

    End Sub

    Private Sub Label9_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Label9.Click

    End Sub

    Private Sub GroupBox1_Enter(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles GroupBox1.Enter

    End Sub

    Private Sub ComboBox5_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ComboBox5.SelectedIndexChanged
        Dim r As New ADODB.Recordset()
        Dim xdep_code As Integer
        Dim xfee As Single

        If ComboBox5.Text = "" Then
            ' Empty text gives code 0, which is looked up like any other code.
            xdep_code = 0
        Else
            xdep_code = VB6.GetItemData(ComboBox5, ComboBox5.SelectedIndex)
        End If
        ' Only the deprat row with the matching code is read, joined to the default doctor's name;
        ' the left join keeps the row when no doctor matches, and the NULL name then shows as
        ' blank.
        r.Open("select deprat.*,dr_data.drname  FROM deprat LEFT OUTER JOIN dr_data ON deprat.def_doc = dr_data.drcode where code = " & xdep_code, db)
        If r.RecordCount > 0 Then
            xfee = IIf(IsDBNull(r.Fields("prs").Value), 0, r.Fields("prs").Value)

            ' These fee values and xsrv are set only when a row is found; otherwise they keep what
            ' an earlier selection left in them.
            yprs = IIf(IsDBNull(r.Fields("prs").Value), 0, r.Fields("prs").Value)
            yprs2 = IIf(IsDBNull(r.Fields("prs2").Value), 0, r.Fields("prs2").Value)
            yprs3 = IIf(IsDBNull(r.Fields("prs3").Value), 0, r.Fields("prs3").Value)
            yprs4 = IIf(IsDBNull(r.Fields("prs4").Value), 0, r.Fields("prs4").Value)
            xsrv = IIf(IsDBNull(r.Fields("service").Value), 0, r.Fields("service").Value)

            ComboBox6.Text = IIf(IsDBNull(r.Fields("drname").Value), "", r.Fields("drname").Value)

        End If


        r.Close()
        ' The prs value read above is always replaced here: RadioButton10 with RadioButton8 picks
        ' prs, RadioButton10 alone prs2, RadioButton8 alone prs3, neither prs4.
        If RadioButton10.Checked = True Then
            If RadioButton8.Checked = True Then
                xfee = yprs
            Else
                xfee = yprs2
            End If

        Else
            If RadioButton8.Checked = True Then
                xfee = yprs3
            Else
                xfee = yprs4
            End If
        End If
        TextBox28.Text = xfee

        ' Price is the unit fee times the count in TextBox27; a fee of 150 with a count of 2 gives
        ' 300.
        TextBox9.Text = xfee * Val(TextBox27.Text)

        ' The discount and the net follow the fee, as in TextBox27_Validated; calc_pat_per then
        ' sums the bill once (calc_tot).
        TextBox12.Text = Format(Val(TextBox9.Text) * Val(TextBox13.Text) / 100, "0.00")
        TextBox16.Text = Format(Val(TextBox9.Text) - Val(TextBox12.Text), "0.00")

        calc_pat_per()

    End Sub

    Private Sub d3_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles d3.KeyDown
        ' Enter moves to the next control the same way Tab does.
        If e.KeyCode = Keys.Enter Then
            SendKeys.Send("{TAB}")

        End If


    End Sub
    Private Sub d3_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles d3.ValueChanged


    End Sub
    Private Sub ComboBox3_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles ComboBox3.KeyDown
        If e.KeyCode = Keys.Enter Then
            d1.Visible = False
            SendKeys.Send("{TAB}")
        End If

    End Sub
    Private Sub ComboBox3_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ComboBox3.SelectedIndexChanged


    End Sub
    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click

        ' The second test reads Button3 again after save_res, so printing goes ahead only once
        ' Button3 is disabled by then.
        If Button3.Enabled = True Then
            save_res()

        End If


        If Button3.Enabled = False Then
            Dim ryp As New ADODB.Recordset
            ' print1 is emptied so it holds just the single row written below, which the report
            ' reads.
            db.Execute("delete from print1")

            ' With xres_way 0 the queue covers every department. Otherwise it covers only the
            ' department chosen in ComboBox5 (code 0 when the typed name is no list item).
            If xres_way = 0 Then
                ryp.Open("SELECT test_data.* from test_data  where  stat = 1 and isnull(done,0) <> 1  Order By isnull(d_ser,1000),serial", db)
            Else
                Dim xdep_code As Integer
                If ComboBox5.SelectedIndex <> -1 Then xdep_code = VB6.GetItemData(ComboBox5, ComboBox5.SelectedIndex)
                ryp.Open("SELECT test_data.* from test_data  where  r_type = " & xdep_code & " and stat = 1 and isnull(done,0) <> 1  Order By isnull(d_ser,1000),serial", db)

            End If

            ' Counts queued rows whose d_ser is below the number in TextBox18; a NULL d_ser counts
            ' as 0, so it is ahead of any positive number.
            Dim xd As Integer = Val(TextBox18.Text)
            Dim xdd As Integer = 0
            Dim h1, m1 As Integer
            Dim s As String
            Do Until ryp.EOF
                If xd > IIf(IsDBNull(ryp.Fields("d_ser").Value), 0, ryp.Fields("d_ser").Value) Then
                    xdd = xdd + 1
                End If
                ryp.MoveNext()
            Loop

            ' Each waiting entry stands for 15 minutes. Five entries give 75 minutes, h1 = 1 and
            ' m1 = 15, written as "1:15"; minutes are not zero-padded, so four entries give "1:0".
            h1 = (xdd * 15) \ 60
            m1 = (xdd * 15) - (h1 * 60)

            s = h1 & ":" & m1

            ryp.Close()

            ryp.Open("select * from print1", db, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic)
            ryp.AddNew()


            ryp.Fields("f1").Value = TextBox1.Text
            ryp.Fields("f2").Value = TextBox2.Text
            ryp.Fields("f12").Value = TextBox19.Text

            ' Puts the waiting count xdd and the time s together in one text field.
            ryp.Fields("f13").Value = "عدد المنتظرين : " & xdd & " مده الانتظار : " & s
            ryp.Fields("f3").Value = Format(d2.Value.Date, "yyyy/MM/dd")

            ryp.Fields("f11").Value = Format(Now, "hh:mm tt")
            ryp.Fields("f4").Value = TextBox7.Text
            ryp.Fields("f5").Value = TextBox4.Text
            ryp.Fields("user_c").Value = xuser_code
            ryp.Fields("f6").Value = TextBox24.Text
            ryp.Fields("f7").Value = ComboBox5.Text
            ' When the department's service flag is 1, the doctor name is left blank on the print.
            If xsrv = 1 Then
                ryp.Fields("f14").Value = " "
            Else
                ryp.Fields("f14").Value = ComboBox6.Text
            End If

            ' F9 holds TextBox24 minus TextBox25 with two decimals.
            ryp.Fields("F9").Value = Format(Val(TextBox24.Text) - Val(TextBox25.Text), "0.00")

            ryp.Fields("F8").Value = Format(d2.Value.Date, "yyyy/MM/dd")
            ryp.Fields("F10").Value = TextBox18.Text
            ryp.Fields("F16").Value = TextBox15.Text
            ryp.Fields("F17").Value = ComboBox3.Text
            ryp.Fields("F15").Value = xuser

            ryp.Update()

            ryp.Close()


            SetDefaultPrinter(xR_printer)


            ''''''''''=========================================''''''''''''''''''
            Dim crRep As CrystalDecisions.CrystalReports.Engine.ReportDocument

            Dim crParamVal As CrystalDecisions.Shared.ParameterDiscreteValue
            Dim crParamVals As CrystalDecisions.Shared.ParameterValues

            crRep = New CrystalDecisions.CrystalReports.Engine.ReportDocument

            ' The report file is loaded from the program's own folder.
            crRep.Load(My.Application.Info.DirectoryPath & "\CrystalReport11.rpt")


            Dim xConInfo As ConnectionInfo
            Dim crperApply As CrystalDecisions.CrystalReports.Engine.Table
            Dim crtLogOnInfo As TableLogOnInfo
            Dim crtLogOnInfos As TableLogOnInfos
            Dim crtables As CrystalDecisions.CrystalReports.Engine.Tables


            crtLogOnInfos = New TableLogOnInfos
            crtLogOnInfo = New TableLogOnInfo
            xConInfo = New CrystalDecisions.Shared.ConnectionInfo
            With xConInfo


                .DatabaseName = Trim(xsqldata)
                .UserID = "sa"
                .Password = xnet_pass

            End With

            crtables = crRep.Database.Tables
            ' Every table in the report gets the same connection details, so the report reads from
            ' the database named in xsqldata.
            For Each crperApply In crtables

                crtLogOnInfo = crperApply.LogOnInfo

                crtLogOnInfo.ConnectionInfo = xConInfo

                crperApply.ApplyLogOnInfo(crtLogOnInfo)

            Next

            crParamVals = New CrystalDecisions.Shared.ParameterValues
            crParamVal = New CrystalDecisions.Shared.ParameterDiscreteValue


            ' The report's xuser parameter gets xuser_code, the same value written to user_c in
            ' print1 above.
            crParamVal.Value = xuser_code

            crParamVals.Add(crParamVal)
            crRep.DataDefinition.ParameterFields("xuser").ApplyCurrentValues(crParamVals)


            ' Prints one uncollated copy of page 1 only.
            crRep.PrintToPrinter(1, False, 1, 1)

            write_log("reserv ---1")

            '=======================================================
            FileOpen(1, "c:\escapes.txt", OpenMode.Output)
            ' File number 1 was opened for output, so each run rewrites the file with just this
            ' line of fixed characters.
            PrintLine(1, Chr(27) & "p" & Chr(0) & Chr(25) & Chr(250))
            FileClose(1)


            write_log("reserv ---2")

            ' The shell print command sends that file to the port named in xD_port with a hidden
            ' window; Shell returns without waiting for it.
            Shell("print /d:" & Trim(xD_port) & " c:\escapes.txt", AppWinStyle.Hide)
            write_log("reserv ---3")

            '==============================
        Else
            MsgBox("لا يمكن طباعه الايصال قبل الحفظ", , xapp)

        End If


    End Sub

    Private Sub TextBox19_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox19.TextChanged

    End Sub

    Private Sub TextBox19_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox19.Validated
        Dim rr As New ADODB.Recordset
        ' No bed (saved as 0) is none to check.
        If Val(TextBox19.Text) = 0 Then Exit Sub

        Dim cmd As New ADODB.Command
        cmd.ActiveConnection = db
        cmd.CommandText = "select * from test_data where convert(date,[rdate]) = ? and bed_no = " & Val(TextBox19.Text) & " and isnull(pat_lev,0) = 0 "
        ' The date is bound as a parameter and rdate is converted to a date, so any row on that
        ' day matches whatever its time. Rows with pat_lev 0 or NULL are the only ones that count.
        cmd.Parameters.Append(cmd.CreateParameter("rdate", ADODB.DataTypeEnum.adDBDate, ADODB.ParameterDirectionEnum.adParamInput, 0, d3.Value.Date))
        rr.Open(cmd)

        ' Any matching row clears the bed number so the form does not keep a bed already held that
        ' day.
        If rr.RecordCount > 0 Then
            MsgBox("هذا السرير محجوز لمريض اخر ", , xapp)
            TextBox19.Text = ""
        End If

    End Sub

    Private Sub TextBox20_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox20.KeyDown
        ' The Down arrow moves focus into the grid to pick a row, and Enter hides the grid and
        ' moves on like Tab.
        If e.KeyCode = Keys.Down Then
            dg1.Focus()
        Else
            If e.KeyCode = Keys.Enter Then
                dg1.Visible = False
                SendKeys.Send("{TAB}")
            End If

        End If

    End Sub
    Private Sub TextBox20_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox20.TextChanged
        ' sear2 runs on each text change only while xv is 0.
        If xv = 0 Then
            sear2()
        End If

    End Sub
    Private Sub dg1_CellContentClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles dg1.CellContentClick

    End Sub
    Private Sub dg1_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles dg1.DoubleClick

        ' Takes the second column of the row holding the first selected cell, so a double click on
        ' any cell copies that row's value into ComboBox6.
        ComboBox6.Text = dg1.Rows(dg1.SelectedCells(0).RowIndex).Cells(1).Value.ToString
        dg1.Visible = False

    End Sub

End Class
