Imports ADODB
Public Class payment
    ''' <summary>
    ''' Set by the caller before ShowDialog: the reservation's serial, the patient's name and code,
    ''' the amount offered and the note (the clinic).
    ''' </summary>
    Public xserial As String
    Public xp_name As String
    Public xam As Single
    Public xpcode As Integer
    Public xnote As String

    ' The form is shown again and again, so the caller's values are put in at each showing.
    Private Sub payment_VisibleChanged(ByVal sender As Object, ByVal e As EventArgs) Handles Me.VisibleChanged
        If Not Visible Then Exit Sub
        TextBox1.Text = xserial
        TextBox2.Text = xp_name
        TextBox3.Text = Format(xam, "0.00")
        TextBox4.Text = xnote
    End Sub

    ''' <summary>
    ''' Writes one receipt (type 0, cat 1) against the reservation into this machine's cash box
    ''' (cash_def.stk), refused while that cash box's last shift is closed, as pay2 refuses it.
    ''' </summary>
    Private Sub Button1_Click(ByVal sender As Object, ByVal e As EventArgs) Handles Button1.Click
        If Val(TextBox3.Text) = 0 Then
            MsgBox("ادخل المبلغ", , xapp)
            TextBox3.Focus()
            Exit Sub
        End If
        Dim x_cash As cash_t
        Dim xf As Integer = FreeFile()
        FileOpen(xf, My.Application.Info.DirectoryPath & "\cash_def.stk", OpenMode.Random, , , Len(x_cash))
        Try
            FileGet(xf, x_cash, 1)
        Catch ex As Exception
            x_cash.xcash = 0
        End Try
        FileClose(xf)
        Dim r As New Recordset
        r.Open("select * from shift where   cash_no = " & x_cash.xcash & " order by scode ", db)
        If r.RecordCount > 0 Then
            r.MoveLast()
            If Not IsDBNull(r.Fields("e_date").Value) Then
                r.Close()
                MsgBox("لا يمكن حفظ البون بدون فتح ورديه جديده", , xapp)
                Exit Sub
            End If
        End If
        r.Close()
        r.Open("Select max(id) as lcode from payment ", db)
        Dim xid As Integer = IIf(IsDBNull(r.Fields("lcode").Value), 0, r.Fields("lcode").Value) + 1
        r.Close()
        r.Open("Select * from payment ", db, CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockOptimistic)
        r.AddNew()
        r.Fields("id").Value = xid
        r.Fields("an_serial").Value = Val(xserial)
        r.Fields("pay_t").Value = 0
        r.Fields("ccode").Value = x_cash.xcash
        r.Fields("pcode").Value = xpcode
        r.Fields("aml").Value = Val(TextBox3.Text)
        r.Fields("p_date").Value = Now
        r.Fields("type").Value = 0
        r.Fields("cat").Value = 1
        r.Fields("time_").Value = Format(Now, "HH:mm")
        r.Fields("user_").Value = xuser_code
        r.Fields("note").Value = TextBox4.Text
        r.Update()
        r.Close()
        Me.Close()
    End Sub

    Private Sub Button2_Click(ByVal sender As Object, ByVal e As EventArgs) Handles Button2.Click
        Me.Close()
    End Sub
End Class
