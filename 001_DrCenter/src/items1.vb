Imports ADODB
Public Class items1
    ''' <summary>
    ''' Shared recordset for the list query; put_d opens and closes it on each call.
    ''' </summary>
    Dim r1 As Recordset
    Dim xopen As Integer
    Private Sub items1_Activated(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Activated
        ' xfrm holds 18 while this list is active and goes back to 0 when it closes.
        xfrm = 18
        If xopen = 0 Then
            ' The form is placed at the top-left only on the first activation, so a later move by
            ' the user is kept.
            Me.Location = New Point(0, 0)
            xopen = 1
        End If
    End Sub

    Private Sub items1_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        xfrm = 0
    End Sub

    Private Sub items1_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        ' Key presses go to the shared select_key, as in the other list forms.
        select_key(e.KeyCode)
    End Sub

    Private Sub items1_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        r1 = New Recordset
        ' With xar_en 1 the captions switch to Arabic; otherwise the designer text stays.
        If xar_en = 1 Then
            Label1.Text = "بيانات الخدمات والمستلزمات"
            Me.Text = "بيانات الخدمات والمستلزمات"
            Button4.Text = "اغلاق"
        End If
        ' Three columns hold the code, the name and the price of each service or supply.
        dg1.ColumnCount = 3
        dg1.DefaultCellStyle.BackColor = Color.Wheat
        dg1.Columns(0).DefaultCellStyle.Font = New Font("tahoma", 8, FontStyle.Bold)
        dg1.Columns(1).DefaultCellStyle.Font = New Font("tahoma", 8, FontStyle.Bold)
        dg1.Columns(2).DefaultCellStyle.Font = New Font("tahoma", 8, FontStyle.Bold)
        dg1.ColumnHeadersDefaultCellStyle.Font = New Font("tahoma", 8, FontStyle.Bold)
        dg1.ColumnHeadersDefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
        dg1.Columns(0).Width = 70
        dg1.Columns(1).Width = 190
        dg1.Columns(2).Width = 80
        dg1.Columns(0).HeaderText = IIf(xar_en = 1, "كود", "Code")
        dg1.Columns(1).HeaderText = IIf(xar_en = 1, "الاسم", "Name")
        dg1.Columns(2).HeaderText = IIf(xar_en = 1, "السعر", "Price")
        put_d()
    End Sub

    Public Sub put_d()
        ' Lists every items row in code order on db and rebuilds the grid on each call.
        r1.Open("select * from items Order By code", db)
        Dim i As Integer = 0
        dg1.Rows.Clear()
        ' Do Until checks EOF before the first row, so an empty table leaves the grid empty.
        Do Until r1.EOF
            dg1.Rows.Add()
            ' i is the index of the row just appended after the Clear.
            dg1.Rows(i).Cells(0).Value = r1.Fields("code").Value
            dg1.Rows(i).Cells(1).Value = r1.Fields("iname").Value
            ' The price is copied as stored, with no null check.
            dg1.Rows(i).Cells(2).Value = r1.Fields("price").Value
            i = i + 1
            r1.MoveNext()
        Loop
        r1.Close()
    End Sub

    Private Sub Button4_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button4.Click
        Me.Close()
    End Sub
End Class
