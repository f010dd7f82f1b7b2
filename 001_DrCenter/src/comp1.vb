' Shows every company in the company table in a grid, and deletes a company only when no other
' table still refers to it. One recordset field, r1, serves the load, refill and delete paths.
' Each path opens it and closes it before the next Open. The global xfrm is 2 while the form is
' active and 0 once it closes. When xar_en is 1, the captions and messages switch to Arabic.
Imports ADODB

Public Class comp1
    ''' <summary>
    ''' Shared by put_data and delete_comp. It must be closed after each query, because an ADODB
    ''' Recordset that is still open cannot be opened again.
    ''' </summary>
    Dim r1 As Recordset
    ''' <summary>
    ''' Starts at 0, so the form is moved to the top-left corner only on its first activation, not
    ''' each time it regains focus.
    ''' </summary>
    Dim xopen As Integer
    Private Sub comp1_Activated(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Activated
        xfrm = 2
        If xopen = 0 Then
            Me.Location = New Point(0, 0)
            xopen = 1
        End If
    End Sub

    Private Sub comp1_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        xfrm = 0
    End Sub

   
    Private Sub comp1_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        ' Every key pressed on the form is passed on to select_key by its key code.
        select_key(e.KeyCode)
    End Sub

    Private Sub comp1_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        If xar_en = 1 Then
            Label1.Text = "بيانات الشركات"
            Me.Text = "بيانات الشركات"
            Button4.Text = "اغلاق"
        End If

        ' Created once here, before put_data runs. Both put_data and delete_comp assume this
        ' object already exists.
        r1 = New Recordset
        dg2.ColumnCount = 3
        dg2.DefaultCellStyle.BackColor = Color.Wheat
        dg2.Columns(0).DefaultCellStyle.Font = New Font("tahoma", 8, FontStyle.Bold)
        dg2.Columns(1).DefaultCellStyle.Font = New Font("tahoma", 8, FontStyle.Bold)
        dg2.ColumnHeadersDefaultCellStyle.Font = New Font("tahoma", 8, FontStyle.Bold)
        dg2.ColumnHeadersDefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
        dg2.Columns(0).Width = 100
        dg2.Columns(1).Width = 220
        ' The hidden third column is never filled by put_data.
        dg2.Columns(2).Visible = False
        dg2.Columns(0).HeaderText = IIf(xar_en = 1, "كود", "Code")
        dg2.Columns(1).HeaderText = IIf(xar_en = 1, "الاسم", "Name")
        dg2.Columns(0).ReadOnly = True
        dg2.Columns(1).ReadOnly = True
        put_data()
    End Sub
    ''' <summary>
    ''' Clears the grid and rebuilds it row by row. x follows the index of the row just added, so
    ''' the first record goes to row 0, the second to row 1, and so on.
    ''' </summary>
    Public Sub put_data()
        r1.Open("select * from company ", db)
        Dim x As Integer = 0
        dg2.Rows.Clear()
        Do Until r1.EOF
            dg2.Rows.Add()
            dg2.Rows(x).Cells(0).Value = r1.Fields("ccode").Value
            dg2.Rows(x).Cells(1).Value = r1.Fields("cname").Value
            x = x + 1
            r1.MoveNext()
        Loop
        r1.Close()
    End Sub

    Private Function selected_code() As String
        ' Uses the row of the first selected cell. The code is converted to Double and then
        ' written with the invariant culture, so 12 becomes "12" and 1.5 becomes "1.5" no matter
        ' what the locale's decimal separator is. It throws if no cell is selected or if the code
        ' is not numeric.
        Return CDbl(dg2.Rows(dg2.SelectedCells(0).RowIndex).Cells(0).Value).ToString(System.Globalization.CultureInfo.InvariantCulture)
    End Function

    Public Sub delete_comp()
        Dim y As Short

        y = MsgBox(IIf(xar_en = 1, "هل تريد إلغاء هذه الشركه ؟", "Do you want to delete this company ?"), MsgBoxStyle.YesNo + MsgBoxStyle.Critical)
        If y = MsgBoxResult.Yes Then
            Dim exist As Short
            exist = 0
            ' exist becomes 1 when any of the checked tables has a row for this company, and later
            ' checks never set it back to 0.
            r1.Open("Select * from test_data where cocode = " + selected_code(), db)
            If r1.RecordCount > 0 Then
                exist = 1
            End If
            r1.Close()
            r1.Open("Select * from blood where cocode = " + selected_code(), db)
            If r1.RecordCount > 0 Then
                exist = 1
            End If
            r1.Close()
            r1.Open("Select * from skin where cocode = " + selected_code(), db)
            If r1.RecordCount > 0 Then
                exist = 1
            End If
            r1.Close()
            r1.Open("Select * from blasma where cocode = " + selected_code(), db)
            If r1.RecordCount > 0 Then
                exist = 1
            End If
            r1.Close()
            r1.Open("Select * from subling where cocode = " + selected_code(), db)
            If r1.RecordCount > 0 Then
                exist = 1
            End If
            r1.Close()
            r1.Open("Select * from subcut where cocode = " + selected_code(), db)
            If r1.RecordCount > 0 Then
                exist = 1
            End If
            r1.Close()

            ' Payments count only when pay_t is 1.
            r1.Open("Select * from payment where pay_t = 1 and pcode = " + selected_code(), db)
            If r1.RecordCount > 0 Then
                exist = 1
            End If
            r1.Close()


            If exist = 1 Then
                MsgBox(IIf(xar_en = 1, "لا يمكن الغاء هذه الشركه ؟", "Can't Delete this company Now "), MsgBoxStyle.OkOnly, xapp)
            Else
                ' The company is deleted first, then its comp_cat rows, and the grid is refilled
                ' afterwards so the deleted row disappears.
                db.Execute("Delete from company where ccode = " + selected_code())
                db.Execute("Delete from comp_cat where ccode = " + selected_code())
                put_data()
            End If
        End If
    End Sub


    Private Sub Button4_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button4.Click
        Me.Close()
    End Sub

    Private Sub f1_Enter(ByVal sender As Object, ByVal e As System.EventArgs)

    End Sub

    Private Sub dg2_CellContentClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles dg2.CellContentClick

    End Sub
End Class
