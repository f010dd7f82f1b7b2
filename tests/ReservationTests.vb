Imports System.Reflection
Imports Dr_Center

''' <summary>
''' Reservations: the list (reser1), the editor (reserv2) with its dialogs cash_scr and payment,
''' cancelling (del_reserv), and the receipt and doctor's slip through the Crystal stand-in.
''' </summary>
Public Class ReservationTests

    ''' <summary>
    ''' Cash box 1 (this machine's, cash_def.stk) with an open shift, two doctors, two clinics (1
    ''' باطنة: 150 full / 75 follow-up, doctor 1; 2 أطفال, doctor 2), two services and patient 1.
    ''' </summary>
    Private Shared Sub setup()
        Ui.Login()
        ' Sorting on "is reser1" puts False before True, so any leftover editor closes before the
        ' list it was opened over.
        For Each frm In Application.OpenForms.Cast(Of Form).Where(Function(x) TypeOf x Is reserv2 OrElse TypeOf x Is reser1).OrderBy(Function(x) TypeOf x Is reser1).ToList()
            frm.Close()   ' left open by a failed test
        Next
        ' Each test starts from empty tables. The basic row is reset to a default price of 150 and
        ' d_ser_w 0, since some tests change both.
        Ui.Exec("delete from test_data; delete from payment; delete from srv_data; delete from res_log; delete from print1; " &
                "delete from shift; delete from deprat; delete from dr_data; delete from items; delete from cash1; delete from patient; " &
                "update basic set prs = 150, d_ser_w = 0")
        ' The shift row has no e_date. The closed-shift test sets e_date to close it and clears it
        ' to reopen. Clinic sort values 1 and 2 fix the order of the list's clinic buttons.
        Ui.Exec("insert into cash1 (ccode, cname) values (1, 'خزينة 1'); " &
                "insert into shift (stcode, cash_no, scode, s_date) values (1, 1, 1, now()); " &
                "insert into dr_data (drcode, drname, auto_d) values (1, 'سامي', 0), (2, 'منى', 0); " &
                "insert into deprat (code, name, prs, prs2, prs3, prs4, service, def_doc, sort, show) values " &
                "(1, 'باطنة', 150, 75, 200, 100, 0, 1, 1, 1), (2, 'أطفال', 120, 60, 160, 80, 0, 2, 2, 1); " &
                "insert into items (code, iname, price) values (1, 'رسم قلب', 50), (2, 'تحليل سكر', 20); " &
                "insert into patient (pcode, pname, paddr, ptel, pmob1, pmob2, age) values (1, 'علي حسن', 'شارع النيل', '0101', '', '', 40)")
        F.MDIParent1.Show()
    End Sub

    ''' <summary>A stored reservation: serial 7 of patient 1 in clinic 1, price 150, paid as given.</summary>
    Private Shared Sub stored_reservation(ByVal paid As Integer)
        ' The test_data row always says payed 150 and pay_id 1, whatever is passed. Only the
        ' payment row with id 1 carries the paid amount. With 100 passed, the two disagree, and
        ' the payment dialog test relies on that. rdate is a minute back and stat is 0.
        Ui.Exec("insert into test_data (serial, pcode, date, rdate, stat, r_type, csh_code, drcode, price, pat_p, disc, com_p, payed, qtyn, prt_prs, pay_id, new_rep, in_out) " &
                "values (7, 1, current_date, date_trunc('second', localtimestamp) - interval '1 minute', 0, 1, 1, 1, 150, 150, 0, 0, 150, 1, 150, 1, 0, 0); " &
                "insert into payment (id, an_serial, pay_t, ccode, pcode, aml, p_date, type, cat) values (1, 7, 0, 1, 1, " & paid & ", now(), 0, 1)")
    End Sub

    Private Shared Sub handler(ByVal frm As Object, ByVal name As String)
        ' Raises a private instance event handler directly, with a null sender. This covers
        ' Validated and DoubleClick handlers that a test cannot trigger through a control. A
        ' misspelled name makes GetMethod return Nothing, so the Invoke fails with a
        ' NullReferenceException.
        frm.GetType().GetMethod(name, BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(frm, {Nothing, EventArgs.Empty})
    End Sub

    ''' <summary>The cash dialog of the next save takes the amount received and OK.</summary>
    Private Shared Sub cash(ByVal received As String)
        Ui.OnDialog(Sub(frm)
                        ' The dialog arrives as Object. If another form is shown first, DirectCast
                        ' throws InvalidCastException, so a test fails when an unexpected dialog
                        ' appears before the cash screen.
                        Dim c = DirectCast(frm, cash_scr)
                        c.TextBox2.Text = received
                        c.Button1.PerformClick()
                    End Sub)
    End Sub

    ''' <summary>reser1 from the Reservation menu, then its button of the clinic at index i: a new reservation.</summary>
    Private Shared Function open_new(ByVal i As Integer) As reserv2
        F.MDIParent1.ReservationToolStripMenuItem.PerformClick()
        ' The button at index 0 belongs to clinic 1, because its sort value is lowest. The form
        ' returned is the editor that this click opened.
        DirectCast(F.reser1.Panel1.Controls(i), Button).PerformClick()
        Return F.reserv2
    End Function

    ''' <summary>reser1 with row 0 selected, then the toolbar's edit button (tool_click(2), xfrm 10).</summary>
    Private Shared Function open_edit() As reserv2
        F.MDIParent1.ToolStripButton9.PerformClick()
        ' The edit button acts on the current row, so row 0 must be selected first. Every caller
        ' stores exactly one reservation, so row 0 is serial 7.
        F.reser1.Dg3.CurrentCell = F.reser1.Dg3(0, 0)
        F.MDIParent1.ToolStripButton6.PerformClick()
        Return F.reserv2
    End Function

    ''' <summary>The older reservation form over reser1's list: reservation ser, or a new one when ser is 0.</summary>
    Private Shared Function open_old(ByVal ser As Integer) As reserv
        F.MDIParent1.ToolStripButton9.PerformClick()
        ' xnew and xser are set before Show, which raises the form's Load, so they are in place as
        ' it fills its fields. MdiParent makes it open as a child of the main window.
        F.reserv.xnew = (ser = 0)
        F.reserv.xser = ser
        F.reserv.MdiParent = F.MDIParent1
        F.reserv.Show()
        Return F.reserv
    End Function

    Private Shared Sub close_all()
        ' The editor is closed only when it is showing. Some tests never open it, and others see
        ' it closed already after a save.
        If F.reserv2.Visible Then F.reserv2.Close()
        F.reser1.Close()
    End Sub

    <Fact>
    Public Sub New_reservation_for_a_new_patient_saves_visit_patient_service_payment_and_log()
        Ui.Run(Sub()
                   setup()
                   ' A clinic button fills in the clinic, its default doctor (def_doc 1) and its
                   ' full fee (150).
                   Dim r = open_new(0)
                   Assert.Equal("باطنة", r.ComboBox5.Text)
                   Assert.Equal("سامي", r.ComboBox6.Text)
                   Assert.Equal("150", r.TextBox9.Text)
                   ' With patient 1 present, ticking CheckBox1 proposes the next free code, 2.
                   r.CheckBox1.Checked = True
                   Assert.Equal("2", r.TextBox1.Text)
                   r.TextBox2.Text = "سعيد محمود"
                   r.TextBox4.Text = "0123"
                   r.TextBox21.Text = "قلب"
                   ' Part of a service name finds item 1 at 50. The price appears with two
                   ' decimals before the service is added.
                   Assert.Equal("50.00", r.TextBox22.Text)
                   r.Button5.PerformClick()
                   Assert.Equal("50.00", r.Label34.Text)
                   ' After Button5 adds the service, the services total is 50 and the amount due
                   ' is the fee plus the services: 150 + 50 = 200.
                   Assert.Equal("200", r.TextBox25.Text)
                   r.TextBox19.Text = "4"
                   ' RadioButton2 is the status saved as stat 1. The edit test shows RadioButton1
                   ' for stat 0, and the cancel tests show RadioButton3 for stat 2.
                   r.RadioButton2.Checked = True
                   ' The cash dialog gets 250 against 200 due. The 250 is stored as ch_pay, while
                   ' the payment row holds only the 200 due.
                   cash("250")
                   r.Button3.PerformClick()
                   Assert.Empty(Ui.Messages)
                   Assert.Equal("سعيد محمود", Ui.Scalar("select pname from patient where pcode = 2"))
                   ' Traced: serial 1 is the first in an empty table, pcode 2 is the new patient,
                   ' stat 1 comes from RadioButton2, price 150 plus tot_serv 50 gives payed 200,
                   ' bed 4 comes from TextBox19, and the day number is 311. pay_id 1 points at the
                   ' payment row checked next.
                   Assert.Equal("1|2|1|1|1|1|150|50|200|250|4|f|311|1", Ui.Scalar(
                       "select concat_ws('|', serial, pcode, r_type, drcode, stat, csh_code, price, tot_serv, payed, ch_pay, bed_no, pat_lev, d_ser, pay_id) from test_data"))
                   ' The payment note is the clinic name, and user_ is the logged-in user 1. type
                   ' 0 with cat 1 is a receipt, while the refunds in later tests are type 1 with
                   ' cat 2.
                   Assert.Equal("1|1|1|200|0|0|باطنة|1", Ui.Scalar("select concat_ws('|', id, an_serial, ccode, aml, type, cat, note, user_) from payment"))
                   Assert.Equal("1|50|1", Ui.Scalar("select concat_ws('|', icode, price, quan) from srv_data where serial = 1"))
                   Assert.Equal("اضافه", Ui.Scalar("select note from res_log where serial = 1"))
                   Assert.Equal("311", r.TextBox18.Text)
                   ' After a save, Button3 is disabled, so the same visit cannot be saved twice.
                   ' The slip button Button8 becomes available.
                   Assert.False(r.Button3.Enabled)
                   Assert.True(r.Button8.Enabled)
                   ' The list behind the editor is refreshed by the save and shows the new row.
                   Assert.Equal(1, F.reser1.Dg3.Rows.Count)
                   close_all()
               End Sub)
    End Sub

    <Fact>
    Public Sub New_reservation_for_an_existing_patient_takes_doctor_and_clinic_from_the_searches_and_the_next_day_number()
        Ui.Run(Sub()
                   setup()
                   ' Patient 1 already has a visit today with day number 311. This makes the save
                   ' raise the same-day warning and take the next number.
                   Ui.Exec("insert into test_data (serial, pcode, date, rdate, stat, r_type, d_ser) values (3, 1, current_date, date_trunc('second', localtimestamp), 1, 2, 311)")
                   Dim r = open_new(0)
                   r.TextBox1.Text = "1"
                   handler(r, "TextBox1_Validated")
                   Assert.Equal("علي حسن", r.TextBox2.Text)
                   Assert.Equal("شارع النيل", r.TextBox3.Text)
                   ' Part of a clinic name shows the DG5 search grid. Double-clicking a row takes
                   ' that clinic and its fee, 120.
                   r.TextBox26.Text = "أطف"
                   Assert.True(r.DG5.Visible)
                   handler(r, "DG5_DoubleClick")
                   Assert.Equal("أطفال", r.ComboBox5.Text)
                   Assert.Equal("120", r.TextBox9.Text)
                   r.TextBox20.Text = "سام"
                   ' Part of a doctor's name matches only one doctor. Double-clicking the row
                   ' takes that doctor.
                   Assert.Equal(1, r.dg1.Rows.Count)
                   handler(r, "dg1_DoubleClick")
                   Assert.Equal("سامي", r.ComboBox6.Text)
                   r.RadioButton2.Checked = True
                   cash("120")
                   r.Button3.PerformClick()
                   ' The same-day question is the only message. The save still completes, as the
                   ' row for serial 4 shows.
                   Assert.Equal({"يوجد حجز سابق لهذا العميل في نفس اليوم .. هل تريد الاستمرار؟"}, Ui.Messages.ToArray())
                   ' The serial follows the highest stored one (3 + 1 = 4), and the day number
                   ' follows today's highest (311 + 1 = 312).
                   Assert.Equal("4|1|2|1|312", Ui.Scalar("select concat_ws('|', serial, pcode, r_type, drcode, d_ser) from test_data where serial = 4"))
                   ' Choosing an existing patient adds no patient row and leaves the stored
                   ' address unchanged.
                   Assert.Equal(1L, Ui.Scalar("select count(*) from patient"))
                   Assert.Equal("شارع النيل", Ui.Scalar("select paddr from patient where pcode = 1"))
                   close_all()
               End Sub)
    End Sub

    <Fact>
    Public Sub Typing_part_of_a_name_lists_the_patients_and_a_row_taken_loads_that_patient()
        Ui.Run(Sub()
                   setup()
                   Ui.Exec("insert into patient (pcode, pname, paddr, ptel, pmob1, pmob2, age) values (2, 'منير سالم', 'شارع الهرم', '0202', '', '', 30)")
                   Dim r = open_new(0)
                   ' The fragment typed matches the name of patient 2 only, so exactly one name is
                   ' listed.
                   r.TextBox2.Text = "سال"
                   Assert.True(r.d1.Visible)
                   Assert.Equal({"منير سالم"}, Ui.Column(r.d1, 1))
                   ' Double-clicking the listed row hides the list and fills code, name, address,
                   ' phone and age from patient 2.
                   handler(r, "d1_DoubleClick")
                   Assert.False(r.d1.Visible)
                   Assert.Equal("2|منير سالم|شارع الهرم|0202|30", String.Join("|", r.TextBox1.Text, r.TextBox2.Text, r.TextBox3.Text, r.TextBox4.Text, r.TextBox7.Text))
                   close_all()
               End Sub)
    End Sub

    <Fact>
    Public Sub Choosing_the_clinic_sets_the_net_so_a_visit_is_received_whatever_the_default_price()
        Ui.Run(Sub()
                   setup()
                   ' With the basic default price at 0, the net still comes from the clinic's fee
                   ' of 150. The visit is therefore charged and received in full.
                   Ui.Exec("update basic set prs = 0")
                   Dim r = open_new(0)
                   Assert.Equal("150.00", r.TextBox16.Text)
                   r.TextBox1.Text = "1"
                   handler(r, "TextBox1_Validated")
                   cash("150")
                   r.Button3.PerformClick()
                   Assert.Equal("150|150|1", Ui.Scalar("select concat_ws('|', pat_p, payed, pay_id) from test_data"))
                   Assert.Equal(150.0, Ui.Scalar("select aml from payment where id = 1"))
                   close_all()
               End Sub)
    End Sub

    <Fact>
    Public Sub Services_are_counted_once_after_a_clinic_or_quantity_change()
        Ui.Run(Sub()
                   setup()
                   Dim r = open_new(0)
                   r.TextBox1.Text = "1"
                   handler(r, "TextBox1_Validated")
                   r.TextBox21.Text = "قلب"
                   r.Button5.PerformClick()
                   ' Changing the clinic reprices the fee to 120 and keeps the one service of 50,
                   ' giving 170. The service is not added a second time.
                   r.ComboBox5.Text = "أطفال"
                   Assert.Equal("170.00", r.TextBox24.Text)
                   Assert.Equal("170", r.TextBox25.Text)
                   ' A quantity of 2 multiplies the fee: 2 × 120 + 50 = 290.
                   r.TextBox27.Text = "2"
                   handler(r, "TextBox27_Validated")
                   Assert.Equal("290", r.TextBox25.Text)
                   cash("300")
                   r.Button3.PerformClick()
                   ' The stored price is the fee times the quantity (240), and tot_serv stays 50.
                   ' payed and the payment row both hold 290, not the 300 received.
                   Assert.Equal("240|50|290", Ui.Scalar("select concat_ws('|', price, tot_serv, payed) from test_data"))
                   Assert.Equal(290.0, Ui.Scalar("select aml from payment"))
                   close_all()
               End Sub)
    End Sub

    <Fact>
    Public Sub Editing_a_reservation_loads_it_and_saves_the_changes()
        Ui.Run(Sub()
                   setup()
                   stored_reservation(150)
                   Dim r = open_edit()
                   ' Opened from the list's edit button, the editor is in edit mode and shows
                   ' serial 7. TextBox17 shows the 150 already paid.
                   Assert.False(r.xnew)
                   Assert.Equal("7", r.TextBox15.Text)
                   Assert.Equal("علي حسن", r.TextBox2.Text)
                   Assert.Equal("سامي", r.ComboBox6.Text)
                   Assert.Equal("150.00", r.TextBox17.Text)
                   Assert.True(r.RadioButton1.Checked)
                   r.TextBox19.Text = "9"
                   r.RadioButton2.Checked = True
                   ' Nothing new is due, so a received amount of 0 is enough.
                   cash("0")
                   r.Button3.PerformClick()
                   ' The edit saves stat 1 and bed 9. The stored row had no day number, and saving
                   ' gives it 311.
                   Assert.Equal("7|1|9|311", Ui.Scalar("select concat_ws('|', serial, stat, bed_no, d_ser) from test_data"))
                   ' The log note for an edit ends in a space, and the comparison includes that
                   ' space.
                   Assert.Equal("تعديل ", Ui.Scalar("select note from res_log where serial = 7"))
                   ' With nothing due, no payment row is added.
                   Assert.Equal(1L, Ui.Scalar("select count(*) from payment"))
                   close_all()
               End Sub)
    End Sub

    <Fact>
    Public Sub Editing_keeps_the_earlier_receipt_and_receives_what_is_newly_due_without_a_same_day_warning()
        Ui.Run(Sub()
                   setup()
                   stored_reservation(150)
                   Dim r = open_edit()
                   r.TextBox21.Text = "قلب"
                   r.Button5.PerformClick()
                   ' Only the new service is due (50), because the fee of 150 was paid when the
                   ' reservation was stored.
                   Assert.Equal("50", r.TextBox25.Text)
                   cash("50")
                   r.Button3.PerformClick()
                   ' Editing reservation 7 raises no same-day warning, even though it is this
                   ' patient's visit today.
                   Assert.Empty(Ui.Messages)
                   ' The earlier receipt stays as it was, and the new amount gets its own row with
                   ' id 2.
                   Assert.Equal("1=150|2=50", Ui.Scalar("select string_agg(concat_ws('=', id, aml), '|' order by id) from payment"))
                   ' payed adds up both receipts (150 + 50 = 200), and pay_id points at the latest
                   ' row.
                   Assert.Equal("200|2", Ui.Scalar("select concat_ws('|', payed, pay_id) from test_data"))
                   close_all()
               End Sub)
    End Sub

    <Fact>
    Public Sub A_company_category_of_40_percent_charges_the_patient_40_percent_of_the_net_and_the_company_the_rest()
        Ui.Run(Sub()
                   setup()
                   ' Company 1 gives a 10 percent discount. Its categories charge the patient 40
                   ' or 70 percent.
                   Ui.Exec("insert into company (ccode, cname, disc) values (1, 'شركة النور', 10); " &
                           "insert into comp_cat (ccode, cat_code, cat_name, cat_pers) values (1, 1, 'أولى', 40), (1, 2, 'ثانية', 70)")
                   Dim r = open_new(0)
                   r.TextBox1.Text = "1"
                   handler(r, "TextBox1_Validated")
                   r.ComboBox4.Text = "شركة النور"
                   ' Choosing the company copies its discount into TextBox13.
                   Assert.Equal("10", r.TextBox13.Text)
                   r.ComboBox2.Text = "أولى"
                   ' Traced: 150 less 10 percent is a net of 135. The patient pays 40 percent of
                   ' that (54), the company pays the rest (81), and only 54 is due now.
                   Assert.Equal("135.00|54.00|81.00|54", String.Join("|", r.TextBox16.Text, r.TextBox10.Text, r.TextBox11.Text, r.TextBox25.Text))
                   cash("54")
                   r.Button3.PerformClick()
                   ' The price is kept before the discount, with the discount beside it. Both
                   ' shares are saved, but only the patient's share is paid.
                   Assert.Equal("150|10|54|81|54", Ui.Scalar("select concat_ws('|', price, disc, pat_p, com_p, payed) from test_data"))
                   Assert.Equal(54.0, Ui.Scalar("select aml from payment"))
                   ' The patient row keeps the company and category, so the next visit can start
                   ' from them.
                   Assert.Equal("1|1", Ui.Scalar("select concat_ws('|', comp, comp_cat) from patient where pcode = 1"))
                   close_all()
                   ' Reopened, the 54 paid equals the patient's share, so the amount due is 0.
                   Assert.Equal("0", open_edit().TextBox25.Text)       ' reopened, nothing more is due
                   close_all()
               End Sub)
    End Sub

    <Fact>
    Public Sub The_discount_percent_sets_the_net_that_is_charged()
        Ui.Run(Sub()
                   setup()
                   Dim r = open_new(0)
                   r.TextBox1.Text = "1"
                   handler(r, "TextBox1_Validated")
                   r.TextBox13.Text = "10"
                   ' 10 percent of the 150 fee is a discount of 15, leaving a net of 135. That net
                   ' is also the amount due.
                   Assert.Equal("15.00|135.00|135", String.Join("|", r.TextBox12.Text, r.TextBox16.Text, r.TextBox25.Text))
                   cash("135")
                   r.Button3.PerformClick()
                   Assert.Equal(135.0, Ui.Scalar("select aml from payment"))
                   close_all()
               End Sub)
    End Sub

    <Fact>
    Public Sub A_payment_against_a_reservation_is_a_receipt_row_of_this_cash_box()
        Ui.Run(Sub()
                   setup()
                   ' The payment row holds 100 while the visit row says 150. The added service of
                   ' 50 makes the total 200.
                   stored_reservation(100)
                   Ui.Exec("insert into srv_data (icode, serial, price, quan) values (1, 7, 50, 1)")
                   Dim r = open_edit()
                   Ui.OnDialog(Sub(frm)
                                   Dim p = DirectCast(frm, payment)
                                   Assert.Equal("7", p.TextBox1.Text)
                                   Assert.Equal("100.00", p.TextBox3.Text)     ' the fee and the services, less what was paid
                                   p.Button1.PerformClick()
                               End Sub)
                   ' Button1 opens the payment dialog for the reservation. It saves whatever
                   ' amount the dialog shows.
                   r.Button1.PerformClick()
                   ' The new receipt gets id 2, the same type and category as the first, this cash
                   ' box, and the clinic name as its note.
                   Assert.Equal("2|7|0|1|1|100|0|1|باطنة", Ui.Scalar(
                       "select concat_ws('|', id, an_serial, pay_t, ccode, pcode, aml, type, user_, note) from payment where id = 2"))
                   ' After the payment, TextBox17 shows both receipts together: 100 + 100 = 200.
                   Assert.Equal("200.00", r.TextBox17.Text)
                   close_all()
               End Sub)
    End Sub

    <Fact>
    Public Sub Cancelling_refunds_what_was_paid_and_is_refused_the_second_time()
        Ui.Run(Sub()
                   setup()
                   stored_reservation(150)
                   F.MDIParent1.ToolStripButton9.PerformClick()
                   F.reser1.Dg3.CurrentCell = F.reser1.Dg3(0, 0)
                   ' ToolStripButton7 cancels the reservation in the current row of the list.
                   F.MDIParent1.ToolStripButton7.PerformClick()
                   ' The refund is a row of type 1 and category 2 for the full 150 that was paid.
                   Assert.Equal("2|7|1|150|1|2", Ui.Scalar("select concat_ws('|', id, an_serial, ccode, aml, type, cat) from payment where id = 2"))
                   Assert.Equal(2, Ui.Scalar("select stat from test_data"))
                   Assert.Equal("إلغاء ", Ui.Scalar("select note from res_log where serial = 7"))
                   ' The list refreshes, and column 4 shows the cancelled status.
                   Assert.Equal("إلغاء", F.reser1.Dg3(4, 0).Value)
                   ' The row is selected again because the refresh rebuilt the grid.
                   F.reser1.Dg3.CurrentCell = F.reser1.Dg3(0, 0)
                   F.MDIParent1.ToolStripButton7.PerformClick()
                   ' A second cancel is refused with a message and adds no further refund.
                   Assert.Equal("تم إلغاء هذا الكشف من قبل", Ui.Messages.Last())
                   Assert.Equal(2L, Ui.Scalar("select count(*) from payment"))
                   close_all()
               End Sub)
    End Sub

    ''' <summary>
    ''' Runs body with the Crystal stand-in's print log in a temporary file and the cash drawer's folder:
    ''' Mono finds the code's "c:\escapes.txt" in a folder "c:" of the working directory; the system's
    ''' print command then sends nothing anywhere. Returns what was printed and what went to the drawer.
    ''' </summary>
    Private Shared Function printing(ByVal body As Action) As String()
        Dim log = IO.Path.GetTempFileName()
        ' The environment variable is set before anything prints, so all print output goes to this
        ' temporary log.
        Environment.SetEnvironmentVariable("CRYSTAL_PRINT_LOG", log)
        ' The folder is named "c:" and sits under the working directory. The code's drawer file
        ' path resolves into it.
        Dim drawer = IO.Directory.CreateDirectory(IO.Path.Combine(Environment.CurrentDirectory, "c:"))
        Try
            Ui.Run(body)
            Dim escapes = IO.Path.Combine(drawer.FullName, "escapes.txt")
            ' A missing drawer file yields an empty string, so a run that never opens the drawer
            ' still returns two entries.
            Return {IO.File.ReadAllText(log), If(IO.File.Exists(escapes), IO.File.ReadAllText(escapes), "")}
        Finally
            ' The cleanup runs even when an assertion inside body fails, and that failure still
            ' propagates afterwards.
            drawer.Delete(True)
            Environment.SetEnvironmentVariable("CRYSTAL_PRINT_LOG", Nothing)
            IO.File.Delete(log)
        End Try
    End Function

    <Fact>
    Public Sub The_receipt_and_the_doctors_slip_go_to_the_printer_with_what_the_code_hands_them()
        Dim out = printing(Sub()
                   setup()
                   Dim r = open_new(0)
                   r.TextBox1.Text = "1"
                   handler(r, "TextBox1_Validated")
                   r.RadioButton2.Checked = True
                   cash("150")
                   ' Button2 saves and prints. The print1 row holds what the receipt is given:
                   ' serial, patient name, day number, user and a fixed text.
                   r.Button2.PerformClick()
                   Assert.Equal("1|علي حسن|311|1|test", Ui.Scalar("select concat_ws('|', f1, f2, f10, user_c, f15) from print1"))
                   ' The doctor's slip can be printed once, after which its button is disabled.
                   r.Button8.PerformClick()
                   Assert.False(r.Button8.Enabled)
                   close_all()
               End Sub)
        Dim text = out(0)
        ' Carriage returns are removed first so the lines compare the same whatever line ending
        ' the log uses. The database name is compared trimmed.
        Assert.Contains("CrystalReport11.rpt" & vbLf & "logon.database=" & Trim(Module1.xsqldata) & vbLf & "logon.user=sa" & vbLf & "xuser=1", text.Replace(vbCr, ""))
        Assert.Contains("prn2.rpt", text)
        Assert.Contains("text9=علي حسن", text)
        ' CStr(Today) follows the current culture, so this matches the date the code passes to the
        ' slip.
        Assert.Contains("text1=" & CStr(Today), text)
        Assert.Contains("text3=سامي", text)
        ' The drawer file starts with the ESC p 0 sequence, the common drawer-opening command for
        ' receipt printers.
        Assert.StartsWith(Chr(27) & "p" & Chr(0), out(1))
    End Sub

    <Fact>
    Public Sub A_closed_shift_or_an_aborted_cash_dialog_saves_nothing()
        Ui.Run(Sub()
                   setup()
                   ' Setting e_date closes the only shift. The clinic button then refuses to start
                   ' a reservation, and the list stays usable.
                   Ui.Exec("update shift set e_date = now()")
                   F.MDIParent1.ReservationToolStripMenuItem.PerformClick()
                   DirectCast(F.reser1.Panel1.Controls(0), Button).PerformClick()
                   Assert.Equal({"لا يمكن تسجيل حجز بدون فتح ورديه جديده"}, Ui.Messages.ToArray())
                   Assert.True(F.reser1.Enabled)
                   Ui.Exec("update shift set e_date = null")
                   ' This path opens the editor with no clinic chosen.
                   F.MDIParent1.ToolStripButton5.PerformClick()           ' the toolbar's add: no clinic yet
                   Dim r = F.reserv2
                   Assert.True(r.xnew)
                   Assert.Equal("", r.ComboBox5.Text)
                   ' Button9 shows Panel1 with one button per clinic. Taking the first chooses
                   ' clinic 1 and hides the panel again.
                   r.Button9.PerformClick()
                   Assert.True(r.Panel1.Visible)
                   DirectCast(r.Panel1.Controls(0), Button).PerformClick()
                   Assert.Equal("باطنة", r.ComboBox5.Text)
                   Assert.False(r.Panel1.Visible)
                   r.TextBox1.Text = "1"
                   handler(r, "TextBox1_Validated")
                   ' The shift is closed again between opening and saving, so the save is refused
                   ' with a different message from the one at opening.
                   Ui.Exec("update shift set e_date = now()")
                   r.Button3.PerformClick()
                   Assert.Equal("لا يمكن حفظ البون بدون فتح ورديه جديده", Ui.Messages.Last())
                   Ui.Exec("update shift set e_date = null")
                   ' Button2 of the cash dialog aborts it.
                   Ui.OnDialog(Sub(frm) DirectCast(frm, cash_scr).Button2.PerformClick())
                   r.Button3.PerformClick()
                   ' After the abort, xok is left at 1, nothing is stored, and Button3 stays
                   ' enabled so the save can be retried.
                   Assert.Equal(1, Module1.xok)
                   Assert.Equal(0L, Ui.Scalar("select count(*) from test_data"))
                   Assert.True(r.Button3.Enabled)
                   close_all()
               End Sub)
    End Sub

    <Fact>
    Public Sub A_bed_is_refused_while_a_patient_who_has_not_left_holds_it_that_day()
        Ui.Run(Sub()
                   setup()
                   ' Bed 4 belongs to a patient who has not left (pat_lev false). Bed 5 belongs to
                   ' one who has left. The third row has no bed (0).
                   Ui.Exec("insert into test_data (serial, pcode, date, rdate, stat, r_type, bed_no, pat_lev) values (3, 1, current_date, date_trunc('second', localtimestamp), 1, 1, 4, false), (4, 1, current_date, date_trunc('second', localtimestamp), 1, 1, 5, true), " &
                           "(5, 1, current_date, date_trunc('second', localtimestamp), 1, 1, 0, false)")
                   Dim r = open_new(0)
                   r.TextBox19.Text = "4"
                   ' A bed that is still held is refused with a message, and the field is cleared.
                   handler(r, "TextBox19_Validated")
                   Assert.Equal({"هذا السرير محجوز لمريض اخر "}, Ui.Messages.ToArray())
                   Assert.Equal("", r.TextBox19.Text)
                   r.TextBox19.Text = "5"
                   ' Bed 5 is accepted because its patient has left.
                   handler(r, "TextBox19_Validated")
                   Assert.Equal("5", r.TextBox19.Text)
                   r.TextBox19.Text = ""                                   ' no bed (saved as 0): nothing to check
                   handler(r, "TextBox19_Validated")
                   ' Only the first refusal produced a message.
                   Assert.Single(Ui.Messages)
                   close_all()
               End Sub)
    End Sub

    <Fact>
    Public Sub The_list_filters_by_date_clinic_status_and_name()
        Ui.Run(Sub()
                   setup()
                   ' Rows 1 to 3 are today, and row 4 is three days back. Row 3 is in clinic 2.
                   ' Row 1 is stat 0 and the others are stat 1.
                   Ui.Exec("insert into patient (pcode, pname) values (2, 'منير سالم'); " &
                           "insert into test_data (serial, pcode, date, rdate, stat, r_type, csh_code) values " &
                           "(1, 1, current_date, date_trunc('second', localtimestamp), 0, 1, 1), (2, 2, current_date, date_trunc('second', localtimestamp), 1, 1, 1), " &
                           "(3, 2, current_date, date_trunc('second', localtimestamp), 1, 2, 1), (4, 1, current_date - 3, date_trunc('second', localtimestamp) - interval '3 days', 1, 1, 1)")
                   F.MDIParent1.ToolStripButton9.PerformClick()
                   Dim l = F.reser1
                   Dim serials = Function() l.Dg3.Rows.Cast(Of DataGridViewRow).Select(Function(x) CStr(x.Cells(0).Value)).ToArray()
                   ' The list opens on today only, so row 4 is hidden until the start date is
                   ' moved back.
                   Assert.Equal({"1", "2", "3"}, serials())
                   l.D1.Value = Today.AddDays(-3)
                   Assert.Equal({"1", "2", "3", "4"}, serials())
                   l.ComboBox5.Text = "باط"                                ' typed, no clinic taken yet
                   Assert.Equal({"1", "2", "3", "4"}, serials())
                   ' Only a complete clinic name filters, and it drops row 3 of clinic 2.
                   l.ComboBox5.Text = "باطنة"
                   Assert.Equal({"1", "2", "4"}, serials())
                   ' RadioButton2 keeps stat 1, which drops row 1.
                   l.RadioButton2.Checked = True
                   Assert.Equal({"2", "4"}, serials())
                   ' A name fragment keeps only patient 2's rows, and of those only row 2 is still
                   ' in the filters.
                   l.TextBox1.Text = "منير"
                   Assert.Equal({"2"}, serials())
                   ' Column 4 shows the status as text.
                   Assert.Equal("تأكيد", l.Dg3(4, 0).Value)
                   close_all()
               End Sub)
    End Sub

    <Fact>
    Public Sub The_list_in_English_shows_its_rows_and_marks_a_cancelled_one()
        Ui.Run(Sub()
                   setup()
                   stored_reservation(150)
                   Ui.Exec("update test_data set stat = 2")
                   ' Setting xar_en to 0 switches the list to English. The Finally restores 1 so
                   ' later tests see the usual setting.
                   Module1.xar_en = 0
                   Try
                       F.MDIParent1.ToolStripButton9.PerformClick()
                       ' Even in English, the cancelled status text and serial are the ones
                       ' asserted.
                       Assert.Equal("7|إلغاء", F.reser1.Dg3(0, 0).Value & "|" & F.reser1.Dg3(4, 0).Value)
                       ' A cancelled row is painted pink.
                       Assert.Equal(Drawing.Color.Pink, F.reser1.Dg3.Rows(0).DefaultCellStyle.BackColor)
                       close_all()
                   Finally
                       Module1.xar_en = 1
                   End Try
               End Sub)
    End Sub

    <Fact>
    Public Sub Under_a_day_first_culture_the_list_and_a_save_read_the_20th_as_the_20th()
        Ui.Run(Sub()
                   setup()
                   ' The stored row is on 20 January and holds bed 3 with a patient who has not
                   ' left.
                   Ui.Exec("insert into test_data (serial, pcode, date, rdate, stat, r_type, csh_code, bed_no, pat_lev) values (1, 1, '2026-01-20', '2026-01-20 10:00', 0, 1, 1, 3, false)")
                   Dim culture = Threading.Thread.CurrentThread.CurrentCulture
                   ' en-GB reads dates day first. A date written in the wrong order would either
                   ' fail to parse or name a different day.
                   Threading.Thread.CurrentThread.CurrentCulture = New Globalization.CultureInfo("en-GB")
                   Try
                       F.MDIParent1.ToolStripButton9.PerformClick()
                       ' With both pickers on the 20th, the row is listed, so the range query read
                       ' the date correctly.
                       F.reser1.D1.Value = New Date(2026, 1, 20)
                       F.reser1.D2.Value = New Date(2026, 1, 20)
                       Assert.Equal({"1"}, Ui.Column(F.reser1.Dg3, 0))
                       Dim r = open_new(0)
                       r.TextBox1.Text = "1"
                       handler(r, "TextBox1_Validated")
                       ' The new visit is on the same day an hour later, so the bed check and the
                       ' same-day check both find the stored row.
                       r.d3.Value = New Date(2026, 1, 20, 11, 0, 0)
                       r.TextBox19.Text = "3"
                       handler(r, "TextBox19_Validated")
                       r.RadioButton2.Checked = True
                       cash("150")
                       r.Button3.PerformClick()
                       Assert.Equal({"هذا السرير محجوز لمريض اخر ", "يوجد حجز سابق لهذا العميل في نفس اليوم .. هل تريد الاستمرار؟"}, Ui.Messages.ToArray())
                       ' The stored row has no day number, so the new one starts at 311.
                       Assert.Equal("2|311", Ui.Scalar("select concat_ws('|', serial, d_ser) from test_data where serial = 2"))
                   Finally
                       Threading.Thread.CurrentThread.CurrentCulture = culture
                   End Try
                   close_all()
               End Sub)
    End Sub

    <Fact>
    Public Sub A_clinic_and_a_doctor_typed_that_match_no_item_are_saved_without_codes_numbered_and_printed()
        printing(Sub()
                   setup()
                   Ui.Exec("update basic set d_ser_w = 1")               ' a day numbering per clinic
                   F.MDIParent1.ReservationToolStripMenuItem.PerformClick()
                   F.MDIParent1.ToolStripButton5.PerformClick()
                   Dim r = F.reserv2
                   r.TextBox1.Text = "1"
                   handler(r, "TextBox1_Validated")
                   ' Neither the clinic nor the doctor matches an item. The fee is typed in by
                   ' hand and validated so the net follows it.
                   r.ComboBox5.Text = "عيادة خارجية"
                   r.ComboBox6.Text = "طبيب زائر"
                   r.TextBox9.Text = "100"
                   handler(r, "TextBox9_Validated")
                   r.RadioButton2.Checked = True
                   cash("100")
                   r.Button2.PerformClick()
                   ' An unmatched clinic saves r_type as null and an unmatched doctor as 0. The
                   ' day number and payment are still given.
                   Assert.Equal("1|-1|0|311|100", Ui.Scalar("select concat_ws('|', serial, coalesce(r_type, -1), drcode, d_ser, payed) from test_data"))
                   ' The printed row carries the same day number.
                   Assert.Equal("311", Ui.Scalar("select f10 from print1"))
                   close_all()
               End Sub)
    End Sub

    <Fact>
    Public Sub A_new_patient_taken_back_is_refused_as_not_present_and_the_form_still_saves()
        Ui.Run(Sub()
                   setup()
                   Dim r = open_new(0)
                   r.CheckBox1.Checked = True
                   r.TextBox2.Text = "سعيد محمود"
                   ' The code stays 2, and no patient row exists for it yet.
                   r.CheckBox1.Checked = False                              ' code 2 stays: no such patient
                   cash("150")
                   r.Button3.PerformClick()
                   ' The save is refused because patient 2 does not exist, and nothing is stored.
                   ' The form stays usable for another try.
                   Assert.Equal("Patients not present", Ui.Messages.Last())
                   Assert.Equal(0L, Ui.Scalar("select count(*) from test_data"))
                   r.CheckBox1.Checked = True
                   r.TextBox2.Text = "سعيد محمود"
                   cash("150")
                   r.Button3.PerformClick()
                   ' With the box ticked again, the save creates patient 2 and the visit points at
                   ' it.
                   Assert.Equal("1|2|سعيد محمود", Ui.Scalar("select concat_ws('|', serial, test_data.pcode, pname) from test_data join patient on patient.pcode = test_data.pcode"))
                   close_all()
               End Sub)
    End Sub

    <Fact>
    Public Sub A_service_added_after_one_was_removed_is_the_one_that_its_row_removes()
        Ui.Run(Sub()
                   setup()
                   Dim r = open_new(0)
                   r.TextBox21.Text = "قلب"
                   ' Traced: items 1 and 2 are added, and removing row 0 removes item 1. Adding
                   ' item 1 again puts it in row 1, and removing row 1 removes it, leaving only
                   ' item 2.
                   r.Button5.PerformClick()
                   r.TextBox21.Text = "سكر"
                   r.Button5.PerformClick()
                   r.Dg3.CurrentCell = r.Dg3(0, 0)
                   r.Button6.PerformClick()
                   r.TextBox21.Text = "قلب"
                   r.Button5.PerformClick()
                   r.Dg3.CurrentCell = r.Dg3(0, 1)
                   r.Button6.PerformClick()
                   Assert.Equal({"2"}, Ui.Column(r.Dg3, 0))
                   close_all()
               End Sub)
    End Sub

    <Fact>
    Public Sub The_older_form_stays_open_with_what_was_entered_when_its_save_is_refused()
        Ui.Run(Sub()
                   setup()
                   Dim r = open_old(0)
                   r.d3.Value = New Date(2026, 1, 20, 22, 45, 0)
                   ' 22:45 is shown as 10:45, a 12-hour display.
                   Assert.Contains("10:45", r.d3.Text)
                   r.TextBox14.Text = "100"
                   ' With no cash box, the save is refused and the form stays open with its
                   ' entries.
                   r.ComboBox3.Text = ""
                   r.Button3.PerformClick()
                   Assert.Equal("ادخل الخزينة", Ui.Messages.Last())
                   Assert.True(r.Visible)
                   r.ComboBox3.Text = "خزينة 1"
                   r.TextBox1.Text = "5"                                   ' no such patient
                   r.Button3.PerformClick()
                   Assert.Equal("Patients not present", Ui.Messages.Last())
                   Assert.True(r.Visible)
                   r.TextBox1.Text = "1"
                   ' Once the cash box and patient are valid, the save closes the form.
                   r.Button3.PerformClick()
                   Assert.False(r.Visible)
                   ' The visit stores 100 as payed, and its payment row, id 1, holds the same 100.
                   Assert.Equal("1|1|100|1", Ui.Scalar("select concat_ws('|', serial, pcode, payed, pay_id) from test_data"))
                   Assert.Equal(100.0, Ui.Scalar("select aml from payment where id = 1"))
                   close_all()
               End Sub)
    End Sub

    <Fact>
    Public Sub The_older_form_keeps_the_amount_paid_on_an_edit_and_re_saves_a_cancellation_without_a_second_refund()
        Ui.Run(Sub()
                   setup()
                   stored_reservation(150)
                   ' Re-saving an unchanged edit leaves the first receipt at 150.
                   open_old(7).Button3.PerformClick()
                   Assert.Equal(150.0, Ui.Scalar("select aml from payment where id = 1"))
                   Ui.Exec("update test_data set stat = 2; insert into payment (id, an_serial, pay_t, ccode, pcode, aml, p_date, type, cat) values (2, 7, 0, 1, 1, 150, now(), 1, 2)")
                   Dim r = open_old(7)
                   ' A cancelled reservation opens with RadioButton3 checked.
                   Assert.True(r.RadioButton3.Checked)
                   r.Button3.PerformClick()
                   ' Saving the cancelled reservation again adds no second refund: one receipt and
                   ' one refund remain.
                   Assert.Equal("1=150=0|2=150=1", Ui.Scalar("select string_agg(concat_ws('=', id, aml, type), '|' order by id) from payment"))
                   close_all()
               End Sub)
    End Sub

    <Fact>
    Public Sub A_cancelled_reservation_saved_again_keeps_its_one_refund()
        Ui.Run(Sub()
                   setup()
                   stored_reservation(150)
                   Ui.Exec("update test_data set stat = 2; insert into payment (id, an_serial, pay_t, ccode, pcode, aml, p_date, type, cat) values (2, 7, 0, 1, 1, 150, now(), 1, 2)")
                   Dim r = open_edit()
                   Assert.True(r.RadioButton3.Checked)
                   ' TextBox17 still shows the 150 received, even though the refund exists.
                   Assert.Equal("150.00", r.TextBox17.Text)
                   cash("0")
                   r.Button3.PerformClick()
                   ' The payment table keeps the same two rows after the save.
                   Assert.Equal("1=150=0|2=150=1", Ui.Scalar("select string_agg(concat_ws('=', id, aml, type), '|' order by id) from payment"))
                   close_all()
               End Sub)
    End Sub

    <Fact>
    Public Sub The_older_form_cancels_with_no_cash_box_and_refunds_what_was_paid()
        Ui.Run(Sub()
                   setup()
                   stored_reservation(150)
                   ' The visit has no cash box and nothing paid on it. The 150 exists only as
                   ' payment row 1.
                   Ui.Exec("update test_data set csh_code = null, payed = 0")  ' paid later, from the list
                   Dim r = open_old(7)
                   r.ComboBox3.SelectedIndex = -1                           ' no cash box
                   r.RadioButton3.Checked = True
                   r.Button3.PerformClick()
                   ' The refund covers payment row 1's 150 and is recorded under cash box 1, even
                   ' though none was chosen on the form.
                   Assert.Equal("2|150|0|1|2", Ui.Scalar("select concat_ws('|', id, aml, ccode, type, cat) from payment where id = 2"))
                   close_all()
               End Sub)
    End Sub
End Class
