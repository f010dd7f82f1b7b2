' Shows an expenses report. On load it fills three lists from the cash1, mainx and subx tables,
' storing each row's code as the item data beside its name. It then sets up the seven-column grid
' and calls put_data. put_data turns the date pickers and any list that shows text into a WHERE
' clause, reads dailyexp joined to its lookup tables, and writes one grid row per record followed
' by a total row. Each list change and either date change reruns put_data, and a main list change
' first reloads the sub list for the new main code.
Imports System.Data.OleDb
Imports Microsoft.VisualBasic.Compatibility
Public Class exp_rep
    ''' <summary>
    ''' r1 is used only while loading. r2 is shared by the main list handler and put_data, so each
    ''' must close it before the other opens it.
    ''' </summary>
    Dim r1, r2 As ADODB.Recordset

    Private Sub exp_rep_Activated(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Activated
        xfrm = 0
    End Sub

    Private Sub exp_rep_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        r1 = New ADODB.Recordset
        r2 = New ADODB.Recordset
        ' When xar_en is 1, the designer captions are replaced with the Arabic texts. Otherwise
        ' they stay as designed.
        If xar_en = 1 Then
            _Label1_0.Text = "مصروف رئيسي"
            Label1.Text = "مصروف فرعي"
            Label2.Text = "الخزينه"
            _Label1_3.Text = "التاريخ من"
            _Label1_5.Text = "الي"
            Me.Text = "تقرير مصروفات"
            Button1.Text = "اغلاق"
        End If
        r1.Open("select * from cash1 ", db)
        Dim i As Integer
        ComboBox3.Items.Clear()
        i = 0
        While Not r1.EOF
            ComboBox3.Items.Add(Trim(IIf(IsDBNull(r1.Fields("cname").Value), " ", r1.Fields("cname").Value)))
            ' Item data is set by position i, which matches each item's index because the list was
            ' cleared before the loop.
            VB6.SetItemData(ComboBox3, i, r1.Fields("ccode").Value)
            i = i + 1
            r1.MoveNext()
        End While

        r1.Close()
        r1.Open("select * from mainx", db)

        ComboBox1.Items.Clear()
        i = 0
        While Not r1.EOF
            ComboBox1.Items.Add(Trim(IIf(IsDBNull(r1.Fields("name").Value), " ", r1.Fields("name").Value)))
            VB6.SetItemData(ComboBox1, i, r1.Fields("code").Value)
            i = i + 1
            r1.MoveNext()
        End While

        r1.Close()
        Dim xmc As Short = 0
        ' Nothing is selected yet at load, so xmc is 0 and the sub list starts with only the subx
        ' rows whose mcode is 0.
        If ComboBox1.SelectedIndex = -1 Then xmc = 0 Else xmc = VB6.GetItemData(ComboBox1, ComboBox1.SelectedIndex)
        r1.Open("select * from subx where mcode =" & xmc, db)
        ComboBox2.Items.Clear()
        i = 0
        While Not r1.EOF
            ComboBox2.Items.Add(Trim(IIf(IsDBNull(r1.Fields("name").Value), " ", r1.Fields("name").Value)))
            VB6.SetItemData(ComboBox2, i, r1.Fields("code").Value)
            i = i + 1
            r1.MoveNext()
        End While

        r1.Close()
        ' Only columns 0 to 4 are filled by put_data. Columns 5 and 6 exist but are hidden below.
        dg2.ColumnCount = 7
        dg2.DefaultCellStyle.BackColor = Color.Wheat
        dg2.CellBorderStyle = DataGridViewCellBorderStyle.Raised
        dg2.Columns(0).DefaultCellStyle.Font = New Font("tahoma", 8, FontStyle.Bold)
        dg2.Columns(1).DefaultCellStyle.Font = New Font("tahoma", 8, FontStyle.Bold)
        dg2.Columns(2).DefaultCellStyle.Font = New Font("tahoma", 8, FontStyle.Bold)
        dg2.Columns(3).DefaultCellStyle.Font = New Font("tahoma", 8, FontStyle.Bold)
        dg2.Columns(4).DefaultCellStyle.Font = New Font("tahoma", 8, FontStyle.Bold)
        dg2.Columns(5).DefaultCellStyle.Font = New Font("tahoma", 8, FontStyle.Bold)
        dg2.Columns(6).DefaultCellStyle.Font = New Font("tahoma", 8, FontStyle.Bold)
        dg2.ColumnHeadersDefaultCellStyle.Font = New Font("tahoma", 8, FontStyle.Bold)
        dg2.ColumnHeadersDefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
        dg2.Columns(0).Width = 100
        dg2.Columns(1).Width = 100
        dg2.Columns(2).Width = 300
        dg2.Columns(3).Width = 250
        dg2.Columns(4).Width = 220
        dg2.Columns(5).Width = 220
        dg2.Columns(6).Width = 220
        dg2.Columns(0).HeaderText = IIf(xar_en = 1, "التاريخ", "Date")
        dg2.Columns(1).HeaderText = IIf(xar_en = 1, "القيمه", "Value")
        dg2.Columns(2).HeaderText = IIf(xar_en = 1, "المصروف", "Expanses")
        dg2.Columns(3).HeaderText = IIf(xar_en = 1, "البيان", "note")
        dg2.Columns(4).HeaderText = IIf(xar_en = 1, "الخزينه", "Cashier")
        dg2.Columns(5).Visible = False
        dg2.Columns(6).Visible = False
        dg2.Columns(0).ReadOnly = True
        dg2.Columns(1).ReadOnly = True

        ' Runs the first report with no list filters, because all three lists are still blank.
        put_data()
    End Sub

    Private Sub ComboBox1_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ComboBox1.SelectedIndexChanged

        Dim i As Integer
        Dim xmc As Short = 0
        If ComboBox1.SelectedIndex = -1 Then xmc = 0 Else xmc = VB6.GetItemData(ComboBox1, ComboBox1.SelectedIndex)
        ' Sub codes belong to a main category, so the sub list is reloaded whenever the main
        ' choice changes, and the text of the old sub choice goes with it.
        r2.Open("select * from subx where mcode =" & xmc, db)
        ComboBox2.Items.Clear()
        ComboBox2.Text = ""
        i = 0
        While Not r2.EOF
            ComboBox2.Items.Add(Trim(IIf(IsDBNull(r2.Fields("name").Value), " ", r2.Fields("name").Value)))
            VB6.SetItemData(ComboBox2, i, r2.Fields("code").Value)
            i = i + 1
            r2.MoveNext()
        End While

        r2.Close()

        put_data()


    End Sub
    ''' <summary>
    ''' Rebuilds the grid from the current pickers and lists. It is called after load and by every
    ''' change handler.
    ''' </summary>
    Sub put_data()

        Dim i As Integer

        ' The start is pinned to midnight and the end to 23:59:59, so both picked days are covered
        ' in full. Picking the same day in both pickers returns that whole day.
        Dim xdat1 As String = Format(D1.Value.Date, "yyyy/MM/dd 00:00:00")
        Dim xdat2 As String = Format(D2.Value.Date, "yyyy/MM/dd 23:59:59")

        Dim sql As String
        sql = " where (expdate >='" & xdat1 & _
                     "' and expdate <='" & xdat2 & "')"

        ' A filter is added only when its box shows text, and it uses the code stored for the
        ' selected index, or 0 for typed text that matches no item.
        If ComboBox1.Text <> "" Then
            sql = sql + " And dailyexp.mcode = " & If(ComboBox1.SelectedIndex = -1, 0, VB6.GetItemData(ComboBox1, ComboBox1.SelectedIndex))

        End If
        If ComboBox2.Text <> "" Then
            sql = sql + " And dailyexp.scode = " & If(ComboBox2.SelectedIndex = -1, 0, VB6.GetItemData(ComboBox2, ComboBox2.SelectedIndex))

        End If
        If ComboBox3.Text <> "" Then
            ' The cash filter also adds stcode = 1, a condition the other two filters do not add.
            sql = sql + " And stcode = 1 and cash_n = " & If(ComboBox3.SelectedIndex = -1, 0, VB6.GetItemData(ComboBox3, ComboBox3.SelectedIndex))

        End If
        ' The outer joins keep dailyexp rows that have no matching user, cash, main or sub record.
        ' The subx join matches on both codes, so a sub code is looked up only under its own main
        ' code.
        r2.Open("SELECT dailyexp.*, mainx.name as mname , subx.name as sname , cash1.cname AS chname ,users.name as uname FROM dailyexp LEFT OUTER JOIN users ON dailyexp.user_ = users.code LEFT OUTER JOIN cash1 ON dailyexp.cash_n = cash1.ccode LEFT OUTER JOIN mainx ON dailyexp.mcode = mainx.code LEFT OUTER JOIN subx ON dailyexp.scode = subx.code AND dailyexp.mcode = subx.mcode " & sql, db)

        i = 0

        ' Clearing first means repeated calls replace the rows, and the old total row, instead of
        ' adding to them.
        dg2.Rows.Clear()
        Dim xtotal As Double
        While Not r2.EOF
            dg2.Rows.Add()

            dg2.Rows(i).Cells(0).Value = Format(r2.Fields("expdate").Value, "yyyy/MM/dd")
            dg2.Rows(i).Cells(1).Value = Format(r2.Fields("value").Value, "0.00")
            dg2.Rows(i).Cells(2).Value = r2.Fields("mname").Value & " - " & r2.Fields("sname").Value
            dg2.Rows(i).Cells(3).Value = r2.Fields("notes").Value
            dg2.Rows(i).Cells(4).Value = r2.Fields("chname").Value

            ' The sum uses the raw value, not the formatted text. xtotal starts at 0, so an empty
            ' result still produces a total row showing 0.00.
            xtotal = xtotal + r2.Fields("value").Value
            i = i + 1
            r2.MoveNext()
        End While
        r2.Close()
        ' After the loop, i equals the number of data rows, so the total lands in the next row.
        ' For example, values 10.5 and 4.5 fill rows 0 and 1, and row 2 shows 15.00.
        dg2.Rows.Add()
        dg2.Rows(i).Cells(1).Value = Format(xtotal, "0.00")
        dg2.Rows(i).Cells(2).Value = "الاجمالي"


    End Sub

    Private Sub ComboBox2_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ComboBox2.SelectedIndexChanged
        put_data()

    End Sub

    Private Sub ComboBox3_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ComboBox3.SelectedIndexChanged

        put_data()

    End Sub

    ''' <summary>
    ''' A single handler serves both date pickers, so changing either one reruns the report.
    ''' </summary>
    Private Sub D1_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles D1.ValueChanged, D2.ValueChanged
        put_data()

    End Sub

    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        Me.Close()
    End Sub

    Private Sub GroupBox2_Enter(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles GroupBox2.Enter

    End Sub
End Class
