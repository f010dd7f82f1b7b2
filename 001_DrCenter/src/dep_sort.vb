''' <summary>
''' Loads the deprat records into a grid ordered by sort, lets the user move a record up or down and
''' toggle its show flag, then writes only the changed sort and show values back through the shared
''' db connection. Each grid row holds a position number in column 2, the record's loaded sort in
''' column 3 and its loaded show flag in column 5, so saving compares each pair. The move buttons
''' swap every column except 2, so the position numbers stay in place while the records move past
''' them. After saving, the grid is reloaded from the database so that each pair matches again.
''' </summary>
Public Class dep_sort
    ''' <summary>
    ''' Reused by every put_data call, which opens it and closes it again, so it is closed between
    ''' loads.
    ''' </summary>
    Private r1 As ADODB.Recordset
    ''' <summary>
    ''' 0 until the first activation, then 1.
    ''' </summary>
    Private xopen As Integer


    Private Sub dep_sort_Activated(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Activated
        ' Only the first activation puts the form at the screen's top-left corner, so later
        ' activations leave it where the user moved it.
        If xopen = 0 Then
            Me.Location = New Point(0, 0)
            xopen = 1
        End If
    End Sub

    Private Sub dep_sort_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' xar_en = 1 selects Arabic captions here and for the column headers below.
        If xar_en = 1 Then Me.Text = "بيانات العيادات" : Button4.Text = "اغلاق"
        r1 = New ADODB.Recordset
        With dg2
            ' Four text columns 0 to 3 come first, so the two check box columns added next become
            ' columns 4 and 5, which put_data fills.
            .ColumnCount = 4
            Dim NewCol1 As New DataGridViewCheckBoxColumn
            Dim NewCol2 As New DataGridViewCheckBoxColumn
            .Columns.Add(NewCol1)
            .Columns.Add(NewCol2)
            .DefaultCellStyle.BackColor = Color.Wheat
            .Columns(0).DefaultCellStyle.Font = New Font("calibri", 12, FontStyle.Bold)
            .Columns(1).DefaultCellStyle.Font = New Font("calibri", 12, FontStyle.Bold)
            .Columns(2).DefaultCellStyle.Font = New Font("calibri", 12, FontStyle.Bold)
            .Columns(3).DefaultCellStyle.Font = New Font("calibri", 12, FontStyle.Bold)
            .Columns(4).DefaultCellStyle.Font = New Font("calibri", 12, FontStyle.Bold)

            .ColumnHeadersDefaultCellStyle.Font = New Font("calibri", 12, FontStyle.Bold)
            .ColumnHeadersDefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
            .Columns(0).Width = 80
            .Columns(1).Width = 200
            .Columns(2).Width = 80
            .Columns(4).Width = 50
            .Columns(0).HeaderText = IIf(xar_en = 1, "كود", "Code")
            .Columns(1).HeaderText = IIf(xar_en = 1, "الاسم", "Name")
            .Columns(2).HeaderText = IIf(xar_en = 1, "ترتيب", "Sort")
            .Columns(4).HeaderText = IIf(xar_en = 1, "إظهار", "Show")

            .Columns(0).ReadOnly = True
            .Columns(1).ReadOnly = True
            .Columns(2).ReadOnly = True
            .Columns(3).ReadOnly = True
            ' Only the show check box in column 4 is editable, while column 5 keeps the loaded
            ' value for comparison.
            .Columns(4).ReadOnly = False
        End With
        put_data()
    End Sub

    Sub put_data()
        Dim stx2 As String = ""
        ' isnull(show,1) counts a record with no show value as shown, so its check box starts
        ' ticked.
        r1.Open("select *,isnull(show,1) as sh from deprat " & stx2 & "  ORDER By sort", db)
        Dim r As Integer = 0
        ' Clearing first keeps the counter r in step with the row just added.
        dg2.Rows.Clear()
        While Not r1.EOF
            dg2.Rows.Add()
            dg2.Rows.Item(r).Cells(0).Value = r1.Fields("code").Value
            dg2.Rows.Item(r).Cells(1).Value = r1.Fields("name").Value
            ' A record with a null sort uses its code as its position number, and column 3 gets
            ' the same value, so that record is saved only if it is moved.
            dg2.Rows.Item(r).Cells(2).Value = IIf(IsDBNull(r1.Fields("sort").Value) = True, r1.Fields("code").Value, r1.Fields("sort").Value)
            dg2.Rows.Item(r).Cells(3).Value = IIf(IsDBNull(r1.Fields("sort").Value) = True, r1.Fields("code").Value, r1.Fields("sort").Value)
            dg2.Rows.Item(r).Cells(4).Value = IIf(IIf(IsDBNull(r1.Fields("sh").Value) = True, 0, r1.Fields("sh").Value) = 0, False, True)
            ' Column 5 copies column 4 at load time, and the user's edits change only column 4.
            dg2.Rows.Item(r).Cells(5).Value = IIf(IIf(IsDBNull(r1.Fields("sh").Value) = True, 0, r1.Fields("sh").Value) = 0, False, True)
            r = r + 1
            r1.MoveNext()
        End While
        r1.Close()
    End Sub

    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        ' The top row cannot move up, so the click does nothing there.
        If dg2.CurrentRow.Index > 0 Then
            Dim mks1 As String = dg2.Rows(dg2.SelectedCells(0).RowIndex).Cells(0).Value
            Dim mks2 As String = dg2.Rows(dg2.SelectedCells(0).RowIndex).Cells(1).Value
            Dim mks4 As String = dg2.Rows(dg2.SelectedCells(0).RowIndex).Cells(3).Value
            Dim mks5 As String = dg2.Rows(dg2.SelectedCells(0).RowIndex).Cells(4).Value
            Dim mks6 As String = dg2.Rows(dg2.SelectedCells(0).RowIndex).Cells(5).Value
            ' Column 2 is not swapped, so the position number stays on this row while the record
            ' data comes in from the row above. With A at sort 1 and B at sort 2, moving B up
            ' leaves row 0 with code B, column 2 = 1 and column 3 = 2, so saving gives B sort 1
            ' and A sort 2.
            dg2.Rows(dg2.SelectedCells(0).RowIndex).Cells(0).Value = dg2.Rows(dg2.SelectedCells(0).RowIndex - 1).Cells(0).Value
            dg2.Rows(dg2.SelectedCells(0).RowIndex).Cells(1).Value = dg2.Rows(dg2.SelectedCells(0).RowIndex - 1).Cells(1).Value
            dg2.Rows(dg2.SelectedCells(0).RowIndex).Cells(3).Value = dg2.Rows(dg2.SelectedCells(0).RowIndex - 1).Cells(3).Value
            dg2.Rows(dg2.SelectedCells(0).RowIndex).Cells(4).Value = dg2.Rows(dg2.SelectedCells(0).RowIndex - 1).Cells(4).Value
            dg2.Rows(dg2.SelectedCells(0).RowIndex).Cells(5).Value = dg2.Rows(dg2.SelectedCells(0).RowIndex - 1).Cells(5).Value
            Dim xrc As Integer = 0
            xrc = dg2.CurrentRow.Index
            dg2.Rows(dg2.SelectedCells(0).RowIndex - 1).Cells(0).Value = mks1
            dg2.Rows(dg2.SelectedCells(0).RowIndex - 1).Cells(1).Value = mks2
            dg2.Rows(dg2.SelectedCells(0).RowIndex - 1).Cells(3).Value = mks4
            dg2.Rows(dg2.SelectedCells(0).RowIndex - 1).Cells(4).Value = mks5
            dg2.Rows(dg2.SelectedCells(0).RowIndex - 1).Cells(5).Value = mks6
            ' Selecting the moved record's new row lets repeated clicks keep moving the same
            ' record.
            dg2.ClearSelection()
            dg2.CurrentCell = dg2.Rows(xrc - 1).Cells(1)
            dg2.Rows.Item(xrc - 1).Selected = True
        End If
    End Sub

    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click
        ' The last row cannot move down.
        If dg2.CurrentRow.Index < dg2.RowCount - 1 Then
            Dim mks1 As String = dg2.Rows(dg2.SelectedCells(0).RowIndex).Cells(0).Value
            Dim mks2 As String = dg2.Rows(dg2.SelectedCells(0).RowIndex).Cells(1).Value
            Dim mks4 As String = dg2.Rows(dg2.SelectedCells(0).RowIndex).Cells(3).Value
            Dim mks5 As String = dg2.Rows(dg2.SelectedCells(0).RowIndex).Cells(4).Value
            Dim mks6 As String = dg2.Rows(dg2.SelectedCells(0).RowIndex).Cells(5).Value
            dg2.Rows(dg2.SelectedCells(0).RowIndex).Cells(0).Value = dg2.Rows(dg2.SelectedCells(0).RowIndex + 1).Cells(0).Value
            dg2.Rows(dg2.SelectedCells(0).RowIndex).Cells(1).Value = dg2.Rows(dg2.SelectedCells(0).RowIndex + 1).Cells(1).Value
            dg2.Rows(dg2.SelectedCells(0).RowIndex).Cells(3).Value = dg2.Rows(dg2.SelectedCells(0).RowIndex + 1).Cells(3).Value
            dg2.Rows(dg2.SelectedCells(0).RowIndex).Cells(4).Value = dg2.Rows(dg2.SelectedCells(0).RowIndex + 1).Cells(4).Value
            dg2.Rows(dg2.SelectedCells(0).RowIndex).Cells(5).Value = dg2.Rows(dg2.SelectedCells(0).RowIndex + 1).Cells(5).Value
            Dim xrc As Integer = 0
            ' Inside the outer check this condition holds, so xrc takes the current row index.
            If dg2.CurrentRow.Index < dg2.RowCount - 1 Then xrc = dg2.CurrentRow.Index
            dg2.Rows(dg2.SelectedCells(0).RowIndex + 1).Cells(0).Value = mks1
            dg2.Rows(dg2.SelectedCells(0).RowIndex + 1).Cells(1).Value = mks2
            dg2.Rows(dg2.SelectedCells(0).RowIndex + 1).Cells(3).Value = mks4
            dg2.Rows(dg2.SelectedCells(0).RowIndex + 1).Cells(4).Value = mks5
            dg2.Rows(dg2.SelectedCells(0).RowIndex + 1).Cells(5).Value = mks6
            dg2.ClearSelection()
            ' Focus follows the record to the row below.
            dg2.CurrentCell = dg2.Rows(xrc + 1).Cells(1)
            dg2.Rows.Item(xrc + 1).Selected = True
        End If
    End Sub

    Private Sub Button3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button3.Click
        For i As Integer = 0 To dg2.RowCount - 1
            ' Sort is written only where a row's position number differs from the sort its record
            ' had when loaded, so records that were not moved cause no update.
            If dg2.Rows(i).Cells(2).Value <> dg2.Rows(i).Cells(3).Value Then db.Execute("Update deprat set sort = " & dg2.Rows(i).Cells(2).Value & " where code = " & dg2.Rows(i).Cells(0).Value)

            ' The show flag is written as 1 or 0 only where the check box has changed since
            ' loading.
            If dg2.Rows(i).Cells(4).Value <> dg2.Rows(i).Cells(5).Value Then db.Execute("Update deprat set show = " & IIf(dg2.Rows(i).Cells(4).Value = True, 1, 0) & " where code = " & dg2.Rows(i).Cells(0).Value)
        Next
        ' Reloading refreshes columns 3 and 5, so a second save does not repeat the same updates.
        put_data()
    End Sub

    Private Sub Button4_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button4.Click
        ' Closing discards any moves or ticks that Button3 has not saved.
        Me.Close()
    End Sub
End Class
