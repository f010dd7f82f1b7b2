''' <summary>
''' Adds (xnew_) or edits the doctor xccode in dr_data: name, phone, grade (dr_type 0 ممارس,
''' 1 اخصائي, 2 استشاري as doc_rep reads it), salary, the outside (pers) and inside (pers2) shares,
''' auto_d (the visit is marked done at booking) and day_per (paid by the day). Save refreshes dr1.
''' </summary>
Public Class dr2
    ''' <summary>
    ''' True adds a doctor on save; False loads and rewrites the row whose drcode is xccode.
    ''' </summary>
    Public xnew_ As Boolean
    Public xccode As Integer
    Dim r1 As ADODB.Recordset
    Dim xopen As Short
    Private Sub dr2_Activated(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Activated
        If xopen = 0 Then
            Me.Location = New Point(400, 0)
            xopen = 1
        End If
    End Sub

    Private Sub dr2_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        xfrm = 0
        r1 = New ADODB.Recordset
        If xar_en = 1 Then
            Label1.Text = "اسم الطبيب"
            Label2.Text = "التليفون"
            Label3.Text = "الدرجه"
            Label4.Text = "المرتب"
            Label5.Text = "نسبه خارجي %"
            Label6.Text = "نسبه داخلي %"
            CheckBox1.Text = "تأكيد الكشف تلقائيا"
            CheckBox2.Text = "بالايام"
            Button1.Text = "حفظ"
            Button2.Text = "اغلاق"
        End If
        ComboBox1.Items.Clear()
        ' The item index is the stored dr_type, so the order of these three entries must match the
        ' values that are saved and read back.
        ComboBox1.Items.AddRange(New Object() {"ممارس", "اخصائي", "استشاري"})
        ' A new doctor defaults to the first grade.
        ComboBox1.SelectedIndex = 0
        If xnew_ = True Then
            Me.Text = IIf(xar_en = 1, "اضافة طبيب جديد", "Add New Doctor")
        Else
            Me.Text = IIf(xar_en = 1, "تعديل بيانات طبيب", "Edit Doctor")
            open_rec()
            If r1.RecordCount > 0 Then
                TextBox1.Text = Trim(IIf(IsDBNull(r1.Fields("drname").Value), "", r1.Fields("drname").Value))
                TextBox2.Text = Trim(IIf(IsDBNull(r1.Fields("tel").Value), "", r1.Fields("tel").Value))
                ' dr_type selects the combo item directly and must be 0 to 2 to match an item; a
                ' null counts as 0.
                ComboBox1.SelectedIndex = IIf(IsDBNull(r1.Fields("dr_type").Value), 0, r1.Fields("dr_type").Value)
                TextBox3.Text = IIf(IsDBNull(r1.Fields("salery").Value), "", r1.Fields("salery").Value)
                TextBox4.Text = IIf(IsDBNull(r1.Fields("pers").Value), "", r1.Fields("pers").Value)
                TextBox5.Text = IIf(IsDBNull(r1.Fields("pers2").Value), "", r1.Fields("pers2").Value)
                ' auto_d and day_per are stored as 1 or 0; a null or any other value leaves the
                ' box unchecked.
                CheckBox1.Checked = IIf(IsDBNull(r1.Fields("auto_d").Value), 0, r1.Fields("auto_d").Value) = 1
                CheckBox2.Checked = IIf(IsDBNull(r1.Fields("day_per").Value), 0, r1.Fields("day_per").Value) = 1
            End If
            r1.Close()
        End If
    End Sub

    ''' <summary>
    ''' Opens r1 on the dr_data row with drcode xccode, using a dynamic cursor and optimistic
    ''' locking so Button1 can write to it and call Update.
    ''' </summary>
    Sub open_rec()
        Dim cmd As New ADODB.Command
        cmd.ActiveConnection = db
        cmd.CommandText = "select * from dr_data where drcode = ?"
        cmd.Parameters.Append(cmd.CreateParameter("drcode", ADODB.DataTypeEnum.adInteger, ADODB.ParameterDirectionEnum.adParamInput, 4, xccode))
        r1.Open(cmd, , ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic)
    End Sub

    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        If Trim(TextBox1.Text) = "" Then
            MsgBox("ادخل اسم الطبيب")
            TextBox1.Focus()
            Exit Sub
        End If
        If xnew_ = True Then
            ' A new doctor gets max(drcode)+1, or 1 when dr_data is empty; for example, a highest
            ' code of 12 gives 13.
            r1.Open("Select max(drcode) as lcode from dr_data ", db)
            Dim xi As Integer = IIf(IsDBNull(r1.Fields("lcode").Value), 0, r1.Fields("lcode").Value) + 1
            r1.Close()
            r1.Open("select * from dr_data ", db, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic)
            r1.AddNew()
            r1.Fields("drcode").Value = xi
        Else
            open_rec()
        End If
        r1.Fields("drname").Value = Trim(TextBox1.Text)
        r1.Fields("tel").Value = Trim(TextBox2.Text)
        ' The combo index is written as dr_type, so the order of the list defines the stored
        ' grade.
        r1.Fields("dr_type").Value = ComboBox1.SelectedIndex
        ' Salary and both share percentages go through Val, so blank boxes are stored as 0 and
        ' "12.5" is stored as 12.5.
        r1.Fields("salery").Value = Val(TextBox3.Text)
        r1.Fields("pers").Value = Val(TextBox4.Text)
        r1.Fields("pers2").Value = Val(TextBox5.Text)
        ' Check boxes are written back as the 1 or 0 that Load reads.
        r1.Fields("auto_d").Value = IIf(CheckBox1.Checked, 1, 0)
        r1.Fields("day_per").Value = IIf(CheckBox2.Checked, 1, 0)
        r1.Update()
        r1.Close()
        ' dr1 may have been closed while this form was open.
        If dr1.Visible Then dr1.put_data()
        Me.Close()
    End Sub

    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click
        Me.Close()
    End Sub
End Class
