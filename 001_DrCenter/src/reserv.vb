' A Windows Forms dialog that creates or edits one reservation in test_data, together with the
' patient row and its payment rows, through ADODB recordsets on the shared connection db. Load
' fills the lookup combo boxes, keeping each display name as item text and its code as item data.
' It then either previews the next serial (xnew) or loads reservation xser and its payment totals.
' Typing a name lists matches in grid d1, and picking one, or validating a code or name, runs
' sear1 to fill the patient fields. Price, discount and company category feed calc_pat_per, which
' splits the net between patient and company. Button3 runs save_res, which calls save_pat and then
' writes test_data and payment, refreshes reser1 and closes the form.
Imports ADODB
Imports VB6 = Microsoft.VisualBasic.Compatibility.VB6
Public Class reserv
    ''' <summary>
    ''' r1 serves the name search, r3 the lookup in sear1 and r4 the reservation and payment totals
    ''' in Load, while r2 is shared by most other queries. Each recordset is opened and closed
    ''' inside one method, because opening an already open Recordset fails.
    ''' </summary>
    Dim r1, r2, r3, r4 As New ADODB.Recordset
    ''' <summary>
    ''' Default price read from basic at load and again by RadioButton6.
    ''' </summary>
    Dim xprs As Single
    ''' <summary>
    ''' While 1, TextBox2_TextChanged skips the live search, so a name written by code does not
    ''' reopen the suggestion grid.
    ''' </summary>
    Dim xv As Short
    ''' <summary>
    ''' Chooses how sear1 finds the patient: 0 matches pcode against TextBox1, 1 matches the exact
    ''' name in TextBox2.
    ''' </summary>
    Dim xty As Short
    ''' <summary>
    ''' Patient percentage of the net. It is 100 unless the selected company and category pair
    ''' supplies cat_pers, and calc_pat_per multiplies the net by it.
    ''' </summary>
    Dim xpat_per As Single
    ''' <summary>
    ''' Id of the payment row linked to this reservation through pay_id, 0 when there is none.
    ''' </summary>
    Dim yid As Short
    ''' <summary>
    ''' Id of this serial's type 1 payment row, 0 until one exists; a cancellation save inserts or
    ''' updates it.
    ''' </summary>
    Dim xcan_id As Short
    ''' <summary>
    ''' Read by Load and save_res: True inserts a new reservation, False edits the row whose serial
    ''' is xser.
    ''' </summary>
    Public xnew As Boolean
    Public xser As Integer
    ''' <summary>
    ''' Makes the window move to (300, 0) only on its first activation, so later activations leave
    ''' it where the user put it.
    ''' </summary>
    Dim xopen As Integer
    Private Sub reserv_Activated(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Activated
        If xopen = 0 Then
            Me.Location = New Point(300, 0)
            xopen = 1
        End If
        xfrm = 0
    End Sub

    Private Sub reserv_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        ' FormClosed fires on every close, whether from Button4, after a save or from the window's
        ' close box, so reser1 is re-enabled in each case.
        reser1.Enabled = True
    End Sub

    Private Sub reserv_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown

    End Sub

    Private Sub reserv_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        xv = 0
        xpat_per = 100
        ' When xar_en is 1, the designer captions are replaced with Arabic text; otherwise they
        ' stay as designed.
        If xar_en = 1 Then
            Me.Text = "حجوزات"
            Label25.Text = "التاريخ"
            Label2.Text = "كود"
            Label1.Text = "الاسم"
            Label14.Text = "العنوان"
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
            Label16.Text = "س المريض"
            Label17.Text = "س الشركة"
            Label21.Text = "المسدد"
            Label18.Text = "الخزينة"
            Label24.Text = "إ المسدد"
            Label23.Text = "مسلسل"
            Label26.Text = "النـــــوع"
            Button1.Text = "سداد"
            Button3.Text = "حفظ"
            Button4.Text = "اغلاق"
            RadioButton1.Text = "حجــــز"
            RadioButton2.Text = "تأكيد الحجز"
            RadioButton3.Text = "إلغــاء الحجــز"
        End If
        ' Column 0 holds pcode at minimum width and column 1 the name. The selection handlers read
        ' both cells.
        d1.ColumnCount = 3
        d1.DefaultCellStyle.BackColor = Color.White
        d1.Columns(0).DefaultCellStyle.Font = New Font("tahoma", 8, FontStyle.Bold)
        d1.Columns(1).DefaultCellStyle.Font = New Font("tahoma", 8, FontStyle.Bold)
        'Set the column header style.
        d1.ColumnHeadersDefaultCellStyle.Font = New Font("tahoma", 8, FontStyle.Bold)
        d1.ColumnHeadersDefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
        d1.Columns(0).Width = d1.Columns(0).MinimumWidth
        d1.Columns(1).Width = 250
        d1.Columns(2).Visible = False
        d1.Columns(0).HeaderText = "Code"
        d1.Columns(1).HeaderText = "Name"
        d1.Columns(0).ReadOnly = False
        d1.Columns(1).ReadOnly = True
        r1 = New ADODB.Recordset
        r2 = New ADODB.Recordset

        r4 = New ADODB.Recordset
        ' Each lookup loop adds the name at index j and stores the code as item data at the same
        ' index, so GetItemData on SelectedIndex later returns the code. A null name becomes an
        ' empty item, which keeps indexes and codes aligned.
        r2.Open("select * from gender", db)
        ComboBox1.Items.Clear()
        Dim j As Integer
        j = 0
        Do While Not r2.EOF
            ComboBox1.Items.Add(Trim(IIf(IsDBNull(r2.Fields("gname").Value), " ", r2.Fields("gname").Value)))
            VB6.SetItemData(ComboBox1, j, r2.Fields("gcode").Value)
            j = j + 1
            r2.MoveNext()
        Loop
        r2.Close()
        ComboBox1.Text = ""
        ComboBox1.SelectedItem = -1
        r2.Open("select * from company ", db)
        ComboBox4.Items.Clear()
        j = 0
        Do While Not r2.EOF
            ComboBox4.Items.Add(Trim(IIf(IsDBNull(r2.Fields("cname").Value), " ", r2.Fields("cname").Value)))
            VB6.SetItemData(ComboBox4, j, r2.Fields("ccode").Value)
            j = j + 1
            r2.MoveNext()
        Loop
        r2.Close()
        ComboBox4.Text = ""
        ComboBox4.SelectedItem = -1
        r2.Open("select * from deprat", db)
        ComboBox5.Items.Clear()
        j = 0
        Do While Not r2.EOF
            ComboBox5.Items.Add(Trim(IIf(IsDBNull(r2.Fields("name").Value), " ", r2.Fields("name").Value)))
            VB6.SetItemData(ComboBox5, j, r2.Fields("code").Value)
            j = j + 1
            r2.MoveNext()
        Loop
        r2.Close()
        ComboBox5.Text = ""
        ComboBox5.SelectedItem = -1
        ' The category list is filtered by the company selected in ComboBox4, and code 0 is used
        ' when none is selected.
        Dim xco As Short
        xco = 0
        If ComboBox4.SelectedIndex = -1 Then
            xco = 0
        Else
            xco = VB6.GetItemData(ComboBox4, ComboBox4.SelectedIndex)
        End If
        r2.Open("select * from comp_cat where ccode =" & xco, db)
        ComboBox2.Items.Clear()
        j = 0
        Do While Not r2.EOF
            ComboBox2.Items.Add(Trim(IIf(IsDBNull(r2.Fields("cat_name").Value), " ", r2.Fields("cat_name").Value)))
            VB6.SetItemData(ComboBox2, j, r2.Fields("cat_code").Value)
            j = j + 1
            r2.MoveNext()
        Loop
        r2.Close()
        ComboBox4.Text = ""
        ComboBox4.SelectedItem = -1

        r2.Open("select * from cash1 ", db)
        ComboBox3.Items.Clear()
        j = 0
        Do While Not r2.EOF
            ComboBox3.Items.Add(Trim(IIf(IsDBNull(r2.Fields("cname").Value), " ", r2.Fields("cname").Value)))
            VB6.SetItemData(ComboBox3, j, r2.Fields("ccode").Value)
            j = j + 1
            r2.MoveNext()
        Loop
        r2.Close()
        ' Only the current row of this join is read. It supplies the default price prs and the
        ' cashier name shown in ComboBox3.
        r2.Open("SELECT  basic.*,cash1.cname  FROM basic RIGHT OUTER JOIN cash1 ON basic.cash = cash1.ccode", db)
        xprs = IIf(IsDBNull(r2.Fields("prs").Value), 0, r2.Fields("prs").Value)
        ComboBox3.Text = IIf(IsDBNull(r2.Fields("cname").Value), "", r2.Fields("cname").Value)
        r2.Close()
        ' Price and net both start at the default price because no discount has been applied yet.
        ' At 100 percent, a price of 150 gives a patient share of 150.00 and a company share of
        ' 0.00.
        TextBox9.Text = xprs
        TextBox16.Text = xprs
        Call calc_pat_per()
        MaskedTextBox1.Mask = "0000/00/00"
        MaskedTextBox1.ValidatingType = GetType(System.DateTime)
        ' For a new reservation this serial is only a preview of max(serial)+1; save_res computes
        ' it again at save time.
        If xnew Then

            r2.Open("select max(serial) as ls from test_data", db)
            If r2.RecordCount = 0 Then
                TextBox15.Text = 1
            Else
                TextBox15.Text = IIf(IsDBNull(r2.Fields("ls").Value), 0, r2.Fields("ls").Value) + 1
            End If
            r2.Close()
        Else
            ' The reservation is read through r4 rather than r2 because sear1, called partway
            ' through, opens and closes r2 and r3 itself.
            r4.Open("select test_data.*, cash1.cname,deprat.name as dname from  " & _
            " test_data LEFT OUTER JOIN deprat ON test_data.r_type = deprat.code" & _
            " LEFT OUTER JOIN cash1 ON test_data.csh_code = cash1.ccode" & _
            " where serial = " & xser, db)
            If r4.RecordCount > 0 Then
                TextBox15.Text = r4.Fields("serial").Value
                TextBox1.Text = r4.Fields("pcode").Value
                d2.Value = r4.Fields("date").Value
                ' xty = 0 makes sear1 find the patient by the code just placed in TextBox1.
                ' Company and category handlers fired by sear1 may change the discount and shares,
                ' so the stored amounts are written after it.
                xty = 0
                sear1()
                d3.Value = r4.Fields("rdate").Value
                TextBox9.Text = r4.Fields("price").Value
                ' disc is set before pat_p and com_p because TextBox13's TextChanged recomputes
                ' both shares; writing the stored shares afterwards keeps them.
                TextBox13.Text = r4.Fields("disc").Value
                TextBox10.Text = r4.Fields("pat_p").Value
                TextBox11.Text = r4.Fields("com_p").Value
                TextBox14.Text = r4.Fields("payed").Value
                ' A stat of 0, 1 or 2 checks RadioButton1, 2 or 3; any other value changes no
                ' radio button.
                If r4.Fields("stat").Value = 0 Then
                    RadioButton1.Checked = True
                ElseIf r4.Fields("stat").Value = 1 Then
                    RadioButton2.Checked = True
                ElseIf r4.Fields("stat").Value = 2 Then
                    RadioButton3.Checked = True
                End If
                ComboBox5.Text = IIf(IsDBNull(r4.Fields("dname").Value), "", r4.Fields("dname").Value)
                ComboBox3.Text = Trim(IIf(IsDBNull(r4.Fields("cname").Value), "", r4.Fields("cname").Value))
                ' pay_id holds the payment row that save_res rewrites when an edit is not a
                ' cancellation.
                yid = IIf(IsDBNull(r4.Fields("pay_id").Value), 0, r4.Fields("pay_id").Value)
            End If
            r4.Close()
            ' Total paid so far for this serial across its payment rows, less its refund row, whose
            ' id a cancellation's save updates. The Pay button subtracts it from the patient share.
            r4.Open("select sum(case when type = 1 then 0 else aml end) as xtot, max(case when type = 1 then id end) as xcan from payment where  an_serial = " & xser, db)
            TextBox17.Text = Format(IIf(IsDBNull(r4.Fields("xtot").Value), 0, r4.Fields("xtot").Value), "0.00")
            xcan_id = IIf(IsDBNull(r4.Fields("xcan").Value), 0, r4.Fields("xcan").Value)
            ' On edit, TextBox14 is locked, so save_res writes back the paid amount loaded here to
            ' row yid.
            TextBox14.Enabled = False
            r4.Close()
        End If
    End Sub

    Private Sub TextBox2_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox2.KeyDown
        ' Down moves focus into the suggestion grid. Enter hides the grid and tabs on, and because
        ' the grid is then hidden, TextBox2_Validated looks up the typed name.
        If e.KeyCode = Keys.Down Then
            d1.Focus()
        ElseIf e.KeyCode = Keys.Enter Then
            d1.Visible = False
            SendKeys.Send("{TAB}")
        End If


    End Sub

    Private Sub TextBox2_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox2.LostFocus

    End Sub

    Private Sub TextBox2_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox2.TextChanged
        ' The live search runs only when choosing an existing patient; a checked CheckBox1 (new
        ' patient) or a raised xv both stop it.
        If CheckBox1.Checked Then
            Exit Sub
        End If
        If xv Then Exit Sub

        sear()

    End Sub
    ''' <summary>
    ''' Lists every patient whose name contains the typed text, with single quotes doubled for the
    ''' SQL literal. For example, "Al" gives where pname like '%Al%'. Empty text clears and hides
    ''' the grid instead of listing all patients.
    ''' </summary>
    Sub sear()
        Dim xwh As String, j As Integer
        If TextBox2.Text = "" Then
            xwh = ""
            d1.Rows.Clear()
            d1.Visible = False
            Exit Sub
        Else
            xwh = " Where pname like '%" & Replace(TextBox2.Text, "'", "''") & "%'"
        End If
        r1.Open("select * from patient " & xwh, db)
        If r1.RecordCount = 0 Then

            d1.Rows.Clear()
            d1.Visible = False
        Else
            j = 0
            d1.Rows.Clear()
            Do While Not r1.EOF
                d1.Rows.Add()
                d1.Rows(j).Cells(0).Value = r1.Fields("pcode").Value
                d1.Rows(j).Cells(1).Value = r1.Fields("pname").Value

                j = j + 1
                r1.MoveNext()
            Loop
            ' Selecting the name cell of the first row gives the Enter and double-click handlers a
            ' selected cell to read.
            d1.CurrentCell = d1(1, 0)
            d1.Visible = True
        End If
        r1.Close()

    End Sub

    Private Sub d1_CellContentClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles d1.CellContentClick

    End Sub

    ''' <summary>
    ''' Setting TextBox2 reruns the search and shows the grid again, so the grid is hidden only
    ''' after both texts are set. sear1 then loads the patient by exact name.
    ''' </summary>
    Private Sub d1_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles d1.DoubleClick
        TextBox1.Text = d1.Rows(d1.SelectedCells(0).RowIndex).Cells(0).Value.ToString
        TextBox2.Text = d1.Rows(d1.SelectedCells(0).RowIndex).Cells(1).Value.ToString
        d1.Visible = False
        xty = 1
        Call sear1()
    End Sub

    Private Sub d1_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles d1.KeyDown
        ' Same selection as a double-click, triggered by Enter in the grid.
        If e.KeyCode = Keys.Enter Then
            TextBox1.Text = d1.Rows(d1.SelectedCells(0).RowIndex).Cells(0).Value.ToString
            TextBox2.Text = d1.Rows(d1.SelectedCells(0).RowIndex).Cells(1).Value.ToString
            d1.Visible = False
            xty = 1
            Call sear1()
        End If
    End Sub

    Private Sub d1_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles d1.KeyPress

    End Sub
    Private Sub TextBox1_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox1.KeyDown
        If e.KeyCode = Keys.Enter Then
            SendKeys.Send("{TAB }")
        End If
    End Sub

    Private Sub TextBox1_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox1.TextChanged

    End Sub

    Private Sub TextBox1_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox1.Validated
        ' An empty code clears the patient fields. Otherwise xv stays 1 while sear1 rewrites
        ' TextBox2, and sear1 sets it back to 0 on both its found and not-found paths.
        xv = 1
        If TextBox1.Text = "" Then
            TextBox2.Text = ""
            TextBox3.Text = ""
            TextBox4.Text = ""
            TextBox5.Text = ""
            TextBox6.Text = ""
            TextBox8.Text = ""
            TextBox7.Text = ""
            MaskedTextBox1.Mask = "0000/00/00"
            ComboBox1.Text = ""
            ComboBox2.Text = ""
            xv = 0
        Else
            xty = 0
            sear1()
        End If


    End Sub

    Private Sub ComboBox1_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ComboBox1.SelectedIndexChanged

    End Sub

    Private Sub TextBox5_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox5.TextChanged


    End Sub

    Private Sub TextBox2_Validated(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox2.Validated
        ' A non-empty name is looked up only while the grid is hidden, so a choice still open in
        ' the grid is not overridden by an exact-name lookup.
        If CheckBox1.Checked Then Exit Sub
        If TextBox2.Text = "" Then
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
        ElseIf Not d1.Visible Then
            xty = 1
            sear1()
        End If
    End Sub
    ''' <summary>
    ''' Fills the patient fields from one patient row, joined to its gender, company and category
    ''' names. When nothing matches, it shows a message, clears the fields and returns.
    ''' </summary>
    Sub sear1()
        Dim xwh As String
        If xty = 0 Then
            xwh = " Where pcode = " & Val(TextBox1.Text)
        Else
            xwh = " Where pname = '" & Replace(TextBox2.Text, "'", "''") & "'"
        End If
        r3.Open("SELECT patient.*, gender.gname AS Expr1, company.cname, comp_cat.cat_name " & _
         "FROM patient LEFT OUTER JOIN " & _
         "company ON patient.comp = company.ccode LEFT OUTER JOIN " & _
         "comp_cat ON patient.comp_cat = comp_cat.cat_code AND patient.comp = comp_cat.ccode LEFT OUTER JOIN " & _
         "gender ON patient.gender = gender.gcode " & xwh, db)
        If r3.RecordCount = 0 Then
            MsgBox("Patients not present")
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
            xv = 0
            r3.Close()
            Exit Sub
        End If
        ' xv is raised only while the name is written, so TextBox2_TextChanged does not reopen the
        ' suggestion grid.
        xv = 1
        TextBox2.Text = Trim(r3.Fields("pname").Value)
        xv = 0
        TextBox3.Text = Trim(r3.Fields("paddr").Value)
        TextBox4.Text = Trim(r3.Fields("ptel").Value)
        TextBox5.Text = Trim(r3.Fields("pmob1").Value)
        TextBox6.Text = Trim(r3.Fields("pmob2").Value)
        ' The percentage is reset to 100 before the company and category are set; ComboBox2's
        ' handler replaces it when a matching category is selected.
        xpat_per = 100
        If IsDBNull(r3.Fields("bdate").Value) Then
        Else
            MaskedTextBox1.Text = Format(r3.Fields("bdate").Value, "yyyy/MM/dd")
            Dim brd As Date, mth, yer As Integer
            brd = r3.Fields("bdate").Value
            mth = 0
            yer = 0

            ' Age is computed from whole months. For example, 125 months gives yer = Fix(125 / 12)
            ' = 10 and mth = 125 - 120 = 5. Fix truncates toward zero.
            mth = DateDiff(DateInterval.Month, brd.Date, Now.Date)
            yer = Fix(mth / 12)
            mth = mth - (yer * 12)
            TextBox8.Text = mth
            TextBox7.Text = yer
        End If

        TextBox7.Text = Trim(IIf(IsDBNull(r3.Fields("age").Value), "", r3.Fields("age").Value))
        ComboBox1.Text = Trim(IIf(IsDBNull(r3.Fields("expr1").Value), "", r3.Fields("expr1").Value))
        ' Setting the company text can select the matching item, and the category list below is
        ' filtered by that item's code.
        ComboBox4.Text = Trim(IIf(IsDBNull(r3.Fields("cname").Value), "", r3.Fields("cname").Value))
        Dim xco As Short
        xco = 0
        If ComboBox4.SelectedIndex = -1 Then
            xco = 0
        Else
            xco = VB6.GetItemData(ComboBox4, ComboBox4.SelectedIndex)
        End If
        r2.Open("select * from comp_cat where ccode =" & xco, db)
        ComboBox2.Items.Clear()
        Dim ji As Short
        ji = 0
        Do While Not r2.EOF
            ComboBox2.Items.Add(Trim(IIf(IsDBNull(r2.Fields("cat_name").Value), " ", r2.Fields("cat_name").Value)))
            VB6.SetItemData(ComboBox2, ji, r2.Fields("cat_code").Value)
            ji = ji + 1
            r2.MoveNext()
        Loop
        r2.Close()
        ' The list's text is cleared and then set to the stored category name. When that name
        ' matches an item, ComboBox2's handler looks up its cat_pers.
        ComboBox2.Text = ""
        ComboBox2.SelectedItem = -1
        ComboBox2.Text = Trim(IIf(IsDBNull(r3.Fields("cat_name").Value), "", r3.Fields("cat_name").Value))
        r3.Close()
        xv = 0
    End Sub
    Private Sub d1_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles d1.Validated

    End Sub

    Private Sub Label15_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Label15.Click

    End Sub

    Private Sub TextBox10_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox10.TextChanged

    End Sub

    Private Sub TextBox9_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox9.TextChanged

    End Sub

    Private Sub TextBox13_TextAlignChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox13.TextAlignChanged

    End Sub

    ''' <summary>
    ''' Recomputes on each keystroke. For example, price 200 with discount 10 gives a discount of
    ''' 20.00 and a net of 180.00, after which calc_pat_per splits the net.
    ''' </summary>
    Private Sub TextBox13_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox13.TextChanged

        TextBox12.Text = Format((Val(TextBox9.Text) * Val(TextBox13.Text) / 100), "0.00")
        TextBox16.Text = Format(Val(TextBox9.Text) - Val(TextBox12.Text), "0.00")
        calc_pat_per()
    End Sub

    Private Sub Label22_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Label22.Click

    End Sub

    ''' <summary>
    ''' Loads the company's default discount into TextBox13, whose TextChanged recomputes the net
    ''' and shares, then reloads the category list for that company. A missing company row or a null
    ''' disc leaves the discount empty, which Val reads as 0.
    ''' </summary>
    Private Sub ComboBox4_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ComboBox4.SelectedIndexChanged
        Dim xco As Short
        xco = 0
        If ComboBox4.SelectedIndex = -1 Then
            xco = 0
        Else
            xco = VB6.GetItemData(ComboBox4, ComboBox4.SelectedIndex)
        End If
        r2.Open("select * from company where  ccode =" & xco, db)
        If r2.RecordCount = 0 Then
            TextBox13.Text = ""
        Else
            TextBox13.Text = IIf(IsDBNull(r2.Fields("disc").Value), "", r2.Fields("disc").Value)
        End If
        r2.Close()
        r2.Open("select * from comp_cat where  ccode =" & xco, db)
        ComboBox2.Items.Clear()
        Dim ji As Short
        ji = 0
        Do While Not r2.EOF
            ComboBox2.Items.Add(Trim(IIf(IsDBNull(r2.Fields("cat_name").Value), " ", r2.Fields("cat_name").Value)))
            VB6.SetItemData(ComboBox2, ji, r2.Fields("cat_code").Value)
            ji = ji + 1
            r2.MoveNext()
        Loop
        r2.Close()
        ComboBox2.Text = ""
        If ComboBox2.Items.Count = 1 Then
            ComboBox2.SelectedItem = 1
        Else
            ComboBox2.SelectedItem = -1
        End If
    End Sub

    ''' <summary>
    ''' Looks up cat_pers for the company and category pair, with 100 when the pair has no row. For
    ''' example, cat_pers 80 on a net of 180 gives a patient share of 144.00 and a company share of
    ''' 36.00.
    ''' </summary>
    Private Sub ComboBox2_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ComboBox2.SelectedIndexChanged
        Dim xco, xco1 As Short
        xco = 0 : xco1 = 0
        If ComboBox4.SelectedIndex = -1 Then
            xco = 0
        Else
            xco = VB6.GetItemData(ComboBox4, ComboBox4.SelectedIndex)
        End If
        If ComboBox2.SelectedIndex = -1 Then
            xco1 = 0
        Else
            xco1 = VB6.GetItemData(ComboBox2, ComboBox2.SelectedIndex)
        End If
        Dim r10 As New ADODB.Recordset
        r10.Open("select  * from comp_cat where ccode = " & xco & " And cat_code = " & xco1, db)

        If r10.RecordCount = 0 Then
            xpat_per = 100
        Else
            xpat_per = r10.Fields("cat_pers").Value
        End If
        r10.Close()
        calc_pat_per()
    End Sub
    ''' <summary>
    ''' The company share is the net minus the already rounded patient share, so the two shares add
    ''' up to the net shown in TextBox16.
    ''' </summary>
    Sub calc_pat_per()
        TextBox10.Text = Format((Val(TextBox16.Text) * xpat_per) / 100, "0.00")
        TextBox11.Text = Format(Val(TextBox16.Text) - Val(TextBox10.Text), "0.00")
    End Sub
    Private Sub TextBox12_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox12.TextChanged


    End Sub

    Private Sub TextBox13_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox13.Validated

    End Sub


    Private Sub TextBox13_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles TextBox13.Validating
        ' Repeats the TextChanged recalculation when the discount field is left.
        TextBox12.Text = Format((Val(TextBox9.Text) * Val(TextBox13.Text) / 100), "0.00")
        TextBox16.Text = Format(Val(TextBox9.Text) - Val(TextBox12.Text), "0.00")
        calc_pat_per()

    End Sub

    Private Sub Button3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button3.Click
        ' When a check in save_res fails, the form stays open with its entries; otherwise
        ' reser1.put_data runs and the form closes.
        If Not save_res() Then Exit Sub
        reser1.put_data()
        Me.Close()
    End Sub
    ''' <summary>
    ''' Writes the patient, then the reservation, then any payment. A nonzero Payed needs a cashier
    ''' because the payment row stores its code. Returns False when a check stops it before writing.
    ''' </summary>
    Function save_res() As Boolean
        'record payment
        If Val(TextBox14.Text) <> 0 Then
            If ComboBox3.Text = "" Then
                MsgBox("ادخل الخزينة", , xapp)
                ComboBox3.Focus()
                Return False
            End If
        End If
        If Not save_pat() Then Return False

        ' The serial is computed again as max(serial)+1 when saving, so it can differ from the
        ' Load preview if another reservation was saved in between.
        If xnew Then
            r2.Open("select max(serial) as ls from test_data", db)
            If r2.RecordCount = 0 Then
                TextBox15.Text = 1
            Else
                TextBox15.Text = IIf(IsDBNull(r2.Fields("ls").Value), 0, r2.Fields("ls").Value) + 1
            End If
            r2.Close()
            ' The new or edited row stays open in r2 until the final Update, after pay_id is
            ' known.
            r2.Open("select * from test_data", db, CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockOptimistic)
            r2.AddNew()
        Else
            r2.Open("select * from test_data where serial = " & xser, db, CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockOptimistic)
        End If
        r2.Fields("serial").Value = Val(TextBox15.Text)
        r2.Fields("pcode").Value = Val(TextBox1.Text)
        ' rdate receives d3's value as a string, while date receives only the date part of d2's
        ' value.
        r2.Fields("rdate").Value = d3.Value.ToString
        r2.Fields("date").Value = d2.Value.Date
        If ComboBox4.SelectedIndex = -1 Then
            r2.Fields("cocode").Value = DBNull.Value
        Else
            r2.Fields("cocode").Value = VB6.GetItemData(ComboBox4, ComboBox4.SelectedIndex)
        End If
        r2.Fields("price").Value = Val(TextBox9.Text)
        r2.Fields("disc").Value = Val(TextBox13.Text)
        r2.Fields("pat_p").Value = Val(TextBox10.Text)
        r2.Fields("com_p").Value = Val(TextBox11.Text)
        r2.Fields("payed").Value = Val(TextBox14.Text)
        ' stat is 0 for RadioButton1 and 1 for RadioButton2; any other state, including no radio
        ' checked, stores 2.
        r2.Fields("stat").Value = IIf(RadioButton1.Checked, 0, IIf(RadioButton2.Checked, 1, 2))

        If ComboBox5.SelectedIndex = -1 Then
            r2.Fields("r_type").Value = DBNull.Value
        Else
            r2.Fields("r_type").Value = VB6.GetItemData(ComboBox5, ComboBox5.SelectedIndex)
        End If

        If ComboBox3.SelectedIndex = -1 Then
            r2.Fields("csh_code").Value = DBNull.Value
        Else
            r2.Fields("csh_code").Value = VB6.GetItemData(ComboBox3, ComboBox3.SelectedIndex)
        End If
        ' Declared as Object, so the members of r10 bind late.
        Dim r10 As Object = New ADODB.Recordset
        ' A new reservation gets a payment row only when the paid amount is nonzero. Its id is
        ' max(id)+1 and is also stored as pay_id.
        If xnew Then
            yid = 0
            If Val(TextBox14.Text) <> 0 Then
                r10.Open("Select max(id) as lcode from payment", db)
                If r10.RecordCount = 0 Then
                    yid = 1
                Else
                    yid = IIf(IsDBNull(r10.Fields("lcode").Value), 0, r10.Fields("lcode").Value) + 1
                End If
                r10.Close()
                r10.Open("Select * from payment", db, CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockOptimistic)
                r10.AddNew()
                r10.Fields("an_serial").Value = Val(TextBox15.Text)

                r10.Fields("pay_t").Value = 0
                r10.Fields("ccode").Value = VB6.GetItemData(ComboBox3, ComboBox3.SelectedIndex)
                r10.Fields("pcode").Value = Val(TextBox1.Text)
                r10.Fields("id").Value = yid
                r10.Fields("aml").Value = Val(TextBox14.Text)
                r10.Fields("p_date").Value = d2.Value.ToString
                ' RadioButton1 writes cat 1 and RadioButton2 writes cat 0, both with type 0;
                ' RadioButton3 writes cat 2 with type 1, the type the Load total leaves out.
                If RadioButton1.Checked Then
                    r10.Fields("cat").Value = 1
                    r10.Fields("type").Value = 0
                ElseIf RadioButton2.Checked Then
                    r10.Fields("cat").Value = 0
                    r10.Fields("type").Value = 0
                ElseIf RadioButton3.Checked Then
                    r10.Fields("cat").Value = 2
                    r10.Fields("type").Value = 1
                End If
                r10.Update()
                r10.Close()
            End If

        Else
            Dim xcash_code As Short = 0
            If ComboBox3.SelectedIndex = -1 Then
                xcash_code = 0
            Else
                xcash_code = VB6.GetItemData(ComboBox3, ComboBox3.SelectedIndex)
            End If

            ' For a cancellation, the total already paid (TextBox17) goes into a type 1 row. The
            ' row is inserted with the next id when xcan_id is 0 and updated otherwise.
            If RadioButton3.Checked Then
                If xcan_id = 0 Then
                    r10.Open("Select max(id) as lcode from payment ", db)
                    If r10.RecordCount = 0 Then
                        xcan_id = 1
                    Else
                        xcan_id = IIf(IsDBNull(r10.Fields("lcode").Value), 0, r10.Fields("lcode").Value) + 1
                    End If
                    r10.Close()
                    r10.Open("Select * from payment ", db, CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockOptimistic)
                    r10.AddNew()
                    r10.Fields("an_serial").Value = Val(TextBox15.Text)
                    r10.Fields("pay_t").Value = 0
                    r10.Fields("ccode").Value = xcash_code
                    r10.Fields("pcode").Value = Val(TextBox1.Text)
                    r10.Fields("id").Value = xcan_id
                    r10.Fields("aml").Value = Val(TextBox17.Text)
                    r10.Fields("p_date").Value = d2.Value.ToString
                    r10.Fields("type").Value = 1
                    r10.Fields("cat").Value = 2
                    r10.Update()
                    r10.Close()
                Else
                    ' The nested IIf gives type 0 when RadioButton1 or RadioButton2 is checked and
                    ' 1 otherwise.
                    db.Execute("Update payment set aml =" & Val(TextBox17.Text) & ",ccode=" & xcash_code & ",type =" & IIf(RadioButton1.Checked, 0, IIf(RadioButton2.Checked, 0, 1)) & " where id = " & xcan_id)
                End If
            Else
                ' When the edit is not a cancellation, the linked row yid is rewritten with the
                ' paid amount and the cashier code, and no payment row is inserted.
                db.Execute("Update payment set aml =" & Val(TextBox14.Text) & ",ccode=" & xcash_code & ",type =" & IIf(RadioButton1.Checked, 0, IIf(RadioButton2.Checked, 0, 1)) & " where id = " & yid)
            End If
        End If
        ' pay_id is written on every save: the loaded yid for edits, the new id for a paid new
        ' reservation, and 0 for an unpaid one.
        r2.Fields("pay_id").Value = yid
        r2.Update()
        r2.Close()
        Return True
    End Function
    ''' <summary>
    ''' Returns False without writing when a new patient has no name or an existing one has no code
    ''' or no row.
    ''' Otherwise it inserts or updates the patient row and returns True.
    ''' </summary>
    Function save_pat() As Boolean
        ' A checked CheckBox1 means a new patient. Its code is max(pcode)+1 taken at save time,
        ' which replaces any preview already in TextBox1.
        If CheckBox1.Checked Then
            If TextBox2.Text = "" Then
                MsgBox("Please.. enter patient name")
                Return False

            End If
            r2.Open("Select max(Pcode) as lcode from patient ", db)
            If r2.RecordCount = 0 Then
                TextBox1.Text = 1
            Else
                TextBox1.Text = IIf(IsDBNull(r2.Fields("lcode").Value), 0, r2.Fields("lcode").Value) + 1
            End If
            r2.Close()
            r2.Open("select * from patient ", db, CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockOptimistic)
            r2.AddNew()
        Else
            ' An existing patient needs a code, and that row is updated in place with every
            ' patient field on the form.
            If TextBox1.Text = "" Then
                MsgBox("Please.. enter patient name")
                Return False

            End If
            r2.Open("select * from patient where  pcode = " & Val(TextBox1.Text), db, CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockOptimistic)
            ' r2 is closed before returning because save_res opens r2 again next.
            If r2.EOF Then r2.Close() : MsgBox("Patients not present") : Return False
        End If

        r2.Fields("pcode").Value = Val(Trim(TextBox1.Text))
        r2.Fields("pname").Value = Trim(TextBox2.Text)
        r2.Fields("paddr").Value = Trim(TextBox3.Text)

        r2.Fields("ptel").Value = Trim(TextBox4.Text)
        r2.Fields("pmob1").Value = Trim(TextBox5.Text)
        r2.Fields("pmob2").Value = Trim(TextBox6.Text)
        r2.Fields("age").Value = Val(TextBox7.Text)
        r2.Fields("ageM").Value = Val(TextBox8.Text)
        If ComboBox1.SelectedIndex = -1 Then
            r2.Fields("Gender").Value = DBNull.Value
        Else
            r2.Fields("Gender").Value = VB6.GetItemData(ComboBox1, ComboBox1.SelectedIndex)
        End If


        If ComboBox4.SelectedIndex = -1 Then
            r2.Fields("comp").Value = DBNull.Value
        Else
            r2.Fields("comp").Value = VB6.GetItemData(ComboBox4, ComboBox4.SelectedIndex)
        End If
        If ComboBox2.SelectedIndex = -1 Then
            r2.Fields("comp_cat").Value = DBNull.Value
        Else
            r2.Fields("comp_cat").Value = VB6.GetItemData(ComboBox2, ComboBox2.SelectedIndex)
        End If
        Dim xdate_ok As Boolean
        xdate_ok = True
        Dim cdb As Date
        ' Masked text that does not convert to a Date, such as an unfilled mask, stores a null
        ' birth date instead of failing the save.
        Try
            cdb = MaskedTextBox1.Text
        Catch ex As Exception
            xdate_ok = False
        End Try
        If xdate_ok Then
            r2.Fields("bdate").Value = cdb.Date
        Else
            r2.Fields("bdate").Value = DBNull.Value
        End If
        r2.Update()
        r2.Close()

        Return True
    End Function

    ''' <summary>
    ''' Recomputes years and months when the birth date is left, using the same month arithmetic as
    ''' sear1; a date that does not convert clears both fields.
    ''' </summary>
    Private Sub MaskedTextBox1_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles MaskedTextBox1.Validated
        Dim brd As Date
        Dim xdate_ok As Boolean
        xdate_ok = True
        Try
            brd = MaskedTextBox1.Text
        Catch ex As Exception
            xdate_ok = False
        End Try
        If xdate_ok Then

            Dim mth, yer As Integer
            mth = 0
            yer = 0

            mth = DateDiff(DateInterval.Month, brd.Date, Now.Date)
            yer = Fix(mth / 12)
            mth = mth - (yer * 12)
            TextBox8.Text = mth
            TextBox7.Text = yer
        Else
            TextBox7.Text = ""
            TextBox8.Text = ""

        End If

    End Sub

    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        ' These shared members of payment are set before ShowDialog. The amount passed is the
        ' patient share minus the amount already paid, for example 144.00 - 50.00 = 94.
        payment.xserial = TextBox15.Text
        payment.xp_name = TextBox2.Text
        payment.xam = Val(TextBox10.Text) - Val(TextBox17.Text)
        payment.xpcode = Val(TextBox1.Text)
        payment.ShowDialog()
    End Sub

    Private Sub Button4_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button4.Click
        Me.Close()
    End Sub

    Private Sub d2_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles d2.ValueChanged
        ' reser1.put_data runs on every change of d2, not only when saving.
        reser1.put_data()
    End Sub

    Private Sub RadioButton2_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RadioButton2.CheckedChanged

    End Sub

    Private Sub CheckBox1_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CheckBox1.CheckedChanged
        ' Starting a new patient clears the patient fields and previews the next code; save_pat
        ' computes that code again when saving.
        If CheckBox1.Checked Then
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
            r2.Open("Select max(Pcode) as lcode from patient ", db)
            If r2.RecordCount = 0 Then
                TextBox1.Text = 1
            Else
                TextBox1.Text = IIf(IsDBNull(r2.Fields("lcode").Value), 0, r2.Fields("lcode").Value) + 1
            End If
            r2.Close()
        End If
    End Sub

    Private Sub RadioButton6_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RadioButton6.Click

        ' Restores the default price from basic as both price and net without applying the current
        ' discount.
        r2.Open("select * from basic", db)
        xprs = IIf(IsDBNull(r2.Fields("prs").Value), 0, r2.Fields("prs").Value)
        r2.Close()
        TextBox9.Text = xprs
        TextBox16.Text = xprs
        calc_pat_per()
    End Sub

    Private Sub RadioButton5_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RadioButton5.Click
        ' Clearing price and net makes calc_pat_per show 0.00 for both shares, because Val of
        ' empty text is 0.
        TextBox9.Text = ""
        TextBox16.Text = ""
        calc_pat_per()
    End Sub

    Private Sub RadioButton4_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RadioButton4.Click
        ' Same clearing as RadioButton5, giving 0.00 for both shares.
        TextBox9.Text = ""
        TextBox16.Text = ""
        calc_pat_per()
    End Sub

    Private Sub TextBox9_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox9.Validated
        ' After a price edit, the discount amount, net and shares follow from the new price and
        ' the current discount percent.
        TextBox12.Text = Format((Val(TextBox9.Text) * Val(TextBox13.Text) / 100), "0.00")
        TextBox16.Text = Format(Val(TextBox9.Text) - Val(TextBox12.Text), "0.00")
        calc_pat_per()
    End Sub

    Private Sub Label25_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Label25.Click

    End Sub

    Private Sub Label9_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Label9.Click

    End Sub

    Private Sub GroupBox1_Enter(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles GroupBox1.Enter

    End Sub

    ''' <summary>
    ''' Only the price is replaced. The net and the shares follow when TextBox9 is validated, and
    ''' xfee stays 0 when the department has no row.
    ''' </summary>
    Private Sub ComboBox5_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ComboBox5.SelectedIndexChanged
        Dim r10 As New ADODB.Recordset
        r10.Open("select * from deprat where code = " & VB6.GetItemData(ComboBox5, ComboBox5.SelectedIndex), db)

        Dim xfee As Single
        If r10.RecordCount > 0 Then
            xfee = IIf(IsDBNull(r10.Fields("prs").Value), 0, r10.Fields("prs").Value)
        End If
        r10.Close()
        TextBox9.Text = xfee

    End Sub
End Class
