Imports Dr_Center

''' <summary>Expenses: main categories (exp1_1/exp2), sub-categories (exp3_1/exp4), daily expenses (dailyexp1/dailyexp2), exp_rep.</summary>
Public Class ExpensesTests

    ''' <summary>Fresh expense tables with the cash boxes, main and sub categories given.</summary>
    Private Sub setup(ByVal rows As String)
        ' The deletes run before the caller's rows are added, so each test starts with only what
        ' it passes in. Cash boxes other than 1 and 2 are left as they are. rows is appended as
        ' raw SQL, so it must hold whole statements.
        Ui.Exec("delete from dailyexp; delete from subx; delete from mainx; delete from cash1 where ccode in (1, 2); " &
                "insert into cash1 (ccode, cname) values (1, 'box-1'), (2, 'box-2'); " & rows)
    End Sub

    ''' <summary>
    ''' Builds a quoted SQL timestamp at 10:00 on today plus d days, ready to drop into a values
    ''' list. For example, d = -1 gives yesterday at 10:00 and d = 0 gives today.
    ''' </summary>
    Private Function day(ByVal d As Integer) As String
        Return "'" & Date.Today.AddDays(d).ToString("yyyy-MM-dd 10:00:00") & "'"
    End Function

    ''' <summary>An expense of today (plus d days) in cash box cash, stcode 1.</summary>
    Private Function exp(ByVal ser As Integer, ByVal cash As Integer, ByVal m As Integer, ByVal s As Integer, ByVal v As Double, Optional ByVal d As Integer = 0) As String
        ' The serial is reused in notes, so exp(4, ...) stores notes n4, while stcode and user_
        ' are always 1. The trailing "; " lets several calls be concatenated into one setup
        ' string.
        Return String.Format("insert into dailyexp (serial, cash_n, mcode, scode, value, expdate, notes, stcode, user_) values ({0}, {1}, {2}, {3}, {4}, {5}, 'n{0}', 1, 1); ", ser, cash, m, s, v, day(d))
    End Function

    ''' <summary>Makes the row whose column col shows value the grid's current row, as a click does.</summary>
    Private Sub pick(ByVal dg As DataGridView, ByVal col As Integer, ByVal value As String)
        ' The first row whose cell in column col matches wins. It becomes current through its
        ' column 0 cell, whatever column was searched.
        For Each r As DataGridViewRow In dg.Rows
            If CStr(r.Cells(col).Value) = value Then dg.CurrentCell = r.Cells(0) : Return
        Next
        ' A missing row fails the test here, at the pick, instead of at a later assertion on the
        ' wrong row.
        Throw New Exception("no row " & value)
    End Sub

    Private Function codes(ByVal dg As DataGridView) As String
        ' Joins column 0 in grid order, for example "1,2". An assertion on it therefore checks the
        ' order of the rows as well as which rows are there.
        Return String.Join(",", dg.Rows.Cast(Of DataGridViewRow).Select(Function(r) CStr(r.Cells(0).Value)))
    End Function

    <Fact>
    Public Sub Main_categories_are_added_edited_and_deleted_unless_used()
        Ui.Run(Sub()
                   Ui.Login()
                   ' The subx row under main code 2 exists before main category 2 does. The count
                   ' after deleting main 2 expects it to be gone. The expense on main 1, sub 1 is
                   ' what later blocks deleting main 1.
                   setup("insert into mainx (code, name) values (1, 'Rent'); insert into subx (mcode, code, name) values (2, 1, 'old');" & exp(1, 1, 1, 1, 5))
                   F.MDIParent1.Show()
                   F.MDIParent1.ExpansesDataToolStripMenuItem.PerformClick()
                   Assert.Equal("1", codes(F.exp1_1.dg2))
                   F.MDIParent1.ToolStripButton5.PerformClick()
                   ' The proposed code is one above the highest existing main code: 1 + 1 = 2.
                   Assert.Equal("2", F.exp2.TextBox1.Text)
                   F.exp2.TextBox2.Text = "Salaries"
                   F.exp2.Button2.PerformClick()
                   Assert.Equal("Salaries", Ui.Scalar("select name from mainx where code = 2"))
                   Assert.Equal("1,2", codes(F.exp1_1.dg2))

                   ' exp2 was shown last, so the list is brought forward again before its row is
                   ' picked and the toolbar is used.
                   F.exp1_1.Activate()
                   pick(F.exp1_1.dg2, 0, "2")
                   F.MDIParent1.ToolStripButton6.PerformClick()
                   Assert.Equal("Salaries", F.exp2.TextBox2.Text)
                   F.exp2.TextBox2.Text = "Wages"
                   F.exp2.Button2.PerformClick()
                   Assert.Equal("Wages", Ui.Scalar("select name from mainx where code = 2"))
                   ' Row index 1 holds code 2, and it shows the new name without the list being
                   ' reopened.
                   Assert.Equal("Wages", F.exp1_1.dg2.Rows(1).Cells(1).Value)

                   F.exp1_1.Activate()
                   pick(F.exp1_1.dg2, 0, "1")
                   F.MDIParent1.ToolStripButton7.PerformClick()
                   ' Main code 1 still has an expense, so the delete yields these two messages in
                   ' this order, and both codes stay listed.
                   Assert.Equal({"هل تريد الإلغاء ؟ ", "لا يمكن الغاء هذا المصروف"}, Ui.Messages.ToArray())
                   Assert.Equal("1,2", codes(F.exp1_1.dg2))

                   pick(F.exp1_1.dg2, 0, "2")
                   ' Main code 2 has no expense, so it goes, and the orphan subx row under it goes
                   ' with it.
                   F.MDIParent1.ToolStripButton7.PerformClick()
                   Assert.Equal("1", codes(F.exp1_1.dg2))
                   Assert.Equal(0, CInt(Ui.Scalar("select count(*) from subx where mcode = 2")))
                   F.exp1_1.Close()
                   F.MDIParent1.Close()
               End Sub)
    End Sub

    <Fact>
    Public Sub Sub_categories_are_numbered_within_their_main_category()
        Ui.Run(Sub()
                   Ui.Login()
                   setup("insert into mainx (code, name) values (1, 'Rent'), (2, 'Office'); " &
                         "insert into subx (mcode, code, name) values (1, 5, 'Water'), (1, 1, 'Gas'), (2, 1, 'Paper');" & exp(1, 1, 1, 1, 5))
                   F.MDIParent1.Show()
                   F.MDIParent1.ToolStripButton8.PerformClick()
                   pick(F.exp1_1.dg2, 0, "2")
                   ' Button1 opens the sub-category list for the picked main code 2, so only
                   ' Office's sub code 1 appears, not Rent's 1 and 5.
                   F.exp1_1.Button1.PerformClick()
                   Assert.Equal("Office", F.exp3_1.Label3.Text)
                   Assert.Equal("1", codes(F.exp3_1.dg2))

                   F.MDIParent1.ToolStripButton5.PerformClick()
                   Assert.Equal("Office", F.exp4.Label3.Text)
                   ' Numbering is per main category: Office's highest sub code is 1, so the next
                   ' is 2, not Rent's 5 + 1 = 6.
                   Assert.Equal("2", F.exp4.TextBox1.Text)
                   F.exp4.TextBox2.Text = "Ink"
                   F.exp4.Button2.PerformClick()
                   Assert.Equal("Ink", Ui.Scalar("select name from subx where mcode = 2 and code = 2"))
                   Assert.Equal("1,2", codes(F.exp3_1.dg2))

                   F.exp3_1.Activate()
                   pick(F.exp3_1.dg2, 0, "2")
                   F.MDIParent1.ToolStripButton6.PerformClick()
                   Assert.Equal("Ink", F.exp4.TextBox2.Text)
                   F.exp4.TextBox2.Text = "Toner"
                   F.exp4.Button2.PerformClick()
                   Assert.Equal("Toner", Ui.Scalar("select name from subx where mcode = 2 and code = 2"))

                   ' Another main category picked in exp1_1 meanwhile: the reload after the delete is still Office's.
                   F.exp1_1.Activate()
                   pick(F.exp1_1.dg2, 0, "1")
                   F.exp3_1.Activate()
                   pick(F.exp3_1.dg2, 0, "1")
                   ' Deletes Office's sub code 1 from exp3_1, which stays tied to Office even
                   ' though exp1_1 now has Rent current.
                   F.MDIParent1.ToolStripButton7.PerformClick()
                   ' Rent's expense on its own sub code 1 does not block Office's unused code 1.
                   Assert.Equal("2", codes(F.exp3_1.dg2))
                   ' Rent keeps both its sub-categories, codes 5 and 1.
                   Assert.Equal(2, CInt(Ui.Scalar("select count(*) from subx where mcode = 1")))
                   F.exp3_1.Close()
                   F.exp1_1.Close()
                   F.MDIParent1.Close()
               End Sub)
    End Sub

    <Fact>
    Public Sub Daily_expenses_are_added_edited_and_deleted_with_their_totals()
        Ui.Run(Sub()
                   Ui.Login()
                   setup("insert into mainx (code, name) values (1, 'Rent'), (2, 'Office'); " &
                         "insert into subx (mcode, code, name) values (2, 1, 'Paper'), (2, 2, 'Ink'); " &
                         exp(1, 1, 2, 2, 30) & exp(2, 1, 2, 1, 8) & exp(3, 2, 2, 2, 100))
                   F.MDIParent1.Show()
                   F.MDIParent1.ExpansesToolStripMenuItem1.PerformClick()
                   Dim d = F.dailyexp1
                   ' Joins the row count of Dg3, the sub-category total and the main-category
                   ' total. Together they show the state of the window in one string.
                   Dim shown = Function() d.Dg3.RowCount & "|" & d._Text1_3.Text & "|" & d._Text1_2.Text
                   Assert.Equal("box-1", d.ComboBox1.Text)
                   ' Rent, shown first, has no sub-categories.
                   Assert.Equal("0|0.00|0.00", shown())
                   pick(d.dg2, 0, "2")
                   pick(d.Dg1, 0, "2")
                   Assert.Equal("30.00", d._Text1_3.Text)
                   ' Box 1 with Office and Ink gives one expense, 30, for the sub total. Office
                   ' over both its subs in box 1 gives 30 + 8 = 38.
                   Assert.Equal("38.00", d._Text1_2.Text)

                   F.MDIParent1.ToolStripButton5.PerformClick()
                   ' The add form starts from the cash box, main category and sub-category
                   ' currently chosen in dailyexp1.
                   Assert.Equal({"box-1", "Office", "Ink"}, {F.dailyexp2.ComboBox1.Text, F.dailyexp2.ComboBox2.Text, F.dailyexp2.ComboBox3.Text})
                   F.dailyexp2.Button2.PerformClick()
                   ' With no value entered, saving yields this single message. The next save is
                   ' still expected to produce serial 4.
                   Assert.Equal({"ادخل القيمه"}, Ui.Messages.ToArray())
                   F.dailyexp2.TextBox1.Text = "12.5"
                   F.dailyexp2.TextBox2.Text = "pens"
                   F.dailyexp2.Button2.PerformClick()
                   ' The serial is one above the highest across all boxes (3 + 1 = 4), and cash
                   ' box, categories, stcode and user_ are all filled in.
                   Assert.Equal("1|2|2|12.5|pens|1|1", Ui.Scalar("select concat_ws('|', cash_n, mcode, scode, value, notes, stcode, user_) from dailyexp where serial = 4"))
                   Assert.Equal(2, d.Dg3.RowCount)
                   Assert.Equal("42.50", d._Text1_3.Text)
                   ' Adding 12.5 raises both totals: 30 + 12.5 = 42.50 and 38 + 12.5 = 50.50.
                   Assert.Equal("50.50", d._Text1_2.Text)

                   d.Activate()
                   ' Column 3 of Dg3 holds the serial, so the new expense is found by "4".
                   pick(d.Dg3, 3, "4")
                   F.MDIParent1.ToolStripButton6.PerformClick()
                   Assert.Equal("12.5", F.dailyexp2.TextBox1.Text)
                   F.dailyexp2.TextBox1.Text = "20"
                   F.dailyexp2.Button2.PerformClick()
                   Assert.Equal(20.0, CDbl(Ui.Scalar("select value from dailyexp where serial = 4")))
                   ' Changing 12.5 to 20 makes the main total 38 + 20 = 58.00.
                   Assert.Equal("58.00", d._Text1_2.Text)

                   d.Activate()
                   pick(d.Dg3, 3, "4")
                   F.MDIParent1.ToolStripButton7.PerformClick()
                   Assert.Equal(0, CInt(Ui.Scalar("select count(*) from dailyexp where serial = 4")))
                   Assert.Equal("30.00", d._Text1_3.Text)
                   ' Deleting serial 4 returns both totals to their starting values.
                   Assert.Equal("38.00", d._Text1_2.Text)

                   ' Serial 5 is a box 2 expense of 40 dated yesterday, outside the current date
                   ' range.
                   Ui.Exec(exp(5, 2, 2, 2, 40, -1))
                   d.ComboBox1.SelectedIndex = d.ComboBox1.FindStringExact("box-2")
                   ' In box 2 only serial 3 is dated today, so the window shows one row worth 100.
                   Assert.Equal("1|100.00|100.00", shown())
                   d.D1.Value = Date.Today.AddDays(-1)
                   ' With D1 at yesterday, serials 3 and 5 fall in range: two rows, 100 + 40 =
                   ' 140.
                   Assert.Equal("2|140.00|140.00", shown())
                   d.D2.Value = Date.Today.AddDays(-1)
                   ' With D2 also at yesterday, only serial 5 remains, worth 40.
                   Assert.Equal("1|40.00|40.00", shown())
                   pick(d.dg2, 0, "1")
                   ' Main 1 has neither sub-categories nor expenses, so everything is zero.
                   Assert.Equal("0|0.00|0.00", shown())
                   d.Close()
                   F.MDIParent1.Close()
               End Sub)
    End Sub

    <Fact>
    Public Sub Daily_expenses_of_a_single_main_category_show_on_opening()
        Ui.Run(Sub()
                   Ui.Login()
                   setup("insert into mainx (code, name) values (2, 'Office'); insert into subx (mcode, code, name) values (2, 1, 'Paper'), (2, 2, 'Ink'); " & exp(1, 1, 2, 1, 30) & exp(2, 1, 2, 2, 8))
                   F.MDIParent1.Show()
                   F.MDIParent1.ExpansesToolStripMenuItem1.PerformClick()
                   Dim d = F.dailyexp1
                   Assert.Equal("1,2", codes(d.Dg1))
                   ' With one main category, the window opens with its first sub code, 1, already
                   ' current. Its single expense gives 30, and the main total is 30 + 8 = 38.
                   Assert.Equal("1|30.00|38.00", d.Dg3.RowCount & "|" & d._Text1_3.Text & "|" & d._Text1_2.Text)
                   d.Close()
                   F.MDIParent1.Close()
               End Sub)
    End Sub

    <Fact>
    Public Sub Expenses_report_filters_by_cash_box_category_and_dates()
        Ui.Run(Sub()
                   Ui.Login()
                   setup("insert into mainx (code, name) values (1, 'Rent'), (2, 'Office'); " &
                         "insert into subx (mcode, code, name) values (1, 1, 'Flat'), (2, 1, 'Paper'), (2, 2, 'Ink'); " &
                         exp(1, 1, 2, 1, 10) & exp(2, 1, 2, 2, 20) & exp(3, 2, 2, 2, 40) & exp(4, 1, 1, 1, 80) & exp(5, 1, 2, 2, 160, -10))
                   F.MDIParent1.Show()
                   F.MDIParent1.ExpansesReportToolStripMenuItem.PerformClick()
                   Dim r = F.exp_rep
                   ' The report's last row carries the total in column 1.
                   Dim total = Function() CStr(r.dg2.Rows(r.dg2.RowCount - 1).Cells(1).Value)
                   ' Only today counts at first: 10 + 20 + 40 + 80 = 150, without serial 5.
                   Assert.Equal("150.00", total())
                   r.ComboBox3.SelectedIndex = r.ComboBox3.FindStringExact("box-1")
                   ' Box 1 alone gives 10 + 20 + 80 = 110.
                   Assert.Equal("110.00", total())
                   r.ComboBox1.SelectedIndex = r.ComboBox1.FindStringExact("Office")
                   ' Box 1 and Office give 10 + 20 = 30.
                   Assert.Equal("30.00", total())
                   r.ComboBox2.SelectedIndex = r.ComboBox2.FindStringExact("Ink")
                   Assert.Equal("20.00", total())
                   r.D1.Value = Date.Today.AddDays(-10)
                   ' Moving D1 back ten days brings in serial 5. The report then has two
                   ' Office/Ink rows in box 1 plus the total row, and the total is 20 + 160 = 180.
                   Assert.Equal(3, r.dg2.RowCount)
                   Assert.Equal("Office - Ink", r.dg2.Rows(0).Cells(2).Value)
                   Assert.Equal("box-1", r.dg2.Rows(0).Cells(4).Value)
                   Assert.Equal("180.00", total())
                   r.ComboBox1.SelectedIndex = r.ComboBox1.FindStringExact("Rent")
                   ' Changing the main category clears the sub-category choice. Rent's total in
                   ' box 1 over the range is therefore 80.
                   Assert.Equal("", r.ComboBox2.Text)
                   Assert.Equal("80.00", total())
                   ' Six-digit expenses with cents add up to the cent.
                   Ui.Exec(exp(6, 1, 1, 1, 250000.35) & exp(7, 1, 1, 1, 250000.38))
                   ' The two new rows are inserted behind the report's back. Moving D2 changes a
                   ' filter so the report reloads, and the range still covers today: 80 +
                   ' 250000.35 + 250000.38 = 500080.73.
                   r.D2.Value = Date.Today.AddDays(1)
                   Assert.Equal("500080.73", total())
                   ' Typed text that names no cash box lists nothing.
                   r.ComboBox3.SelectedIndex = -1
                   r.ComboBox3.Text = "box-9"
                   r.D1.Value = Date.Today.AddDays(-11)
                   ' Moving D1 makes the report reload with the typed box name. The total row
                   ' stays and reads 0.00.
                   Assert.Equal("0.00", total())
                   r.Close()
                   F.MDIParent1.Close()
               End Sub)
    End Sub
End Class
