Option Strict Off
Option Explicit On
Partial Public Class reserv2
    Inherits System.Windows.Forms.Form
#Region "Windows Form Designer generated code "
	Friend WithEvents Label37 As System.Windows.Forms.Label
	Friend WithEvents TextBox27 As System.Windows.Forms.TextBox
	Friend WithEvents TextBox28 As System.Windows.Forms.TextBox
#End Region 
    Dim xopen As Integer
    ''' <summary>
    ''' r1 serves the searches, r2 the lists and saves, r4 the stored reservation and its sums, r5 the
    ''' doctors. ADODB will not open a recordset that is already open, so two steps must not share one.
    ''' </summary>
    Dim r1, r2, r4, r5 As New ADODB.Recordset
    ''' <summary>The services of ComboBox7 (code, name), filled by put_combo_data.</summary>
    Dim table2 As New DataTable
    ''' <summary>
    ''' Set by the caller before the form loads: xnew True adds a reservation in clinic xdep (a clinic
    ''' name); False edits reservation xser of cash box ycash.
    ''' </summary>
    Public xnew As Boolean
    Public xser, ycash As Integer
    Public xdep As String = ""
    ''' <summary>While xv is nonzero, TextBox2_TextChanged and TextBox20_TextChanged skip their searches.</summary>
    Dim xv As Short
    ''' <summary>Default visit price (basic.prs) and the patient's percent of the net price.</summary>
    Dim xprs, xpat_per As Single
    ''' <summary>
    ''' Payment id stored in pay_id, the refund row's id (0 until one is written), the day number,
    ''' basic.d_ser_w (0: one day numbering for all clinics) and deprat.service (1: no doctor).
    ''' </summary>
    Dim yid, xcan_id, xd_Ser, xres_way, xsrv As Integer
    Private Sub reserv2_Activated(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Activated
        ' Activated fires each time the form regains focus, so this guard moves it to the corner
        ' only once and later user moves stay.
        If xopen = 0 Then
            Me.Location = New System.Drawing.Point(0, 0)
            xopen = 1
        End If
        ' This runs on every activation.
        xfrm = 0
    End Sub
    Private Sub reserv2_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown

    End Sub
    ''' <summary>
    ''' Fills the patient fields from one patient row, by the code in TextBox1 when xty is 0 and by the
    ''' exact name in TextBox2 otherwise. With no match it warns and clears every patient field.
    ''' </summary>
    Sub sear1()
        Dim xwh As String
        If xty = 0 Then
            xwh = " Where pcode = " & Val(TextBox1.Text)
        Else
            xwh = " Where pname = '" & Replace(TextBox2.Text, "'", "''") & "'"
        End If
        r1.Open("SELECT patient.*, gender.gname AS Expr1, company.cname, comp_cat.cat_name " & _
         "FROM patient LEFT OUTER JOIN " & _
         "company ON patient.comp = company.ccode LEFT OUTER JOIN " & _
         "comp_cat ON patient.comp_cat = comp_cat.cat_code AND patient.comp = comp_cat.ccode LEFT OUTER JOIN " & _
         "gender ON patient.gender = gender.gcode " & xwh, db)
        If r1.RecordCount = 0 Then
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
            r1.Close()
            Exit Sub
        End If
        xv = 1
        TextBox2.Text = Trim(r1.Fields("pname").Value)
        TextBox3.Text = Trim(r1.Fields("paddr").Value)
        TextBox4.Text = Trim(r1.Fields("ptel").Value)
        TextBox5.Text = Trim(r1.Fields("pmob1").Value)
        TextBox6.Text = Trim(r1.Fields("pmob2").Value)
        xpat_per = 100
        If Not IsDBNull(r1.Fields("bdate").Value) Then
            MaskedTextBox1.Text = Format(r1.Fields("bdate").Value, "yyyy/MM/dd")
            Dim brd As Date, mth, yer As Integer
            brd = r1.Fields("bdate").Value
            mth = DateDiff(DateInterval.Month, brd.Date, Now.Date)
            yer = Fix(mth / 12)
            mth = mth - (yer * 12)
            TextBox8.Text = mth
            TextBox7.Text = yer
        End If
        ' The stored age overwrites the years computed from bdate; the computed months stay.
        TextBox7.Text = Trim(IIf(IsDBNull(r1.Fields("age").Value), "", r1.Fields("age").Value))
        ComboBox1.Text = Trim(IIf(IsDBNull(r1.Fields("expr1").Value), "", r1.Fields("expr1").Value))
        ComboBox4.Text = Trim(IIf(IsDBNull(r1.Fields("cname").Value), "", r1.Fields("cname").Value))
        Dim xco As Short
        If ComboBox4.SelectedIndex <> -1 Then xco = VB6.GetItemData(ComboBox4, ComboBox4.SelectedIndex)
        put_cats(xco)
        ' Set after the list is rebuilt, because Items.Clear above would drop an earlier choice.
        ComboBox2.Text = Trim(IIf(IsDBNull(r1.Fields("cat_name").Value), "", r1.Fields("cat_name").Value))
        r1.Close()
        xv = 0
    End Sub

    ''' <summary>
    ''' A code typed for an existing patient loads that patient, as reserv's TextBox1 does, so that
    ''' save_pat writes the patient's own fields back.
    ''' </summary>
    Private Sub TextBox1_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox1.Validated
        If TextBox1.Text = "" Or CheckBox1.Checked Then Exit Sub
        xty = 0
        sear1()
    End Sub

    ''' <summary>
    ''' The name search, as reserv's TextBox2 and d1 do: typing lists in d1 the patients whose name
    ''' holds the text (not for a new patient); Down goes to the list, Enter leaves the name, which
    ''' is then looked up as typed; a row taken from d1 (double-click or Enter) loads that patient.
    ''' </summary>
    Private Sub TextBox2_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox2.TextChanged
        If CheckBox1.Checked Or xv Then Exit Sub
        fill_grid(d1, "select pcode, pname from patient where pname like ? order by pname", TextBox2.Text)
    End Sub
    Private Sub TextBox2_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox2.KeyDown
        If e.KeyCode = Keys.Down Then
            d1.Focus()
        ElseIf e.KeyCode = Keys.Enter Then
            d1.Visible = False
            SendKeys.Send("{TAB}")
        End If
    End Sub
    Private Sub TextBox2_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox2.Validated
        If TextBox2.Text = "" Or CheckBox1.Checked Or d1.Visible Then Exit Sub
        xty = 1
        sear1()
    End Sub
    Private Sub d1_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles d1.DoubleClick
        TextBox1.Text = d1.Rows(d1.SelectedCells(0).RowIndex).Cells(0).Value.ToString
        d1.Visible = False
        xty = 0
        sear1()
    End Sub
    Private Sub d1_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles d1.KeyDown
        If e.KeyCode = Keys.Enter Then d1_DoubleClick(sender, e)
    End Sub

    Sub calc_pat_per()
        ' For example, net 90 at 40 % gives a patient share of 36.00 and a company share of 54.00.
        TextBox10.Text = Format((Val(TextBox16.Text) * xpat_per) / 100, "0.00")
        TextBox11.Text = Format(Val(TextBox16.Text) - Val(TextBox10.Text), "0.00")
        ' The bill (calc_tot) holds the patient's share, so it follows each new share.
        calc_tot()
    End Sub

    ''' <summary>
    ''' As in reserv: the company's disc fills the discount %, whose TextChanged handler recalculates
    ''' the net and the shares. The category list is then reloaded for this company.
    ''' </summary>
    Private Sub ComboBox4_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ComboBox4.SelectedIndexChanged
        Dim xco As Short
        If ComboBox4.SelectedIndex <> -1 Then xco = VB6.GetItemData(ComboBox4, ComboBox4.SelectedIndex)
        open_by(r2, "select * from company where ccode = ?", xco)
        If r2.RecordCount = 0 Then
            TextBox13.Text = ""
        Else
            TextBox13.Text = IIf(IsDBNull(r2.Fields("disc").Value), "", r2.Fields("disc").Value)
        End If
        r2.Close()
        put_cats(xco)
        ComboBox2.Text = ""
    End Sub

    ''' <summary>The company xco's categories into ComboBox2, each with its cat_code.</summary>
    Sub put_cats(ByVal xco As Short)
        open_by(r2, "select * from comp_cat where ccode = ?", xco)
        ComboBox2.Items.Clear()
        Dim ji As Short
        Do While Not r2.EOF
            ComboBox2.Items.Add(Trim(IIf(IsDBNull(r2.Fields("cat_name").Value), " ", r2.Fields("cat_name").Value)))
            VB6.SetItemData(ComboBox2, ji, r2.Fields("cat_code").Value)
            ji = ji + 1
            r2.MoveNext()
        Loop
        r2.Close()
    End Sub

    ''' <summary>
    ''' As in reserv: the patient's percent is looked up by the company and category pair. With no
    ''' match the patient pays 100.
    ''' </summary>
    Private Sub ComboBox2_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ComboBox2.SelectedIndexChanged
        Dim xco, xco1 As Short
        If ComboBox4.SelectedIndex <> -1 Then xco = VB6.GetItemData(ComboBox4, ComboBox4.SelectedIndex)
        If ComboBox2.SelectedIndex <> -1 Then xco1 = VB6.GetItemData(ComboBox2, ComboBox2.SelectedIndex)
        Dim r10 As New ADODB.Recordset
        open_by(r10, "select * from comp_cat where ccode = ? and cat_code = ?", xco, xco1)
        If r10.RecordCount = 0 Then
            xpat_per = 100
        Else
            xpat_per = r10.Fields("cat_pers").Value
        End If
        r10.Close()
        calc_pat_per()
    End Sub

    ''' <summary>Opens r on sql, whose ? marks take the codes in order.</summary>
    Private Sub open_by(ByVal r As ADODB.Recordset, ByVal sql As String, ByVal ParamArray xcodes() As Integer)
        Dim cmd As New ADODB.Command
        cmd.ActiveConnection = db
        cmd.CommandText = sql
        For Each xc As Integer In xcodes
            cmd.Parameters.Append(cmd.CreateParameter("code", ADODB.DataTypeEnum.adInteger, ADODB.ParameterDirectionEnum.adParamInput, 4, xc))
        Next
        r.Open(cmd)
    End Sub

    ''' <summary>
    ''' Lists in g (code, name) the rows of sql whose name holds txt; an empty txt or no match hides g.
    ''' </summary>
    Private Sub fill_grid(ByVal g As DataGridView, ByVal sql As String, ByVal txt As String)
        g.Rows.Clear()
        g.Visible = False
        If txt = "" Then Exit Sub
        Dim cmd As New ADODB.Command
        cmd.ActiveConnection = db
        cmd.CommandText = sql
        cmd.Parameters.Append(cmd.CreateParameter("txt", ADODB.DataTypeEnum.adVarWChar, ADODB.ParameterDirectionEnum.adParamInput, 100, "%" & txt & "%"))
        r1.Open(cmd)
        Do While Not r1.EOF
            g.Rows.Add(r1.Fields(0).Value, r1.Fields(1).Value)
            r1.MoveNext()
        Loop
        r1.Close()
        If g.Rows.Count > 0 Then
            g.CurrentCell = g(1, 0)
            g.Visible = True
        End If
    End Sub

    ''' <summary>The doctors whose name holds TextBox20's text, into dg1.</summary>
    Sub sear2()
        fill_grid(dg1, "select drcode, drname from dr_data where drname like ? order by drname", TextBox20.Text)
    End Sub

    ''' <summary>The clinics whose name holds TextBox26's text, into DG5.</summary>
    Sub sear3()
        fill_grid(DG5, "select code, name from deprat where name like ? order by name", TextBox26.Text)
    End Sub

    ''' <summary>The services (items) whose name holds TextBox21's text, into ComboBox7's table2.</summary>
    Sub put_combo_data()
        Dim cmd As New ADODB.Command
        cmd.ActiveConnection = db
        cmd.CommandText = "select code, iname from items where iname like ? order by iname"
        cmd.Parameters.Append(cmd.CreateParameter("iname", ADODB.DataTypeEnum.adVarWChar, ADODB.ParameterDirectionEnum.adParamInput, 100, "%" & TextBox21.Text & "%"))
        r1.Open(cmd)
        table2.Clear()
        Do While Not r1.EOF
            table2.Rows.Add(r1.Fields("code").Value, r1.Fields("iname").Value)
            r1.MoveNext()
        Loop
        r1.Close()
    End Sub

    ''' <summary>A clinic button of Panel1 picks its clinic, as reser1's buttons do.</summary>
    Friend Sub xbutton_click(ByVal sender As Object, ByVal e As System.EventArgs)
        Dim button As Button = sender
        ComboBox5.Text = button.Text
        Button9.Text = button.Text
        Panel1.Visible = False
    End Sub

    ''' <summary>
    ''' Saves and refreshes the list. The form stays open, locked by save_res, for the receipt (Button2)
    ''' and the doctor's slip (Button8).
    ''' </summary>
    Private Sub Button3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button3.Click
        save_res()
        reser1.put_data()
    End Sub
    Private Sub reserv2_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        ' FormClosed fires however the form is closed.
        My.Forms.reser1.Enabled = True
    End Sub
End Class
