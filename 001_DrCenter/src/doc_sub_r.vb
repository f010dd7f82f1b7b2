' Lists, for one doctor code and date range, how many completed tests were recorded on each day.
' The caller sets the four public fields before the form loads, and the Load handler reads them to
' build a parameterised query. It then fills a two-column grid with one row per day.
Imports System.Data.SqlClient
Public Class doc_sub_r

    ''' <summary>
    ''' Doctor code bound to the query's third placeholder; rows with code 0 are never returned,
    ''' whatever this holds.
    ''' </summary>
    Public xdr_c As Integer
    Public xdr_n As String
    ''' <summary>
    ''' Start and end of the range. Both ends are inclusive and only the date part counts, since
    ''' rdate is converted to date before the comparison.
    ''' </summary>
    Public xd1 As Date
    Public xd2 As Date

    Private Sub doc_sub_r_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        Dg3.ColumnCount = 2
        Dg3.DefaultCellStyle.BackColor = Color.Turquoise
        Dg3.CellBorderStyle = DataGridViewCellBorderStyle.Raised
        Dg3.Columns(0).DefaultCellStyle.Font = New Font("tahoma", 10, FontStyle.Bold)
        Dg3.Columns(1).DefaultCellStyle.Font = New Font("tahoma", 10, FontStyle.Bold)
        Dg3.ColumnHeadersDefaultCellStyle.Font = New Font("tahoma", 9, FontStyle.Bold)
        Dg3.ColumnHeadersDefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
        Dg3.Columns(0).Width = 120
        Dg3.Columns(1).Width = 120
        Dg3.Columns(0).HeaderText = "التاريخ"
        Dg3.Columns(1).HeaderText = "العدد"
        Dg3.Columns(0).ReadOnly = True
        Dg3.Columns(1).ReadOnly = True
        Label1.Text = xdr_n

        Dim rs As New ADODB.Recordset
        Dim xx, xpa, xpr As Integer

        rs.Open("select * from basic", db)

        xpr = IIf(IsDBNull(rs.Fields("test_n").Value), 0, rs.Fields("test_n").Value)
        xpa = IIf(IsDBNull(rs.Fields("test_p").Value), 0, rs.Fields("test_p").Value)
        rs.Close()

        Dim xq As String

        ' The filter sits in HAVING because it tests grouped columns. Its three placeholders are
        ' positional, so the parameters must be appended in the order d1, d2, drcode below.
        xq = " having (convert(date,test_data.rdate) >= ? and convert(date,test_data.rdate) <= ? ) and test_data.drcode = ?"

        Dim cmd As New ADODB.Command
        cmd.ActiveConnection = db
        cmd.CommandText = "SELECT  test_data.drcode,convert(date,test_data.rdate) as rdate ,COUNT(test_data.serial) AS Expr1 FROM test_data LEFT OUTER JOIN deprat ON test_data.r_type = deprat.code LEFT OUTER JOIN dr_data ON test_data.drcode = dr_data.drcode WHERE(test_data.done = 1) and test_data.drcode <> 0  GROUP BY test_data.drcode,convert(date,test_data.rdate) " & xq
        cmd.Parameters.Append(cmd.CreateParameter("d1", ADODB.DataTypeEnum.adDBDate, ADODB.ParameterDirectionEnum.adParamInput, 0, xd1))
        cmd.Parameters.Append(cmd.CreateParameter("d2", ADODB.DataTypeEnum.adDBDate, ADODB.ParameterDirectionEnum.adParamInput, 0, xd2))
        cmd.Parameters.Append(cmd.CreateParameter("drcode", ADODB.DataTypeEnum.adInteger, ADODB.ParameterDirectionEnum.adParamInput, 0, xdr_c))

        rs.Open(cmd)
        xx = 0
        ' Clearing first lets xx track the index of the row just added, starting at 0.
        Dg3.Rows.Clear()
        While rs.EOF = False
            Dg3.Rows.Add()
            ' Null values show as empty cells. With xd1 and xd2 on the same day, at most one row
            ' appears.
            Dg3.Rows(xx).Cells(0).Value = IIf(IsDBNull(rs.Fields("rdate").Value), "", rs.Fields("rdate").Value)
            Dg3.Rows(xx).Cells(1).Value = IIf(IsDBNull(rs.Fields("expr1").Value), "", rs.Fields("expr1").Value)
            xx = xx + 1
            rs.MoveNext()
        End While
        rs.Close()

    End Sub

    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        Close()
    End Sub

    Private Sub Dg3_CellContentClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles Dg3.CellContentClick

    End Sub
End Class
