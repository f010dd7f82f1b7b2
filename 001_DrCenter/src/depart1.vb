Imports ADODB
Public Class depart1

    ''' <summary>
    ''' Shared recordset for the list query and the reference check in delete_depart; each use opens
    ''' and closes it, so it must be closed before put_data opens it again.
    ''' </summary>
    Dim r1 As Recordset
    ''' <summary>
    ''' Zero until the first activation; after that the form keeps wherever the user moved it.
    ''' </summary>
    Dim xopen As Integer
    Private Sub depart1_Activated(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Activated
        ' Activated fires on every return to this form, so xfrm is set to 16 each time, and
        ' FormClosed puts it back to 0.
        xfrm = 16
        If (xopen = 0) Then
            Me.Location = New Point(0, 0)
            xopen = 1
        End If
    End Sub

    Private Sub depart1_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        xfrm = 0
    End Sub

    Private Sub depart1_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        ' Key presses go to the shared select_key, the same handler the expense and item lists
        ' call.
        select_key(e.KeyCode)
    End Sub

    Private Sub depart1_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        r1 = New Recordset
        ' With xar_en 1 the captions switch to Arabic; otherwise the designer text stays.
        If (xar_en = 1) Then
            Label1.Text = "بيانات العيادات"
            Me.Text = "بيانات العيادات"
            Button4.Text = "اغلاق"
        End If
        ' Three read-only columns hold the code, the name and the first price (prs) of each
        ' clinic.
        dg2.ColumnCount = 3
        dg2.DefaultCellStyle.BackColor = Color.Wheat
        dg2.Columns.Item(0).DefaultCellStyle.Font = New Font("tahoma", 8, FontStyle.Bold)
        dg2.Columns.Item(1).DefaultCellStyle.Font = New Font("tahoma", 8, FontStyle.Bold)
        dg2.Columns.Item(2).DefaultCellStyle.Font = New Font("tahoma", 8, FontStyle.Bold)
        dg2.ColumnHeadersDefaultCellStyle.Font = New Font("tahoma", 8, FontStyle.Bold)
        dg2.ColumnHeadersDefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
        dg2.Columns.Item(0).Width = 80
        dg2.Columns.Item(1).Width = 180
        dg2.Columns.Item(2).Width = 80
        dg2.Columns.Item(0).HeaderText = IIf(xar_en = 1, "كود", "Code")
        dg2.Columns.Item(1).HeaderText = IIf(xar_en = 1, "الاسم", "Name")
        dg2.Columns.Item(2).HeaderText = IIf(xar_en = 1, "السعر", "Price")
        dg2.Columns.Item(0).ReadOnly = True
        dg2.Columns.Item(1).ReadOnly = True
        dg2.Columns.Item(2).ReadOnly = True
        put_data()
    End Sub
    Public Sub put_data()
        ' Reads every clinic in code order and rebuilds the grid from scratch on each call;
        ' depart2 calls this after saving so the list shows the change.
        r1.Open("select * from deprat  ORDER By code", db)
        Dim i As Integer = 0
        dg2.Rows.Clear()
        Do While (Not r1.EOF)
            ' i is the index of the row just added, since rows are appended in order after the
            ' Clear.
            dg2.Rows.Add()
            dg2.Rows.Item(i).Cells(0).Value = r1.Fields("code").Value
            dg2.Rows.Item(i).Cells(1).Value = r1.Fields("name").Value
            ' A null prs shows as an empty cell.
            dg2.Rows.Item(i).Cells(2).Value = IIf(IsDBNull(r1.Fields("prs").Value), "", r1.Fields("prs").Value)
            i = i + 1
            r1.MoveNext()
        Loop
        r1.Close()
    End Sub

    Private Sub Button4_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button4.Click
        Me.Close()
    End Sub

    ''' <summary>
    ''' Deletes the clinic of the selected row unless a reservation (test_data.r_type) names it.
    ''' </summary>
    Public Sub delete_depart()
        ' Without rows there is no selected cell to read, so nothing happens.
        If dg2.RowCount = 0 Then Exit Sub
        Dim xdel_msg As Short
        Dim xcon As Boolean = False
        ' The code comes from the first column of the row holding the first selected cell; Val
        ' turns a non-numeric value into 0.
        Dim xcode As Integer = Val(dg2.Rows.Item(dg2.SelectedCells(0).RowIndex).Cells(0).Value.ToString)
        xdel_msg = MsgBox(IIf(xar_en = 1, "هل تريد إلغاء هذه العياده؟", "Do you to Delete this depart?"), (vbYesNo + MsgBoxStyle.Critical))
        If (xdel_msg = vbYes) Then
            Dim cmd As New Command
            cmd.ActiveConnection = db
            ' Any test_data row whose r_type equals the clinic code blocks the delete; for
            ' example, code 3 with one reservation of r_type 3 gives RecordCount 1 and sets xcon
            ' to True.
            cmd.CommandText = "select * from test_data where r_type = ?"
            cmd.Parameters.Append(cmd.CreateParameter("code", DataTypeEnum.adInteger, ParameterDirectionEnum.adParamInput, 4, xcode))
            r1.Open(cmd)
            If r1.RecordCount > 0 Then
                xcon = True
            End If
            r1.Close()
            If xcon = False Then
                cmd = New Command
                cmd.ActiveConnection = db
                cmd.CommandText = "Delete from deprat where code = ?"
                cmd.Parameters.Append(cmd.CreateParameter("code", DataTypeEnum.adInteger, ParameterDirectionEnum.adParamInput, 4, xcode))
                cmd.Execute()
            Else
                MsgBox("لا يمكن الغاء هذه العياده")
            End If
            ' The list is reloaded whether or not the row was deleted.
            put_data()
        End If
    End Sub
End Class
