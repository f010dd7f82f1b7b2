''' <summary>
''' A patient list form that fills a two-column grid of codes and names from the Patient table and
''' narrows it to names containing the search box text on every keystroke. put_data rebuilds the
''' grid from a fresh query over the shared db connection, and delete_pat calls it again once a
''' deletion attempt ends. Load and Activated set the shared xfrm to 12, and FormClosed sets it back
''' to 0. The new, edit and delete handlers first check xalow with permission number 117 or 118. New
''' and edit reuse the single patients form as an MDI child, setting xnew_, xpcode and xshow before
''' showing it.
''' </summary>
Public Class patient1

    Dim r1 As ADODB.Recordset
    ''' <summary>
    ''' Starts at 0, so only the first activation moves the form to the top-left corner; later
    ''' activations leave it where the user put it.
    ''' </summary>
    Dim xopen As Integer
    Private Sub patient1_Activated(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Activated
        If xopen = 0 Then
            Me.Location = New Point(0, 0)
            xopen = 1
        End If
        xfrm = 12
    End Sub

    Private Sub patient1_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        xfrm = 0
    End Sub

    Private Sub patient1_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles MyBase.KeyDown
        select_key(e.KeyCode)
    End Sub

    Private Sub patient1_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        r1 = New ADODB.Recordset
        ' When xar_en is 1, the title, caption label and close button get Arabic texts.
        If xar_en = 1 Then
            Label7.Text = "بيانات المرضي"
            Me.Text = "بيانات المرضي"
            Button4.Text = "اغلاق"
        End If
        xfrm = 12
        put_data()
    End Sub
    Public Sub put_data()
        Dim dt As DataTable = New DataTable
        dt.Columns.Add("كود", GetType(System.String))
        dt.Columns.Add("الاسم", GetType(System.String))

        Dim txt As String = ""
        Dim cmd As New ADODB.Command
        cmd.ActiveConnection = db
        ' An empty box leaves the query unfiltered. Otherwise the trimmed text is wrapped in %
        ' wildcards and bound as a parameter, so "ali" becomes "%ali%" and matches names
        ' containing it anywhere.
        If TextBox1.Text = "" Then
            txt = " "
        Else
            txt = " where pname like ?"
            Dim xs As String = "%" & Trim(TextBox1.Text) & "%"
            cmd.Parameters.Append(cmd.CreateParameter("pname", ADODB.DataTypeEnum.adVarWChar, ADODB.ParameterDirectionEnum.adParamInput, Len(xs), xs))
        End If
        ' r1 is kept across calls, so a recordset still open from the last search (State 1) is
        ' closed before it is reopened.
        If r1.State = 1 Then r1.Close()
        cmd.CommandText = "select * from Patient " & txt & " Order By pcode"
        r1.Open(cmd)
        Do While Not r1.EOF
            dt.Rows.Add({r1.Fields("pcode").Value, r1.Fields("pname").Value})
            r1.MoveNext()
        Loop

        ' Each call binds a new DataTable, which replaces the whole grid, and then sets fonts,
        ' widths and read-only on the two columns again.
        Dg3.DataSource = dt
        Dg3.DefaultCellStyle.BackColor = Color.White
        Dg3.CellBorderStyle = DataGridViewCellBorderStyle.Raised
        Dg3.Columns.Item(0).DefaultCellStyle.Font = New Font("tahoma", 9, FontStyle.Bold)
        Dg3.Columns.Item(1).DefaultCellStyle.Font = New Font("tahoma", 9, FontStyle.Bold)
        Dg3.ColumnHeadersDefaultCellStyle.Font = New Font("tahoma", 9, FontStyle.Bold)
        Dg3.ColumnHeadersDefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
        Dg3.Columns.Item(0).Width = 80
        Dg3.Columns.Item(1).Width = 250
        Dg3.Columns.Item(0).ReadOnly = True
        Dg3.Columns.Item(1).ReadOnly = True
    End Sub

    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        If xalow(xuser_perm, 117) = True Then
            My.Forms.patients.xnew_ = True
            My.Forms.patients.xshow = False
            My.Forms.patients.MdiParent = My.Forms.MDIParent1

            My.Forms.patients.Show()
        Else
            MsgBox("غير مصرح باستخدام هذا البند", MsgBoxStyle.Critical, xapp)
        End If
    End Sub

    'Edit

    Private Sub Button3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        ' Does nothing when the grid is empty. Otherwise it passes the code from the row of the
        ' first selected cell, read through Val, so non-numeric text gives 0.
        If Dg3.RowCount > 0 Then
            If xalow(xuser_perm, 118) = True Then
                My.Forms.patients.xnew_ = False
                My.Forms.patients.xpcode = Val(Dg3.Rows(Dg3.SelectedCells(0).RowIndex).Cells(0).Value.ToString)
                My.Forms.patients.xshow = False
                My.Forms.patients.MdiParent = My.Forms.MDIParent1
                My.Forms.patients.Show()
            Else
                MsgBox("غير مصرح باستخدام هذا البند", MsgBoxStyle.Critical, xapp)
            End If
        End If
    End Sub
    Public Sub delete_pat()
        Dim res As Short
        ' Only runs with rows in the grid and after the user answers Yes. The code of the row
        ' holding the first selected cell is used in every query.
        If Dg3.RowCount > 0 Then
            res = MsgBox("هل تريد إلغاء هذا المريض ؟", MsgBoxStyle.Critical + MsgBoxStyle.YesNo)
            Dim xin_use As Boolean = False

            If res = MsgBoxResult.Yes Then
                Dim r1 As New ADODB.Recordset
                ' Any row for this code in test_data, p_data or payment sets xin_use, and the patient
                ' is then kept.
                r1.Open("select * from test_data where pcode = " & Val(Dg3.Rows(Dg3.SelectedCells(0).RowIndex).Cells(0).Value.ToString), db)
                If r1.RecordCount > 0 Then xin_use = True
                r1.Close()
                r1.Open("select * from p_data where pcode = " & Val(Dg3.Rows(Dg3.SelectedCells(0).RowIndex).Cells(0).Value.ToString), db)
                If r1.RecordCount > 0 Then xin_use = True
                r1.Close()
                r1.Open("select * from payment where pcode = " & Val(Dg3.Rows(Dg3.SelectedCells(0).RowIndex).Cells(0).Value.ToString), db)
                If r1.RecordCount > 0 Then xin_use = True
                r1.Close()

                ' The delete runs only when none of the three tables holds a row for the code.
                ' Either way, put_data then reloads the grid.
                If xin_use = False Then
                    db.Execute("Delete from patient where pcode = " & Val(Dg3.Rows(Dg3.SelectedCells(0).RowIndex).Cells(0).Value.ToString))
                Else
                    MsgBox("لا يمكن الغاء هذا المريض")
                End If
                put_data()
            End If
        End If

    End Sub
    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        ' Deleting checks permission 118, the same number the edit handler checks.
        If xalow(xuser_perm, 118) = True Then
            delete_pat()
        Else
            MsgBox("غير مصرح باستخدام هذا البند", MsgBoxStyle.Critical, xapp)
        End If
    End Sub

    Private Sub TextBox1_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox1.Enter
        ' Entering the search box switches the keyboard layout to US English.
        SetKbLayout(LANG_EN_US)
    End Sub

    Private Sub TextBox1_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox1.TextChanged
        ' Every change to the text runs a new query, so the grid follows each keystroke.
        put_data()
    End Sub

    Private Sub Label7_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Label7.Click

    End Sub

    Private Sub Button4_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button4.Click
        Me.Close()
    End Sub

    Private Sub F1_Enter(ByVal sender As System.Object, ByVal e As System.EventArgs)
    End Sub
End Class
