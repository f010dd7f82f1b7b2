' Loads the reservation form: it builds the grids and bound tables, fills the doctor, gender,
' department, company, category and cash lists from the database through ADODB recordsets, and
' lays out one button per department. It reads the default cash code from a local file and the
' default price from the basic settings row, then runs calc_pat_per. The shared flag xnew picks
' the path: a new reservation gets the next serial, while an edit loads the record keyed by xser
' and ycash with its payments and service lines, then reruns calc_tot and calc_pat_per. Lists are
' filled before values are assigned, so the combos can match the loaded texts and codes.
Imports ADODB
Imports VB6 = Microsoft.VisualBasic.Compatibility.VB6
Partial Public Class reserv2
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Order matters here: table1 gets its columns before Dg3 is bound, and Dg3 is styled only
    ''' after binding, because its Columns indexes exist only once the data source supplies them.
    ''' </summary>
    Private Sub reserv2_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        xv = 0
        ' xpat_per starts at 100 and xv at 0 on every load, before calc_pat_per runs further down.
        xpat_per = 100


        ' Six string columns: code, name, price, quantity, total and a row index; the index column
        ' is hidden below and only the quantity column is editable. Adding a column name that
        ' already exists throws, so this runs once per table1.
        table1.Columns.Add("كود", GetType(String))
        table1.Columns.Add("الاسم", GetType(String))
        table1.Columns.Add("السعر", GetType(String))
        table1.Columns.Add("الكميه", GetType(String))
        table1.Columns.Add("الاجمالي", GetType(String))
        table1.Columns.Add("index", GetType(String))

        ' Panel1 holds the department buttons created further down.
        Panel1.Location = New Point(9, 76)

        ' For an existing reservation, a user without permission 13 gets every data field, the
        ' status and type options, the cash list and Button3 disabled; Button8 then follows
        ' permission 121.
        If xnew = False Then
            If xalow(xuser_perm, 13) = False Then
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
                If xalow(xuser_perm, 121) Then
                    Button8.Enabled = True
                Else
                    Button8.Enabled = False
                End If

            End If

        End If

        ' Button9 shows the chosen clinic name; it is hidden when pub_xlist_b is 1.
        If pub_xlist_b = 1 Then
            Button9.Visible = False
        Else
            Button9.Visible = True
        End If

        ' Button8 follows permission 121 for any edit, whether or not permission 13 was granted.
        If xnew = False Then
            If xalow(xuser_perm, 121) Then
                Button8.Enabled = True
            Else
                Button8.Enabled = False
            End If
        End If

        Dg3.DataSource = table1


        ' ComboBox7 shows the name column and returns the code column as its SelectedValue.
        table2.Columns.Add("code", GetType(String))
        table2.Columns.Add("name", GetType(String))

        ComboBox7.DataSource = table2
        ComboBox7.DisplayMember = "name"
        ComboBox7.ValueMember = "code"

        ' When xar_en is 1, Arabic captions replace the designer texts; the title depends on xnew,
        ' add versus edit.
        If xar_en = 1 Then
            Me.Text = IIf(xnew = True, "اضافة حجز", "تعديل حجز")
            Label25.Text = "التاريخ"
            Label2.Text = "كود"
            Label1.Text = "الاسم"
            Label14.Text = "العنوان"
            Label29.Text = "الطبيب"
            Label9.Text = "العنوان"
            Label9.Text = "النوع"
            Label7.Text = "تليفون"
            Label4.Text = "محمول1"
            Label5.Text = "محمول2"
            Label6.Text = "تاريخ الميلاد"
            Label8.Text = "السن"
            Label12.Text = "س"
            Label13.Text = "ش"
            Label10.Text = "الشركة"
            Label11.Text = "درجه العميل"
            Label3.Text = "تاريخ الحجز"
            Label15.Text = "السعر"
            Label20.Text = "خصم %"
            Label19.Text = "خصم"
            Label22.Text = "الصافي"
            Label16.Text = "ن المريض"
            Label17.Text = "ن الشركة"
            Label21.Text = "المسدد"
            Label18.Text = "الخزينة"
            Label24.Text = "إجمالي المسدد"
            Label23.Text = "مسلسل"
            Label26.Text = "النـــــوع"
            Label27.Text = "م يومي"
            Label28.Text = "رقم السرير"
            Button1.Text = "سداد"
            Button3.Text = "حفظ"
            Button4.Text = "اغلاق"
            Button2.Text = "'طباعه"
            RadioButton1.Text = "حجــــز"
            RadioButton2.Text = "تأكيد الحجز"
            RadioButton3.Text = "إلغــاء الحجــز"
            CheckBox1.Text = "مريض جديد"
        End If

        ' dg1 and DG5 share one layout: a narrow editable code column, a 250-wide read-only name
        ' column and a hidden third column.
        dg1.ColumnCount = 3
        dg1.DefaultCellStyle.BackColor = Color.White

        dg1.Columns(0).DefaultCellStyle.Font = New Font("tahoma", 8, FontStyle.Bold)
        dg1.Columns(1).DefaultCellStyle.Font = New Font("tahoma", 8, FontStyle.Bold)
        dg1.ColumnHeadersDefaultCellStyle.Font = New Font("tahoma", 8, FontStyle.Bold)
        dg1.ColumnHeadersDefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
        dg1.Columns(0).Width = dg1.Columns(0).MinimumWidth
        dg1.Columns(1).Width = 250
        dg1.Columns(2).Visible = False
        dg1.Columns(0).HeaderText = "Code"
        dg1.Columns(1).HeaderText = "Name"
        dg1.Columns(0).ReadOnly = False
        dg1.Columns(1).ReadOnly = True

        DG5.ColumnCount = 3

        DG5.DefaultCellStyle.BackColor = Color.White

        DG5.Columns(0).DefaultCellStyle.Font = New Font("tahoma", 8, FontStyle.Bold)
        DG5.Columns(1).DefaultCellStyle.Font = New Font("tahoma", 8, FontStyle.Bold)
        DG5.ColumnHeadersDefaultCellStyle.Font = New Font("tahoma", 9, FontStyle.Bold)
        DG5.ColumnHeadersDefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
        DG5.Columns(0).Width = DG5.Columns(0).MinimumWidth
        DG5.Columns(1).Width = 250
        DG5.Columns(2).Visible = False
        DG5.Columns(0).HeaderText = "Code"
        DG5.Columns(1).HeaderText = "Name"
        DG5.Columns(0).ReadOnly = False
        DG5.Columns(1).ReadOnly = True
        ' d1: the patients of the name search (code, name).
        d1.ColumnCount = 2
        d1.Columns(0).Width = d1.Columns(0).MinimumWidth
        d1.Columns(1).Width = 250

        ' Dg3 widths and read-only flags follow table1's column order, so quantity (index 3) is
        ' the only column a user can edit and the index column (5) stays hidden.
        Dg3.DefaultCellStyle.BackColor = Color.White
        Dg3.Columns(0).DefaultCellStyle.Font = New Font("tahoma", 8, FontStyle.Bold)
        Dg3.Columns(1).DefaultCellStyle.Font = New Font("tahoma", 8, FontStyle.Bold)
        Dg3.Columns(2).DefaultCellStyle.Font = New Font("tahoma", 8, FontStyle.Bold)
        Dg3.Columns(3).DefaultCellStyle.Font = New Font("tahoma", 8, FontStyle.Bold)
        Dg3.Columns(4).DefaultCellStyle.Font = New Font("tahoma", 8, FontStyle.Bold)
        Dg3.ColumnHeadersDefaultCellStyle.Font = New Font("tahoma", 8, FontStyle.Bold)
        Dg3.ColumnHeadersDefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
        Dg3.Columns(0).Width = 70
        Dg3.Columns(1).Width = 150
        Dg3.Columns(2).Width = 50
        Dg3.Columns(3).Width = 50
        Dg3.Columns(4).Width = 50
        Dg3.Columns(0).ReadOnly = True
        Dg3.Columns(1).ReadOnly = True
        Dg3.Columns(2).ReadOnly = True
        Dg3.Columns(3).ReadOnly = False
        Dg3.Columns(4).ReadOnly = True
        Dg3.Columns(5).Visible = False

        ' The recordsets are recreated here; r2 is reused for each lookup below, so each Open must
        ' be matched by a Close before the next.
        r1 = New ADODB.Recordset
        r2 = New ADODB.Recordset
        r4 = New Recordset

        r5.Open("select * from dr_data", db)

        ComboBox6.Items.Clear()

        Dim i As Integer = 0

        ' Each doctor is added at position i and SetItemData ties that position to drcode, so
        ' GetItemData on the selected index returns the doctor's code. A null name is replaced by
        ' a space before Trim so an item is still added and positions stay aligned with codes.
        While r5.EOF = False

            ComboBox6.Items.Add(Trim(IIf(IsDBNull(r5.Fields("drname").Value), " ", r5.Fields("drname").Value)))
            VB6.SetItemData(ComboBox6, i, r5.Fields("drcode").Value)
            i = i + 1

            r5.MoveNext()

        End While

        r5.Close()

        ' The list starts with no doctor chosen; the same reset follows each combo fill.
        ComboBox6.Text = ""
        ComboBox6.SelectedItem = -1

        r2.Open("select * from gender", db)

        ComboBox1.Items.Clear()

        ' i restarts at 0 for each combo because item data is stored by position within that
        ' combo.
        i = 0

        While r2.EOF = False

            ComboBox1.Items.Add(Trim(IIf(IsDBNull(r2.Fields("gname").Value), " ", r2.Fields("gname").Value)))
            VB6.SetItemData(ComboBox1, i, r2.Fields("gcode").Value)
            i = i + 1

            r2.MoveNext()

        End While

        r2.Close()

        ComboBox1.Text = ""
        ComboBox1.SelectedItem = -1

        ' With pub_xlis_srt_show at 1 every department is listed in table order; otherwise only
        ' departments whose show flag is 1 or null (ISNULL treats null as shown), ordered by sort.
        If pub_xlis_srt_show = 1 Then
            r2.Open("select * from deprat ", db)
        Else
            r2.Open("select * from deprat where isnull(show,1) = 1 order by sort", db)
        End If


        Dim xfont As New Font("calibri", 12, FontStyle.Bold)

        i = 0

        ' x and y are the button's top-left position, starting at (1,1); o is used only in the
        ' button name.
        Dim x, y As Long : x = 1 : y = 1 : Dim o As Long : o = 1

        Dim xbtn As Button
        Dim count As Integer = 0
        While r2.EOF = False

            xbtn = New Button()

            With xbtn

                .Size = New Size(200, 29)
                .Name = "button" & Trim(Str(o))
                .Location = New Size(x, y)
                .Text = r2.Fields("name").Value
                .Tag = r2.Fields("code").Value
                .RightToLeft = Windows.Forms.RightToLeft.Yes
                .ForeColor = Color.Red

            End With

            ' All department buttons share one click handler; each keeps its department code in
            ' Tag and its name as text.
            AddHandler xbtn.Click, AddressOf Me.xbutton_click
            Panel1.Controls.Add(xbtn)
            xbtn.Font = xfont
            ' Three buttons per row, 200 wide, rows 31 apart (29 high plus 2). Trace: the first
            ' button sits at x 1, then x becomes 201, then 401; after the third, x returns to 1
            ' and y goes from 1 to 32.
            count = count + 1
            If count = 1 Then
                x = x + 200
            ElseIf count = 2 Then
                x = x + 200
            ElseIf count = 3 Then
                x = 1
                count = 0
                y = y + 31
            End If

            r2.MoveNext()

        End While

        r2.Close()

        '*****************************
        '*****************************

        r2.Open("select * from company ", db)

        ' Companies fill ComboBox4 the same way, with ccode as item data.
        ComboBox4.Items.Clear()

        i = 0

        While r2.EOF = False

            ComboBox4.Items.Add(Trim(IIf(IsDBNull(r2.Fields("cname").Value), " ", r2.Fields("cname").Value)))
            VB6.SetItemData(ComboBox4, i, r2.Fields("ccode").Value)
            i = i + 1

            r2.MoveNext()

        End While

        r2.Close()

        ComboBox4.Text = ""
        ComboBox4.SelectedItem = -1

        ' ComboBox5 always takes the filtered, sorted department list, whatever pub_xlis_srt_show
        ' says.
        r2.Open("select * from deprat where isnull(show,1) = 1 order by sort", db)

        ComboBox5.Items.Clear()

        i = 0

        While r2.EOF = False

            ComboBox5.Items.Add(Trim(IIf(IsDBNull(r2.Fields("name").Value), " ", r2.Fields("name").Value)))
            VB6.SetItemData(ComboBox5, i, r2.Fields("code").Value)
            i = i + 1

            r2.MoveNext()

        End While

        r2.Close()

        ComboBox5.Text = ""
        ComboBox5.SelectedItem = -1

        ' The category list is keyed by the selected company's code, or 0 with no selection;
        ' ComboBox4 was just cleared, so this normally loads the categories stored under code 0.
        ' xcode is a Short, so a company code above 32767 would overflow here.
        Dim xcode As Short : xcode = 0
        If ComboBox4.SelectedIndex = -1 Then
            xcode = 0
        Else
            xcode = VB6.GetItemData(ComboBox4, ComboBox4.SelectedIndex)
        End If

        r2.Open("select * from comp_cat where ccode =" & xcode, db)

        ComboBox2.Items.Clear()

        i = 0

        While r2.EOF = False

            ComboBox2.Items.Add(Trim(IIf(IsDBNull(r2.Fields("cat_name").Value), " ", r2.Fields("cat_name").Value)))
            VB6.SetItemData(ComboBox2, i, r2.Fields("cat_code").Value)
            i = i + 1

            r2.MoveNext()

        End While

        r2.Close()

        ComboBox4.Text = ""
        ComboBox4.SelectedItem = -1

        ' The cash list is bound through a DataTable instead of item data, so
        ' ComboBox3.SelectedValue can be set directly to a cash code.
        Dim t As New DataTable


        t.Columns.Add("code", GetType(Integer))
        t.Columns.Add("name", GetType(String))

        r2.Open("select * from cash1 ", db)

        ComboBox3.Items.Clear()

        i = 0

        While r2.EOF = False

            t.Rows.Add(r2.Fields("ccode").Value, r2.Fields("cname").Value)

            r2.MoveNext()

        End While

        r2.Close()

        ComboBox3.Text = ""
        ComboBox3.SelectedItem = -1

        ComboBox3.DataSource = t
        ComboBox3.DisplayMember = "name"
        ComboBox3.ValueMember = "code"

        ' The default cash code is record 1 of cash_def.stk in the program folder, a random-access
        ' file whose record length is the size of cash_t. Any read error leaves 0, and that code
        ' becomes the selected cash box.
        Dim xcash As New cash_t
        Dim ff As Integer = FreeFile()
        FileOpen(ff, My.Application.Info.DirectoryPath & "\cash_def.stk", OpenMode.Random, , , Len(xcash))
        Try
            FileGet(ff, xcash, 1)
        Catch ex As Exception
            xcash.xcash = 0
        End Try
        FileClose(ff)
        ComboBox3.SelectedValue = xcash.xcash

        ' Only the first row of the settings query is read: prs is the default price and d_ser_w
        ' sets xres_way, both 0 when null.
        r2.Open("SELECT  basic.*,cash1.cname  FROM basic LEFT OUTER JOIN cash1 ON basic.cash = cash1.ccode", db)

        xprs = IIf(IsDBNull(r2.Fields("prs").Value), 0, r2.Fields("prs").Value)
        xres_way = IIf(IsDBNull(r2.Fields("d_ser_w").Value), 0, r2.Fields("d_ser_w").Value)

        r2.Close()

        ' Price and net start equal to the default price; an edit overwrites both from the stored
        ' record.
        TextBox9.Text = xprs
        TextBox16.Text = xprs

        Call calc_pat_per()

        ' The mask accepts four digits, two and two, and validation converts the text to a
        ' DateTime.
        MaskedTextBox1.Mask = "0000/00/00"
        MaskedTextBox1.ValidatingType = GetType(DateTime)

        ' A new reservation gets max(serial) + 1; a null max on an empty table counts as 0, so the
        ' first serial is 1, and a maximum of 57 gives 58.
        If xnew = True Then

            r2.Open("select max(serial) as ls from test_data", db)

            If r2.RecordCount = 0 Then
                TextBox15.Text = 1
            Else
                TextBox15.Text = IIf(IsDBNull(r2.Fields("ls").Value), 0, r2.Fields("ls").Value) + 1
            End If

            r2.Close()

            ' The department comes from xdep; with no department, Button9 prompts the user to
            ' choose a clinic.
            ComboBox5.Text = xdep
            Button9.Text = IIf(xdep = "", "اختار العياده", xdep)

            xd_Ser = 0
        Else
            ' The record is found by both its serial xser and its cash code ycash; the joins add
            ' the doctor, cash box and department names. Both values are placed straight into the
            ' SQL text, so they must be numeric.
            r4.Open("select test_data.*, dr_data.drname ,cash1.cname,deprat.name as dname from  test_data LEFT OUTER JOIN dr_data ON test_data.drcode = dr_data.drcode LEFT OUTER JOIN deprat ON test_data.r_type = deprat.code LEFT OUTER JOIN cash1 ON test_data.csh_code = cash1.ccode where serial = " & xser & " and csh_code = " & ycash, db)

            If r4.RecordCount > 0 Then
                TextBox15.Text = r4.Fields("serial").Value
                TextBox1.Text = r4.Fields("pcode").Value
                d2.Value = r4.Fields("date").Value
                ' The patient code is in TextBox1 and xty is reset before sear1 runs.
                xty = 0
                sear1()

                ComboBox5.Text = IIf(IsDBNull(r4.Fields("dname").Value), "", r4.Fields("dname").Value)
                Button9.Text = IIf(IsDBNull(r4.Fields("dname").Value), "", r4.Fields("dname").Value)
                d3.Value = r4.Fields("rdate").Value
                TextBox9.Text = r4.Fields("price").Value
                TextBox27.Text = IIf(IsDBNull(r4.Fields("qtyn").Value), "1", r4.Fields("qtyn").Value)
                ' The printed price falls back to the stored price when prt_prs is null.
                TextBox28.Text = IIf(IsDBNull(r4.Fields("prt_prs").Value), r4.Fields("price").Value, r4.Fields("prt_prs").Value)
                ' The net is the price less the stored discount %, which TextBox13 may already hold.
                TextBox16.Text = r4.Fields("price").Value - r4.Fields("price").Value * r4.Fields("disc").Value / 100
                TextBox13.Text = r4.Fields("disc").Value
                TextBox10.Text = r4.Fields("pat_p").Value
                TextBox11.Text = r4.Fields("com_p").Value
                TextBox14.Text = r4.Fields("payed").Value
                ' This payed value is replaced further down by the patient share minus the summed
                ' payments.
                TextBox25.Text = r4.Fields("payed").Value
                ' A null or 0 new_rep selects RadioButton8, any other value RadioButton7; in_out
                ' below follows the same rule for RadioButton10 and RadioButton9.
                If IIf(IsDBNull(r4.Fields("new_rep").Value), 0, r4.Fields("new_rep").Value) = 0 Then
                    RadioButton8.Checked = True
                Else
                    RadioButton7.Checked = True
                End If

                If IIf(IsDBNull(r4.Fields("in_out").Value), 0, r4.Fields("in_out").Value) = 0 Then
                    RadioButton10.Checked = True
                Else
                    RadioButton9.Checked = True
                End If

                TextBox19.Text = IIf(IsDBNull(r4.Fields("bed_no").Value), "", r4.Fields("bed_no").Value)
                CheckBox2.Checked = IIf(IsDBNull(r4.Fields("pat_lev").Value), 0, r4.Fields("pat_lev").Value)
                ComboBox6.Text = IIf(IsDBNull(r4.Fields("drname").Value), "", r4.Fields("drname").Value)

                ' stat 0, 1 and 2 select reservation, confirmation and cancellation; any other
                ' value leaves all three unchecked.
                If r4.Fields("stat").Value = 0 Then
                    RadioButton1.Checked = True
                ElseIf r4.Fields("stat").Value = 1 Then
                    RadioButton2.Checked = True
                ElseIf r4.Fields("stat").Value = 2 Then
                    RadioButton3.Checked = True
                End If

                xd_Ser = IIf(IsDBNull(r4.Fields("d_ser").Value), 0, r4.Fields("d_ser").Value)
                TextBox18.Text = IIf(IsDBNull(r4.Fields("d_ser").Value), 0, r4.Fields("d_ser").Value)
                ' The record's cash code overrides the default cash box read from the file.
                ComboBox3.SelectedValue = IIf(IsDBNull(r4.Fields("csh_code").Value), 0, r4.Fields("csh_code").Value)
                yid = IIf(IsDBNull(r4.Fields("pay_id").Value), 0, r4.Fields("pay_id").Value)

            End If

            r4.Close()

            ' The amount paid comes from the payment rows, not the payed field, less the refund row,
            ' whose id a cancellation's save updates. The remaining amount is the patient share
            ' minus that sum. For example, a share of 150 with 100 paid shows 50.00.
            r4.Open("select sum(case when type = 1 then 0 else aml end) as xtot, max(case when type = 1 then id end) as xcan from payment where  an_serial = " & xser, db)

            TextBox17.Text = Format(IIf(IsDBNull(r4.Fields("xtot").Value), 0, r4.Fields("xtot").Value), "0.00")
            xcan_id = IIf(IsDBNull(r4.Fields("xcan").Value), 0, r4.Fields("xcan").Value)
            TextBox25.Text = Format(Val(TextBox10.Text) - IIf(IsDBNull(r4.Fields("xtot").Value), 0, r4.Fields("xtot").Value), "0.00")
            ' In edit mode the paid amount cannot be typed, since payments are taken from the
            ' payment rows.
            TextBox14.Enabled = False
            r4.Close()

            ' Service lines are rebuilt from srv_data, with item names joined in. The total is
            ' quantity times price to two decimals, so 2 at 37.5 gives 75.00; the index column
            ' numbers a row from the grid's row count at the time it is added.
            r4.Open("select srv_data.*,items.iname  from  srv_data LEFT OUTER JOIN items ON srv_data.icode = items.code where serial = " & xser, db)

            table1.Clear()

            While r4.EOF = False
                Dim dr As DataRow = table1.NewRow

                dr(0) = r4.Fields("icode").Value
                dr(1) = r4.Fields("iname").Value
                dr(2) = r4.Fields("price").Value
                dr(3) = r4.Fields("quan").Value
                dr(4) = Format(r4.Fields("quan").Value * r4.Fields("price").Value, "0.00")
                dr(5) = Dg3.Rows.Count + 1
                table1.Rows.Add(dr)

                r4.MoveNext()

            End While

            r4.Close()

            ' Totals and the patient share are recomputed only after the service lines are in
            ' table1.
            calc_tot()
            calc_pat_per()

        End If

        ' Button8 is shown when pub_xr_prn is 1; otherwise its visibility is left as the designer
        ' set it.
        If pub_xr_prn = 1 Then
            Button8.Visible = True
        End If

        ' Runs last, once every combo list and loaded value is in place.
        put_combo_data()

   End Sub

End Class
