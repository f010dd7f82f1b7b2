Imports ADODB
Public Class exp1_1

    ''' <summary>
    ''' Shared recordset for the list query; put_data opens and closes it on each call.
    ''' </summary>
    Dim r1 As Recordset
    Dim xopen As Integer
    Private Sub exp1_1_Activated(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Activated
        ' Set on every activation so xfrm holds 4 while this list is the active form; FormClosed
        ' resets it to 0.
        xfrm = 4
        If (xopen = 0) Then
            Me.Location = New Point(0, 0)
            xopen = 1
        End If
    End Sub

    Private Sub exp1_1_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        xfrm = 0
    End Sub

    Private Sub exp1_1_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        ' Key presses go to the shared select_key, as in the clinic and item lists.
        select_key(e.KeyCode)
    End Sub

    Private Sub exp1_1_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        r1 = New Recordset
        ' With xar_en 1 the captions switch to Arabic; otherwise the designer text stays.
        If (xar_en = 1) Then
            Label1.Text = "مصروفات رئيسية"
            Me.Text = "بنود المصروفات"
            Button1.Text = "مصروفات فرعيه"
            Button4.Text = "اغلاق"
        End If
        ' Two columns hold the code and the name of each main expense category.
        dg2.ColumnCount = 2
        dg2.DefaultCellStyle.BackColor = Color.Wheat
        dg2.Columns(0).DefaultCellStyle.Font = New Font("tahoma", 8, FontStyle.Bold)
        dg2.Columns(1).DefaultCellStyle.Font = New Font("tahoma", 8, FontStyle.Bold)
        dg2.ColumnHeadersDefaultCellStyle.Font = New Font("tahoma", 8, FontStyle.Bold)
        dg2.ColumnHeadersDefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
        dg2.Columns(0).Width = 100
        dg2.Columns(1).Width = 220
        dg2.Columns(0).HeaderText = IIf(xar_en = 1, "كود", "Code")
        dg2.Columns(1).HeaderText = IIf(xar_en = 1, "الاسم", "Name")
        put_data()
    End Sub
    Public Sub put_data()
        ' Lists every mainx row in code order, clearing and refilling the grid on each call; exp2
        ' calls this after a save.
        r1.Open("select * from mainx ORDER By code", db)
        Dim i As Integer = 0
        dg2.Rows.Clear()
        Do While (Not r1.EOF)
            dg2.Rows.Add()
            ' i is the index of the row just appended after the Clear.
            dg2.Rows(i).Cells(0).Value = r1.Fields("code").Value
            dg2.Rows(i).Cells(1).Value = r1.Fields("name").Value
            i = i + 1
            r1.MoveNext()
        Loop
        r1.Close()
    End Sub
    ''' <summary>
    ''' exp3_1 reads the selected category in its Load, so an open exp3_1 is closed and opened
    ''' again for the row now selected.
    ''' </summary>
    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        ' With an empty list there is no selected row for exp3_1 to read.
        If dg2.Rows.Count = 0 Then Exit Sub
        If exp3_1.Visible Then exp3_1.Close()
        ' MdiParent is set before Show so the reopened form appears inside the main window.
        exp3_1.MdiParent = MDIParent1
        exp3_1.Show()
    End Sub

    Private Sub Button4_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button4.Click
        Me.Close()
    End Sub

    ''' <summary>
    ''' A category that daily expenses use is kept; otherwise it goes with its sub-categories.
    ''' </summary>
    Public Sub delete_exp()
        ' With no rows there is no selected cell, so the delete is skipped.
        If dg2.Rows.Count = 0 Then Exit Sub
        ' The code comes from the first column of the row holding the first selected cell; Val
        ' turns a non-numeric value into 0.
        Dim xcode As Integer = Val(dg2.Rows(dg2.SelectedCells(0).RowIndex).Cells(0).Value.ToString)
        ' DefaultButton2 makes No the default, so pressing Enter alone does not delete.
        If MsgBox("هل تريد الإلغاء ؟ ", MsgBoxStyle.YesNo + MsgBoxStyle.Critical + MsgBoxStyle.DefaultButton2, xapp) = vbYes Then
            Dim r As New Recordset
            ' Any dailyexp row with mcode equal to the code keeps the category; for example, code
            ' 5 used by one expense gives RecordCount 1 and sets xfound to True.
            r.Open(code_cmd("select * from dailyexp where mcode = ?", xcode))
            Dim xfound As Boolean = r.RecordCount > 0
            r.Close()
            If xfound = False Then
                ' Sub-categories are deleted first and then the main row, so no subx row is left
                ' with the removed mcode.
                code_cmd("delete from subx where mcode = ?", xcode).Execute()
                code_cmd("delete from mainx where code = ?", xcode).Execute()
            Else
                MsgBox("لا يمكن الغاء هذا المصروف")
            End If
            ' The list is reloaded whether or not the category was deleted.
            put_data()
        End If
    End Sub
    ''' <summary>
    ''' Builds a command on db with one integer parameter bound to the single ? in sql; each caller
    ''' passes text with exactly one placeholder.
    ''' </summary>
    Private Function code_cmd(ByVal sql As String, ByVal xcode As Integer) As Command
        Dim cmd As New Command
        cmd.ActiveConnection = db
        cmd.CommandText = sql
        cmd.Parameters.Append(cmd.CreateParameter("code", DataTypeEnum.adInteger, ParameterDirectionEnum.adParamInput, 4, xcode))
        Return cmd
    End Function
End Class
