''' <summary>
''' Adds (xnew_) or edits the patient xpcode, with the fields reserv.save_pat writes: name, address,
''' phones, age, gender, company and its category, birth date. Save refreshes patient1.
''' </summary>
Public Class patients
    Public xnew_ As Boolean
    Public xpcode As Integer
    Public xshow As Boolean
    ''' <summary>
    ''' Shared by Load and the save. open_rec or the save opens it, and each use closes it again
    ''' before the next open.
    ''' </summary>
    Dim r1 As ADODB.Recordset
    ''' <summary>
    ''' Stays 0 until the first activation, so the form is placed at (420, 0) only once.
    ''' </summary>
    Dim xopen As Short
    Private Sub patients_Activated(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Activated
        If xopen = 0 Then
            Me.Location = New Point(420, 0)
            xopen = 1
        End If
    End Sub

    Private Sub patients_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        xfrm = 0
        r1 = New ADODB.Recordset
        If xar_en = 1 Then
            Label1.Text = "كود"
            Label2.Text = "الاسم"
            Label3.Text = "العنوان"
            Label4.Text = "تليفون"
            Label5.Text = "موبايل 1"
            Label6.Text = "موبايل 2"
            Label7.Text = "السن (سنه/شهر)"
            Label8.Text = "تاريخ الميلاد"
            Label9.Text = "النوع"
            Label10.Text = "الشركه"
            Label11.Text = "فئة الشركه"
            Button1.Text = "حفظ"
            Button2.Text = "اغلاق"
        End If
        ' Both lists start with nothing selected, so a new patient has no gender or company until
        ' one is picked.
        put_combo(ComboBox1, get_tbl("select gcode, gname from gender order by gcode"))
        put_combo(ComboBox4, get_tbl("select ccode, cname from company order by ccode"))
        If xnew_ = True Then
            Me.Text = IIf(xar_en = 1, "اضافة مريض جديد", "Add New Patient")
        Else
            Me.Text = IIf(xar_en = 1, "تعديل بيانات مريض", "Edit Patient")
            ' If no row has this code, the fields stay blank and a later save opens the row again
            ' through open_rec.
            open_rec()
            If r1.RecordCount > 0 Then
                TextBox1.Text = r1.Fields("pcode").Value
                TextBox2.Text = Trim(IIf(IsDBNull(r1.Fields("pname").Value), "", r1.Fields("pname").Value))
                TextBox3.Text = Trim(IIf(IsDBNull(r1.Fields("paddr").Value), "", r1.Fields("paddr").Value))
                TextBox4.Text = Trim(IIf(IsDBNull(r1.Fields("ptel").Value), "", r1.Fields("ptel").Value))
                TextBox5.Text = Trim(IIf(IsDBNull(r1.Fields("pmob1").Value), "", r1.Fields("pmob1").Value))
                TextBox6.Text = Trim(IIf(IsDBNull(r1.Fields("pmob2").Value), "", r1.Fields("pmob2").Value))
                ' TextBox7 holds the age in years and TextBox8 the extra months.
                TextBox7.Text = IIf(IsDBNull(r1.Fields("age").Value), "", r1.Fields("age").Value)
                TextBox8.Text = IIf(IsDBNull(r1.Fields("ageM").Value), "", r1.Fields("ageM").Value)
                ' The date is shown as yyyy/MM/dd, the same text the save later converts back to a
                ' date.
                If Not IsDBNull(r1.Fields("bdate").Value) Then MaskedTextBox1.Text = Format(r1.Fields("bdate").Value, "yyyy/MM/dd")
                If Not IsDBNull(r1.Fields("Gender").Value) Then ComboBox1.SelectedValue = r1.Fields("Gender").Value
                ' Choosing the company reloads its categories before the category is chosen.
                If Not IsDBNull(r1.Fields("comp").Value) Then ComboBox4.SelectedValue = r1.Fields("comp").Value
                ' This must come after the company line. Setting ComboBox4 fires its handler,
                ' which refills ComboBox2 and clears its selection.
                If Not IsDBNull(r1.Fields("comp_cat").Value) Then ComboBox2.SelectedValue = r1.Fields("comp_cat").Value
            End If
            r1.Close()
        End If
    End Sub

    ''' <summary>
    ''' A code and name table from a query of two columns; a ? in it takes xcode.
    ''' </summary>
    Function get_tbl(ByVal sql As String, Optional ByVal xcode As Object = Nothing) As DataTable
        ' The columns are named code and name to match put_combo's members. Fields are read by
        ' position, so the query's first two columns fill them.
        Dim tbl As New DataTable
        tbl.Columns.Add("code", GetType(Integer))
        tbl.Columns.Add("name", GetType(String))
        Dim cmd As New ADODB.Command
        cmd.ActiveConnection = db
        cmd.CommandText = sql
        ' Only Nothing skips the parameter. A 0 is still bound, as the company handler passes when
        ' no company is chosen.
        If xcode IsNot Nothing Then cmd.Parameters.Append(cmd.CreateParameter("code", ADODB.DataTypeEnum.adInteger, ADODB.ParameterDirectionEnum.adParamInput, 4, xcode))
        Dim r As New ADODB.Recordset
        r.Open(cmd)
        While Not r.EOF
            tbl.Rows.Add(r.Fields(0).Value, r.Fields(1).Value)
            r.MoveNext()
        End While
        r.Close()
        Return tbl
    End Function

    Sub put_combo(ByVal cb As ComboBox, ByVal tbl As DataTable)
        cb.DisplayMember = "name"
        cb.ValueMember = "code"
        cb.DataSource = tbl
        ' Binding a data source selects the first row, so the index is reset to leave the box
        ' blank.
        cb.SelectedIndex = -1
    End Sub

    Sub open_rec()
        Dim cmd As New ADODB.Command
        cmd.ActiveConnection = db
        cmd.CommandText = "select * from patient where pcode = ?"
        cmd.Parameters.Append(cmd.CreateParameter("pcode", ADODB.DataTypeEnum.adInteger, ADODB.ParameterDirectionEnum.adParamInput, 4, xpcode))
        ' Uses the dynamic, optimistic cursor so the save can change this row in place.
        r1.Open(cmd, , ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic)
    End Sub

    Private Sub ComboBox4_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles ComboBox4.SelectedIndexChanged
        ' With no company selected, the query uses ccode 0. Each refill leaves the category
        ' unselected.
        put_combo(ComboBox2, get_tbl("select cat_code, cat_name from comp_cat where ccode = ?", IIf(ComboBox4.SelectedIndex = -1, 0, ComboBox4.SelectedValue)))
    End Sub

    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        If Trim(TextBox2.Text) = "" Then
            MsgBox("Please.. enter patient name")
            TextBox2.Focus()
            Exit Sub
        End If
        If xnew_ = True Then
            r1.Open("Select max(Pcode) as lcode from patient ", db)
            ' The new code is the highest pcode + 1, or 1 when the table is empty and max is null.
            ' For example, 40 gives 41. The code is shown in TextBox1 and read back from there.
            TextBox1.Text = IIf(IsDBNull(r1.Fields("lcode").Value), 0, r1.Fields("lcode").Value) + 1
            r1.Close()
            ' The whole patient table is opened only as an updatable recordset for AddNew to add
            ' to.
            r1.Open("select * from patient ", db, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic)
            r1.AddNew()
            r1.Fields("pcode").Value = Val(TextBox1.Text)
        Else
            open_rec()
        End If
        r1.Fields("pname").Value = Trim(TextBox2.Text)
        r1.Fields("paddr").Value = Trim(TextBox3.Text)
        r1.Fields("ptel").Value = Trim(TextBox4.Text)
        r1.Fields("pmob1").Value = Trim(TextBox5.Text)
        r1.Fields("pmob2").Value = Trim(TextBox6.Text)
        ' Val stores a blank age or month as 0.
        r1.Fields("age").Value = Val(TextBox7.Text)
        r1.Fields("ageM").Value = Val(TextBox8.Text)
        ' An unselected gender, company or category is stored as null rather than a code.
        r1.Fields("Gender").Value = IIf(ComboBox1.SelectedIndex = -1, DBNull.Value, ComboBox1.SelectedValue)
        r1.Fields("comp").Value = IIf(ComboBox4.SelectedIndex = -1, DBNull.Value, ComboBox4.SelectedValue)
        r1.Fields("comp_cat").Value = IIf(ComboBox2.SelectedIndex = -1, DBNull.Value, ComboBox2.SelectedValue)
        Dim cdb As Date
        Try
            ' A partly filled mask fails to convert, and bdate is then stored as null.
            cdb = MaskedTextBox1.Text
            r1.Fields("bdate").Value = cdb.Date
        Catch ex As Exception
            r1.Fields("bdate").Value = DBNull.Value
        End Try
        r1.Update()
        r1.Close()
        ' patient1 reloads its list before this form closes, so the saved patient shows there.
        patient1.put_data()
        Me.Close()
    End Sub

    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click
        Me.Close()
    End Sub
End Class
