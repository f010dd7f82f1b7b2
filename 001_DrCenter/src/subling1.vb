' Lists rows of the subling table with the patient's name and the conc name for each row's type.
' Rows are filtered by a date range, an optional concentration and a search by serial or name.
' Load sets up the grid and the concentration combo, then calls put_data. Every later filter
' change calls put_data again, which rebuilds the query and refills the grid from scratch. Load
' and put_data share the r1 recordset, and each opens and closes it in turn.
Imports ADODB
Imports Microsoft.VisualBasic.Compatibility

Public Class subling1
    ''' <summary>
    ''' Zero until the first activation, so the form is moved to the corner only once and not on
    ''' each later activation.
    ''' </summary>
    Dim xopen As Integer
    Dim r1 As Recordset

    Private Sub subling1_Activated(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Activated
        xfrm = 8
        If xopen = 0 Then
            Me.Location = New System.Drawing.Point(0, 0)
            xopen = 1
        End If

        xfrm = 8
    End Sub

    Private Sub subling1_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        Call select_key(e.KeyCode)
    End Sub

    Private Sub subling1_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        r1 = New Recordset

        xfrm = 8
        Dim x As Integer
        Dg3.ColumnCount = 4

        Dg3.DefaultCellStyle.BackColor = System.Drawing.Color.White

        Dg3.CellBorderStyle = DataGridViewCellBorderStyle.Raised

        Dg3.Columns(0).DefaultCellStyle.Font = New System.Drawing.Font("tahoma", 9.0!, System.Drawing.FontStyle.Bold)
        Dg3.Columns(1).DefaultCellStyle.Font = New System.Drawing.Font("tahoma", 9.0!, System.Drawing.FontStyle.Bold)
        Dg3.Columns(2).DefaultCellStyle.Font = New System.Drawing.Font("tahoma", 9.0!, System.Drawing.FontStyle.Bold)
        Dg3.Columns(3).DefaultCellStyle.Font = New System.Drawing.Font("tahoma", 9.0!, System.Drawing.FontStyle.Bold)


        Dg3.ColumnHeadersDefaultCellStyle.Font = New System.Drawing.Font("tahoma", 9.0!, System.Drawing.FontStyle.Bold)
        Dg3.ColumnHeadersDefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
        Dg3.Columns(0).Width = 80
        Dg3.Columns(1).Width = 250
        Dg3.Columns(2).Width = 100
        Dg3.Columns(3).Width = 100


        Dg3.Columns(0).HeaderText = "serial"
        Dg3.Columns(1).HeaderText = "Name"
        Dg3.Columns(2).HeaderText = "Date"
        Dg3.Columns(3).HeaderText = "Type"



        Dg3.Columns(0).ReadOnly = True
        Dg3.Columns(1).ReadOnly = True
        Dg3.Columns(2).ReadOnly = False
        Dg3.Columns(3).ReadOnly = False


        ' Each item's data holds the conc code vlc at the item's index, so put_data reads the code
        ' back through GetItemData, not from the shown text.
        r1.Open("select * from conc Order By vlc", db)
        ComboBox1.Items.Clear()
        x = 0
        Do While Not r1.EOF
            ComboBox1.Items.Add(Trim(IIf(IsDBNull(r1.Fields("vln").Value), " ", r1.Fields("vln").Value)))
            VB6.SetItemData(ComboBox1, x, r1.Fields("vlc").Value)
            x = x + 1
            r1.MoveNext()
        Loop
        r1.Close()
        ComboBox1.Text = ""
        ComboBox1.SelectedItem = -1
        Call put_data()
    End Sub

    Sub put_data()
        Dim myd1, myd2 As Date
        myd1 = Format(D1.Value.Date, "yyyy/MM/dd ")
        myd2 = Format(D2.Value.Date, "yyyy/MM/dd ")


        myd1 = D1.Value.ToString
        myd2 = D2.Value.ToString
        Dim x As Integer = 0
        ' Both ends are inclusive, and the two placeholders are bound below, in that order, to the
        ' dates of D1 and D2 without their time.
        Dim sql As String = " where ( date >= ? and date <= ?)"


        Dim type As Short


        ' With no selection, or with an item whose code is 0, no concentration filter is added.
        If ComboBox1.SelectedIndex = -1 Then
            type = 0
        Else
            type = (VB6.GetItemData(ComboBox1, ComboBox1.SelectedIndex))
        End If

        If type <> 0 Then
            sql = sql & " And type = " & type
        End If

        ' A search that Val reads as a nonzero number matches the serial exactly; anything else
        ' matches part of the patient name. For example, "12" gives ser = 12, "Ali" gives pname
        ' like '%Ali%', and "0" falls to the name search. Single quotes are doubled so that a name
        ' like O'Neil stays one string literal.
        If TextBox1.Text <> "" Then
            If Val(TextBox1.Text) <> 0 Then
                sql = sql & " And ser = " & Val(TextBox1.Text)
            Else
                sql = sql & " And pname like '%" & Replace(TextBox1.Text, "'", "''") & "%'"
            End If
        End If

        r1 = New Recordset
        Dim cmd As New Command
        cmd.ActiveConnection = db
        ' The type and ser filters are written into the text, so only the two date placeholders
        ' take parameters, in the order they appear.
        cmd.CommandText = "SELECT subling.*, conc.vln, patient.pname  FROM subling LEFT OUTER JOIN patient ON subling.pcode = patient.pcode LEFT OUTER JOIN conc ON subling.type = conc.vlc " & sql
        cmd.Parameters.Append(cmd.CreateParameter("d1", DataTypeEnum.adDBDate, ParameterDirectionEnum.adParamInput, 0, D1.Value.Date))
        cmd.Parameters.Append(cmd.CreateParameter("d2", DataTypeEnum.adDBDate, ParameterDirectionEnum.adParamInput, 0, D2.Value.Date))
        r1.Open(cmd)
        x = 0
        ' x counts the rows added, so each new row is the one at index x.
        Dg3.Rows.Clear()

        Do While Not r1.EOF
            Dg3.Rows.Add()
            Dg3.Rows.Item(x).Cells(0).Value = r1.Fields("ser").Value
            Dg3.Rows.Item(x).Cells(1).Value = r1.Fields("pname").Value
            Dg3.Rows.Item(x).Cells(2).Value = Format(r1.Fields("date").Value, "yyyy/MM/dd")
            Dg3.Rows.Item(x).Cells(3).Value = r1.Fields("vln").Value
            x = x + 1
            r1.MoveNext()
        Loop

        r1.Close()

    End Sub

    ''' <summary>
    ''' Each filter change queries again at once, including every keystroke in TextBox1 and in the
    ''' combo's text.
    ''' </summary>
    Private Sub D2_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles D2.ValueChanged, D1.ValueChanged
        Call put_data()
    End Sub

    Private Sub TextBox1_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox1.TextChanged
        Call put_data()
    End Sub

    Private Sub ComboBox1_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ComboBox1.SelectedIndexChanged

        Call put_data()
    End Sub

    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        Close()
    End Sub

    Private Sub ComboBox1_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ComboBox1.TextChanged
        Call put_data()
    End Sub
End Class
