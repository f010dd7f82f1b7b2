Imports System.Reflection
Imports Dr_Center

''' <summary>
''' The main data lists and their editors (issue 6): patients, doctors, clinics, dosages, drugs and
''' the clinics' order. Lists open from MDIParent1's menus; the toolbar's add/edit/delete buttons
''' run Module2.tool_click on the active list.
''' </summary>
Public Class PatientsTests

    ' Each test ends by closing MDIParent1, which closes the lists and editors in it, so that the
    ' next test shows a new main window.
    Private Sub open_list(ByVal item As ToolStripMenuItem, ByVal ParamArray setup() As String)
        ' Login comes first, then each setup statement runs in the order given, so a later insert
        ' can rely on an earlier delete. The main window is shown only after the data is in place,
        ' which is why the list the menu item opens already holds the seeded rows.
        Ui.Login()
        For Each s In setup
            Ui.Exec(s)
        Next
        F.MDIParent1.Show()
        ' PerformClick fires the menu item's Click handler the way a user's click does, so the
        ' list opens through its normal menu path. The item passed must belong to MDIParent1,
        ' which is shown just above.
        item.PerformClick()
    End Sub

    ' Makes the row whose code (cell 0) is code the current one, as a click on it does.
    Private Sub pick(ByVal g As DataGridView, ByVal code As Integer)
        ' Ui.Column returns cell 0 of every row as text, so the code is looked up as a string. If
        ' no row has that code, IndexOf gives -1 and Rows(-1) throws, so callers pick only codes
        ' the list is showing.
        Dim i = Array.IndexOf(Ui.Column(g, 0), CStr(code))
        ' Clearing the selection leaves the picked row as the only selected one. CurrentCell
        ' cannot be set to a hidden cell, so the first visible column is used rather than cell 0,
        ' which may be hidden.
        g.ClearSelection()
        g.CurrentCell = g.Rows(i).Cells(g.Columns.Cast(Of DataGridViewColumn).First(Function(c) c.Visible).Index)
    End Sub

    ' Runs a list's own handler, as its key (the form has no KeyPreview) or its hidden button does.
    Private Sub handler(ByVal frm As Form, ByVal name As String, ByVal e As EventArgs)
        ' GetMethod finds the private instance handler by its exact name, and Invoke passes the
        ' form as the sender. A misspelt name makes GetMethod return Nothing and the call fails.
        ' Anything the handler throws arrives wrapped in a TargetInvocationException.
        frm.GetType().GetMethod(name, BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(frm, {frm, e})
    End Sub

    ' ---- patients (patient1, patients) ----

    Private Const pats = "delete from patient; delete from test_data; delete from p_data; delete from payment; " &
        "insert into patient (pcode, pname, ptel, gender) values (1, 'Ahmed Ali', '111', 1), (2, 'Mona Said', '222', 2), (3, 'Ali Hassan', '333', 1)"

    <Fact>
    Public Sub Patients_list_searches_by_part_of_the_name()
        Ui.Run(Sub()
                   open_list(F.MDIParent1.PatientDataToolStripMenuItem, pats)
                   ' Before any text is typed, all three seeded patients show, in code order.
                   Assert.Equal({"1", "2", "3"}, Ui.Column(F.patient1.Dg3, 0))
                   ' The text has spaces around it and is lower case, yet both names holding the
                   ' word match, one at its end and one at its start. So the search trims the
                   ' text, ignores case and matches anywhere in the name, and patient 2 drops out.
                   F.patient1.TextBox1.Text = " ali "
                   Assert.Equal({"Ahmed Ali", "Ali Hassan"}, Ui.Column(F.patient1.Dg3, 1))
                   F.MDIParent1.Close()
               End Sub)
    End Sub

    <Fact>
    Public Sub Patients_add_saves_a_new_patient_under_max_plus_one()
        Ui.Run(Sub()
                   ' The company (code 5) and its category (code 2) are seeded so the two combo
                   ' boxes have those values to select. Three seeded patients make the new code 4,
                   ' one past the highest.
                   open_list(F.MDIParent1.PatientDataToolStripMenuItem, pats, "insert into company (ccode, cname) values (5, 'Acme')",
                             "insert into comp_cat (ccode, cat_code, cat_name) values (5, 2, 'Gold')")
                   ' Ui.Tool(1) stands for the toolbar's add button, and the tests use 2 for edit
                   ' and 3 for delete.
                   Ui.Tool(1)
                   Assert.True(F.patients.Visible)
                   F.patients.TextBox2.Text = "Sara Nabil"
                   F.patients.TextBox5.Text = "0100"
                   F.patients.TextBox7.Text = "30"
                   ' The date is typed as year/month/day and read back through to_char as
                   ' YYYY-MM-DD, so the check does not depend on how the database displays dates.
                   F.patients.MaskedTextBox1.Text = "1995/04/20"
                   F.patients.ComboBox1.SelectedValue = 2
                   F.patients.ComboBox4.SelectedValue = 5
                   F.patients.ComboBox2.SelectedValue = 2
                   F.patients.Button1.PerformClick()
                   ' Field by field, TextBox2 is saved as pname, TextBox5 as pmob1, TextBox7 as
                   ' age, and the three combos as gender 2, company 5 and category 2.
                   Assert.Equal("Sara Nabil|0100|30|2|5|2|1995-04-20",
                                Ui.Scalar("select pname || '|' || pmob1 || '|' || age || '|' || gender || '|' || comp || '|' || comp_cat || '|' || to_char(bdate, 'YYYY-MM-DD') from patient where pcode = 4"))
                   ' The list reloads after the save, so the new name appears in column 1 without
                   ' reopening it.
                   Assert.Contains("Sara Nabil", Ui.Column(F.patient1.Dg3, 1))
                   F.MDIParent1.Close()
               End Sub)
    End Sub

    <Fact>
    Public Sub Patients_edit_shows_the_selected_patient_and_saves_the_changes()
        Ui.Run(Sub()
                   open_list(F.MDIParent1.PatientDataToolStripMenuItem, pats)
                   ' The editor is filled from the list's current row. Picking code 2 must bring
                   ' in that patient's name and gender 2.
                   pick(F.patient1.Dg3, 2)
                   Ui.Tool(2)
                   Assert.Equal("Mona Said", F.patients.TextBox2.Text)
                   Assert.Equal(2, CInt(F.patients.ComboBox1.SelectedValue))
                   F.patients.TextBox2.Text = "Mona Saeed"
                   F.patients.Button1.PerformClick()
                   ' Only the name was changed, so the phone and gender read back as seeded. The
                   ' count staying at 3 shows the save updated code 2 rather than adding a row.
                   Assert.Equal("Mona Saeed|222|2", Ui.Scalar("select pname || '|' || ptel || '|' || gender from patient where pcode = 2"))
                   Assert.Equal(3L, CLng(Ui.Scalar("select count(*) from patient")))
                   F.MDIParent1.Close()
               End Sub)
    End Sub

    <Fact>
    Public Sub Patients_delete_refuses_a_patient_with_visits_prescriptions_or_payments()
        Ui.Run(Sub()
                   ' Patients 1, 2 and 3 each get exactly one dependent row, in test_data, p_data
                   ' and payment respectively, while patient 4 gets none.
                   open_list(F.MDIParent1.PatientDataToolStripMenuItem, pats, "insert into patient (pcode, pname) values (4, 'D')",
                             "insert into test_data (serial, pcode) values (1, 1)", "insert into p_data (ser_, pcode) values (1, 2)",
                             "insert into payment (id, pcode) values (1, 3)")
                   ' Each blocked delete shows the refusal message once, so three attempts must
                   ' give three matching messages.
                   For Each code In {1, 2, 3}
                       pick(F.patient1.Dg3, code)
                       Ui.Tool(3)
                   Next
                   Assert.Equal(3, Ui.Messages.Where(Function(m) m = "لا يمكن الغاء هذا المريض").Count())
                   ' Patient 4 has no dependent rows, so its delete goes through and it disappears
                   ' from the grid. Only the three blocked patients remain.
                   pick(F.patient1.Dg3, 4)
                   Ui.Tool(3)
                   Assert.Equal({"1", "2", "3"}, Ui.Column(F.patient1.Dg3, 0))
                   ' string_agg is ordered by pcode, so the joined result is the same whatever
                   ' order the rows are stored in.
                   Assert.Equal("1,2,3", Ui.Scalar("select string_agg(pcode::text, ',' order by pcode) from patient"))
                   F.MDIParent1.Close()
               End Sub)
    End Sub

    ' ---- doctors (dr1, dr2) ----

    Private Const drs = "delete from dr_data; insert into dr_data (drcode, drname, dr_type, salery) values (1, 'Omar', 1, 500), (2, 'Hala', 0, 300), (3, 'Osama', 2, 0)"

    <Fact>
    Public Sub Doctors_list_searches_by_the_start_of_the_name()
        Ui.Run(Sub()
                   open_list(F.MDIParent1.DoctorDataToolStripMenuItem, drs)
                   ' The list comes up in code order, not in name order.
                   Assert.Equal({"Omar", "Hala", "Osama"}, Ui.Column(F.dr1.D2, 1))
                   ' A single capital O keeps only the names that begin with it, codes 1 and 3.
                   F.dr1.TextBox1.Text = "O"
                   Assert.Equal({"1", "3"}, Ui.Column(F.dr1.D2, 0))
                   F.MDIParent1.Close()
               End Sub)
    End Sub

    <Fact>
    Public Sub Doctors_add_saves_a_new_doctor()
        Ui.Run(Sub()
                   open_list(F.MDIParent1.DoctorDataToolStripMenuItem, drs)
                   Ui.Tool(1)
                   F.dr2.TextBox1.Text = "Nour"
                   ' Index 2 of the type combo is saved as dr_type 2.
                   F.dr2.ComboBox1.SelectedIndex = 2
                   F.dr2.TextBox3.Text = "1000"
                   F.dr2.TextBox4.Text = "40"
                   F.dr2.TextBox5.Text = "25"
                   F.dr2.CheckBox1.Checked = True
                   F.dr2.Button1.PerformClick()
                   ' Field by field, TextBox3 is saved as salery 1000, TextBox4 as pers 40,
                   ' TextBox5 as pers2 25, and CheckBox1 as auto_d 1. The unchecked CheckBox2
                   ' gives day_per 0, and the new doctor takes code 4.
                   Assert.Equal("Nour|2|1000|40|25|1|0", Ui.Scalar("select drname || '|' || dr_type || '|' || salery || '|' || pers || '|' || pers2 || '|' || auto_d || '|' || day_per from dr_data where drcode = 4"))
                   Assert.Equal({"1", "2", "3", "4"}, Ui.Column(F.dr1.D2, 0))
                   F.MDIParent1.Close()
               End Sub)
    End Sub

    <Fact>
    Public Sub Doctors_edit_saves_the_selected_doctor()
        Ui.Run(Sub()
                   open_list(F.MDIParent1.DoctorDataToolStripMenuItem, drs)
                   ' Picking code 2 loads that doctor's name and salary into the editor, which
                   ' shows the editor reads the list's current row.
                   pick(F.dr1.D2, 2)
                   Ui.Tool(2)
                   Assert.Equal("Hala", F.dr2.TextBox1.Text)
                   Assert.Equal("300", F.dr2.TextBox3.Text)
                   F.dr2.TextBox1.Text = "Hala Adel"
                   F.dr2.CheckBox2.Checked = True
                   F.dr2.Button1.PerformClick()
                   ' CheckBox2 is saved as day_per 1. The type (0) and salary (300) were left
                   ' alone and come back unchanged.
                   Assert.Equal("Hala Adel|0|300|1", Ui.Scalar("select drname || '|' || dr_type || '|' || salery || '|' || day_per from dr_data where drcode = 2"))
                   ' The edited doctor is still the second row, index 1, so the reload keeps the
                   ' same order.
                   Assert.Equal("Hala Adel", Ui.Column(F.dr1.D2, 1)(1))
                   F.MDIParent1.Close()
               End Sub)
    End Sub

    <Fact>
    Public Sub Doctors_delete_removes_the_selected_doctor_on_yes_only()
        Ui.Run(Sub()
                   open_list(F.MDIParent1.DoctorDataToolStripMenuItem, drs)
                   pick(F.dr1.D2, 2)
                   ' Ui.Reply sets the answer the delete's confirmation receives. With No, the
                   ' grid still holds all three codes.
                   Ui.Reply = DialogResult.No
                   Ui.Tool(3)
                   Assert.Equal({"1", "2", "3"}, Ui.Column(F.dr1.D2, 0))
                   Ui.Reply = DialogResult.Yes
                   ' With Yes, code 2 leaves both the grid and the table.
                   Ui.Tool(3)
                   Assert.Equal({"1", "3"}, Ui.Column(F.dr1.D2, 0))
                   Assert.Equal(2L, CLng(Ui.Scalar("select count(*) from dr_data")))
                   F.dr1.TextBox1.Text = "Z"                                 ' no doctor: nothing to ask about
                   Ui.Tool(3)
                   ' The two messages are the two confirmations asked above. The delete with an
                   ' empty list adds none.
                   Assert.Equal(2, Ui.Messages.Count)
                   F.MDIParent1.Close()
               End Sub)
    End Sub

    <Fact>
    Public Sub Doctors_buttons_need_the_keys_rights_and_an_empty_list_opens_nothing()
        Ui.Run(Sub()
                   open_list(F.MDIParent1.DoctorDataToolStripMenuItem, drs)
                   Module1.xuser_perm = New String("0", 254)                ' neither F1's right (117) nor F2's (118)
                   ' The handlers are called directly, not through the toolbar, so only the rights
                   ' check inside each one stands between the key and its action. Each shows the
                   ' not-permitted message once, in call order.
                   handler(F.dr1, "Button1_Click", EventArgs.Empty)
                   handler(F.dr1, "Button3_Click", EventArgs.Empty)
                   Assert.Equal({"غير مصرح باستخدام هذا البند", "غير مصرح باستخدام هذا البند"}, Ui.Messages.ToArray())
                   ' With every right set and the filter leaving the grid empty, the F2 key, the
                   ' hidden button and the toolbar edit all have no row to act on. So no dr2 form
                   ' may be open afterwards.
                   Module1.xuser_perm = New String("1", 254)
                   F.dr1.TextBox1.Text = "Z"
                   handler(F.dr1, "dr1_KeyDown", New KeyEventArgs(Keys.F2))
                   handler(F.dr1, "Button3_Click", EventArgs.Empty)
                   Ui.Tool(2)
                   Assert.False(Application.OpenForms.OfType(Of dr2).Any())
                   F.MDIParent1.Close()
               End Sub)
    End Sub

    ' ---- clinics (depart1, depart2, dep_sort) ----

    Private Const deps = "delete from deprat; delete from test_data; insert into deprat (code, name, prs, sort, show) values (1, 'Chest', 100, 1, null), (2, 'Skin', 150, 2, 1), (3, 'Eye', 80, 3, 0)"

    <Fact>
    Public Sub Clinics_list_shows_code_name_and_price()
        Ui.Run(Sub()
                   open_list(F.MDIParent1.DepartDataToolStripMenuItem, deps)
                   ' Column 1 holds the clinic names and column 2 the prs prices as text, in code
                   ' order.
                   Assert.Equal({"Chest", "Skin", "Eye"}, Ui.Column(F.depart1.dg2, 1))
                   Assert.Equal({"100", "150", "80"}, Ui.Column(F.depart1.dg2, 2))
                   F.MDIParent1.Close()
               End Sub)
    End Sub

    <Fact>
    Public Sub Clinics_add_saves_prices_service_and_default_doctor()
        Ui.Run(Sub()
                   ' The doctors are seeded as well so the default-doctor combo has doctor 3 to
                   ' select.
                   open_list(F.MDIParent1.DepartDataToolStripMenuItem, deps, drs)
                   Ui.Tool(1)
                   F.depart2.TextBox1.Text = "Lab"
                   F.depart2.TextBox2.Text = "50"
                   F.depart2.TextBox3.Text = "20"
                   F.depart2.CheckBox1.Checked = True
                   F.depart2.ComboBox1.SelectedValue = 3
                   F.depart2.Button1.PerformClick()
                   ' Left blank, prs3 and prs4 are saved as 0, and CheckBox1 is saved as service
                   ' 1. The new clinic takes code 4 and sort 4, one past the seeded clinics' last
                   ' position 3.
                   Assert.Equal("Lab|50|20|0|0|1|3|4", Ui.Scalar("select name || '|' || prs || '|' || prs2 || '|' || prs3 || '|' || prs4 || '|' || service || '|' || def_doc || '|' || sort from deprat where code = 4"))
                   ' The new clinic shows as the fourth row, index 3, after the three seeded ones.
                   Assert.Equal("Lab", Ui.Column(F.depart1.dg2, 1)(3))
                   F.MDIParent1.Close()
               End Sub)
    End Sub

    <Fact>
    Public Sub Clinics_edit_saves_the_selected_clinic()
        Ui.Run(Sub()
                   ' Clinic 2 is given def_doc 2 so the editor has a default doctor to preselect.
                   open_list(F.MDIParent1.DepartDataToolStripMenuItem, deps, drs, "update deprat set def_doc = 2 where code = 2")
                   pick(F.depart1.dg2, 2)
                   Ui.Tool(2)
                   Assert.Equal("Skin", F.depart2.TextBox1.Text)
                   Assert.Equal(2, CInt(F.depart2.ComboBox1.SelectedValue))
                   F.depart2.TextBox2.Text = "175"
                   F.depart2.Button1.PerformClick()
                   ' Only the price changed. def_doc 2, sort 2 and show 1 come back as they were,
                   ' so the save keeps the fields it was not given.
                   Assert.Equal("Skin|175|2|2|1", Ui.Scalar("select name || '|' || prs || '|' || def_doc || '|' || sort || '|' || show from deprat where code = 2"))
                   Assert.Equal("175", Ui.Column(F.depart1.dg2, 2)(1))
                   F.MDIParent1.Close()
               End Sub)
    End Sub

    <Fact>
    Public Sub Clinics_delete_refuses_a_clinic_with_reservations()
        Ui.Run(Sub()
                   ' The reservation's r_type of 1 ties it to clinic 1, so that delete is refused.
                   ' Clinic 3 has no reservations and is removed.
                   open_list(F.MDIParent1.DepartDataToolStripMenuItem, deps, "insert into test_data (serial, r_type) values (1, 1)")
                   pick(F.depart1.dg2, 1)
                   Ui.Tool(3)
                   Assert.Contains("لا يمكن الغاء هذه العياده", Ui.Messages)
                   pick(F.depart1.dg2, 3)
                   Ui.Tool(3)
                   Assert.Equal({"1", "2"}, Ui.Column(F.depart1.dg2, 0))
                   Assert.Equal(2L, CLng(Ui.Scalar("select count(*) from deprat")))
                   F.MDIParent1.Close()
               End Sub)
    End Sub

    <Fact>
    Public Sub Clinic_order_moves_up_and_down_and_saves_sort_and_show()
        Ui.Run(Sub()
                   open_list(F.MDIParent1.DepSortToolStripMenuItem, deps)
                   Dim g = F.dep_sort.dg2
                   ' Column 4 shows the show flag as a check box. Clinic 1's null reads True, like
                   ' clinic 2's 1, and only clinic 3's 0 reads False.
                   Assert.Equal({"True", "True", "False"}, Ui.Column(g, 4))
                   ' Button1 moves the current row up one place: clinic 3 goes from last to
                   ' middle, giving 1, 3, 2.
                   pick(g, 3)
                   F.dep_sort.Button1.PerformClick()
                   Assert.Equal({"1", "3", "2"}, Ui.Column(g, 0))
                   ' Button2 moves the current row down one place: clinic 1 goes from first to
                   ' second, giving 3, 1, 2.
                   pick(g, 1)
                   F.dep_sort.Button2.PerformClick()
                   Assert.Equal({"3", "1", "2"}, Ui.Column(g, 0))
                   ' Row 0 is now clinic 3 and row 2 is clinic 2, so their show flags are flipped
                   ' to True and False.
                   g.Rows(0).Cells(4).Value = True
                   g.Rows(2).Cells(4).Value = False
                   F.dep_sort.Button3.PerformClick()
                   ' Button3 saves each row's grid position as its sort value, 1 to 3. Clinic 3
                   ' gets show 1 and clinic 2 gets show 0, while clinic 1's show stays null, shown
                   ' empty by coalesce.
                   Assert.Equal("3:1:1,1:2:,2:3:0", Ui.Scalar("select string_agg(code || ':' || sort || ':' || coalesce(show::text, ''), ',' order by sort) from deprat"))
                   ' After the save the grid keeps the new order.
                   Assert.Equal({"3", "1", "2"}, Ui.Column(g, 0))
                   F.MDIParent1.Close()
               End Sub)
    End Sub

    ' ---- dosages (dosag1, dosag2) ----

    Private Const doses = "delete from dosage; insert into dosage (code, name) values (1, 'Twice daily'), (2, 'Once daily'), (3, 'Before meals')"

    <Fact>
    Public Sub Dosages_list_is_by_name_and_searches_within_it()
        Ui.Run(Sub()
                   open_list(F.MDIParent1.بياناتالجرعاتToolStripMenuItem, doses)
                   ' The dosage list is sorted by name, so the codes come out as 3, 2, 1.
                   Assert.Equal({"Before meals", "Once daily", "Twice daily"}, Ui.Column(F.dosag1.D2, 1))
                   F.dosag1.TextBox1.Text = "daily"
                   ' "daily" matches two names anywhere in the text, and they stay in name order:
                   ' code 2 before code 1.
                   Assert.Equal({"2", "1"}, Ui.Column(F.dosag1.D2, 0))
                   F.MDIParent1.Close()
               End Sub)
    End Sub

    <Fact>
    Public Sub Dosages_add_saves_a_new_dosage()
        Ui.Run(Sub()
                   open_list(F.MDIParent1.بياناتالجرعاتToolStripMenuItem, doses)
                   Ui.Tool(1)
                   F.dosag2.TextBox1.Text = "At bedtime"
                   F.dosag2.Button1.PerformClick()
                   ' The new dosage takes code 4. In name order it sorts first, so it shows as row
                   ' 0.
                   Assert.Equal("At bedtime", Ui.Scalar("select name from dosage where code = 4"))
                   Assert.Equal("At bedtime", Ui.Column(F.dosag1.D2, 1)(0))
                   F.MDIParent1.Close()
               End Sub)
    End Sub

    <Fact>
    Public Sub Dosages_edit_saves_the_selected_dosage()
        Ui.Run(Sub()
                   open_list(F.MDIParent1.بياناتالجرعاتToolStripMenuItem, doses)
                   pick(F.dosag1.D2, 2)
                   Ui.Tool(2)
                   Assert.Equal("Once daily", F.dosag2.TextBox1.Text)
                   F.dosag2.TextBox1.Text = "Once daily after food"
                   F.dosag2.Button1.PerformClick()
                   Assert.Equal("Once daily after food", Ui.Scalar("select name from dosage where code = 2"))
                   ' The count staying at 3 shows the edit updated code 2 rather than adding a
                   ' row.
                   Assert.Equal(3L, CLng(Ui.Scalar("select count(*) from dosage")))
                   F.MDIParent1.Close()
               End Sub)
    End Sub

    <Fact>
    Public Sub Dosages_keys_edit_and_delete_the_selected_dosage_and_skip_an_empty_list()
        Ui.Run(Sub()
                   ' A doctor with code 2 is seeded so the test can show that deleting dosage 2
                   ' leaves a row with the same code in another table alone.
                   open_list(F.MDIParent1.بياناتالجرعاتToolStripMenuItem, doses, "delete from dr_data; insert into dr_data (drcode, drname) values (2, 'Hala')")
                   pick(F.dosag1.D2, 2)
                   ' F2 opens the editor on the current row, just as the toolbar edit does.
                   handler(F.dosag1, "dosag1_KeyDown", New KeyEventArgs(Keys.F2))
                   Assert.Equal("Once daily", F.dosag2.TextBox1.Text)
                   F.dosag2.Close()
                   ' F3 deletes the current dosage. The single message counted further down comes
                   ' from this delete.
                   handler(F.dosag1, "dosag1_KeyDown", New KeyEventArgs(Keys.F3))
                   ' Codes 3 and 1 remain, still in name order.
                   Assert.Equal({"3", "1"}, Ui.Column(F.dosag1.D2, 0))
                   Assert.Equal("Hala", Ui.Scalar("select drname from dr_data where drcode = 2"))
                   ' With the filter leaving no rows, F2, F3 and the toolbar edit must add no
                   ' message and open no dosag2.
                   F.dosag1.TextBox1.Text = "Z"
                   handler(F.dosag1, "dosag1_KeyDown", New KeyEventArgs(Keys.F2))
                   handler(F.dosag1, "dosag1_KeyDown", New KeyEventArgs(Keys.F3))
                   Ui.Tool(2)
                   Assert.Equal(1, Ui.Messages.Count)
                   Assert.False(Application.OpenForms.OfType(Of dosag2).Any())
                   F.MDIParent1.Close()
               End Sub)
    End Sub

    ' ---- drugs (DRUGS, drugs2) ----

    Private Const drgs = "delete from drugs; delete from d_data; insert into drugs (drg_code, drg_name, concentration, form, diagnosise) values " &
        "(1, 'Panadol', '500mg', 'tab', 'fever, pain'), (2, 'Augmentin', '1g', 'tab', 'infection'), (3, 'Pulmicort', '0.5mg', 'neb', 'asthma, fever')"

    <Fact>
    Public Sub Drugs_list_searches_by_name_start_or_by_indication()
        Ui.Run(Sub()
                   open_list(F.MDIParent1.DrugsDataToolStripMenuItem, drgs)
                   ' With no search text, all three drugs show in code order.
                   Assert.Equal({"1", "2", "3"}, Ui.Column(F.DRUGS.dg2, 0))
                   ' A lower-case "p" matches both names that begin with a capital P, so this
                   ' search ignores case.
                   F.DRUGS.TextBox1.Text = "p"
                   Assert.Equal({"Panadol", "Pulmicort"}, Ui.Column(F.DRUGS.dg2, 1))
                   ' RadioButton6 switches the search to the indications column, where "fever"
                   ' appears in drugs 1 and 3.
                   F.DRUGS.RadioButton6.PerformClick()
                   F.DRUGS.TextBox1.Text = "fever"
                   Assert.Equal({"1", "3"}, Ui.Column(F.DRUGS.dg2, 0))
                   F.MDIParent1.Close()
               End Sub)
    End Sub

    <Fact>
    Public Sub Drugs_add_saves_a_new_drug()
        Ui.Run(Sub()
                   open_list(F.MDIParent1.DrugsDataToolStripMenuItem, drgs)
                   Ui.Tool(1)
                   F.drugs2.TextBox1.Text = "Zyrtec"
                   F.drugs2.TextBox2.Text = "10mg"
                   F.drugs2.TextBox3.Text = "tab"
                   F.drugs2.TextBox4.Text = "allergy"
                   F.drugs2.TextBox5.Text = "1 x 1"
                   F.drugs2.Button1.PerformClick()
                   ' The new drug takes code 4, and TextBox5 is saved as dose.
                   Assert.Equal("Zyrtec|10mg|tab|allergy|1 x 1", Ui.Scalar("select drg_name || '|' || concentration || '|' || form || '|' || diagnosise || '|' || dose from drugs where drg_code = 4"))
                   Assert.Contains("Zyrtec", Ui.Column(F.DRUGS.dg2, 1))
                   F.MDIParent1.Close()
               End Sub)
    End Sub

    <Fact>
    Public Sub Drugs_edit_saves_the_selected_drug()
        Ui.Run(Sub()
                   open_list(F.MDIParent1.DrugsDataToolStripMenuItem, drgs)
                   pick(F.DRUGS.dg2, 2)
                   ' 75 zeros followed by a 1 sets only position 76, so the edit is refused with a
                   ' single message.
                   Module1.xuser_perm = New String("0", 75) & "1"             ' the drugs' Run only: no edit
                   Ui.Tool(2)
                   Assert.Equal({"غير مصرح باستخدام هذا البند"}, Ui.Messages.ToArray())
                   ' 77 zeros followed by a 1 sets only position 78. That one right is enough for
                   ' the edit to open.
                   Module1.xuser_perm = New String("0", 77) & "1"             ' the drugs' Edit
                   Ui.Tool(2)
                   Assert.Equal("infection", F.drugs2.TextBox4.Text)
                   F.drugs2.TextBox4.Text = "chest infection"
                   F.drugs2.Button1.PerformClick()
                   Assert.Equal("Augmentin|1g|chest infection", Ui.Scalar("select drg_name || '|' || concentration || '|' || diagnosise from drugs where drg_code = 2"))
                   ' The row of code 2 is found through column 0 before column 4 is read, so the
                   ' check holds whatever order the list reloads in.
                   Assert.Equal("chest infection", Ui.Column(F.DRUGS.dg2, 4)(Array.IndexOf(Ui.Column(F.DRUGS.dg2, 0), "2")))
                   F.MDIParent1.Close()
               End Sub)
    End Sub

    <Fact>
    Public Sub Drugs_edit_in_stock_mode_saves_the_stock_item()
        ' The stock settings file next to the test binaries is read whole before the test and
        ' written back in Finally. The record written here therefore does not outlast the test,
        ' even when an assertion fails.
        Dim stk = IO.Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "datacontmp.stk")
        Dim shipped = IO.File.ReadAllBytes(stk)
        Try
            Ui.Run(Sub()
                       Dim ss As New Module1.ztype                                ' the stock database: this one
                       ' DRC_TEST_DB, when set, replaces the default test database name.
                       ss.xserver = "127.0.0.1,14330" : ss.xdata = If(Environment.GetEnvironmentVariable("DRC_TEST_DB"), "drcenter_test")
                       Dim n As Integer = FreeFile()
                       ' The record is written as record 1 in random mode, with a record length
                       ' equal to the size of the structure.
                       FileOpen(n, stk, OpenMode.Random, , , Len(ss)) : FilePut(n, ss, 1) : FileClose(n)
                       ' Setting drug_way to 1 turns on stock mode, and the items row with
                       ' nitemcode 2 stands for drug code 2 in the list.
                       open_list(F.MDIParent1.DrugsDataToolStripMenuItem, drgs, "update basic set drug_way = 1; insert into items (itemcode, nitemcode, itemname, concentration, diagnosise, dose) values ('C2', 2, 'Stockamol', '5mg', 'pain', '1 x 2')")
                       pick(F.DRUGS.dg2, 2)
                       Ui.Tool(2)
                       ' In stock mode the editor is filled from the items row, not from the drugs
                       ' row with the same code.
                       Assert.Equal({"Stockamol", "1 x 2"}, {F.drugs2.TextBox1.Text, F.drugs2.TextBox5.Text})
                       F.drugs2.TextBox1.Text = "Stockamol Forte"
                       F.drugs2.Button1.PerformClick()
                       ' The edit is saved to items, and the matching drugs row keeps its old
                       ' name.
                       Assert.Equal("Stockamol Forte|5mg|pain", Ui.Scalar("select itemname || '|' || concentration || '|' || diagnosise from items where nitemcode = 2"))
                       Assert.Equal("Augmentin", Ui.Scalar("select drg_name from drugs where drg_code = 2"))
                       ' In stock mode the list shows the items table, which holds only the one
                       ' seeded item.
                       Assert.Equal({"Stockamol Forte"}, Ui.Column(F.DRUGS.dg2, 1))
                       F.MDIParent1.Close()
                   End Sub)
        Finally
            IO.File.WriteAllBytes(stk, shipped)
        End Try
    End Sub

    <Fact>
    Public Sub Drugs_delete_refuses_a_drug_a_prescription_uses()
        Ui.Run(Sub()
                   ' The d_data row with d_code 1 ties drug 1 to a prescription, so that delete is
                   ' refused.
                   open_list(F.MDIParent1.DrugsDataToolStripMenuItem, drgs, "insert into d_data (ser_, d_code) values (1, 1)")
                   pick(F.DRUGS.dg2, 1)
                   Ui.Tool(3)
                   ' The refusal text is the same one the clinic delete shows.
                   Assert.Contains("لا يمكن الغاء هذه العياده", Ui.Messages)
                   pick(F.DRUGS.dg2, 2)
                   Ui.Tool(3)
                   ' Drug 2 has no prescriptions and is removed from the grid and the table.
                   Assert.Equal({"1", "3"}, Ui.Column(F.DRUGS.dg2, 0))
                   Assert.Equal(2L, CLng(Ui.Scalar("select count(*) from drugs")))
                   F.DRUGS.TextBox1.Text = "Z"                               ' no drug: nothing to ask about
                   ' The messages so far are counted first, so the check covers only what the last
                   ' delete adds.
                   Dim asked = Ui.Messages.Count
                   Ui.Tool(3)
                   Assert.Equal(asked, Ui.Messages.Count)
                   F.MDIParent1.Close()
               End Sub)
    End Sub
End Class
