' On load, only creates a local ADODB recordset and uses it nowhere.
Imports ADODB
Public Class test

    Private Sub test_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim r As Recordset
        r = New Recordset()

    End Sub
End Class
