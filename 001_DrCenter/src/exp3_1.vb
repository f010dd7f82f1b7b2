Imports ADODB
Public Class exp3_1
    ''' <summary>
    ''' r1 is the recordset that put_d opens and closes on each refresh. delete_sexp declares its
    ''' own local r1, which hides this one inside that method.
    ''' </summary>
    Public r1, r2 As Recordset
    Public xmcode As Short
    ''' <summary>
    ''' xopen starts at 0, so the form moves to the top-left corner only on its first activation.
    ''' Later activations leave it where the user placed it.
    ''' </summary>
    Dim xopen As Integer
    Private Sub exp3_1_Activated(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Activated
        If xopen = 0 Then
            Me.Location = New Point(0, 0)
            xopen = 1
        End If
        ' xfrm is set to 5 each time this form is activated and goes back to 0 when it closes.
        xfrm = 5
    End Sub

    Private Sub exp3_1_FormClosed(ByVal sender As Object, _
                                  ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        xfrm = 0
    End Sub

    Private Sub exp3_1_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        ' Every KeyDown the form receives is passed on to select_key with just the key code.
        select_key(e.KeyCode)
    End Sub

    Private Sub exp3_1_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        ' When xar_en is 1, the Arabic captions replace the designer texts; otherwise those texts
        ' stay.
        If xar_en = 1 Then
            Label1.Text = "مصروف فرعي"
            Label2.Text = "مصروف رئيسي"
            Me.Text = "مصروفات فرعيه"
            Button4.Text = "اغلاق"
        End If
        r1 = New Recordset
        ' Requires a selected cell in exp1_1.dg2. That row gives the name (column 1) for Label3
        ' and the code (column 0) for xmcode, and Val turns a non-numeric cell into 0.
        Label3.Text = exp1_1.dg2.Rows(exp1_1.dg2.SelectedCells(0).RowIndex).Cells(1).Value.ToString
        xmcode = Val(exp1_1.dg2.Rows(exp1_1.dg2.SelectedCells(0).RowIndex).Cells(0).Value.ToString)
        dg2.ColumnCount = 3
        dg2.DefaultCellStyle.BackColor = Color.Wheat
        dg2.Columns(0).DefaultCellStyle.Font = New Font("t11ahoma", 8, FontStyle.Bold)
        dg2.Columns(1).DefaultCellStyle.Font = New Font("tahoma", 8, FontStyle.Bold)
        dg2.ColumnHeadersDefaultCellStyle.Font = New Font("tahoma", 8, FontStyle.Bold)
        dg2.ColumnHeadersDefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
        dg2.Columns(0).Width = 100
        dg2.Columns(1).Width = 220
        ' put_d fills only columns 0 and 1, so column 2 stays empty and hidden.
        dg2.Columns(2).Visible = False
        dg2.Columns(0).HeaderText = IIf(xar_en = 1, "كود", "Code")
        dg2.Columns(1).HeaderText = IIf(xar_en = 1, "الاسم", "name")
        dg2.Columns(0).ReadOnly = True
        dg2.Columns(1).ReadOnly = True
        put_d()
    End Sub
    Sub put_d()
        Dim ii As Integer
        ' The main code is xmcode, the one Load took, so a later selection in exp1_1 does not
        ' change the list that deletes and adds work on.
        r1.Open(" select code,name from subx where mcode = " & _
                xmcode & _
                " Order By code", db, CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockOptimistic)

            ' The grid is cleared and rows are appended in order, so ii is the index of the row
            ' just added; for example, the third record goes to row 2.
            ii = 0
            dg2.Rows.Clear()
            Do While Not r1.EOF
                dg2.Rows.Add()
                dg2.Rows(ii).Cells(0).Value = r1.Fields("code").Value
                dg2.Rows(ii).Cells(1).Value = r1.Fields("name").Value
                ii = ii + 1
                r1.MoveNext()
            Loop
            ' Closing r1 here lets the next put_d call open it again.
            r1.Close()

    End Sub
    ''' <summary>
    ''' exp4's fields are set before Show so it opens in new mode with this main expense's code and
    ''' name.
    ''' </summary>
    Private Sub Button5_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        exp4.xnew_ = True
        exp4.xmcode = xmcode
        exp4.xmname = Label3.Text
        exp4.MdiParent = MDIParent1
        exp4.Show()
    End Sub
    Sub delete_sexp()
        Dim r1 As Recordset
        Dim xx As Integer
        Dim xfound As Boolean
        ' Nothing happens on an empty grid; otherwise the row of the first selected cell is the
        ' target.
        If dg2.Rows.Count > 0 Then
            xfound = False
            ' DefaultButton2 makes No the default answer, so pressing Enter does not delete.
            xx = MsgBox("هل تريد الإلغاء ؟ ", MsgBoxStyle.YesNo + MsgBoxStyle.Critical + MsgBoxStyle.DefaultButton2, xapp)
            If xx = vbYes Then
                r1 = New Recordset
                r1.Open("select * from dailyexp where scode = " & Val(dg2.Rows(dg2.SelectedCells(0).RowIndex).Cells(0).Value.ToString) & " and mcode=" & xmcode, db)
                ' Any dailyexp row using this code under this main expense blocks the delete.
                If r1.RecordCount > 0 Then
                    xfound = True
                End If
                r1.Close()
                If xfound = False Then
                    db.Execute("delete  from subx where code = " & Val(dg2.Rows(dg2.SelectedCells(0).RowIndex).Cells(0).Value.ToString) & " and mcode=" & xmcode)
                Else
                    MsgBox("لا يمكن الغاء هذا المصروف")
                End If
                ' The grid reloads whether or not the delete ran, so a removed code disappears at
                ' once.
                put_d()
            End If
        End If
    End Sub

    ''' <summary>
    ''' Closing raises FormClosed, which resets xfrm to 0.
    ''' </summary>
    Private Sub Button4_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button4.Click
        Me.Close()
    End Sub

End Class
