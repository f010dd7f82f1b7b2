Imports ADODB
Public Class work2
    ''' <summary>
    ''' xnew_ is True when adding a worker. xccode is the code being edited, and for a new worker it
    ''' becomes the code assigned at save.
    ''' </summary>
    Public xnew_ As Boolean
    Public xccode As Integer
    ''' <summary>
    ''' Makes the move to 400,0 happen on the first activation only.
    ''' </summary>
    Dim xopen As Integer
    Private Sub work2_Activated(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Activated
        If xopen = 0 Then
            Me.Location = New Point(400, 0)
            xopen = 1
        End If
    End Sub

    Private Sub work2_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        xfrm = 0
        If xar_en = 1 Then
            Label1.Text = "كود"
            Label2.Text = "الاسم"
            Label3.Text = "المرتب"
            Button2.Text = "حفظ"
            Button3.Text = "اغلاق"
        End If
        If xnew_ = True Then
            Me.Text = IIf(xar_en = 1, "اضافة عامل جديد", "Add New Worker")
        Else
            Me.Text = IIf(xar_en = 1, "تعديل بيانات عامل", "Edit Worker")
            ' rec gives an empty set for an unknown code, so editing needs xccode to exist in
            ' worcker.
            Dim r As Recordset = rec(xccode)
            TextBox1.Text = xccode
            TextBox2.Text = IIf(IsDBNull(r.Fields("wname").Value), "", r.Fields("wname").Value)
            TextBox3.Text = IIf(IsDBNull(r.Fields("salary").Value), "", r.Fields("salary").Value)
            r.Close()
        End If
    End Sub

    ''' <summary>The worker with this code, open for update (no row when the code is new).</summary>
    Private Function rec(ByVal code As Integer) As Recordset
        Dim cmd As New Command
        cmd.ActiveConnection = db
        cmd.CommandText = "select * from worcker where wcode = ?"
        cmd.Parameters.Append(cmd.CreateParameter("wcode", DataTypeEnum.adInteger, ParameterDirectionEnum.adParamInput, 4, code))
        rec = New Recordset
        rec.Open(cmd, , CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockOptimistic)
    End Function

    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click
        ' A name made only of spaces is rejected too, because Trim leaves it empty.
        If Trim(TextBox2.Text) = "" Then
            MsgBox("ادخل الاسم", , xapp)
            TextBox2.Focus()
            Exit Sub
        End If
        Dim r As New Recordset
        If xnew_ = True Then
            ' A new worker takes the highest code + 1.
            r.Open("select isnull(max(wcode),0) + 1 as m from worcker", db)
            ' The new code is the highest wcode + 1. An empty table gives 1, and codes 1, 2 and 7
            ' give 8.
            xccode = r.Fields("m").Value
            r.Close()
            ' Opens the still-empty set for the new code with an optimistic lock so that AddNew
            ' and Update can insert it.
            r = rec(xccode)
            r.AddNew()
            r.Fields("wcode").Value = xccode
        Else
            r = rec(xccode)
        End If
        r.Fields("wname").Value = Trim(TextBox2.Text)
        ' Val stops at the first character it cannot read, so "1500.5" saves 1500.5, "1,500" saves
        ' 1 and an empty box saves 0.
        r.Fields("salary").Value = Val(TextBox3.Text)
        r.Update()
        r.Close()
        ' Re-reads the full worker list on work1 before this form closes, so the saved worker
        ' shows there.
        work1.put_data()
        Me.Close()
    End Sub

    Private Sub Button3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button3.Click
        Me.Close()
    End Sub
End Class
