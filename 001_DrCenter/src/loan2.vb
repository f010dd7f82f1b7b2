Imports ADODB
''' <summary>
''' Adds or edits one row of the loan table. Saving refreshes loan1 through put_loan, then closes
''' the form.
''' </summary>
Public Class loan2
    ''' <summary>
    ''' xnew is True when adding a loan for the doctor xdrcode, and False when editing the loan
    ''' whose lo_id is xid.
    ''' </summary>
    Public xnew As Boolean
    ''' <summary>
    ''' For a new loan, this receives the id that was assigned when it is saved.
    ''' </summary>
    Public xid As Integer
    Public xdrcode As Integer
    ''' <summary>
    ''' Stays 0 until the first activation, so the form is placed at (400, 0) only once.
    ''' </summary>
    Dim xopen As Integer
    Private Sub loan2_Activated(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Activated
        If xopen = 0 Then
            Me.Location = New Point(400, 0)
            xopen = 1
        End If
    End Sub

    Private Sub loan2_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        xfrm = 0
        ' When xar_en is 1, the labels and buttons take Arabic text.
        If xar_en = 1 Then
            Label1.Text = "التاريخ"
            Label2.Text = "المبلغ"
            Label3.Text = "ملاحظات"
            Button2.Text = "حفظ"
            Button3.Text = "اغلاق"
        End If
        If xnew = True Then
            Me.Text = IIf(xar_en = 1, "اضافة سلفه", "Add New Loan")
        Else
            Me.Text = IIf(xar_en = 1, "تعديل سلفه", "Edit Loan")
            Dim r As Recordset = rec(xid)
            D1.Value = r.Fields("ldate").Value
            ' A null amount or note shows as empty text.
            TextBox1.Text = IIf(IsDBNull(r.Fields("aml").Value), "", r.Fields("aml").Value)
            TextBox2.Text = IIf(IsDBNull(r.Fields("note").Value), "", r.Fields("note").Value)
            r.Close()
        End If
    End Sub

    ''' <summary>The loan with this id, open for update (no row when the id is new).</summary>
    Private Function rec(ByVal id As Integer) As Recordset
        Dim cmd As New Command
        cmd.ActiveConnection = db
        cmd.CommandText = "select * from loan where lo_id = ?"
        ' The id is bound as a 4-byte integer. The dynamic cursor with optimistic locking lets
        ' Button2_Click add or change the row and then call Update.
        cmd.Parameters.Append(cmd.CreateParameter("lo_id", DataTypeEnum.adInteger, ParameterDirectionEnum.adParamInput, 4, id))
        rec = New Recordset
        rec.Open(cmd, , CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockOptimistic)
    End Function

    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click
        ' Val makes a blank box, "0" or text that starts with a letter all read as 0, so each of
        ' these stops the save.
        If Val(TextBox1.Text) = 0 Then
            MsgBox("ادخل المبلغ", , xapp)
            TextBox1.Focus()
            Exit Sub
        End If
        Dim r As New Recordset
        If xnew = True Then
            ' A new loan takes the highest id + 1.
            r.Open("select isnull(max(lo_id),0) + 1 as m from loan", db)
            xid = r.Fields("m").Value
            r.Close()
            r = rec(xid)
            r.AddNew()
            r.Fields("lo_id").Value = xid
            ' The doctor is set only on a new row, so an edit keeps the loan's original doctor.
            r.Fields("drcode").Value = xdrcode
        Else
            r = rec(xid)
        End If
        ' Only the date part of the picker is stored, so the time is always midnight.
        r.Fields("ldate").Value = D1.Value.Date
        r.Fields("aml").Value = Val(TextBox1.Text)
        r.Fields("note").Value = TextBox2.Text
        r.Update()
        r.Close()
        ' loan1 reloads its list before this form closes, so the saved loan shows there.
        loan1.put_loan()
        Me.Close()
    End Sub

    Private Sub Button3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button3.Click
        Me.Close()
    End Sub
End Class
