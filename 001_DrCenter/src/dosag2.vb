''' <summary>
''' Adds (xnew_) or edits the dosage text xccode in dosage. Save refreshes dosag1.
''' </summary>
Public Class dosag2
    ''' <summary>
    ''' True adds a dosage row on save; False loads and rewrites the row whose code is xccode.
    ''' </summary>
    Public xnew_ As Boolean
    Public xccode As Integer
    Dim r1 As ADODB.Recordset
    Dim xopen As Short
    Private Sub dosag2_Activated(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Activated
        If xopen = 0 Then
            Me.Location = New Point(400, 0)
            xopen = 1
        End If
    End Sub

    Private Sub dosag2_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' xfrm is cleared while this editor loads; the list form restores its own value when it is
        ' activated again.
        xfrm = 0
        r1 = New ADODB.Recordset
        If xar_en = 1 Then
            Label1.Text = "الجرعه"
            Button1.Text = "حفظ"
            Button2.Text = "اغلاق"
        End If
        If xnew_ = True Then
            Me.Text = IIf(xar_en = 1, "اضافة جرعه جديده", "Add New Dosage")
        Else
            Me.Text = IIf(xar_en = 1, "تعديل جرعه", "Edit Dosage")
            ' open_rec leaves r1 on the row, and it is closed once the text is copied so Button1
            ' can reopen it.
            open_rec()
            If r1.RecordCount > 0 Then TextBox1.Text = Trim(IIf(IsDBNull(r1.Fields("name").Value), "", r1.Fields("name").Value))
            r1.Close()
        End If
    End Sub

    ''' <summary>
    ''' Opens r1 on the dosage row with code xccode, made updatable by a dynamic cursor and
    ''' optimistic locking.
    ''' </summary>
    Sub open_rec()
        Dim cmd As New ADODB.Command
        cmd.ActiveConnection = db
        cmd.CommandText = "select * from dosage where code = ?"
        cmd.Parameters.Append(cmd.CreateParameter("code", ADODB.DataTypeEnum.adInteger, ADODB.ParameterDirectionEnum.adParamInput, 4, xccode))
        r1.Open(cmd, , ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic)
    End Sub

    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        If Trim(TextBox1.Text) = "" Then
            MsgBox("ادخل الجرعه")
            TextBox1.Focus()
            Exit Sub
        End If
        If xnew_ = True Then
            ' A new dosage gets max(code)+1; on an empty table the null max counts as 0, so the
            ' first code is 1.
            r1.Open("Select max(code) as lcode from dosage ", db)
            Dim xi As Integer = IIf(IsDBNull(r1.Fields("lcode").Value), 0, r1.Fields("lcode").Value) + 1
            r1.Close()
            r1.Open("select * from dosage ", db, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic)
            r1.AddNew()
            r1.Fields("code").Value = xi
        Else
            open_rec()
        End If
        ' The text is saved trimmed, after the check above has ruled out a blank entry.
        r1.Fields("name").Value = Trim(TextBox1.Text)
        r1.Update()
        r1.Close()
        ' dosag1 reloads its list so the saved text appears there before this form closes.
        dosag1.put_data()
        Me.Close()
    End Sub

    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click
        Me.Close()
    End Sub
End Class
