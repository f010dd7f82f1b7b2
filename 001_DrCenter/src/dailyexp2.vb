Imports ADODB
''' <summary>
''' Adds or edits one dailyexp row. For a new entry the caller gives the cash box and expense names;
''' for an edit it gives the serial in xser.
''' </summary>
Public Class dailyexp2
    Public xnew_ As Boolean
    ''' <summary>The cash box, main and sub expense of a new entry, given by their names as dailyexp1 shows them.</summary>
    Public xcash, ymcode, xscode As String
    Public xser As Integer
    ''' <summary>
    ''' One recordset serves every query on the form. Each use closes it before the next Open.
    ''' </summary>
    Dim r1 As Recordset
    Private Sub dailyexp2_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        xfrm = 0
        r1 = New Recordset
        If xar_en = 1 Then
            Label1.Text = "الخزينه"
            Label2.Text = "م رئيسي"
            Label3.Text = "م فرعي"
            Label4.Text = "القيمه"
            Label5.Text = "التاريخ"
            Label6.Text = "البيان"
            Button2.Text = "حفظ"
            Button3.Text = "اغلاق"
        End If
        ' The combos display the trimmed name and return the code as SelectedValue. Button2 saves
        ' that code.
        fill(ComboBox1, "select * from cash1 order by ccode", "ccode", "cname")
        fill(ComboBox2, "select * from mainx order by code", "code", "name")
        If xnew_ = True Then
            Me.Text = IIf(xar_en = 1, "اضافة مصروف", "Add Expense")
            ' Items are chosen by exact display text. A name that is not listed leaves the index
            ' at -1.
            ComboBox1.SelectedIndex = ComboBox1.FindStringExact(xcash)
            ComboBox2.SelectedIndex = ComboBox2.FindStringExact(ymcode)
            ' The sub expense list depends on the main expense, so it is filled after ComboBox2 is
            ' set and before ComboBox3 is chosen.
            put_sub()
            ComboBox3.SelectedIndex = ComboBox3.FindStringExact(xscode)
            D1.Value = Now
        Else
            Me.Text = IIf(xar_en = 1, "تعديل مصروف", "Edit Expense")
            r1.Open(ser_cmd(xser))
            ComboBox1.SelectedValue = r1.Fields("cash_n").Value
            ComboBox2.SelectedValue = r1.Fields("mcode").Value
            ' scode is held here because put_sub below refills ComboBox3 and clears its selection.
            ' put_sub must also wait until r1 is closed, since fill opens r1.
            Dim xs As Object = r1.Fields("scode").Value
            TextBox1.Text = r1.Fields("value").Value.ToString
            D1.Value = r1.Fields("expdate").Value
            TextBox2.Text = r1.Fields("notes").Value.ToString
            r1.Close()
            put_sub()
            ComboBox3.SelectedValue = xs
        End If
    End Sub
    ''' <summary>
    ''' src is plain SQL text from Load or a parameterised Command from put_sub. The named code and
    ''' name columns are copied into a two-column table.
    ''' </summary>
    Private Sub fill(ByVal cb As ComboBox, ByVal src As Object, ByVal xc As String, ByVal xn As String)
        Dim dt As New DataTable
        dt.Columns.Add("code", GetType(Integer))
        dt.Columns.Add("name", GetType(String))
        r1.Open(src, db)
        While Not r1.EOF
            dt.Rows.Add(r1.Fields(xc).Value, Trim(r1.Fields(xn).Value.ToString))
            r1.MoveNext()
        End While
        r1.Close()
        cb.DataSource = dt
        cb.DisplayMember = "name"
        cb.ValueMember = "code"
    End Sub
    ''' <summary>The sub expenses of the main expense now chosen.</summary>
    Private Sub put_sub()
        Dim cmd As New Command
        cmd.ActiveConnection = db
        cmd.CommandText = "select * from subx where mcode = ? order by code"
        ' When no main expense is chosen, the query runs with mcode 0.
        cmd.Parameters.Append(cmd.CreateParameter("mcode", DataTypeEnum.adInteger, ParameterDirectionEnum.adParamInput, 4, IIf(ComboBox2.SelectedIndex = -1, 0, ComboBox2.SelectedValue)))
        fill(ComboBox3, cmd, "code", "name")
        ' Binding a new list would select its first item. Resetting to -1 makes the user pick a
        ' sub expense, which Button2 requires.
        ComboBox3.SelectedIndex = -1
    End Sub
    Private Function ser_cmd(ByVal xs As Integer) As Command
        Dim cmd As New Command
        cmd.ActiveConnection = db
        cmd.CommandText = "select * from dailyexp where serial = ?"
        cmd.Parameters.Append(cmd.CreateParameter("serial", DataTypeEnum.adInteger, ParameterDirectionEnum.adParamInput, 4, xs))
        Return cmd
    End Function
    ''' <summary>
    ''' SelectionChangeCommitted fires only on a user's choice, not when Load sets the selection in
    ''' code, which is why Load calls put_sub itself.
    ''' </summary>
    Private Sub ComboBox2_SelectionChangeCommitted(ByVal sender As Object, ByVal e As System.EventArgs) Handles ComboBox2.SelectionChangeCommitted
        put_sub()
    End Sub
    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click
        If ComboBox1.SelectedIndex = -1 Or ComboBox2.SelectedIndex = -1 Or ComboBox3.SelectedIndex = -1 Then
            MsgBox("اختر الخزينه والمصروف")
            Exit Sub
        End If
        ' Val of non-numeric text is 0, so both "abc" and a negative value are rejected.
        If Val(TextBox1.Text) <= 0 Then
            MsgBox("ادخل القيمه")
            TextBox1.Focus()
            Exit Sub
        End If
        Dim xs As Integer = xser
        If xnew_ = True Then
            ' A new entry takes the highest serial + 1. On an empty table max is null, so the
            ' first serial is 1.
            r1.Open("select max(serial) as mx from dailyexp", db)
            xs = IIf(IsDBNull(r1.Fields("mx").Value), 0, r1.Fields("mx").Value) + 1
            r1.Close()
        End If
        ' For an edit this opens the existing row. For a new entry the serial is unused, so the
        ' set is empty until AddNew.
        r1.Open(ser_cmd(xs), , CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockOptimistic)
        If xnew_ = True Then
            r1.AddNew()
            r1.Fields("serial").Value = xs
        End If
        r1.Fields("cash_n").Value = ComboBox1.SelectedValue
        r1.Fields("mcode").Value = ComboBox2.SelectedValue
        r1.Fields("scode").Value = ComboBox3.SelectedValue
        r1.Fields("value").Value = Val(TextBox1.Text)
        r1.Fields("expdate").Value = D1.Value
        r1.Fields("notes").Value = TextBox2.Text
        ' stcode 1 is what the shift totals count (Module1.calc_shift).
        r1.Fields("stcode").Value = 1
        r1.Fields("user_").Value = xuser_code
        r1.Update()
        r1.Close()
        ' The list in dailyexp1 is refreshed before this form closes.
        dailyexp1.put_exp()
        Me.Close()
    End Sub
    Private Sub Button3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button3.Click
        Me.Close()
    End Sub
End Class
