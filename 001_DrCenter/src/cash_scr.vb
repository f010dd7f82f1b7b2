Public Class cash_scr
    ''' <summary>
    ''' The cash taken for a reservation: the caller puts the amount due in TextBox1 and shows the form
    ''' with ShowDialog. OK sets zpay to the amount received and xok to 0; any other way out leaves xok
    ''' at 1, and the caller then saves nothing.
    ''' </summary>
    Private Sub cash_scr_VisibleChanged(ByVal sender As Object, ByVal e As EventArgs) Handles Me.VisibleChanged
        If Not Visible Then Exit Sub
        xok = 1
        TextBox2.Text = TextBox1.Text
        TextBox2.SelectAll()
    End Sub

    ''' <summary>The change to hand back: received less due, for example 200 - 150 gives 50.00.</summary>
    Private Sub TextBox2_TextChanged(ByVal sender As Object, ByVal e As EventArgs) Handles TextBox2.TextChanged
        TextBox3.Text = Format(Val(TextBox2.Text) - Val(TextBox1.Text), "0.00")
    End Sub

    Private Sub Button1_Click(ByVal sender As Object, ByVal e As EventArgs) Handles Button1.Click
        zpay = Val(TextBox2.Text)
        xok = 0
        Me.Close()
    End Sub

    Private Sub Button2_Click(ByVal sender As Object, ByVal e As EventArgs) Handles Button2.Click
        Me.Close()
    End Sub
End Class
