Imports System.Reflection
Imports Dr_Center

''' <summary>The reports: gen_rep and its Excel export, doc_rep with doc_sub_r, clinc_report, report1.</summary>
Public Class ReportsTests

    ' A grid's rows, each as its cells joined by "|".
    Private Function grid(ByVal g As DataGridView) As String()
        ' Convert.ToString turns a Nothing cell into an empty string, so a blank cell shows as
        ' nothing between two bars, as in the expected rows below. The rows come out in the grid's
        ' own order, so callers whose order is not fixed sort the result first.
        Return g.Rows.Cast(Of DataGridViewRow).Select(Function(r) String.Join("|", r.Cells.Cast(Of DataGridViewCell).Select(Function(c) Convert.ToString(c.Value)))).ToArray()
    End Function

    ' Lets gen_rep's Timer1 end its load (its first report runs from there).
    Private Sub pump(ByVal ms As Integer)
        ' The Integer tick difference measures the elapsed milliseconds. DoEvents on this thread
        ' is what lets the form's timer ticks be dispatched while the test waits, and the 10 ms
        ' sleep keeps the loop from spinning.
        Dim t = Environment.TickCount
        While Environment.TickCount - t < ms
            Application.DoEvents()
            Threading.Thread.Sleep(10)
        End While
    End Sub

    ' Clicks a print button; the frm_prn it shows is read (its viewer's text) and closed.
    Private Function print_text(ByVal b As Button) As String
        ' Filled in by the dialog handler. It stays Nothing if no dialog appears during the click.
        Dim txt As String = Nothing
        ' The handler is registered before the click because the click is what shows frm_prn. It
        ' reads the viewer's report source as text, then closes the form so the test can go on.
        Ui.OnDialog(Sub(frm)
                        ' The text starts with the report file name, for example "rep_3.rpt", and
                        ' holds "name=value" lines for the report's text fields, joined by vbCrLf.
                        ' The asserts below check it that way.
                        txt = CrystalDecisions.ReportSource.ReportText.Describe(CType(frm, frm_prn).CrystalReportViewer1.ReportSource)
                        frm.Close()
                    End Sub)
        b.PerformClick()
        Return txt
    End Function

    ''' <summary>
    ''' Reads back the print2 table that the print buttons fill.
    ''' </summary>
    Private Function print2() As String
        ' PostgreSQL's concat_ws joins a row's eight fields with "|" and leaves out nulls, and
        ' string_agg joins the rows in order of r with ";". For example, two clinic rows come back
        ' as "A|1|300|0|60;B|1|200|20|0".
        Return Convert.ToString(Ui.Scalar("select string_agg(concat_ws('|', f1, f2, f3, f4, f5, f6, f7, f8), ';' order by r) from print2"))
    End Function

    ''' <summary>
    ''' Seeds one clinic, doctor, patient, cash box and item under codes 91 and 9101, so the
    ''' expected rows can name them.
    ''' </summary>
    <Fact>
    Public Sub Gen_rep_shows_visits_and_services_for_dates_with_totals_and_exports_each()
        Ui.Run(Sub()
                   Ui.Login()
                   Ui.Exec("insert into deprat (code, name) values (91, 'باطنة ت'); insert into dr_data (drcode, drname) values (91, 'د. سامي'); insert into patient (pcode, pname) values (9101, 'مريض ت'); insert into cash1 (ccode, cname) values (91, 'خزينة ت'); insert into items (code, iname) values (91, 'حقنة')")
                   ' 9101 and 9102 fall in the 10th to 11th range. 9103 has stat 2, and 9104 is on
                   ' the 20th, so both should drop out.
                   Ui.Exec("insert into test_data (serial, pcode, rdate, price, stat, r_type, drcode, csh_code) values (9101, 9101, '2033-04-10 10:00', 150, 1, 91, 91, 91), (9102, 9101, '2033-04-11 11:30', 250, 1, 91, 91, 91), (9103, 9101, '2033-04-11 12:00', 999, 2, 91, 91, 91), (9104, 9101, '2033-04-20 12:00', 70, 1, 91, 91, 91)")
                   ' The items go 12 x 2.5 on 9101 and 1 x 10 on 9102; 9104's item is out of
                   ' range. Only 9101 has a payment, of 150.
                   Ui.Exec("insert into srv_data (icode, serial, price, quan) values (91, 9101, 2.5, 12), (91, 9102, 10, 1), (91, 9104, 10, 1); insert into payment (an_serial, aml, p_date, ccode) values (9101, 150, '2033-04-10 10:05', 91)")
                   F.MDIParent1.Show()
                   F.MDIParent1.ClinicReportToolStripMenuItem.PerformClick()
                   Dim g = F.gen_rep
                   ' Waits for Timer1 to finish the form's load and its first report, so the grids
                   ' checked below come from the dates set next.
                   pump(500)
                   ' Setting the two date pickers is enough to refresh the grids; no button is
                   ' pressed before the asserts.
                   g.D1.Value = New Date(2033, 4, 10)
                   g.D2.Value = New Date(2033, 4, 11)
                   ' The cancelled visit (stat 2) and the one after D2 are left out; the last column is what was paid.
                   Assert.Equal({"2033/04/10|باطنة ت|150.00|د. سامي|مريض ت|خزينة ت|10:00 AM|150",
                                 "2033/04/11|باطنة ت|250.00|د. سامي|مريض ت|خزينة ت|11:30 AM|",
                                 "|الاجمالي|400.00|||||"}, grid(g.Dg3))
                   ' The summary is clinic, count and sum: 2 visits, 150 + 250 = 400.00.
                   Assert.Equal({"باطنة ت|2|400.00"}, grid(g.Dg4))
                   ' With the visit list shown, the export writes clinic_report.xls.
                   g.Button2.PerformClick()
                   Dim dir = AppDomain.CurrentDomain.BaseDirectory & "Gen_report/"
                   ' The export is tab-separated text with a header line. It carries seven
                   ' columns, one fewer than the grid, because the paid column is not written. It
                   ' includes the total line.
                   Assert.Equal({"التاريخ" & vbTab & "العياده" & vbTab & "القيمه" & vbTab & "اسم الطبيب" & vbTab & "اسم المريض" & vbTab & "الخزينه" & vbTab & "الوقت",
                                 "2033/04/10" & vbTab & "باطنة ت" & vbTab & "150.00" & vbTab & "د. سامي" & vbTab & "مريض ت" & vbTab & "خزينة ت" & vbTab & "10:00 AM",
                                 "2033/04/11" & vbTab & "باطنة ت" & vbTab & "250.00" & vbTab & "د. سامي" & vbTab & "مريض ت" & vbTab & "خزينة ت" & vbTab & "11:30 AM",
                                 vbTab & "الاجمالي" & vbTab & "400.00" & vbTab & vbTab & vbTab & vbTab}, IO.File.ReadAllLines(dir & "clinic_report.xls"))

                   ' Switching to services refreshes DG6 and the summary at once.
                   g.RadioButton2.Checked = True
                   ' Each line is the quantity and unit price, then their product: 12 x 2.50 =
                   ' 30.00 and 1 x 10.00 = 10.00, so the total is 40.00.
                   Assert.Equal({"2033/04/10|حقنة|12.00|2.50|30.00|مريض ت|خزينة ت",
                                 "2033/04/11|حقنة|1.00|10.00|10.00|مريض ت|خزينة ت",
                                 "|الاجمالي|||40.00||"}, grid(g.DG6))
                   ' Now the summary is item, total quantity 12 + 1 = 13, and the sum 40.00.
                   Assert.Equal({"حقنة|13|40.00"}, grid(g.Dg4))
                   g.Button2.PerformClick()
                   ' The file has four lines: the header, two service rows and the total.
                   Assert.Equal(4, IO.File.ReadAllLines(dir & "sevice_report.xls").Length)
                   Assert.Equal("2033/04/10" & vbTab & "حقنة" & vbTab & "12.00" & vbTab & "2.50" & vbTab & "30.00" & vbTab & "مريض ت" & vbTab & "خزينة ت", IO.File.ReadAllLines(dir & "sevice_report.xls")(1))
                   ' Each export adds one message. The paths are built from the application folder
                   ' with backslashes, while the test reads the files through BaseDirectory.
                   Assert.Equal({"تم تصدير التقرير الي ملف " & My.Application.Info.DirectoryPath & "\Gen_report\clinic_report.xls",
                                 "تم تصدير التقرير الي ملف " & My.Application.Info.DirectoryPath & "\Gen_report\sevice_report.xls"}, Ui.Messages.ToArray())
                   ' An export that cannot replace the old file fails and leaves the running culture as it was.
                   IO.File.Delete(dir & "sevice_report.xls")
                   ' A folder under the file's name keeps the export from writing the file.
                   IO.Directory.CreateDirectory(dir & "sevice_report.xls")
                   Dim c = Threading.Thread.CurrentThread.CurrentCulture
                   ' A culture is set that differs from the default, so the assert after the
                   ' failure can tell whether the export put back the culture it found.
                   Threading.Thread.CurrentThread.CurrentCulture = New Globalization.CultureInfo("en-GB")
                   Try
                       Assert.ThrowsAny(Of Exception)(Sub() g.Button2.PerformClick())
                       Assert.Equal("en-GB", Threading.Thread.CurrentThread.CurrentCulture.Name)
                   Finally
                       ' The culture and the blocking folder are removed even if an assert fails,
                       ' so later tests and exports are not affected.
                       Threading.Thread.CurrentThread.CurrentCulture = c
                       IO.Directory.Delete(dir & "sevice_report.xls")
                   End Try
                   g.Close()
                   F.MDIParent1.Close()
               End Sub)
    End Sub

    ''' <summary>
    ''' Shift 97 runs 09:00 to 12:00 on the 10th for cash box 97. Visit 9702 is after the shift's
    ''' end, and 9703 is inside it but on cash box 98.
    ''' </summary>
    <Fact>
    Public Sub Gen_rep_by_shift_takes_the_shift_times_and_its_cash_box()
        Ui.Run(Sub()
                   Ui.Login()
                   Ui.Exec("insert into deprat (code, name) values (97, 'رمد ت'); insert into patient (pcode, pname) values (9701, 'مريض و'); insert into cash1 (ccode, cname) values (97, 'خزينة و'), (98, 'خزينة ز')")
                   Ui.Exec("insert into shift (scode, cash_no, s_date, e_date) values (97, 97, '2033-05-10 09:00', '2033-05-10 12:00')")
                   Ui.Exec("insert into test_data (serial, pcode, rdate, price, stat, r_type, csh_code) values (9701, 9701, '2033-05-10 10:00', 80, 1, 97, 97), (9702, 9701, '2033-05-10 13:00', 90, 1, 97, 97), (9703, 9701, '2033-05-10 11:00', 60, 1, 97, 98)")
                   Ui.Exec("insert into items (code, iname) values (97, 'قطرة'); insert into srv_data (icode, serial, price, quan) values (97, 9701, 15, 1)")
                   F.MDIParent1.Show()
                   F.MDIParent1.ClinicReportToolStripMenuItem.PerformClick()
                   Dim g = F.gen_rep
                   pump(500)
                   g.D1.Value = New Date(2033, 5, 10)
                   g.D2.Value = New Date(2033, 5, 10)
                   ' DG2 lists the shifts of the chosen day, and there is only one here.
                   Assert.Equal(1, g.DG2.Rows.Count)
                   ' Selecting the shift's cell switches the visit list to that shift's hours and
                   ' cash box.
                   g.DG2.CurrentCell = g.DG2.Rows(0).Cells(0)
                   ' Only the visit inside the shift's hours and of its cash box.
                   Assert.Equal({"2033/05/10|رمد ت|80.00||مريض و|خزينة و|10:00 AM|", "|الاجمالي|80.00|||||"}, grid(g.Dg3))
                   ' Services of the shift, then with its cell deselected: no shift, so nothing is listed.
                   g.RadioButton2.Checked = True
                   ' 9701's only service is 1 x 15.00.
                   Assert.Equal({"2033/05/10|قطرة|1.00|15.00|15.00|مريض و|خزينة و", "|الاجمالي|||15.00||"}, grid(g.DG6))
                   ' Mono raises no SelectionChanged for ClearSelection; Windows does, as for a Ctrl+click.
                   g.DG2.ClearSelection()
                   ' The handler is private, so reflection calls it with the grid as sender, as
                   ' the event would.
                   GetType(gen_rep).GetMethod("DG2_SelectionChanged", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(g, {g.DG2, EventArgs.Empty})
                   ' With no shift selected, only the total line is left, at 0.00.
                   Assert.Equal({"|الاجمالي|||0.00||"}, grid(g.DG6))
                   g.Close()
                   F.MDIParent1.Close()
               End Sub)
    End Sub

    ''' <summary>
    ''' Uses today's date because the form opens on today's shift without any date being set.
    ''' </summary>
    <Fact>
    Public Sub Gen_rep_opens_on_todays_shift_and_its_summary_takes_the_doctor()
        Ui.Run(Sub()
                   Ui.Login()
                   ' The times are formatted as midnight, so the visit times display as 12:00 AM.
                   Dim t = Date.Today.ToString("yyyy-MM-dd HH:mm:ss"), y = Date.Today.AddDays(-1).ToString("yyyy-MM-dd HH:mm:ss")
                   Ui.Exec("insert into deprat (code, name) values (81, 'أطفال ت'), (82, 'نسا ت'); insert into dr_data (drcode, drname) values (81, 'د. هدى'), (82, 'د. كريم'); insert into patient (pcode, pname) values (8101, 'مريض ه'); insert into cash1 (ccode, cname) values (81, 'خزينة ه'), (82, 'خزينة ي')")
                   ' The shift has a start time and no end time.
                   Ui.Exec("insert into shift (scode, cash_no, s_date) values (81, 81, '" & t & "')")
                   ' Today's open shift holds 8101 and 8102; 8103 is yesterday's, 8104 another cash box's.
                   Ui.Exec("insert into test_data (serial, pcode, rdate, price, stat, r_type, drcode, csh_code) values (8101, 8101, '" & t & "', 120, 1, 81, 81, 81), (8102, 8101, '" & t & "', 80, 1, 82, 82, 81), (8103, 8101, '" & y & "', 300, 1, 81, 81, 81), (8104, 8101, '" & t & "', 250, 1, 81, 81, 82)")
                   Ui.Exec("insert into items (code, iname) values (81, 'ضماد'); insert into srv_data (icode, serial, price, quan) values (81, 8101, 5, 2), (81, 8102, 7, 1)")
                   F.MDIParent1.Show()
                   F.MDIParent1.ClinicReportToolStripMenuItem.PerformClick()
                   Dim g = F.gen_rep
                   ' No dates are set, so the grids below are what the form loads by itself.
                   pump(500)
                   Dim d = Format(Date.Today, "yyyy/MM/dd")
                   ' The row order is not fixed. OrderBy puts the total line last (False sorts
                   ' before True), and ThenBy puts the نسا clinic second. The total is 120 + 80 =
                   ' 200.
                   Assert.Equal({d & "|أطفال ت|120.00|د. هدى|مريض ه|خزينة ه|12:00 AM|", d & "|نسا ت|80.00|د. كريم|مريض ه|خزينة ه|12:00 AM|", "|الاجمالي|200.00|||||"}, grid(g.Dg3).OrderBy(Function(x) x.Contains("الاجمالي")).ThenBy(Function(x) x.Contains("نسا")).ToArray())
                   ' With a doctor chosen, the summary sums that doctor's visits as the list shows them.
                   g.ComboBox5.SelectedIndex = g.ComboBox5.FindStringExact("د. هدى")
                   ' Only 8101 is left, and the total follows it at 120.00.
                   Assert.Equal({d & "|أطفال ت|120.00|د. هدى|مريض ه|خزينة ه|12:00 AM|", "|الاجمالي|120.00|||||"}, grid(g.Dg3))
                   Assert.Equal({"أطفال ت|1|120.00"}, grid(g.Dg4))
                   ' Another clinic too, then services: the summary sums the rows the list shows, the doctor's.
                   g.ComboBox2.SelectedIndex = g.ComboBox2.FindStringExact("نسا ت")
                   g.RadioButton2.Checked = True
                   ' The doctor filter still holds, so 8101's item shows as 2 x 5.00 = 10.00, and
                   ' 8102's item at 7 is in neither grid.
                   Assert.Equal({d & "|ضماد|2.00|5.00|10.00|مريض ه|خزينة ه", "|الاجمالي|||10.00||"}, grid(g.DG6))
                   Assert.Equal({"ضماد|2|10.00"}, grid(g.Dg4))
                   g.Close()
                   F.MDIParent1.Close()
               End Sub)
    End Sub

    ''' <summary>
    ''' Runs the same kinds of checks as the tests above, under en-GB, where dates are read day
    ''' first.
    ''' </summary>
    <Fact>
    Public Sub Gen_rep_lists_visits_and_services_by_dates_and_by_shift_in_a_day_first_culture()
        Ui.Run(Sub()
                   Ui.Login()
                   Ui.Exec("insert into deprat (code, name) values (86, 'عظام ت'); insert into patient (pcode, pname) values (8601, 'مريض ع'); insert into cash1 (ccode, cname) values (86, 'خزينة ع'); insert into items (code, iname) values (86, 'جبس')")
                   Ui.Exec("insert into shift (scode, cash_no, s_date, e_date) values (86, 86, '2033-06-14 09:00', '2033-06-14 12:00')")
                   ' 8601 is on the 13th (no shift); 8602 is inside the 14th's shift, 8603 after it.
                   Ui.Exec("insert into test_data (serial, pcode, rdate, price, stat, r_type, csh_code) values (8601, 8601, '2033-06-13 10:00', 40, 1, 86, 86), (8602, 8601, '2033-06-14 10:00', 60, 1, 86, 86), (8603, 8601, '2033-06-14 13:00', 90, 1, 86, 86)")
                   Ui.Exec("insert into srv_data (icode, serial, price, quan) values (86, 8601, 5, 1), (86, 8602, 7, 2); insert into payment (an_serial, aml, p_date, ccode) values (8602, 60, '2033-06-14 10:05', 86)")
                   ' The culture is saved and then put back in the Finally, so the tests that
                   ' follow run under their usual culture.
                   Dim c = Threading.Thread.CurrentThread.CurrentCulture
                   Threading.Thread.CurrentThread.CurrentCulture = New Globalization.CultureInfo("en-GB")
                   Try
                       F.MDIParent1.Show()
                       F.MDIParent1.ClinicReportToolStripMenuItem.PerformClick()
                       Dim g = F.gen_rep
                       pump(500)
                       ' Built under the same culture as the form, so the expected time text
                       ' matches whatever en-GB writes for 10:00.
                       Dim t = Format(New Date(2033, 6, 13, 10, 0, 0), "hh:mm tt")
                       ' D2 is set before D1 so that, at each step, D1 is never after D2.
                       g.D2.Value = New Date(2033, 6, 13)
                       g.D1.Value = New Date(2033, 6, 13)
                       ' The 13th has no shift, so its day's visit 8601 is listed with no payment:
                       ' 40.00.
                       Assert.Equal({"2033/06/13|عظام ت|40.00||مريض ع|خزينة ع|" & t & "|", "|الاجمالي|40.00|||||"}, grid(g.Dg3))
                       Assert.Equal({"عظام ت|1|40.00"}, grid(g.Dg4))
                       ' The 14th: its shift's hours, read back from the shift list's cells.
                       g.D2.Value = New Date(2033, 6, 14)
                       g.D1.Value = New Date(2033, 6, 14)
                       Assert.Equal(1, g.DG2.Rows.Count)
                       ' 8602 at 10:00 is inside the shift and was paid 60. 8603 at 13:00 is after
                       ' the shift ends, so the total is 60.00.
                       Assert.Equal({"2033/06/14|عظام ت|60.00||مريض ع|خزينة ع|" & t & "|60", "|الاجمالي|60.00|||||"}, grid(g.Dg3))
                       Assert.Equal({"عظام ت|1|60.00"}, grid(g.Dg4))
                       g.RadioButton2.Checked = True
                       ' 8602's item gives 2 x 7.00 = 14.00, and 8601's item belongs to the 13th.
                       Assert.Equal({"2033/06/14|جبس|2.00|7.00|14.00|مريض ع|خزينة ع", "|الاجمالي|||14.00||"}, grid(g.DG6))
                       Assert.Equal({"جبس|2|14.00"}, grid(g.Dg4))
                       g.Close()
                       F.MDIParent1.Close()
                   Finally
                       Threading.Thread.CurrentThread.CurrentCulture = c
                   End Try
               End Sub)
    End Sub

    ''' <summary>
    ''' test_n = 1 and test_p = 5 set the bonus: each visit a doctor has on a day beyond one earns
    ''' 5.
    ''' </summary>
    <Fact>
    Public Sub Doc_rep_shares_and_bonus_drill_down_to_days_and_print()
        Ui.Run(Sub()
                   Ui.Login()
                   Ui.Exec("update basic set test_n = 1, test_p = 5; insert into deprat (code, name) values (92, 'جلدية ت'), (90, 'أسنان ت'); insert into patient (pcode, pname) values (9201, 'مريض د')")
                   ' 92 is on percentages (inside 10, outside 20). 93 has a monthly salary. 96 and
                   ' 97 are paid per day, with 97's salary null.
                   Ui.Exec("insert into dr_data (drcode, drname, dr_type, pers, pers2, salery, day_per) values (92, 'د. منى', 1, 20, 10, 0, 0), (93, 'د. هاني', 0, 0, 0, 1000, 0), (96, 'د. عادل', 0, 0, 0, 300, 1), (97, 'د. سعد', 0, 0, 0, null, 1)")
                   ' 92: inside shares at 10% (in_out 0 or null), outside at 20%; the visit not done is not counted.
                   Ui.Exec("insert into test_data (serial, pcode, rdate, price, r_type, drcode, done, in_out) values (9201, 9201, '2034-05-03 10:00', 200, 92, 92, 1, 0), (9202, 9201, '2034-05-03 11:00', 300, 92, 92, 1, 1), (9203, 9201, '2034-05-04 11:00', 100, 92, 92, 1, null), (9204, 9201, '2034-05-04 12:00', 500, 92, 92, 0, 0)")
                   ' 93: 3 visits on the 3rd and 1 on the 4th, over test_n = 1: (2 + 0) x 5. 96: days with at least one visit x 300.
                   Ui.Exec("insert into test_data (serial, pcode, rdate, price, r_type, drcode, done) values (9211, 9201, '2034-05-03 10:00', 50, 92, 93, 1), (9212, 9201, '2034-05-03 11:00', 50, 92, 93, 1), (9213, 9201, '2034-05-03 12:00', 50, 92, 93, 1), (9214, 9201, '2034-05-04 12:00', 50, 92, 93, 1), (9221, 9201, '2034-05-04 12:00', 40, 92, 96, 1), (9231, 9201, '2034-05-03 12:00', 40, 92, 97, 1)")
                   F.MDIParent1.Show()
                   F.MDIParent1.DoctorReportToolStripMenuItem.PerformClick()
                   Dim d = F.doc_rep
                   d.D1.Value = New Date(2034, 5, 3)
                   d.D2.Value = New Date(2034, 5, 4)
                   ' 97 is paid by the day with no salary set: its days are shown and nothing is due.
                   Assert.Equal({"92|د. منى|اخصائي|3|600| | |30|60| | |", "93|د. هاني|ممارس|4|200|1000|10| | | | |", "96|د. عادل|ممارس|1|40| | | | |1|300|", "97|د. سعد|ممارس|1|40| | | | |1|0|"}, grid(d.Dg3).OrderBy(Function(x) x).ToArray())
                   ' Choosing a doctor by value narrows the list to that doctor.
                   d.ComboBox2.SelectedValue = 92
                   Assert.Equal({"92|د. منى|اخصائي|3|600| | |30|60| | |"}, grid(d.Dg3))
                   ' A department (the box unticked) keeps the doctor's visits in it; typed text that names none lists nothing.
                   d.ComboBox5.SelectedIndex = d.ComboBox5.FindStringExact("جلدية ت")
                   Assert.Equal({"92|د. منى|اخصائي|3|600| | |30|60| | |"}, grid(d.Dg3))
                   d.ComboBox5.SelectedIndex = d.ComboBox5.FindStringExact("أسنان ت")
                   Assert.Empty(grid(d.Dg3))
                   d.ComboBox5.SelectedIndex = -1
                   ' The text is typed with no index selected, so it matches no department, and
                   ' the list is empty.
                   d.ComboBox5.Text = "عيون"
                   Assert.Empty(grid(d.Dg3))
                   ' Clearing the text removes the department filter again before the drill-down.
                   d.ComboBox5.Text = ""

                   ' The current cell is set first, because the double-click handler is called
                   ' directly through reflection with column 1, row 0.
                   d.Dg3.CurrentCell = d.Dg3.Rows(0).Cells(1)
                   GetType(doc_rep).GetMethod("Dg3_CellDoubleClick", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(d, {d.Dg3, New DataGridViewCellEventArgs(1, 0)})
                   Assert.Equal("د. منى", F.doc_sub_r.Label1.Text)
                   ' Per-day counts of done visits: two on the 3rd (9201 and 9202), and one on the
                   ' 4th, since 9204 was not done. Dates are written with Date.ToString, so the
                   ' text follows the current culture.
                   Assert.Equal({New Date(2034, 5, 3).ToString & "|2", New Date(2034, 5, 4).ToString & "|1"}, grid(F.doc_sub_r.Dg3))
                   ' A second doctor double-clicked with the detail open: the detail is that doctor's.
                   d.ComboBox2.SelectedValue = 93
                   GetType(doc_rep).GetMethod("Dg3_CellDoubleClick", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(d, {d.Dg3, New DataGridViewCellEventArgs(1, 0)})
                   Assert.Equal("د. هاني", F.doc_sub_r.Label1.Text)
                   Assert.Equal({New Date(2034, 5, 3).ToString & "|3", New Date(2034, 5, 4).ToString & "|1"}, grid(F.doc_sub_r.Dg3))
                   F.doc_sub_r.Close()
                   ' Back to 92 so that row 0, which gets ticked next, is that doctor.
                   d.ComboBox2.SelectedValue = 92

                   ' Column 11 is the row's tick, which decides what goes into print2.
                   d.Dg3.Rows(0).Cells(11).Value = True
                   Dim txt = print_text(d.Button2)
                   Assert.StartsWith("rep_3.rpt", txt)
                   Assert.Contains("text14=الفترة من : " & New Date(2034, 5, 3).ToString & " الي : " & New Date(2034, 5, 4).ToString, txt)
                   ' The printed row is numbered from 1. It keeps the count and the shares, and
                   ' the blank cells keep their single space.
                   Assert.Equal("1|د. منى|3| |30|60| | ", print2())
                   d.Close()
                   F.MDIParent1.Close()
                   ' Clears the bonus settings in the shared basic row so other tests do not pick
                   ' them up.
                   Ui.Exec("update basic set test_n = null, test_p = null")
               End Sub)
    End Sub

    <Fact>
    Public Sub Doc_rep_counts_bonus_and_days_in_a_day_first_culture()
        Ui.Run(Sub()
                   Ui.Login()
                   Ui.Exec("update basic set test_n = 1, test_p = 5; insert into deprat (code, name) values (92, 'جلدية ت'); insert into patient (pcode, pname) values (9201, 'مريض د')")
                   Ui.Exec("insert into dr_data (drcode, drname, dr_type, pers, pers2, salery, day_per) values (93, 'د. هاني', 0, 0, 0, 1000, 0), (96, 'د. عادل', 0, 0, 0, 300, 1)")
                   Ui.Exec("insert into test_data (serial, pcode, rdate, price, r_type, drcode, done) values (9211, 9201, '2034-05-20 10:00', 50, 92, 93, 1), (9212, 9201, '2034-05-20 11:00', 50, 92, 93, 1), (9213, 9201, '2034-05-20 12:00', 50, 92, 93, 1), (9221, 9201, '2034-05-20 12:00', 40, 92, 96, 1), (9222, 9201, '2034-05-21 12:00', 40, 92, 96, 1)")
                   Dim c = Threading.Thread.CurrentThread.CurrentCulture
                   Threading.Thread.CurrentThread.CurrentCulture = New Globalization.CultureInfo("en-GB")
                   Try
                       F.MDIParent1.Show()
                       F.MDIParent1.DoctorReportToolStripMenuItem.PerformClick()
                       Dim d = F.doc_rep
                       d.D1.Value = New Date(2034, 5, 20)
                       d.D2.Value = New Date(2034, 5, 21)
                       ' 93's three visits on the 20th give a bonus of (3 - 1) x 5 = 10. 96 worked
                       ' two days, so 2 x 300 = 600. The day-first culture changes neither count.
                       Assert.Equal({"93|د. هاني|ممارس|3|150|1000|10| | | | |", "96|د. عادل|ممارس|2|80| | | | |2|600|"}, grid(d.Dg3).OrderBy(Function(x) x).ToArray())
                       d.Close()
                       F.MDIParent1.Close()
                   Finally
                       Threading.Thread.CurrentThread.CurrentCulture = c
                   End Try
                   ' Clears the bonus settings in the shared basic row, as the other doc_rep test
                   ' does.
                   Ui.Exec("update basic set test_n = null, test_p = null")
               End Sub)
    End Sub

    <Fact>
    Public Sub Clinc_report_totals_done_visits_by_clinic_and_filters_one()
        Ui.Run(Sub()
                   Ui.Login()
                   Ui.Exec("insert into deprat (code, name) values (98, 'قلب ت'), (99, 'صدر ت'); insert into patient (pcode, pname) values (9801, 'مريض ع')")
                   ' On the 5th, 98 has 100 + 120 done. For 99, 9803 counts, 9804 is not done and
                   ' 9805 is on the 6th.
                   Ui.Exec("insert into test_data (serial, pcode, rdate, price, r_type, done) values (9801, 9801, '2036-01-05 10:00', 100, 98, 1), (9802, 9801, '2036-01-05 11:00', 120, 98, 1), (9803, 9801, '2036-01-05 12:00', 90, 99, 1), (9804, 9801, '2036-01-05 12:00', 500, 99, 0), (9805, 9801, '2036-01-06 12:00', 70, 99, 1)")
                   F.MDIParent1.Show()
                   F.MDIParent1.تقريرالعياداتToolStripMenuItem.PerformClick()
                   Dim c = F.clinc_report
                   c.D1.Value = New Date(2036, 1, 5)
                   c.D2.Value = New Date(2036, 1, 5)
                   ' The order is not fixed, so the total line is sorted last and صدر second. The
                   ' totals are 2 + 1 = 3 visits and 220 + 90 = 310.
                   Assert.Equal({"|قلب ت||2|220|", "|صدر ت||1|90|", "|الاجمالي||3|310|"}, grid(c.Dg3).OrderBy(Function(x) x.Contains("الاجمالي")).ThenBy(Function(x) x.Contains("صدر")).ToArray())
                   c.ComboBox5.SelectedIndex = c.ComboBox5.FindStringExact("صدر ت")
                   Assert.Equal({"|صدر ت||1|90|", "|الاجمالي||1|90|"}, grid(c.Dg3))
                   ' Typed text that names no clinic lists nothing.
                   c.ComboBox5.SelectedIndex = -1
                   c.ComboBox5.Text = "عيون"
                   ' With nothing matched, only the total line stays, at 0 visits and 0.
                   Assert.Equal({"|الاجمالي||0|0|"}, grid(c.Dg3))
                   c.Close()
                   F.MDIParent1.Close()
               End Sub)
    End Sub

    <Fact>
    Public Sub Report1_lists_visits_with_shares_and_prints_list_and_clinic_totals()
        Ui.Run(Sub()
                   Ui.Login()
                   Ui.Exec("insert into deprat (code, name) values (94, 'عظام ت'), (95, 'أنف ت'); insert into patient (pcode, pname) values (9301, 'مريض ك')")
                   ' 94 has pers 20 and pers2 10; 95 has pers 0 and pers2 50.
                   Ui.Exec("insert into dr_data (drcode, drname, pers, pers2) values (94, 'د. وليد', 20, 10), (95, 'د. رنا', 0, 50)")
                   Ui.Exec("insert into test_data (serial, pcode, rdate, price, r_type, drcode, done, in_out) values (9301, 9301, '2035-06-07 10:00', 200, 94, 94, 1, 0), (9302, 9301, '2035-06-08 11:00', 300, 95, 94, 1, 1), (9303, 9301, '2035-06-08 12:00', 100, 94, 95, 1, 0), (9304, 9301, '2035-06-08 13:00', 500, 94, 94, 0, 0), (9305, 9301, '2035-06-09 13:00', 40, 94, 94, 1, 0)")
                   F.MDIParent1.Show()
                   F.MDIParent1.تقريرالكشوفاتToolStripMenuItem.PerformClick()
                   Dim r = F.report1
                   r.D1.Value = New Date(2035, 6, 7)
                   r.D2.Value = New Date(2035, 6, 8)
                   ' Done visits only, inside share at pers2 %, outside (in_out 1) at pers %.
                   Assert.Equal({"2035/06/07|مريض ك|عظام ت|د. وليد|200|20|0", "2035/06/08|مريض ك|أنف ت|د. وليد|300|0|60", "2035/06/08|مريض ك|عظام ت|د. رنا|100|50|0"}, grid(r.Dg3))
                   ' Count, sum, inside shares 20 + 50 = 70, outside 60, all shares 130, and what
                   ' is left, 600 - 130 = 470.
                   Assert.Equal({"3", "600.00", "70.00", "60.00", "130.00", "470.00"}, {r.Label8.Text, r.Label9.Text, r.Label10.Text, r.Label11.Text, r.Label13.Text, r.Label15.Text})
                   r.ComboBox5.SelectedValue = 94
                   ' For doctor 94 alone: 2 visits and 500, shares 20 + 60 = 80, leaving 420.
                   Assert.Equal({"2", "500.00", "20.00", "60.00", "80.00", "420.00"}, {r.Label8.Text, r.Label9.Text, r.Label10.Text, r.Label11.Text, r.Label13.Text, r.Label15.Text})

                   Dim txt = print_text(r.Button2)
                   Dim period = "الفترة من : " & New Date(2035, 6, 7).ToString & " الي : " & New Date(2035, 6, 8).ToString
                   Assert.StartsWith("rep_1.rpt", txt)
                   ' rep_1's fields carry the labels' texts in this order, then the period. The
                   ' period is made with Date.ToString, so it follows the current culture.
                   Assert.Contains("text7=اسم الطبيب : د. وليد" & vbCrLf & "text12=2" & vbCrLf & "text13=500.00" & vbCrLf & "text14=20.00" & vbCrLf & "text15=60.00" & vbCrLf & "text18=80.00" & vbCrLf & "text20=420.00" & vbCrLf & "text16=" & period, txt)
                   ' print2 holds the rows the list shows for the chosen doctor.
                   Assert.Equal("2035/06/07|مريض ك|عظام ت|د. وليد|200|20|0;2035/06/08|مريض ك|أنف ت|د. وليد|300|0|60", print2())
                   txt = print_text(r.Button3)
                   Assert.StartsWith("rep_2.rpt", txt)
                   Assert.Contains("text9=" & period, txt)
                   Assert.Contains("text20=420.00", txt)
                   ' rep_2 writes one line per clinic with count, sum and the two shares. The
                   ' order is not fixed, so the lines are sorted.
                   Assert.Equal({"أنف ت|1|300|0|60", "عظام ت|1|200|20|0"}, print2().Split(";"c).OrderBy(Function(x) x).ToArray())

                   ' No doctor: rep_2's doctor headings are blank and text1 is the total caption.
                   r.ComboBox5.SelectedIndex = -1
                   ' With no doctor, all three done visits in range count, and they fall into two
                   ' clinics, so print2 has two lines.
                   txt = print_text(r.Button3)
                   Assert.Contains("text7=" & vbCrLf, txt)
                   Assert.Contains("text1=الاجمالي", txt)
                   ' text20 is the last field written, and with no doctor it is empty.
                   Assert.EndsWith("text20=", txt)
                   Assert.Equal(2, print2().Split(";"c).Length)
                   r.Close()
                   F.MDIParent1.Close()
               End Sub)
    End Sub
End Class
