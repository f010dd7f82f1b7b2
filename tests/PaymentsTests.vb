Imports Dr_Center

''' <summary>
''' Receipts and refunds (pay1/pay2), the account statement (acc), the cash box's shifts (shift1, shift2, shift3)
''' and the cashier report (f_c_rep). This machine's cash box is 1 (cash_def.stk).
''' </summary>
Public Class PaymentsTests

    ' Each test shows the main window and closes it at its end, so the next one that shows it loads it afresh.
    ' Cash boxes 1 and 2 with no shifts on box 1, patient 501 and company 601.
    Private Sub setup()
        Ui.Login()
        ' Tests rely on this reset rather than on their own cleanup. Box 1 starts with no shift at
        ' all. No payment exists for codes 501, 502, 601 or 602. Patient 502 and company 602 stay
        ' absent until a test inserts them with the columns it needs. Box 1 having no shift is
        ' what lets the plain receipt tests save; only the closed-shift test adds one.
        Ui.Exec("delete from cash1; insert into cash1 (ccode, cname) values (1, 'Main box'), (2, 'Second box'); delete from shift where cash_no = 1;
                 delete from payment where pcode in (501, 502, 601, 602);
                 delete from patient where pcode in (501, 502); insert into patient (pcode, pname) values (501, 'Pay Patient');
                 delete from company where ccode in (601, 602); insert into company (ccode, cname) values (601, 'Pay Company')")
        F.MDIParent1.Show()
    End Sub

    ' Opens pay1 from the menu on the patient (or company) whose code is typed in its search box.
    Private Sub open_pay1(ByVal code As String, ByVal company As Boolean)
        ' The later steps press the main toolbar's add, edit and delete buttons only while pay1 is
        ' open, so pay1 must be opened here before add_receipt or any of them.
        F.MDIParent1.PatientPaymentsToolStripMenuItem.PerformClick()
        ' The company option is chosen before the code is typed so the search runs over companies.
        ' The company test then expects 601's name in Dg3 and a payment saved with pay_t 1.
        If company Then F.pay1.RadioButton2.PerformClick()
        ' No search button is pressed. The tests read pay1's grids right after this assignment, so
        ' setting Text must be enough to list the account and its receipts.
        F.pay1.TextBox1.Text = code
    End Sub

    ' Adds a receipt (or a refund) of amount through the toolbar's add button and pay2's save.
    Private Sub add_receipt(ByVal amount As String, ByVal refund As Boolean)
        ' pay2 must open already tied to the account found in pay1: the callers only type an
        ' amount, yet expect the row under pay1's code, e.g. 501 for the 150 receipt.
        F.MDIParent1.ToolStripButton5.PerformClick()
        F.pay2.TextBox3.Text = amount
        ' Leaving the option alone saves a receipt with type 0. Checking it saves type 1, as the
        ' refund test's "501;0;1;1;35;3;1" shows.
        If refund Then F.pay2.RadioButton4.Checked = True
        ' The callers assert right after this press that pay1's list already holds the new row, so
        ' the save must also refresh pay1.
        F.pay2.Button3.PerformClick()
    End Sub

    ''' <summary>
    ''' Builds one entry per payment of the account as pcode;pay_t;type;ccode;aml;cat;user_ in id
    ''' order, joined by " / ". coalesce turns no rows into "", which the refusal tests compare
    ''' against. For example, "501;0;0;1;150;3;1" reads: patient payer, receipt, box 1, amount 150,
    ''' cat 3, user 1.
    ''' </summary>
    Private Function payments(ByVal pcode As Integer) As String
        Return CStr(Ui.Scalar("select coalesce(string_agg(concat_ws(';', pcode, pay_t, type, ccode, aml, cat, user_), ' / ' order by id), '') from payment where pcode = " & pcode))
    End Function

    ' What the Crystal stand-in printed while act ran.
    Private Function printed(ByVal act As Action) As String
        ' GetTempFileName creates an empty file, so a run that prints nothing reads back as "",
        ' which the shift tests assert. A fresh path per call keeps one capture apart from the
        ' next.
        Dim log = IO.Path.GetTempFileName()
        Environment.SetEnvironmentVariable("CRYSTAL_PRINT_LOG", log)
        Try
            act()
            ' The text is read inside Try, so it is taken before Finally clears the variable and
            ' deletes the file. If act throws, the read is skipped but the cleanup still runs.
            Return IO.File.ReadAllText(log)
        Finally
            ' Setting the variable to Nothing removes it from the process, so later printing is
            ' not pointed at the deleted file's path.
            Environment.SetEnvironmentVariable("CRYSTAL_PRINT_LOG", Nothing)
            IO.File.Delete(log)
        End Try
    End Function

    ''' <summary>
    ''' Joins one row's cells in column order with " | ". Convert.ToString maps an empty cell to "",
    ''' which is why the statement rows show "|  |" where a column is blank.
    ''' </summary>
    Private Function cells(ByVal g As DataGridView, ByVal r As Integer) As String
        Return String.Join(" | ", g.Rows(r).Cells.Cast(Of DataGridViewCell).Select(Function(c) Convert.ToString(c.Value)))
    End Function

    <Fact>
    Public Sub A_patient_receipt_is_saved_on_this_cash_box_and_listed()
        Ui.Run(Sub()
                   setup()
                   open_pay1("501", False)
                   add_receipt("150", False)
                   ' With no messages expected, a save refused for a missing name or a closed
                   ' shift, each of which leaves a message in later tests, would fail here.
                   Assert.Empty(Ui.Messages)
                   ' 150 is saved for 501 as a patient receipt (pay_t 0, type 0) on this machine's
                   ' box 1, with cat 3 and user 1.
                   Assert.Equal("501;0;0;1;150;3;1", payments(501))
                   Assert.Equal(1, F.pay1.Dg2.RowCount)
                   ' The list formats amounts with two decimals, so "150" typed becomes "150.00".
                   ' Column 3 holds the receipt's label, which the refund test expects to differ
                   ' for type 1.
                   Assert.Equal("150.00", F.pay1.Dg2.Rows(0).Cells(2).Value)
                   Assert.Equal("قبض", F.pay1.Dg2.Rows(0).Cells(3).Value)
                   F.pay1.Close()
                   F.MDIParent1.Close()
               End Sub)
    End Sub

    <Fact>
    Public Sub A_receipt_is_saved_for_a_patient_numbered_above_32767()
        Ui.Run(Sub()
                   setup()
                   ' Codes 1 to 32768 fill the patient table, so the list pay2 loads holds a
                   ' patient whose code is one past 32767, the largest 16-bit signed value. 501 is
                   ' skipped because setup already inserted it.
                   Ui.Exec("insert into patient (pcode, pname) select g, 'Patient ' || g from generate_series(1, 32768) g where g <> 501")
                   open_pay1("32768", False)
                   ' pay2 is driven directly instead of through add_receipt, because the patient
                   ' here is chosen by name in the combo rather than taken from pay1.
                   F.MDIParent1.ToolStripButton5.PerformClick()
                   F.pay2.RadioButton1.PerformClick()   ' a click on Patient loads the list again
                   F.pay2.ComboBox4.Text = "Patient 32768"
                   F.pay2.TextBox3.Text = "20"
                   F.pay2.Button3.PerformClick()
                   ' The saved pcode must be 32768 itself, not a value cut down or wrapped to 16
                   ' bits.
                   Assert.Equal("32768;0;0;1;20;3;1", payments(32768))
                   F.pay1.Close()
                   F.MDIParent1.Close()
               End Sub)
    End Sub

    <Fact>
    Public Sub A_company_receipt_is_saved_as_a_company_payment()
        Ui.Run(Sub()
                   setup()
                   open_pay1("601", True)
                   ' The company search alone fills Dg3 with the company's name in column 1,
                   ' before any receipt exists.
                   Assert.Equal("Pay Company", F.pay1.Dg3.Rows(0).Cells(1).Value)
                   add_receipt("400", False)
                   ' Same as the patient receipt except pay_t 1, which marks the payer as a
                   ' company.
                   Assert.Equal("601;1;0;1;400;3;1", payments(601))
                   Assert.Equal(1, F.pay1.Dg2.RowCount)
                   F.pay1.Close()
                   F.MDIParent1.Close()
               End Sub)
    End Sub

    <Fact>
    Public Sub A_refund_is_saved_as_type_1_and_listed_as_a_return_also_when_edited()
        Ui.Run(Sub()
                   setup()
                   open_pay1("501", False)
                   add_receipt("35", True)
                   ' A refund keeps box 1 and cat 3 like a receipt; only type turns to 1.
                   Assert.Equal("501;0;1;1;35;3;1", payments(501))
                   Assert.Equal("مرتجع", F.pay1.Dg2.Rows(0).Cells(3).Value)
                   ' Making row 0 current is what the edit button opens in pay2.
                   F.pay1.Dg2.CurrentCell = F.pay1.Dg2.Rows(0).Cells(0)   ' edited, it stays a refund
                   F.MDIParent1.ToolStripButton6.PerformClick()
                   F.pay2.TextBox3.Text = "25"
                   ' Only the amount changes, from 35 to 25. The edit must not reset the refund
                   ' option, so type stays 1 and the list keeps the refund label.
                   F.pay2.Button3.PerformClick()
                   Assert.Equal("501;0;1;1;25;3;1", payments(501))
                   Assert.Equal("مرتجع", F.pay1.Dg2.Rows(0).Cells(3).Value)
                   F.pay1.Close()
                   F.MDIParent1.Close()
               End Sub)
    End Sub

    <Fact>
    Public Sub Editing_a_receipt_keeps_its_id_and_saves_the_new_amount()
        Ui.Run(Sub()
                   setup()
                   ' The receipt is inserted straight into the table on box 2, with a fixed id and
                   ' a note. This lets the edit be checked for keeping fields that pay2 did not
                   ' create itself.
                   Ui.Exec("insert into payment (id, pcode, ccode, aml, p_date, pay_t, type, cat, note) values (9501, 501, 2, 80, '2026-01-10 09:00', 0, 0, 3, 'first')")
                   open_pay1("501", False)
                   F.pay1.Dg2.CurrentCell = F.pay1.Dg2.Rows(0).Cells(0)
                   F.MDIParent1.ToolStripButton6.PerformClick()
                   ' pay2 loads the stored row: the id, the payer's name, the box name looked up
                   ' from ccode 2, and the amount with two decimals.
                   Assert.Equal("9501", F.pay2.TextBox1.Text)
                   Assert.Equal("Pay Patient", F.pay2.ComboBox4.Text)
                   Assert.Equal("Second box", F.pay2.ComboBox2.Text)
                   Assert.Equal("80.00", F.pay2.TextBox3.Text)
                   F.pay2.TextBox3.Text = "95"
                   ' The note carries a single quote, so the save must pass it through intact
                   ' instead of ending an SQL string literal early.
                   F.pay2.TextBox4.Text = "it's corrected"
                   F.pay2.Button3.PerformClick()
                   Assert.Empty(Ui.Messages)
                   ' After saving, the row keeps id 9501, box 2 and its original day. Only aml and
                   ' note take the new values.
                   Assert.Equal("9501;95;2;it's corrected;2026-01-10", Ui.Scalar("select concat_ws(';', id, aml, ccode, note, p_date::date) from payment where pcode = 501"))
                   Assert.Equal("95.00", F.pay1.Dg2.Rows(0).Cells(2).Value)
                   F.pay1.Close()
                   F.MDIParent1.Close()
               End Sub)
    End Sub

    <Fact>
    Public Sub A_receipt_of_a_nameless_patient_opens_for_edit()
        Ui.Run(Sub()
                   setup()
                   ' A null pname checks that loading a receipt copes with a payer whose name is
                   ' null in the database.
                   Ui.Exec("update patient set pname = null where pcode = 501;
                            insert into payment (id, pcode, ccode, aml, p_date, pay_t, type, cat) values (9503, 501, 1, 70, '2026-01-10 09:00', 0, 0, 3)")
                   open_pay1("501", False)
                   F.pay1.Dg2.CurrentCell = F.pay1.Dg2.Rows(0).Cells(0)
                   F.MDIParent1.ToolStripButton6.PerformClick()
                   ' The null name shows as an empty combo, while the amount still loads as
                   ' "70.00".
                   Assert.Equal("", F.pay2.ComboBox4.Text)
                   Assert.Equal("70.00", F.pay2.TextBox3.Text)
                   ' An edit that is not saved leaves pay2 open, so it is closed here before pay1.
                   F.pay2.Close()
                   F.pay1.Close()
                   F.MDIParent1.Close()
               End Sub)
    End Sub

    <Fact>
    Public Sub A_receipt_for_a_name_not_in_the_list_is_not_saved()
        Ui.Run(Sub()
                   setup()
                   open_pay1("501", False)
                   F.MDIParent1.ToolStripButton5.PerformClick()
                   F.pay2.RadioButton2.PerformClick()
                   F.pay2.ComboBox4.Text = "Pay Compny"   ' typed, not picked from the list
                   F.pay2.TextBox3.Text = "150"
                   F.pay2.Button3.PerformClick()
                   ' The misspelt name is one letter off company 601's name. The save must be
                   ' refused with that single message and write nothing for 601, so only an exact
                   ' listed name is accepted.
                   Assert.Equal({"ادخل اسم المريض/الشركة"}, Ui.Messages.ToArray())
                   Assert.Equal("", payments(601))
                   F.pay2.Close()
                   F.pay1.Close()
                   F.MDIParent1.Close()
               End Sub)
    End Sub

    <Fact>
    Public Sub Deleting_a_receipt_asks_first_and_a_no_keeps_it()
        Ui.Run(Sub()
                   setup()
                   Ui.Exec("insert into payment (id, pcode, ccode, aml, p_date, pay_t, type, cat) values (9502, 501, 1, 60, '2026-01-10 09:00', 0, 0, 3)")
                   open_pay1("501", False)
                   F.pay1.Dg2.CurrentCell = F.pay1.Dg2.Rows(0).Cells(0)
                   ' The first press is answered No: the question is asked once and the row with
                   ' id 9502 must survive.
                   Ui.Reply = DialogResult.No
                   F.MDIParent1.ToolStripButton7.PerformClick()
                   Assert.Equal({"هل تريد إلغاء هذا القبض ؟"}, Ui.Messages.ToArray())
                   Assert.Equal(1, CInt(Ui.Scalar("select count(*) from payment where id = 9502")))
                   ' The second press, answered Yes, deletes the row, and pay1's list must refresh
                   ' down to zero rows.
                   Ui.Reply = DialogResult.Yes
                   F.MDIParent1.ToolStripButton7.PerformClick()
                   Assert.Equal(0, CInt(Ui.Scalar("select count(*) from payment where id = 9502")))
                   Assert.Equal(0, F.pay1.Dg2.RowCount)
                   F.pay1.Close()
                   F.MDIParent1.Close()
               End Sub)
    End Sub

    <Fact>
    Public Sub A_new_receipt_is_refused_while_the_cash_box_last_shift_is_closed()
        Ui.Run(Sub()
                   setup()
                   ' Both start and end are set, and setup deleted box 1's other shifts, so box
                   ' 1's last shift is closed.
                   Ui.Exec("insert into shift (cash_no, scode, s_date, e_date, man_) values (1, 1, '2026-01-01 08:00', '2026-01-01 16:00', 1)")
                   open_pay1("501", False)
                   ' The save is refused with one message and no payment is written for 501. With
                   ' no shift at all, as in the first test, the same save goes through.
                   add_receipt("150", False)
                   Assert.Equal({"لا يمكن حفظ البون بدون فتح ورديه جديده"}, Ui.Messages.ToArray())
                   Assert.Equal("", payments(501))
                   ' A refused save leaves pay2 open, so it is closed explicitly.
                   F.pay2.Close()
                   F.pay1.Close()
                   F.MDIParent1.Close()
               End Sub)
    End Sub

    <Fact>
    Public Sub The_patient_statement_runs_the_balance_and_its_payment_button_pays_it()
        Ui.Run(Sub()
                   setup()
                   ' d0 is 60 days back and d1 10 days back, so against the 30-day period set
                   ' below d0 falls before it and d1 inside it, whatever day the test runs.
                   Dim d0 = Today.AddDays(-60).ToString("yyyy-MM-dd"), d1 = Today.AddDays(-10).ToString("yyyy-MM-dd")
                   ' Patient 502 opens with db 10. Visits: 50 before the period, 300 plus 20 of
                   ' service inside it, and a stat 2 visit of 999 that must not be charged.
                   ' Payments: 40 before, 100 inside, and a 15 refund (type 1) inside.
                   Ui.Exec("insert into patient (pcode, pname, db, cr) values (502, 'Statement Patient', 10, 0);
                            delete from deprat where code = 77; insert into deprat (code, name) values (77, 'Clinic S');
                            delete from test_data where pcode = 502;
                            insert into test_data (serial, pcode, date, pat_p, tot_serv, stat, r_type) values
                              (9601, 502, '" & d0 & " 10:00', 50, 0, 1, 77), (9602, 502, '" & d1 & " 10:00', 300, 20, 1, 77), (9603, 502, '" & d1 & " 11:00', 999, 0, 2, 77);
                            insert into payment (id, pcode, ccode, aml, p_date, pay_t, type, cat) values
                              (9601, 502, 1, 40, '" & d0 & " 11:00', 0, 0, 3), (9602, 502, 1, 100, '" & d1 & " 12:00', 0, 0, 3), (9603, 502, 1, 15, '" & d1 & " 13:00', 0, 1, 3)")
                   F.MDIParent1.CompanyReportToolStripMenuItem.PerformClick()
                   F.acc.D1.Value = Today.AddDays(-30)
                   F.acc.D2.Value = Today
                   ' Typing the code is enough to produce the statement, as with pay1's search.
                   F.acc.TextBox1.Text = "502"
                   ' Before the period: 10 opening + 50 booked - 40 paid.
                   Assert.EndsWith("مدين ب 20.00", F.acc.Label2.Text)
                   ' Three rows are expected: the 320 visit, the 100 payment and the 15 refund.
                   ' The stat 2 visit makes no row.
                   Assert.Equal(3, F.acc.dg2.RowCount)
                   ' The visit's debit is 300 + 20 = 320 and the running balance 20 + 320 = 340,
                   ' described with its department name and serial.
                   Assert.StartsWith(Today.AddDays(-10).ToString("yyyy/MM/dd") & " | 320.00 |  | الرصيد مدين ب 340.00 | Clinic S مسلسل : 9602", cells(F.acc.dg2, 0))
                   ' Substring(10) skips the ten characters of the yyyy/MM/dd date, so only the
                   ' rest of the row is compared. The payment credits 100, giving 340 - 100 = 240.
                   Assert.StartsWith(" |  | 100.00 | الرصيد مدين ب 240.00 | مدفوعات ايصال رقم : 9602", cells(F.acc.dg2, 1).Substring(10))
                   ' The refund sits in the debit column and raises the balance: 240 + 15 = 255.
                   Assert.StartsWith(" | 15.00 |  | الرصيد مدين ب 255.00 | مرتجع ايصال رقم : 9603", cells(F.acc.dg2, 2).Substring(10))
                   Assert.EndsWith("مدين ب 255.00", F.acc.Label3.Text)

                   ' The payment button opens pay2 on the statement's account, with the closing
                   ' debit as the amount, shown unformatted as "255".
                   F.acc.Button1.PerformClick()
                   Assert.Equal("Statement Patient", F.pay2.ComboBox4.Text)
                   Assert.Equal("255", F.pay2.TextBox3.Text)
                   ' Saving the 255 adds a fourth row and zeroes the closing balance, so the
                   ' statement must refresh after pay2 saves.
                   F.pay2.Button3.PerformClick()
                   Assert.Empty(Ui.Messages)
                   Assert.Equal(4, F.acc.dg2.RowCount)
                   ' The zero closing balance follows today's date in MM/dd/yyyy.
                   Assert.EndsWith(Today.ToString("MM/dd/yyyy") & " = 0", F.acc.Label3.Text)
                   F.acc.Close()
                   F.MDIParent1.Close()
               End Sub)
    End Sub

    <Fact>
    Public Sub The_company_statement_charges_the_company_share_only()
        Ui.Run(Sub()
                   setup()
                   Dim d0 = Today.AddDays(-60).ToString("yyyy-MM-dd"), d1 = Today.AddDays(-10).ToString("yyyy-MM-dd")
                   ' Company 602 opens with db 5. Each stat 1 visit charges price minus pat_p: 100
                   ' - 30 = 70 before the period and 200 - 50 = 150 inside it. The two stat 2
                   ' visits of 500 are not charged. The company's payment of 100 (pay_t 1) falls
                   ' inside.
                   Ui.Exec("insert into company (ccode, cname, db) values (602, 'Statement Company', 5);
                            delete from test_data where cocode = 602;
                            insert into test_data (serial, pcode, cocode, date, price, pat_p, stat) values
                              (9701, 501, 602, '" & d0 & " 10:00', 100, 30, 1), (9702, 501, 602, '" & d1 & " 10:00', 200, 50, 1),
                              (9703, 501, 602, '" & d0 & " 11:00', 500, 0, 2), (9704, 501, 602, '" & d1 & " 11:00', 500, 0, 2);
                            insert into payment (id, pcode, ccode, aml, p_date, pay_t, type, cat) values (9701, 602, 1, 100, '" & d1 & " 12:00', 1, 0, 3)")
                   F.MDIParent1.CompanyReportToolStripMenuItem.PerformClick()
                   ' The company option is chosen before the code is typed, so 602 is looked up as
                   ' a company.
                   F.acc.RadioButton2.PerformClick()
                   F.acc.D1.Value = Today.AddDays(-30)
                   F.acc.D2.Value = Today
                   F.acc.TextBox1.Text = "602"
                   ' Before the period: 5 opening + 100 - 30 that the patient paid; cancelled visits are not charged.
                   Assert.EndsWith("مدين ب 75.00", F.acc.Label2.Text)
                   Assert.Equal(2, F.acc.dg2.RowCount)
                   ' Visit row: 150 debit, balance 75 + 150 = 225.
                   Assert.Contains("| 150.00 |  | الرصيد مدين ب 225.00 |", cells(F.acc.dg2, 0))
                   ' Payment row: 100 credit, balance 225 - 100 = 125, described with the
                   ' payment's id.
                   Assert.Contains("| 100.00 | الرصيد مدين ب 125.00 | مدفوعات رقم :9701", cells(F.acc.dg2, 1))
                   Assert.EndsWith("مدين ب 125.00", F.acc.Label3.Text)
                   F.acc.Close()
                   F.MDIParent1.Close()
               End Sub)
    End Sub

    <Fact>
    Public Sub From_To_lists_the_receipts_of_those_days_and_All_lists_every_one()
        Ui.Run(Sub()
                   setup()
                   ' One receipt falls before the chosen day, one late in its evening, one after
                   ' it. The 23:00 one shows whether a one-day range reaches the day's end.
                   Ui.Exec("insert into payment (id, pcode, ccode, aml, p_date, pay_t, type, cat) values
                              (9504, 501, 1, 10, '2026-01-05 09:00', 0, 0, 3), (9505, 501, 1, 11, '2026-01-10 23:00', 0, 0, 3), (9506, 501, 1, 12, '2026-01-20 09:00', 0, 0, 3)")
                   open_pay1("501", False)
                   F.pay1.D1.Value = New Date(2026, 1, 10)
                   F.pay1.D2.Value = New Date(2026, 1, 10)
                   ' With both bounds on the same day, only 9505 at 23:00 may be listed, so the
                   ' end bound must cover the whole day.
                   F.pay1.RadioButton4.PerformClick()
                   Assert.Equal({"9505"}, Ui.Column(F.pay1.Dg2, 0))
                   ' Changing the end alone, with no further click, must reload the list and add
                   ' 9506.
                   F.pay1.D2.Value = New Date(2026, 1, 20)
                   Assert.Equal({"9505", "9506"}, Ui.Column(F.pay1.Dg2, 0))
                   ' The other option drops the dates and lists all three in id order.
                   F.pay1.RadioButton3.PerformClick()
                   Assert.Equal({"9504", "9505", "9506"}, Ui.Column(F.pay1.Dg2, 0))
                   F.pay1.Close()
                   F.MDIParent1.Close()
               End Sub)
    End Sub

    <Fact>
    Public Sub The_statement_closes_the_same_whatever_the_From_date()
        Ui.Run(Sub()
                   setup()
                   ' d0 and d1 are quoted timestamps, 60 and 10 days back, ready to be placed
                   ' inside the SQL below.
                   Dim d0 = "'" & Today.AddDays(-60).ToString("yyyy-MM-dd") & " 10:00'", d1 = "'" & Today.AddDays(-10).ToString("yyyy-MM-dd") & " 10:00'"
                   ' Patient 502: 50 booked, blood type 1 7 (type 2 is not charged), subcut 8, subling 9, 30 paid; then subcut 5.
                   ' Company 602: its part of a visit 70, skin 180-20, blasma 100-10, blood 50-5, subcut 20, subling 30; then a visit 100.
                   Ui.Exec("insert into patient (pcode, pname) values (502, 'Statement Patient'); insert into company (ccode, cname) values (602, 'Statement Company');
                            insert into test_data (serial, pcode, cocode, date, price, pat_p, stat) values (9801, 502, null, " & d0 & ", 0, 50, 1), (9802, 501, 602, " & d0 & ", 100, 30, 1), (9803, 501, 602, " & d1 & ", 100, 0, 1);
                            insert into payment (id, pcode, ccode, aml, p_date, pay_t, type, cat) values (9801, 502, 1, 30, " & d0 & ", 0, 0, 3);
                            insert into blood (serial, pcode, cocode, date, type, price, disc, prs_pat) values (1, 502, null, " & d0 & ", 1, 0, 0, 7), (2, 502, null, " & d0 & ", 2, 0, 0, 6), (3, 501, 602, " & d0 & ", 1, 50, null, 5);
                            insert into subcut (ser, pcode, cocode, date, price, disc, prs_pat) values (1, 502, null, " & d0 & ", 0, 0, 8), (2, 502, null, " & d1 & ", 0, 0, 5), (3, 501, 602, " & d0 & ", 40, 50, 0);
                            insert into subling (ser, pcode, cocode, date, price, disc, prs_pat) values (1, 502, null, " & d0 & ", 0, 0, 9), (2, 501, 602, " & d0 & ", 30, 0, null);
                            insert into skin (serial, pcode, cocode, date, price, disc, prs_pat) values (1, 501, 602, " & d0 & ", 200, 10, 20);
                            insert into blasma (ser, pcode, cocode, date, price, disc, prs_pat) values (1, 501, 602, " & d0 & ", 100, 0, 10)")
                   F.MDIParent1.CompanyReportToolStripMenuItem.PerformClick()
                   F.acc.D2.Value = Today
                   ' The totals behind these figures: patient 502 has 50 + 7 + 8 + 9 - 30 = 44 at
                   ' d0 plus 5 at d1, making 49. Company 602 has 70 + 160 + 90 + 45 + 20 + 30 =
                   ' 415 at d0 plus 100 at d1, making 515. A null disc or prs_pat adds nothing,
                   ' and the 50 disc on the 40 subcut leaves 20.
                   For Each c In {"502;مدين ب 49.00", "602;مدين ب 515.00"}
                       ' The company option is set once, before 602, and stays set for both period
                       ' starts.
                       If c.StartsWith("602") Then F.acc.RadioButton2.PerformClick()
                       F.acc.TextBox1.Text = c.Split(";"c)(0)
                       ' Starting 30 days back, d0 falls before the period and d1 inside it;
                       ' starting 90 days back, both fall inside. The closing balance must match
                       ' either way, so the opening balance has to include every source that the
                       ' rows do.
                       For Each back In {30, 90}
                           F.acc.D1.Value = Today.AddDays(-back)
                           Assert.EndsWith(c.Split(";"c)(1), F.acc.Label3.Text)
                       Next
                   Next
                   F.acc.Close()
                   F.MDIParent1.Close()
               End Sub)
    End Sub

    <Fact>
    Public Sub The_statement_payment_offers_nothing_to_an_account_in_credit()
        Ui.Run(Sub()
                   setup()
                   Ui.Exec("insert into patient (pcode, pname, db) values (502, 'Statement Patient', 49);
                            insert into payment (id, pcode, ccode, aml, p_date, pay_t, type, cat) values (9801, 501, 1, 148, '2026-01-10 09:00', 0, 0, 3)")
                   F.MDIParent1.CompanyReportToolStripMenuItem.PerformClick()
                   F.acc.TextBox1.Text = "502"
                   ' The second code replaces the first: 501 must show only its 148 credit, not
                   ' 502's 49 debit.
                   F.acc.TextBox1.Text = "501"
                   Assert.EndsWith("دائن to 148.00", F.acc.Label3.Text)
                   ' For an account in credit the button still opens pay2 on the account, but
                   ' offers 0.
                   F.acc.Button1.PerformClick()
                   Assert.Equal("Pay Patient", F.pay2.ComboBox4.Text)
                   Assert.Equal("0", F.pay2.TextBox3.Text)
                   F.pay2.Close()
                   F.acc.TextBox1.Text = "Nobody"   ' nothing found: the button opens no receipt
                   F.acc.Button1.PerformClick()
                   ' No pay2 form may be open at all, so the button must stop before creating one.
                   Assert.False(Application.OpenForms.OfType(Of pay2)().Any())
                   F.acc.Close()
                   F.MDIParent1.Close()
               End Sub)
    End Sub

    <Fact>
    Public Sub The_statement_and_its_payment_keep_the_cents_of_large_amounts()
        Ui.Run(Sub()
                   setup()
                   Ui.Exec("insert into patient (pcode, pname) values (502, 'Statement Patient');
                            insert into test_data (serial, pcode, date, pat_p, stat) values (9901, 502, localtimestamp(0), 300000.15, 1)")
                   F.MDIParent1.CompanyReportToolStripMenuItem.PerformClick()
                   F.acc.TextBox1.Text = "502"
                   ' Cell 3 of row 0 is the running balance, which must show the full 300000.15.
                   Assert.Equal("الرصيد مدين ب 300000.15", F.acc.dg2.Rows(0).Cells(3).Value)
                   F.acc.Button1.PerformClick()
                   ' The amount handed to pay2 keeps the cents as well.
                   Assert.Equal("300000.15", F.pay2.TextBox3.Text)
                   F.pay2.Close()
                   F.acc.Close()
                   F.MDIParent1.Close()
               End Sub)
    End Sub

    <Fact>
    Public Sub The_statement_reads_its_dates_alike_on_a_day_first_workstation()
        Ui.Run(Sub()
                   setup()
                   Ui.Exec("insert into patient (pcode, pname) values (502, 'Statement Patient');
                            insert into test_data (serial, pcode, date, pat_p, stat) values (9901, 502, '2026-01-05 10:00', 40, 1), (9902, 502, '2026-01-20 18:00', 60, 1)")
                   Dim c = Threading.Thread.CurrentThread.CurrentCulture
                   ' en-GB reads dates day first. The days used here are numbered above 12, so a
                   ' month-first reading of such text could not yield the same day.
                   Threading.Thread.CurrentThread.CurrentCulture = New Globalization.CultureInfo("en-GB")
                   Try
                       F.MDIParent1.CompanyReportToolStripMenuItem.PerformClick()
                       ' The earlier visit of 40 falls before the period and becomes the opening
                       ' debit. The 18:00 visit on the period's last day is the one row, so the
                       ' end must cover that whole day.
                       F.acc.D1.Value = New Date(2026, 1, 13)
                       F.acc.D2.Value = New Date(2026, 1, 20)
                       F.acc.TextBox1.Text = "502"
                       Assert.EndsWith("مدين ب 40.00", F.acc.Label2.Text)
                       Assert.Equal(1, F.acc.dg2.RowCount)
                       ' Closing balance: 40 + 60 = 100.
                       Assert.EndsWith("مدين ب 100.00", F.acc.Label3.Text)
                       F.acc.Button1.PerformClick()
                       F.pay2.D1.Value = New Date(2026, 1, 20, 19, 0, 0)
                       F.pay2.Button3.PerformClick()
                       ' The stored time must be exactly 19:00 on the day set, with no day-month
                       ' swap and no lost time.
                       Assert.Equal("2026-01-20 19:00:00", Ui.Scalar("select to_char(p_date, 'YYYY-MM-DD HH24:MI:SS') from payment where pcode = 502"))
                       ' A payment at 19:00 on the last day still falls within the period, so the
                       ' statement drops to zero.
                       Assert.EndsWith(" = 0", F.acc.Label3.Text)
                   Finally
                       ' Restoring the culture in Finally keeps a failed assertion from leaving
                       ' en-GB in place for later tests.
                       Threading.Thread.CurrentThread.CurrentCulture = c
                   End Try
                   F.acc.Close()
                   F.MDIParent1.Close()
               End Sub)
    End Sub

    ' Box 1's money between two times: 100 received, 30 refunded, 15 spent, 20 sent to box 2, 7 received from it;
    ' and 999 received on box 2. The receipt and the refund are for box 1's test 5 (Lab); box 2 has a test 5 too.
    ' The shift report's rows that print1 holds for this user.
    Private Function report() As String
        ' Null f1 and f3 become "", and rows are ordered by f4 and limited to user_c 1. The
        ' expense row therefore reads "Rent;15;;" with an empty third field.
        Return CStr(Ui.Scalar("select string_agg(concat_ws(';', coalesce(f1, ''), f2, coalesce(f3, ''), f4), ' / ' order by f4) from print1 where user_c = 1"))
    End Function

    ''' <summary>
    ''' from_ and to_ are pasted into the SQL as text, so callers pass either a quoted timestamp or
    ''' an expression on localtimestamp. Receipt and refund fall at from_; the expense and both
    ''' transfers fall at to_. A shift must span both to total 42.
    ''' </summary>
    Private Sub shift_money(ByVal from_ As String, ByVal to_ As String)
        ' Serial 5 exists on both boxes under different departments, so the payments' an_serial 5
        ' must resolve through box 1 to Lab, not X-ray. Box 1 and 2 payments and ids 9800 to 9899
        ' are cleared so only these three count, and print1 is emptied so report() sees only this
        ' run's rows.
        Ui.Exec("delete from worcker; insert into worcker (wcode, wname) values (1, 'Sami'), (2, 'Hoda');
                 delete from mainx; insert into mainx (code, name) values (1, 'Rent');
                 delete from deprat; insert into deprat (code, name) values (1, 'Lab'), (2, 'X-ray');
                 delete from test_data; insert into test_data (serial, csh_code, r_type) values (5, 1, 1), (5, 2, 2);
                 delete from payment where ccode in (1, 2) or id between 9800 and 9899; delete from dailyexp; delete from vencuspay; delete from cach_t; delete from print1;
                 insert into payment (id, pcode, ccode, aml, p_date, pay_t, type, cat, an_serial) values
                   (9801, 501, 1, 100, " & from_ & ", 0, 0, 3, 5), (9802, 501, 1, 30, " & from_ & ", 0, 1, 3, 5), (9803, 501, 2, 999, " & from_ & ", 0, 0, 3, null);
                 insert into dailyexp (serial, cash_n, mcode, stcode, expdate, value) values (1, 1, 1, 1, " & to_ & ", 15);
                 insert into cach_t (cash_nf, cash_nt, caml, cdate) values (1, 2, 20, " & to_ & "), (2, 1, 7, " & to_ & ")")
    End Sub

    <Fact>
    Public Sub Opening_a_shift_closes_the_previous_one_and_prints_its_totals()
        Ui.Run(Sub()
                   setup()
                   shift_money("localtimestamp(0) - interval '2 hours'", "localtimestamp(0) - interval '1 hours'")
                   F.MDIParent1.الوردياتToolStripMenuItem.PerformClick()
                   ' The shift form starts on this machine's box.
                   Assert.Equal("Main box", F.shift1.ComboBox1.Text)
                   ' The box's first shift: there is no previous one, so nothing is totalled or printed.
                   Dim first = printed(Sub()
                                           ' With no shift yet, the number offered is 1.
                                           F.shift1.Button2.PerformClick()
                                           Assert.Equal("1", F.shift2.TextBox1.Text)
                                           ' No worker is shown until one is chosen, and none is no save.
                                           F.shift2.Button1.PerformClick()
                                           Assert.Equal({"ادخل اسم المسئول"}, Ui.Messages.ToArray())
                                           Ui.Messages.Clear()
                                           F.shift2.ComboBox2.SelectedValue = "1"
                                           F.shift2.Button1.PerformClick()
                                       End Sub)
                   ' Opening the first shift prints nothing, since there is no earlier shift to
                   ' close.
                   Assert.Equal("", first)
                   ' Shift 1 began just now, after the money. Moving its start three hours back
                   ' puts the receipts (two hours ago) and the transfers (one hour ago) inside it
                   ' before it is closed.
                   Ui.Exec("update shift set s_date = localtimestamp(0) - interval '3 hours' where cash_no = 1")

                   Dim second = printed(Sub()
                                            F.shift1.Button2.PerformClick()
                                            Assert.Equal("2", F.shift2.TextBox1.Text)
                                            F.shift2.ComboBox2.SelectedValue = "2"
                                            F.shift2.Button1.PerformClick()
                                        End Sub)
                   Assert.Empty(Ui.Messages)
                   ' Shift 1 is now closed under worker 1, and shift 2 is open under worker 2.
                   Assert.Equal("1;t;1 / 2;f;2", Ui.Scalar("select string_agg(concat_ws(';', scode, e_date is not null, man_), ' / ' order by scode) from shift where cash_no = 1"))
                   Assert.Equal(2, F.shift1.Dg3.RowCount)
                   ' s and e are shift 1's own bounds, read back to check the total and the
                   ' printed start.
                   Dim s As Date = Ui.Scalar("select s_date from shift where cash_no = 1 and scode = 1")
                   Dim e As Date = Ui.Scalar("select e_date from shift where cash_no = 1 and scode = 1")
                   ' 100 - 30 - 15 - 20 + 7
                   Assert.Equal(42.0, Module1.calc_shift(1, 0, s, e))
                   ' The printout names the box and the closed shift's start, as CStr writes it in
                   ' the current culture.
                   Assert.Contains("text11=Main box" & vbLf & "text6=" & CStr(s) & vbLf, second)
                   ' The printed worker is the closed shift's (worker 1), not the one who opens
                   ' the next shift, and the total is 42.
                   Assert.Contains("text5=Sami" & vbLf & "text8=42" & vbLf & "xuser=1", second)
                   ' The 100 receipt and the 30 refund appear under box 1's Lab, and the 15
                   ' expense under Rent. Box 2's 999 and the transfers make no row.
                   Assert.Equal("Lab;100;1;مدفوعات / Lab;30;1;مرتجعات / Rent;15;;مصروفات", report())
                   F.shift1.Close()
                   F.MDIParent1.Close()
               End Sub)
    End Sub

    <Fact>
    Public Sub Closing_the_current_shift_prints_its_totals_once()
        Ui.Run(Sub()
                   setup()
                   shift_money("localtimestamp(0) - interval '2 hours'", "localtimestamp(0) - interval '1 hours'")
                   ' An open shift under worker 2 that began before all the money.
                   Ui.Exec("insert into shift (cash_no, scode, s_date, man_) values (1, 1, localtimestamp(0) - interval '3 hours', 2)")
                   F.MDIParent1.الوردياتToolStripMenuItem.PerformClick()
                   ' Closing asks first; that question is the only message.
                   Dim out = printed(Sub() F.shift1.Button4.PerformClick())
                   Assert.Equal({"هل تريد اغلاق الورديه الحاليه ؟"}, Ui.Messages.ToArray())
                   ' The closed shift's e_date is set to now, within the last minute.
                   Assert.Equal(1, CInt(Ui.Scalar("select count(*) from shift where cash_no = 1 and e_date > localtimestamp - interval '1 minute'")))
                   ' The printout carries the closing shift's worker (worker 2) and the total 42.
                   Assert.Contains("text5=Hoda" & vbLf & "text8=42" & vbLf, out)
                   Assert.Equal("Lab;100;1;مدفوعات / Lab;30;1;مرتجعات / Rent;15;;مصروفات", report())
                   ' The grid refreshes to show the end in row 0's third column.
                   Assert.NotEqual("", F.shift1.Dg3.Rows(0).Cells(2).Value)

                   ' Closing it again, or opening the next shift after it, prints nothing.
                   Ui.Messages.Clear()
                   out = printed(Sub()
                                     F.shift1.Button4.PerformClick()
                                     F.shift1.Button2.PerformClick()
                                     F.shift2.ComboBox2.SelectedValue = "1"
                                     F.shift2.Button1.PerformClick()
                                 End Sub)
                   ' The second close asks again and then reports that the shift was already
                   ' closed.
                   Assert.Equal({"هل تريد اغلاق الورديه الحاليه ؟", "الورديه الحاليه سبق اغلاقها "}, Ui.Messages.ToArray())
                   ' Neither step prints: the repeat close is refused, and opening the next shift
                   ' finds the previous one already closed.
                   Assert.Equal("", out)
                   ' The new shift is still saved, making two.
                   Assert.Equal(2, CInt(Ui.Scalar("select count(*) from shift where cash_no = 1")))
                   F.shift1.Close()
                   F.MDIParent1.Close()
               End Sub)
    End Sub

    <Fact>
    Public Sub Closing_the_current_shift_of_a_box_with_none_does_nothing()
        Ui.Run(Sub()
                   setup()
                   F.MDIParent1.الوردياتToolStripMenuItem.PerformClick()
                   ' The question is asked, but with no shift to close nothing is printed and no
                   ' shift row is written.
                   Assert.Equal("", printed(Sub() F.shift1.Button4.PerformClick()))
                   Assert.Equal({"هل تريد اغلاق الورديه الحاليه ؟"}, Ui.Messages.ToArray())
                   Assert.Equal(0, CInt(Ui.Scalar("select count(*) from shift where cash_no = 1")))
                   F.shift1.Close()
                   F.MDIParent1.Close()
               End Sub)
    End Sub

    <Fact>
    Public Sub The_shift_reports_take_the_same_times_under_a_day_first_culture()
        Ui.Run(Sub()
                   setup()
                   ' Fixed timestamps at 09:00 and 10:00 on a day numbered above 12, which has no
                   ' month-first reading.
                   shift_money("'2026-02-13 09:00'", "'2026-02-13 10:00'")
                   F.MDIParent1.الوردياتToolStripMenuItem.PerformClick()
                   Dim culture = Threading.Thread.CurrentThread.CurrentCulture
                   Threading.Thread.CurrentThread.CurrentCulture = New Globalization.CultureInfo("en-GB")
                   Try
                       ' print_rep is called directly with an 08:00 to 16:00 window, a worker name
                       ' and user 1, bypassing the forms' buttons.
                       printed(Sub() F.shift1.print_rep(New Date(2026, 2, 13, 8, 0, 0), New Date(2026, 2, 13, 16, 0, 0), 0, "Sami", 1))
                       Assert.Equal("Lab;100;1;مدفوعات / Lab;30;1;مرتجعات / Rent;15;;مصروفات", report())
                       ' xcash_no is set to box 1 before shift2's print_rep runs, since shift2 was
                       ' not opened through the shift form in this test.
                       F.shift2.xcash_no = 1
                       printed(Sub() F.shift2.print_rep(New Date(2026, 2, 13, 8, 0, 0), New Date(2026, 2, 13, 16, 0, 0), 0, "Sami", 1))
                       Assert.Equal("Lab;100;1;مدفوعات / Lab;30;1;مرتجعات / Rent;15;;مصروفات", report())
                       ' calc_shift gives the same 42 for that window under en-GB.
                       Assert.Equal(42.0, Module1.calc_shift(1, 0, New Date(2026, 2, 13, 8, 0, 0), New Date(2026, 2, 13, 16, 0, 0)))
                   Finally
                       Threading.Thread.CurrentThread.CurrentCulture = culture
                   End Try
                   ' shift2 is disposed rather than closed, as it was never shown in this test.
                   F.shift2.Dispose()
                   F.shift1.Close()
                   F.MDIParent1.Close()
               End Sub)
    End Sub

    <Fact>
    Public Sub Editing_a_shift_moves_its_neighbours_boundaries()
        Ui.Run(Sub()
                   setup()
                   ' Box 2 numbers its shifts from 1 as well; its rows come first.
                   Ui.Exec("delete from worcker; insert into worcker (wcode, wname) values (1, 'Sami'), (2, 'Hoda');
                            insert into shift (cash_no, scode, s_date, e_date, man_) values
                              (2, 1, '2026-01-02 08:00', '2026-01-02 16:00', 2), (2, 2, '2026-01-02 16:00', '2026-01-02 23:00', 2), (2, 3, '2026-01-02 23:00', null, 2),
                              (1, 1, '2026-01-01 08:00', '2026-01-01 16:00', 1), (1, 2, '2026-01-01 16:00', '2026-01-01 23:00', 1), (1, 3, '2026-01-01 23:00', null, 1)")
                   F.MDIParent1.الوردياتToolStripMenuItem.PerformClick()
                   ' Row 1 must be box 1's second shift. Box 2's rows, inserted first with the
                   ' same numbers, must not move that index.
                   F.shift1.Dg3.CurrentCell = F.shift1.Dg3.Rows(1).Cells(0)
                   F.shift1.Button3.PerformClick()
                   ' The edit form loads shift 2, its worker 1, and its end at 23:00.
                   Assert.Equal("2", F.shift3.TextBox1.Text)
                   Assert.Equal("1", F.shift3.ComboBox2.SelectedValue)
                   Assert.Equal(New Date(2026, 1, 1, 23, 0, 0), F.shift3.D3.Value)
                   F.shift3.ComboBox2.SelectedValue = "2"
                   ' The new start is 15:30 instead of 16:00, and the new end 22:00 instead of
                   ' 23:00.
                   F.shift3.D2.Value = New Date(2026, 1, 1, 15, 30, 0)
                   F.shift3.D3.Value = New Date(2026, 1, 1, 22, 0, 0)
                   F.shift3.Button1.PerformClick()
                   ' The edit moves shift 1's end to the new start and shift 3's start to the new
                   ' end, and saves worker 2 on shift 2. Shift 3 stays open.
                   Assert.Equal("1;08:00;15:30;1 / 2;15:30;22:00;2 / 3;22:00;;1",
                                Ui.Scalar("select string_agg(concat_ws(';', scode, to_char(s_date, 'HH24:MI'), coalesce(to_char(e_date, 'HH24:MI'), ''), man_), ' / ' order by scode) from shift where cash_no = 1"))
                   ' Box 2's shifts with the same numbers are untouched, so the neighbours are
                   ' matched on box and number together.
                   Assert.Equal("1;08:00;16:00;2 / 2;16:00;23:00;2 / 3;23:00;;2",
                                Ui.Scalar("select string_agg(concat_ws(';', scode, to_char(s_date, 'HH24:MI'), coalesce(to_char(e_date, 'HH24:MI'), ''), man_), ' / ' order by scode) from shift where cash_no = 2"))
                   ' The grid reloads and shows the new start in month-first, 12-hour form.
                   Assert.Equal("01/01/2026 03:30:00 PM", F.shift1.Dg3.Rows(1).Cells(1).Value)
                   F.shift1.Close()
                   F.MDIParent1.Close()
               End Sub)
    End Sub

    ' A shift with no worker is saved with none, and under a day-first culture its times are saved as shown.
    <Fact>
    Public Sub Editing_a_shift_with_no_worker_under_a_day_first_culture()
        Ui.Run(Sub()
                   setup()
                   Ui.Exec("delete from worcker; insert into worcker (wcode, wname) values (1, 'Sami'), (2, 'Hoda');
                            insert into shift (cash_no, scode, s_date, e_date, man_) values (1, 1, '2026-02-13 08:00', '2026-02-13 16:00', null), (1, 2, '2026-02-13 16:00', null, null)")
                   Dim culture = Threading.Thread.CurrentThread.CurrentCulture
                   Threading.Thread.CurrentThread.CurrentCulture = New Globalization.CultureInfo("en-GB")
                   Try
                       F.MDIParent1.الوردياتToolStripMenuItem.PerformClick()
                       ' Row 0 is shift 1, which has no worker.
                       F.shift1.Dg3.CurrentCell = F.shift1.Dg3.Rows(0).Cells(0)
                       F.shift1.Button3.PerformClick()
                       ' Only the end changes, to 15:00, one hour earlier.
                       F.shift3.D3.Value = New Date(2026, 2, 13, 15, 0, 0)
                       F.shift3.Button1.PerformClick()
                   Finally
                       Threading.Thread.CurrentThread.CurrentCulture = culture
                   End Try
                   ' Shift 1's end and shift 2's start both become 15:00 on the same day, and man_
                   ' stays null on both. A day-month swap of a day numbered above 12 could not
                   ' produce this.
                   Assert.Equal("1;02-13 08:00;02-13 15:00; / 2;02-13 15:00;;",
                                Ui.Scalar("select string_agg(concat_ws(';', scode, to_char(s_date, 'MM-DD HH24:MI'), coalesce(to_char(e_date, 'MM-DD HH24:MI'), ''), coalesce(man_::text, '')), ' / ' order by scode) from shift where cash_no = 1"))
                   F.shift1.Close()
                   F.MDIParent1.Close()
               End Sub)
    End Sub

    <Fact>
    Public Sub The_cashier_report_totals_a_box_over_dates_or_over_the_chosen_shift()
        Ui.Run(Sub()
                   setup()
                   shift_money("'2026-02-03 10:00'", "'2026-02-03 11:00'")
                   ' 9801 becomes cat 1, counted as a booking. The 60 receipt (type 0, cat 3), the
                   ' 12 cancellation (type 1, cat 2) and the vendor payment of 4 all fall at
                   ' 15:00, inside shift 2, which opened at 14:00 and is still open.
                   Ui.Exec("update payment set cat = 1 where id = 9801;
                            insert into payment (id, pcode, ccode, aml, p_date, pay_t, type, cat) values (9804, 501, 1, 60, '2026-02-03 15:00', 0, 0, 3), (9805, 501, 1, 12, '2026-02-03 15:00', 0, 1, 2);
                            insert into vencuspay (ptype, date, cash_n, quan1) values (1, '2026-02-03 15:00', 1, 4);
                            insert into shift (cash_no, scode, s_date, e_date, man_) values (1, 1, '2026-02-03 08:00', '2026-02-03 14:00', 1), (1, 2, '2026-02-03 14:00', null, 2)")
                   F.MDIParent1.DetailCashierReportToolStripMenuItem.PerformClick()
                   ' The box is chosen by its name among the combo's items.
                   F.f_c_rep.ComboBox1.SelectedIndex = F.f_c_rep.ComboBox1.Items.IndexOf("Main box")
                   F.f_c_rep.D1.Value = New Date(2026, 2, 3)
                   F.f_c_rep.D2.Value = New Date(2026, 2, 3)
                   Assert.Equal(3, F.f_c_rep.F2.Rows)
                   Assert.Equal("1", F.f_c_rep.F2.TextMatrix(1, 0))
                   Assert.Equal("2026/02/03 02:00 PM", F.f_c_rep.F2.TextMatrix(1, 2))
                   Assert.Equal("", F.f_c_rep.F2.TextMatrix(2, 2))
                   ' Joins the text in column 1 of rows 0 to 10 of f1 with spaces, in the order
                   ' the comment below lists.
                   Dim totals = Function() String.Join(" ", Enumerable.Range(0, 11).Select(Function(r) F.f_c_rep.f1.TextMatrix(r, 1)))
                   ' All shifts: bookings 100, receipts 60, 7 in; cancelled 12 and refunded 30 (cat 3, as pay2 saves it),
                   ' spent 15, 20 out, vendors 4.
                   Assert.Equal("100.00 0.00 60.00 7.00 167.00 42.00 15.00 20.00 4.00 81.00 86.00", totals())

                   ' One shift: the current row's start to its end, or to the end of the From day while it is open. The
                   ' current row is the first below the header until another is chosen.
                   F.f_c_rep.CheckBox1.Checked = False
                   ' First shift only, 08:00 to 14:00: booking 100 plus 7 in makes 107; refund 30,
                   ' spent 15 and 20 out make 65; net 42. The 15:00 items are left out.
                   Assert.Equal("100.00 0.00 0.00 7.00 107.00 30.00 15.00 20.00 0.00 65.00 42.00", totals())
                   ' Making row 2 current chooses the open second shift.
                   F.f_c_rep.F2.Row = 2
                   ' Second shift only: receipt 60 in; cancellation 12 and vendors 4 make 16 out;
                   ' net 44.
                   Assert.Equal("0.00 0.00 60.00 0.00 60.00 12.00 0.00 0.00 4.00 16.00 44.00", totals())
                   ' The open shift runs to the end of the To day, also when From is an earlier day.
                   F.f_c_rep.D1.Value = New Date(2026, 2, 2)
                   ' Row 2 is made current again after the date change, so the open shift is still
                   ' the one totalled.
                   F.f_c_rep.F2.Row = 2
                   ' The same 60, 16 and 44 result although the first date is a day earlier, so
                   ' the open shift ends at the end of the To day.
                   Assert.Equal("0.00 0.00 60.00 0.00 60.00 12.00 0.00 0.00 4.00 16.00 44.00", totals())
                   ' With the header row current, as Load sets it, no shift is chosen: the dates' totals.
                   F.f_c_rep.F2.Row = 0
                   ' The full day's totals return: 167 in, 81 out, 86 net.
                   Assert.Equal("100.00 0.00 60.00 7.00 167.00 42.00 15.00 20.00 4.00 81.00 86.00", totals())
                   ' A day-first culture totals the same days.
                   Dim culture = Threading.Thread.CurrentThread.CurrentCulture
                   Threading.Thread.CurrentThread.CurrentCulture = New Globalization.CultureInfo("en-GB")
                   Try
                       F.f_c_rep.D1.Value = New Date(2026, 2, 3)
                       ' Ticking the box goes back to totalling by dates. Under en-GB, for the one
                       ' day, the result must match the month-first one.
                       F.f_c_rep.CheckBox1.Checked = True
                       Assert.Equal("100.00 0.00 60.00 7.00 167.00 42.00 15.00 20.00 4.00 81.00 86.00", totals())
                   Finally
                       Threading.Thread.CurrentThread.CurrentCulture = culture
                   End Try
                   F.f_c_rep.Close()
                   F.MDIParent1.Close()
               End Sub)
    End Sub
End Class
