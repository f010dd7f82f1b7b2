Imports ADODB
Imports System.Data.SqlClient

Public Class acc
    ''' <summary>
    ''' One ADO recordset is reused for every lookup in put_account. Each Open is paired with a
    ''' Close before the next query, because ADO will not open a recordset that is already open.
    ''' </summary>
    Dim r1 As Recordset
    ''' <summary>
    ''' Set to 1 after the first activation, so the form is moved to the top-left corner only once
    ''' and not each time it regains focus.
    ''' </summary>
    Dim xopen As Short
    ''' <summary>
    ''' Closing debit balance from the last put_account run, or 0 when the account is balanced or in
    ''' credit. Button1 passes it to the payment form.
    ''' </summary>
    Dim xbal_1 As Double
    ''' <summary>
    ''' Guard flag set to 1 while put_pat_com refills the list, so Dg3_RowEnter does not rebuild the
    ''' statement for every row entered during the fill. Callers reset it to 0 and then call
    ''' put_account once.
    ''' </summary>
    Dim xput As Short
    ''' <summary>
    ''' Backing table for Dg3 with a code column and a name column. The company query renames its
    ''' columns to pcode and pname, so the same table and grid serve both lists.
    ''' </summary>
    Dim table1 As New DataTable
    Private Sub RadioButton2_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)
    End Sub

    Private Sub RadioButton2_Click(ByVal sender As Object, ByVal e As System.EventArgs)
    End Sub

    ''' <summary>
    ''' Runs on every activation. xopen limits the move to the first activation, while the shared
    ''' xfrm is reset on each one.
    ''' </summary>
    Private Sub acc_Activated(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Activated
        If xopen = 0 Then
            Me.Location = New Point(0, 0)
            xopen = 1
        End If
        xfrm = 0
    End Sub
    ''' <summary>
    ''' Builds both grids, fills the list and shows the statement for whichever row is current. When
    ''' xar_en is 1 the captions switch to Arabic.
    ''' </summary>
    Private Sub acc_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        If xar_en = 1 Then
            Label5.Text = "الي"
            Label4.Text = "من"
            Label1.Text = "بحث"
            RadioButton1.Text = "المرضي"
            RadioButton2.Text = "شركات"
            Button1.Text = "مقبوضات"
            Button4.Text = "اغلاق"
            Me.Text = "كشف حساب مريض / شركه"
        End If
        ' Columns are added before binding so that Dg3 has columns 0 and 1, which put_pat_com
        ' styles by index. Without them those index lookups would fail.
        table1.Columns.Add("pcode", GetType(String))
        table1.Columns.Add("pname", GetType(String))
        Dg3.DataSource = table1


        r1 = New Recordset
        xput = 0
        ' Statement grid columns by index are 0 date, 1 debit, 2 credit, 3 running balance text, 4
        ' description and 5 remark. put_account writes cells by these same indexes.
        dg2.ColumnCount = 6
        dg2.DefaultCellStyle.BackColor = Color.White
        dg2.CellBorderStyle = DataGridViewCellBorderStyle.Raised
        dg2.Columns(0).DefaultCellStyle.Font = New Font("tahoma", 9, FontStyle.Bold)
        dg2.Columns(1).DefaultCellStyle.Font = New Font("tahoma", 9, FontStyle.Bold)
        dg2.Columns(2).DefaultCellStyle.Font = New Font("tahoma", 9, FontStyle.Bold)
        dg2.Columns(3).DefaultCellStyle.Font = New Font("tahoma", 9, FontStyle.Bold)
        dg2.Columns(4).DefaultCellStyle.Font = New Font("tahoma", 9, FontStyle.Bold)
        dg2.Columns(5).DefaultCellStyle.Font = New Font("tahoma", 9, FontStyle.Bold)

        dg2.ColumnHeadersDefaultCellStyle.Font = New Font("tahoma", 9, FontStyle.Bold)
        dg2.ColumnHeadersDefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
        dg2.Columns(0).Width = 120
        dg2.Columns(1).Width = 100
        dg2.Columns(2).Width = 100
        dg2.Columns(3).Width = 200
        dg2.Columns(4).Width = 300
        dg2.Columns(5).Width = 300

        dg2.Columns(0).HeaderText = IIf(xar_en = 1, "التاريخ", "Date")
        dg2.Columns(1).HeaderText = IIf(xar_en = 1, "مدين", "debit")
        dg2.Columns(2).HeaderText = IIf(xar_en = 1, "دائن", "Credit")
        dg2.Columns(3).HeaderText = IIf(xar_en = 1, "الرصيد", "balance")
        dg2.Columns(4).HeaderText = IIf(xar_en = 1, "البيان", "Note")
        dg2.Columns(5).HeaderText = IIf(xar_en = 1, "ملاحظات", "Remark")
        dg2.Columns(0).ReadOnly = True
        dg2.Columns(1).ReadOnly = True
        ' xput brackets the refill so that RowEnter events raised while table1 is reloaded do not
        ' each trigger put_account.
        xput = 1
        put_pat_com()
        xput = 0
        put_account()
    End Sub
    ''' <summary>
    ''' Reloads table1 from patient or company according to RadioButton1, filtered by TextBox1.
    ''' Empty text gives the whole list. Text whose Val is 0, such as "sam" or "0", becomes a
    ''' trimmed name-prefix match, so " sam " searches "sam%". Numeric text such as "12" matches
    ''' code 12 exactly.
    ''' </summary>
    Sub put_pat_com()
        If RadioButton1.Checked = True Then
            Dim xsql1 As String = ""
            If TextBox1.Text = "" Then
                xsql1 = " "
            ElseIf Val(TextBox1.Text) = 0 Then
                xsql1 = " Where pname like @pname"
            Else
                xsql1 = " Where pcode =" & Val(TextBox1.Text)
            End If
            Dim sda As New SqlDataAdapter("select pcode,pname from patient " & xsql1 & " Order By pcode", cnn)
            ' The parameter is added in every case, even when the chosen filter does not contain
            ' @pname.
            sda.SelectCommand.Parameters.AddWithValue("@pname", Trim(TextBox1.Text) & "%")
            table1.Clear()
            sda.Fill(table1)

            ' Styling is applied only in the patient branch. The company branch keeps whatever Dg3
            ' formatting is already in place.
            Dg3.DefaultCellStyle.BackColor = Color.White
            Dg3.CellBorderStyle = DataGridViewCellBorderStyle.Raised
            Dg3.Columns(0).DefaultCellStyle.Font = New Font("tahoma", 9, FontStyle.Bold)
            Dg3.Columns(1).DefaultCellStyle.Font = New Font("tahoma", 9, FontStyle.Bold)
            Dg3.ColumnHeadersDefaultCellStyle.Font = New Font("tahoma", 9, FontStyle.Bold)
            Dg3.ColumnHeadersDefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
            Dg3.Columns(0).Width = 80
            Dg3.Columns(1).Width = 250
            Dg3.Columns(0).HeaderText = IIf(xar_en = 1, "كود", "Code")
            Dg3.Columns(1).HeaderText = IIf(xar_en = 1, "الاسم", "Name")
            Dg3.Columns(0).ReadOnly = True
            Dg3.Columns(1).ReadOnly = True
        Else
            Dim xsql1 As String = ""
            If TextBox1.Text = "" Then
                xsql1 = " "
            ElseIf Val(TextBox1.Text) = 0 Then
                xsql1 = " Where cname like @pname"
            Else
                xsql1 = " Where ccode =" & Val(TextBox1.Text)
            End If
            ' Company codes and names are renamed to pcode and pname so the rows land in the
            ' existing table1 columns.
            Dim sda As New SqlDataAdapter("select ccode as pcode,cname as pname from company " & xsql1 & " Order By ccode", cnn)
            sda.SelectCommand.Parameters.AddWithValue("@pname", Trim(TextBox1.Text) & "%")
            table1.Clear()
            sda.Fill(table1)
        End If
    End Sub

    Private Sub RadioButton1_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RadioButton1.CheckedChanged

    End Sub

    ''' <summary>
    ''' Shared by both radio buttons. Switching between patients and companies refills the list and
    ''' then redraws the statement once.
    ''' </summary>
    Private Sub RadioButton1_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles RadioButton1.Click, RadioButton2.Click
        xput = 1
        put_pat_com()
        xput = 0
        put_account()
    End Sub

    ''' <summary>
    ''' Every edit of the search text requeries the list and then the statement.
    ''' </summary>
    Private Sub TextBox1_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox1.TextChanged
        xput = 1
        put_pat_com()
        xput = 0
        put_account()
    End Sub
    ''' <summary>
    ''' Builds the statement for the code in the selected Dg3 row between D1 and D2. It first sums
    ''' everything dated before D1 into an opening debit and credit. It then copies the period's
    ''' charges and payments into tmp_acc1 and reads them back by date, carrying running totals row
    ''' by row. It ends with the closing balance in Label3 and xbal_1.
    ''' </summary>
    Sub put_account()
        Dim xtot_db As Double = 0, xtot_cr As Double = 0
        Dim xbal As Double
        Dim fdate As Date
        Dim tdate As Date
        Dim i As Integer
        Dim xpay_t As Short
        ' Without a selected row there is no code to report on, so the statement grid is emptied.
        If Dg3.RowCount < 1 OrElse Dg3.SelectedCells.Count = 0 Then
            dg2.Rows.Clear()
            Exit Sub
        End If
        If RadioButton1.Checked = True Then
            xpay_t = 0 'patient
        Else
            xpay_t = 1 'company
        End If
        ' From starts at midnight of D1's day. tdate is only used below through its date part.
        fdate = Format(D1.Value.Date, "yyyy/MM/dd 00:00:00")
        tdate = Format(D2.Value.Date, "yyyy/MM/dd 23:59:59")

        ' The opening is the same sums as the period rows below, taken before From.
        Dim cmd As New Command
        cmd.ActiveConnection = db
        ' ADO binds the "?" placeholders by position, so the parameters must stay in this order:
        ' code, start date, end date.
        cmd.Parameters.Append(cmd.CreateParameter("code", DataTypeEnum.adInteger, ParameterDirectionEnum.adParamInput, 4, Val(Dg3.Rows(Dg3.SelectedCells(0).RowIndex).Cells(0).Value.ToString)))
        cmd.Parameters.Append(cmd.CreateParameter("fdate", DataTypeEnum.adDBDate, ParameterDirectionEnum.adParamInput, 0, fdate))
        ' The end bound is midnight after D2's day, so the strict "date < ?" in the period inserts
        ' still takes everything recorded on D2 itself.
        cmd.Parameters.Append(cmd.CreateParameter("tdate", DataTypeEnum.adDBDate, ParameterDirectionEnum.adParamInput, 0, tdate.Date.AddDays(1)))
        If xpay_t = 0 Then
            ' The opening balance starts from the db and cr columns stored on the patient row.
            ' Charges and payments dated earlier than From are then added to it.
            r1.Open("select * from patient where pcode = " & Val(Dg3.Rows(Dg3.SelectedCells(0).RowIndex).Cells(0).Value.ToString), db)
            xtot_db = IIf(IsDBNull(r1.Fields("db").Value), 0, r1.Fields("db").Value)
            xtot_cr = IIf(IsDBNull(r1.Fields("cr").Value), 0, r1.Fields("cr").Value)
            r1.Close()
            ' Patient charges are the patient's share plus services on test_data rows whose stat
            ' is not 2. Then come the patient share of skin and blasma, and of blood (type 1),
            ' subcut and subling taken together through one union.
            cmd.CommandText = "select sum(pat_p+isnull(tot_serv,0)) as db from test_data where stat <> 2 and  pcode = ? and date < ?"
            r1.Open(cmd)
            xtot_db += IIf(IsDBNull(r1.Fields("db").Value), 0, r1.Fields("db").Value)
            r1.Close()
            cmd.CommandText = "select sum(prs_pat) as db from skin where pcode = ? and date < ?"
            r1.Open(cmd)
            xtot_db += IIf(IsDBNull(r1.Fields("db").Value), 0, r1.Fields("db").Value)
            r1.Close()
            cmd.CommandText = "select sum(prs_pat) as db from blasma where pcode = ? and date < ?"
            r1.Open(cmd)
            xtot_db += IIf(IsDBNull(r1.Fields("db").Value), 0, r1.Fields("db").Value)
            r1.Close()
            cmd.CommandText = "select sum(prs_pat) as db from (select pcode, date, prs_pat from blood where type = 1 union all select pcode, date, prs_pat from subcut union all select pcode, date, prs_pat from subling) x where pcode = ? and date < ?"
            r1.Open(cmd)
            xtot_db += IIf(IsDBNull(r1.Fields("db").Value), 0, r1.Fields("db").Value)
            r1.Close()
        Else
            ' The company side mirrors the patient side, but it starts from the company row and
            ' counts the company's part of each charge instead of the patient's share.
            r1.Open("select * from company where  ccode = " & Val(Dg3.Rows(Dg3.SelectedCells(0).RowIndex).Cells(0).Value.ToString), db)
            xtot_db = IIf(IsDBNull(r1.Fields("db").Value), 0, r1.Fields("db").Value)
            xtot_cr = IIf(IsDBNull(r1.Fields("cr").Value), 0, r1.Fields("cr").Value)
            r1.Close()
            cmd.CommandText = "select sum(price-isnull(pat_p,0)) as db from test_data where stat <> 2 and cocode = ? and date < ?"
            r1.Open(cmd)
            xtot_db += IIf(IsDBNull(r1.Fields("db").Value), 0, r1.Fields("db").Value)
            r1.Close()
            ' The company part is the discounted price less the patient's part. For example, price
            ' 200, disc 10 and prs_pat 50 give 200*90/100-50 = 130.
            cmd.CommandText = "select sum((price*(100- isnull(disc,0))/100)-isnull(prs_pat,0)) as db from skin where cocode = ? and date < ?"
            r1.Open(cmd)
            xtot_db += IIf(IsDBNull(r1.Fields("db").Value), 0, r1.Fields("db").Value)
            r1.Close()
            cmd.CommandText = "select sum((price*(100- isnull(disc,0))/100)-isnull(prs_pat,0)) as db from blasma where cocode = ? and date < ?"
            r1.Open(cmd)
            xtot_db += IIf(IsDBNull(r1.Fields("db").Value), 0, r1.Fields("db").Value)
            r1.Close()
            cmd.CommandText = "select sum((price*(100- isnull(disc,0))/100)-isnull(prs_pat,0)) as db from subcut where cocode = ? and date < ?"
            r1.Open(cmd)
            xtot_db += IIf(IsDBNull(r1.Fields("db").Value), 0, r1.Fields("db").Value)
            r1.Close()
            cmd.CommandText = "select sum((price*(100- isnull(disc,0))/100)-isnull(prs_pat,0)) as db from subling where cocode = ? and date < ?"
            r1.Open(cmd)
            xtot_db += IIf(IsDBNull(r1.Fields("db").Value), 0, r1.Fields("db").Value)
            r1.Close()
            cmd.CommandText = "select sum((price*(100- isnull(disc,0))/100)-isnull(prs_pat,0)) as db from blood where type = 1 and cocode = ? and date < ?"
            r1.Open(cmd)
            xtot_db += IIf(IsDBNull(r1.Fields("db").Value), 0, r1.Fields("db").Value)
            r1.Close()
        End If

        ' Payments of type 0 (null counts as 0) raise the opening credit. The pay_t value of 0 or
        ' 1 keeps patient and company receipts apart even when their codes coincide.
        cmd.CommandText = "select sum(aml) as cr from payment where isnull(type,0) = 0 and pay_t = " & xpay_t & " and pcode = ? and P_date < ?"
        r1.Open(cmd)
        xtot_cr += IIf(IsDBNull(r1.Fields("cr").Value), 0, r1.Fields("cr").Value)
        r1.Close()

        ' Type 1 payments are subtracted from the credit, so payments of 300 and refunds of 50
        ' leave an opening credit of 250.
        cmd.CommandText = "select sum(aml) as cr from payment where isnull(type,0) = 1 and pay_t = " & xpay_t & " and pcode = ? and P_date < ?"
        r1.Open(cmd)
        xtot_cr -= IIf(IsDBNull(r1.Fields("cr").Value), 0, r1.Fields("cr").Value)
        r1.Close()

        ' Label2 shows the side and size of the opening balance. With db 500 and cr 200 it reports
        ' a debit of 300.00.
        If xtot_db = xtot_cr Then
            If xar_en = 1 Then
                Label2.Text = "الرصيد في " & D1.Value.Date & " = 0"
            Else
                Label2.Text = "ballance in " & D1.Value.Date & " = 0"
            End If
            xbal = 0
        ElseIf xtot_db > xtot_cr Then
            If xar_en = 1 Then
                Label2.Text = "الرصيد في" & D1.Value.Date & " مدين ب " & Format(xtot_db - xtot_cr, "0.00")
            Else
                Label2.Text = "ballance in " & D1.Value.Date & " debit to " & Format(xtot_db - xtot_cr, "0.00")
            End If
        Else
            If xar_en = 1 Then
                Label2.Text = "الرصيد في" & D1.Value.Date & " دائن ب 1o " & Format(xtot_cr - xtot_db, "0.00")
            Else
                Label2.Text = "ballance in " & D1.Value.Date & " credit to " & Format(xtot_cr - xtot_db, "0.00")
            End If
        End If
      
        ' tmp_acc1 is emptied first so each run shows only the current account and period.
        db.Execute("delete from tmp_acc1")
        If xpay_t = 0 Then
            ' Period charges go into db with type 0. Receipts go into cr with type 1. Refunds go
            ' into db, which reduces the net balance just as subtracting them from credit does in
            ' the opening sums.
            cmd.CommandText = "Insert Into tmp_acc1 (adate,db,note1,type) select date,pat_p+isnull(tot_serv,0),ltrim(name) + ' مسلسل : ' + ltrim(str(serial)) ,0 from  test_data LEFT OUTER JOIN deprat ON test_data.r_type = deprat.code where stat <> 2 and pcode = ? and (date >= ? and date < ?)"
            cmd.Execute()
            cmd.CommandText = "Insert Into tmp_acc1 (adate,db,note1,type) select date,prs_pat,'Skin Test Serial ' + ltrim(str(serial)) ,0 from skin where  pcode = ? and (date >= ? and date < ?)"
            cmd.Execute()
            cmd.CommandText = "Insert Into tmp_acc1 (adate,db,note1,type) select date,prs_pat,'Blasma sessions Serial ' + ltrim(str(ser)) ,0 from blasma  where  pcode = ? and (date >= ? and date < ?)"
            cmd.Execute()
            cmd.CommandText = "Insert Into tmp_acc1 (adate,db,note1,type) select date,prs_pat,'Blood Test Serial ' + ltrim(str(serial)) ,0 from blood  where type = 1 and pcode = ? and (date >= ? and date < ?)"
            cmd.Execute()
            cmd.CommandText = "Insert Into tmp_acc1 (adate,db,note1,type) select date,prs_pat,'Subcutaneous Serial ' + ltrim(str(ser)) ,0 from subcut  where  pcode = ? and (date >= ? and date < ?)"
            cmd.Execute()
            cmd.CommandText = "Insert Into tmp_acc1 (adate,db,note1,type) select date,prs_pat,'Sublingual Test Serial ' + ltrim(str(ser)) ,0 from subling  where  pcode = ? and (date >= ? and date < ?)"
            cmd.Execute()
            cmd.CommandText = "Insert Into tmp_acc1 (adate,cr,note1,note2,type) select P_date,aml,'مدفوعات ايصال رقم : ' + ltrim(str(Id)),note,1 from payment where isnull(type,0) = 0 and pay_t = 0 and pcode = ? and (p_date >= ? and p_date < ?)"
            cmd.Execute()
            cmd.CommandText = "Insert Into tmp_acc1 (adate,db,note1,note2,type) select P_date,aml,'مرتجع ايصال رقم : ' + ltrim(str(Id)),note,1 from payment where isnull(type,0) = 1 and pay_t = 0 and pcode = ? and (p_date >= ? and p_date < ?)"
            cmd.Execute()
        Else
            cmd.CommandText = "Insert Into tmp_acc1 (adate,db,note1,type) select date,price-isnull(pat_p,0),ltrim(name) + ' مسلسل : ' + ltrim(str(serial)) ,0 from test_data LEFT OUTER JOIN deprat ON test_data.r_type = deprat.code where stat <> 2 and cocode = ? and (date >= ? and date < ?)"
            cmd.Execute()
            cmd.CommandText = "Insert Into tmp_acc1 (adate,db,note1,type) select date,(price*(100- isnull(disc,0))/100)-isnull(prs_pat,0),'Skin Test Serial ' + ltrim(str(serial)) ,0 from skin where  cocode = ? and (date >= ? and date < ?)"
            cmd.Execute()
            cmd.CommandText = "Insert Into tmp_acc1 (adate,db,note1,type) select date,(price*(100- isnull(disc,0))/100)-isnull(prs_pat,0),'Blasma sessions Serial ' + ltrim(str(ser)) ,0 from blasma  where  cocode = ? and (date >= ? and date < ?)"
            cmd.Execute()
            cmd.CommandText = "Insert Into tmp_acc1 (adate,db,note1,type) select date,(price*(100- isnull(disc,0))/100)-isnull(prs_pat,0),'Blood Test Serial ' + ltrim(str(serial)) ,0 from blood  where  type = 1 and cocode = ? and (date >= ? and date < ?)"
            cmd.Execute()
            cmd.CommandText = "Insert Into tmp_acc1 (adate,db,note1,type) select date,(price*(100- isnull(disc,0))/100)-isnull(prs_pat,0),'Sublingual Serial ' + ltrim(str(ser)) ,0 from subling  where  cocode = ? and (date >= ? and date < ?)"
            cmd.Execute()
            cmd.CommandText = "Insert Into tmp_acc1 (adate,db,note1,type) select date,(price*(100- isnull(disc,0))/100)-isnull(prs_pat,0),'Subcutaneous Serial ' + ltrim(str(ser)) ,0 from subcut  where  cocode = ? and (date >= ? and date < ?)"
            cmd.Execute()
            cmd.CommandText = "Insert Into tmp_acc1 (adate,cr,note1,note2,type) select P_date,aml,'مدفوعات رقم :' + ltrim(str(Id)),note,1 from payment where isnull(type,0) = 0 and pay_t = 1 and pcode = ? and (p_date >= ? and p_date < ?)"
            cmd.Execute()
            cmd.CommandText = "Insert Into tmp_acc1 (adate,db,note1,note2,type) select P_date,aml,'مرتجع رقم : ' + ltrim(str(Id)),note,1 from payment where isnull(type,0) = 1 and pay_t = 1 and pcode = ? and (p_date >= ? and p_date < ?)"
            cmd.Execute()
        End If
        ' Rows come back sorted by adate only. The order among rows of the same date is whatever
        ' the database returns.
        r1.Open("select * from tmp_acc1 order by adate", db)
        i = 0
        dg2.Rows.Clear()
        While Not r1.EOF
            dg2.Rows.Add()

            dg2.Rows(i).Cells(0).Value = Format(r1.Fields("adate").Value, "yyyy/MM/dd")
            dg2.Rows(i).Cells(1).Value = IIf(IsDBNull(r1.Fields("db").Value), "", Format(IIf(IsDBNull(r1.Fields("db").Value), 0, r1.Fields("db").Value), "0.00"))
            dg2.Rows(i).Cells(2).Value = IIf(IsDBNull(r1.Fields("cr").Value), "", Format(IIf(IsDBNull(r1.Fields("cr").Value), 0, r1.Fields("cr").Value), "0.00"))
            ' The totals keep running on from the opening sums, so each balance cell already
            ' includes the opening balance. An opening db of 500 and cr of 200 followed by a 100
            ' charge shows a debit of 400.00.
            xtot_cr += IIf(IsDBNull(r1.Fields("cr").Value), 0, r1.Fields("cr").Value)
            xtot_db += IIf(IsDBNull(r1.Fields("db").Value), 0, r1.Fields("db").Value)
            If xtot_db = xtot_cr Then
                dg2.Rows(i).Cells(3).Value = "الرصيد  = 0"
                xbal = 0
            ElseIf xtot_db > xtot_cr Then
                dg2.Rows(i).Cells(3).Value = "الرصيد مدين ب " & Format(xtot_db - xtot_cr, "0.00")
            Else
                dg2.Rows(i).Cells(3).Value = "الرصيد دائن1 ب  " & Format(xtot_cr - xtot_db, "0.00")
            End If
            dg2.Rows(i).Cells(4).Value = IIf(IsDBNull(r1.Fields("note1").Value), "", r1.Fields("note1").Value)
            dg2.Rows(i).Cells(5).Value = IIf(IsDBNull(r1.Fields("note2").Value), "", r1.Fields("note2").Value)
            i = i + 1
            r1.MoveNext()
        End While
        ' After the loop the totals hold the closing position at D2, which is shown in Label3.
        If xtot_db = xtot_cr Then
            If xar_en = 1 Then
                Label3.Text = "الرصيد في" & D2.Value.Date & " = 0"
            Else
                Label3.Text = "ballance in " & D2.Value.Date & " = 0"
            End If
            xbal = 0
            xbal_1 = 0
        ElseIf xtot_db > xtot_cr Then
            If xar_en = 1 Then
                Label3.Text = "الرصيد في " & D2.Value.Date & " مدين ب " & Format(xtot_db - xtot_cr, "0.00")
            Else
                Label3.Text = "ballance in " & D2.Value.Date & " مدين ب" & Format(xtot_db - xtot_cr, "0.00")
            End If
            ' Only a debit closing balance is kept in xbal_1. Balanced or credit accounts leave 0
            ' for the payment form.
            xbal_1 = xtot_db - xtot_cr
        Else
            If xar_en = 1 Then
                Label3.Text = "الرصيد في " & D2.Value.Date & " دائن to " & Format(xtot_cr - xtot_db, "0.00")
            Else
                Label3.Text = "ballance in " & D2.Value.Date & " creditor to " & Format(xtot_cr - xtot_db, "0.00")
            End If
            xbal_1 = 0
        End If


        r1.Close()

    End Sub

    Private Sub F1_Enter(ByVal sender As Object, ByVal e As System.EventArgs)

    End Sub

    Private Sub F1_RowColChange(ByVal sender As Object, ByVal e As System.EventArgs)
        put_account()
    End Sub
    ''' <summary>
    ''' Shared by both date pickers, so changing either bound rebuilds the statement.
    ''' </summary>
    Private Sub D1_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles D1.ValueChanged, D2.ValueChanged
        put_account()
    End Sub
    Private Sub Button4_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button4.Click
        Me.Close()
    End Sub

    ''' <summary>
    ''' Opens the payment form for the selected patient or company, passing its name and the closing
    ''' debit from the last statement. It does nothing when no row is selected.
    ''' </summary>
    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        If Dg3.SelectedCells.Count = 0 Then Exit Sub
        pay2.xnew_ = True


        If RadioButton1.Checked = True Then
            ' xpat_com follows the radio buttons, using the same 0 and 1 values that put_account
            ' uses for pay_t.
            pay2.xpat_com = 0
        Else
            pay2.xpat_com = 1
        End If
        pay2.xplc = 1

        pay2.xp_name = Dg3.Rows(Dg3.SelectedCells(0).RowIndex).Cells(1).Value.ToString
        ' xbal_1 comes from the most recent put_account run, so it reflects the row and dates
        ' shown when the button was pressed.
        pay2.xaml = xbal_1
        pay2.MdiParent = MDIParent1
        pay2.Show()

    End Sub

    Private Sub f2_Enter(ByVal sender As Object, ByVal e As System.EventArgs)

    End Sub

    Private Sub Dg3_CellContentClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles Dg3.CellContentClick

    End Sub

    ''' <summary>
    ''' Moving to another row rebuilds the statement for it, unless put_pat_com is in the middle of
    ''' refilling the list.
    ''' </summary>
    Private Sub Dg3_RowEnter(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles Dg3.RowEnter
        If xput = 0 Then put_account()
    End Sub

    Private Sub RadioButton2_CheckedChanged_1(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RadioButton2.CheckedChanged

    End Sub

End Class
