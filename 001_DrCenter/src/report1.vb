''' <summary>
''' The visits report: the done visits of a period, for one doctor (ComboBox5) or all, with the
''' doctor's shares as doc_rep counts them. frm_prn xtypes 4 (rep_1, the list) and 5 (rep_2, by
''' clinic) read ComboBox5, D1, D2 and the totals Label8-11, 13, 15; the rows go to print2.
''' </summary>
Public Class report1
    ''' <summary>True while Load binds the doctor list, whose change events would run put_data.</summary>
    Dim xload As Boolean
    ' Inside share at pers2 percent (in_out null or 0), outside share at pers percent (in_out 1).
    Const xpp As String = "case when isnull(test_data.in_out,0)=0 then test_data.price*isnull(dr_data.pers2,0)/100 else 0 end"
    Const xpp2 As String = "case when isnull(test_data.in_out,0)=1 then test_data.price*isnull(dr_data.pers,0)/100 else 0 end"
    Const xlist As String = "SELECT convert(varchar,test_data.rdate,111) as rdate, patient.pname, deprat.name, dr_data.drname, test_data.price, " & xpp & " as pp, " & xpp2 & " as pp2"

    Private Sub report1_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        xload = True
        Dg3.ColumnCount = 7
        Dg3.DefaultCellStyle.BackColor = Color.Turquoise
        Dg3.CellBorderStyle = DataGridViewCellBorderStyle.Raised
        Dg3.ColumnHeadersDefaultCellStyle.Font = New System.Drawing.Font("tahoma", 9, FontStyle.Bold)
        Dg3.ColumnHeadersDefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
        Dg3.Columns(0).HeaderText = "التاريخ"
        Dg3.Columns(1).HeaderText = "اسم المريض"
        Dg3.Columns(2).HeaderText = "العياده"
        Dg3.Columns(3).HeaderText = "اسم الطبيب"
        Dg3.Columns(4).HeaderText = "القيمه"
        Dg3.Columns(5).HeaderText = "ن داخلي"
        Dg3.Columns(6).HeaderText = "ن خارجي"
        Dg3.Columns(1).Width = 220
        Dg3.Columns(2).Width = 180
        Dg3.Columns(3).Width = 180

        Dim dr2 As New DataTable()
        dr2.Columns.Add("code", GetType(Integer))
        dr2.Columns.Add("name", GetType(String))
        Dim rds As New ADODB.Recordset
        rds.Open("select * from dr_data", db)
        While Not rds.EOF
            dr2.Rows.Add(rds.Fields("drcode").Value, rds.Fields("drname").Value)
            rds.MoveNext()
        End While
        rds.Close()
        ComboBox5.DataSource = dr2
        ComboBox5.DisplayMember = "name"
        ComboBox5.ValueMember = "code"
        ComboBox5.SelectedIndex = -1
        xload = False
        put_data()
    End Sub

    ''' <summary>
    ''' A command over the done visits from 00:00 on D1 to the end of D2, of the chosen doctor when
    ''' ComboBox5 is not blank.
    ''' </summary>
    Private Function new_cmd(ByVal xsel As String, ByVal xend As String) As ADODB.Command
        Dim cmd As New ADODB.Command
        cmd.ActiveConnection = db
        cmd.CommandText = xsel & " FROM test_data LEFT OUTER JOIN patient ON test_data.pcode = patient.pcode LEFT OUTER JOIN deprat ON test_data.r_type = deprat.code LEFT OUTER JOIN dr_data ON test_data.drcode = dr_data.drcode WHERE test_data.done = 1 and test_data.rdate >= ? and test_data.rdate < ?"
        cmd.Parameters.Append(cmd.CreateParameter("d1", ADODB.DataTypeEnum.adDBDate, ADODB.ParameterDirectionEnum.adParamInput, 0, D1.Value.Date))
        cmd.Parameters.Append(cmd.CreateParameter("d2", ADODB.DataTypeEnum.adDBDate, ADODB.ParameterDirectionEnum.adParamInput, 0, D2.Value.Date.AddDays(1)))
        If ComboBox5.Text <> "" Then
            cmd.CommandText &= " and test_data.drcode = ?"
            cmd.Parameters.Append(cmd.CreateParameter("drcode", ADODB.DataTypeEnum.adInteger, ADODB.ParameterDirectionEnum.adParamInput, 0, ComboBox5.SelectedValue))
        End If
        cmd.CommandText &= xend
        Return cmd
    End Function

    ''' <summary>
    ''' Fills the list; Label8 counts the visits, Label9 adds their prices, Label10 and 11 the
    ''' inside and outside shares, Label13 both shares and Label15 what is left to the center.
    ''' </summary>
    Public Sub put_data()
        If xload Then Exit Sub
        Dim rs As New ADODB.Recordset
        rs.Open(new_cmd(xlist, " order by test_data.rdate"))
        Dim i As Integer
        Dim t1, t2, t3 As Double
        Dg3.Rows.Clear()
        While Not rs.EOF
            Dg3.Rows.Add()
            For j As Integer = 0 To 6
                Dg3.Rows(i).Cells(j).Value = IIf(IsDBNull(rs.Fields(j).Value), "", rs.Fields(j).Value)
            Next
            t1 += IIf(IsDBNull(rs.Fields("price").Value), 0, rs.Fields("price").Value)
            t2 += IIf(IsDBNull(rs.Fields("pp").Value), 0, rs.Fields("pp").Value)
            t3 += IIf(IsDBNull(rs.Fields("pp2").Value), 0, rs.Fields("pp2").Value)
            i = i + 1
            rs.MoveNext()
        End While
        rs.Close()
        Label8.Text = i
        Label9.Text = Format(t1, "0.00")
        Label10.Text = Format(t2, "0.00")
        Label11.Text = Format(t3, "0.00")
        Label13.Text = Format(t2 + t3, "0.00")
        Label15.Text = Format(t1 - t2 - t3, "0.00")
    End Sub

    ''' <summary>
    ''' Empties print2 and writes the report's rows there, r numbering them and f1, f2 ... taking
    ''' the query's fields in order, then shows the report through frm_prn.
    ''' </summary>
    Sub print_rep(ByVal xtyp As Int16, ByVal cmd As ADODB.Command)
        db.Execute("delete from print2")
        Dim rs As New ADODB.Recordset
        Dim rds As New ADODB.Recordset
        rs.Open(cmd)
        rds.Open("select * from print2", db, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic)
        Dim i As Integer
        While Not rs.EOF
            rds.AddNew()
            rds.Fields("r").Value = i
            For j As Integer = 0 To rs.Fields.Count - 1
                rds.Fields("f" & (j + 1)).Value = rs.Fields(j).Value
            Next
            rds.Update()
            i = i + 1
            rs.MoveNext()
        End While
        rds.Close()
        rs.Close()
        frm_prn.xtype = xtyp
        frm_prn.ShowDialog()
    End Sub

    ' rep_1: the list as shown.
    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click
        print_rep(4, new_cmd(xlist, " order by test_data.rdate"))
    End Sub

    ' rep_2: one row a clinic, with its count, total and shares.
    Private Sub Button3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button3.Click
        print_rep(5, new_cmd("SELECT deprat.name, COUNT(test_data.serial) AS Expr1, SUM(test_data.price) AS Expr2, sum(" & xpp & ") as pp, sum(" & xpp2 & ") as pp2", " GROUP BY deprat.name"))
    End Sub

    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        Me.Close()
    End Sub

    Private Sub D1_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles D1.ValueChanged, D2.ValueChanged
        put_data()
    End Sub

    Private Sub ComboBox5_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ComboBox5.SelectedIndexChanged, ComboBox5.TextChanged
        put_data()
    End Sub
End Class
