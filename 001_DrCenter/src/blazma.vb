' Lists records from the blasma table, each with its patient's name, in a grid. The rows can be
' filtered by a date range and by an optional patient name or serial number. Load sets up the grid
' columns and then calls put_data. put_data builds the query, runs it and refills the grid. Any
' change to either date picker or to the search box calls put_data again.
Imports ADODB
Public Class blazma

    ''' <summary>
    ''' xopen stays 0 until the form is first activated, so the form moves to the top-left corner
    ''' only once and later activations keep the user's position.
    ''' </summary>
    Dim xopen As Integer
    Dim r1 As ADODB.Recordset
    Private Sub blazma_Activated(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Activated
        xfrm = 13
        If xopen = 0 Then
            Me.Location = New Point(0, 0)
            xopen = 1
        End If

    End Sub

    Private Sub blazma_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        select_key(e.KeyCode)
    End Sub

    Private Sub blazma_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        r1 = New Recordset
        xfrm = 13
        Dg3.ColumnCount = 4
        Dg3.DefaultCellStyle.BackColor = Color.White
        Dg3.CellBorderStyle = DataGridViewCellBorderStyle.Raised
        Dg3.Columns.Item(0).DefaultCellStyle.Font = New Font("tahoma", 9, FontStyle.Bold)
        Dg3.Columns.Item(1).DefaultCellStyle.Font = New Font("tahoma", 9, FontStyle.Bold)
        Dg3.Columns.Item(2).DefaultCellStyle.Font = New Font("tahoma", 9, FontStyle.Bold)
        Dg3.Columns.Item(3).DefaultCellStyle.Font = New Font("tahoma", 9, FontStyle.Bold)
        Dg3.ColumnHeadersDefaultCellStyle.Font = New Font("tahoma", 9, FontStyle.Bold)
        Dg3.ColumnHeadersDefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
        Dg3.Columns.Item(0).Width = 80
        Dg3.Columns.Item(1).Width = 250
        Dg3.Columns.Item(2).Width = 100
        Dg3.Columns.Item(3).Width = 100
        Dg3.Columns.Item(0).HeaderText = "serial"
        Dg3.Columns.Item(1).HeaderText = "Name"
        Dg3.Columns.Item(2).HeaderText = "Date"
        Dg3.Columns.Item(0).ReadOnly = True
        Dg3.Columns.Item(1).ReadOnly = True
        Dg3.Columns.Item(2).ReadOnly = False
        Dg3.Columns.Item(3).ReadOnly = False
        ' Column 3 has no header text and is hidden, and put_data never fills it.
        Dg3.Columns.Item(3).Visible = False

        r1.Open("select * from conc Order By vlc", db)
        put_data()

    End Sub

    Sub put_data()

        Dim sql As String
        Dim m As Integer
        Dim f, f2 As Date
        f = Format(D1.Value.Date, "yyyy/MM/dd ")
        f2 = Format(D2.Value.Date, "yyyy/MM/dd ")
        f = D1.Value.ToString
        f2 = D2.Value.ToString

        ' The two ? placeholders are bound in order to the d1 and d2 parameters appended below,
        ' and both ends of the range are inclusive.
        sql = " where ( date >= ? and date <= ?)"
        If TextBox1.Text <> "" Then
            ' Text that Val reads as 0 searches by name substring, with single quotes doubled.
            ' Text starting with digits, such as "42ab" (Val 42), filters on ser = 42. Typing "0"
            ' searches names containing "0".
            If Val(TextBox1.Text) = 0 Then
                sql = sql & " And pname like '%" & Replace(TextBox1.Text, "'", "''") & "%'"
            Else
                sql = sql & " And ser = " & Val(TextBox1.Text)
            End If
        End If

        r1 = New Recordset
        Dim cmd As New Command
        cmd.ActiveConnection = db
        cmd.CommandText = "SELECT blasma.*,  patient.pname  FROM blasma LEFT OUTER JOIN patient ON blasma.pcode = patient.pcode  " & sql
        cmd.Parameters.Append(cmd.CreateParameter("d1", DataTypeEnum.adDBDate, ParameterDirectionEnum.adParamInput, 0, D1.Value.Date))
        cmd.Parameters.Append(cmd.CreateParameter("d2", DataTypeEnum.adDBDate, ParameterDirectionEnum.adParamInput, 0, D2.Value.Date))
        r1.Open(cmd)
        m = 0
        ' The grid is cleared first, so m matches the index of the row that Rows.Add has just
        ' appended.
        Dg3.Rows.Clear()

        Do While Not r1.EOF

            Dg3.Rows.Add()
            Dg3.Rows.Item(m).Cells(0).Value = r1.Fields("ser").Value
            Dg3.Rows.Item(m).Cells(1).Value = r1.Fields("pname").Value
            Dg3.Rows.Item(m).Cells(2).Value = Format(r1.Fields("date").Value, "yyyy/MM/dd")
            m = m + 1
            r1.MoveNext()
        Loop
        r1.Close()

    End Sub

    ''' <summary>
    ''' One handler serves both date pickers, so each change to either end of the range reruns the
    ''' whole query.
    ''' </summary>
    Private Sub D2_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles D2.ValueChanged, D1.ValueChanged
        put_data()
    End Sub

    ''' <summary>
    ''' The query runs again on every keystroke.
    ''' </summary>
    Private Sub TextBox1_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox1.TextChanged
        put_data()
    End Sub

    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        Me.Close()
    End Sub
End Class
