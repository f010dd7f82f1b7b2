Public Class maint_src

    ''' <summary>
    ''' The maintenance login: the support code of the hour (chk_pass) lets the session go on,
    ''' and the visit is written to maint_log with its reason.
    ''' </summary>
    Private Sub Button1_Click(ByVal sender As Object, ByVal e As EventArgs) Handles Button1.Click
        If TextBox2.Text = "" Or TextBox2.Text <> chk_pass() Then
            MsgBox("كلمة المرور غير صحيحة", MsgBoxStyle.Critical, xapp)
            Exit Sub
        End If
        Dim cmd As New ADODB.Command
        cmd.ActiveConnection = db
        cmd.CommandText = "insert into maint_log (code, date, reson, typ, prg) select isnull(max(code),0) + 1, ?, ?, 1, ? from maint_log"
        cmd.Parameters.Append(cmd.CreateParameter("date", ADODB.DataTypeEnum.adDBDate, ADODB.ParameterDirectionEnum.adParamInput, , Now))
        cmd.Parameters.Append(cmd.CreateParameter("reson", ADODB.DataTypeEnum.adVarWChar, ADODB.ParameterDirectionEnum.adParamInput, 500, TextBox1.Text))
        cmd.Parameters.Append(cmd.CreateParameter("prg", ADODB.DataTypeEnum.adVarWChar, ADODB.ParameterDirectionEnum.adParamInput, 50, Tprg_))
        cmd.Execute()
        ygo = True
        Me.Close()
    End Sub

    Private Sub Button2_Click(ByVal sender As Object, ByVal e As EventArgs) Handles Button2.Click
        ygo = False
        Me.Close()
    End Sub
End Class
