Imports ADODB
Public Class exp4
    Public xnew_ As Boolean
    ''' <summary>
    ''' Parent category code; every query here filters subx by it.
    ''' </summary>
    Public xmcode As Short
    Public xmname As String
    ''' <summary>
    ''' Sub-category code put into TextBox1 when editing; the queries read the code from TextBox1.
    ''' </summary>
    Public xscode As Short
    Dim r1 As Recordset
    Private Sub exp4_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        xfrm = 0
        r1 = New Recordset
        If xar_en = 1 Then
            Label1.Text = "كود"
            Label2.Text = "الاسم"
            Button2.Text = "حفظ"
            Button3.Text = "اغلاق"
        End If
        ' Label3 shows the parent category name passed in by the caller.
        Label3.Text = xmname
        If xnew_ = True Then
            Me.Text = IIf(xar_en = 1, "اضافة مصروف فرعي", "Add Sub Expense")
            ' Sub codes are numbered within their main category.
            r1.Open(code_cmd("select max(code) as mx from subx where mcode = ?"))
            ' For example, category 2 with sub codes 1 to 4 gives 5, and sub codes of other
            ' categories are not counted; a category without subs starts at 1.
            TextBox1.Text = IIf(IsDBNull(r1.Fields("mx").Value), 0, r1.Fields("mx").Value) + 1
            r1.Close()
        Else
            Me.Text = IIf(xar_en = 1, "تعديل مصروف فرعي", "Edit Sub Expense")
            TextBox1.Text = xscode
            r1.Open(code_cmd("select * from subx where mcode = ? and code = ?"))
            If r1.RecordCount > 0 Then TextBox2.Text = r1.Fields("name").Value.ToString
            r1.Close()
        End If
    End Sub
    ''' <summary>
    ''' Parameters are appended as mcode and then the TextBox1 code, the order the ? marks take in
    ''' the two-key query.
    ''' </summary>
    Private Function code_cmd(ByVal sql As String) As Command
        Dim cmd As New Command
        cmd.ActiveConnection = db
        cmd.CommandText = sql
        cmd.Parameters.Append(cmd.CreateParameter("mcode", DataTypeEnum.adInteger, ParameterDirectionEnum.adParamInput, 4, xmcode))
        cmd.Parameters.Append(cmd.CreateParameter("code", DataTypeEnum.adInteger, ParameterDirectionEnum.adParamInput, 4, Val(TextBox1.Text)))
        Return cmd
    End Function
    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click
        If Trim(TextBox2.Text) = "" Then
            MsgBox("ادخل الاسم")
            TextBox2.Focus()
            Exit Sub
        End If
        ' Opened on the (mcode, code) pair: an edit finds the row, while a new code finds none and
        ' AddNew appends it with both keys.
        r1.Open(code_cmd("select * from subx where mcode = ? and code = ?"), , CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockOptimistic)
        If xnew_ = True Then
            r1.AddNew()
            r1.Fields("mcode").Value = xmcode
            r1.Fields("code").Value = Val(TextBox1.Text)
        End If
        r1.Fields("name").Value = Trim(TextBox2.Text)
        r1.Update()
        r1.Close()
        ' exp3_1 reloads its sub-category list through put_d.
        exp3_1.put_d()
        Me.Close()
    End Sub
    Private Sub Button3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button3.Click
        Me.Close()
    End Sub
End Class
