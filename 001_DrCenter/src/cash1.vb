' Lists the ccode and cname of every cash1 row in grid dg2 and deletes a selected row only when
' nothing references it. Load sets up the columns, then calls put_data, which refills dg2 in ccode
' order. delete_cash asks for confirmation, checks dailyexp, payment and cach_t for the selected
' code, deletes only if all three are empty for it, then calls put_data again. The form-level r1
' is reused by every put_data call.
Imports ADODB
Public Class cash1

    Dim r1 As Recordset
    ''' <summary>
    ''' Stays 0 until the first activation, so the form is moved to the top-left corner only once
    ''' and later moves by the user are kept.
    ''' </summary>
    Dim xopen As Integer
    Private Sub cash1_Activated(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Activated
        ' The shared xfrm is 3 while this form is active and is reset to 0 when it closes.
        xfrm = 3
        If (xopen = 0) Then
            Me.Location = New Point(0, 0)
            xopen = 1
        End If
    End Sub

    Private Sub cash1_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        xfrm = 0
    End Sub

    Private Sub cash1_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        select_key(e.KeyCode)
    End Sub

    Private Sub cash1_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        r1 = New Recordset
        If (xar_en = 1) Then
            Label1.Text = "بيانات الخزائن"
            Me.Text = "بيانات الخزائن"
            Button4.Text = "اغلاق"
        End If
        dg2.ColumnCount = 3
        dg2.DefaultCellStyle.BackColor = Color.Wheat
        dg2.Columns.Item(0).DefaultCellStyle.Font = New Font("tahoma", 8, FontStyle.Bold)
        dg2.Columns.Item(1).DefaultCellStyle.Font = New Font("tahoma", 8, FontStyle.Bold)
        dg2.ColumnHeadersDefaultCellStyle.Font = New Font("tahoma", 8, FontStyle.Bold)
        dg2.ColumnHeadersDefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter

        dg2.Columns.Item(0).Width = 100
        dg2.Columns.Item(1).Width = 220

        ' The third column is hidden and put_data never fills it.
        dg2.Columns.Item(2).Visible = False
        dg2.Columns.Item(0).HeaderText = IIf(xar_en = 1, "كود", "Code")
        dg2.Columns.Item(1).HeaderText = IIf(xar_en = 1, "الاسم", "Name")
        dg2.Columns.Item(0).ReadOnly = True
        dg2.Columns.Item(1).ReadOnly = True
        put_data()

    End Sub
    Public Sub put_data()
        ' ADO refuses to open a Recordset that is already open, so the Close at the end of this
        ' method is what lets it be called again.
        r1.Open("select * from cash1  ORDER By ccode", db)
        Dim i As Integer = 0
        ' Clearing first means i matches the index that Rows.Add just created, e.g. the third
        ' record goes to row 2.
        dg2.Rows.Clear()

        Do While (Not r1.EOF)
            dg2.Rows.Add()
            dg2.Rows.Item(i).Cells(0).Value = r1.Fields("ccode").Value
            dg2.Rows.Item(i).Cells(1).Value = r1.Fields("cname").Value
            i = i + 1

            r1.MoveNext()
        Loop
        r1.Close()
    End Sub
    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        ' Permission 52 decides whether cash2 opens in new-record mode as an MDI child.
        If xalow(Module1.xuser_perm, 52) = True Then
            cash2.xnew_ = True
            cash2.MdiParent = MDIParent1
            cash2.Show()
        Else
            MsgBox("غير مصرح باستخدام هذا البند", MsgBoxStyle.Critical, xapp)
        End If
    End Sub


    Private Sub Button4_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button4.Click
        Me.Close()
    End Sub

    Public Sub delete_cash()
        Dim xdel_msg As Short
        Dim r1 As Recordset
        Dim xcon As Boolean = False
        xdel_msg = MsgBox(IIf(xar_en = 1, "هل تريد إلغاء هذه الخزينه ؟", "Do you to Delete this cashier?"), (vbYesNo + MsgBoxStyle.Critical))
        If (xdel_msg = vbYes) Then
            r1 = New Recordset
            ' The code comes from the first cell of the row holding the first selected cell; Val
            ' turns "12" into 12 and text with no leading digits into 0.
            r1.Open("select * from dailyexp where cash_n = " & Microsoft.VisualBasic.Val(dg2.Rows.Item(dg2.SelectedCells(0).RowIndex).Cells(0).Value.ToString), db)
            ' A row in any of the three tables blocks deletion; all three are still queried after
            ' a hit.
            If r1.RecordCount > 0 Then
                xcon = True
            End If
            r1.Close()
            r1.Open("select * from payment where ccode = " & Microsoft.VisualBasic.Val(dg2.Rows.Item(dg2.SelectedCells(0).RowIndex).Cells(0).Value.ToString), db)
            If r1.RecordCount > 0 Then
                xcon = True
            End If
            r1.Close()
            r1.Open("select * from cach_t where cash_nt = " & Microsoft.VisualBasic.Val(dg2.Rows.Item(dg2.SelectedCells(0).RowIndex).Cells(0).Value.ToString), db)
            If r1.RecordCount > 0 Then
                xcon = True
            End If
            r1.Close()
            If xcon = False Then
                db.Execute("Delete from cash1 where  ccode = " & Microsoft.VisualBasic.Val(dg2.Rows.Item(dg2.SelectedCells(0).RowIndex).Cells(0).Value.ToString))
            Else
                MsgBox("لا يمكن الغاء هذه الخزينه")
            End If
            ' The grid is reloaded whether or not the row was deleted.
            put_data()
        End If
    End Sub
End Class
