' Runs a clinic visit form. On load it picks Arabic or default captions and reads settings from
' the basic table. It may open a second connection, lays out five grids, fills the gender, clinic
' and doctor lists, proposes the next serial and shows the waiting list. put_con_data rebuilds
' that list in D4 from the chosen clinic and doctor, and the combo handlers and Button15 call it.
' The shared flag xload is 1 while Load fills the combos, so their change events skip the refresh
' until the single call at the end. Button16 turns the chosen waiting row into a new visit.
Imports VB6 = Microsoft.VisualBasic.Compatibility.VB6

Partial Public Class clinck
    Inherits System.Windows.Forms.Form

    Friend WithEvents Button15 As System.Windows.Forms.Button
    Friend WithEvents RadioButton8 As System.Windows.Forms.RadioButton
    Friend WithEvents RadioButton6 As System.Windows.Forms.RadioButton
    Friend WithEvents Button16 As System.Windows.Forms.Button
    Friend WithEvents Button17 As System.Windows.Forms.Button
    Friend WithEvents Label13 As System.Windows.Forms.Label
    Friend WithEvents ComboBox2 As System.Windows.Forms.ComboBox
    Friend WithEvents ComboBox5 As System.Windows.Forms.ComboBox
    Friend WithEvents Label26 As System.Windows.Forms.Label
    Friend WithEvents CheckBox1 As System.Windows.Forms.CheckBox
    Friend WithEvents Button18 As System.Windows.Forms.Button
    Friend WithEvents Button19 As System.Windows.Forms.Button
    Friend WithEvents CheckBox2 As System.Windows.Forms.CheckBox

    Private Sub GroupBox1_Enter(ByVal sender As System.Object, ByVal e As System.EventArgs)

    End Sub


    ''' <summary>
    ''' Activated fires each time the form regains focus, so the xopen check moves the form to (30,
    ''' 0) only on the first activation; after that xopen stays 1.
    ''' </summary>
    Private Sub clinck_Activated(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Activated

        If xopen = 0 Then
            Me.Location = New Point(30, 0)
            xopen = 1
        End If


    End Sub

    Private Sub clinck_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim f As Integer
        ' Setting xload to 1 first matters because filling ComboBox5 and binding ComboBox2's
        ' DataSource raise change events; with xload = 1 those handlers do not query the waiting
        ' list half-built.
        xload = 1
        xv = 0
        xv2 = 0

        ' Only xar_en = 1 replaces captions with the Arabic texts; any other value keeps the
        ' designer captions.
        If xar_en = 1 Then
            Me.Text = "بيانات العياده"
            Label4.Text = "مسلسل"
            Label5.Text = "كود المريض"
            Label11.Text = "النوع"
            Label8.Text = "التاريخ"
            Label6.Text = "الاسم "
            Label9.Text = "السن"
            Label13.Text = "اسم الطبيب"
            Label7.Text = "التشخيص"
            Label26.Text = "العيادة"
            Label12.Text = "المرضي المنتظرين"
            Label10.Text = "تاريخ المريض"
            RadioButton8.Text = "بالاسم"
            RadioButton6.Text = "بدواعي الاستخدام"
            Label1.Text = "اسم الدواء"
            Label3.Text = "فترة العلاج"
            Label2.Text = "الجرعه"
            Button1.Text = "اضافه"
            Button2.Text = "إلغاء"
            Button3.Text = "طباعه"
            Button6.Text = "حفظ"
            Button5.Text = "جديد"
            Button4.Text = "إلغاء"
            Button9.Text = "إغلاق"
        End If
        ' 9999 leaves the doctor list free to choose; any other yWdr_code disables it, and later
        ' in Load that code is preselected.
        If yWdr_code = 9999 Then

        Else
            Me.ComboBox2.Enabled = False
        End If


        r1 = New ADODB.Recordset
        r1.Open("select * from basic", db)

        ' drug_way comes from the first row of basic, with null read as 0; only the value 1 makes
        ' Load open db2.
        xdrug_way = IIf(IsDBNull(r1.Fields("drug_way").Value), 0, r1.Fields("drug_way").Value)

        r1.Close()
        If xdrug_way = 1 Then
            Dim rs2get As New Dr_Center.Module1.ztype

            ' The file is opened in Random mode with a record length of Len(rs2get), so FileGet on
            ' record 1 reads one ztype record whose xdata and xserver give the catalog and server
            ' for db2.
            f = FreeFile()
            Dim xdatabasex As String
            Dim xserverx As String


            FileOpen(f, My.Application.Info.DirectoryPath & "\datacontmp.stk", OpenMode.Random, , , Len(rs2get))


            FileGet(f, rs2get, 1)
            xdatabasex = rs2get.xdata
            xserverx = rs2get.xserver
            FileClose(f)
            db2 = New ADODB.Connection()
            ' A CommandTimeout of 0 lets commands on db2 wait without limit.
            db2.CursorLocation = ADODB.CursorLocationEnum.adUseClient
            db2.CommandTimeout = 0


            ' db2 uses the SQL Server OLE DB provider with the sa login, the password held in
            ' xnet_pass, and the catalog and server read from the file.
            db2.Open("Provider=SQLOLEDB.1;Password=" & xnet_pass & ";Persist Security Info=True;User ID=sa;Initial Catalog= " & xdatabasex & ";Data Source=" & xserverx)
        End If
        r_print = New ADODB.Recordset
        r_print.Open("select * from basic", db)
        ' stk_q is read the same way as drug_way, with null becoming 0, and kept in xstk_q.
        xstk_q = IIf(IsDBNull(r_print.Fields("stk_q").Value), 0, r_print.Fields("stk_q").Value)

        r_print.Close()

        ' Setting ColumnCount creates plain text columns. put_con_data fills them as 0 patient
        ' name, 1 reservation serial (hidden), 2 patient code (hidden), 3 clinic name and 4
        ' booking date, and Button16 reads cells 1 and 2.
        Me.D4.ColumnCount = 5
        D4.DefaultCellStyle.BackColor = Color.White
        D4.DefaultCellStyle.ForeColor = Color.Black

        D4.Columns(0).DefaultCellStyle.Font = New Font("tahoma", 8, FontStyle.Bold)
        D4.Columns(1).DefaultCellStyle.Font = New Font("tahoma", 8, FontStyle.Bold)

        D4.Columns(4).DefaultCellStyle.Font = New Font("tahoma", 8, FontStyle.Bold)

        D4.ColumnHeadersDefaultCellStyle.Font = New Font("tahoma", 8, FontStyle.Bold)
        D4.ColumnHeadersDefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
        D4.Columns(0).Width = 175
        D4.Columns(1).Width = 80
        D4.Columns(3).Width = 100
        D4.Columns(4).Width = 150


        D4.Columns(1).Visible = False
        D4.Columns(2).Visible = False
        D4.Columns(0).HeaderText = IIf(xar_en = 1, "الاسم", "Name")
        D4.Columns(3).HeaderText = IIf(xar_en = 1, "النوع", "type")
        D4.Columns(4).HeaderText = IIf(xar_en = 1, "تاريخ الحجز", "Booking date")
        D4.Columns(0).ReadOnly = True
        D4.Columns(1).ReadOnly = True
        D4.Columns(2).Visible = False
        D4.Columns(3).Visible = True

        ' Only column 0 of d1 is shown; columns 1 and 2 are hidden.
        Me.d1.ColumnCount = 3
        d1.DefaultCellStyle.BackColor = Color.White
        d1.DefaultCellStyle.ForeColor = Color.Black

        d1.Columns(0).DefaultCellStyle.Font = New Font("tahoma", 8, FontStyle.Bold)
        d1.Columns(1).DefaultCellStyle.Font = New Font("tahoma", 8, FontStyle.Bold)
        d1.ColumnHeadersDefaultCellStyle.Font = New Font("tahoma", 8, FontStyle.Bold)
        d1.ColumnHeadersDefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
        d1.Columns(0).Width = 250
        ' 5 is the least width a column takes (Windows turns 0 into it, Mono refuses 0).
        d1.Columns(1).Width = 5
        d1.Columns(1).Visible = False
        d1.Columns(2).Visible = False

        d1.Columns(0).HeaderText = "Code"
        d1.Columns(1).HeaderText = "Name"

        d1.Columns(0).ReadOnly = True
        d1.Columns(1).ReadOnly = True

        Me.dg2.ColumnCount = 3
        dg2.DefaultCellStyle.BackColor = Color.White
        dg2.DefaultCellStyle.ForeColor = Color.Black

        dg2.Columns(0).DefaultCellStyle.Font = New Font("tahoma", 10, FontStyle.Bold)
        dg2.Columns(1).DefaultCellStyle.Font = New Font("tahoma", 8, FontStyle.Bold)
        dg2.ColumnHeadersDefaultCellStyle.Font = New Font("tahoma", 8, FontStyle.Bold)
        dg2.ColumnHeadersDefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
        dg2.Columns(0).Width = 150
        dg2.Columns(1).Width = 5
        dg2.Columns(1).Visible = False
        dg2.Columns(2).Visible = False

        dg2.Columns(0).HeaderText = IIf(xar_en = 1, "التاريخ", "Date")
        dg2.Columns(1).HeaderText = ""

        dg2.Columns(0).ReadOnly = True
        dg2.Columns(1).ReadOnly = True

        Me.D3.ColumnCount = 5
        D3.DefaultCellStyle.BackColor = Color.White
        D3.DefaultCellStyle.ForeColor = Color.Black

        D3.Columns(0).DefaultCellStyle.Font = New Font("tahoma", 8, FontStyle.Bold)
        D3.Columns(1).DefaultCellStyle.Font = New Font("tahoma", 8, FontStyle.Bold)
        D3.Columns(3).DefaultCellStyle.Font = New Font("tahoma", 8, FontStyle.Bold)
        D3.ColumnHeadersDefaultCellStyle.Font = New Font("tahoma", 8, FontStyle.Bold)
        D3.ColumnHeadersDefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
        D3.Columns(0).Width = 250
        D3.Columns(1).Width = 5
        D3.Columns(2).Width = 5
        D3.Columns(3).Width = 250
        D3.Columns(4).Width = 50
        D3.Columns(1).Visible = False
        D3.Columns(2).Visible = False

        D3.Columns(0).HeaderText = IIf(xar_en = 1, "كود", "Code")
        D3.Columns(1).HeaderText = IIf(xar_en = 1, "الاسم", "Name")
        D3.Columns(2).HeaderText = IIf(xar_en = 1, "دواعي الاستخدام", "Diag.")
        D3.Columns(3).HeaderText = IIf(xar_en = 1, "كميه", "كمية")
        D3.Columns(0).ReadOnly = True
        D3.Columns(1).ReadOnly = True

        ' D2 shows drug, dosage and duration in read-only columns 0 to 2, and column 3 is hidden.
        Me.D2.ColumnCount = 4
        D2.DefaultCellStyle.BackColor = Color.White
        D2.CellBorderStyle = DataGridViewCellBorderStyle.Raised
        D2.DefaultCellStyle.ForeColor = Color.Black
        D2.Columns(0).DefaultCellStyle.Font = New Font("tahoma", 8, FontStyle.Bold)
        D2.Columns(1).DefaultCellStyle.Font = New Font("tahoma", 8, FontStyle.Bold)
        D2.Columns(2).DefaultCellStyle.Font = New Font("tahoma", 8, FontStyle.Bold)
        D2.Columns(1).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight

        D2.ColumnHeadersDefaultCellStyle.Font = New Font("tahoma", 8, FontStyle.Bold)
        D2.ColumnHeadersDefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
        D2.Columns(0).Width = 400
        D2.Columns(1).Width = 350
        D2.Columns(2).Width = 300
        D2.Columns(0).HeaderText = IIf(xar_en = 1, "اسم الدواء", "Drug")
        D2.Columns(1).HeaderText = IIf(xar_en = 1, "الجرعه", "Dosage")
        D2.Columns(2).HeaderText = IIf(xar_en = 1, "فترة العلاج", "Duration")
        D2.Columns(3).Visible = False
        D2.Columns(0).ReadOnly = True
        D2.Columns(1).ReadOnly = True
        D2.Columns(2).ReadOnly = True

        ' gender
        r2.Open("select * from gender", db)
        ' Items and item data are added in the same loop with index kg, so the n-th gender name
        ' carries the n-th gcode. A null name becomes a space, which Trim turns into an empty
        ' item.
        Me.ComboBox1.Items.Clear()
        Dim kg As Integer
        kg = 0
        While Not r2.EOF
            Me.ComboBox1.Items.Add(Trim(IIf(IsDBNull(r2.Fields("gname").Value), " ", r2.Fields("gname").Value)))
            VB6.SetItemData(ComboBox1, kg, r2.Fields("gcode").Value)
            kg = kg + 1
            r2.MoveNext()
        End While
        r2.Close()
        ComboBox1.Text = ""

        ComboBox1.SelectedItem = -1

        r2.Open("select * from deprat", db)
        Me.ComboBox5.Items.Clear()
        kg = 0
        While Not r2.EOF
            ' Clinic codes are stored as item data in the same way, and put_con_data reads them
            ' back with GetItemData at SelectedIndex.
            Me.ComboBox5.Items.Add(Trim(IIf(IsDBNull(r2.Fields("name").Value), " ", r2.Fields("name").Value)))
            VB6.SetItemData(ComboBox5, kg, r2.Fields("code").Value)
            kg = kg + 1
            r2.MoveNext()
        End While
        r2.Close()
        ComboBox5.Text = ""

        ComboBox5.SelectedItem = -1

        'Docter data
        Dim dt As New DataTable
        ' Doctors go into a DataTable bound as DataSource, with name shown and code as value, so
        ' ComboBox2.SelectedValue yields drcode directly.
        dt.Columns.Add("code", GetType(Integer))
        dt.Columns.Add("name", GetType(String))
        r2.Open("select * from dr_data", db)
        Me.ComboBox2.Items.Clear()
        kg = 0
        While Not r2.EOF
            dt.Rows.Add(r2.Fields("drcode").Value, r2.Fields("drname").Value)
            r2.MoveNext()
        End While
        r2.Close()
        Me.ComboBox2.SelectedItem = -1
        Me.ComboBox2.DataSource = dt
        Me.ComboBox2.DisplayMember = "name"
        Me.ComboBox2.ValueMember = "code"


        If yWdr_code <> 9999 Then
            ' Example: with yWdr_code = 12 the combo is disabled and set to doctor 12, so the
            ' waiting list is limited to drcode = 12.
            Me.ComboBox2.SelectedValue = yWdr_code
        End If

        'count no

        r1.Open("select max(ser_) as ls from p_data", db)
        ' A max query returns one row even on an empty table, with ls null; the null becomes 0, so
        ' TextBox1 shows 1. If the largest ser_ is 41, it shows 42.
        If r1.RecordCount = 0 Then
            Me.TextBox1.Text = 1
        Else
            Me.TextBox1.Text = IIf(IsDBNull(r1.Fields("ls").Value), 0, r1.Fields("ls").Value) + 1
        End If
        r1.Close()



        ' xload returns to 0 before put_con_data, so from now on any clinic or doctor change
        ' refreshes the list.
        xnew = True
        xload = 0
        xsav = True
        put_con_data()
    End Sub

    ''' <summary>
    ''' Rebuilds the waiting list in D4 from test_data, joining clinic names from deprat and patient
    ''' names from patient, filtered by the clinic and doctor currently chosen.
    ''' </summary>
    Public Sub put_con_data()
        Dim n As Integer
        Dim xs As String
        Dim P As Short
        If Me.D4.Rows.Count > 0 Then
            P = D4.SelectedCells.Item(0).RowIndex
        Else
            P = 0

        End If
        ' Only rows with stat = 1 that are not marked done are listed, and a null done counts as
        ' not done.
        xs = " Where stat = 1 and isnull(done,0) <> 1 "
        ' An empty clinic or doctor still adds a condition on code 0. Example: clinic code 3 and
        ' doctor 7 give " Where stat = 1 and isnull(done,0) <> 1  AND r_type = 3 AND drcode = 7".
        If Me.ComboBox5.Text <> "" Then
            xs = xs & " AND r_type = " & VB6.GetItemData(ComboBox5, ComboBox5.SelectedIndex)
        Else
            xs = xs & " AND r_type = 0 "
        End If
        If Me.ComboBox2.Text <> "" Then
            xs = xs & " AND drcode = " & ComboBox2.SelectedValue
        Else
            xs = xs & " AND drcode = 0 "
        End If


        ' Rows are sorted by d_ser, with null taken as 1000, then by serial, so reservations
        ' without d_ser come after those with d_ser below 1000.
        r3.Open("SELECT test_data.*,deprat.name as dname, patient.pname AS Expr1 FROM test_data LEFT OUTER JOIN deprat ON test_data.r_type = deprat.code LEFT OUTER JOIN patient ON test_data.pcode = patient.pcode " & xs & " Order By isnull(d_ser,1000),serial", db)
        n = 0

        ' Clearing and re-adding rows keeps n equal to the index of the row just added, so each
        ' Rows(n) write lands on the new row.
        Me.D4.Rows.Clear()

        While Not r3.EOF
            D4.Rows.Add()
            D4.Rows(n).Cells(1).Value = r3.Fields("serial").Value
            D4.Rows(n).Cells(0).Value = r3.Fields("expr1").Value
            D4.Rows(n).Cells(2).Value = r3.Fields("pcode").Value
            D4.Rows(n).Cells(4).Value = r3.Fields("rdate").Value
            ' With the left join, a reservation whose r_type has no deprat row gets a null dname,
            ' which is shown as an empty cell.
            D4.Rows(n).Cells(3).Value = IIf(IsDBNull(r3.Fields("dname").Value), "", r3.Fields("dname").Value)

            n = n + 1
            r3.MoveNext()
        End While
        r3.Close()
        If P <> 0 Then

        End If

    End Sub

    ''' <summary>
    ''' Choosing a clinic or a doctor filters the waiting list again, except while Load fills them.
    ''' </summary>
    Private Sub ComboBox5_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles ComboBox5.SelectedIndexChanged, ComboBox2.SelectedIndexChanged, ComboBox2.SelectedValueChanged
        If xload = 0 Then
            put_con_data()
        End If
    End Sub

    ''' <summary>
    ''' Refreshes the waiting list on demand with the current clinic and doctor.
    ''' </summary>
    Private Sub Button15_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button15.Click
        put_con_data()
    End Sub

    ''' <summary>
    ''' Takes the waiting patient chosen in D4 into a new visit on that reservation's serial.
    ''' </summary>
    Private Sub Button16_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button16.Click
        If D4.CurrentRow Is Nothing Then
            Exit Sub
        End If
        ' The patient code goes into TextBox2 first, and its Validating handler is then called
        ' directly to run its patient lookup. Button5_Click follows, and xr_ser is set last. Val
        ' gives 0 if the serial cell is not numeric.
        TextBox2.Text = D4.CurrentRow.Cells(2).Value.ToString
        TextBox2_Validating(TextBox2, New System.ComponentModel.CancelEventArgs)
        Button5_Click(Button5, EventArgs.Empty)
        xr_ser = Val(D4.CurrentRow.Cells(1).Value.ToString)
    End Sub
    Private Sub Label2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Label2.Click

    End Sub

    Private Sub Label7_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Label7.Click

    End Sub

    ''' <summary>
    ''' Focusing TextBox7 or TextBox8 hides the D3 grid.
    ''' </summary>
    Private Sub TextBox7_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox7.GotFocus
        Me.D3.Visible = False
    End Sub

    Private Sub TextBox4_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox4.Enter
        ' The keyboard is switched to the US English layout whenever TextBox4 is entered.
        SetKbLayout(LANG_EN_US)
    End Sub

    Private Sub TextBox2_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox2.GotFocus
        ' Focusing TextBox2 hides the d1 grid.
        Me.d1.Visible = False
    End Sub

    Private Sub TextBox8_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox8.GotFocus
        Me.D3.Visible = False
    End Sub

End Class
