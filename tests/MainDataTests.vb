Imports Dr_Center

''' <summary>
''' Companies, cash boxes, services, workers, users and loans: each list opened from its menu, its
''' editor from the toolbar's add/edit buttons, deletes from the delete button.
''' </summary>
Public Class MainDataTests

    ''' <summary>
    ''' Logs in before the SQL runs. Some tests call it again at the end just to remove rows they
    ''' added to shared tables.
    ''' </summary>
    Private Sub setup(ByVal sql As String)
        Ui.Login()
        Ui.Exec(sql)
    End Sub

    Private Sub open(ByVal item As ToolStripMenuItem)
        ' The menu items belong to MDIParent1, so it is shown before one is clicked.
        F.MDIParent1.Show()
        item.PerformClick()
    End Sub

    ''' <summary>Selects the row whose first cell holds code, and gives its list the focus again.</summary>
    Private Sub pick(ByVal list As Form, ByVal g As DataGridView, ByVal code As Object)
        ' The list is activated first because an editor may have been on top when this is called.
        list.Activate()
        For Each r As DataGridViewRow In g.Rows
            ' Both sides go through CStr, so an Integer code such as 4 matches a cell holding 4 or
            ' "4".
            If CStr(r.Cells(0).Value) = CStr(code) Then
                g.CurrentCell = r.Cells(0)
                Return
            End If
        Next
        ' A missing code fails at the pick instead of at a later assertion.
        Throw New Exception("no row " & CStr(code))
    End Sub

    <Fact>
    Public Sub Company_add_saves_its_discount_flags_balance_and_categories()
        Ui.Run(Sub()
                   setup("delete from company; delete from comp_cat")
                   open(F.MDIParent1.ComanyDataToolStripMenuItem)
                   Ui.Tool(1)
                   F.comp2.TextBox2.Text = "Acme"
                   F.comp2.TextBox3.Text = "10"
                   F.comp2.TextBox4.Text = "500"
                   F.comp2.CheckBox1.Checked = True
                   F.comp2.CheckBox3.Checked = True
                   ' The code cell is left as Nothing, and the saved category is expected to be
                   ' numbered 1.
                   F.comp2.dg1.Rows.Add(Nothing, "VIP", "20")
                   F.comp2.Button2.PerformClick()
                   ' In an empty table the company gets code 1. The checkbox flags land as clinic
                   ' 1 (CheckBox1), skin 0, blood 1 (CheckBox3), and blasma and vacc 0. disc is
                   ' 10, db is 500 and cr is 0.
                   Assert.Equal("1|Acme|10|500|0|1|0|1|0|0", Ui.Scalar("select concat_ws('|', ccode, cname, disc, db, cr, clinic, skin, blood, blasma, vacc) from company"))
                   Assert.Equal("1|1|VIP|20", Ui.Scalar("select concat_ws('|', ccode, cat_code, cat_name, cat_pers) from comp_cat"))
                   Assert.Equal({"Acme"}, Ui.Column(F.comp1.dg2, 1))
                   F.comp1.Close()
               End Sub)
    End Sub

    <Fact>
    Public Sub Company_edit_keeps_its_category_codes_and_numbers_a_new_one()
        Ui.Run(Sub()
                   ' Company 4 has skin set, which the edit form shows through CheckBox2. Its one
                   ' category has code 3.
                   setup("delete from company; delete from comp_cat; insert into company (ccode, cname, disc, skin) values (4, 'Nile', 5, 1); " &
                           "insert into comp_cat (ccode, cat_code, cat_name, cat_pers) values (4, 3, 'Gold', 10)")
                   open(F.MDIParent1.ComanyDataToolStripMenuItem)
                   pick(F.comp1, F.comp1.dg2, 4)
                   Ui.Tool(2)
                   Assert.Equal("Nile", F.comp2.TextBox2.Text)
                   Assert.True(F.comp2.CheckBox2.Checked)
                   Assert.Equal("Gold", CStr(F.comp2.dg1.Rows(0).Cells(1).Value))
                   F.comp2.TextBox2.Text = "Nile Co"
                   F.comp2.dg1.Rows.Add(Nothing, "Staff", "50")
                   F.comp2.Button2.PerformClick()
                   Assert.Equal("Nile Co|5|1", Ui.Scalar("select concat_ws('|', cname, disc, skin) from company where ccode = 4"))
                   ' The existing category keeps code 3, and the added one takes the highest code
                   ' plus one: 3 + 1 = 4.
                   Assert.Equal("3 Gold 10,4 Staff 50", Ui.Scalar("select string_agg(concat_ws(' ', cat_code, cat_name, cat_pers), ',' order by cat_code) from comp_cat where ccode = 4"))
                   Assert.Equal({"Nile Co"}, Ui.Column(F.comp1.dg2, 1))
                   F.comp1.Close()
               End Sub)
    End Sub

    <Fact>
    Public Sub Company_delete_removes_it_with_its_categories_and_is_refused_while_a_visit_uses_it()
        Ui.Run(Sub()
                   ' Any test_data rows for companies 5 and 6 are cleared first. The one row then
                   ' added makes company 6 in use.
                   setup("delete from company; delete from comp_cat; delete from test_data where cocode in (5, 6); " &
                           "insert into company (ccode, cname) values (5, 'Free'), (6, 'Used'); insert into comp_cat (ccode, cat_code, cat_name) values (5, 1, 'A'); " &
                           "insert into test_data (serial, cocode) values (9601, 6)")
                   open(F.MDIParent1.ComanyDataToolStripMenuItem)
                   pick(F.comp1, F.comp1.dg2, 6)
                   Ui.Tool(3)
                   ' Deleting the company in use yields these two messages in this order, and it
                   ' stays listed.
                   Assert.Equal({"هل تريد إلغاء هذه الشركه ؟", "لا يمكن الغاء هذه الشركه ؟"}, Ui.Messages.ToArray())
                   pick(F.comp1, F.comp1.dg2, 5)
                   Ui.Tool(3)
                   Assert.Equal({"6"}, Ui.Column(F.comp1.dg2, 0))
                   ' Only company 5 had a category, so deleting it empties comp_cat.
                   Assert.Equal(0, CInt(Ui.Scalar("select count(*) from comp_cat")))
                   F.comp1.Close()
                   ' Removes the test_data row again so that it does not reach other tests.
                   setup("delete from test_data where serial = 9601")
               End Sub)
    End Sub

    <Fact>
    Public Sub Cash_box_add_and_edit()
        Ui.Run(Sub()
                   ' The insert has no column list, so its values follow the table's column order,
                   ' as the assertion's ccode and cname show.
                   setup("delete from cash1; insert into cash1 values (7, 'Main')")
                   ' 65 zeros followed by four ones make a 69-character string, with only
                   ' positions 66 to 69 set.
                   Module1.xuser_perm = New String("0", 65) & "1111"          ' a cashier with the cash boxes' row only
                   open(F.MDIParent1.CashierDataToolStripMenuItem)
                   Ui.Tool(1)
                   F.cash2.TextBox2.Text = "Second"
                   F.cash2.Button2.PerformClick()
                   pick(F.cash1, F.cash1.dg2, 7)
                   Ui.Tool(2)
                   Assert.Equal("Main", F.cash2.TextBox2.Text)
                   F.cash2.TextBox2.Text = "Front desk"
                   F.cash2.Button2.PerformClick()
                   ' The new box takes 7 + 1 = 8. The edited box keeps code 7 and changes only its
                   ' name.
                   Assert.Equal("7 Front desk,8 Second", Ui.Scalar("select string_agg(ccode || ' ' || cname, ',' order by ccode) from cash1"))
                   Assert.Equal({"Front desk", "Second"}, Ui.Column(F.cash1.dg2, 1))
                   F.cash1.Close()
               End Sub)
    End Sub

    <Fact>
    Public Sub Cash_box_delete_and_its_refusal_while_a_payment_uses_it()
        Ui.Run(Sub()
                   setup("delete from cash1; delete from payment where id = 9701; insert into cash1 values (61, 'Spare'), (62, 'Busy'); insert into payment (id, ccode, aml) values (9701, 62, 50)")
                   open(F.MDIParent1.CashierDataToolStripMenuItem)
                   pick(F.cash1, F.cash1.dg2, 62)
                   Ui.Tool(3)
                   ' Only the last message is checked, which is the refusal for box 62.
                   Assert.Equal("لا يمكن الغاء هذه الخزينه", Ui.Messages.Last())
                   pick(F.cash1, F.cash1.dg2, 61)
                   Ui.Tool(3)
                   Assert.Equal({"62"}, Ui.Column(F.cash1.dg2, 0))
                   F.cash1.Close()
                   setup("delete from payment where id = 9701")
               End Sub)
    End Sub

    <Fact>
    Public Sub Service_add_and_edit()
        Ui.Run(Sub()
                   ' The new service is expected to take code 4 (3 + 1). The edit changes only the
                   ' price of code 3.
                   setup("delete from items; insert into items (code, iname, price) values (3, 'Dressing', 20)")
                   open(F.MDIParent1.بياناتالخدماتوالمستلزماتToolStripMenuItem)
                   Ui.Tool(1)
                   F.items2.TextBox2.Text = "Syringe"
                   F.items2.TextBox3.Text = "2.5"
                   F.items2.Button2.PerformClick()
                   pick(F.items1, F.items1.dg1, 3)
                   Ui.Tool(2)
                   Assert.Equal("20", F.items2.TextBox3.Text)
                   F.items2.TextBox3.Text = "25"
                   F.items2.Button2.PerformClick()
                   Assert.Equal("3 Dressing 25,4 Syringe 2.5", Ui.Scalar("select string_agg(concat_ws(' ', code, iname, price), ',' order by code) from items"))
                   Assert.Equal({"3", "4"}, Ui.Column(F.items1.dg1, 0))
                   F.items1.Close()
               End Sub)
    End Sub

    <Fact>
    Public Sub Service_delete_asks_first()
        Ui.Run(Sub()
                   setup("delete from items; insert into items (code, iname) values (1, 'X-ray'), (2, 'Gauze')")
                   open(F.MDIParent1.بياناتالخدماتوالمستلزماتToolStripMenuItem)
                   pick(F.items1, F.items1.dg1, 1)
                   ' With the reply set to No, the delete must leave both rows in place.
                   Ui.Reply = DialogResult.No
                   Ui.Tool(3)
                   Assert.Equal({"1", "2"}, Ui.Column(F.items1.dg1, 0))
                   Ui.Reply = DialogResult.Yes
                   ' The row is picked again, which also reactivates the list, before the
                   ' confirmed delete.
                   pick(F.items1, F.items1.dg1, 1)
                   Ui.Tool(3)
                   Assert.Equal({"2"}, Ui.Column(F.items1.dg1, 0))
                   Assert.Equal(1, CInt(Ui.Scalar("select count(*) from items")))
                   F.items1.Close()
               End Sub)
    End Sub

    <Fact>
    Public Sub Worker_add_edit_and_delete()
        Ui.Run(Sub()
                   ' Values are positional, matching wcode, wname and salary in the later
                   ' assertion.
                   setup("delete from worcker; insert into worcker values (2, 'Sami', 1000)")
                   open(F.MDIParent1.بياناتالعاملينToolStripMenuItem)
                   Ui.Tool(1)
                   F.work2.TextBox2.Text = "Hoda"
                   F.work2.TextBox3.Text = "1500"
                   F.work2.Button2.PerformClick()
                   pick(F.work1, F.work1.dg1, 2)
                   Ui.Tool(2)
                   Assert.Equal("Sami", F.work2.TextBox2.Text)
                   F.work2.TextBox3.Text = "1200"
                   F.work2.Button2.PerformClick()
                   ' The new worker takes code 3 (2 + 1). The edit changes only the salary of code
                   ' 2.
                   Assert.Equal("2 Sami 1200,3 Hoda 1500", Ui.Scalar("select string_agg(concat_ws(' ', wcode, wname, salary), ',' order by wcode) from worcker"))
                   pick(F.work1, F.work1.dg1, 2)
                   Ui.Tool(3)
                   Assert.Equal({"3"}, Ui.Column(F.work1.dg1, 0))
                   F.work1.Close()
               End Sub)
    End Sub

    <Fact>
    Public Sub User_add_with_permissions_then_edit()
        Ui.Run(Sub()
                   setup("delete from users; insert into users (code, name, pass, perm) values (1, 'admin', 'a1', '11111')")
                   open(F.MDIParent1.UsersToolStripMenuItem)
                   Ui.Tool(1)
                   F.user2.TextBox1.Text = "clerk"
                   F.user2.TextBox2.Text = "c2"
                   ' Permission row r and column c map to character 5r + c (counting from 1) of
                   ' perm. Row 0, column 1 is character 1, and row 1, column 3 is character 8.
                   F.user2.dg2.Rows(0).Cells(1).Value = True     ' patients: run
                   F.user2.dg2.Rows(1).Cells(3).Value = True     ' users: edit
                   F.user2.Button2.PerformClick()
                   ' 25 rows of five characters give 125 in all: "10000", "00100", then 115 zeros.
                   Assert.Equal("2|clerk|c2|" & "10000" & "00100" & New String("0"c, 115), Ui.Scalar("select concat_ws('|', code, name, pass, perm) from users where code = 2"))
                   pick(F.user1, F.user1.dg2, 2)
                   Ui.Tool(2)
                   Assert.Equal(True, F.user2.dg2.Rows(1).Cells(3).Value)
                   ' The editor rebuilds its checkboxes from perm: character 8 set, character 6
                   ' clear.
                   Assert.Equal(False, F.user2.dg2.Rows(1).Cells(1).Value)
                   F.user2.TextBox1.Text = "cashier"
                   F.user2.dg2.Rows(0).Cells(1).Value = False
                   F.user2.Button2.PerformClick()
                   ' Clearing row 0, column 1 turns character 1 into 0. The first ten characters
                   ' become "00000" and "00100".
                   Assert.Equal("cashier|" & "00000" & "00100", Ui.Scalar("select name || '|' || left(perm, 10) from users where code = 2"))
                   F.user1.Close()
               End Sub)
    End Sub

    <Fact>
    Public Sub User_form_in_English_names_each_right_once()
        Ui.Run(Sub()
                   setup("delete from users")
                   ' Finally restores 1 even when an assertion fails, so later tests keep the
                   ' start's setting.
                   Module1.xar_en = 0                                           ' English; the start sets 1
                   Try
                       open(F.MDIParent1.UsersToolStripMenuItem)
                       Ui.Tool(1)
                       Assert.Equal("Add New User", F.user2.Text)
                       ' Column 0 holds 25 different names, one for each five-character group of
                       ' perm.
                       Assert.Equal(25, Ui.Column(F.user2.dg2, 0).Distinct().Count())
                       F.user2.Close()
                       F.user1.Close()
                   Finally
                       Module1.xar_en = 1
                   End Try
               End Sub)
    End Sub

    <Fact>
    Public Sub User_refused_a_password_another_user_has_then_deleted()
        Ui.Run(Sub()
                   ' Both users start with an empty perm string.
                   setup("delete from users; insert into users (code, name, pass, perm) values (1, 'admin', 'a1', ''), (2, 'nurse', 'n2', '')")
                   open(F.MDIParent1.UsersToolStripMenuItem)
                   pick(F.user1, F.user1.dg2, 2)
                   Ui.Tool(2)
                   F.user2.TextBox2.Text = "a1"
                   F.user2.Button2.PerformClick()
                   Assert.Equal("كلمة السر مكررة", Ui.Messages.Last())
                   ' The refused save leaves the stored password unchanged.
                   Assert.Equal("n2", Ui.Scalar("select pass from users where code = 2"))
                   F.user2.Close()
                   pick(F.user1, F.user1.dg2, 2)
                   Ui.Tool(3)
                   Assert.Equal({"1"}, Ui.Column(F.user1.dg2, 0))
                   F.user1.Close()
               End Sub)
    End Sub

    <Fact>
    Public Sub Loan_add_edit_and_delete_for_the_chosen_doctor()
        Ui.Run(Sub()
                   setup("delete from loan; delete from dr_data; insert into dr_data (drcode, drname) values (1, 'Dr A'), (2, 'Dr B'); " &
                           "insert into loan (lo_id, drcode, aml, ldate) values (5, 1, 100, '2024-01-02')")
                   open(F.MDIParent1.بياناتالسلفToolStripMenuItem)
                   ' The loan is added for doctor 2, the row picked in Dg1.
                   pick(F.loan1, F.loan1.Dg1, 2)
                   Ui.Tool(1)
                   F.loan2.D1.Value = New Date(2024, 3, 4)
                   F.loan2.TextBox1.Text = "300"
                   F.loan2.TextBox2.Text = "rent"
                   F.loan2.Button2.PerformClick()
                   ' lo_id is numbered across all doctors (5 + 1 = 6), drcode comes from the
                   ' picked doctor, and the date is stored at midnight.
                   Assert.Equal("6|2|300|2024-03-04 00:00:00|rent", Ui.Scalar("select concat_ws('|', lo_id, drcode, aml, ldate, note) from loan where drcode = 2"))
                   ' Dg2 lists only doctor 2's loans, with dates formatted yyyy/MM/dd.
                   Assert.Equal({"2024/03/04"}, Ui.Column(F.loan1.Dg2, 0))
                   pick(F.loan1, F.loan1.Dg1, 2)
                   ' Dg2's row 0 is made current so that the edit and the later delete act on loan
                   ' 6.
                   F.loan1.Dg2.CurrentCell = F.loan1.Dg2.Rows(0).Cells(0)
                   Ui.Tool(2)
                   Assert.Equal("rent", F.loan2.TextBox2.Text)
                   F.loan2.TextBox1.Text = "350"
                   F.loan2.Button2.PerformClick()
                   Assert.Equal(350.0, CDbl(Ui.Scalar("select aml from loan where lo_id = 6")))
                   F.loan1.Dg2.CurrentCell = F.loan1.Dg2.Rows(0).Cells(0)
                   Ui.Tool(3)
                   Assert.Equal(0, F.loan1.Dg2.RowCount)
                   ' Deleting loan 6 leaves doctor 1's loan 5 untouched.
                   Assert.Equal("5", CStr(Ui.Scalar("select string_agg(lo_id::text, ',') from loan")))
                   F.loan1.Close()
               End Sub)
    End Sub

    <Fact>
    Public Sub Loans_follow_the_doctor_picked_after_a_search()
        Ui.Run(Sub()
                   ' Three people with one loan each for the first two. Only the first two names
                   ' contain "Dr".
                   setup("delete from loan; delete from dr_data; insert into dr_data (drcode, drname) values (1, 'Dr A'), (2, 'Dr B'), (3, 'Nurse C'); " &
                           "insert into loan (lo_id, drcode, aml, ldate) values (5, 1, 100, '2024-01-02'), (6, 2, 200, '2024-02-03')")
                   open(F.MDIParent1.بياناتالسلفToolStripMenuItem)
                   pick(F.loan1, F.loan1.Dg1, 2)
                   Assert.Equal({"2024/02/03"}, Ui.Column(F.loan1.Dg2, 0))
                   F.loan1.TextBox1.Text = "Dr"
                   ' After text is typed into TextBox1, picking doctor 1 must switch Dg2 to doctor
                   ' 1's loan.
                   pick(F.loan1, F.loan1.Dg1, 1)
                   Assert.Equal({"2024/01/02"}, Ui.Column(F.loan1.Dg2, 0))
                   F.loan1.Close()
               End Sub)
    End Sub
End Class
