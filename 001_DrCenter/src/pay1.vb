' Shows either patients or companies in Dg3, filtered by TextBox1, and the payment rows of the
' selected entry in Dg2, optionally limited to a date range from D1 to D2. Each refresh runs in
' order: put_pat_com refills the table bound to Dg3 while xput is 1, then xput drops to 0 and
' put_pay rebuilds table2 from the payment table. xput is the shared guard that keeps Dg3's
' selection events from querying payments while its list is being refilled. xload blocks the
' radio-button handler during Load. The shared xfrm is 11 while the form is active and 0 once it
' closes.
Imports System.Data
Imports System.Data.SqlClient

Public Class pay1
    Dim r1 As ADODB.Recordset
    ''' <summary>
    ''' xopen makes only the first activation move the form to the top-left corner; xput, while 1,
    ''' makes the Dg3 selection handlers skip put_pay.
    ''' </summary>
    Dim xopen, xput As Short
    Dim table As New DataTable
    Dim table2 As New DataTable
    ''' <summary>
    ''' True only while pay1_Load runs, so radio clicks raised during setup do not trigger
    ''' refreshes.
    ''' </summary>
    Dim xload As Boolean

    Private Sub pay1_Activated(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Activated
        If xopen = 0 Then
            Location = New Point(0, 0)
            xopen = 1
        End If
        ' Set on every activation, not just the first, so xfrm is 11 again whenever this form
        ' regains focus.
        xfrm = 11
    End Sub

    Private Sub pay1_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        xfrm = 0
    End Sub

    Private Sub pay1_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        select_key(e.KeyCode)
    End Sub


    Private Sub pay1_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        xload = True
        ' When xar_en is 1, the form, radio buttons, label and close button get Arabic captions.
        If xar_en = 1 Then
            Me.Text = "مقبوضات"
            RadioButton1.Text = "مريض"
            RadioButton2.Text = "شركة"
            Label1.Text = "بحث"
            RadioButton3.Text = "الكل"
            RadioButton4.Text = "من"
            Button4.Text = "اغلاق"
        End If

        ' The company query aliases ccode and cname to these two names, so one table and grid
        ' serve both lists.
        table.Columns.Add("pcode", GetType(System.String))
        table.Columns.Add("pname", GetType(System.String))
        Dg3.DataSource = table

        ' put_pay fills these four columns with the payment Id, its date, the amount as text and
        ' the pay/return label.
        table2.Columns.Add("م", GetType(System.String))
        table2.Columns.Add("التاريخ", GetType(System.String))
        table2.Columns.Add("المبلغ", GetType(System.String))
        table2.Columns.Add("النوع", GetType(System.String))
        Dg2.DataSource = table2

        r1 = New ADODB.Recordset
        xput = 0
        xfrm = 11
        Dg2.DefaultCellStyle.BackColor = Color.White
        Dg2.CellBorderStyle = DataGridViewCellBorderStyle.Raised

        Dg2.Columns(0).DefaultCellStyle.Font = New Font("tahoma", 9, FontStyle.Bold)
        Dg2.Columns(1).DefaultCellStyle.Font = New Font("tahoma", 9, FontStyle.Bold)
        Dg2.Columns(2).DefaultCellStyle.Font = New Font("tahoma", 9, FontStyle.Bold)
        Dg2.ColumnHeadersDefaultCellStyle.Font = New Font("tahoma", 9, FontStyle.Bold)
        Dg2.ColumnHeadersDefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
        Dg2.Columns(0).Width = 80
        Dg2.Columns(1).Width = 200
        Dg2.Columns(2).Width = 80
        Dg2.Columns(3).Width = 80
        ' xput stays 1 while the first list loads and is reset only after Dg3 is styled, so Load
        ' itself never runs put_pay.
        xput = 1
        put_pat_com()

        Dg3.DefaultCellStyle.BackColor = Color.White
        Dg3.CellBorderStyle = DataGridViewCellBorderStyle.Raised

        Dg3.Columns(0).DefaultCellStyle.Font = New Font("tahoma", 9, FontStyle.Bold)
        Dg3.Columns(1).DefaultCellStyle.Font = New Font("tahoma", 9, FontStyle.Bold)
        Dg3.ColumnHeadersDefaultCellStyle.Font = New Font("tahoma", 9, FontStyle.Bold)
        Dg3.ColumnHeadersDefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
        Dg3.Columns(0).Width = 80
        Dg3.Columns(1).Width = 250

        Dg3.Columns(0).HeaderText = IIf(xar_en = 1, "كود", "Code")
        Dg3.Columns(1).HeaderText = IIf(xar_en = 1, "الاسم ", "Name")
        Dg3.Columns(0).ReadOnly = True
        Dg3.Columns(1).ReadOnly = True

        xput = 0
        xload = False
    End Sub

    Public Sub put_pat_com()

        If RadioButton1.Checked Then
            Dim sl As String
            sl = ""
            If TextBox1.Text = "" Then
                sl = ""
            Else
                If Val(TextBox1.Text) = 0 Then
                    sl = " Where   pname like @name"
                Else
                    sl = " Where  pcode =" & Val(TextBox1.Text)
                End If
            End If
            Dim da1 As New SqlClient.SqlDataAdapter("select pcode,pname from patient " & sl & " Order By pcode", cnn)
            da1.SelectCommand.Parameters.AddWithValue("@name", Trim(TextBox1.Text) & "%")
            ' Cleared before Fill so rows from the previous search do not pile up.
            table.Clear()
            da1.Fill(table)

        Else
            Dim s2 As String
            s2 = ""
            If TextBox1.Text = "" Then
                s2 = " "
            Else
                If Val(TextBox1.Text) = 0 Then
                    s2 = " Where  cname like @name"
                Else
                    s2 = " Where  ccode =" & Val(TextBox1.Text)
                End If
            End If
            Dim da2 As New SqlClient.SqlDataAdapter("select ccode as pcode,cname as pname from company " & s2 & " Order By ccode", cnn)
            da2.SelectCommand.Parameters.AddWithValue("@name", Trim(TextBox1.Text) & "%")
            table.Clear()
            da2.Fill(table)

        End If

    End Sub


    Private Sub RadioButton2_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RadioButton2.CheckedChanged


    End Sub

    ''' <summary>
    ''' Handles clicks on both RadioButton1 and RadioButton2. It re-lists Dg3 for the chosen kind,
    ''' then reloads the payments of the new selection.
    ''' </summary>
    Private Sub RadioButton2_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles RadioButton1.Click, RadioButton2.Click
        If xload = True Then Exit Sub
        xput = 1
        put_pat_com()
        xput = 0
        put_pay()
    End Sub

    ''' <summary>
    ''' Does nothing when Dg3 is empty. pay_t selects patient (0) or company (1) payments, and both
    ''' kinds are matched through the pcode column against the code in the selected Dg3 row.
    ''' </summary>
    Public Sub put_pay()
        If Dg3.RowCount > 0 Then
            Dim df As String
            df = ""
            Dim xpay_t As Short
            xpay_t = 0
            ' From here on, any runtime error jumps to err1 and ends the method silently, leaving
            ' table2 with whatever rows it held by then.
            On Error GoTo err1
            If RadioButton1.Checked Then
                If Dg3.SelectedCells(0).RowIndex = -1 Then Exit Sub
                xpay_t = 0
                df = " and pcode = " & Val(Dg3.Rows(Dg3.SelectedCells(0).RowIndex).Cells(0).Value.ToString())
            Else
                xpay_t = 1
                df = " and pcode = " & Val(Dg3.Rows(Dg3.SelectedCells(0).RowIndex).Cells(0).Value.ToString())

            End If

            Dim cmd As New ADODB.Command
            cmd.ActiveConnection = db
            cmd.CommandText = "select * from payment where  pay_t = " & xpay_t & " " & df
            ' From-To keeps the receipts from 00:00 on D1 to the end of D2; All keeps every date.
            If RadioButton4.Checked Then
                ' The two ? markers are positional, so the parameters must be appended in this
                ' same order. For a range of day 5 to day 7, this keeps p_date from day 5 at 00:00
                ' up to, but not including, day 8 at 00:00.
                cmd.CommandText &= " and p_date >= ? and p_date < ?"
                cmd.Parameters.Append(cmd.CreateParameter("d1", ADODB.DataTypeEnum.adDBDate, ADODB.ParameterDirectionEnum.adParamInput, 0, D1.Value.Date))
                cmd.Parameters.Append(cmd.CreateParameter("d2", ADODB.DataTypeEnum.adDBDate, ADODB.ParameterDirectionEnum.adParamInput, 0, D2.Value.Date.AddDays(1)))
            End If
            r1 = New ADODB.Recordset
            r1.Open(cmd)
            Dim row2 As DataRow

            ' Cleared only after the query opens, so a failed Open leaves the previous rows
            ' showing.
            table2.Clear()
            While (r1.EOF = False)
                row2 = table2.NewRow
                row2(0) = r1.Fields("Id").Value
                row2(1) = r1.Fields("P_date").Value
                ' The amount is formatted to two decimals, so 150 is shown as "150.00".
                row2(2) = Format(r1.Fields("aml").Value, "0.00")
                ' A type that is null or 0 is labelled as a receipt, and any other value as a
                ' return, in Arabic or English depending on xar_en.
                row2(3) = IIf(IIf(IsDBNull(r1.Fields("type").Value), 0, r1.Fields("type").Value) = 0, IIf(xar_en = 1, "قبض", "Pay"), IIf(xar_en = 1, "مرتجع", "Return"))
                table2.Rows.Add(row2)
                r1.MoveNext()
            End While
            r1.Close()
        End If

err1:
    End Sub

    Private Sub F1_Enter(ByVal sender As Object, ByVal e As System.EventArgs)

    End Sub
    ''' <summary>
    ''' Reloads payments for the current row unless a Dg3 refill is in progress.
    ''' </summary>
    Private Sub F1_RowColChange(ByVal sender As Object, ByVal e As System.EventArgs)
        If xput = 0 Then
            put_pay()
        End If
    End Sub


    ''' <summary>
    ''' Requires permission 17. Opens pay2 for a new entry and passes the patient/company flag (0 or
    ''' 1) and the name from the selected Dg3 row.
    ''' </summary>
    Private Sub Button1_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        If xalow(xuser_perm, 17) Then
            pay2.xnew_ = True
            If RadioButton1.Checked Then pay2.xpat_com = 0 Else pay2.xpat_com = 1
            pay2.xp_name = Dg3.Rows(Dg3.SelectedCells(0).RowIndex).Cells(1).Value.ToString()

            pay2.MdiParent = MDIParent1
            pay2.Show()
        Else
            MsgBox("غير مصرح باستخدام هذا البند", MsgBoxStyle.Critical, xapp)
        End If

    End Sub

    ''' <summary>
    ''' Requires at least one payment row and permission 18. Opens pay2 in edit mode with the same
    ''' flag and name.
    ''' </summary>
    Private Sub Button3_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        If Dg2.RowCount > 0 Then
            If xalow(xuser_perm, 18) Then
                pay2.xnew_ = False
                If RadioButton1.Checked Then pay2.xpat_com = 0 Else pay2.xpat_com = 1
                pay2.xp_name = Dg3.Rows(Dg3.SelectedCells(0).RowIndex).Cells(1).Value.ToString()
                pay2.xid = CLng(Dg3.Rows(Dg3.SelectedCells(0).RowIndex).Cells(0).Value.ToString())
                pay2.MdiParent = MDIParent1
                pay2.Show()
            Else
                MsgBox("غير مصرح باستخدام هذا البند", MsgBoxStyle.Critical, xapp)
            End If
        End If
    End Sub

    Private Sub Button4_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Button4.Click
        Me.Close()
    End Sub

    ''' <summary>
    ''' Requires permission 19. Deletes the payment whose Id is in the first column of the selected
    ''' Dg2 row, then reloads the list.
    ''' </summary>
    Private Sub Button2_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        If xalow(xuser_perm, 19) = True Then
            If Dg2.RowCount > 1 Then
                db.Execute("delete from payment where  id = " & Val(Dg2.Rows(Dg2.SelectedCells(0).RowIndex).Cells(0).Value.ToString()))
                put_pay()
            End If
        Else
            MsgBox("غير مصرح باستخدام هذا البند", MsgBoxStyle.Critical, xapp)
        End If
    End Sub

    ''' <summary>
    ''' Every keystroke re-queries the list with xput raised, then reloads the payments of whichever
    ''' row ends up selected.
    ''' </summary>
    Private Sub TextBox1_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox1.TextChanged
        xput = 1
        put_pat_com()
        xput = 0
        put_pay()
    End Sub

    Private Sub Dg3_CellContentClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles Dg3.CellContentClick

    End Sub

    Private Sub Dg3_RowEnter(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles Dg3.RowEnter

    End Sub

    Private Sub Label1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Label1.Click

    End Sub

    ''' <summary>
    ''' Selection changes caused by Fill are ignored while xput is 1; a change made by the user
    ''' reloads Dg2.
    ''' </summary>
    Private Sub Dg3_SelectionChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles Dg3.SelectionChanged
        If xput = 0 Then put_pay()
    End Sub

    Private Sub RadioButton1_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RadioButton1.CheckedChanged
    End Sub

    ''' <summary>
    ''' Switching between All and From-To, or changing either date, reloads the payments with the
    ''' new date filter.
    ''' </summary>
    Private Sub RadioButton3_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles RadioButton3.Click, RadioButton4.Click, D1.ValueChanged, D2.ValueChanged
        put_pay()
    End Sub
End Class
