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
        If D3.Enabled = False Then
            db.Execute("Update shift set  man_ = " & ComboBox2.SelectedValue & ",s_date ='" & D2.Value & "' where scode = " & Val(TextBox1.Text) & " and cash_no = " & xcash_no)
        Else
            db.Execute("Update shift set  man_ = " & ComboBox2.SelectedValue & ",s_date ='" & D2.Value & "' ,e_date='" & D3.Value & "'  where scode = " & TextBox1.Text & " and cash_no = " & xcash_no)
        End If


        ' Neighbours are found by code arithmetic in the same cash box: editing shift 7 ends shift 6 at its new start
        ' and starts shift 8 at its new end. A missing neighbour updates no row.
        db.Execute("Update shift set e_date ='" & D2.Value & "' where scode = " & Val(TextBox1.Text) - 1 & " and cash_no = " & xcash_no)
        db.Execute("Update shift set s_date ='" & D3.Value & "' where scode = " & Val(TextBox1.Text) + 1 & " and cash_no = " & xcash_no)


        shift1.put_d()
        Me.Close()


    End Sub
End Class
