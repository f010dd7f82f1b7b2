Imports ADODB
Public Class exp2
    ''' <summary>
    ''' True adds a main category on save; False edits the one whose code is xmcode.
    ''' </summary>
    Public xnew_ As Boolean
    ''' <summary>
    ''' Code put into TextBox1 when editing; code_cmd reads the key from TextBox1, not from this
    ''' field.
    ''' </summary>
    Public xmcode As Short
    Dim r1 As Recordset
    Private Sub exp2_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        xfrm = 0
        r1 = New Recordset
        If xar_en = 1 Then
            Label1.Text = "كود"
            Label2.Text = "الاسم"
            Button2.Text = "حفظ"
            Button3.Text = "اغلاق"
        End If
        If xnew_ = True Then
            Me.Text = IIf(xar_en = 1, "اضافة مصروف رئيسي", "Add Main Expense")
            ' A new category takes the next code after the highest one.
            r1.Open("select max(code) as mx from mainx", db)
            ' The null max of an empty table counts as 0, so the first category is 1; for example,
            ' a highest code of 9 gives 10.
            TextBox1.Text = IIf(IsDBNull(r1.Fields("mx").Value), 0, r1.Fields("mx").Value) + 1
            r1.Close()
        Else
            Me.Text = IIf(xar_en = 1, "تعديل مصروف رئيسي", "Edit Main Expense")
            TextBox1.Text = xmcode
            r1.Open(code_cmd())
            If r1.RecordCount > 0 Then TextBox2.Text = r1.Fields("name").Value.ToString
            r1.Close()
        End If
    End Sub
    ''' <summary>
    ''' The key comes from TextBox1, so Load must fill TextBox1 before calling this, and the save
    ''' uses whatever code is shown there.
    ''' </summary>
    Private Function code_cmd() As Command
        Dim cmd As New Command
        cmd.ActiveConnection = db
        cmd.CommandText = "select * from mainx where code = ?"
        cmd.Parameters.Append(cmd.CreateParameter("code", DataTypeEnum.adInteger, ParameterDirectionEnum.adParamInput, 4, Val(TextBox1.Text)))
        Return cmd
    End Function
    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click
        If Trim(TextBox2.Text) = "" Then
            MsgBox("ادخل الاسم")
            TextBox2.Focus()
            Exit Sub
        End If
        ' For a new code the query finds no row and AddNew appends one; for an edit r1 sits on the
        ' existing row, whose name is replaced.
        r1.Open(code_cmd(), , CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockOptimistic)
        If xnew_ = True Then
            r1.AddNew()
            r1.Fields("code").Value = Val(TextBox1.Text)
        End If
        r1.Fields("name").Value = Trim(TextBox2.Text)
        r1.Update()
        r1.Close()
        ' exp1_1 reloads its list so the saved name appears there.
        exp1_1.put_data()
        Me.Close()
    End Sub
    Private Sub Button3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button3.Click
        Me.Close()
    End Sub
End Class
