' The form lists bookings from test_data, joined to patient and deprat, in the grid Dg3. They are
' filtered by a date range, a status radio button, a serial-or-name box and a department combo.
' Load builds the table's columns, fills ComboBox5 and a column of buttons on Panel1 from deprat,
' then calls put_data. Most filter controls call put_data again when they change or are clicked,
' and it rebuilds the WHERE clause, refills the shared table and tints cancelled rows pink. A
' department button checks the permission and the open shift of the cash desk read from
' cash_def.stk, then opens reserv2 for a new booking, and the next Activated reloads the list.
Imports System.Data.SqlClient
Imports Microsoft.VisualBasic.Compatibility
Public Class reser1
    Dim r1 As ADODB.Recordset
    ''' <summary>
    ''' Stays 0 until the first Activated, so the form is moved to the top-left corner only once,
    ''' not on every reactivation.
    ''' </summary>
    Dim xopen As Int16
    ''' <summary>
    ''' Shared by Load, which adds its columns, and put_data, which clears and refills its rows; Dg3
    ''' is bound to it once, so each refill shows without rebinding.
    ''' </summary>
    Dim table As DataTable = New DataTable
    ''' <summary>
    ''' Load sets it to 0 and a department button sets it to 1; nothing in this class sets it back,
    ''' so after the first booking every activation reloads the list.
    ''' </summary>
    Public xll As Integer

    Private Sub reser1_Activated(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Activated
        xfrm = 10
        If xopen = 0 Then
            Me.Location = New System.Drawing.Point(0, 0)
            xopen = 1
        End If

        xfrm = 10
        ' Activated also fires when the user comes back from reserv2, so the list is refetched
        ' only once a booking form has been opened from here.
        If xll = 1 Then
            put_data()
        End If
    End Sub

    Private Sub reser1_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        xfrm = 0
    End Sub

    Private Sub reser1_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        Call select_key(e.KeyCode)
    End Sub

    Private Sub reser1_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        Dim x, y As Int64
        Dim xfont As Font
        Dim record As ADODB.Recordset
        Dim iz As Int16
        Dim button_name As Int64
        ' Load itself calls put_data at its end, so activations before any booking need no reload.
        xll = 0
        ' With xar_en = 1 the labels, radio buttons and caption get the Arabic texts; otherwise
        ' the designer's texts stay.
        If xar_en = 1 Then
            _Label1_5.Text = "الي"
            _Label1_3.Text = "من"
            Label2.Text = "بحث"
            Label26.Text = "العياده1"
            Me.Text = "حجوزات"
            Button1.Text = "إغلاق"
            RadioButton7.Text = "الكل"
            RadioButton1.Text = "حجـــز"
            RadioButton2.Text = "تأكيد حجز"
            RadioButton3.Text = "إلغــــاء حجــز"
        End If
        ' Column order matters, because put_data finds the State text at index 4. Only columns 0
        ' to 7 get fonts and widths here, and 0 to 8 headers.
        table.Columns.Add("مسلسل", GetType(String))
        table.Columns.Add("الاسم", GetType(String))
        table.Columns.Add("التاريخ", GetType(Date))
        table.Columns.Add("الوقت", GetType(String))
        table.Columns.Add("الحاله", GetType(String))
        table.Columns.Add("العياده", GetType(String))
        table.Columns.Add("يومي", GetType(String))
        table.Columns.Add("سرير", GetType(String))
        table.Columns.Add("خزينه", GetType(String))
        ' Binding here makes the grid generate its columns from the table, so Dg3.Columns(0) to
        ' (8) exist for the styling below and line up with the table's column order.
        Dg3.DataSource = table
        Dg3.DefaultCellStyle.BackColor = Color.White
        Dg3.CellBorderStyle = DataGridViewCellBorderStyle.Raised
        Dg3.Columns(0).DefaultCellStyle.Font = New Font("calibri", 12, FontStyle.Bold)
        Dg3.Columns(1).DefaultCellStyle.Font = New Font("calibri", 12, FontStyle.Bold)
        Dg3.Columns(2).DefaultCellStyle.Font = New Font("calibri", 12, FontStyle.Bold)
        Dg3.Columns(3).DefaultCellStyle.Font = New Font("calibri", 12, FontStyle.Bold)
        Dg3.Columns(4).DefaultCellStyle.Font = New Font("calibri", 12, FontStyle.Bold)
        Dg3.Columns(5).DefaultCellStyle.Font = New Font("calibri", 12, FontStyle.Bold)
        Dg3.Columns(6).DefaultCellStyle.Font = New Font("calibri", 12, FontStyle.Bold)
        Dg3.Columns(7).DefaultCellStyle.Font = New Font("calibri", 12, FontStyle.Bold)

        Dg3.ColumnHeadersDefaultCellStyle.Font = New Font("calibri", 12, FontStyle.Bold)


        Dg3.ColumnHeadersDefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
        Dg3.Columns(0).Width = 80
        Dg3.Columns(1).Width = 200
        Dg3.Columns(2).Width = 100
        Dg3.Columns(3).Width = 80
        Dg3.Columns(4).Width = 80
        Dg3.Columns(5).Width = 150
        Dg3.Columns(6).Width = 80
        Dg3.Columns(7).Width = 50

        Dg3.Columns(0).HeaderText = IIf(xar_en = 1, "مسلسل", "Serial")
        Dg3.Columns(1).HeaderText = IIf(xar_en = 1, "الاسم", "Name")
        Dg3.Columns(2).HeaderText = IIf(xar_en = 1, "التاريخ", "Date")
        Dg3.Columns(3).HeaderText = IIf(xar_en = 1, "الوقت", "Time")
        Dg3.Columns(4).HeaderText = IIf(xar_en = 1, "الحاله", "State")
        Dg3.Columns(5).HeaderText = IIf(xar_en = 1, "العياده", "Type")
        Dg3.Columns(6).HeaderText = IIf(xar_en = 1, "م يومي", "d_ser")
        Dg3.Columns(7).HeaderText = IIf(xar_en = 1, "سرير", "bed")
        ' Column 8 gets a header here but keeps the default font and width, since the font and
        ' width steps stop at column 7.
        Dg3.Columns(8).HeaderText = IIf(xar_en = 1, "خزينه", "cash")

        Dg3.Columns(0).ReadOnly = True
        Dg3.Columns(1).ReadOnly = True
        Dg3.Columns(2).ReadOnly = False
        Dg3.Columns(3).ReadOnly = False
        ' This replaces the column 6 header set above with the Arabic text whatever xar_en is.
        Dg3.Columns(6).HeaderText = "م يومي"
        xfrm = 10
        r1 = New ADODB.Recordset
        record = New ADODB.Recordset
        ' With pub_xlis_srt_show = 1 every department is listed in the table's own order;
        ' otherwise only rows whose show is 1 or null, ordered by sort.
        If pub_xlis_srt_show = 1 Then
            record.Open("select * from deprat ", db)
        Else
            record.Open("select * from deprat where isnull(show,1) = 1 order by sort", db)
        End If
        ComboBox5.Items.Clear()
        iz = 0
        While Not record.EOF
            ' A null name becomes a space, which Trim empties, so an item is still added and the
            ' index stays aligned with the code stored next.
            ComboBox5.Items.Add(Trim(IIf(IsDBNull(record.Fields("name").Value), " ", record.Fields("name").Value)))
            ' iz is the index of the item just added, pairing each combo item with its department
            ' code; put_data reads it back with GetItemData.
            VB6.SetItemData(ComboBox5, iz, record.Fields("code").Value)
            iz += 1
            record.MoveNext()
        End While
        record.Close()
        ' The combo is left blank, so the first put_data adds no department filter.
        ComboBox5.Text = ""
        ComboBox5.SelectedItem = -1
        If pub_xlis_srt_show = 1 Then
            ' The same query as for the combo, so the buttons show the same departments in the
            ' same order.
            record.Open("select * from deprat ", db)
        Else
            record.Open("select * from deprat where isnull(show,1) = 1 order by sort", db)
        End If
        xfont = New Font("Tahoma", 10, FontStyle.Bold)
        iz = 0
        ' x stays 1 and y grows by 31 per button (29 high plus a 2-pixel gap): the first button
        ' sits at (1,1), the second at (1,32), the third at (1,63).
        x = 1
        y = 1
        button_name = 1
        While Not record.EOF
            Dim button As New Button()
            button.Size = New Size(270, 29)
            button.Name = "button" & Trim(Str(button_name))
            button.Location = New Size(x, y)
            button.Text = record.Fields("name").Value
            ' Tag holds the department code, but the click handler hands reserv2 the button's
            ' Text, not this code.
            button.Tag = record.Fields("code").Value
            button.RightToLeft = Windows.Forms.RightToLeft.Yes
            button.ForeColor = Color.Red
            ' Every department button shares one handler, which tells them apart by sender.
            AddHandler button.Click, AddressOf xbutton_click
            Me.Panel1.Controls.Add(button)
            button.Font = xfont
            y = y + 31
            record.MoveNext()
        End While
        record.Close()
        put_data()
    End Sub

    Friend Sub xbutton_click(ByVal sender As Object, ByVal e As System.EventArgs)
        ' The body runs only when xalow returns true for xuser_perm and 12; otherwise the
        ' not-allowed message below is shown.
        If xalow(xuser_perm, 12) Then
            Dim xcstdf As New cash_t
            Dim i As Integer
            Dim xcash As Integer
            Dim record As ADODB.Recordset
            ' cash_def.stk is read as a random-access file whose record length is Len(cash_t);
            ' record 1 holds the cash desk number. A failed read sets it to 0.
            i = FreeFile()
            FileOpen(i, My.Application.Info.DirectoryPath & "\cash_def.stk", OpenMode.Random, , , Len(xcstdf))
            Try
                FileGet(i, xcstdf, 1)
            Catch ex As Exception
                xcstdf.xcash = 0
            End Try
            FileClose(i)
            xcash = xcstdf.xcash
            record = New ADODB.Recordset
            ' Shifts for this cash desk come back ordered by scode, so MoveLast reaches the
            ' highest scode. No shift rows lets the booking go ahead. An e_date on that last shift
            ' (a closed shift) blocks it.
            record.Open("select * from shift where   cash_no = " & xcash & " order by scode ", db, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic)
            If record.RecordCount = 0 Then
            Else
                record.MoveLast()
                If IsDBNull(record.Fields("e_date").Value) Then
                Else
                    MsgBox("لا يمكن تسجيل حجز بدون فتح ورديه جديده", MsgBoxStyle.OkOnly, xapp)
                    Exit Sub
                End If
            End If
            ' The list is disabled while reserv2 is open.
            Me.Enabled = False
            ' xnew and the department name are set before Show, so they are in place when reserv2
            ' opens.
            reserv2.xnew = True
            Dim button As Button
            button = sender
            reserv2.xdep = button.Text
            reserv2.MdiParent = MDIParent1
            ' Flags this form to reload in Activated when focus comes back.
            xll = 1

            reserv2.Show()

        Else
            MsgBox("غير مصرح باستخدام هذا البند", MsgBoxStyle.Critical, xapp)
        End If
    End Sub

    ''' <summary>
    ''' Builds the WHERE clause from the filter controls, with the dates and name passed as
    ''' parameters and the status, serial and department code written in as numbers. It then refills
    ''' table and tints cancelled rows.
    ''' </summary>
    Public Sub put_data()


        Dim date_from, date_to As DateTime
        Dim tab As Int16
        Dim pname_filter As String = Nothing
        ' Format gives a string that is turned back into a DateTime at midnight, so both bounds
        ' are midnight. With D1 and D2 both on the same day, the range runs from that day at
        ' 00:00:00 to that same instant.
        date_from = Format(D1.Value.Date, "yyyy/MM/dd 00:00:00")
        date_to = Format(D2.Value.Date, "yyyy/MM/dd 00:00:00")


        ' RadioButton1, 2 and 3 map to stat 0, 1 and 2, and RadioButton7 maps to 3, which means no
        ' status filter; if none of the four is checked, tab keeps its default 0.
        If RadioButton1.Checked Then
            tab = 0
        ElseIf RadioButton2.Checked Then
            tab = 1
        ElseIf RadioButton3.Checked Then
            tab = 2
        ElseIf RadioButton7.Checked Then
            tab = 3
        End If
        Dim xwh As String
        xwh = " where ( date >= @date_from and date <= @date_to)"

        If tab = 3 Then
        Else
            xwh = xwh & " AND stat = " & tab
        End If
        If TextBox1.Text <> "" Then
            ' Val reads a leading number: "12ab" gives 12 and filters by serial, while "ahmed" or
            ' "0" gives 0 and searches pname for the text.
            If Val(TextBox1.Text) <> 0 Then
                xwh = xwh & " And serial = " & Val(TextBox1.Text)
            Else
                xwh = xwh & " And pname like @pname"
                pname_filter = TextBox1.Text
            End If
        End If
        If ComboBox5.SelectedIndex <> -1 Then
            ' The department code comes from the item data stored at the same index in Load; a
            ' name still being typed filters nothing.
            xwh = xwh & " and r_type = " & VB6.GetItemData(ComboBox5, ComboBox5.SelectedIndex)
        End If

        ' Fill matches result columns to table's columns by name. The Arabic aliases equal the
        ' names Load gives. Rows with a null d_ser sort as 1000, so after daily
        ' serials below 1000.
        Dim sda As New SqlDataAdapter("select test_data.serial as مسلسل, patient.pname as الاسم, convert(varchar, test_data.rdate, 111) as التاريخ,convert(varchar, test_data.rdate, 8) as الوقت, case when  stat = 0 then 'حجز' else case when stat = 1  then 'تأكيد' else 'إلغاء' end end as الحاله, deprat.name as العياده, d_ser as يومي,  test_data.bed_no as سرير, test_data.csh_code as خزينه FROM test_data LEFT OUTER JOIN deprat ON test_data.r_type = deprat.code LEFT OUTER JOIN patient ON test_data.pcode = patient.pcode  " + xwh + " Order By isnull(d_ser,1000),serial", cnn)
        sda.SelectCommand.Parameters.AddWithValue("@date_from", date_from)
        sda.SelectCommand.Parameters.AddWithValue("@date_to", date_to)
        If pname_filter IsNot Nothing Then
            ' The wildcards make it a contains match, and the parameter is added only when the
            ' name branch put @pname into the clause.
            sda.SelectCommand.Parameters.AddWithValue("@pname", "%" & pname_filter & "%")
        End If

        ' Clear drops the rows but keeps Load's columns, which Fill matches by the Arabic aliases.
        table.Clear()

        sda.Fill(table)

        ' Cell 4 holds the status text from the CASE; the text compared here is the one returned
        ' when stat is neither 0 nor 1.
        For row_i As Integer = 0 To Dg3.Rows.Count - 1

            If IIf(IsDBNull(Dg3.Rows(row_i).Cells.Item(4).Value), 0, Dg3.Rows(row_i).Cells.Item(4).Value) = "إلغاء" Then
                Dg3.Rows(row_i).DefaultCellStyle.BackColor = Color.Pink
            End If

        Next
        Dg3.Refresh()
    End Sub

    Private Sub RadioButton3_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RadioButton3.CheckedChanged

    End Sub

    Private Sub Label1_3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles _Label1_3.Click

    End Sub

    ''' <summary>
    ''' One handler for both date pickers, so changing either bound re-queries.
    ''' </summary>
    Private Sub D2_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles D1.ValueChanged, D2.ValueChanged
        put_data()
    End Sub

    Private Sub RadioButton2_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RadioButton2.CheckedChanged
        put_data()
    End Sub

    Private Sub RadioButton1_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RadioButton1.CheckedChanged

    End Sub

    Private Sub RadioButton1_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles RadioButton1.Click
        put_data()
    End Sub

    ''' <summary>
    ''' Each keystroke re-queries, so typing a name searches as it grows.
    ''' </summary>
    Private Sub TextBox1_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox1.TextChanged
        put_data()
    End Sub

    Private Sub RadioButton3_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles RadioButton3.Click
        put_data()
    End Sub

    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        Me.Close()
    End Sub

    Private Sub RadioButton6_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RadioButton6.CheckedChanged

    End Sub

    ''' <summary>
    ''' RadioButton4, 5, 6 and 8 re-run put_data on click, though put_data reads only RadioButton1,
    ''' 2, 3 and 7.
    ''' </summary>
    Private Sub RadioButton6_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles RadioButton6.Click
        put_data()
    End Sub

    Private Sub RadioButton5_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RadioButton5.CheckedChanged

    End Sub

    Private Sub RadioButton5_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles RadioButton5.Click
        put_data()
    End Sub

    Private Sub RadioButton4_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RadioButton4.CheckedChanged

    End Sub

    Private Sub RadioButton4_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles RadioButton4.Click
        put_data()
    End Sub

    Private Sub RadioButton8_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RadioButton8.CheckedChanged

    End Sub

    Private Sub RadioButton8_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles RadioButton8.Click
        put_data()
    End Sub

    Private Sub RadioButton7_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RadioButton7.CheckedChanged

    End Sub

    Private Sub RadioButton7_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles RadioButton7.Click
        put_data()
    End Sub

    Private Sub Label1_5_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles _Label1_5.Click

    End Sub

    Private Sub Label2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Label2.Click

    End Sub

    Private Sub Dg3_CellContentClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles Dg3.CellContentClick

    End Sub

    Private Sub ComboBox5_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)
        put_data()
    End Sub

    Private Sub ComboBox5_SelectedValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)
        put_data()
    End Sub

    Private Sub ComboBox5_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs)
        put_data()
    End Sub

    ''' <summary>
    ''' Both SelectedIndexChanged and TextChanged are wired to put_data, so picking an item can
    ''' query twice.
    ''' </summary>
    Private Sub ComboBox5_SelectedIndexChanged_1(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ComboBox5.SelectedIndexChanged
        put_data()
    End Sub

    Private Sub ComboBox5_TextChanged1(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ComboBox5.TextChanged
        put_data()
    End Sub

    ''' <summary>
    ''' Repeats put_data's pink pass over the rows Load fetched, once the form is first displayed.
    ''' </summary>
    Private Sub reser1_Shown(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Shown
        For i As Integer = 0 To Dg3.Rows.Count - 1

            If IIf(IsDBNull(Dg3.Rows(i).Cells.Item(4).Value), 0, Dg3.Rows(i).Cells.Item(4).Value) = "إلغاء" Then
                Dg3.Rows(i).DefaultCellStyle.BackColor = Color.Pink
            End If

        Next
        Dg3.Refresh()
    End Sub
End Class
