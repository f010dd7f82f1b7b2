' Shows four parallel lists of subling records for one pcode in a single grid. On load the grid is
' given 13 columns: a row number plus four colour-coded Drop/Date/Sign groups, one group per
' record type 1 to 4. put_data then runs four queries in turn on the one shared recordset r1,
' opening and closing it each time. Each type fills its own column group from the top row down,
' and rows are added whenever a type has more records than any type before it. The Activated
' handler moves the form to the top-left corner only the first time it is activated.
Imports ADODB

Public Class sublingrep
    ''' <summary>
    ''' One recordset is reused for all four queries, so each Open must be followed by Close before
    ''' the next Open.
    ''' </summary>
    Dim r1 As Recordset
    ''' <summary>
    ''' Starts at 0 and is set to 1 on the first activation, which keeps the repositioning from
    ''' happening again.
    ''' </summary>
    Dim xopen As Integer

    Private Sub sublingrep_Activated(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Activated
        If xopen = 0 Then
            Me.Location = New Point(0, 0)
            xopen = 1
        End If
    End Sub

    Private Sub sublingrep_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        r1 = New Recordset
        ' Column 0 holds the row number and columns 1-3, 4-6, 7-9 and 10-12 hold the groups for
        ' types 1, 2, 3 and 4, told apart by the background colours set below.
        DG3.ColumnCount = 13
        DG3.DefaultCellStyle.BackColor = Color.White
        DG3.CellBorderStyle = DataGridViewCellBorderStyle.Raised
        DG3.Columns(0).DefaultCellStyle.Font = New Drawing.Font("tahoma", 9, FontStyle.Bold)
        DG3.Columns(1).DefaultCellStyle.Font = New Drawing.Font("tahoma", 9, FontStyle.Bold)
        DG3.Columns(2).DefaultCellStyle.Font = New Drawing.Font("tahoma", 9, FontStyle.Bold)
        DG3.Columns(3).DefaultCellStyle.Font = New Drawing.Font("tahoma", 9, FontStyle.Bold)
        DG3.Columns(4).DefaultCellStyle.Font = New Drawing.Font("tahoma", 9, FontStyle.Bold)
        DG3.Columns(5).DefaultCellStyle.Font = New Drawing.Font("tahoma", 9, FontStyle.Bold)
        DG3.Columns(6).DefaultCellStyle.Font = New Drawing.Font("tahoma", 9, FontStyle.Bold)
        DG3.Columns(7).DefaultCellStyle.Font = New Drawing.Font("tahoma", 9, FontStyle.Bold)
        DG3.Columns(8).DefaultCellStyle.Font = New Drawing.Font("tahoma", 9, FontStyle.Bold)
        DG3.Columns(9).DefaultCellStyle.Font = New Drawing.Font("tahoma", 9, FontStyle.Bold)
        DG3.Columns(10).DefaultCellStyle.Font = New Drawing.Font("tahoma", 9, FontStyle.Bold)
        DG3.Columns(11).DefaultCellStyle.Font = New Drawing.Font("tahoma", 9, FontStyle.Bold)
        DG3.Columns(1).DefaultCellStyle.BackColor = Color.Yellow
        DG3.Columns(2).DefaultCellStyle.BackColor = Color.Yellow
        DG3.Columns(3).DefaultCellStyle.BackColor = Color.Yellow

        DG3.Columns(4).DefaultCellStyle.BackColor = Color.GreenYellow
        DG3.Columns(5).DefaultCellStyle.BackColor = Color.GreenYellow
        DG3.Columns(6).DefaultCellStyle.BackColor = Color.GreenYellow

        DG3.Columns(7).DefaultCellStyle.BackColor = Color.RoyalBlue
        DG3.Columns(8).DefaultCellStyle.BackColor = Color.RoyalBlue
        DG3.Columns(9).DefaultCellStyle.BackColor = Color.RoyalBlue

        DG3.Columns(10).DefaultCellStyle.BackColor = Color.Red
        DG3.Columns(11).DefaultCellStyle.BackColor = Color.Red
        DG3.Columns(12).DefaultCellStyle.BackColor = Color.Red

        DG3.ColumnHeadersDefaultCellStyle.Font = New Drawing.Font("tahoma", 9, FontStyle.Bold)
        DG3.ColumnHeadersDefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
        DG3.ColumnHeadersHeightSizeMode = DataGridViewColumnHeadersHeightSizeMode.EnableResizing
        DG3.ColumnHeadersHeight = 40
        DG3.Columns(0).Width = 80
        DG3.Columns(1).Width = 80
        DG3.Columns(2).Width = 100
        DG3.Columns(3).Width = 80

        DG3.Columns(4).Width = 80
        DG3.Columns(5).Width = 100
        DG3.Columns(6).Width = 80

        DG3.Columns(7).Width = 80
        DG3.Columns(8).Width = 100
        DG3.Columns(9).Width = 80

        DG3.Columns(10).Width = 80
        DG3.Columns(11).Width = 100
        DG3.Columns(12).Width = 80

        DG3.Columns(0).HeaderText = "No."
        DG3.Columns(1).HeaderText = "Drop"
        DG3.Columns(2).HeaderText = "Date"
        DG3.Columns(3).HeaderText = "Sign"

        DG3.Columns(4).HeaderText = "Drop"
        DG3.Columns(5).HeaderText = "Date"
        DG3.Columns(6).HeaderText = "Sign"

        DG3.Columns(7).HeaderText = "Drop"
        DG3.Columns(8).HeaderText = "Date"
        DG3.Columns(9).HeaderText = "Sign"

        DG3.Columns(10).HeaderText = "Drop"
        DG3.Columns(11).HeaderText = "Date"
        DG3.Columns(12).HeaderText = "Sign"

        ' Only the row number and the first Drop column are locked; the other cells remain
        ' editable in the grid.
        DG3.Columns(0).ReadOnly = True
        DG3.Columns(1).ReadOnly = True
        ' Runs last because it needs r1 created and all 13 columns already set up.
        put_data()
    End Sub

    ''' <summary>
    ''' Type 1 creates the first rows, and types 2 to 4 write into the existing row at the same
    ''' index. For example, if type 1 has 2 records and type 3 has 4, rows 0-1 get type 3 values
    ''' next to type 1, while rows 2-3 are added holding only a number and type 3 cells.
    ''' </summary>
    Sub put_data()
        ' Val turns the text into a number, so text that is not numeric gives 0 in the filter.
        r1.Open("select * from subling where pcode = " & Val(clinck.TextBox2.Text) & " and type = 1", db)
        Dim i As Integer = 0
        ' Clearing first makes row indexes start at 0, in step with the counter i.
        DG3.Rows.Clear()
        Do While Not r1.EOF
            DG3.Rows.Add()
            ' Row numbers shown to the user start at 1.
            DG3.Rows(i).Cells(0).Value = i + 1
            DG3.Rows(i).Cells(1).Value = r1("Dose").Value
            ' The date is shown as year/month/day text.
            DG3.Rows(i).Cells(2).Value = Format(r1("date").Value, "yyyy/MM/dd")
            DG3.Rows(i).Cells(3).Value = r1("sign").Value
            i = i + 1
            r1.MoveNext()
        Loop
        ' The recordset must be closed here so the same object can be opened for type 2.
        r1.Close()
        ' 2
        r1.Open("select * from subling where pcode = " & Val(clinck.TextBox2.Text) & " and type = 2", db)
        ' Resetting to 0 puts the first type 2 record on the top row, beside the first type 1
        ' record.
        i = 0
        Dim new_row As Boolean = False
        Do While Not r1.EOF
            ' An index past the last row means earlier types had fewer records, so a new row is
            ' added and numbered.
            If i > (DG3.RowCount - 1) Then
                DG3.Rows.Add()
                DG3.Rows(i).Cells(0).Value = i + 1
                new_row = True
            End If
            DG3.Rows(i).Cells(4).Value = r1("Dose").Value
            DG3.Rows(i).Cells(5).Value = Format(r1("date").Value, "yyyy/MM/dd")
            DG3.Rows(i).Cells(6).Value = r1("sign").Value
            i = i + 1
            r1.MoveNext()
        Loop
        r1.Close()
        ' 3
        r1.Open("select * from subling where pcode = " & Val(clinck.TextBox2.Text) & " and type = 3", db)
        i = 0
        new_row = False
        Do While Not r1.EOF
            If i > (DG3.RowCount - 1) Then
                DG3.Rows.Add()
                DG3.Rows(i).Cells(0).Value = i + 1
                new_row = True
            End If
            DG3.Rows(i).Cells(7).Value = r1("Dose").Value
            DG3.Rows(i).Cells(8).Value = Format(r1("date").Value, "yyyy/MM/dd")
            DG3.Rows(i).Cells(9).Value = r1("sign").Value
            i = i + 1
            r1.MoveNext()
        Loop
        r1.Close()
        ' 4
        r1.Open("select * from subling where pcode = " & Val(clinck.TextBox2.Text) & " and type = 4", db)
        i = 0
        new_row = False
        Do While Not r1.EOF
            If i > (DG3.RowCount - 1) Then
                DG3.Rows.Add()
                DG3.Rows(i).Cells(0).Value = i + 1
                new_row = True
            End If
            DG3.Rows(i).Cells(10).Value = r1("Dose").Value
            DG3.Rows(i).Cells(11).Value = Format(r1("date").Value, "yyyy/MM/dd")
            DG3.Rows(i).Cells(12).Value = r1("sign").Value
            i = i + 1
            r1.MoveNext()
        Loop
        ' This leaves r1 closed, so put_data can be called again.
        r1.Close()

    End Sub

    Private Sub DG3_CellContentClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles DG3.CellContentClick

    End Sub

    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        ' Closes the form without saving anything.
        Me.Close()
    End Sub
End Class
