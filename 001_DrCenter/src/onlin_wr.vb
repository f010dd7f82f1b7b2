Public Class onlin_wr
    ''' <summary>
    ''' A modal notice: the caller sets Label1's text and shows the form with ShowDialog.
    ''' </summary>
    Private Sub Button1_Click(ByVal sender As Object, ByVal e As EventArgs) Handles Button1.Click
        Me.Close()
    End Sub
End Class
