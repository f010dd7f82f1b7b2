''' <summary>
''' Lists the rows of the users table in the dg2 grid, opens the user2 form empty for a new entry or
''' filled from the selected row for editing, and deletes the selected row. Load styles the grid and
''' calls put_data, which rebuilds the grid from the database. delete_user calls put_data again
''' after its delete, so the grid matches the table. The r1 recordset is created once in Load and
''' reopened by each put_data call, which closes it at the end.
''' </summary>
Public Class user1
    Dim r1 As ADODB.Recordset
    Dim xopen As Integer

    Private Sub user1_Activated(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Activated
        xfrm = 1
        ' xopen stays 1 after the first activation, so the form is moved to the top-left corner
        ' only once.
        If xopen = 0 Then  ' أول مرة
            Me.Location = New Point(0, 0)
            xopen = 1
        End If
    End Sub

    Private Sub user1_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        xfrm = 0
    End Sub

    Private Sub user1_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        select_key(e.KeyCode)
    End Sub

    Private Sub user1_Load(ByVal sender As Object, ByVal e As EventArgs) Handles MyBase.Load
        r1 = New ADODB.Recordset
        If xar_en = 1 Then
            Me.Label1.Text = "بيانات المستخدمين"
            Me.Text = "بيانات المستخدمين"
            Me.Button4.Text = "اغلاق"
        End If
        ' Load runs before the first Activated event, which then sets xfrm to 1.
        xfrm = 14
        dg2.ColumnCount = 3
        dg2.Columns(0).DefaultCellStyle.Font = New Font("tahoma", 8, FontStyle.Bold)
        dg2.Columns(1).DefaultCellStyle.Font = New Font("tahoma", 8, FontStyle.Bold)
        dg2.ColumnHeadersDefaultCellStyle.Font = New Font("tahoma", 8, FontStyle.Bold)
        dg2.ColumnHeadersDefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
        dg2.Columns(0).Width = 100
        dg2.Columns(1).Width = 220
        ' The hidden third column holds each row's "pass" value, which Button3_Click reads to fill
        ' user2.
        dg2.Columns(2).Visible = False
        dg2.Columns(0).HeaderText = IIf(xar_en = 1, "كود", "Code")
        dg2.Columns(1).HeaderText = IIf(xar_en = 1, "الاسم", "Name")
        dg2.Columns(0).ReadOnly = True
        dg2.Columns(1).ReadOnly = True
        put_data()
    End Sub

    Sub put_data()
        ' r1 must be closed when this call starts, and the Close at the end of put_data keeps that
        ' true for the next reload.
        r1.Open("select * from [users] Order By code", db)
        Dim vi As Integer = 0
        ' Clearing first makes each call replace the grid rows instead of appending duplicates.
        dg2.Rows.Clear()
        While r1.EOF = False
            dg2.Rows.Add()
            dg2.Rows(vi).Cells(0).Value = r1.Fields("code").Value
            dg2.Rows(vi).Cells(1).Value = r1.Fields("name").Value
            dg2.Rows(vi).Cells(2).Value = r1.Fields("pass").Value
            vi = vi + 1
            r1.MoveNext()
        End While
        r1.Close()
    End Sub

    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        ' xalow must grant permission 7 for xuser_perm before user2 opens in new-entry mode.
        If xalow(xuser_perm, 7) Then
            user2.xnew_ = True
            user2.MdiParent = MDIParent1
            user2.Show()
        Else
            MsgBox("غير مصرح باستخدام هذا البند", MsgBoxStyle.Critical, xapp)
        End If
    End Sub

    Private Sub Button3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        user2.xnew_ = False
        ' The row of the first selected cell supplies code, name and pass.
        user2.xucode = dg2.Rows(dg2.SelectedCells(0).RowIndex).Cells(0).Value.ToString
        user2.xuname = dg2.Rows(dg2.SelectedCells(0).RowIndex).Cells(1).Value.ToString
        user2.xpass = dg2.Rows(dg2.SelectedCells(0).RowIndex).Cells(2).Value.ToString
        user2.MdiParent = MDIParent1
        user2.Show()
    End Sub

    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        delete_user()
    End Sub

    Sub delete_user()
        Dim v As Short = MsgBox("هل تريد إلغاء هذا المستخدم ؟ ", MsgBoxStyle.Critical + MsgBoxStyle.YesNo)
        If v = MsgBoxResult.Yes Then
            Dim cmd As New ADODB.Command
            cmd.ActiveConnection = db
            cmd.CommandText = "Delete from users where code = ?"
            ' The code cell text is converted with CInt and bound as a 4-byte integer parameter,
            ' so it never becomes part of the SQL text.
            cmd.Parameters.Append(cmd.CreateParameter("code", ADODB.DataTypeEnum.adInteger, ADODB.ParameterDirectionEnum.adParamInput, 4, CInt(dg2.Rows(dg2.SelectedCells(0).RowIndex).Cells(0).Value.ToString)))
            cmd.Execute()
            ' Reloading removes the deleted row from the grid.
            put_data()
        End If
    End Sub

    Private Sub Button4_Click(ByVal sender As Object, ByVal e As EventArgs) Handles Button4.Click
        Me.Close()
    End Sub
End Class
