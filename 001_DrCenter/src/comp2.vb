Imports ADODB
''' <summary>
''' Edits one row of company together with its comp_cat category rows. The caller sets xnew_ and,
''' for an edit, xccode before the form loads. Load reads the company row into the boxes and its
''' categories into dg1, and Button2 writes both tables back, calls comp1.put_data and closes the
''' form.
''' </summary>
Public Class comp2
    Public xnew_ As Boolean
    Public xccode As Integer
    ''' <summary>
    ''' Starts at 0, so the form is moved only on its first activation. Later activations leave it
    ''' where the user put it.
    ''' </summary>
    Dim xopen As Integer
    Private Sub comp2_Activated(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Activated
        If xopen = 0 Then
            Me.Location = New Point(400, 0)
            xopen = 1
        End If
    End Sub

    Private Sub comp2_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        xfrm = 0
        ' When xar_en is 1 the captions are set in Arabic. Otherwise the labels keep their
        ' designer text, while the grid headers and title below are set in both languages.
        If xar_en = 1 Then
            Label1.Text = "كود"
            Label2.Text = "الاسم"
            Label3.Text = "نسبة الخصم %"
            Label4.Text = "رصيد مدين"
            Label5.Text = "رصيد دائن"
            CheckBox1.Text = "العيادات"
            CheckBox2.Text = "اختبار الجلد"
            CheckBox3.Text = "تحاليل الدم"
            CheckBox4.Text = "البلازما"
            CheckBox5.Text = "التطعيمات"
            Button2.Text = "حفظ"
            Button3.Text = "اغلاق"
        End If
        dg1.Columns(0).HeaderText = IIf(xar_en = 1, "كود", "Code")
        dg1.Columns(1).HeaderText = IIf(xar_en = 1, "الفئه", "Category")
        dg1.Columns(2).HeaderText = IIf(xar_en = 1, "نسبة المريض %", "Patient %")
        If xnew_ = True Then
            Me.Text = IIf(xar_en = 1, "اضافة شركه جديده", "Add New Company")
        Else
            Me.Text = IIf(xar_en = 1, "تعديل بيانات شركه", "Edit Company")
            ' Null columns are shown as empty text or unchecked boxes, so a null disc leaves
            ' TextBox3 blank.
            Dim r As Recordset = rec("company", xccode)
            TextBox1.Text = xccode
            TextBox2.Text = IIf(IsDBNull(r.Fields("cname").Value), "", r.Fields("cname").Value)
            TextBox3.Text = IIf(IsDBNull(r.Fields("disc").Value), "", r.Fields("disc").Value)
            TextBox4.Text = IIf(IsDBNull(r.Fields("db").Value), "", r.Fields("db").Value)
            TextBox5.Text = IIf(IsDBNull(r.Fields("cr").Value), "", r.Fields("cr").Value)
            ' A flag of 1 means the company covers that kind of service.
            CheckBox1.Checked = (IIf(IsDBNull(r.Fields("clinic").Value), 0, r.Fields("clinic").Value) = 1)
            CheckBox2.Checked = (IIf(IsDBNull(r.Fields("skin").Value), 0, r.Fields("skin").Value) = 1)
            CheckBox3.Checked = (IIf(IsDBNull(r.Fields("blood").Value), 0, r.Fields("blood").Value) = 1)
            CheckBox4.Checked = (IIf(IsDBNull(r.Fields("blasma").Value), 0, r.Fields("blasma").Value) = 1)
            CheckBox5.Checked = (IIf(IsDBNull(r.Fields("vacc").Value), 0, r.Fields("vacc").Value) = 1)
            r.Close()
            r = rec("comp_cat", xccode)
            ' Each category fills grid columns 0 code, 1 name and 2 patient percentage. Button2
            ' reads them back by these same indexes.
            Do Until r.EOF
                dg1.Rows.Add(r.Fields("cat_code").Value, r.Fields("cat_name").Value, r.Fields("cat_pers").Value)
                r.MoveNext()
            Loop
            r.Close()
        End If
    End Sub

    ''' <summary>The rows of tbl (company or comp_cat) for this company code, open for update.</summary>
    Private Function rec(ByVal tbl As String, ByVal code As Integer) As Recordset
        Dim cmd As New Command
        cmd.ActiveConnection = db
        ' Only the company code is bound as a parameter. The table name is joined into the text,
        ' and this class passes only company or comp_cat.
        cmd.CommandText = "select * from " & tbl & " where ccode = ?"
        cmd.Parameters.Append(cmd.CreateParameter("ccode", DataTypeEnum.adInteger, ParameterDirectionEnum.adParamInput, 4, code))
        rec = New Recordset
        ' A dynamic cursor with optimistic locking gives an updatable recordset, which Button2
        ' needs for AddNew and Update.
        rec.Open(cmd, , CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockOptimistic)
    End Function

    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click
        ' Only the name is required. The numeric boxes go through Val, so a blank or non-numeric
        ' entry is saved as 0.
        If Trim(TextBox2.Text) = "" Then
            MsgBox("ادخل اسم الشركه", , xapp)
            TextBox2.Focus()
            Exit Sub
        End If
        Dim r As New Recordset
        If xnew_ = True Then
            ' A new company takes the highest code + 1.
            r.Open("select isnull(max(ccode),0) + 1 as m from company", db)
            xccode = r.Fields("m").Value
            r.Close()
            ' The code is fresh, so the set opens empty and AddNew creates the row. For example, a
            ' highest code of 7 gives 8.
            r = rec("company", xccode)
            r.AddNew()
            r.Fields("ccode").Value = xccode
        Else
            r = rec("company", xccode)
        End If
        r.Fields("cname").Value = Trim(TextBox2.Text)
        r.Fields("disc").Value = Val(TextBox3.Text)
        r.Fields("db").Value = Val(TextBox4.Text)
        r.Fields("cr").Value = Val(TextBox5.Text)
        r.Fields("clinic").Value = IIf(CheckBox1.Checked, 1, 0)
        r.Fields("skin").Value = IIf(CheckBox2.Checked, 1, 0)
        r.Fields("blood").Value = IIf(CheckBox3.Checked, 1, 0)
        r.Fields("blasma").Value = IIf(CheckBox4.Checked, 1, 0)
        r.Fields("vacc").Value = IIf(CheckBox5.Checked, 1, 0)
        r.Update()
        r.Close()

        ' The categories are written again from the grid. A row keeps its code (patients refer to
        ' it); a row without one takes the highest code + 1. Rows without a name are dropped.
        Dim cmd As New Command
        cmd.ActiveConnection = db
        ' Deleting first means rows removed from the grid also disappear from the table before the
        ' grid is written back.
        cmd.CommandText = "Delete from comp_cat where ccode = ?"
        cmd.Parameters.Append(cmd.CreateParameter("ccode", DataTypeEnum.adInteger, ParameterDirectionEnum.adParamInput, 4, xccode))
        cmd.Execute()
        r = rec("comp_cat", xccode)
        Dim xc As Integer = 0
        ' The first pass finds the highest code in the grid. With codes 1, 3 and a blank, xc is 3
        ' and the blank row gets 4.
        For Each rw As DataGridViewRow In dg1.Rows
            ' Appending "" turns an empty cell's Nothing into text, so Val gives 0 and the row
            ' counts as having no code.
            If Not rw.IsNewRow AndAlso Val(rw.Cells(0).Value & "") > xc Then xc = Val(rw.Cells(0).Value & "")
        Next
        For Each rw As DataGridViewRow In dg1.Rows
            If Not rw.IsNewRow AndAlso Trim(rw.Cells(1).Value & "") <> "" Then
                If Val(rw.Cells(0).Value & "") = 0 Then
                    xc = xc + 1
                    ' The new code is written back into the grid cell as well as into the table.
                    rw.Cells(0).Value = xc
                End If
                r.AddNew()
                r.Fields("ccode").Value = xccode
                r.Fields("cat_code").Value = Val(rw.Cells(0).Value & "")
                r.Fields("cat_name").Value = Trim(rw.Cells(1).Value & "")
                r.Fields("cat_pers").Value = Val(rw.Cells(2).Value & "")
            End If
        Next
        ' ADO's AddNew saves the pending row before it starts the next one, so this single Update
        ' saves the last row.
        r.Update()
        r.Close()
        comp1.put_data()
        Me.Close()
    End Sub

    Private Sub Button3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button3.Click
        Me.Close()
    End Sub
End Class
