Imports Dr_Center

''' <summary>
''' Immunotherapy and plasma sessions: the three lists (subling1, subcut1, blazma) opened from the
''' Clinic menu, their editors (subling, subcut, blasma1) from the toolbar, and the follow-up grids
''' (subcutrep, sublingrep) the visit screen shows for its patient.
''' </summary>
Public Class SessionTests

    ''' <summary>
    ''' Patients: 9101 of company 91 (covers both kinds, 10% off, patient pays 20%), 9102 of none,
    ''' 9103 of company 92 (covers plasma only). Two concentrations. Then the kind's table is
    ''' emptied and sql runs.
    ''' </summary>
    Private Sub setup(ByVal k As String, ByVal sql As String)
        ' Login first resets every table to the schema's seed rows and opens the program's
        ' connection; the statements below then add this file's patients, companies and
        ' concentrations on top.
        Ui.Login()
        ' The kind's own table is emptied last, just before sql runs, so the rows a test inserts
        ' are the only rows in that table.
        Ui.Exec("delete from patient where pcode between 9101 and 9103; delete from company where ccode in (91, 92); delete from comp_cat where ccode in (91, 92); delete from conc; " &
                "insert into patient (pcode, pname, comp, comp_cat) values (9101, 'Samir Sess', 91, 1), (9102, 'Mona Sess', null, null), (9103, 'Hala Sess', 92, 1); " &
                "insert into company (ccode, cname, disc, skin, blasma, vacc) values (91, 'Cover', 10, 0, 1, 1), (92, 'Plasma only', 10, 1, 1, 0); " &
                "insert into comp_cat (ccode, cat_code, cat_name, cat_pers) values (91, 1, 'A', 20), (92, 1, 'A', 50); " &
                "insert into conc (vlc, vln) values (1, '1/100,000'), (2, '1/10,000'); delete from " & k & "; " & sql)
    End Sub

    ''' <summary>
    ''' Only "subling" and "subcut" are matched by name; any other kind, in practice "blasma", gets
    ''' the plasma list.
    ''' </summary>
    Private Function list(ByVal k As String) As Form
        Select Case k
            Case "subling" : Return F.subling1
            Case "subcut" : Return F.subcut1
            Case Else : Return F.blazma
        End Select
    End Function

    ''' <summary>
    ''' Same mapping as list, for the editor form each kind opens from the toolbar.
    ''' </summary>
    Private Function editor(ByVal k As String) As Form
        Select Case k
            Case "subling" : Return F.subling
            Case "subcut" : Return F.subcut
            Case Else : Return F.blasma1
        End Select
    End Function

    ''' <summary>Opens the kind's list from the Clinic menu.</summary>
    Private Function open(ByVal k As String) As Form
        ' The main window must be shown before its menu items are clicked; the list returned is
        ' the default instance that the click has just opened.
        F.MDIParent1.Show()
        Select Case k
            Case "subling" : F.MDIParent1.SublingToolStripMenuItem.PerformClick()
            Case "subcut" : F.MDIParent1.SubcutToolStripMenuItem.PerformClick()
            Case Else : F.MDIParent1.BlazmaToolStripMenuItem.PerformClick()
        End Select
        Return list(k)
    End Function

    Private Function c(Of T As Control)(ByVal frm As Form, ByVal name As String) As T
        ' Find searches nested containers too; if no control has that name, indexing the empty
        ' result throws and fails the test.
        Return CType(frm.Controls.Find(name, True)(0), T)
    End Function

    Private Function codes(ByVal frm As Form, ByVal col As Integer) As String()
        ' Reads one column of the list's grid Dg3, top row first, as text.
        Return c(Of DataGridView)(frm, "Dg3").Rows.Cast(Of DataGridViewRow).Select(Function(r) CStr(r.Cells(col).Value)).ToArray()
    End Function

    Private Sub dates(ByVal frm As Form, ByVal d1 As Date, ByVal d2 As Date)
        ' The tests check the grid right after these assignments, so they rely on the list
        ' refreshing when D1 or D2 changes.
        c(Of DateTimePicker)(frm, "D1").Value = d1
        c(Of DateTimePicker)(frm, "D2").Value = d2
    End Sub

    ''' <summary>Fills the editor: patient by name, type (a concentration's index, or plasma text), dose, sign, price; saves.</summary>
    Private Sub fill_save(ByVal k As String, ByVal pname As String, ByVal type As Object, ByVal dose As String, ByVal sign As String, ByVal price As String)
        Dim ed = editor(k)
        Dim cb = c(Of ComboBox)(ed, "ComboBox1")
        ' Nothing leaves the patient box untouched, so the editor sees no patient chosen; a name
        ' not in the box gives index -1, also no selection.
        If pname IsNot Nothing Then cb.SelectedIndex = cb.FindStringExact(pname)
        ' Plasma takes its type as free text in TextBox5; the other kinds choose a concentration
        ' by index, so index 0 is stored as type "1" and index 1 as type "2".
        If k = "blasma" Then c(Of TextBox)(ed, "TextBox5").Text = type Else c(Of ComboBox)(ed, "ComboBox2").SelectedIndex = type
        c(Of TextBox)(ed, "TextBox2").Text = dose
        c(Of TextBox)(ed, "TextBox3").Text = sign
        c(Of TextBox)(ed, "TextBox4").Text = price
        ' Button2 is the editor's save.
        c(Of Button)(ed, "Button2").PerformClick()
    End Sub

    Private Function row(ByVal k As String, ByVal ser As Integer) As String
        ' concat_ws leaves out null columns, so a null field shortens the string instead of
        ' leaving an empty slot.
        Return CStr(Ui.Scalar("select concat_ws('|', ser, pcode, to_char(date, 'yyyy-mm-dd'), type, dose, sign, price, disc, prs_pat, prs_com, cocode) from " & k & " where ser = " & ser))
    End Function

    <Theory, InlineData("subling"), InlineData("subcut"), InlineData("blasma")>
    Public Sub List_by_dates_and_patient_name(ByVal k As String)
        ' Each test body runs on the forms' thread through Ui.Run, so the forms it opens are
        ' created and checked there.
        Ui.Run(Sub()
                   setup(k, "insert into " & k & " (ser, pcode, date, type) values (1, 9101, '2024-01-10', '1'), (2, 9102, '2024-01-20', '2'), (3, 9101, '2024-02-05', '1')")
                   Dim lst = open(k)
                   ' The January range keeps serials 1 and 2 and drops serial 3, dated 5 February.
                   dates(lst, New Date(2024, 1, 1), New Date(2024, 1, 31))
                   Assert.Equal({"1", "2"}, codes(lst, 0))
                   Assert.Equal({"Samir Sess", "Mona Sess"}, codes(lst, 1))
                   Assert.Equal({"2024/01/10", "2024/01/20"}, codes(lst, 2))
                   ' Only the concentration kinds show a type as its concentration's name; the
                   ' plasma check skips this column.
                   If k <> "blasma" Then Assert.Equal({"1/100,000", "1/10,000"}, codes(lst, 3))
                   ' Typing part of a name narrows the dated list to the matching patient, leaving
                   ' only serial 2.
                   c(Of TextBox)(lst, "TextBox1").Text = "Mona"
                   Assert.Equal({"2"}, codes(lst, 0))
                   lst.Close()
               End Sub)
    End Sub

    <Theory, InlineData("subling"), InlineData("subcut"), InlineData("blasma")>
    Public Sub A_day_first_culture_lists_the_same_dates(ByVal k As String)
        Ui.Run(Sub()
                   setup(k, "insert into " & k & " (ser, pcode, date, type) values (1, 9101, '2024-01-10', '1'), (2, 9102, '2024-01-20', '2')")
                   Dim lst = open(k)
                   Dim was = Threading.Thread.CurrentThread.CurrentCulture
                   ' en-GB reads dates day first; the original culture is put back in Finally so
                   ' later tests are not affected.
                   Threading.Thread.CurrentThread.CurrentCulture = New Globalization.CultureInfo("en-GB")
                   Try
                       ' A start on the 13th cannot be read the same way month first and day
                       ' first, so a wrong reading shows up; only serial 2, dated 20 January, lies
                       ' in range.
                       dates(lst, New Date(2024, 1, 13), New Date(2024, 1, 31))
                       Assert.Equal({"2"}, codes(lst, 0))
                   Finally
                       Threading.Thread.CurrentThread.CurrentCulture = was
                   End Try
                   lst.Close()
               End Sub)
    End Sub

    <Theory, InlineData("subling"), InlineData("subcut"), InlineData("blasma")>
    Public Sub New_session_takes_the_next_serial_and_shows_in_todays_list(ByVal k As String)
        Ui.Run(Sub()
                   ' An existing serial 4 means the new session must be saved as 5.
                   setup(k, "insert into " & k & " (ser, pcode, date) values (4, 9101, '2024-01-10')")
                   Dim lst = open(k)
                   ' ToolStripButton5 is the toolbar's add, acting on the active list.
                   F.MDIParent1.ToolStripButton5.PerformClick()
                   fill_save(k, "Mona Sess", If(k = "blasma", "PRP", 1), "0.5", "redness", "200")
                   ' Patient 9102 has no company, so discount, company share and company code are
                   ' 0 and the patient pays the whole 200.
                   Assert.Equal("5|9102|" & Date.Today.ToString("yyyy-MM-dd") & "|" & If(k = "blasma", "PRP", "2") & "|0.5|redness|200|0|200|0|0", row(k, 5))
                   ' No dates are set, so the list shows only today's sessions, the new one among
                   ' them.
                   Assert.Equal({"5"}, codes(lst, 0))
                   lst.Close()
               End Sub)
    End Sub

    <Theory, InlineData("subling"), InlineData("subcut"), InlineData("blasma")>
    Public Sub Editing_a_session_splits_its_price_with_the_patients_company(ByVal k As String)
        Ui.Run(Sub()
                   setup(k, "insert into " & k & " (ser, pcode, date, type, dose, sign, price) values (7, 9102, '2024-01-10', '1', 0.2, 'none', 100)")
                   Dim lst = open(k)
                   dates(lst, New Date(2024, 1, 1), New Date(2024, 1, 31))
                   ' Activating the list makes the toolbar's edit act on it.
                   lst.Activate()
                   Dim g = c(Of DataGridView)(lst, "Dg3")
                   g.CurrentCell = g.Rows(0).Cells(0)
                   ' ToolStripButton6 is the toolbar's edit; it opens the selected row in the
                   ' editor.
                   F.MDIParent1.ToolStripButton6.PerformClick()
                   Dim ed = editor(k)
                   ' The editor first shows the stored row: patient, date, dose, sign and price.
                   Assert.Equal("Mona Sess|2024/01/10|0.2|none|100", String.Join("|", c(Of ComboBox)(ed, "ComboBox1").Text, c(Of DateTimePicker)(ed, "D1").Value.ToString("yyyy/MM/dd"),
                                c(Of TextBox)(ed, "TextBox2").Text, c(Of TextBox)(ed, "TextBox3").Text, c(Of TextBox)(ed, "TextBox4").Text))
                   ' 200 less 10% is 180: the patient pays 20% of it, the company the rest.
                   fill_save(k, "Samir Sess", If(k = "blasma", "PRP", 0), "0.3", "none", "200")
                   ' The date is not changed in the editor and stays as stored; price keeps the
                   ' full 200, disc records the company's 10, and cocode is company 91.
                   Assert.Equal("7|9101|2024-01-10|" & If(k = "blasma", "PRP", "1") & "|0.3|none|200|10|36|144|91", row(k, 7))
                   ' After the save the list shows the row's new patient.
                   Assert.Equal({"Samir Sess"}, codes(lst, 1))
                   lst.Close()
               End Sub)
    End Sub

    <Fact>
    Public Sub A_session_needs_a_patient_and_a_company_pays_only_for_the_kinds_it_covers()
        Ui.Run(Sub()
                   ' Emptying the plasma table as well lets the later plasma check read the single
                   ' row this test adds.
                   setup("subcut", "delete from blasma")
                   Dim lst = open("subcut")
                   F.MDIParent1.ToolStripButton5.PerformClick()
                   ' No patient is chosen, so the save must stop with one message and write
                   ' nothing.
                   fill_save("subcut", Nothing, 0, "0.1", "", "200")
                   Assert.Equal({"اختر المريض"}, Ui.Messages.ToArray())
                   Assert.Equal(0, CInt(Ui.Scalar("select count(*) from subcut")))
                   ' Company 92 does not cover this kind, so the patient pays the full 200 and no
                   ' company is recorded.
                   fill_save("subcut", "Hala Sess", 0, "0.1", "", "200")
                   Assert.Equal("200|0|200|0|0", Ui.Scalar("select concat_ws('|', price, disc, prs_pat, prs_com, cocode) from subcut"))
                   lst.Close()
                   lst = open("blasma")
                   F.MDIParent1.ToolStripButton5.PerformClick()
                   fill_save("blasma", "Hala Sess", "PRP", "1", "", "200")
                   ' Company 92 covers plasma: 200 less 10% is 180, and its category's 50% splits
                   ' it into 90 for the patient and 90 for the company.
                   Assert.Equal("200|10|90|90|92", Ui.Scalar("select concat_ws('|', price, disc, prs_pat, prs_com, cocode) from blasma"))
                   lst.Close()
               End Sub)
    End Sub
End Class
