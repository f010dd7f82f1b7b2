Option Strict Off
Option Explicit On
Public Class shift3
    ''' <summary>
    ''' Must be set before the form loads, because Load reads the shift with this code and cash box.
    ''' </summary>
    Public xscode As Integer
    Public xcash_no As Integer
    Dim table As New DataTable

    Private Sub shift3_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        table.Columns.Add("code", GetType(String))
        table.Columns.Add("name", GetType(String))

        ComboBox2.DataSource = table
        ComboBox2.DisplayMember = "name"
        ComboBox2.ValueMember = "code"

        Dim rs As New ADODB.Recordset
        rs.Open("select * from worcker", db)
        table.Clear()
        While Not rs.EOF

            Dim dr As DataRow = table.NewRow
            dr.Item(0) = rs.Fields("wcode").Value
            dr.Item(1) = IIf(IsDBNull(rs.Fields("wname").Value), "", rs.Fields("wname").Value)
            table.Rows.Add(dr)
            rs.MoveNext()
        End While
        rs.Close()
        ' Starts with no worker selected after the list is filled.
        ComboBox2.SelectedIndex = -1

        rs.Open("select * from shift where scode = " & xscode & " and cash_no = " & xcash_no, db)
        Me.TextBox1.Text = rs.Fields("scode").Value
        Me.D2.Value = rs.Fields("s_date").Value
        ' A null end date marks an open shift; D3 stays disabled, so saving leaves e_date unset.
        If IsDBNull(rs.Fields("e_date").Value) = True Then
            D3.Enabled = False
        Else
            Me.D3.Value = rs.Fields("e_date").Value
        End If
        Me.ComboBox2.SelectedValue = CStr(IIf(IsDBNull(rs.Fields("man_").Value), 0, rs.Fields("man_").Value))

        rs.Close()
    End Sub

    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click
        Me.Close()
    End Sub

    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        ' The worker and the times are parameters: no worker chosen saves none, and the times read the
        ' same in any culture.
        Dim cmd As New ADODB.Command
        cmd.ActiveConnection = db
        cmd.Parameters.Append(cmd.CreateParameter("man_", ADODB.DataTypeEnum.adInteger, ADODB.ParameterDirectionEnum.adParamInput, 4, IIf(ComboBox2.SelectedValue Is Nothing, DBNull.Value, ComboBox2.SelectedValue)))
        cmd.Parameters.Append(cmd.CreateParameter("s_date", ADODB.DataTypeEnum.adDBTimeStamp, ADODB.ParameterDirectionEnum.adParamInput, 0, D2.Value))
        If D3.Enabled = False Then
            cmd.CommandText = "Update shift set  man_ = ?,s_date =? where scode = " & Val(TextBox1.Text) & " and cash_no = " & xcash_no
        Else
            cmd.CommandText = "Update shift set  man_ = ?,s_date =? ,e_date=?  where scode = " & TextBox1.Text & " and cash_no = " & xcash_no
            cmd.Parameters.Append(cmd.CreateParameter("e_date", ADODB.DataTypeEnum.adDBTimeStamp, ADODB.ParameterDirectionEnum.adParamInput, 0, D3.Value))
        End If
        cmd.Execute()


        ' Neighbours are found by code arithmetic in the same cash box: editing shift 7 ends shift 6 at its new start
        ' and starts shift 8 at its new end. A missing neighbour updates no row.
        cmd = New ADODB.Command
        cmd.ActiveConnection = db
        cmd.CommandText = "Update shift set e_date =? where scode = " & Val(TextBox1.Text) - 1 & " and cash_no = " & xcash_no
        cmd.Parameters.Append(cmd.CreateParameter("e_date", ADODB.DataTypeEnum.adDBTimeStamp, ADODB.ParameterDirectionEnum.adParamInput, 0, D2.Value))
        cmd.Execute()
        cmd = New ADODB.Command
        cmd.ActiveConnection = db
        cmd.CommandText = "Update shift set s_date =? where scode = " & Val(TextBox1.Text) + 1 & " and cash_no = " & xcash_no
        cmd.Parameters.Append(cmd.CreateParameter("s_date", ADODB.DataTypeEnum.adDBTimeStamp, ADODB.ParameterDirectionEnum.adParamInput, 0, D3.Value))
        cmd.Execute()


        shift1.put_d()
        Me.Close()


    End Sub
End Class
