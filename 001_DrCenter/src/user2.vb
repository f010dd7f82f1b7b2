Imports System.Windows.Forms

Public Class user2
    ''' <summary>
    ''' Set by the caller before the form loads: True makes the form add a new user, False makes it
    ''' edit the user identified by xucode, xuname and xpass, which put_d reads during Load.
    ''' </summary>
    Public xnew_ As Boolean
    Public xucode As Short
    Public xuname As String
    Public xpass As String
    Dim r1 As ADODB.Recordset
    ''' <summary>
    ''' Stays 0 until the first Activated event, so the form is positioned only once and not on
    ''' every later activation.
    ''' </summary>
    Dim xopen As Short
    Const strChecked = "‏"
    Const strUnChecked = "q"
    ''' <summary>
    ''' Only indexes 0 to 24 are filled, one caption per permission row in dg2.
    ''' </summary>
    Dim xrow(100) As String
    Private Sub user2_Activated(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Activated
        If xopen = 0 Then
            Me.Location = New Point(400, 0)
            xopen = 1
        End If
    End Sub
    ''' <summary>
    ''' Loads the doctor list, fills the row captions and builds the grid before put_d runs, because
    ''' put_d needs xrow and the six grid columns to exist.
    ''' </summary>
    Private Sub user2_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        xfrm = 0
        r1 = New ADODB.Recordset
        ' When xar_en is 1, Arabic captions are used; otherwise the labels and buttons keep their
        ' designer text.
        If xar_en = 1 Then
            Label2.Text = "كلمه السر"
            Label1.Text = "اسم المستخدم"
            Button1.Text = "تحديد الكل"
            Button3.Text = "اغلاق"
            Button2.Text = "حفظ"
        End If
        Dim tbl As New DataTable
        tbl.Columns.Add("code", GetType(Integer))
        tbl.Columns.Add("name", GetType(String))
        Dim r As New ADODB.Recordset
        r.Open("select * from dr_data", db)
        While Not r.EOF
            tbl.Rows.Add(r.Fields("drcode").Value, r.Fields("drname").Value)
            r.MoveNext()
        End While
        r.Close()
        Me.ComboBox6.DataSource = tbl
        ComboBox6.DisplayMember = "name"
        ComboBox6.ValueMember = "code"
        ' Value 0 selects no doctor unless a dr_data row has drcode 0; when editing, put_d then
        ' selects the stored doctor.
        ComboBox6.SelectedValue = 0
        If xnew_ = True Then
            Me.Text = IIf(xar_en = 1, "اضافة مستخدم جديد", "Add New User")
        Else
            Me.Text = IIf(xar_en = 1, "تعديل بياتات مستخدم", "Edit User")
        End If
        xrow(0) = IIf(xar_en = 1, "بيانات المرضي", "Patient Data")
        xrow(1) = IIf(xar_en = 1, "بيانات المستخدمين", "user data")
        xrow(2) = IIf(xar_en = 1, "الحجوزات", "Reservation")
        xrow(3) = IIf(xar_en = 1, "مقبوضات", "Patient Payments")
        xrow(4) = IIf(xar_en = 1, "كشف حساب المرض", "Patient Payment History")
        xrow(5) = IIf(xar_en = 1, "مصروفات يومية", "Daily Expanses")
        xrow(6) = IIf(xar_en = 1, "تقرير الخزينه", "cashier report")
        xrow(7) = IIf(xar_en = 1, "العيادات", "Clinic Data")
        xrow(8) = IIf(xar_en = 1, "اعدادات", "Settings")
        xrow(9) = IIf(xar_en = 1, "تقرير الشركات", "Company Report")
        xrow(10) = IIf(xar_en = 1, "تقرير المصروفات", "Expenses Report")
        xrow(11) = IIf(xar_en = 1, "بيانات الشركات", "Company Data")
        xrow(12) = IIf(xar_en = 1, "بيانات الاطباء", "Doctor Data")
        xrow(13) = IIf(xar_en = 1, "بيانات الخزائن", "Cashier Data")
        xrow(14) = IIf(xar_en = 1, "بيانات المصروفات", "Expenses Data")
        xrow(15) = IIf(xar_en = 1, "بيانات الادويه", "Drugs Data")
        xrow(16) = IIf(xar_en = 1, "بيانات العياده", "Clinic")
        xrow(17) = IIf(xar_en = 1, "تقرير الاطباء", "Doctor Report")
        xrow(18) = IIf(xar_en = 1, "مدير عام", "General Manager")
        xrow(19) = IIf(xar_en = 1, "الورديات", "Shifts")
        xrow(20) = IIf(xar_en = 1, "تقرير عيادات / مستلزمات تفصيلي", "Detailed Clinics / Supplies Report")
        xrow(21) = IIf(xar_en = 1, "تقرير الكشوفات", "Visits Report")
        xrow(22) = IIf(xar_en = 1, "تقرير السلف", "Advances Report")
        xrow(23) = IIf(xar_en = 1, "تقرير العيادات", "Clinics Report")
        xrow(24) = IIf(xar_en = 1, "طباعه روشته عند تعديل الحجز", "Print Prescription on Reservation Edit")

        dg2.ColumnCount = 1
        ' With As New, each of the five variables gets its own checkbox column, giving column 0
        ' for captions plus columns 1 to 5 for flags.
        Dim ch1, ch2, ch3, ch4, ch5 As New DataGridViewCheckBoxColumn
        dg2.DefaultCellStyle.BackColor = Color.White
        dg2.CellBorderStyle = DataGridViewCellBorderStyle.Raised
        dg2.Columns(0).DefaultCellStyle.Font = New Font("tahoma", 9, FontStyle.Bold)
        dg2.ColumnHeadersDefaultCellStyle.Font = New Font("tahoma", 9, FontStyle.Bold)
        dg2.ColumnHeadersDefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
        dg2.Columns.Add(ch1)
        dg2.Columns.Add(ch2)
        dg2.Columns.Add(ch3)
        dg2.Columns.Add(ch4)
        dg2.Columns.Add(ch5)

        dg2.Columns(0).Width = 250
        dg2.Columns(1).Width = 50
        dg2.Columns(2).Width = 50
        dg2.Columns(3).Width = 50
        dg2.Columns(4).Width = 50
        ' Column 5 holds the fifth flag of each row in the permission string; it is hidden but is
        ' still read and saved.
        dg2.Columns(5).Visible = False

        dg2.Columns(0).HeaderText = IIf(xar_en = 1, "البند", "Item")
        dg2.Columns(1).HeaderText = IIf(xar_en = 1, "تشغيل", "Run")
        dg2.Columns(2).HeaderText = IIf(xar_en = 1, "اضافه", "Add")
        dg2.Columns(3).HeaderText = IIf(xar_en = 1, "تعديل", "Edit")
        dg2.Columns(4).HeaderText = IIf(xar_en = 1, "إلغاء", "Delete")
        dg2.Columns(0).ReadOnly = True
        put_d()
    End Sub

    ''' <summary>
    ''' Fills 25 grid rows from xrow and, when editing, checks each flag from the user's perm
    ''' string, which stores five "0"/"1" characters per row in row order.
    ''' </summary>
    Sub put_d()
        Dim xp As String
        If xnew_ = False Then
            ' xucode is concatenated unquoted, so it is matched as a number.
            r1.Open("select * from users where code = " & xucode, db)
            xp = r1.Fields("perm").Value
            ComboBox6.SelectedValue = IIf(IsDBNull(r1.Fields("dr").Value) = True, 0, r1.Fields("dr").Value)
            r1.Close()
            Me.TextBox1.Text = xuname
            Me.TextBox2.Text = xpass
        End If
        Dim x As Integer = 0
        dg2.Rows.Clear()
        Dim i As Integer
        For i = 1 To 25
            dg2.Rows.Add()
            For j = 0 To 4
                dg2.Rows(x).Cells(0).Value = xrow(i - 1)
                If xnew_ = True Then
                    dg2.Rows(x).Cells(j).Value = False
                Else
                    ' Character position is 5*(i-1)+1+j. For example, row 3 (Reservation, i=3)
                    ' with j=2 gives 5*2+1+2 = 13, shown in the Edit column. If the string is too
                    ' short, Mid returns "" and the flag reads as 0, so it stays unchecked.
                    Dim k As String = IIf(Mid(xp, 5 * (i - 1) + 1 + j, 1) = "", 0, Mid(xp, 5 * (i - 1) + 1 + j, 1))
                    dg2.Rows(x).Cells(j + 1).Value = IIf(k = 0, False, True)
                End If
            Next
            x = x + 1
        Next

    End Sub
    ''' <summary>
    ''' Checks all five flag cells of all 25 rows, including the hidden fifth column.
    ''' </summary>
    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        Dim x As Integer
        For i = 1 To 25
            For x = 1 To 5
                dg2.Rows(i - 1).Cells(x).Value = True
            Next
        Next

    End Sub
    Private Sub F1_Enter(ByVal sender As Object, ByVal e As System.EventArgs)
    End Sub
    ''' <summary>
    ''' Validates input, picks the user code, builds the permission string, rejects a password
    ''' already used by another user, then inserts or updates the users row.
    ''' </summary>
    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click
        If TextBox1.Text = "" Then
            MsgBox("ادخل اسم المستخدم")
            TextBox1.Focus()
            Exit Sub
        End If
        If TextBox2.Text = "" Then
            MsgBox("ادخل كلمة السر")
            TextBox2.Focus()
            Exit Sub
        End If
        Dim xi As Integer
        Dim i As Integer
        If xnew_ = True Then
            r1.Open("select * from users", db, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic)
            ' Finds the lowest unused code. For each i it rewinds and searches for code = i, and
            ' the first miss leaves the cursor at EOF. For example, with codes 1, 2 and 4 in use,
            ' i becomes 3. If codes 1 to 1000 are all taken, the loop ends with i at 1001.
            For i = 1 To 1000
                ' Find searches forward from the current row, so the rewind makes each search
                ' cover the whole table.
                If r1.BOF = False Then r1.MoveFirst()
                r1.Find("code = " & i, 0, ADODB.SearchDirectionEnum.adSearchForward)
                If r1.EOF = True Then
                    Exit For
                End If
            Next
            r1.Close()
            xi = i
        Else
            xi = xucode
        End If
        Dim ss As String
        ss = ""
        For i = 1 To 25
            For j = 1 To 5
                ' Gives 125 characters: five per row for rows 1 to 25, in the same order put_d
                ' reads them back.
                ss &= IIf(dg2.Rows(i - 1).Cells(j).Value = False, 0, 1)
            Next
        Next
        ' The check excludes the user's own code, so keeping the same password on edit is allowed,
        ' but two users may never share a password. Single quotes are doubled so they stay inside
        ' the SQL literal.
        r1.Open("select * from users where pass = '" & Replace(TextBox2.Text, "'", "''") & "' and code <> " & xi, db)
        If r1.RecordCount > 0 Then
            MsgBox("كلمة السر مكررة")
            TextBox2.Focus()
            r1.Close()
            Exit Sub
        End If
        r1.Close()
        If xnew_ = True Then
            ' When no doctor is selected (SelectedIndex -1), dr is stored as 0.
            db.Execute("INSERT INTO users (code,name,pass,perm,dr) select " & xi & " , '" & Replace(TextBox1.Text, "'", "''") & _
                        "' , '" & Replace(TextBox2.Text, "'", "''") & "' , '" & ss & "'," & IIf(ComboBox6.SelectedIndex = -1, 0, ComboBox6.SelectedValue))


        Else

            db.Execute("update users set name = '" & Replace(TextBox1.Text, "'", "''") & "' , pass ='" & _
                        Replace(TextBox2.Text, "'", "''") & "' , perm = '" & ss & "',dr=" & IIf(ComboBox6.SelectedIndex = -1, 0, ComboBox6.SelectedValue) & " where code = " & xucode)


        End If
        user1.put_data()
        Me.Close()
        Exit Sub

    End Sub
    Private Sub Button3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button3.Click
        Me.Close()
    End Sub
End Class
