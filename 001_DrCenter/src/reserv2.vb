Option Strict Off
Option Explicit On
Partial Public Class reserv2
    Inherits System.Windows.Forms.Form
#Region "Windows Form Designer generated code "
	Friend WithEvents Label37 As System.Windows.Forms.Label
	Friend WithEvents TextBox27 As System.Windows.Forms.TextBox
	Friend WithEvents TextBox28 As System.Windows.Forms.TextBox
#End Region 
    Dim xopen As Integer
    Private Sub reserv_Activated(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Activated
        ' Activated fires each time the form regains focus, so this guard moves it to the corner
        ' only once and later user moves stay.
        If xopen = 0 Then
            Me.Location = New System.Drawing.Point(0, 0)
            xopen = 1
        End If
        ' This runs on every activation.
        xfrm = 0
    End Sub
    Private Sub reserv_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown

    End Sub
    Private Sub reserv_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        ' FormClosed fires however the form is closed.
        My.Forms.reser1.Enabled = True
    End Sub
End Class
