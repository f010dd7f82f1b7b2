' Shows the doctors in the dr_data table in grid D2, filtered by a name prefix typed in TextBox1.
' From there the user can open the shared dr2 form to add or edit a doctor, or delete the selected
' one. F1, F2 and F3 repeat the add, edit and delete buttons, each behind the same xalow
' permission checks. The recordset r1 is opened and closed inside each refresh, and the global
' xfrm is set while the form is active and cleared when it closes.
Imports ADODB
Public Class dr1
    ''' <summary>
    ''' Created once in Load and reused by every put_data call, so it must be closed before it can
    ''' be opened again.
    ''' </summary>
    Dim r1 As Recordset
    ''' <summary>
    ''' Stays 0 until the first activation, so the form is moved to the top-left corner only once
    ''' and the user can move it after that.
    ''' </summary>
    Dim xopen As Integer
    Private Sub dr1_Activated(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Activated
        If xopen = 0 Then
            Me.Location = New Point(0, 0)
            xopen = 1
        End If
        xfrm = 15
    End Sub

    Private Sub dr1_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        xfrm = 0
    End Sub
    Private Sub dr1_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        Select Case e.KeyCode
            Case Keys.F1
                If xalow(xuser_perm, 117) Then
                    dr2.xnew_ = True
                    dr2.MdiParent = MDIParent1
                    dr2.Show()
                Else
                    MsgBox("غير مصرح باستخدام هذا البند", MsgBoxStyle.Critical, xapp)
                End If

            Case Keys.F2
                If xalow(xuser_perm, 118) Then
                    ' Without a selected cell there is no row to read a code from.
                    If D2.SelectedCells.Count = 0 Then Exit Sub
                    dr2.xnew_ = False
                    ' Column 0 holds drcode; Val turns it into a number for dr2, which reads it
                    ' when xnew_ is False.
                    dr2.xccode = Val(D2.Rows(D2.SelectedCells(0).RowIndex).Cells(0).Value.ToString)
                    dr2.MdiParent = MDIParent1
                    dr2.Show()
                Else
                    MsgBox("غير مصرح باستخدام هذا البند", MsgBoxStyle.Critical, xapp)
                End If
            Case Keys.F3
                If xalow(xuser_perm, 118) Then
                    delete_dr()
                Else
                    MsgBox("غير مصرح باستخدام هذا البند", MsgBoxStyle.Critical, xapp)
                End If
            Case Keys.Escape
                Me.Close()
        End Select
    End Sub

    Private Sub dr1_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        r1 = New Recordset
        If xar_en = 1 Then
            Label7.Text = "بحث"
            Me.Text = "بيانات الاطباء"
            Button4.Text = "اغلاق"
        End If
        ' The third column is hidden and never filled here.
        D2.ColumnCount = 3
        D2.Columns(0).DefaultCellStyle.Font = New Font("tahoma", 9, FontStyle.Bold)
        D2.Columns(1).DefaultCellStyle.Font = New Font("tahoma", 9, FontStyle.Bold)
        D2.ColumnHeadersDefaultCellStyle.Font = New Font("tahoma", 9, FontStyle.Bold)

        D2.ColumnHeadersDefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
        D2.Columns(0).Width = 50
        D2.Columns(1).Width = 195
        D2.Columns(2).Visible = False

        D2.Columns(0).HeaderText = "كود"
        D2.Columns(1).HeaderText = "الاسم "
        D2.Columns(0).ReadOnly = True
        D2.Columns(1).ReadOnly = True
        put_data()
    End Sub

    ''' <summary>
    ''' Rebuilds the grid from the database on every call, including after a delete and on each
    ''' keystroke in the search box.
    ''' </summary>
    Sub put_data()
        Dim i As Integer
        Dim x As String
        If TextBox1.Text = "" Then
            x = ""
        Else
            ' Doubling quotes keeps the typed text inside the SQL literal, so typing O'Br gives
            ' where drname like 'O''Br%'.
            x = " where drname like '" & Replace(Trim(TextBox1.Text), "'", "''") & "%'"
        End If
        r1.Open("select * from dr_data " & x & " Order By drcode", db)
        ' The grid is cleared first, so each row added with Rows.Add lands at index i, starting
        ' from 0.
        D2.Rows.Clear()
        i = 0
        While Not r1.EOF
            D2.Rows.Add()
            D2.Rows(i).Cells(0).Value = r1.Fields("drcode").Value
            D2.Rows(i).Cells(1).Value = r1.Fields("drname").Value
            r1.MoveNext()
            i = i + 1
        End While
        ' Closing here lets the next call reopen the same recordset.
        r1.Close()
    End Sub
    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        If xalow(xuser_perm, 117) = False Then MsgBox("غير مصرح باستخدام هذا البند", MsgBoxStyle.Critical, xapp) : Exit Sub
        dr2.xnew_ = True
        dr2.MdiParent = MDIParent1
        dr2.Show()
    End Sub

    Private Sub Button3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button3.Click
        If xalow(xuser_perm, 118) = False Then MsgBox("غير مصرح باستخدام هذا البند", MsgBoxStyle.Critical, xapp) : Exit Sub
        If D2.SelectedCells.Count = 0 Then Exit Sub
        dr2.xnew_ = False
        dr2.xccode = Val(D2.Rows(D2.SelectedCells(0).RowIndex).Cells(0).Value.ToString)
        dr2.MdiParent = MDIParent1
        dr2.Show()
    End Sub
    ''' <summary>
    ''' Asks for confirmation, then deletes by the drcode in column 0 of the selected row and
    ''' refreshes the list.
    ''' </summary>
    Sub delete_dr()
        Dim x As Short
        If D2.SelectedCells.Count = 0 Then Exit Sub
        x = MsgBox(IIf(xar_en = 1, "هل تريد إلغاء هذا الطبيب ؟", "Do you want to Delete this doctor?"), MsgBoxStyle.Critical + MsgBoxStyle.YesNo)
        If x = MsgBoxResult.Yes Then
            ' Val makes the code numeric, so only a number is joined into the SQL.
            db.Execute("Delete from dr_data where  drcode = " & Val(D2.Rows(D2.SelectedCells(0).RowIndex).Cells(0).Value.ToString))
            put_data()
        End If
    End Sub
    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click
        If xalow(xuser_perm, 118) Then
            delete_dr()
        Else
            MsgBox("غير مصرح باستخدام هذا البند", MsgBoxStyle.Critical, xapp)
        End If
    End Sub

    Private Sub TextBox1_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox1.Enter
        SetKbLayout(LANG_EN_US)
    End Sub

    Private Sub TextBox1_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox1.TextChanged
        ' Re-queries on every change, so the list narrows as the user types and shows all doctors
        ' when the box is empty.
        put_data()
    End Sub

    Private Sub Label7_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Label7.Click

    End Sub

    Private Sub Button4_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button4.Click
        Close()
    End Sub

    Sub drw()
        For Each c As Control In Me.Controls
            If c.GetType Is GetType(Button) Then MsgBox(c.Name)
        Next
    End Sub

    Private Sub D2_CellContentClick(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles D2.CellContentClick

    End Sub
End Class
