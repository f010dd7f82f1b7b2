Imports System.Reflection
Imports Dr_Center

''' <summary>The clinic visit screen (clinck) and the screens it opens.</summary>
Public Class ClinicTests

    ' Patients 9101 (insured: company 91, 10% off, 20% patient share) and 9102; doctors 91, 92;
    ' clinics 91 Chest, 92 Derm; waiting reservations 9101-9103, a done one and a cancelled one.
    Private Shared Sub rows()
        ' The deletes come before the inserts, so a rerun, or a run that stopped midway, leaves no
        ' clash on the fixed codes. d_data is cleared through p_data's ser_ before p_data itself,
        ' because once p_data's rows are gone that subquery finds no serials.
        Ui.Exec("delete from patient where pcode between 9100 and 9199; delete from dr_data where drcode in (91, 92); " &
                "delete from deprat where code in (91, 92); delete from company where ccode = 91; delete from comp_cat where ccode = 91; " &
                "delete from test_data where serial between 9100 and 9199; delete from drugs where drg_code between 9100 and 9199; " &
                "delete from dosage where code = 9101; delete from d_data where ser_ in (select ser_ from p_data where pcode between 9100 and 9199); " &
                "delete from p_data where pcode between 9100 and 9199; delete from skin where pcode between 9100 and 9199; " &
                "delete from blood where pcode between 9100 and 9199; delete from subcut where pcode between 9100 and 9199; " &
                "delete from subling where pcode between 9100 and 9199")
        ' Reservations 9101 to 9103 are stat 1 and not done (9102's done is null), 9104 is done
        ' and 9105 has stat 2. r_type is the clinic and drcode the doctor, so 9101 is Chest with
        ' doctor 91, 9102 Chest with 92 and 9103 Derm with 91. Company 91's disc 10 and category
        ' 1's cat_pers 20 drive the price split checked later; patient 9102 has comp 0.
        Ui.Exec("insert into patient (pcode, pname, age, gender, comp, comp_cat, bran) values " &
                "(9101, 'Clin Ahmed', 30, 1, 91, 1, 0), (9102, 'Clin Mona', 25, 2, 0, 0, 0); " &
                "insert into company (ccode, cname, bran, disc, skin, blood) values (91, 'Clin Insure', 0, 10, 1, 1); " &
                "insert into comp_cat (ccode, cat_code, cat_name, cat_pers, bran) values (91, 1, 'A', 20, 0); " &
                "insert into dr_data (drcode, drname, pers) values (91, 'Dr Clin A', 40), (92, 'Dr Clin B', 30); " &
                "insert into deprat (code, name) values (91, 'Chest'), (92, 'Derm'); " &
                "insert into test_data (serial, pcode, rdate, stat, done, r_type, drcode) values " &
                "(9101, 9101, now(), 1, 0, 91, 91), (9102, 9102, now(), 1, null, 91, 92), (9103, 9102, now(), 1, 0, 92, 91), " &
                "(9104, 9102, now(), 1, 1, 91, 91), (9105, 9102, now(), 2, 0, 91, 91); " &
                "insert into drugs (drg_code, drg_name, concentration, form, diagnosise, dose) values " &
                "(9101, 'Clinamox', '500mg', 'Cap', 'infection', '1x3'), (9102, 'Clinadol', '', 'Tab', 'pain and fever', '1x2'); " &
                "insert into dosage (code, name) values (9101, 'Clin twice daily')")
    End Sub

    ' Logs in, opens the screen from its menu with every doctor open to choice.
    Private Shared Function open(Optional ByVal sql As String = "") As clinck
        Ui.Login()
        rows()
        ' The optional statement runs after the rows above, so it can alter them, as the
        ' null-discount test does with company 91.
        If sql <> "" Then Ui.Exec(sql)
        ' This is set before the menu click below, because the screen only comes into being
        ' through that click.
        Module1.yWdr_code = 9999
        F.clinck.Dispose()                                 ' none left over from a failed test
        F.MDIParent1.Show()
        ' The same property is read after the click, so each test works on the instance the menu
        ' opened, not on one made here.
        F.MDIParent1.ClinicDataToolStripMenuItem.PerformClick()
        Return F.clinck
    End Function

    Private Shared Sub handler(ByVal name As String, ParamArray args() As Object)
        ' Reflection with NonPublic and Public lets tests call private event handlers directly,
        ' with event arguments made up by the caller. It always targets the current screen from
        ' the property, not a screen passed in. A misspelt name makes GetMethod return Nothing,
        ' and then Invoke throws.
        GetType(clinck).GetMethod(name, BindingFlags.NonPublic Or BindingFlags.Instance Or BindingFlags.Public).Invoke(F.clinck, args)
    End Sub

    Private Shared Sub shut(ByVal c As clinck)
        ' A form opened with Show is disposed on Close, so IsDisposed confirms the close was not
        ' cancelled. The parent closes only after the child.
        c.Close()
        Assert.True(c.IsDisposed)
        F.MDIParent1.Close()
    End Sub

    Private Shared Function waiting(ByVal c As clinck) As String()
        ' Cast is needed because the rows collection is a non-generic IEnumerable. Cell 0 is read
        ' as text in row order, and the tests compare it with patient names.
        Return c.D4.Rows.Cast(Of DataGridViewRow).Select(Function(r) CStr(r.Cells(0).Value)).ToArray()
    End Function

    ' The clinic, then the doctor, filter the waiting list; done and cancelled reservations stay out.
    Private Shared Sub choose(ByVal c As clinck, ByVal clinic As String, ByVal drcode As Integer)
        ' IndexOf matches the name against the items themselves. A name not in the list gives -1,
        ' which clears the selection instead of throwing.
        c.ComboBox5.SelectedIndex = c.ComboBox5.Items.IndexOf(clinic)
        ' The doctor is picked by value, so 91 selects Dr Clin A wherever it sits in the list. It
        ' is set after the clinic, in the order the filtering expects.
        c.ComboBox2.SelectedValue = drcode
    End Sub

    ' Takes reservation 9101 (Clin Ahmed, Chest, Dr Clin A) into a new visit.
    Private Shared Sub take_9101(ByVal c As clinck)
        choose(c, "Chest", 91)
        ' With Chest and doctor 91 chosen, row 0 is the only waiting row, reservation 9101.
        ' Button16 acts on this current row.
        c.D4.CurrentCell = c.D4.Rows(0).Cells(0)
        c.Button16.PerformClick()
    End Sub

    <Fact>
    Public Sub Waiting_list_is_filtered_by_clinic_and_doctor_and_refreshed()
        Ui.Run(Sub()
                   Dim c = open()
                   Assert.True(c.Visible)
                   Assert.Empty(waiting(c))                       ' no clinic chosen: r_type 0 only
                   choose(c, "Chest", 91)
                   ' Chest with doctor 91 leaves only 9101: 9104 and 9105 match too, but one is
                   ' done and the other cancelled.
                   Assert.Equal({"Clin Ahmed"}, waiting(c))
                   Assert.Equal("Chest", CStr(c.D4.Rows(0).Cells(3).Value))
                   ' Changing just the doctor filters again. Reservation 9102 shows even though
                   ' its done is null.
                   c.ComboBox2.SelectedValue = 92
                   Assert.Equal({"Clin Mona"}, waiting(c))
                   choose(c, "Derm", 91)
                   Assert.Equal({"Clin Mona"}, waiting(c))
                   ' Cell 1 holds the reservation serial, here 9103, the only Derm row for doctor
                   ' 91.
                   Assert.Equal(9103, CInt(c.D4.Rows(0).Cells(1).Value))
                   ' This row is added while the screen is open, so it shows only after Button15
                   ' refreshes the list. It is expected after Mona's row.
                   Ui.Exec("insert into test_data (serial, pcode, rdate, stat, done, r_type, drcode) values (9106, 9101, now(), 1, 0, 92, 91)")
                   c.Button15.PerformClick()
                   Assert.Equal({"Clin Mona", "Clin Ahmed"}, waiting(c))
                   shut(c)
               End Sub)
    End Sub

    <Fact>
    Public Sub A_waiting_patient_becomes_a_new_visit_with_the_history()
        Ui.Run(Sub()
                   Dim c = open()
                   ' The old visit is added after the screen has opened, so it appears only
                   ' because taking the reservation reads the history again.
                   Ui.Exec("insert into p_data (ser_, pcode, date, diag, drcode, r_ser) values (9150, 9101, '2024-01-05', 'old cough', 91, 9150)")
                   take_9101(c)
                   ' For a new visit the diagnosis box starts empty, and gender 1 is shown as
                   ' Male.
                   Assert.Equal({"9101", "Clin Ahmed", "30", "Male", ""}, {c.TextBox2.Text, c.TextBox3.Text, c.TextBox5.Text, c.ComboBox1.Text, c.TextBox4.Text})
                   ' Nothing is saved yet: the serial shown is one above the current largest ser_,
                   ' which counts the 9150 just inserted.
                   Assert.Equal(CInt(Ui.Scalar("select max(ser_) from p_data")) + 1, CInt(c.TextBox1.Text))
                   ' History dates are shown year/month/day, whatever form they were stored in.
                   Assert.Equal("2024/01/05", CStr(c.dg2.Rows(0).Cells(0).Value))
                   Assert.Equal(1, c.dg2.RowCount)
                   shut(c)
               End Sub)
    End Sub

    <Fact>
    Public Sub A_patient_is_found_by_code_and_by_name()
        Ui.Run(Sub()
                   Dim c = open()
                   c.TextBox2.Text = "9102"
                   ' Setting Text does not raise Validating, so the handler is called directly
                   ' with a fresh CancelEventArgs.
                   handler("TextBox2_Validating", c.TextBox2, New System.ComponentModel.CancelEventArgs)
                   ' Gender 2 is shown as Female.
                   Assert.Equal({"Clin Mona", "25", "Female"}, {c.TextBox3.Text, c.TextBox5.Text, c.ComboBox1.Text})
                   c.TextBox2.Text = "9199"
                   Dim e As New System.ComponentModel.CancelEventArgs
                   handler("TextBox2_Validating", c.TextBox2, e)
                   Assert.Equal({"Invalid Code"}, Ui.Messages.ToArray())
                   ' An unknown code gives one message and sets Cancel, so focus would stay in the
                   ' code box, and the name box is cleared.
                   Assert.True(e.Cancel)
                   Assert.Equal("", c.TextBox3.Text)
                   ' Unlike the code box, the name box searches as its text changes. 'Clin A'
                   ' matches Clin Ahmed only, so one row appears.
                   c.TextBox3.Text = "Clin A"
                   Assert.True(c.d1.Visible)
                   Assert.Equal(1, c.d1.RowCount)
                   handler("d1_Click", c.d1, EventArgs.Empty)
                   Assert.Equal({"9101", "Clin Ahmed", "30"}, {c.TextBox2.Text, c.TextBox3.Text, c.TextBox5.Text})
                   Assert.False(c.d1.Visible)
                   ' A third patient makes 'Clin M' match two names, listed Mona first. The loop
                   ' then picks row 1 by click and by Enter, and both must fill the same three
                   ' boxes.
                   Ui.Exec("insert into patient (pcode, pname, age) values (9103, 'Clin Mo', 41)")
                   For Each enter In {False, True}                   ' the second of two matches, by click and by Enter
                       c.TextBox3.Text = "Clin M"
                       Assert.Equal({"Clin Mona", "Clin Mo"}, Ui.Column(c.d1, 0))
                       c.d1.CurrentCell = c.d1.Rows(1).Cells(0)
                       If enter Then handler("d1_KeyDown", c.d1, New KeyEventArgs(Keys.Enter)) Else handler("d1_Click", c.d1, EventArgs.Empty)
                       Assert.Equal({"9103", "Clin Mo", "41"}, {c.TextBox2.Text, c.TextBox3.Text, c.TextBox5.Text})
                   Next
                   shut(c)
               End Sub)
    End Sub

    <Fact>
    Public Sub A_visit_with_diagnosis_and_drugs_is_saved_and_its_reservation_done()
        Ui.Run(Sub()
                   Dim c = open()
                   take_9101(c)
                   c.TextBox4.Text = "bronchitis"
                   c.TextBox6.Text = "Clinam"                          ' by name
                   ' Each match shows name, concentration and form, joined with ' - '.
                   Assert.Equal("Clinamox - 500mg - Cap", CStr(c.D3.Rows(0).Cells(0).Value))
                   ' Enter on the first match fills the drug code and that drug's stored dose.
                   handler("D3_KeyDown", c.D3, New KeyEventArgs(Keys.Enter))
                   Assert.Equal({"9101", "1x3"}, {c.TextBox9.Text, c.TextBox7.Text})
                   c.TextBox8.Text = "7 days"
                   ' Button1 adds the line, with '7 days' as its duration.
                   c.Button1.PerformClick()
                   ' 'fever' matches no drug name, so nothing is listed until the search moves to
                   ' indications. There 'pain and fever' matches Clinadol, and its empty
                   ' concentration is left out of the shown text.
                   c.TextBox6.Text = "fever"
                   Assert.False(c.D3.Visible)
                   c.RadioButton6.Checked = True                      ' by indication: searched again
                   Assert.True(c.D3.Visible)
                   Assert.Equal("Clinadol - Tab", CStr(c.D3.Rows(0).Cells(0).Value))
                   handler("D3_Click", c.D3, EventArgs.Empty)
                   c.TextBox7.Text = "twice"                          ' the dosages
                   ' Typing in the dose box lists dosage names instead; 'twice' finds dosage 9101.
                   Assert.Equal("Clin twice daily", CStr(c.D3.Rows(0).Cells(1).Value))
                   handler("D3_Click", c.D3, EventArgs.Empty)
                   c.Button1.PerformClick()
                   ' Two lines: Clinamox with 1x3 and 7 days, and Clinadol with the chosen dosage
                   ' and no duration.
                   Assert.Equal(2, c.D2.RowCount)
                   c.Button6.PerformClick()
                   Dim ser = CInt(c.TextBox1.Text)
                   ' r_ser 9101 ties the saved visit to the reservation it was taken from.
                   Assert.Equal("9101|bronchitis|91|9101", Ui.Scalar("select pcode || '|' || diag || '|' || drcode || '|' || r_ser from p_data where ser_ = " & ser))
                   ' Clinadol's line has an empty duration, hence the trailing space after its
                   ' dosage.
                   Assert.Equal("9101 1x3 7 days;9102 Clin twice daily ", Ui.Scalar("select string_agg(d_code || ' ' || dos || ' ' || dur, ';' order by d_code) from d_data where ser_ = " & ser))
                   ' The reservation is marked done with doctor 91's 40 from dr_data, hng left at
                   ' 0, and p_d_serial pointing at the saved visit.
                   Assert.Equal("1 0 91 40 " & ser, Ui.Scalar("select done || ' ' || hng || ' ' || drcode || ' ' || dr_pers || ' ' || p_d_serial from test_data where serial = 9101"))
                   c.Button15.PerformClick()
                   ' Only 9101 was waiting for Chest and doctor 91, so once it is done the list is
                   ' empty.
                   Assert.Empty(waiting(c))
                   c.TextBox2.Text = "9102"                           ' New for another patient: no reservation
                   handler("TextBox2_Validating", c.TextBox2, New System.ComponentModel.CancelEventArgs)
                   c.Button5.PerformClick()
                   c.Button6.PerformClick()
                   ' r_ser 0 marks a visit with no reservation. Reservation 9101 still points at
                   ' the first visit, so saving the second one left it alone.
                   Assert.Equal(0, CInt(Ui.Scalar("select r_ser from p_data where ser_ = " & c.TextBox1.Text)))
                   Assert.Equal(ser, CInt(Ui.Scalar("select p_d_serial from test_data where serial = 9101")))
                   shut(c)
               End Sub)
    End Sub

    <Fact>
    Public Sub Saving_needs_a_patient_a_doctor_a_drug_once_and_the_tests_a_saved_visit()
        Ui.Run(Sub()
                   Dim c = open()
                   ' Each click from here meets one guard in turn, and the messages below are
                   ' expected in that same order. This first save has no patient.
                   c.Button6.PerformClick()
                   c.TextBox2.Text = "9101"
                   ' The code is typed but not validated, and the doctor is cleared, so the second
                   ' save stops at the doctor.
                   c.ComboBox2.SelectedIndex = -1
                   c.Button6.PerformClick()
                   ' Button1 with no drug code is refused. The same code is then added twice, and
                   ' only the second is refused as a repeat.
                   c.Button1.PerformClick()
                   c.TextBox9.Text = "9101" : c.Button1.PerformClick()
                   c.TextBox9.Text = "9101" : c.Button1.PerformClick()
                   ' The skin and blood buttons both refuse while the visit is unsaved.
                   c.Button7.PerformClick()
                   c.Button8.PerformClick()
                   Assert.Equal({"من  فضلك اختار المريض", "من فضلك حدد الطبيب", "enter the drug", "Repeted Drug",
                                 "Please save clinic visit first", "Please save clinic visit first"}, Ui.Messages.ToArray())
                   ' None of the guarded clicks wrote a visit for patient 9101.
                   Assert.Equal(0, CInt(Ui.Scalar("select count(*) from p_data where pcode = 9101")))
                   shut(c)
               End Sub)
    End Sub

    <Fact>
    Public Sub An_earlier_visit_opens_from_the_history_and_saves_on_its_own_reservation()
        Ui.Run(Sub()
                   Dim c = open()
                   ' The old visit belongs to patient 9102's own reservation 9103 and doctor 92,
                   ' with one Clinadol line.
                   Ui.Exec("insert into p_data (ser_, pcode, date, diag, drcode, r_ser) values (9150, 9102, '2024-01-05', 'old cough', 92, 9103); " &
                           "insert into d_data (ser_, d_code, dos, dur) values (9150, 9102, '1x2', '3 days')")
                   c.TextBox2.Text = "9102"
                   handler("TextBox2_Validating", c.TextBox2, New System.ComponentModel.CancelEventArgs)
                   c.dg2.CurrentCell = c.dg2.Rows(0).Cells(0)
                   handler("dg2_DoubleClick", c.dg2, EventArgs.Empty)
                   ' Opening it restores its serial 9150, its diagnosis and the doctor's name. The
                   ' drug line shows the drug name looked up from code 9102.
                   Assert.Equal({"9150", "old cough", "Dr Clin B"}, {c.TextBox1.Text, c.TextBox4.Text, c.ComboBox2.Text})
                   Assert.Equal({"Clinadol", "1x2", "3 days"}, c.D2.Rows(0).Cells.Cast(Of DataGridViewCell).Take(3).Select(Function(x) CStr(x.Value)).ToArray())
                   c.TextBox4.Text = "old cough, better"
                   Dim was = Threading.Thread.CurrentThread.CurrentCulture
                   ' The culture changes only around the save. Finally restores it, so a failing
                   ' save cannot leave en-GB for the tests that follow.
                   Threading.Thread.CurrentThread.CurrentCulture = New Globalization.CultureInfo("en-GB")
                   Try
                       c.Button6.PerformClick()                       ' day first: the dates stay 5 January
                   Finally
                       Threading.Thread.CurrentThread.CurrentCulture = was
                   End Try
                   ' There is still one visit for 9102: saving an opened visit updates row 9150
                   ' instead of adding a row.
                   Assert.Equal("1|old cough, better", Ui.Scalar("select count(*) || '|' || max(diag) from p_data where pcode = 9102"))
                   Assert.Equal(1, CInt(Ui.Scalar("select done from test_data where serial = 9103")))
                   ' Only the visit's own reservation 9103 is marked done. Reservation 9101,
                   ' another patient's, stays waiting.
                   Assert.Equal(0, CInt(Ui.Scalar("select done from test_data where serial = 9101")))
                   ' The reservation's tdate takes the visit's date of 5 January, not today's.
                   Assert.Equal("2024-01-05|2024-01-05", Ui.Scalar("select (select date::date from p_data where ser_ = 9150) || '|' || tdate::date from test_data where serial = 9103"))
                   c.Button5.PerformClick()                           ' a new visit is today's
                   Assert.Equal(Today, c.Date1.Value.Date)
                   shut(c)
               End Sub)
    End Sub

    ' One drug line for the visit of reservation 9101.
    Private Shared Sub one_line(ByVal c As clinck)
        take_9101(c)
        ' All four boxes are filled directly, without the search list. TextBox9 carries the drug
        ' code that Button1 requires.
        c.TextBox6.Text = "Clinamox" : c.TextBox7.Text = "1x3" : c.TextBox8.Text = "7 days" : c.TextBox9.Text = "9101"
        c.Button1.PerformClick()
    End Sub

    <Fact>
    Public Sub The_prescription_prints_through_frm_prn_and_through_prn1()
        Dim log = IO.Path.GetTempFileName()
        ' The variable is set before anything opens, and the file it names is read back below to
        ' see what went to print without a viewer.
        Environment.SetEnvironmentVariable("CRYSTAL_PRINT_LOG", log)
        Try
            Ui.Run(Sub()
                       Dim c = open()
                       one_line(c)
                       ' Checked, the report opens in frm_prn. Unchecked further down, it prints
                       ' without showing anything.
                       c.CheckBox1.Checked = True
                       c.Button3.PerformClick()
                       ' print2 holds the line's drug name, dose and duration in f1 to f3.
                       Assert.Equal("Clinamox|1x3|7 days", Ui.Scalar("select f1 || '|' || f2 || '|' || f3 from print2"))
                       Assert.True(F.frm_prn.Visible)
                       ' The viewer's first child control carries a text listing the report file,
                       ' the database logon and the field values. Each check is a substring test.
                       Dim shown = F.frm_prn.CrystalReportViewer1.Controls(0).Text
                       For Each l In {"prn1.rpt", "logon.database=" & Module1.xsqldata, "text9=Clin Ahmed", "text2=30", "text3=Dr Clin A", "text10=9101"}
                           Assert.Contains(l, shown)
                       Next
                       F.frm_prn.Close()
                       c.CheckBox1.Checked = False
                       c.Button3.PerformClick()
                       Dim printed = IO.File.ReadAllText(log)
                       ' Printing directly also fills text11 with the patient code between
                       ' asterisks.
                       For Each l In {"prn1.rpt", "text9=Clin Ahmed", "text3=Dr Clin A", "text11=*9101*"}
                           Assert.Contains(l, printed)
                       Next
                       c.D2.CurrentCell = c.D2.Rows(0).Cells(0)
                       c.Button2.PerformClick()                           ' no lines: saved, nothing printed
                       c.Button3.PerformClick()
                       ' The log is unchanged, so printing a visit with no lines sent nothing.
                       Assert.Equal(printed, IO.File.ReadAllText(log))
                       ' Removing the only line and saving leaves no d_data rows for the visit.
                       Assert.Equal(0, CInt(Ui.Scalar("select count(*) from d_data where ser_ = " & c.TextBox1.Text)))
                       shut(c)
                   End Sub)
        Finally
            ' Cleanup sits in Finally, so the variable and temp file go even when an assert fails.
            Environment.SetEnvironmentVariable("CRYSTAL_PRINT_LOG", Nothing)
            IO.File.Delete(log)
        End Try
    End Sub

    <Fact>
    Public Sub Skin_and_blood_tests_save_their_results_with_the_price_split()
        Ui.Run(Sub()
                   Dim c = open()
                   take_9101(c)
                   ' The visit is saved first, because both test sheets refuse an unsaved visit.
                   ' Its serial keys the skin and blood rows.
                   c.Button6.PerformClick()
                   Dim ser = c.TextBox1.Text
                   c.Button7.PerformClick()
                   Assert.True(F.skin_test.Visible)
                   ' Cell 2 is the tick and cell 3 the reading. Row 0 is ticked with 5mm, and the
                   ' price is 200.
                   F.skin_test.Dg2.Rows(0).Cells(2).Value = True
                   F.skin_test.Dg2.Rows(0).Cells(3).Value = "5mm"
                   F.skin_test.Dg2.Rows(33).Cells(3).Value = "2mm"   ' a reading, its box unticked
                   F.skin_test.TextBox1.Text = "200"
                   F.skin_test.Button1.PerformClick()
                   ' 200 less 10% is 180: the patient's 20% share is 36, the company's 144
                   Assert.Equal("9101|200|10|36|144|91|true|5mm", Ui.Scalar("select pcode || '|' || price || '|' || disc || '|' || prs_pat || '|' || prs_com || '|' || cocode || '|' || ctrlp1 || '|' || ctrlp2 from skin where serial = " & ser))
                   F.skin_test.Close()
                   Dim thrown As Exception = Nothing                  ' Mono hands an exception in Load here, else ends the forms' loop
                   ' The handler is attached only around the reopen, so any exception from the
                   ' form's Load is caught here and the assert shows it.
                   Dim h As Threading.ThreadExceptionEventHandler = Sub(s, e) thrown = e.Exception
                   AddHandler Application.ThreadException, h
                   c.Button7.PerformClick()                           ' re-opened: the unticked boxes are NULL
                   RemoveHandler Application.ThreadException, h
                   Assert.Null(thrown)
                   ' After reopening, row 0 reads back ticked with 5mm, row 33 unticked with its
                   ' 2mm kept, and row 1, never touched, empty.
                   Assert.Equal({"True", "5mm", "False", "2mm", ""}, {CStr(F.skin_test.Dg2.Rows(0).Cells(2).Value), CStr(F.skin_test.Dg2.Rows(0).Cells(3).Value), CStr(F.skin_test.Dg2.Rows(33).Cells(2).Value), CStr(F.skin_test.Dg2.Rows(33).Cells(3).Value), CStr(F.skin_test.Dg2.Rows(1).Cells(3).Value)})
                   F.skin_test.Close()
                   c.Button8.PerformClick()
                   ' The first grid feeds the type 1 row and the second grid the type 2 row, both
                   ' under the same serial.
                   F.blood.Dg2.Rows(0).Cells(2).Value = "0.35"
                   F.blood.Dg3.Rows(30).Cells(2).Value = "1.2"
                   F.blood.TextBox1.Text = "300"
                   F.blood.Button1.PerformClick()
                   ' Type 1 carries the money: 300 less 10% is 270, the patient pays 20% of that,
                   ' 54, and the company 216. Its f1 is 0.35. The type 2 row has no price fields
                   ' and an empty f1.
                   Assert.Equal("1|300|10|54|216|91|0.35;2||||||", Ui.Scalar("select string_agg(type || '|' || coalesce(price::text, '') || '|' || coalesce(disc::text, '') || '|' || coalesce(prs_pat::text, '') || '|' || coalesce(prs_com::text, '') || '|' || coalesce(cocode::text, '') || '|' || coalesce(f1, ''), ';' order by type) from blood where serial = " & ser))
                   ' Row 30 of the second grid lands in column f61 of the type 2 row.
                   Assert.Equal("1.2", Ui.Scalar("select f61 from blood where type = 2 and serial = " & ser))
                   F.blood.Close()
                   c.TextBox2.Text = "9102"                           ' no company: the patient pays all
                   handler("TextBox2_Validating", c.TextBox2, New System.ComponentModel.CancelEventArgs)
                   c.Button5.PerformClick()
                   c.Button6.PerformClick()
                   c.Button8.PerformClick()
                   F.blood.TextBox1.Text = "100"
                   F.blood.Button1.PerformClick()
                   ' Without a company, disc is 0, the patient pays the whole 100 and the company
                   ' 0.
                   Assert.Equal("100|0|100|0", Ui.Scalar("select price || '|' || disc || '|' || prs_pat || '|' || prs_com from blood where type = 1 and serial = " & c.TextBox1.Text))
                   F.blood.Close()
                   shut(c)
               End Sub)
    End Sub

    <Fact>
    Public Sub A_company_with_no_discount_stored_takes_none_off_skin_and_blood_tests()
        Ui.Run(Sub()
                   ' The discount is nulled after the fixture rows, through open's extra
                   ' statement.
                   Dim c = open("update company set disc = null where ccode = 91")
                   take_9101(c)
                   c.Button6.PerformClick()
                   Dim ser = c.TextBox1.Text
                   c.Button7.PerformClick()
                   F.skin_test.TextBox1.Text = "200"
                   F.skin_test.Button1.PerformClick()
                   F.skin_test.Close()
                   c.Button8.PerformClick()
                   F.blood.TextBox1.Text = "300"
                   F.blood.Button1.PerformClick()
                   F.blood.Close()
                   ' nothing off: the patient pays 20% of the price, the company the rest
                   Assert.Equal("200|0|40|160", Ui.Scalar("select price || '|' || disc || '|' || prs_pat || '|' || prs_com from skin where serial = " & ser))
                   ' For blood the split is the same: 20% of 300 is 60 and the company pays 240,
                   ' so a null disc counts as 0.
                   Assert.Equal("300|0|60|240", Ui.Scalar("select price || '|' || disc || '|' || prs_pat || '|' || prs_com from blood where type = 1 and serial = " & ser))
                   shut(c)
               End Sub)
    End Sub

    <Fact>
    Public Sub Follow_up_grids_and_sessions_lists_take_the_visit_patient()
        Ui.Run(Sub()
                   Dim c = open()
                   ' Patient 9101 has two earlier type 1 subcut sessions and one type 2 session
                   ' today. Patient 9102 has a subcut and a subling row, read later when the
                   ' patient changes.
                   Ui.Exec("insert into subcut (ser, pcode, date, type, dose, sign) values (9101, 9101, '2024-02-01', 1, 0.1, 'ok'), " &
                           "(9102, 9101, '2024-02-08', 1, 0.2, 'ok'), (9103, 9101, current_date, 2, 0.5, 'red'); " &
                           "insert into subling (ser, pcode, date, type, dose, sign) values (9101, 9101, '2024-02-01', 3, 2, 'ok'), (9102, 9102, '2024-03-01', 1, 4, 'ok'); " &
                           "insert into subcut (ser, pcode, date, type, dose, sign) values (9104, 9102, '2024-03-01', 1, 0.3, 'ok')")
                   c.Button10.PerformClick()
                   ' Button10 refuses until a patient is chosen.
                   Assert.Equal({"Please ... Select patient"}, Ui.Messages.ToArray())
                   c.TextBox2.Text = "9101"
                   handler("TextBox2_Validating", c.TextBox2, New System.ComponentModel.CancelEventArgs)
                   c.Button10.PerformClick()
                   Dim g = F.subcutrep.DG3
                   ' Three subcut sessions give two rows. The first holds the type 1 dose 0.1 with
                   ' its date in cell 1 and cell 2, and the type 2 dose 0.5 in cell 4.
                   Assert.Equal(2, g.RowCount)
                   Assert.Equal({"0.1", "2024/02/01", "0.5", "0.2"}, {CStr(g.Rows(0).Cells(1).Value), CStr(g.Rows(0).Cells(2).Value), CStr(g.Rows(0).Cells(4).Value), CStr(g.Rows(1).Cells(1).Value)})
                   c.Button13.PerformClick()
                   ' The subling row shows type 3's dose 2 in cell 7 and the sign in cell 9.
                   Assert.Equal({"1", "2", "ok"}, {CStr(F.sublingrep.DG3.Rows(0).Cells(0).Value), CStr(F.sublingrep.DG3.Rows(0).Cells(7).Value), CStr(F.sublingrep.DG3.Rows(0).Cells(9).Value)})
                   c.Button17.PerformClick()
                   Assert.Equal("Clin Ahmed", F.subcut1.TextBox1.Text)
                   Assert.Equal(9103, CInt(F.subcut1.Dg3.Rows(0).Cells(0).Value))   ' today's session
                   Assert.Equal(1, F.subcut1.Dg3.RowCount)
                   F.subcut1.Close()
                   c.Button18.PerformClick()
                   Assert.Equal("Clin Ahmed", F.subling1.TextBox1.Text)
                   F.subling1.Close()
                   c.Button19.PerformClick()
                   ' Each of the three session screens opens with the visit's patient name.
                   Assert.Equal("Clin Ahmed", F.blazma.TextBox1.Text)
                   F.blazma.Close()
                   c.TextBox2.Text = "9102"                           ' both sheets still open: the next patient's rows
                   handler("TextBox2_Validating", c.TextBox2, New System.ComponentModel.CancelEventArgs)
                   c.Button10.PerformClick()
                   c.Button13.PerformClick()
                   ' g was read before the patient changed and now shows one row with 0.3, so the
                   ' open sheet was refilled in place and not replaced. The subling sheet shows
                   ' 9102's dose 4.
                   Assert.Equal({"1", "0.3", "4"}, {CStr(g.RowCount), CStr(g.Rows(0).Cells(1).Value), CStr(F.sublingrep.DG3.Rows(0).Cells(1).Value)})
                   shut(c)
               End Sub)
    End Sub

    <Fact>
    Public Sub A_picture_is_copied_to_the_visit_folder()
        Dim src = IO.Path.Combine(IO.Path.GetTempPath(), "clinic_xray.png")
        IO.File.WriteAllText(src, "picture")
        Dim log = IO.Path.GetTempFileName()
        Environment.SetEnvironmentVariable("EXPLORER_LOG", log)
        Ui.Run(Sub()
                   Dim c = open()
                   take_9101(c)
                   c.Button11.PerformClick()
                   ' Adding a picture is refused before the visit is saved.
                   Assert.Equal({"Please save clinic visit first"}, Ui.Messages.ToArray())
                   c.Button6.PerformClick()
                   ' The folder is named after the visit serial, beside the program.
                   Dim dir = IO.Path.Combine(AppDomain.CurrentDomain.BaseDirectory, c.TextBox1.Text)
                   ' The callback picks the file and returns OK, so the dialog closes without a
                   ' user.
                   Ui.OnDialog(Sub(d)                              ' the file chosen, then OK
                                   c.OpenFileDialog1.FileName = src
                                   d.DialogResult = DialogResult.OK
                               End Sub)
                   c.Button11.PerformClick()
                   ' The copy keeps the source file's name inside the visit folder.
                   Assert.Equal("picture", IO.File.ReadAllText(IO.Path.Combine(dir, "clinic_xray.png")))
                   c.Button12.PerformClick()                          ' the folder opened in the stand-in Explorer
                   ' The log is filled outside this code's control, so it is polled up to 50 times
                   ' at 100 ms, about five seconds.
                   For i = 1 To 50
                       If IO.File.ReadAllText(log) <> "" Then Exit For
                       Threading.Thread.Sleep(100)
                   Next
                   Assert.Equal("clinic_xray.png", IO.File.ReadAllText(log).Trim())
                   IO.Directory.Delete(dir, True)
                   shut(c)
               End Sub)
        Environment.SetEnvironmentVariable("EXPLORER_LOG", Nothing)
        IO.File.Delete(src)
        IO.File.Delete(log)
    End Sub

    <Fact>
    Public Sub In_stock_mode_drugs_come_from_the_stock_database()
        Dim stk = IO.Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "datacontmp.stk")
        ' The shipped file is read first and written back in Finally, because the test overwrites
        ' it.
        Dim shipped = IO.File.ReadAllBytes(stk)
        Try
            Ui.Run(Sub()
                       Ui.Login()
                       Dim ss As New Module1.ztype
                       ss.xserver = "127.0.0.1,14330" : ss.xdata = Module1.xsqldata
                       Dim f As Integer = FreeFile()
                       ' Record 1 is written with the structure's own length as the record length,
                       ' so a reader of the same structure gets its fields back.
                       FileOpen(f, stk, OpenMode.Random, , , Len(ss)) : FilePut(f, ss, 1) : FileClose(f)
                       ' drug_way 1 switches the drug search to items and stk. The stock item has
                       ' two stk rows, 4 and 6.
                       Dim c = open("update basic set drug_way = 1; " &
                               "insert into items (itemcode, vencode, nitemcode, itemname, concentration, form, diagnosise, dose) values ('C9103', 'V1', 9103, 'Clinstock', '250mg', 'Syr', 'cough', '5ml'); " &
                               "insert into stk (itemcode, vencode, quan) values ('C9103', 'V1', 4), ('C9103', 'V1', 6)")
                       c.TextBox6.Text = "Clinst"
                       ' Cell 1 holds nitemcode 9103, and cell 4 the quantity 10, the sum of both
                       ' stk rows.
                       Assert.Equal({"Clinstock - 250mg - Syr", "9103", "10"}, {CStr(c.D3.Rows(0).Cells(0).Value), CStr(c.D3.Rows(0).Cells(1).Value), CStr(c.D3.Rows(0).Cells(4).Value)})
                       handler("D3_KeyDown", c.D3, New KeyEventArgs(Keys.Enter))
                       c.Button1.PerformClick()
                       c.TextBox2.Text = "9101"
                       handler("TextBox2_Validating", c.TextBox2, New System.ComponentModel.CancelEventArgs)
                       c.Button6.PerformClick()
                       c.D2.Rows.Clear()
                       ' After the lines are cleared and the patient validated again, the history
                       ' lists the visit just saved, and double-clicking reloads its lines.
                       handler("TextBox2_Validating", c.TextBox2, New System.ComponentModel.CancelEventArgs)
                       c.dg2.CurrentCell = c.dg2.Rows(0).Cells(0)
                       handler("dg2_DoubleClick", c.dg2, EventArgs.Empty)      ' the name read again from db2's items
                       Assert.Equal({"Clinstock", "5ml"}, {CStr(c.D2.Rows(0).Cells(0).Value), CStr(c.D2.Rows(0).Cells(1).Value)})
                       shut(c)
                   End Sub)
        Finally
            Ui.Exec("update basic set drug_way = 0")
            ' The setting is reset and the file restored even if the test fails.
            IO.File.WriteAllBytes(stk, shipped)
        End Try
    End Sub
End Class
