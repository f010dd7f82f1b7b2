''' <summary>
''' Adds (xnew_) or edits the clinic xccode in deprat: its name, the four visit prices that the
''' reservation picks from, the service flag and the default doctor. Save refreshes depart1.
''' </summary>
Public Class depart2
    ''' <summary>
    ''' Set by the caller before Show: True inserts a new row on save, and False loads and updates
    ''' the row whose code is xccode.
    ''' </summary>
    Public xnew_ As Boolean
    ''' <summary>
    ''' Clinic code to edit; it is not used when xnew_ is True, because the new code is computed on
    ''' save.
    ''' </summary>
    Public xccode As Integer
    Dim r1 As ADODB.Recordset
    Dim xopen As Short
    Private Sub depart2_Activated(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Activated
        If xopen = 0 Then
            Me.Location = New Point(400, 0)
            xopen = 1
        End If
    End Sub

    Private Sub depart2_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' xfrm is set to 0 while this editor loads; depart1 sets its own number again when it is
        ' reactivated.
        xfrm = 0
        r1 = New ADODB.Recordset
        If xar_en = 1 Then
            Label1.Text = "اسم العياده"
            Label2.Text = "سعر الكشف 1"
            Label3.Text = "سعر الاعاده 1"
            Label4.Text = "سعر الكشف 2"
            Label5.Text = "سعر الاعاده 2"
            Label6.Text = "الطبيب"
            CheckBox1.Text = "خدمه بدون طبيب"
            Button1.Text = "حفظ"
            Button2.Text = "اغلاق"
        End If
        ' The doctor list is copied into a DataTable so the combo shows drname while SelectedValue
        ' yields drcode.
        Dim tbl As New DataTable
        tbl.Columns.Add("code", GetType(Integer))
        tbl.Columns.Add("name", GetType(String))
        Dim r As New ADODB.Recordset
        r.Open("select * from dr_data order by drcode", db)
        While Not r.EOF
            tbl.Rows.Add(r.Fields("drcode").Value, r.Fields("drname").Value)
            r.MoveNext()
        End While
        r.Close()
        ComboBox1.DataSource = tbl
        ComboBox1.DisplayMember = "name"
        ComboBox1.ValueMember = "code"
        ' No doctor is preselected; an edit sets one below only when def_doc is not null.
        ComboBox1.SelectedIndex = -1
        If xnew_ = True Then
            Me.Text = IIf(xar_en = 1, "اضافة عياده جديده", "Add New Clinic")
        Else
            Me.Text = IIf(xar_en = 1, "تعديل بيانات عياده", "Edit Clinic")
            ' open_rec leaves r1 open on the clinic row, and it is closed once the fields are
            ' copied.
            open_rec()
            If r1.RecordCount > 0 Then
                TextBox1.Text = Trim(IIf(IsDBNull(r1.Fields("name").Value), "", r1.Fields("name").Value))
                TextBox2.Text = IIf(IsDBNull(r1.Fields("prs").Value), "", r1.Fields("prs").Value)
                TextBox3.Text = IIf(IsDBNull(r1.Fields("prs2").Value), "", r1.Fields("prs2").Value)
                TextBox4.Text = IIf(IsDBNull(r1.Fields("prs3").Value), "", r1.Fields("prs3").Value)
                TextBox5.Text = IIf(IsDBNull(r1.Fields("prs4").Value), "", r1.Fields("prs4").Value)
                ' service is stored as 1 or 0; a null counts as 0, so the box is checked only for
                ' 1.
                CheckBox1.Checked = IIf(IsDBNull(r1.Fields("service").Value), 0, r1.Fields("service").Value) = 1
                If Not IsDBNull(r1.Fields("def_doc").Value) Then ComboBox1.SelectedValue = r1.Fields("def_doc").Value
            End If
            r1.Close()
        End If
    End Sub

    ''' <summary>
    ''' Opens r1 on the single deprat row with code xccode, using a dynamic cursor and optimistic
    ''' locking so the caller can change fields and call Update.
    ''' </summary>
    Sub open_rec()
        Dim cmd As New ADODB.Command
        cmd.ActiveConnection = db
        cmd.CommandText = "select * from deprat where code = ?"
        cmd.Parameters.Append(cmd.CreateParameter("code", ADODB.DataTypeEnum.adInteger, ADODB.ParameterDirectionEnum.adParamInput, 4, xccode))
        r1.Open(cmd, , ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic)
    End Sub

    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        If Trim(TextBox1.Text) = "" Then
            MsgBox("ادخل اسم العياده")
            TextBox1.Focus()
            Exit Sub
        End If
        If xnew_ = True Then
            ' A new clinic gets max(code)+1, or 1 on an empty table; for example, codes 1 to 7
            ' give 8, which is used for both code and sort.
            r1.Open("Select max(code) as lcode from deprat ", db)
            Dim xi As Integer = IIf(IsDBNull(r1.Fields("lcode").Value), 0, r1.Fields("lcode").Value) + 1
            r1.Close()
            r1.Open("select * from deprat ", db, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic)
            r1.AddNew()
            r1.Fields("code").Value = xi
            r1.Fields("sort").Value = xi
        Else
            open_rec()
        End If
        ' Val reads the price boxes, so an empty or non-numeric box is saved as 0.
        r1.Fields("name").Value = Trim(TextBox1.Text)
        r1.Fields("prs").Value = Val(TextBox2.Text)
        r1.Fields("prs2").Value = Val(TextBox3.Text)
        r1.Fields("prs3").Value = Val(TextBox4.Text)
        r1.Fields("prs4").Value = Val(TextBox5.Text)
        r1.Fields("service").Value = IIf(CheckBox1.Checked, 1, 0)
        ' With no doctor chosen, def_doc is saved as 0.
        r1.Fields("def_doc").Value = IIf(ComboBox1.SelectedIndex = -1, 0, ComboBox1.SelectedValue)
        r1.Update()
        r1.Close()
        ' The clinic list is reloaded before this form closes.
        depart1.put_data()
        Me.Close()
    End Sub

    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click
        Me.Close()
    End Sub
End Class
