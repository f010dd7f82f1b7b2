' Lists the records of dr_data in Dg1, filtered by the search box, and shows in Dg2 the loan rows
' for whichever Dg1 row is entered. Load builds two in-memory DataTables bound to the grids, then
' calls put_data before put_loan. Typing in TextBox1 refills Dg1 through put_data, and entering a
' Dg1 row refills Dg2 through put_loan, which takes its code from Dg1's first selected cell. Both
' queries go through the shared ADODB connection db; the form sets xfrm to 20 on activation and to
' 0 on close.
Imports ADODB
Public Class loan1
    Dim table1 As New DataTable
    Dim table2 As New DataTable
    ''' <summary>
    ''' Stays 0 until the first activation, so the form is moved to the top-left corner only once
    ''' and later activations keep wherever the user put it.
    ''' </summary>
    Dim xopen As Int16
    Private Sub loan1_Activated(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Activated
        If xopen = 0 Then
            Location = New Point(0, 0)
            xopen = 1
        End If
        xfrm = 20
    End Sub
    Private Sub loan1_FormClosed(ByVal sender As System.Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        xfrm = 0
    End Sub
    Private Sub loan1_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load
        ' put_data and put_loan fill rows by column index, so the column order of both tables must
        ' match the order they assign fields in.
        table1.Columns.Add("كود", GetType(String))
        table1.Columns.Add("الاسم", GetType(String))
        Dg1.DataSource = table1

        table2.Columns.Add("التاريخ", GetType(String))
        table2.Columns.Add("المبلغ", GetType(String))
        table2.Columns.Add("ملاحظات", GetType(String))
        table2.Columns.Add("ID", GetType(String))
        Dg2.DataSource = table2

        Dg2.DefaultCellStyle.BackColor = System.Drawing.Color.White
        Dg2.CellBorderStyle = DataGridViewCellBorderStyle.Raised
        Dg2.Columns(0).DefaultCellStyle.Font = New System.Drawing.Font("tahoma", 9, FontStyle.Bold)
        Dg2.Columns(1).DefaultCellStyle.Font = New System.Drawing.Font("tahoma", 9, FontStyle.Bold)
        Dg2.Columns(2).DefaultCellStyle.Font = New System.Drawing.Font("tahoma", 9, FontStyle.Bold)
        Dg2.Columns(3).DefaultCellStyle.Font = New System.Drawing.Font("tahoma", 9, FontStyle.Bold)

        Dg2.ColumnHeadersDefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter

        Dg2.Columns(0).Width = 120
        Dg2.Columns(1).Width = 100
        Dg2.Columns(2).Width = 200

        Dg2.Columns(0).ReadOnly = True
        Dg2.Columns(1).ReadOnly = True
        Dg2.Columns(2).ReadOnly = True
        ' The hidden fourth column keeps each row's lo_id without showing it.
        Dg2.Columns(3).Visible = False
        Dg1.DefaultCellStyle.BackColor = System.Drawing.Color.White
        Dg1.CellBorderStyle = DataGridViewCellBorderStyle.Raised
        Dg1.Columns(0).DefaultCellStyle.Font = New System.Drawing.Font("tahoma", 9, FontStyle.Bold)
        Dg1.Columns(1).DefaultCellStyle.Font = New System.Drawing.Font("tahoma", 9, FontStyle.Bold)
        Dg1.ColumnHeadersDefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
        Dg1.Columns(0).Width = 80
        Dg1.Columns(1).Width = 250
        Dg1.Columns(0).ReadOnly = True
        Dg1.Columns(1).ReadOnly = True
        ' put_data must run first, because put_loan reads the selected cell of Dg1; with Dg1
        ' empty, put_loan errors into its handler and Dg2 stays empty.
        put_data()
        put_loan()
    End Sub
    Sub put_loan()
        Dim rs As New Recordset
        Dim filt As String = ""
        ' Any error, such as no selected cell, skips straight to L0, leaving table2 as it was.
        On Error GoTo L0
        ' Val turns the code text into a number, so "12" gives "drcode = 12" and non-numeric text
        ' gives 0.
        filt = " Where   drcode = " & Val(Dg1.Rows(Dg1.SelectedCells(0).RowIndex).Cells(0).Value.ToString)
        rs.Open("select * from loan  " & filt, db)

        ' Cleared only after the query opens, so a failed query keeps the previous loan rows.
        table2.Clear()
        Do While Not rs.EOF
            Dim row As DataRow = table2.NewRow()
            row(0) = Format(rs("ldate").Value, "yyyy/MM/dd")
            row(1) = rs("aml").Value
            row(2) = rs("note").Value
            row(3) = rs("lo_id").Value
            table2.Rows.Add(row)
            rs.MoveNext()
        Loop
        rs.Close()
L0:
    End Sub
    Sub put_data()
        Dim rs As New Recordset
        Dim filt As String = ""
        ' Empty text lists everything; text whose Val is 0, such as "Ali" or "0", searches drname
        ' by substring with quotes doubled; otherwise "15abc" gives Val 15 and filters drcode =
        ' 15.
        If TextBox1.Text = "" Then
            filt = ""
        ElseIf Val(TextBox1.Text) = 0 Then
            filt = " Where   drname like '%" & Replace(Trim(TextBox1.Text), "'", "''") & "%'"
        Else
            filt = " Where  drcode =" & Val(TextBox1.Text)
        End If
        ' There is no error handler here, so a failed query raises to the caller.
        rs.Open("select * from dr_data " & filt, db)
        table1.Clear()

        Do While Not rs.EOF
            Dim row As DataRow = table1.NewRow()
            row(0) = rs("drcode").Value
            row(1) = rs("drname").Value
            table1.Rows.Add(row)
            rs.MoveNext()
        Loop
        rs.Close()
    End Sub


    Private Sub Dg1_CellContentClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles Dg1.CellContentClick

    End Sub

    Private Sub Dg1_RowEnter(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles Dg1.RowEnter
        ' Mono raises RowEnter before it selects the entered row, which put_loan reads.
        Dg1.ClearSelection() : Dg1.Rows(e.RowIndex).Cells(0).Selected = True
        Call put_loan()
    End Sub

    Private Sub TextBox1_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox1.TextChanged
        ' Each keystroke reruns the query.
        Call put_data()
    End Sub

    Private Sub Button4_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button4.Click
        Me.Close()
    End Sub

End Class
