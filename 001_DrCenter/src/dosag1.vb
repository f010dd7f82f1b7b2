''' <summary>
''' Lists the rows of the dosage table in the grid D2 by code and name, and narrows the list by name
''' as the user types in TextBox1. Adding, editing and deleting first pass a permission check
''' through xalow with codes 117 or 118. Add and edit both open dosag2: add sets xnew_ to True, and
''' edit sets it to False and passes the selected row's code in xccode. Delete asks for
''' confirmation, runs a SQL delete by code and then refills the grid through put_data. While the
''' form is active, the shared value xfrm is 17, and it returns to 0 when the form closes.
''' </summary>
Public Class dosag1
    Dim r1 As ADODB.Recordset
    ''' <summary>
    ''' Zero until the first activation, so the form is moved to the top-left corner only once and
    ''' later moves by the user are kept.
    ''' </summary>
    Dim xopen As Integer
    Private Sub dosag1_Activated(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Activated
        If xopen = 0 Then Me.Location = New Point(0, 0) : xopen = 1
        xfrm = 17
    End Sub

    Private Sub dosag1_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles MyBase.FormClosed
        xfrm = 0
    End Sub

    Private Sub dosag1_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles MyBase.KeyDown
        Select Case e.KeyCode
            Case Keys.F1
                If xalow(xuser_perm, 117) Then 'اضافه
                    dosag2.xnew_ = True
                    dosag2.MdiParent = MDIParent1
                    dosag2.Show()
                Else
                    MsgBox("غير مصرح باستخدام هذا البند", MsgBoxStyle.Critical, xapp)
                End If
            Case Keys.F2 'تعديل
                If xalow(xuser_perm, 118) Then
                    ' With an empty grid nothing is selected, and nothing opens.
                    If D2.SelectedCells.Count = 0 Then Exit Sub
                    dosag2.xnew_ = False
                    ' Any selected cell identifies its row. Hidden column 0 holds the code, and
                    ' Val turns its text into a number, for example "12" becomes 12.
                    dosag2.xccode = Val(D2.Rows(D2.SelectedCells(0).RowIndex).Cells(0).Value.ToString)
                    dosag2.MdiParent = MDIParent1
                    dosag2.Show()
                Else
                    MsgBox("غير مصرح باستخدام هذا البند", MsgBoxStyle.Critical, xapp)
                End If
            Case Keys.F3 'حذف
                If xalow(xuser_perm, 118) Then
                    Call delete_dosage()
                Else
                    MsgBox("غير مصرح باستخدام هذا البند", MsgBoxStyle.Critical, xapp)
                End If
            Case Keys.Escape
                Me.Close()
        End Select
    End Sub

    Private Sub dosag1_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' The one recordset is reused by every put_data call, which opens it and closes it each
        ' time.
        r1 = New ADODB.Recordset
        If xar_en = 1 Then
            Label7.Text = "بحث"
            Me.Text = "بيانات الجرعات"
            Button4.Text = "اغلاق"
        End If

        ' Column 0 is the code and column 1 the name. Column 2 is never filled by put_data.
        Me.D2.ColumnCount = 3

        Me.D2.Columns(0).DefaultCellStyle.Font = New Font("tahoma", 10, FontStyle.Bold)
        Me.D2.Columns(1).DefaultCellStyle.Font = New Font("tahoma", 10, FontStyle.Bold)
        Me.D2.ColumnHeadersDefaultCellStyle.Font = New Font("tahoma", 10, FontStyle.Bold)
        Me.D2.ColumnHeadersDefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter

        Me.D2.Columns(0).Width = Me.D2.Columns(0).MinimumWidth ' .NET raises 0 to MinimumWidth; Mono refuses it
        Me.D2.Columns(1).Width = 450
        Me.D2.Columns(1).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter

        Me.D2.Columns(2).Visible = False
        ' The code column is hidden but is still read by the edit and delete paths.
        Me.D2.Columns(0).Visible = False

        Me.D2.Columns(0).HeaderText = "كود"
        Me.D2.Columns(1).HeaderText = "الجرعه"

        ' The grid only displays data; changes go through dosag2 or delete_dosage.
        Me.D2.Columns(0).ReadOnly = True
        Me.D2.Columns(1).ReadOnly = True

        Call put_data()
    End Sub

    Sub put_data()
        Dim rw As Integer
        Dim xs As String
        xs = ""
        ' An empty search box adds no filter, so every dosage is listed in name order.
        If Me.TextBox1.Text = "" Then
            xs = ""
        Else
            ' Doubling single quotes keeps a typed apostrophe inside the SQL string, so O'Neil
            ' becomes 'O''Neil'. The trimmed text matches anywhere in the name.
            xs = " where  name like '%" & Replace(Trim(Me.TextBox1.Text), "'", "''") & "%'"
        End If
        r1.Open("select * from dosage " & xs & " Order By name", db)
        ' Clearing the grid first makes rw equal to the index of each row just added.
        D2.Rows.Clear()
        rw = 0
        Do While Not r1.EOF
            D2.Rows.Add()
            D2.Rows(rw).Cells(0).Value = r1.Fields("code").Value
            D2.Rows(rw).Cells(1).Value = r1.Fields("name").Value
            r1.MoveNext()
            rw = rw + 1
        Loop
        ' The recordset must be closed so the next put_data call can open it again.
        r1.Close()
    End Sub

    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        ' Does the same as the F1 key.
        If xalow(xuser_perm, 117) = False Then MsgBox("غير مصرح باستخدام هذا البند", MsgBoxStyle.Critical, xapp) : Exit Sub
        dosag2.xnew_ = True
        dosag2.MdiParent = MDIParent1
        dosag2.Show()
    End Sub

    Private Sub Button3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button3.Click
        If xalow(xuser_perm, 118) = False Then MsgBox("غير مصرح باستخدام هذا البند", MsgBoxStyle.Critical, xapp) : Exit Sub
        ' Does the same as the F2 key.
        If D2.SelectedCells.Count = 0 Then Exit Sub
        dosag2.xnew_ = False
        dosag2.xccode = Val(D2.Rows(D2.SelectedCells(0).RowIndex).Cells(0).Value.ToString)
        dosag2.MdiParent = MDIParent1
        dosag2.Show()
    End Sub
    Sub delete_dosage()
        Dim xx As Short
        If D2.SelectedCells.Count = 0 Then Exit Sub
        ' The prompt's language follows xar_en, and the returned button is compared with vbYes.
        xx = MsgBox(IIf(xar_en = 1, "هل تريد إلغاء هذه الجرعة ؟", "Do you want to Delete this dosage?"), MsgBoxStyle.Critical Or MsgBoxStyle.YesNo)
        If xx = vbYes Then
            ' The code comes from Val, so it is a number and needs no quotes. Refilling the grid
            ' afterwards keeps the current search filter.
            db.Execute("Delete from dosage where  code = " & Val(D2.Rows(D2.SelectedCells(0).RowIndex).Cells(0).Value.ToString))
            put_data()
        End If
    End Sub
    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click
        If xalow(xuser_perm, 118) Then
            Call delete_dosage()
        Else
            MsgBox("غير مصرح باستخدام هذا البند", MsgBoxStyle.Critical, xapp)
        End If
    End Sub

    Private Sub TextBox1_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox1.Enter
        SetKbLayout(LANG_EN_US)
    End Sub
    Private Sub TextBox1_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox1.TextChanged
        ' Every change to the text reruns the query.
        Call put_data()
    End Sub

    Private Sub Label7_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Label7.Click
    End Sub

    Private Sub Button4_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button4.Click
        ' Does the same as the Escape key.
        Me.Close()
    End Sub

    Sub drw()
        Dim co As Control

        ' Only controls placed directly on the form are checked, so buttons inside containers are
        ' not shown.
        For Each co In Me.Controls
            If co.GetType Is GetType(Button) Then
                MsgBox(co.Name)
            End If
        Next
    End Sub

    Private Sub D2_CellContentClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles D2.CellContentClick

    End Sub
End Class
