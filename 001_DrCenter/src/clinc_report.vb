' Shows a per-department summary of completed records in test_data, with a count and a summed
' price for each group. The records are limited to the dates between D1 and D2, and can also be
' limited to one patient (ComboBox2) and one department code (ComboBox5). On load, the form sets
' up the grid and fills ComboBox5 through ADODB, storing each department code as item data. It
' also fills ComboBox2 from patient through a SqlDataAdapter. Every date, combo or checkbox change
' calls put_data, which rebuilds the whole grid from a fresh query.
Imports ADODB
Imports System.Data.SqlClient
Imports Microsoft.VisualBasic.Compatibility.VB6

Public Class clinc_report
    ''' <summary>
    ''' Holds the patient rows bound to ComboBox2, which shows pname and returns pcode as its
    ''' SelectedValue.
    ''' </summary>
    Dim table1 As New DataTable
    Private Sub clinc_report_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load


        ' Only when xar_en is 1 are the caption and labels replaced with these texts.
        If xar_en = 1 Then
            Me.Text = "تقرير العيادات"
            Label1_3.Text = "من"

            Label1_5.Text = "الي"
            Label13.Text = "المريض"
            Label1.Text = "العياده"

        End If


        ' The columns are added before the DataSource binding so that DisplayMember and
        ' ValueMember refer to existing columns.
        table1.Columns.Add("pcode", GetType(String))


        table1.Columns.Add("pname", GetType(String))
        ComboBox2.DataSource = table1
        ComboBox2.DisplayMember = "pname"
        ComboBox2.ValueMember = "pcode"

        ' Columns 0, 2 and 5 are hidden. Column 1 shows the department name, 3 the count and 4 the
        ' price total, which are the only cells put_data fills.
        Dg3.ColumnCount = 6




        Dg3.DefaultCellStyle.BackColor = Color.Turquoise

        Dg3.CellBorderStyle = DataGridViewCellBorderStyle.Raised


        Dg3.Columns(0).DefaultCellStyle.Font = New Font("tahoma", 10, FontStyle.Bold)
        Dg3.Columns(1).DefaultCellStyle.Font = New Font("tahoma", 10, FontStyle.Bold)
        Dg3.Columns(2).DefaultCellStyle.Font = New Font("tahoma", 10, FontStyle.Bold)
        Dg3.Columns(3).DefaultCellStyle.Font = New Font("tahoma", 10, FontStyle.Bold)
        Dg3.Columns(4).DefaultCellStyle.Font = New Font("tahoma", 10, FontStyle.Bold)
        Dg3.Columns(5).DefaultCellStyle.Font = New Font("tahoma", 10, FontStyle.Bold)
        Dg3.ColumnHeadersDefaultCellStyle.Font = New Font("tahoma", 9, FontStyle.Bold)
        Dg3.ColumnHeadersDefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
        Dg3.Columns(0).Width = 80
        Dg3.Columns(1).Width = 250
        Dg3.Columns(2).Width = 100
        Dg3.Columns(3).Width = 80
        Dg3.Columns(4).Width = 100
        Dg3.Columns(5).Width = 100

        Dg3.Columns(0).HeaderText = "كود"
        Dg3.Columns(1).HeaderText = "العياده"
        Dg3.Columns(2).HeaderText = "المريض"
        Dg3.Columns(3).HeaderText = "العدد"
        Dg3.Columns(4).HeaderText = "اجمالي السعر "

        Dg3.Columns(0).ReadOnly = True
        Dg3.Columns(1).ReadOnly = True
        Dg3.Columns(2).ReadOnly = False
        Dg3.Columns(3).ReadOnly = False
        Dg3.Columns(0).Visible = False
        Dg3.Columns(2).Visible = False
        Dg3.Columns(5).Visible = False

        Dim rs As New ADODB.Recordset
        rs.Open("select * from deprat", db)
        ComboBox5.Items.Clear()
        Dim cnt As Long = 0
        While Not rs.EOF
            ' A null name is stored as " ", which Trim turns into an empty item.
            ComboBox5.Items.Add(Trim(IIf(IsDBNull(rs.Fields("name").Value), " ", rs.Fields("name").Value)))
            ' cnt follows each item's index after Clear, so GetItemData in put_data reads the code
            ' matching the selected position.
            SetItemData(ComboBox5, cnt, rs.Fields("code").Value)
            cnt = cnt + 1
            rs.MoveNext()
        End While
        rs.Close()
        ComboBox5.Text = ""
        ComboBox5.SelectedItem = -1


        Dim data As New SqlDataAdapter("select * from patient", cnn)
        table1.Clear()
        data.Fill(table1)

        ComboBox2.SelectedItem = -1

        ComboBox2.Text = ""
        ' The combo changes above can raise handlers that call put_data, so the grid may already
        ' be filled before this final call.
        put_data()

    End Sub

    Public Sub put_data()
        Dim rs As ADODB.Recordset
        Dim i As Integer
        Dim total_expr1 As Single
        Dim total_expr2 As Single
        Dim str1 As String

        ' Covers whole days. With D1 and D2 on the same day, the range runs from 00:00:00 to
        ' 23:59:59 of that day. If D1 is later than D2, no record matches.
        str1 = " And (rdate >='" & Format(D1.Value.Date, "yyyy/MM/dd 00:00:00") & "' and rdate <= '" & Format(D2.Value.Date, "yyyy/MM/dd 23:59:59") & "' )"

        ' An empty box means no filter. Otherwise Val turns the selected pcode into a number, and
        ' text typed into a box that matches no item filters on code 0.
        If ComboBox2.Text <> "" Then str1 = str1 & " and test_data.pcode = " & Val(ComboBox2.SelectedValue)
        ' A typed text with no matching item has SelectedIndex -1 and filters on code 0.
        If ComboBox5.Text <> "" Then str1 = str1 & " and test_data.r_type = " & If(ComboBox5.SelectedIndex = -1, 0, GetItemData(ComboBox5, ComboBox5.SelectedIndex))


        rs = New ADODB.Recordset
        ' Only rows with done = 1 are counted. The query returns one row per department name and
        ' code, with Expr1 as the record count and Expr2 as the price sum.
        rs.Open("SELECT deprat.name,  test_data.r_type, COUNT(test_data.serial) AS Expr1, SUM(test_data.price) AS Expr2 FROM test_data INNER JOIN patient ON test_data.pcode = patient.pcode INNER JOIN deprat ON test_data.r_type = deprat.code WHERE(test_data.done = 1) " & str1 & " GROUP BY deprat.name,test_data.r_type", db)



        i = 0

        ' Clearing the rows makes i equal to the index of the row just added in each pass.
        Dg3.Rows.Clear()
        While Not rs.EOF

            Dg3.Rows.Add()
            Dg3.Rows(i).Cells(1).Value = IIf(IsDBNull(rs.Fields("name").Value), "", (rs.Fields("name").Value))
            Dg3.Rows(i).Cells(3).Value = (rs.Fields("expr1").Value)
            Dg3.Rows(i).Cells(4).Value = (rs.Fields("expr2").Value)
            total_expr1 += rs.Fields("expr1").Value
            total_expr2 += rs.Fields("expr2").Value
            i = i + 1
            rs.MoveNext()

        End While
        rs.Close()


        ' The totals row is always added. With no groups it sits at index 0 and shows zeros.
        Dg3.Rows.Add()
        Dg3.Rows(i).DefaultCellStyle.BackColor = Color.IndianRed
        Dg3.Rows(i).Cells(1).Value = "الاجمالي"
        Dg3.Rows(i).Cells(3).Value = total_expr1
        Dg3.Rows(i).Cells(4).Value = total_expr2

    End Sub

    ''' <summary>
    ''' Both date pickers share this handler, so changing either end of the range reruns the report.
    ''' </summary>
    Private Sub D1_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles D1.ValueChanged, D2.ValueChanged
        put_data()
    End Sub

    Private Sub Label1_3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Label1_3.Click

    End Sub

    Private Sub ComboBox2_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ComboBox2.SelectedIndexChanged
        put_data()
    End Sub

    ''' <summary>
    ''' Text edits also rerun the query, so each keystroke in the box triggers a full refresh.
    ''' </summary>
    Private Sub ComboBox2_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles ComboBox2.TextChanged
        put_data()
    End Sub

    Private Sub ComboBox5_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ComboBox5.SelectedIndexChanged
        put_data()
    End Sub

    Private Sub ComboBox5_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles ComboBox5.TextChanged
        put_data()
    End Sub


    Private Sub CheckBox1_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CheckBox1.CheckedChanged
        put_data()
    End Sub
End Class
