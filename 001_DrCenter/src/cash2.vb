Imports ADODB
Public Class cash2
    Public xnew_ As Boolean
    Public xccode As Integer
    Dim xopen As Integer
    Private Sub cash2_Activated(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Activated
        ' The form is moved to (400, 0) only on the first activation, tracked by xopen.
        If xopen = 0 Then
            Me.Location = New Point(400, 0)
            xopen = 1
        End If
    End Sub

    Private Sub cash2_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        xfrm = 0
        ' Captions switch to Arabic when xar_en is 1, the value open_db sets at startup.
        If xar_en = 1 Then
            Label1.Text = "كود"
            Label2.Text = "الاسم"
            Button2.Text = "حفظ"
            Button3.Text = "اغلاق"
        End If
        If xnew_ = True Then
            Me.Text = IIf(xar_en = 1, "اضافة خزينه جديده", "Add New Cashier")
        Else
            Me.Text = IIf(xar_en = 1, "تعديل بيانات خزينه", "Edit Cashier")
            ' Editing loads the existing name; a NULL name shows as empty text.
            Dim r As Recordset = rec(xccode)
            TextBox1.Text = xccode
            TextBox2.Text = IIf(IsDBNull(r.Fields("cname").Value), "", r.Fields("cname").Value)
            r.Close()
        End If
    End Sub

    ''' <summary>The cash box with this code, open for update (no row when the code is new).</summary>
    Private Function rec(ByVal code As Integer) As Recordset
        Dim cmd As New Command
        cmd.ActiveConnection = db
        cmd.CommandText = "select * from cash1 where ccode = ?"
        ' The code is bound as a 4-byte integer parameter instead of being joined into the SQL
        ' text.
        cmd.Parameters.Append(cmd.CreateParameter("ccode", DataTypeEnum.adInteger, ParameterDirectionEnum.adParamInput, 4, code))
        rec = New Recordset
        ' A dynamic cursor with optimistic locking lets the caller AddNew or edit and then Update;
        ' for a code not yet in the table the recordset is empty.
        rec.Open(cmd, , CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockOptimistic)
    End Function

    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click
        ' Trim makes a name of only spaces count as empty.
        If Trim(TextBox2.Text) = "" Then
            MsgBox("ادخل الاسم", , xapp)
            TextBox2.Focus()
            Exit Sub
        End If
        Dim r As New Recordset
        If xnew_ = True Then
            ' A new cash box takes the highest code + 1.
            r.Open("select isnull(max(ccode),0) + 1 as m from cash1", db)
            ' With an empty table max is NULL and isnull turns it into 0, so the first code is 1;
            ' if the highest code is 7 the new one is 8.
            xccode = r.Fields("m").Value
            r.Close()
            r = rec(xccode)
            r.AddNew()
            r.Fields("ccode").Value = xccode
        Else
            r = rec(xccode)
        End If
        r.Fields("cname").Value = Trim(TextBox2.Text)
        r.Update()
        r.Close()
        cash1.put_data()
        Me.Close()
    End Sub

    Private Sub Button3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button3.Click
        Me.Close()
    End Sub
End Class
