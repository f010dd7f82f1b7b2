' Shows the daily expenses of one cash desk, filtered by a main category, a sub category and a
' date range, along with two totals. Load fills the desk combo from cash1 and preselects the desk
' stored in record 1 of cash_def.stk. It then fills dg2 with main categories, Dg1 with the sub
' categories of the selected main row via Put_sub, and Dg3 plus the totals via put_exp. After
' that, entering a dg2 row reloads Dg1 and then the expenses, while entering a Dg1 row, changing a
' date picker or changing the desk reloads only the expenses. The flags xfil and xfil2 silence the
' row-enter handlers of dg2 and Dg1 while those grids are refilled, and every query after Load
' shares the recordset r2, one query at a time.
Imports Microsoft.VisualBasic.Compatibility

Public Class dailyexp1
    ''' <summary>
    ''' r1 only reads the cash desk list at load. r2 is reused by the load loop, Put_sub and
    ''' put_exp, and each of them closes it before the next Open, so these queries run one after
    ''' another and are never nested.
    ''' </summary>
    Dim r1, r2 As ADODB.Recordset
    Public xnew_ As Boolean
    ''' <summary>
    ''' Stays 0 until the first activation. That activation moves the form to the top-left corner
    ''' once, and later activations leave its position alone.
    ''' </summary>
    Dim xopen As Integer
    ''' <summary>
    ''' While xfil is 1, dg2_RowEnter does nothing, so rows added to dg2 during filling don't each
    ''' start a sub category and expense query.
    ''' </summary>
    Dim xfil As Int16
    ''' <summary>
    ''' While xfil2 is 1, Dg1_RowEnter does nothing, for the same reason while Put_sub refills Dg1.
    ''' </summary>
    Dim xfil2 As Int16
    Private Sub dailyexp1_Activated(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Activated
        ' Sets the shared xfrm to 7 on every activation. FormClosed sets it back to 0.
        xfrm = 7
        If xopen = 0 Then
            Me.Location = New Point(0, 0)
            xopen = 1

        End If
    End Sub

    Private Sub dailyexp1_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed

        xfrm = 0
    End Sub

    Private Sub dailyexp1_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        ' Only the key code is forwarded to the shared select_key routine, not the modifier state.
        select_key(e.KeyCode)
    End Sub

    Private Sub dailyexp1_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load
        ' When xar_en is 1 the captions switch to Arabic; otherwise the designer text stays.
        If xar_en = 1 Then
            _Label1_0.Text = "الخزينه"
            _Label1_1.Text = "م رئيسي"
            _Label1_2.Text = "م فرعي"
            _Label1_3.Text = "من"
            _Label1_5.Text = "الي"
            _Label1_4.Text = "اجمالي رئيسي"
            _Label1_6.Text = "اجمالي فرعي"
            Button4.Text = "اغلاق"
            Me.Text = "مصروفات يوميه"

        End If
        r1 = New ADODB.Recordset
        r2 = New ADODB.Recordset
        xfil = 0

        ' Each cash1 row becomes a (ccode, cname) pair in dt. After binding, the combo shows the
        ' name and returns the code as SelectedValue, which put_exp uses as the cash_n filter.
        r1.Open("select * from cash1 ", db)
        Dim dt As New DataTable
        dt.Columns.Add("code", GetType(Integer))
        dt.Columns.Add("name", GetType(String))
        ComboBox1.Items.Clear()
        ComboBox1.SelectedIndex = -1

        While Not r1.EOF

            dt.Rows.Add(r1.Fields("ccode").Value, r1.Fields("cname").Value)
            r1.MoveNext()

        End While
        r1.Close()
        ComboBox1.Text = ""
        ComboBox1.SelectedItem = -1
        ComboBox1.DataSource = dt
        ComboBox1.DisplayMember = "name"
        ComboBox1.ValueMember = "code"

        Dim txn As Integer
        txn = FreeFile()
        Dim spos As cash_t
        ' The record length is Len(spos), so record 1 maps onto exactly one cash_t. If reading it
        ' throws, desk 0 is used instead.
        FileOpen(txn, My.Application.Info.DirectoryPath & "\cash_def.stk", OpenMode.Random, , , Len(spos))
        Try
            FileGet(txn, spos, 1)
        Catch ex As Exception
            spos.xcash = 0
        End Try

        FileClose(txn)
        ' Selecting by value picks the desk whose ccode equals the stored xcash.
        ComboBox1.SelectedValue = spos.xcash


        ' dg2 holds code and name of the main categories, Dg1 the same for sub categories, and Dg3
        ' the expense rows. All cells are read-only.
        dg2.ColumnCount = 2
        dg2.DefaultCellStyle.BackColor = Color.AliceBlue
        dg2.Columns(0).DefaultCellStyle.Font = New Font("tahoma", 9, FontStyle.Bold)
        dg2.Columns(1).DefaultCellStyle.Font = New Font("tahoma", 9, FontStyle.Bold)
        dg2.ColumnHeadersDefaultCellStyle.Font = New Font("tahoma", 9, FontStyle.Bold)
        dg2.ColumnHeadersDefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
        dg2.Columns(0).Width = 50
        dg2.Columns(1).Width = 180
        dg2.Columns(0).HeaderText = IIf(xar_en = 1, "كود", "Code")
        dg2.Columns(1).HeaderText = IIf(xar_en = 1, "مصروف رئيسيس", "Main Exp.")
        dg2.Columns(0).ReadOnly = True
        dg2.Columns(1).ReadOnly = True
        Dg1.ColumnCount = 2
        Dg1.DefaultCellStyle.BackColor = Color.AliceBlue
        Dg1.Columns(0).DefaultCellStyle.Font = New Font("tahoma", 9, FontStyle.Bold)
        Dg1.Columns(1).DefaultCellStyle.Font = New Font("tahoma", 9, FontStyle.Bold)
        Dg1.ColumnHeadersDefaultCellStyle.Font = New Font("tahoma", 9, FontStyle.Bold)
        Dg1.ColumnHeadersDefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
        Dg1.Columns(0).Width = 50
        Dg1.Columns(1).Width = 180
        Dg1.Columns(0).HeaderText = IIf(xar_en = 1, "كود", "Code")
        Dg1.Columns(1).HeaderText = IIf(xar_en = 1, "مصروف فرعي", "Sub Exp.")
        Dg1.Columns(0).ReadOnly = True
        Dg1.Columns(1).ReadOnly = True
        Dg3.ColumnCount = 5
        Dg3.DefaultCellStyle.BackColor = Color.AliceBlue
        Dg3.Columns(0).DefaultCellStyle.Font = New Font("tahoma", 9, FontStyle.Bold)
        Dg3.Columns(1).DefaultCellStyle.Font = New Font("tahoma", 9, FontStyle.Bold)
        Dg3.Columns(2).DefaultCellStyle.Font = New Font("tahoma", 9, FontStyle.Bold)
        Dg3.ColumnHeadersDefaultCellStyle.Font = New Font("tahoma", 9, FontStyle.Bold)
        Dg3.ColumnHeadersDefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
        Dg3.Columns(0).Width = 80
        Dg3.Columns(1).Width = 100
        Dg3.Columns(2).Width = 250
        ' Hidden columns 3 and 4 hold keys rather than display data. put_exp writes the expense
        ' serial into column 3.
        Dg3.Columns(3).Visible = False
        Dg3.Columns(4).Visible = False
        Dg3.Columns(0).HeaderText = IIf(xar_en = 1, "القيمه", "Value")
        Dg3.Columns(1).HeaderText = IIf(xar_en = 1, "التاريخ", "Date")
        Dg3.Columns(2).HeaderText = IIf(xar_en = 1, "البيان", "Note")
        Dg3.Columns(0).ReadOnly = True
        Dg3.Columns(1).ReadOnly = True
        Dg3.Columns(2).ReadOnly = True

        ' xfil is 1 while rows are appended, so dg2_RowEnter stays quiet. ax is the index of the
        ' row just added by Rows.Add.
        xfil = 1
        Dim ax As Integer
        r2.Open("select * from mainx Order By code", db, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic)
        ax = 0
        dg2.Rows.Clear()
        While r2.EOF = False
            dg2.Rows.Add()
            dg2.Rows(ax).Cells(0).Value = r2.Fields("code").Value
            dg2.Rows(ax).Cells(1).Value = r2.Fields("name").Value
            ax = ax + 1
            r2.MoveNext()
        End While
        r2.Close()


        xfil = 0
        ' Dg1 and Dg3 are loaded at startup once dg2 has a row.
        If dg2.RowCount > 0 Then
            xfil2 = 1

            Put_sub()
            xfil2 = 0
        End If
        If dg2.RowCount > 0 Then
            put_exp()
        End If

    End Sub
    Sub Put_sub()
        ' The main code comes from the row of the first selected cell in dg2 and is read through
        ' Val, so "12" gives 12 and an empty cell gives 0. At least one cell of dg2 must be
        ' selected, or the index lookup fails.
        r2.Open("select * from subx where mcode =" & Val(dg2.Rows(dg2.SelectedCells(0).RowIndex).Cells(0).Value.ToString) & " Order By code", db, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic)
        Dim i As Integer
        i = 0
        ' Dg1 is cleared and then refilled in code order. i is the index of the row just appended.
        Dg1.Rows.Clear()
        While r2.EOF = False
            Dg1.Rows.Add()
            Dg1.Rows(i).Cells(0).Value = r2.Fields("code").Value
            Dg1.Rows(i).Cells(1).Value = r2.Fields("name").Value
            i = i + 1
            r2.MoveNext()

        End While
        r2.Close()
    End Sub
    Sub put_exp()
        Dim dat1 As String
        Dim dat2 As String
        ' The two strings cover whole days: from midnight of D1 to 23:59:59 of D2. If both pickers
        ' show the same day, the range is that single day, and the strings go into the SQL as
        ' quoted literals compared with expdate.
        dat1 = Format(D1.Value.Date, "yyyy/MM/dd 00:00:00")
        dat2 = Format(D2.Value.Date, "yyyy/MM/dd 23:59:59")

        ' With no cash desk text, nothing is queried, and the grids and totals keep their old
        ' contents. Typed text that names no desk filters on desk 0.
        If ComboBox1.Text = "" Then
            Exit Sub
        End If
        ' Needs a selected cell in dg2, and in Dg1 when it has rows. With no sub category in Dg1
        ' the scode filter is 0, which no expense has, so the rows and the sub total are empty.
        r2.Open("select * from dailyexp where cash_n = " & Val(ComboBox1.SelectedValue) & " And mcode =" & Val(dg2.Rows(dg2.SelectedCells(0).RowIndex).Cells(0).Value.ToString) & " And scode =" & Val(If(Dg1.RowCount = 0, "", Dg1.Rows(Dg1.SelectedCells(0).RowIndex).Cells(0).Value.ToString)) & " and (expdate >='" & dat1 & "'  and expdate <='" & dat2 & "')  order by serial,expdate,value", db, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic)
        Dim i As Integer
        i = 0
        Dg3.Rows.Clear()
        While r2.EOF = False
            Dg3.Rows.Add()
            ' The value is shown with two decimals, so 12.5 becomes 12.50, and the date is shown
            ' without its time.
            Dg3.Rows(i).Cells(0).Value = VB6.Format(r2.Fields("Value").Value, "0.00")
            Dg3.Rows(i).Cells(1).Value = Format(r2.Fields("expdate").Value, "yyyy/MM/dd")
            Dg3.Rows(i).Cells(2).Value = r2.Fields("Notes").Value
            ' Hidden column 3 ends up holding the serial, or 0 when it is null. delete_exp uses
            ' this value as its key.
            Dg3.Rows(i).Cells(3).Value = IIf(IsDBNull(r2.Fields("cash_n").Value), 0, r2.Fields("cash_n").Value)
            Dg3.Rows(i).Cells(3).Value = IIf(IsDBNull(r2.Fields("serial").Value), 0, r2.Fields("serial").Value)
            i = i + 1
            r2.MoveNext()

        End While
        r2.Close()
        ' The main total leaves out the scode filter, so it sums every sub category of the
        ' selected main category for the same desk and dates. A null sum, meaning no matching
        ' rows, shows as 0.00.
        r2.Open("select sum(value) as tot from dailyexp where cash_n = " & Val(ComboBox1.SelectedValue) & " and mcode =" & Val(dg2.Rows(dg2.SelectedCells(0).RowIndex).Cells(0).Value.ToString) & " and (expdate >='" & dat1 & "'  and expdate <='" & dat2 & "')", db, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic)
        _Text1_2.Text = VB6.Format(IIf(IsDBNull(r2.Fields("tot").Value), 0, r2.Fields("tot").Value), "0.00")
        r2.Close()
        ' The sub total adds the scode filter, so it equals the sum of the rows listed in Dg3.
        r2.Open("select sum(value) as tot from dailyexp where cash_n = " & Val(ComboBox1.SelectedValue) & " and mcode =" & Val(dg2.Rows(dg2.SelectedCells(0).RowIndex).Cells(0).Value.ToString) & " And scode =" & Val(If(Dg1.RowCount = 0, "", Dg1.Rows(Dg1.SelectedCells(0).RowIndex).Cells(0).Value.ToString)) & " and (expdate >='" & dat1 & "'  and expdate <='" & dat2 & "')", db, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic)
        _Text1_3.Text = VB6.Format(IIf(IsDBNull(r2.Fields("tot").Value), 0, r2.Fields("tot").Value), "0.00")
        r2.Close()
    End Sub
    Private Sub _Text1_0_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles _Text1_0.TextChanged
        ' Both flags are raised so that refilling Dg1 fires no row-enter handler. The expenses are
        ' then loaded exactly once by the explicit put_exp call.
        xfil = 1
        xfil2 = 1
        Put_sub()
        put_exp()

        xfil = 0
        xfil2 = 0
    End Sub

    Private Sub _Text1_1_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles _Text1_1.TextChanged
        ' A change here reloads only the expenses and totals, not the sub categories.
        put_exp()
    End Sub

    Private Sub D1_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles D1.ValueChanged, D2.ValueChanged
        ' Both pickers refresh the list once dg2 holds the main categories.
        If dg2.RowCount > 0 Then

            put_exp()
        Else

        End If
    End Sub

    Private Sub F1_Enter(ByVal sender As System.Object, ByVal e As System.EventArgs)
    End Sub

    Private Sub F1_RowColChange(ByVal sender As System.Object, ByVal e As System.EventArgs)
        xfil2 = 1
        Put_sub()
        xfil2 = 0
        If Dg3.RowCount > 1 Then
            put_exp()
        Else
            put_exp()
        End If
    End Sub

    Private Sub F2_Enter(ByVal sender As System.Object, ByVal e As System.EventArgs)

    End Sub

    Private Sub F2_RowColChange(ByVal sender As System.Object, ByVal e As System.EventArgs)

        put_exp()
    End Sub


    Private Sub Button5_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        ' xalow checks right 27 in xuser_perm. dailyexp2 receives the desk text and the trimmed
        ' names from column 1 of the selected main and sub rows, not their codes.
        If xalow(xuser_perm, 27) Then
            dailyexp2.xnew_ = True
            dailyexp2.xcash = ComboBox1.Text
            dailyexp2.ymcode = Trim(dg2.Rows(dg2.SelectedCells(0).RowIndex).Cells(1).Value.ToString)
            dailyexp2.xscode = Trim(Dg1.Rows(Dg1.SelectedCells(0).RowIndex).Cells(1).Value.ToString)
            dailyexp2.MdiParent = MDIParent1
            dailyexp2.Show()
        Else
            MsgBox("غير مصرح باستخدام هذا البند", MsgBoxStyle.Critical, xapp)

        End If
    End Sub

    Private Sub Button3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        If dg2.RowCount > 1 Then

            ' Right 28 is checked here, and the selected names are passed the same way as in
            ' Button5_Click.
            If xalow(xuser_perm, 28) Then
                dailyexp2.xnew_ = False
                dailyexp2.ymcode = Trim(dg2.Rows(dg2.SelectedCells(0).RowIndex).Cells(1).Value.ToString)
                dailyexp2.xscode = Trim(Dg1.Rows(Dg1.SelectedCells(0).RowIndex).Cells(1).Value.ToString)
                dailyexp2.xser = (Val(Dg3.Rows(Dg3.SelectedCells(0).RowIndex).Cells(4).Value.ToString))
                dailyexp2.MdiParent = MDIParent1
                dailyexp2.Show()
            Else
                MsgBox("غير مصرح باستخدام هذا البند", MsgBoxStyle.Critical, xapp)

            End If
        End If

    End Sub

    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        ' Right 29 is needed before delete_exp asks for confirmation.
        If xalow(xuser_perm, 29) Then
            delete_exp()


        Else
            MsgBox("غير مصرح باستخدام هذا البند", MsgBoxStyle.Critical, xapp)

        End If
    End Sub
    Sub delete_exp()
        Dim a As Integer
        If dg2.RowCount > 0 Then
            ' DefaultButton2 makes No the default answer, so pressing Enter doesn't delete. On
            ' Yes, the row whose serial is in hidden column 3 is deleted, and put_exp reloads the
            ' list and both totals.
            a = MsgBox("هل تريد الإلغاء ؟ ", MsgBoxStyle.YesNo Or MsgBoxStyle.DefaultButton2 Or MsgBoxStyle.Critical, xapp)
            If a = MsgBoxResult.Yes Then

                db.Execute("delete  from dailyexp where serial = " & Val(Dg3.Rows(Dg3.SelectedCells(0).RowIndex).Cells(3).Value.ToString))
                put_exp()
            End If
        End If
    End Sub
    Private Sub Button4_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button4.Click
        ' Closing the form raises FormClosed, which resets xfrm.
        Me.Close()
    End Sub

    Private Sub dg2_CurrentCellChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles dg2.CurrentCellChanged

    End Sub

    Private Sub dg2_RowEnter(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles dg2.RowEnter
        ' xfil is 1 during Load and during _Text1_0_TextChanged, so this handler only reacts to
        ' rows the user enters.
        If xfil = 0 Then
            ' Mono raises RowEnter before it selects the entered row, which the reads below need.
            dg2.ClearSelection() : dg2.Rows(e.RowIndex).Cells(0).Selected = True
            ' xfil2 stops the rows that Put_sub adds to Dg1 from re-entering Dg1_RowEnter.
            xfil2 = 1
            Put_sub()
            xfil2 = 0
            ' Both branches run put_exp. With at most one sub row, Dg3 is cleared first, so if
            ' put_exp exits early on an empty desk text, the list ends up empty rather than
            ' showing rows of the previous category.
            If Dg1.RowCount > 1 Then
                put_exp()
            Else
                Dg3.Rows.Clear()
                put_exp()
            End If
        End If
    End Sub

    Private Sub dg2_SelectionChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles dg2.SelectionChanged

    End Sub

    Private Sub Dg1_CurrentCellChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles Dg1.CurrentCellChanged

    End Sub

    Private Sub Dg1_SelectionChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles Dg1.SelectionChanged

    End Sub

    Private Sub Dg1_CellContentClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles Dg1.CellContentClick

    End Sub

    Private Sub Dg1_RowEnter(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles Dg1.RowEnter
        ' This runs only outside Put_sub. The entered cell is selected first, the same way as in
        ' dg2_RowEnter, so put_exp reads the code of the row just entered.
        If xfil2 = 0 Then
            Dg1.ClearSelection() : Dg1.Rows(e.RowIndex).Cells(0).Selected = True
            put_exp()

        End If
    End Sub

    Private Sub dg2_CellContentClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles dg2.CellContentClick

    End Sub

    Private Sub ComboBox1_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ComboBox1.SelectedIndexChanged
        ' Load sets the cash box before dg2 is filled; from then on a change refreshes the list.
        If dg2.RowCount > 0 Then put_exp()
    End Sub
End Class
