''' <summary>
''' Adds (xnew_) or edits the drug xccode in drugs: name, concentration, form, indications
''' (diagnosise, searched by DRUGS) and dose (shown by the visit screen). Save refreshes DRUGS.
''' In stock mode (DRUGS.xdrug_way 1) it edits the stock item nitemcode in items on db2, its name in itemname.
''' </summary>
Public Class drugs2
    Public xnew_ As Boolean
    Public xccode As Integer
    Dim r1 As ADODB.Recordset
    Dim xopen As Short
    ''' <summary>
    ''' Name column for the current mode: itemname on the stock items table when DRUGS.xdrug_way is
    ''' 1, drg_name on drugs otherwise; the name is read and written through this field so one form
    ''' serves both tables.
    ''' </summary>
    Dim xname As String
    Private Sub drugs2_Activated(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Activated
        If xopen = 0 Then
            Me.Location = New Point(400, 0)
            xopen = 1
        End If
    End Sub

    Private Sub drugs2_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        xfrm = 0
        ' The mode is read once at load, while open_rec reads DRUGS.xdrug_way again on each call,
        ' so xdrug_way must not change while this form is open.
        xname = IIf(DRUGS.xdrug_way = 1, "itemname", "drg_name")
        r1 = New ADODB.Recordset
        If xar_en = 1 Then
            Label1.Text = "الاسم"
            Label2.Text = "التركيز"
            Label3.Text = "العبوه"
            Label4.Text = "دواعي الاستخدام"
            Label5.Text = "الجرعه"
            Button1.Text = "حفظ"
            Button2.Text = "اغلاق"
        End If
        If xnew_ = True Then
            Me.Text = IIf(xar_en = 1, "اضافة دواء جديد", "Add New Drug")
        Else
            Me.Text = IIf(xar_en = 1, "تعديل بيانات دواء", "Edit Drug")
            open_rec()
            If r1.RecordCount > 0 Then
                ' Every text field is trimmed, and a null shows as empty.
                TextBox1.Text = Trim(IIf(IsDBNull(r1.Fields(xname).Value), "", r1.Fields(xname).Value))
                TextBox2.Text = Trim(IIf(IsDBNull(r1.Fields("Concentration").Value), "", r1.Fields("Concentration").Value))
                TextBox3.Text = Trim(IIf(IsDBNull(r1.Fields("Form").Value), "", r1.Fields("Form").Value))
                TextBox4.Text = Trim(IIf(IsDBNull(r1.Fields("Diagnosise").Value), "", r1.Fields("Diagnosise").Value))
                TextBox5.Text = Trim(IIf(IsDBNull(r1.Fields("dose").Value), "", r1.Fields("dose").Value))
            End If
            r1.Close()
        End If
    End Sub

    Sub open_rec()
        Dim cmd As New ADODB.Command
        ' In stock mode the row comes from items on db2 keyed by nitemcode; otherwise it comes
        ' from drugs on db keyed by drg_code. The single parameter is bound to the one ? by
        ' position, so its name does not matter.
        cmd.ActiveConnection = IIf(DRUGS.xdrug_way = 1, db2, db)
        cmd.CommandText = IIf(DRUGS.xdrug_way = 1, "select * from items where nitemcode = ?", "select * from drugs where drg_code = ?")
        cmd.Parameters.Append(cmd.CreateParameter("drg_code", ADODB.DataTypeEnum.adInteger, ADODB.ParameterDirectionEnum.adParamInput, 4, xccode))
        r1.Open(cmd, , ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic)
    End Sub

    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        If Trim(TextBox1.Text) = "" Then
            MsgBox("ادخل اسم الدواء")
            TextBox1.Focus()
            Exit Sub
        End If
        If xnew_ = True Then
            ' A new drug takes max(drg_code)+1 from drugs on db; an empty table gives 1.
            r1.Open("Select max(drg_code) as lcode from drugs ", db)
            Dim xi As Integer = IIf(IsDBNull(r1.Fields("lcode").Value), 0, r1.Fields("lcode").Value) + 1
            r1.Close()
            r1.Open("select * from drugs ", db, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic)
            r1.AddNew()
            r1.Fields("drg_code").Value = xi
        Else
            open_rec()
        End If
        r1.Fields(xname).Value = Trim(TextBox1.Text)
        ' Concentration, form, indications and dose are saved trimmed, and blank boxes store empty
        ' strings.
        r1.Fields("Concentration").Value = Trim(TextBox2.Text)
        r1.Fields("Form").Value = Trim(TextBox3.Text)
        r1.Fields("Diagnosise").Value = Trim(TextBox4.Text)
        r1.Fields("dose").Value = Trim(TextBox5.Text)
        r1.Update()
        r1.Close()
        ' DRUGS rebuilds its list so the change shows before this form closes.
        DRUGS.put_data()
        Me.Close()
    End Sub

    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click
        Me.Close()
    End Sub
End Class
