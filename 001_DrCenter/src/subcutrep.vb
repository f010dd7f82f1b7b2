''' <summary>
''' Shows one patient's subcut records in a 13-column grid. Column 0 numbers the rows, and each of
''' record types 1 to 4 gets its own group of dose, date and sign columns. The Load handler sizes,
''' colours and titles the grid, then calls put_data. put_data runs four queries in turn on the
''' shared db connection through the one recordset r1, each filtered by the number read from
''' clinck.TextBox2. Type 1 records create the rows. Each later type fills its own group from the
''' top row down and adds rows only when it has more records than the grid already holds, so the
''' types line up by position alone.
''' </summary>
Public Class subcutrep
    ''' <summary>
    ''' One recordset is reused for every query in put_data, so each Open there is closed before the
    ''' next Open on it.
    ''' </summary>
    Dim r1 As ADODB.Recordset
    ''' <summary>
    ''' Stays 0 until the first activation, so the form is moved to the screen corner only once and
    ''' later activations leave it where the user put it.
    ''' </summary>
    Dim xopen As Integer
    Private Sub subcutrep_Activated(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Activated
        If xopen = 0 Then
            Me.Location = New Point(0, 0)
            xopen = 1
        End If

    End Sub

    ''' <summary>
    ''' Groups are coloured by type: columns 1-3 yellow for type 1, 4-6 green-yellow for type 2, 7-9
    ''' royal blue for type 3 and 10-12 red for type 4. Each group's widths are 80, 100 and 80 for
    ''' dose, date and sign.
    ''' </summary>
    Private Sub subcutrep_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        r1 = New ADODB.Recordset
        ' The column count has to be set before any Columns(i) below, since those indexes only
        ' exist once the columns are created.
        DG3.ColumnCount = 13
        DG3.DefaultCellStyle.BackColor = Color.White
        DG3.CellBorderStyle = DataGridViewCellBorderStyle.Raised

        DG3.Columns(0).DefaultCellStyle.Font = New Font("tahoma", 9, FontStyle.Bold)
        DG3.Columns(1).DefaultCellStyle.Font = New Font("tahoma", 9, FontStyle.Bold)
        DG3.Columns(2).DefaultCellStyle.Font = New Font("tahoma", 9, FontStyle.Bold)
        DG3.Columns(3).DefaultCellStyle.Font = New Font("tahoma", 9, FontStyle.Bold)
        DG3.Columns(4).DefaultCellStyle.Font = New Font("tahoma", 9, FontStyle.Bold)
        DG3.Columns(5).DefaultCellStyle.Font = New Font("tahoma", 9, FontStyle.Bold)
        DG3.Columns(6).DefaultCellStyle.Font = New Font("tahoma", 9, FontStyle.Bold)
        DG3.Columns(7).DefaultCellStyle.Font = New Font("tahoma", 9, FontStyle.Bold)
        DG3.Columns(8).DefaultCellStyle.Font = New Font("tahoma", 9, FontStyle.Bold)
        DG3.Columns(9).DefaultCellStyle.Font = New Font("tahoma", 9, FontStyle.Bold)
        DG3.Columns(10).DefaultCellStyle.Font = New Font("tahoma", 9, FontStyle.Bold)
        DG3.Columns(11).DefaultCellStyle.Font = New Font("tahoma", 9, FontStyle.Bold)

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


        DG3.ColumnHeadersDefaultCellStyle.Font = New Font("tahoma", 9, FontStyle.Bold)
        DG3.ColumnHeadersDefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
        DG3.ColumnHeadersHeightSizeMode = DataGridViewColumnHeadersHeightSizeMode.EnableResizing 'change the height of the column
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
        DG3.Columns(1).HeaderText = "Dose/Ml"
        DG3.Columns(2).HeaderText = "Date"
        DG3.Columns(3).HeaderText = "Sign"
        DG3.Columns(4).HeaderText = "Dose/Ml"
        DG3.Columns(5).HeaderText = "Date"
        DG3.Columns(6).HeaderText = "Sign"
        DG3.Columns(7).HeaderText = "Dose/Ml"
        DG3.Columns(8).HeaderText = "Date"
        DG3.Columns(9).HeaderText = "Sign"
        DG3.Columns(10).HeaderText = "Dose/Ml"
        DG3.Columns(11).HeaderText = "Date"
        DG3.Columns(12).HeaderText = "Sign"

        ' Only the row number and the type 1 dose column are locked against editing in the grid.
        DG3.Columns(0).ReadOnly = True
        DG3.Columns(1).ReadOnly = True
        put_data()
    End Sub
    Sub put_data()
        ' Val turns the text box into a number, and text that does not start with a digit becomes
        ' 0.
        r1.Open("select * from subcut where pcode = " & Val(clinck.TextBox2.Text) & " and type = 1", db)
        Dim r As Integer = 0
        ' Clearing the rows first means a second call to put_data rebuilds the grid instead of
        ' appending below the old rows.
        DG3.Rows.Clear()
        While Not r1.EOF
            DG3.Rows.Add()
            DG3.Rows(r).Cells(0).Value = r + 1
            DG3.Rows(r).Cells(1).Value = r1.Fields("Dose").Value
            ' Dates are shown as a four-digit year, two-digit month and two-digit day separated by
            ' slashes, so they read in order down the column.
            DG3.Rows(r).Cells(2).Value = Format(r1.Fields("date").Value, "yyyy/MM/dd")
            DG3.Rows(r).Cells(3).Value = r1.Fields("sign").Value
            r = r + 1
            r1.MoveNext()
        End While
        r1.Close()

        r1.Open("select * from subcut where pcode = " & Val(clinck.TextBox2.Text) & " and type = 2", db)
        ' r restarts at 0 so that this type fills its columns from the top row, beside the type 1
        ' entries.
        r = 0
        Dim b As Boolean = False
        While Not r1.EOF
            ' With 2 type 1 rows and 3 type 2 records, r = 0 and 1 fill the existing rows. At r =
            ' 2 the test 2 > 1 holds, so a row numbered 3 is added, and its type 1 cells stay
            ' empty.
            If r > DG3.RowCount - 1 Then
                DG3.Rows.Add()
                DG3.Rows(r).Cells(0).Value = r + 1
                b = True
            End If

            DG3.Rows(r).Cells(4).Value = r1.Fields("Dose").Value
            DG3.Rows(r).Cells(5).Value = Format(r1.Fields("date").Value, "yyyy/MM/dd")
            DG3.Rows(r).Cells(6).Value = r1.Fields("sign").Value

            r = r + 1
            r1.MoveNext()
        End While
        r1.Close()

        r1.Open("select * from subcut where pcode = " & Val(clinck.TextBox2.Text) & " and type = 3", db)
        r = 0
        b = False
        While Not r1.EOF
            If r > DG3.RowCount - 1 Then
                DG3.Rows.Add()
                DG3.Rows(r).Cells(0).Value = r + 1
                b = True
            End If

            DG3.Rows(r).Cells(7).Value = r1.Fields("Dose").Value
            DG3.Rows(r).Cells(8).Value = Format(r1.Fields("date").Value, "yyyy/MM/dd")
            DG3.Rows(r).Cells(9).Value = r1.Fields("sign").Value

            r = r + 1
            r1.MoveNext()
        End While
        r1.Close()

        r1.Open("select * from subcut where pcode = " & Val(clinck.TextBox2.Text) & " and type = 4", db)
        r = 0
        b = False
        While Not r1.EOF
            If r > DG3.RowCount - 1 Then
                DG3.Rows.Add()
                DG3.Rows(r).Cells(0).Value = r + 1
                b = True
            End If

            DG3.Rows(r).Cells(10).Value = r1.Fields("Dose").Value
            DG3.Rows(r).Cells(11).Value = Format(r1.Fields("date").Value, "yyyy/MM/dd")
            DG3.Rows(r).Cells(12).Value = r1.Fields("sign").Value

            r = r + 1
            r1.MoveNext()
        End While
        r1.Close()
    End Sub

    Private Sub DG3_CellContentClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles DG3.CellContentClick

    End Sub

    ''' <summary>
    ''' Only closes the form, and nothing is written back to the database here.
    ''' </summary>
    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        Me.Close()
    End Sub
End Class
