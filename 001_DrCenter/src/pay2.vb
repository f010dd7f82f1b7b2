' A form that adds a new row to the payment table or edits an existing one, for either a patient
' or a company, charged to a cash box from cash1. Before showing it, the caller sets xnew_, xid,
' xpat_com, xp_name, xaml and xplc. Load fills the cash-box list, whose default comes from
' cash_def.stk, and the payer list, taken from the patient or the company table. It then either
' proposes the next id or reads the stored row. The Save button validates the input, checks the
' shift for new entries, runs an insert or update, closes the form and refreshes pay1 or acc.
Imports adodb
Imports VB6 = Microsoft.VisualBasic.Compatibility.VB6
Public Class pay2
    ''' <summary>
    ''' xid is the payment row edited when xnew_ is False. When xpat_com is 0 the form starts on
    ''' patient, and any other value starts it on company.
    ''' </summary>
    Public xid As Long, xnew_ As Boolean, xpat_com As Short
    Public xp_name As String
    ''' <summary>
    ''' Amount prefilled into TextBox3 for a new entry.
    ''' </summary>
    Public xaml As Double = 0
    ''' <summary>
    ''' The recordsets are created in Load and each one is opened and closed inside a single step,
    ''' so they can be reused later.
    ''' </summary>
    Dim r2, r1, r3 As Recordset
    ''' <summary>
    ''' Lets Activated move the form to the top-left corner only the first time it is activated.
    ''' </summary>
    Dim xopen As Short
    ''' <summary>
    ''' an_serial of the edited row, written back unchanged by the update. It stays 0 for a new
    ''' entry, and the insert does not write it.
    ''' </summary>
    Dim xan_ser As Long
    ''' <summary>
    ''' After saving, 0 refreshes pay1 and any other value refreshes acc.
    ''' </summary>
    Public xplc As Integer
    Private Sub pay2_Activated(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Activated
        If xopen = 0 Then
            Me.Location = New Point(0, 0)
            xopen = 1
        End If
        ' Runs on every activation, not only the first one.
        xfrm = 0
    End Sub
    Private Sub pay2_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        Dim xc As Long, xdt As DataTable, x_cash As cash_t
        ' When xar_en is 1, all captions are replaced, and the title depends on whether the form
        ' is adding or editing.
        If xar_en = 1 Then
            Label1.Text = "مسلسل"
            RadioButton1.Text = "مريض"
            RadioButton2.Text = "شركة"
            Label2.Text = "الاســــم"
            Label3.Text = "الحزينه"
            Label4.Text = "التاريخ"
            Label5.Text = "المبلغ"
            Label6.Text = "ملاحظات"
            RadioButton3.Text = "سداد"
            RadioButton4.Text = "مرتجع"

            Button4.Text = "اغلاق"
            Button3.Text = "حفظ"
            Me.Text = IIf(xnew_ = True, "اضافه مقبوضات", "تعديل مقبوضات")
        End If


        r1 = New Recordset
        r2 = New Recordset
        r3 = New Recordset
        ' The radio button chosen here decides which table fills ComboBox4 below.
        If xpat_com = 0 Then
            RadioButton1.Checked = True
        Else
            RadioButton2.Checked = True
        End If
        ' The cash boxes are bound through a DataTable so that SelectedValue returns ccode, which
        ' Save stores as the cashier.
        xdt = New DataTable
        xdt.Columns.Add("code", GetType(Integer))
        xdt.Columns.Add("name", GetType(String))
        r2.Open("select * from cash1 ", db)
        ComboBox2.Items.Clear()
        xc = 0
        While Not r2.EOF
            xdt.Rows.Add(r2.Fields("ccode").Value, r2.Fields("cname").Value)
            xc += 1
            r2.MoveNext()
        End While
        r2.Close()
        ComboBox2.Text = ""
        ComboBox2.SelectedItem = -1
        ComboBox2.DataSource = xdt
        ComboBox2.DisplayMember = "name"
        ComboBox2.ValueMember = "code"
        ' The first record of cash_def.stk gives the default cash box. If reading it fails, xcash
        ' falls back to 0.
        Dim xf As Integer = FreeFile()
        FileOpen(xf, My.Application.Info.DirectoryPath & "\cash_def.stk", OpenMode.Random, , , Len(x_cash))
        Try
            FileGet(xf, x_cash, 1)
        Catch ex As Exception
            x_cash.xcash = 0
        End Try
        write_log("pay2 >>>>> y1")
        FileClose(xf)
        ComboBox2.SelectedValue = x_cash.xcash
        'ComboBox4
        If RadioButton1.Checked = True Then
            ' Each item's text is the trimmed name, with a null name becoming a space. Its
            ' ItemData holds pcode, and xc keeps that data aligned with each item's position,
            ' which Save reads back through SelectedIndex.
            r2.Open("select * from patient ", db)
            ComboBox4.Items.Clear()
            xc = 0
            While Not r2.EOF
                ComboBox4.Items.Add(Trim(IIf(IsDBNull(r2.Fields("pname").Value), " ", r2.Fields("pname").Value)))
                VB6.SetItemData(ComboBox4, xc, r2.Fields("pcode").Value)
                xc = xc + 1
                r2.MoveNext()
            End While
            r2.Close()
            ComboBox4.Text = ""
            ComboBox4.SelectedItem = -1
        Else
            r2.Open("select * from company ", db)
            ComboBox4.Items.Clear()
            xc = 0
            While Not r2.EOF
                ComboBox4.Items.Add(Trim(IIf(IsDBNull(r2.Fields("cname").Value), " ", r2.Fields("cname").Value)))
                VB6.SetItemData(ComboBox4, xc, r2.Fields("ccode").Value)
                xc = xc + 1
                r2.MoveNext()
            End While
            r2.Close()
            ComboBox4.Text = ""
            ComboBox4.SelectedItem = -1
        End If
        write_log("pay2 >>>>> x1")
        If xnew_ = True Then
            write_log("pay2 >>>>> 1")
            ' The next id is max(id)+1, so a maximum of 41 gives 42. An empty table returns a null
            ' max, which becomes 0 and gives 1.
            r1.Open("Select max(id) as lcode from payment ", db)
            Dim xcode As Long
            If r1.RecordCount = 0 Then
                xcode = 1
            Else
                xcode = IIf(IsDBNull(r1.Fields("lcode").Value), 0, r1.Fields("lcode").Value) + 1
            End If
            r1.Close()
            write_log("pay2 >>>>> 2")
            ComboBox4.Text = Trim(xp_name)
            TextBox1.Text = xcode
            TextBox3.Text = xaml
            write_log("pay2 >>>>> 4")
        Else
            ' Both the company and patient joins use payment.pcode, so pay_t picks which name
            ' applies: 1 takes Expr1 (company) and anything else takes Expr2 (patient).
            r1.Open("SELECT company.cname AS Expr1, patient.pname AS Expr2, cash1.cname AS Expr3, payment.an_serial, payment.ccode, payment.aml, payment.pcode, payment.note,payment.id, payment.pay_t, payment.type, payment.p_date, payment.bran FROM  payment LEFT OUTER JOIN company ON payment.pcode = company.ccode LEFT OUTER JOIN cash1 ON payment.ccode = cash1.ccode LEFT OUTER JOIN patient ON payment.pcode = patient.pcode where  id = " & xid, db)
            TextBox1.Text = r1.Fields("id").Value
            ' The payer radio button and list come from xpat_com, not from pay_t, so the caller
            ' must pass the value that matches the row.
            ComboBox4.Text = Trim(IIf(r1.Fields("pay_t").Value = 1, r1.Fields("expr1").Value, r1.Fields("expr2").Value) & "")
            ComboBox2.Text = Trim(IIf(IsDBNull(r1.Fields("expr3").Value), "", r1.Fields("expr3").Value))
            ' Setting SelectedValue after Text makes the stored cash code decide the selection.
            ComboBox2.SelectedValue = CInt(Trim(r1.Fields("ccode").Value))
            ' Shows two decimals, so 150 appears as 150.00.
            TextBox3.Text = Format(r1.Fields("aml").Value, "0.00")
            D1.Value = CDate(r1.Fields("p_date").Value)
            TextBox4.Text = IIf(IsDBNull(r1.Fields("note").Value), "", r1.Fields("note").Value)
            ' A refund (any type but 0, as pay1 lists it) is edited with Return chosen.
            If IIf(IsDBNull(r1.Fields("type").Value), 0, r1.Fields("type").Value) <> 0 Then RadioButton4.Checked = True
            xan_ser = IIf(IsDBNull(r1.Fields("an_serial").Value), 0, r1.Fields("an_serial").Value)
            r1.Close()
        End If
    End Sub

    Private Sub RadioButton1_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RadioButton1.CheckedChanged

    End Sub

    ''' <summary>
    ''' Handles clicks on both radio buttons. It rebuilds ComboBox4 exactly as Load does and clears
    ''' the choice, so switching the payer kind discards the chosen name.
    ''' </summary>
    Private Sub RadioButton1_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles RadioButton1.Click, RadioButton2.Click
        Dim xc As Long

        If RadioButton1.Checked = True Then
            r2.Open("select * from patient ", db)
            ComboBox4.Items.Clear()
            xc = 0
            While Not r2.EOF
                ComboBox4.Items.Add(Trim(IIf(IsDBNull(r2.Fields("pname").Value), " ", r2.Fields("pname").Value)))
                VB6.SetItemData(ComboBox4, xc, r2.Fields("pcode").Value)
                xc = xc + 1
                r2.MoveNext()
            End While
            r2.Close()
            ComboBox4.Text = ""
            ComboBox4.SelectedItem = -1
        Else
            r2.Open("select * from company ", db)
            ComboBox4.Items.Clear()
            xc = 0
            While Not r2.EOF
                ComboBox4.Items.Add(Trim(IIf(IsDBNull(r2.Fields("cname").Value), " ", r2.Fields("cname").Value)))
                VB6.SetItemData(ComboBox4, xc, r2.Fields("ccode").Value)
                xc = xc + 1
                r2.MoveNext()
            End While
            r2.Close()
            ComboBox4.Text = ""
            ComboBox4.SelectedItem = -1
        End If

    End Sub

    Private Sub Button4_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button4.Click
        Me.Close()
    End Sub

    Private Sub Button3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button3.Click
        Dim xcashier As Short, xpcode As Integer
        Dim xpay_t As Byte, xtype As Byte
        ' A name typed but not found in the list leaves SelectedIndex at -1 and is refused.
        If ComboBox4.Text = "" OrElse ComboBox4.SelectedIndex = -1 Then
            MsgBox("ادخل اسم المريض/الشركة", , xapp)
            ComboBox4.Focus()
            Return
        End If
        If ComboBox2.Text = "" Then
            MsgBox("ادخل اسم الخزينة", , xapp)
            ComboBox2.Focus()
            Return
        End If

        ' Only an empty amount is rejected. Val later reads leading digits, so "12abc" saves as
        ' 12.
        If TextBox3.Text = "" Then
            MsgBox("ادخل المبلغ", , xapp)
            TextBox3.Focus()
            Exit Sub
        End If
        Dim r As Recordset
        If xnew_ = True Then
            r = New Recordset
            ' Applies only to new entries. It takes the latest shift (highest scode) of the chosen
            ' cash box, and a filled e_date means that shift is closed, so the save is refused. A
            ' cash box with no shift at all passes.
            r.Open("select * from shift where   cash_no = " & ComboBox2.SelectedValue & " order by scode ", db, CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockOptimistic)
            If r.RecordCount = 0 Then
            Else
                r.MoveLast()
                If IsDBNull(r.Fields("e_date").Value) Then
                Else
                    MsgBox("لا يمكن حفظ البون بدون فتح ورديه جديده", , xapp)
                    Exit Sub
                End If
            End If
        End If
        xcashier = ComboBox2.SelectedValue
        xpcode = VB6.GetItemData(ComboBox4, ComboBox4.SelectedIndex)
        ' pay_t is 0 for a patient and 1 for a company. type is 0 when RadioButton3 is checked and
        ' 1 otherwise.
        xpay_t = IIf(RadioButton1.Checked = True, 0, 1)
        xtype = IIf(RadioButton3.Checked = True, 0, 1)
        Dim cm As New Command
        cm.ActiveConnection = db
        ' The date is the only parameter, and it fills the single ? in whichever statement
        ' follows.
        cm.Parameters.Append(cm.CreateParameter("p_date", DataTypeEnum.adDBTimeStamp, ParameterDirectionEnum.adParamInput, 0, D1.Value))
        If xnew_ = True Then
            ' The id comes from TextBox1, cat is always 3, user_ comes from xuser_code and time_
            ' is the current HH:mm. Single quotes in the note are doubled.
            cm.CommandText = "insert Into payment (id,aml,ccode,pcode,p_date,note,pay_t,type,cat,user_,time_) select " & Val(TextBox1.Text) & "," & Val(TextBox3.Text) & "," & xcashier & "," & xpcode & ",?,'" & Replace(TextBox4.Text, "'", "''") & "'," & xpay_t & "," & xtype & ",3," & xuser_code & ",'" & Format(Now, "HH:mm") & "'"
        Else
            ' The update leaves cat, time_ and bran as they were and keys on xid, not on TextBox1.
            cm.CommandText = "Update payment set an_serial = " & xan_ser & ",aml =" & Val(TextBox3.Text) & ", ccode = " & xcashier & ", pcode = " & xpcode & ",p_date= ?,note='" & Replace(TextBox4.Text, "'", "''") & "',pay_t = " & xpay_t & ",type = " & xtype & ",user_=" & xuser_code & " where  id=" & xid
        End If
        cm.Execute()
        ' The form closes before the caller's list is refreshed.
        Me.Close()
        If xplc = 0 Then
            pay1.put_pay()
        Else
            acc.put_account()
        End If
    End Sub

    ''' <summary>
    ''' In these five controls, Enter sends Tab to move to the next field.
    ''' </summary>
    Private Sub ComboBox4_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles ComboBox4.KeyDown, TextBox3.KeyDown, TextBox4.KeyDown, D1.KeyDown, ComboBox2.KeyDown
        If e.KeyCode = Keys.Enter Then
            SendKeys.Send("{TAB}")
        End If
    End Sub

    Private Sub ComboBox4_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ComboBox4.SelectedIndexChanged

    End Sub

    Private Sub TextBox3_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox3.TextChanged

    End Sub
End Class
